' Loads organization objects into an internal collection and navigates the organization tree in
' orgHierarchy around the OrgId property. LoadOrgs finds the property table for class "org" in
' classes, then fills m_Col with one ColProperties per matching id; the enumerator, Count, Item
' and Remove expose that collection. FirstChild, Parent and FirstSilbing each query orgHierarchy
' for OrgId and return a new Organization that carries only an OrgId. FirstSilbing also fills
' m_siblings, which LastSilbing and NextOrg read, so FirstSilbing must be called before them.
' Delete removes an organization's property row, and the policy methods read and write
' orgs.TemplateName.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp


Public Class Organization
    Implements IEnumerable
    ''' <summary>
    ''' Holds the ColProperties objects added by LoadOrgs. Items are added without a key, so they
    ''' are reached by 1-based position.
    ''' </summary>
    Private m_Col As New Collection
    Private m_OrgId As String
    ''' <summary>
    ''' Last id returned by NextOrg, or an empty string once NextOrg runs past the end of
    ''' m_siblings.
    ''' </summary>
    Private m_nextOrgId As String
    ''' <summary>
    ''' Filled only by FirstSilbing, starting at index 1; index 0 is unused.
    ''' </summary>
    Private m_siblings() As String  '兄弟组织数组

    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return m_Col.GetEnumerator
    End Function

    Public Property OrgId() As String
        Get
            Return m_OrgId
        End Get
        Set(ByVal Value As String)
            m_OrgId = Value
        End Set
    End Property

    ''' <summary>
    ''' Class key that LoadOrgs and Delete look up in the classes table.
    ''' </summary>
    Public ReadOnly Property ClsId() As String
        Get
            Return "org"
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = m_Col.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As Object
        Get
            If (VarType(vntIndexKey) = vbObject) Then
                Item = m_Col.Item(vntIndexKey)
            Else
                Item = m_Col.Item(vntIndexKey)
            End If

        End Get
    End Property


    Public Sub Clear()
        Dim i As Integer
        ' Counts down so that removing an item never shifts the positions still waiting to be
        ' removed.
        For i = Count To 1 Step -1
            Remove(i)
        Next
    End Sub

    Public Sub Add(ByVal obj As Object)
        m_Col.Add(obj)
    End Sub

    ''' <summary>
    ''' The String overload removes by Collection key; the Integer overload below removes by 1-based
    ''' position and is the one Clear uses.
    ''' </summary>
    Public Sub Remove(ByVal vntIndexKey As String)
        m_Col.Remove(vntIndexKey)
    End Sub

    Public Sub Remove(ByVal vntIndex As Integer)
        m_Col.Remove(vntIndex)
    End Sub

    '功能：加载组织对象
    '输入：orgId，组织Id（为空时加载全部组织）
    Public Function LoadOrgs(ByVal orgId As String) As Boolean
        Dim clsTable As String
        Dim strSQL As String
        Dim strSQLFrom As String
        Dim srl As BaseDataReader
        Dim tempPro As ColProperties
        Dim temp As New ColProperties
        Dim databaseType As String = AccessDatabase.DatabaseType


        If databaseType = "sql" Then
            strSQL = "SELECT * FROM classes where id = '" & ClsId & "'"
        Else
            strSQL = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(ClsId)) & "'"
        End If
        srl = New BaseDataReader(strSQL)
        ' propTable names the table that holds organization properties, and its id column supplies
        ' the ids loaded below.
        If srl.Read Then
            strSQLFrom = ""
            clsTable = srl.Item("propTable").ToString

        End If
        srl.Close()
        tempPro = New ColProperties
        tempPro.ClsId = "org"

        ' The template is initialized once and copied for each row, so every loaded organization
        ' starts from the same property set before GetObj fills it for its id.
        tempPro.ClassprosInitialize()

        strSQL = "SELECT " & clsTable & ".id FROM " & strSQLFrom & clsTable
        ' An empty orgId adds no filter, so every organization is loaded.
        If Not orgId = "" Then
            If databaseType = "sql" Then
                strSQL = strSQL & " where id='" & SqlText(orgId) & "'"
            Else
                strSQL = strSQL & " where upper(id)='" & SqlText(UCase(Trim(orgId))) & "'"
            End If
        End If

        srl = New BaseDataReader(strSQL)
        ' The collection is cleared before reading, so a call that finds no rows leaves it empty
        ' and returns False.
        Clear()
        If srl.HasRows Then
            Do While srl.Read
                temp = New ColProperties
                temp = tempPro.Copy
                temp.GetObj(srl.Item("id").ToString)
                Add(temp)
            Loop
            srl.Close()
            Return True
        Else
            srl.Close()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns an Organization whose OrgId is the orgchild of the first child row, or Nothing when
    ''' OrgId has no child. The query has no ORDER BY, so which child counts as first depends on the
    ''' order the database returns.
    ''' </summary>
    Public ReadOnly Property FirstChild() As Organization
        Get
            Dim tempReader As BaseDataReader
            Dim childOrg As Organization = New Organization
            If (AccessDatabase.DatabaseType = "sql") Then
                tempReader = New BaseDataReader("select * FROM orgHierarchy where org='" & SqlText(m_OrgId) & "'")
            Else
                tempReader = New BaseDataReader("select * FROM orgHierarchy where upper(org)='" & SqlText(UCase(Trim(m_OrgId))) & "'")
            End If
            If (tempReader.Read) Then
                childOrg.OrgId = tempReader.Item("orgchild").ToString
                FirstChild = childOrg
            Else
                FirstChild = Nothing
            End If
            tempReader.Close()
            childOrg = Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns the parent named in the first row that lists OrgId as a child. When no such row
    ''' exists, the getter never assigns Parent and so returns Nothing.
    ''' </summary>
    Public ReadOnly Property Parent() As Organization
        Get
            Dim tempReader As BaseDataReader
            Dim parentOrg As Organization = New Organization
            If (AccessDatabase.DatabaseType = "sql") Then
                tempReader = New BaseDataReader("select * FROM orgHierarchy where orgchild='" & SqlText(m_OrgId) & "'")
            Else
                tempReader = New BaseDataReader("select * FROM orgHierarchy where upper(orgchild)='" & SqlText(UCase(Trim(m_OrgId))) & "'")
            End If
            If (tempReader.Read) Then
                parentOrg.OrgId = tempReader.Item("org").ToString
                Parent = parentOrg
            End If
            tempReader.Close()
            parentOrg = Nothing
        End Get
    End Property

    ''' <summary>
    ''' Finds the parent of OrgId, then stores every child of that parent, OrgId itself included, in
    ''' m_siblings from index 1. It returns the first of them only when the parent has two or more
    ''' children; with a single child it returns Nothing. For example, a parent with children A and
    ''' B fills m_siblings(1) and m_siblings(2) and returns an Organization for whichever row came
    ''' first. When OrgId has no parent it returns Nothing and leaves m_siblings as it was.
    ''' </summary>
    Public ReadOnly Property FirstSilbing() As Organization
        Get
            Dim i As Integer
            Dim tempReader As BaseDataReader
            Dim DataSet As BaseDataSet
            Dim selStr As String
            Dim parentId As String
            Dim tempOrg As New Organization
            If (AccessDatabase.DatabaseType = "sql") Then
                tempReader = New BaseDataReader("select * FROM orgHierarchy where orgchild='" & SqlText(m_OrgId) & "'")
            Else
                tempReader = New BaseDataReader("select * FROM orgHierarchy where upper(orgchild)='" & SqlText(UCase(Trim(m_OrgId))) & "'")
            End If
            If (tempReader.Read) Then
                parentId = tempReader.Item("org").ToString
            Else
                tempReader.Close()
                Return Nothing
            End If
            tempReader.Close()
            DataSet = New BaseDataSet("orgHierarchy")
            If (AccessDatabase.DatabaseType = "sql") Then
                selStr = " where org='" & SqlText(parentId) & "'"
            Else
                selStr = " where upper(org)='" & SqlText(UCase(Trim(parentId))) & "'"
            End If
            DataSet.DbSelect(selStr)
            If Not DataSet.EOF Then
                i += 1
                ' ReDim Preserve to i also drops any entries left over from an earlier, longer
                ' call.
                ReDim Preserve m_siblings(i)
                m_siblings(i) = DataSet.CurrentDataRow().Item("orgchild").ToString
                DataSet.MoveNext()
                If Not DataSet.EOF Then
                    Do While Not DataSet.EOF
                        i += 1
                        ReDim Preserve m_siblings(i)
                        m_siblings(i) = DataSet.CurrentDataRow().Item("orgchild").ToString
                        DataSet.MoveNext()
                    Loop
                    tempOrg.OrgId = m_siblings(1)
                    FirstSilbing = tempOrg
                Else
                    FirstSilbing = Nothing
                End If
            Else
                FirstSilbing = Nothing
            End If
            tempOrg = Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reads the final entry of m_siblings, so it reflects the most recent FirstSilbing call.
    ''' Before any such call the array is Nothing and UBound throws.
    ''' </summary>
    Public ReadOnly Property LastSilbing() As Organization
        Get
            Dim strLastOrgId As String
            Dim tempOrg As New Organization
            strLastOrgId = m_siblings(UBound(m_siblings))
            tempOrg.OrgId = strLastOrgId
            LastSilbing = tempOrg
            tempOrg = Nothing
        End Get
    End Property


    Public ReadOnly Property NextOrg() As Organization
        Get
            ' This Static local is kept per instance and never reset. It starts at 0, so the first
            ' call returns m_siblings(1) and each later call returns the next entry, even after
            ' FirstSilbing refills the array.
            Static index As Integer
            Try
                Dim tempOrg As New Organization
                index += 1
                tempOrg.OrgId = m_siblings(index)
                m_nextOrgId = tempOrg.OrgId
                NextOrg = tempOrg
            Catch ex As Exception
                m_nextOrgId = ""
                NextOrg = Nothing
            End Try
        End Get
    End Property

    Public ReadOnly Property NextOrgId() As String
        Get
            NextOrgId = m_nextOrgId
        End Get
    End Property

    ''' <summary>
    ''' Deletes the organization's row from the property table that classes names for class org.
    ''' Rows in orgHierarchy and orgmembers are not touched by this method.
    ''' </summary>
    Public Sub Delete(ByVal objId As String)
        Dim clsTable As String
        Dim selSql As String
        Dim srl As BaseDataReader
        Dim str As String
        If AccessDatabase.DatabaseType = "sql" Then
            selSql = "SELECT * FROM classes where id = '" & ClsId & "'"
        Else
            selSql = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(ClsId)) & "'"
        End If
        srl = New BaseDataReader(selSql)
        If srl.Read Then
            str = ""
            clsTable = srl.Item("propTable").ToString
        End If
        srl.Close()
        If AccessDatabase.DatabaseType = "sql" Then
            selSql = "delete from " & clsTable & " where id='" & SqlText(objId) & "'"
        Else
            selSql = "delete from " & clsTable & " where upper(id)='" & SqlText(UCase(Trim(objId))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(selSql)
    End Sub

    '''<summary>
    '''此方法用于设置组织权限
    '''</summary>
    '''<param name="orgId">组织ID</param>
    '''<param name="templateName">模板名称</param>
    Public Sub SetOrgPolicy(ByVal orgId As String, ByVal templateName As String)
        Dim SQLstr As String
        ' Stores the template name in the matching orgs row; an unknown orgId updates no row.
        SQLstr = "update orgs set TemplateName =" & "'" & SqlText(templateName) & "'" & " where id = " & "'" & SqlText(orgId) & "'"
        AccessDatabase.ExecuteNonQuery(SQLstr)
    End Sub

    '''<summary>
    '''该方法用于获取某组织的权限（按字符串数组返回 ） 
    '''</summary>
    '''<param name="orgId">组织ID</param>
    '''<returns>返回值：权限点名称数组</returns>
    Public Function GetOrgPolicy(ByVal orgId As String) As String()
        ' Splits the stored string on semicolons, so for example A;B gives two elements.
        Return (Split(GetOrgStringPolicy(orgId), ";"))
    End Function

    '''<summary>
    '''该方法用于获取某组织的权限（按字符串返回 ） 
    '''</summary>
    '''<param name="orgId">组织ID</param>
    '''<returns>返回值：权限点名称用";"组成的权限字符串</returns>
    Public Function GetOrgStringPolicy(ByVal orgId As String) As String
        Dim SQLstr, OrgStringPolicy As String
        Dim OrgReder As BaseDataReader
        OrgStringPolicy = ""
        SQLstr = "select TemplateName from orgs where id = " & "'" & SqlText(orgId) & "'"
        OrgReder = New BaseDataReader(SQLstr)
        ' If several rows share the id, the last one read wins. A null TemplateName, like a
        ' missing row, yields an empty string.
        Do While (OrgReder.Read = True)
            OrgStringPolicy = IIf(IsDBNull(OrgReder("TemplateName")), "", OrgReder("TemplateName"))
        Loop
        OrgReder.Close()
        Return OrgStringPolicy
    End Function


End Class

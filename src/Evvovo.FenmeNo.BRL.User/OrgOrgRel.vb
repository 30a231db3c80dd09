' Keeps parent-child links between organizations in the orgHierarchy table. ObjectOne is the
' parent (org column) and ObjectTwo is the child (orgchild column), except in DelChildOrgRel,
' where ObjectOne is the child. Callers set the two properties first; each query method then reads
' those fields, quotes them with SqlText and runs the SQL through AccessDatabase, BaseDataReader
' or BaseDataSet. In most methods, when AccessDatabase.DatabaseType is "sql" ids are matched as
' given; otherwise the column is upper-cased and compared with the trimmed, upper-cased value, so
' matching ignores case. GetParentOrgId takes its id as an argument instead of using the fields.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.Common.Resource

Public Class OrgOrgRel
    Implements IResRelation

    ''' <summary>
    ''' Parent organization id in every method except DelChildOrgRel, which treats it as the child
    ''' id.
    ''' </summary>
    Private m_objectOne As String
    ''' <summary>
    ''' Child organization id, written to and matched against the orgchild column.
    ''' </summary>
    Private m_ObjectTwo As String

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    '********************************************************************************************
    '函数名称：DelChildOrgRel
    '功能描述：删除子机构关联（一个组织只能有一个父组织）
    '********************************************************************************************
    Public Sub DelChildOrgRel()
        Dim query As String
        If (AccessDatabase.DatabaseType = "sql") Then
            ' Removes every row where ObjectOne is the child, which detaches it from its parent.
            query = "delete from orghierarchy where orgchild='" & SqlText(m_objectOne) & "'"
        Else
            ' Trim applies only to the value, not to the stored column, so a stored id with
            ' padding spaces will not match.
            query = "delete from orghierarchy where upper(orgchild)='" & SqlText(UCase(Trim(m_objectOne))) & "'"
        End If

        AccessDatabase.ExecuteNonQuery(query)
    End Sub
    '********************************************************************************************
    '函数名称：CreateRelation
    '功能描述：创建关联
    '********************************************************************************************
    Public Sub CreateRelation() Implements IResRelation.CreateRelation
        Dim datSet As BaseDataSet
        Dim query As String
        If (AccessDatabase.DatabaseType = "sql") Then
            query = "SELECT * FROM orgHierarchy where org='" & SqlText(m_objectOne) & "' and orgchild='" & SqlText(m_ObjectTwo) & "'"
        Else
            query = "SELECT * FROM orgHierarchy where upper(org)='" & SqlText(UCase(Trim(m_objectOne))) & "' and upper(orgchild)='" & SqlText(UCase(Trim(m_ObjectTwo))) & "'"
        End If
        datSet = New BaseDataSet("orgHierarchy")
        datSet.DbSelectFullSql(query)
        ' Inserts only when no row matched, so repeated calls do not store the same pair twice
        ' under the matching rules of the active branch.
        If (datSet.EOF) Then
            datSet.AddNew()
            ' The ids are stored as given, untrimmed and in their original case, even though the
            ' lookup above may have compared trimmed upper-case text.
            datSet.CurrentDataRow().Item("org") = m_objectOne
            datSet.CurrentDataRow().Item("orgchild") = m_ObjectTwo
            datSet.Update()
        End If
    End Sub

    Public Sub DeleteRelation() Implements IResRelation.DeleteRelation
        Dim query As String
        If (AccessDatabase.DatabaseType = "sql") Then
            query = "delete FROM orgHierarchy where org='" & SqlText(m_objectOne) & "' and orgchild='" & SqlText(m_ObjectTwo) & "'"
        Else
            query = "delete FROM orgHierarchy where upper(org)='" & SqlText(UCase(Trim(m_objectOne))) & "' and upper(orgchild)='" & SqlText(UCase(Trim(m_ObjectTwo))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(query)
    End Sub

    ''' <summary>
    ''' Fills arr with the child ids of ObjectOne, starting at index 1; index 0 stays unused. For
    ''' example, two child rows give an array of length 3 with arr(1) and arr(2) set. With no rows
    ''' it returns False and resets arr to a single slot, so UBound(arr) is 0 and a loop from 1 to
    ''' UBound skips; GetRecursiveAllPerson in OrgPerRel relies on this.
    ''' </summary>
    Public Function GetOneObject(ByRef arr() As String) As Boolean Implements IResRelation.GetOneObject
        Dim datRead As BaseDataReader
        Dim i As Integer
        Dim blnTemp As Boolean = True
        Dim query As String

        If (AccessDatabase.DatabaseType = "sql") Then
            query = "select * FROM orgHierarchy where org='" & SqlText(m_objectOne) & "'"
        Else
            query = "select * FROM orgHierarchy where upper(org)='" & SqlText(UCase(Trim(m_objectOne))) & "'"
        End If
        datRead = New BaseDataReader(query)
        If (datRead.HasRows = True) Then
            Do While datRead.Read
                i = i + 1
                ' ReDim Preserve grows the array by one slot per row and keeps the earlier
                ' entries.
                ReDim Preserve arr(i)
                arr(i) = datRead.Item("orgchild").ToString
            Loop
        Else
            blnTemp = False
            ReDim arr(0)
        End If
        datRead.Close()
        Return blnTemp
    End Function

    ''' <summary>
    ''' Runs the same children query as GetOneObject. The only difference is that with no rows it
    ''' returns False and leaves arr as the caller passed it.
    ''' </summary>
    Public Function GetTwoObject(ByRef arr() As String) As Boolean Implements IResRelation.GetTwoObject
        Dim datRead As BaseDataReader
        Dim i As Integer
        Dim blnTemp As Boolean = True
        Dim query As String

        If (AccessDatabase.DatabaseType = "sql") Then
            query = "select * FROM orgHierarchy where org='" & SqlText(m_objectOne) & "'"
        Else
            query = "select * FROM orgHierarchy where upper(org)='" & SqlText(UCase(Trim(m_objectOne))) & "'"
        End If
        datRead = New BaseDataReader(query)
        If (datRead.HasRows = True) Then
            Do While datRead.Read
                i = i + 1
                ReDim Preserve arr(i)
                arr(i) = datRead.Item("orgchild").ToString
            Loop
        Else
            blnTemp = False
        End If
        datRead.Close()
        Return blnTemp
    End Function

    ''' <summary>
    ''' True when at least one row links ObjectOne as parent to ObjectTwo as child.
    ''' </summary>
    Public Function HasRelation() As Boolean Implements IResRelation.HasRelation
        Dim datRead As BaseDataReader
        Dim blnTemp As Boolean
        Dim query As String
        If (AccessDatabase.DatabaseType = "sql") Then
            query = "select * FROM orgHierarchy where org='" & SqlText(m_objectOne) & "' and orgchild='" & SqlText(m_ObjectTwo) & "'"
        Else
            query = "select * FROM orgHierarchy where upper(org)='" & SqlText(UCase(Trim(m_objectOne))) & "' and upper(orgchild)='" & SqlText(UCase(Trim(m_ObjectTwo))) & "'"
        End If
        datRead = New BaseDataReader(query)
        If datRead.HasRows = True Then
            blnTemp = True
        Else
            blnTemp = False
        End If
        datRead.Close()
        Return blnTemp
    End Function

    Public Property ObjectOne() As String Implements IResRelation.ObjectOne
        Get
            Return m_objectOne
        End Get
        Set(ByVal Value As String)
            m_objectOne = Value
        End Set
    End Property

    Public Property ObjectTwo() As String Implements IResRelation.ObjectTwo
        Get
            Return m_ObjectTwo
        End Get
        Set(ByVal Value As String)
            m_ObjectTwo = Value
        End Set
    End Property

    ''' <summary>
    ''' Both statements match on ObjectOne and ObjectTwo exactly, whichever DatabaseType branch is
    ''' taken, and assign the matched columns the same values they were matched on.
    ''' </summary>
    Public Sub UpdateRelation() Implements IResRelation.UpdateRelation
        Dim query As String

        If (AccessDatabase.DatabaseType = "sql") Then
            query = "update orgHierarchy set org='" & SqlText(m_objectOne) & "' where org='" & SqlText(m_objectOne) & "' and orgchild='" & SqlText(m_ObjectTwo) & "'"
        Else
            query = "update orgHierarchy set org='" & SqlText(m_objectOne) & "' where org='" & SqlText(m_objectOne) & "' and orgchild='" & SqlText(m_ObjectTwo) & "'"
        End If

        AccessDatabase.ExecuteNonQuery(query)

        query = "update orgHierarchy set orgchild='" & SqlText(m_ObjectTwo) & "' where org='" & SqlText(m_objectOne) & "' and orgchild='" & SqlText(m_ObjectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(query)

    End Sub

    ''' <summary>
    ''' Returns the org of the first row whose orgChild equals orgId, compared exactly with no case
    ''' branch, or an empty string when no row exists. Any exception is shown in a message box that
    ''' joins the M_GetParentOrgErrorReason resource text with the error message, and the method
    ''' then returns an empty string.
    ''' </summary>
    Public Function GetParentOrgId(ByVal orgId As String) As String
        Dim parentOrgId As String = ""
        Dim reader As BaseDataReader = Nothing
        Try


            Dim Sql As String = _
                "select org " & _
                "From orgHierarchy " & _
                "where orgChild = '" & SqlText(orgId) & "'"
            reader = New BaseDataReader(Sql)
            If reader.HasRows Then
                reader.Read()
                parentOrgId = reader!org
            End If
        Catch e As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_GetParentOrgErrorReason") & e.Message, MsgBoxStyle.Information)
        Finally
            ' Finally closes the reader on every path, including after the message box. Because
            ' reader starts as Nothing, a failure in the constructor skips the Close.
            If reader IsNot Nothing Then reader.Close()
        End Try
        Return parentOrgId
    End Function
End Class

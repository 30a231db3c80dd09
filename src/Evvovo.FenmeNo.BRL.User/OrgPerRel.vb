' Manages organization membership rows in the orgmembers table, with ObjectOne as the org id and
' ObjectTwo as the person id. Callers set these properties, then call the query methods, which
' quote values with SqlText and run SQL through AccessDatabase, BaseDataReader or BaseDataSet. The
' two-dimensional GetOneObject and GetTwoObject join to orgs or persons to return ids together
' with names. GetRecursiveAllPerson combines GetTwoObject with OrgOrgRel.GetOneObject to walk an
' organization subtree. Only those two lookups branch on DatabaseType for case-insensitive
' matching; every other statement compares ids exactly.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.InterFace

Public Class OrgPerRel
    Implements IResRelation

    ''' <summary>
    ''' Organization id, matched against the org column.
    ''' </summary>
    Private m_objectOne As String
    ''' <summary>
    ''' Person id, matched against the person column.
    ''' </summary>
    Private m_objectTwo As String

    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    '********************************************************************************************
    '函数名称：DelOrgPerson
    '功能描述：删除组织下所有人员关连
    '********************************************************************************************
    Public Sub DelOrgPerson()
        ' Removes every membership row of the ObjectOne organization in one statement.
        Dim query As String = "delete from orgmembers where org='" & SqlText(m_objectOne) & "'"
        AccessDatabase.ExecuteNonQuery(query)
    End Sub

    '********************************************************************************************
    '函数名称：DelPersonInOrgs
    '功能描述：删除某人员所在的组织
    '返 回 值：删除是否成功
    '********************************************************************************************
    Public Function DelPersonInOrgs() As Boolean
        Dim query As String = "delete from orgmembers where person='" & SqlText(m_objectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(query)
        ' Returns True whenever ExecuteNonQuery returns without throwing, whether or not any row
        ' was deleted.
        Return True
    End Function

    '********************************************************************************************
    '函数名称：CreateRelation
    '功能描述：创建关联
    '********************************************************************************************
    Public Sub CreateRelation() Implements IResRelation.CreateRelation
        Dim query As String

        ' Deleting the pair before inserting it leaves one row for the pair even if duplicates
        ' existed, so the method can be called repeatedly.
        query = "delete FROM OrgMembers where org='" & SqlText(m_objectOne) & "' and person='" & SqlText(m_objectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(query)

        query = "insert into orgmembers(org,person) values('" & SqlText(m_objectOne) & "','" & SqlText(m_objectTwo) & "')"
        AccessDatabase.ExecuteNonQuery(query)

    End Sub

    Public Sub DeleteRelation() Implements IResRelation.DeleteRelation
        Dim query As String
        query = "delete FROM OrgMembers where org='" & SqlText(m_objectOne) & "' and person='" & SqlText(m_objectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(query)
    End Sub

    ''' <summary>
    ''' Lists the organizations that person ObjectTwo belongs to, joining orgs to take each org's id
    ''' and Name. Ids go into arr(1, i) and names into arr(2, i), with i counting from 1; row 0 and
    ''' column 0 stay unused. With no rows it returns False and leaves arr unchanged.
    ''' </summary>
    Public Function GetOneObject(ByRef arr(,) As String) As Boolean
        Dim datRead As BaseDataReader
        Dim i As Integer
        Dim blnTemp As Boolean = True
        Dim query As String

        If (AccessDatabase.DatabaseType = "sql") Then
            query = "select a.*,b.* FROM orgmembers  a, orgs  b  where person='" & SqlText(m_objectTwo) & "' and a.org=b.id "
        Else
            ' Lower-cases both sides but does not trim, unlike the branches in OrgOrgRel, which
            ' also Trim.
            query = "select a.*,b.* FROM orgmembers  a, orgs  b  where lower(person)='" & SqlText(LCase(m_objectTwo)) & "' and a.org=b.id "
        End If
        datRead = New BaseDataReader(query)
        If (datRead.HasRows = True) Then
            Do While datRead.Read
                i = i + 1
                ' ReDim Preserve can only change the last dimension, which is why rows are indexed
                ' by the second subscript.
                ReDim Preserve arr(2, i)
                arr(1, i) = datRead.Item("id").ToString
                arr(2, i) = datRead.Item("Name").ToString
            Loop
        Else
            blnTemp = False
        End If
        datRead.Close()
        Return blnTemp
    End Function

    ''' <summary>
    ''' Lists the members of organization ObjectOne together with their persons.name. For example,
    ''' three members give arr sized (2, 3), with ids in arr(1, 1..3) and names in arr(2, 1..3).
    ''' With no rows arr becomes (2, 0), so UBound(arr, 2) is 0 and loops starting at 1 skip.
    ''' </summary>
    Public Function GetTwoObject(ByRef arr(,) As String) As Boolean

        Dim datRead As BaseDataReader
        Dim i As Integer
        Dim blnTemp As Boolean = True
        Dim query As String

        If (AccessDatabase.DatabaseType = "sql") Then
            query = "select orgmembers.person,persons.name FROM OrgMembers,persons where org='" & SqlText(m_objectOne) & "' and orgmembers.person=persons.id"
        Else
            query = "select orgmembers.person,persons.name FROM OrgMembers,persons where lower(org)='" & SqlText(LCase(m_objectOne)) & "' and lower(orgmembers.person)=lower(persons.id)"
        End If
        datRead = New BaseDataReader(query)
        If (datRead.HasRows = True) Then
            Do While datRead.Read
                i = i + 1
                ReDim Preserve arr(2, i)
                arr(1, i) = datRead.Item("Person").ToString
                arr(2, i) = datRead.Item("Name").ToString
            Loop
        Else
            blnTemp = False
            ReDim arr(2, 0)
        End If
        datRead.Close()
        Return blnTemp
    End Function

    Public Function GetOneObject(ByRef arr() As String) As Boolean Implements IResRelation.GetOneObject

    End Function

    Public Function GetTwoObject(ByRef arr() As String) As Boolean Implements IResRelation.GetTwoObject

    End Function

    Public Function HasRelation() As Boolean Implements IResRelation.HasRelation
        Dim datRead As BaseDataReader
        Dim blnTemp As Boolean
        ' True when a row exactly matches both ObjectOne and ObjectTwo.
        datRead = New BaseDataReader("select * FROM OrgMembers where org='" & SqlText(m_objectOne) & "' and person='" & SqlText(m_objectTwo) & "'")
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
            Return m_objectTwo
        End Get
        Set(ByVal Value As String)
            m_objectTwo = Value
        End Set
    End Property


    Public Sub UpdateRelation() Implements IResRelation.UpdateRelation
        Dim datSet As New BaseDataSet("orgmembers")
        datSet.DbSelect("SELECT * FROM OrgMembers where org='" & SqlText(m_objectOne) & "' and person='" & SqlText(m_objectTwo) & "'")
        ' Nothing is written when no row matches the pair.
        If (datSet.EOF = False) Then
            datSet.CurrentDataRow().Item("org") = m_objectOne
            datSet.CurrentDataRow().Item("Person") = m_objectTwo
            datSet.Update()
        End If
    End Sub

    ''' <summary>
    ''' Collects the person ids of orgId and of every organization below it by recursing into each
    ''' child id returned by OrgOrgRel.GetOneObject. Collection.Add is called without a key, so a
    ''' person who belongs to several organizations in the subtree appears once per membership. The
    ''' walk assumes orgHierarchy has no cycle, because each child starts a new recursive call with
    ''' no visited check.
    ''' </summary>
    Public Function GetRecursiveAllPerson(ByVal orgId As String, ByRef arr() As String) As Collection
        Dim allPer As New Collection
        Dim tempOrgOrgRel As New User.OrgOrgRel
        Dim orgs() As String
        Dim members(,) As String
        Dim i As Integer, j As Integer
        tempOrgOrgRel.ObjectOne = orgId
        ' Sets this instance's ObjectOne so that GetTwoObject reads the members of orgId. It is
        ' not restored, so after the call ObjectOne holds the last organization visited.
        ObjectOne = orgId
        If (Me.GetTwoObject(members) = True) Then
            For i = 1 To UBound(members, 2)
                allPer.Add(members(1, i))
            Next
        End If
        ' An empty result leaves orgs with UBound 0, so the loop below runs zero times.
        If (tempOrgOrgRel.GetOneObject(orgs) = True) Then
            For j = 1 To UBound(orgs)
                For Each per As Object In GetRecursiveAllPerson(orgs(j), arr)
                    allPer.Add(per)
                Next
            Next
        End If
        Return allPer
    End Function

End Class

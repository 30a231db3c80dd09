' Keeps an in-memory list of function-role ids or loaded role objects, and manages person-to-role
' links in funroleuser. ObjectOne is the personid and ObjectTwo is the funroleid; set both before
' calling the relation methods. LoadAllId fills the list with the current user's roles from
' tipdmrepower when that user has any. Otherwise it uses every id in the class's property table,
' found through the classes row for clsId. Delete removes a role and its power, user and bind rows
' in one transaction.
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Public Class FunRole
    Implements IEnumerable, IResRelation
    '构件类型标识
    Private m_clsID As String
    'id集合
    Private m_Col As New Collection
#Region "类成员的声明"
    Private m_objectOne As String
    Private m_objectTwo As String
#End Region
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Col.GetEnumerator()
    End Function
    '构件类型标识

    Public Property clsId() As String
        Get
            ' In VB, Nothing compares equal to "", so an unset class id also falls back to "frl".
            If m_clsID = "" Then
                clsId = "frl"
            Else
                clsId = m_clsID
            End If
        End Get
        Set(ByVal Value As String)
            m_clsID = Value
        End Set
    End Property
    '多少个id

    Public ReadOnly Property Count() As Integer
        Get
            Count = m_Col.Count
        End Get
    End Property
    Public Sub Clear()
        Dim i As Integer

        ' Removal runs from the end because Collection indices shift down after each Remove;
        ' counting up would skip items and then go past the end.
        For i = Count To 1 Step -1
            Remove(i)
        Next
    End Sub
    '增加一个节点
    Public Sub Add(ByVal obj As Object)
        m_Col.Add(obj)

    End Sub
    '删除一个节点

    Public Sub Remove(ByVal vntIndexKey As Object)
        ' An Integer is taken as a 1-based position; any other value is taken as a string key.
        If TypeOf vntIndexKey Is Integer Then
            m_Col.Remove(CInt(vntIndexKey))
        Else
            m_Col.Remove(vntIndexKey.ToString())
        End If
    End Sub
    'get index in collection
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As Object
        Get
            If VarType(vntIndexKey) = VariantType.Object Then
                Item = m_Col.Item((vntIndexKey))
            Else
                Item = m_Col.Item(vntIndexKey)
            End If
        End Get
    End Property

    Public Function Delete(ByVal objId As String) As Boolean
        Dim strSql As String
        Dim sdr As BaseDataReader, propTable As String, propView As String
        ' The classes row gives the name of the property table to delete from. propView is always
        ' empty, so the table name is used alone.
        strSql = "SELECT * FROM classes where id = '" & clsId & "'"
        sdr = New BaseDataReader(strSql)

        If sdr.Read Then
            propView = ""
            propTable = sdr.Item("propTable").ToString()
        End If
        sdr.Close()

        ' All four deletes share one transaction. Any exception, including a missing classes row
        ' that leaves the table name empty, rolls back and returns False.
        Using connection As System.Data.Common.DbConnection = AccessDatabase.CreateConnection()
            connection.Open()
            Dim transaction As System.Data.Common.DbTransaction = connection.BeginTransaction()
            Try

                strSql = "delete from " & propView & propTable & " where id ='" & objId & "'"
                AccessDatabase.ExecuteNonQuery(strSql, transaction)

                strSql = "delete from funRolePower where funroleid='" & objId & "'"
                AccessDatabase.ExecuteNonQuery(strSql, transaction)

                strSql = "delete from funRoleUser where  funroleid='" & objId & "'"
                AccessDatabase.ExecuteNonQuery(strSql, transaction)

                strSql = "delete from funrolbind where funroleid='" & objId & "'"
                AccessDatabase.ExecuteNonQuery(strSql, transaction)
                transaction.Commit()
                Return True

            Catch ex As Exception
                transaction.Rollback()
                Return False
            End Try
        End Using

    End Function

    '装载所有到ID队列中

    Public Function LoadAllId() As Boolean
        Me.Clear()
        Dim sdr As BaseDataReader
        Dim objectId As String
        Dim propView As String, propTable As String, strSql As String
        Dim result As Boolean
        '判断是否要做权限控制
        '如果要控制那么只针对权限用户加上其原来的有效数据

        If (AccessDatabase.DatabaseType = "sql") Then
            strSql = "select distinct(pdmroleid)  from tipdmrepower  where pdmuserid='" & g_PdmSystem.CurUser & "'"
        Else
            strSql = "select distinct(pdmroleid) pdmroleid from tipdmrepower  where upper(pdmuserid)='" & UCase(g_PdmSystem.CurUser) & "'"
        End If

        sdr = New BaseDataReader(strSql)

        '如果有记录则使用记录中所指示的group加上其原来的有效数据
        If sdr.HasRows Then
                While (sdr.Read())
                    objectId = sdr.Item("pdmroleid").ToString()
                    Me.Add(objectId)
                End While
                result = True
            sdr.Close()
        Else
            ''使用其原来的有效数据
            sdr.Close()
            '找到表的前缀和表明
            If (AccessDatabase.DatabaseType = "sql") Then
                strSql = "SELECT * FROM classes where id = '" & clsId & "'"
            Else
                strSql = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(clsId)) & "'"
            End If
            sdr = New BaseDataReader(strSql)

            If sdr.Read() Then
                propView = ""
                propTable = sdr.Item("propTable").ToString()
            End If
            sdr.Close()

            ' Ids come back sorted. An empty table gives False with an empty list.
            strSql = "SELECT " & propTable & ".id FROM " & propView & propTable & " ORDER BY id"

            sdr = New BaseDataReader(strSql)
            If sdr.HasRows Then
                While (sdr.Read())
                    objectId = sdr.Item("id").ToString()
                    Me.Add(objectId)
                End While
                sdr.Close()
                result = True
            Else
                sdr.Close()
                result = False
            End If

        End If

        LoadAllId = result

    End Function
    '装载所有的对象

    Public Function LoadAllObject() As Boolean
        Dim sdr As BaseDataReader
        Dim cpp As ColProperties
        Dim obj As ColProperties
        Dim propView As String, propTable As String, strSql As String
        '找到表的前缀和表明
        If (AccessDatabase.DatabaseType = "sql") Then
            strSql = "SELECT * FROM classes where id = '" & clsId & "'"
        Else
            strSql = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(clsId)) & "'"
        End If
        sdr = New BaseDataReader(strSql)

        If sdr.Read Then
            propView = ""
            propTable = sdr.Item("propTable").ToString()
        End If
        sdr.Close()

        Dim objectId As String

        ' One template is initialised for the class. Each row gets a Copy of it, and GetObj then
        ' loads that id's values into the copy.
        cpp = New ColProperties
        cpp.ClsId = clsId
        cpp.ClassprosInitialize()

        strSql = "SELECT " & propTable & ".id FROM " & propView & propTable

        sdr = New BaseDataReader(strSql)
        ' The list is cleared only after the query is open, so it is replaced even when no rows
        ' come back.
        Me.Clear()
        If sdr.HasRows Then
            While (sdr.Read())
                obj = New ColProperties
                obj = cpp.Copy()
                objectId = sdr.Item("id").ToString()
                obj.GetObj(objectId)
                Me.Add(obj)
            End While
            sdr.Close()
            LoadAllObject = True
        Else
            sdr.Close()
            LoadAllObject = False
        End If

    End Function

    Public Sub DelFunRoleOfPerson()
        ' Removes every role link for the person in ObjectOne, whatever the role.
        Dim sql As String = "delete FROM funroleuser where personid='" & SqlText(m_objectOne) & "'"
        AccessDatabase.ExecuteNonQuery(sql)

    End Sub

    Public Function DeleteRoleUser() As Boolean
        Dim sql As String
        ' Removes every person link for the role in ObjectTwo. It always returns True, and a
        ' database error is thrown rather than returned.
        If (AccessDatabase.DatabaseType = "sql") Then
            sql = "Delete from funroleuser where funroleid='" & SqlText(m_objectTwo) & "'"
        Else
            sql = "Delete from funroleuser where upper(funroleid)='" & SqlText(UCase(Trim(m_objectTwo))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(sql)
        DeleteRoleUser = True
    End Function
    '创建关系
    Public Sub CreateRelation() Implements IResRelation.CreateRelation
        Dim sql As String = "insert into funroleuser(personid,funroleid) values('" & SqlText(m_objectOne) & "','" & SqlText(m_objectTwo) & "')"
        AccessDatabase.ExecuteNonQuery(sql)

    End Sub
    '删除关系
    Public Sub DeleteRelation() Implements IResRelation.DeleteRelation
        ' The delete runs only after a lookup finds the exact person-and-role pair.
        Dim strSql As String = "select * FROM funroleuser where personid='" & SqlText(m_objectOne) & "' and funroleid='" & SqlText(m_objectTwo) & "'"
        Dim sdr As BaseDataReader
        sdr = New BaseDataReader(strSql)
        Dim found As Boolean = sdr.HasRows
        sdr.Close()
        If found Then
            strSql = "delete FROM funroleuser where personid='" & SqlText(m_objectOne) & "' and funroleid='" & SqlText(m_objectTwo) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
        End If
    End Sub
    '由第二个对象得到多个第一个对象

    Public Function GetOneObject(ByRef arr() As String) As Boolean Implements IResRelation.GetOneObject
        ' Role to persons. Results start at index 1, because index rises before each ReDim
        ' Preserve; with three rows, arr ends with upper bound 3. When there are no rows, it
        ' returns False, leaves arr unchanged, and jumps to close the reader.
        Dim result As Boolean = True
        Dim sdr As New BaseDataReader("select * FROM funroleuser where funroleid='" & SqlText(m_objectTwo) & "'")
        If (Not sdr.HasRows) Then
            result = False
            GoTo not_exist
        End If
        Dim index As Integer
        While (sdr.Read())
            index += 1
            ReDim Preserve arr(index)
            arr(index) = sdr.Item("personid").ToString()
        End While
not_exist:
        sdr.Close()
        Return result
    End Function
    '由第一个对象得到多个第二个对象

    Public Function GetTwoObject(ByRef arr() As String) As Boolean Implements IResRelation.GetTwoObject

        Dim result As Boolean = True

        ' Person to roles, filled from index 1 in the same way as GetOneObject. Role ids are
        ' trimmed here; person ids are not.
        Dim sdr As New BaseDataReader("select * FROM funroleuser where personid='" & SqlText(m_objectOne) & "'")

        If (Not sdr.HasRows) Then
            result = False
            GoTo not_exist
        End If
        Dim index As Integer
        While (sdr.Read())
            index += 1
            ReDim Preserve arr(index)
            arr(index) = Trim(sdr.Item("funroleid").ToString())
        End While
not_exist:
        sdr.Close()
        Return result
    End Function
    '是否有多少关系对象
    Public Function HasRelation() As Boolean Implements IResRelation.HasRelation

        ' True when the exact pair of ObjectOne and ObjectTwo exists in funroleuser.
        Dim sdr As New BaseDataReader("select * FROM funroleuser where funroleid='" & SqlText(m_objectTwo) & "' and personid='" & SqlText(m_objectOne) & "'")
        If (Not sdr.HasRows) Then
            HasRelation = False
        Else
            HasRelation = True
        End If
        sdr.Close()
    End Function
    ''' <summary>
    ''' personid in funroleuser.
    ''' </summary>
    Public Property ObjectOne() As String Implements IResRelation.ObjectOne
        Get
            ObjectOne = m_objectOne
        End Get
        Set(ByVal Value As String)
            m_objectOne = Value
        End Set
    End Property
    ''' <summary>
    ''' funroleid in funroleuser.
    ''' </summary>
    Public Property ObjectTwo() As String Implements IResRelation.ObjectTwo
        Get
            ObjectTwo = m_objectTwo
        End Get
        Set(ByVal Value As String)
            m_objectTwo = Value
        End Set
    End Property
    '修改关系
    Public Sub UpdateRelation() Implements IResRelation.UpdateRelation
        Dim strSql As String
        Dim sdr As BaseDataSet

        ' Loads the first row that matches the current pair, writes the same two values back and
        ' saves through Update. When there is no match, nothing is written.
        strSql = "SELECT * FROM funroleuser where funroleid='" & SqlText(m_objectTwo) & "' and personid='" & SqlText(m_objectOne) & "'"
        sdr = New BaseDataSet("funroleuser")
        sdr.DbSelectFullSql(strSql, BaseDataSet.SelectType.Normal)

        If Not sdr.EOF Then
            sdr.CurrentDataRow.Item("funroleid") = m_objectTwo

            sdr.CurrentDataRow.Item("personid") = m_objectOne
            sdr.Update()
        End If
    End Sub


End Class

' Keeps links between a funroleid value (ObjectOne) and a mainsubid value (ObjectTwo) in the
' funrolbind table, behind IResRelation. Callers set ObjectOne and ObjectTwo first. Each method
' then builds its SQL from one or both fields, passed through SqlText. It either runs the SQL
' through AccessDatabase or reads it with a BaseDataReader. The two Get methods return the ids
' linked to one side as a string array.
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Public Class FunRoleRel
    Implements IResRelation
#Region "类成员的声明"
    Private m_objectOne As String
    Private m_objectTwo As String
#End Region
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal: a'b becomes a''b.
    ''' </summary>
    Private Shared Function SqlText(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function
    ''' <summary>
    ''' Removes every link of the ObjectOne id, whatever ObjectTwo holds.
    ''' </summary>
    Public Sub DelFunRoleIdMainSubId()
        Dim sql As String = "delete from funrolbind where funroleid='" & SqlText(m_objectOne) & "'"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub
    '创建关系
    Public Sub CreateRelation() Implements IResRelation.CreateRelation
        Dim sql As String = "insert into funrolbind(funroleid,mainsubid) values('" & SqlText(m_objectOne) & "','" & SqlText(m_objectTwo) & "')"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub
    '删除关系
    Public Sub DeleteRelation() Implements IResRelation.DeleteRelation
        Dim strSql As String = "delete FROM funrolbind where funroleid='" & SqlText(m_objectOne) & "' and mainsubid='" & SqlText(m_objectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub
    '由第二个对象得到多个第一个对象

    Public Function GetOneObject(ByRef arr() As String) As Boolean Implements IResRelation.GetOneObject
        Dim result As Boolean = True
        Dim sdr As New BaseDataReader("select * FROM funrolbind where mainsubid='" & SqlText(m_objectTwo) & "'")

        ' With no rows, arr is left as it was passed and False is returned. The jump still reaches
        ' Close, so the reader is closed on both paths.
        If (Not sdr.HasRows) Then
            result = False
            GoTo not_exist
        End If
        Dim index As Integer
        While (sdr.Read())
            ' index starts at 0 and grows before each ReDim, so results fill arr(1) upward and
            ' arr(0) stays empty. Two rows give an array of length 3, with values at 1 and 2.
            index += 1
            ReDim Preserve arr(index)
            arr(index) = sdr.Item("funroleid").ToString()
        End While
not_exist:
        sdr.Close()

        Return result
    End Function
    '由第一个对象得到多个第二个对象

    Public Function GetTwoObject(ByRef arr() As String) As Boolean Implements IResRelation.GetTwoObject
        Dim result As Boolean = True
        ' Looks up by ObjectOne, the reverse direction of GetOneObject.
        Dim sdr As New BaseDataReader("select * FROM funrolbind where funroleid='" & SqlText(m_objectOne) & "'")
        If (Not sdr.HasRows) Then
            result = False
            GoTo not_exist
        End If
        Dim index As Integer
        While (sdr.Read())
            ' Same 1-based filling as GetOneObject, here with mainsubid values.
            index += 1
            ReDim Preserve arr(index)
            arr(index) = sdr.Item("mainsubid").ToString()
        End While
not_exist:
        sdr.Close()
        Return result
    End Function
    '是否有多少关系对象

    Public Function HasRelation() As Boolean Implements IResRelation.HasRelation
        Dim sdr As New BaseDataReader("select * FROM funrolbind where funroleid='" & SqlText(m_objectOne) & "' and mainsubid='" & SqlText(m_objectTwo) & "'")

        ' Any number of matching rows, duplicates included, gives True.
        If (Not sdr.HasRows) Then
            HasRelation = False
        Else
            HasRelation = True
        End If
        sdr.Close()
    End Function
    Public Property ObjectOne() As String Implements IResRelation.ObjectOne
        Get
            ObjectOne = m_objectOne
        End Get
        Set(ByVal Value As String)
            m_objectOne = Value
        End Set
    End Property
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
        strSql = "update funrolbind set funroleid='" & SqlText(m_objectOne) & "' where funroleid='" & SqlText(m_objectOne) & "' and mainsubid='" & SqlText(m_objectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
        strSql = "update funrolbind set mainsubid='" & SqlText(m_objectTwo) & "' where funroleid='" & SqlText(m_objectOne) & "' and mainsubid='" & SqlText(m_objectTwo) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub


End Class

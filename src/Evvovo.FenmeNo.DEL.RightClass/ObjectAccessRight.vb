' Stores and reads per-person access rights on one managed object in the manageableaccess table,
' where each row is keyed by a class id, an object id and a person id. Set ClsId and ObjId first,
' because every query filters on both. GetAccessRight lists the current holders, SetAccessRight
' replaces one person's row, and CancelAccessRight removes it. When DatabaseType is "sql" the
' right is kept in the access column, and otherwise in pdmaccess.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common

Public Class ObjectAccessRight
    Private Const defDB As String = "manageableaccess" ' 数据表文件。

    Dim m_ClsId As String
    Dim m_ObjId As String
    Public WriteOnly Property ObjId() As String
        Set(ByVal Value As String)
            m_ObjId = Value
        End Set
    End Property

    Public WriteOnly Property ClsId() As String
        Set(ByVal Value As String)
            m_ClsId = Value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    '获取全部权限
    Public Function GetAccessRight(ByRef arrRight(,) As String) As Boolean
        ' The join with persons drops any entry whose actorobj has no matching person id.
        Dim strSql As String = "SELECT a.*, b.name " & _
                                       " FROM manageableaccess a ,persons b where actorobj=b.id and manageable='" & SqlText(m_ClsId) & "' and manageableobj='" & SqlText(m_ObjId) & "'"
        Dim objReader As DEL.Common.Data.BaseDataReader = New DEL.Common.Data.BaseDataReader(strSql)
        Dim nRows As Integer
        If objReader.HasRows Then
            While objReader.Read
                nRows += 1
                ' Both dimensions start at 1, so index 0 stays empty. Only the last dimension
                ' grows, which is what ReDim Preserve allows. After three rows the bounds are (4,
                ' 3).
                ReDim Preserve arrRight(4, nRows)
                arrRight(1, nRows) = objReader("actorobj").ToString
                arrRight(2, nRows) = IIf(IsDBNull(objReader("name")), "", objReader("name")).ToString
                If DatabaseType = "sql" Then
                    arrRight(3, nRows) = objReader("access").ToString
                Else
                    arrRight(3, nRows) = objReader("pdmaccess").ToString
                End If
                arrRight(4, nRows) = IIf(IsDBNull(objReader("pdmtime")), "", objReader("pdmtime")).ToString
            End While
            ' The result is False when nothing matched, and arrRight is then left as the caller
            ' passed it.
            GetAccessRight = True
        Else
            GetAccessRight = False
        End If
        objReader.Close()
    End Function
    '设置权限
    Public Function SetAccessRight(ByVal psn As String, ByVal right As Long, ByVal dateRight As Date) As Boolean
        ' Deleting first means a repeated call replaces that person's right instead of adding a
        ' second row.
        Dim strSql As String = "delete from manageableaccess" & _
                                   " where manageable='" & SqlText(m_ClsId) & _
                                   "' and manageableobj='" & SqlText(m_ObjId) & _
                                   "' and actorobj='" & SqlText(psn) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
        ' "0:00:00" converts to the default Date value, so a date left unset inserts no pdmtime.
        If dateRight = "0:00:00" Then
            If DatabaseType = "sql" Then
                strSql = "insert into manageableaccess(manageable,manageableobj,actor,actorobj,access) values('" & SqlText(m_ClsId) & "','" & SqlText(m_ObjId) & "','psn','" & SqlText(psn) & "'," & right & ")"
            Else
                strSql = "insert into manageableaccess(manageable,manageableobj,actor,actorobj,pdmaccess) values('" & SqlText(m_ClsId) & "','" & SqlText(m_ObjId) & "','psn','" & SqlText(psn) & "'," & right & ")"
            End If
        Else
            If DatabaseType = "sql" Then
                ' The date is turned into text by the implicit Date-to-String conversion.
                strSql = "insert into manageableaccess(manageable,manageableobj,actor,actorobj,access,pdmtime) values('" & SqlText(m_ClsId) & "','" & SqlText(m_ObjId) & "','psn','" & SqlText(psn) & "'," & right & ",'" & dateRight & "')"
            Else
                strSql = "insert into manageableaccess(manageable,manageableobj,actor,actorobj,pdmaccess,pdmtime) values('" & SqlText(m_ClsId) & "','" & SqlText(m_ObjId) & "','psn','" & SqlText(psn) & "'," & right & ",'" & dateRight & "')"
            End If
        End If

        AccessDatabase.ExecuteNonQuery(strSql)
        SetAccessRight = True
    End Function
    '撤消权限
    Public Function CancelAccessRight(ByVal psn As String) As Boolean
        Dim strSql As String = "delete from manageableaccess" & _
                                   " where manageable='" & SqlText(m_ClsId) & _
                                   "' and manageableobj='" & SqlText(m_ObjId) & _
                                   "' and actorobj='" & SqlText(psn) & "'"
        ' Returns True once the delete has run, whether or not a row existed.
        AccessDatabase.ExecuteNonQuery(strSql)
        CancelAccessRight = True
    End Function
End Class

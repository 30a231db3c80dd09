' Reads and writes configuration data for products: status records in CfgStatus, the specification
' codes chosen per status in UserCfgCode, and the option lists in CfgSpecificationCode. Each query
' is built by inlining arguments through SqlText and read through BaseDataReader, and each row
' comes back as a small ArrayList whose column order is set by the method that builds it. Init
' loads one status's specification pairs into the class fields, which GetSpec then searches, so
' Init must run first. The save and delete methods group their statements in AccessDatabase
' transactions and report success as a Boolean.
Imports Evvovo.FenmeNo.DEL.Common.CLRPub
Imports Evvovo.FenmeNo.DEL.Common.SystemCode
Imports Evvovo.FenmeNo.DEL.ClassProp.SystemCFG.UserTreeCFG
Imports Evvovo.FenmeNo.DEL.Common.EnumDefine
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp.Common

Public Class ConfigurationUserCode

    Private Const conTable As String = "UserCfgCode"
    ''' <summary>
    ''' Table that GetConfigValue reads option rows from.
    ''' </summary>
    Private Const configTable As String = "CfgSpecificationCode"
    ''' <summary>
    ''' Count of pairs loaded by the last Init; GetSpec searches only indices below it.
    ''' </summary>
    Private m_iSpecNumber As Integer
    ''' <summary>
    ''' Specification ids from Init, index-aligned with m_strSpecValue.
    ''' </summary>
    Private m_strSpecId() As String
    Private m_strSpecValue() As String

#Region "UserTreeSpec"
    ''' <summary>
    ''' Each row grows both arrays to 0..m_iSpecNumber, then writes at m_iSpecNumber - 1, so one
    ''' spare empty slot always sits at the end. For example, after two rows both arrays have three
    ''' slots and only indices 0 and 1 are filled. With no rows the count stays 0, so GetSpec then
    ''' returns "" even if older entries remain in the arrays.
    ''' </summary>
    Public Sub Init(ByVal strStatusId As String, ByVal InnerCode As String)
        Dim Sqlreader As BaseDataReader
        Dim strSql As String = "select * from UserCfgCode where statusId='" + SqlText(strStatusId) + "' and innercode='" + SqlText(InnerCode) + "'"
        Sqlreader = New BaseDataReader(strSql)
        m_iSpecNumber = 0
        If Sqlreader.HasRows = False Then
            Sqlreader.Close()
            Exit Sub
        End If

        While Sqlreader.Read
            m_iSpecNumber = m_iSpecNumber + 1
            ReDim Preserve m_strSpecValue(0 To m_iSpecNumber)
            ReDim Preserve m_strSpecId(0 To m_iSpecNumber)
            m_strSpecId(m_iSpecNumber - 1) = Trim(Sqlreader("SpecificationID").ToString)
            m_strSpecValue(m_iSpecNumber - 1) = Trim(Sqlreader("SpecificationCode").ToString)
        End While
        Sqlreader.Close()
    End Sub
    ''' <summary>
    ''' Each result row becomes an ArrayList of code, value and note. With no condition, rows are
    ''' filtered by configCode and sorted by code. Otherwise the condition string is placed after
    ''' "where" exactly as given, without SqlText. arr is set to Nothing when there are no rows or
    ''' an error occurs, and errors are shown in a message box instead of being thrown.
    ''' </summary>
    Public Sub GetConfigValue(ByRef arr As ArrayList, Optional ByVal configCode As String = "", Optional ByVal condition As String = "")
        Dim arrTmp As ArrayList
        Dim strText As String

        Dim sqlreader As BaseDataReader = Nothing
        Try
            If condition = "" Then
                strText = " select * from " + configTable + " where CfgSpecificationID='" + SqlText(configCode) + "' order by code"
            Else
                strText = "select * from " + configTable + " where " & condition

            End If

            sqlreader = New BaseDataReader(strText)
            If sqlreader.HasRows() = False Then
                sqlreader.Close()
                arr = Nothing
                Exit Sub
            End If
            arr = New ArrayList
            While sqlreader.Read
                arrTmp = New ArrayList
                arrTmp.Add(sqlreader("code").ToString)
                arrTmp.Add(sqlreader("value").ToString)
                arrTmp.Add(sqlreader("note").ToString)
                arr.Add(arrTmp)
            End While
            sqlreader.Close()
        Catch ex As Exception
            arr = Nothing
            If sqlreader IsNot Nothing AndAlso sqlreader.IsClosed = False Then
                sqlreader.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Linear search of the arrays filled by Init. It returns the code for the first matching id,
    ''' or "" when nothing matches or Init loaded no rows.
    ''' </summary>
    Public Function GetSpec(ByVal Index As String) As String
        Dim I As Integer
        For I = 0 To m_iSpecNumber - 1 Step 1
            If m_strSpecId(I) = Index Then GetSpec = m_strSpecValue(I) : Exit Function
        Next
        GetSpec = ""
    End Function

#End Region

#Region "SearchUserTreeSpec"


#End Region

#Region "SaveUserTreeSpec"

#End Region

#Region "新增、编辑、删除、编辑模式"


    ''' <summary>
    ''' Runs both deletes between StartTransTasks and ExecuteTransTasks. It returns True only when
    ''' ExecuteTransTasks returns an empty string. If DelCFGUserCode fails or DelCFGstatus rethrows,
    ''' the tasks are cancelled and the result is False. innerCode is passed to DelCFGUserCode, so
    ''' its InnerCode branch is taken whenever innerCode is not "".
    ''' </summary>
    Public Function DelCFGstatusAndUserCode(ByVal innerCode As String, ByVal statusID As String) As Boolean
        AccessDatabase.StartTransTasks()

        Try

            DelCFGstatus(innerCode, statusID)
            If Not DelCFGUserCode(statusID, innerCode, Nothing, Nothing) Then
                AccessDatabase.CancelTransTasks()
                Return False
            End If

            Return AccessDatabase.ExecuteTransTasks() = ""
        Catch ex As Exception
            AccessDatabase.CancelTransTasks()

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes the CfgStatus rows matching this product and status. Errors are rethrown so that
    ''' DelCFGstatusAndUserCode can cancel its transaction.
    ''' </summary>
    Public Sub DelCFGstatus(ByVal innercode As String, ByVal statusID As String)
        Try

            Dim strSQL As String = String.Empty
            strSQL = "delete from CfgStatus where ProductId='" & SqlText(innercode.ToString.Trim) & "' and statusid='" & SqlText(statusID.ToString.Trim) & "'"
            AccessDatabase.ExecuteNonQuery(strSQL)


        Catch ex As Exception

            Throw
        End Try
    End Sub
    ''' <summary>
    ''' When innerCode is given, every UserCfgCode row for that inner code and status is deleted and
    ''' both lists are ignored. When it is "", rows are deleted one by one from the lists: usedCode
    ''' rows hold the id at index 1 and the code at index 2, the layout GetUserCFGCode produces,
    ''' while unusedCode rows hold the id at 0 and the code at 1. Any exception is swallowed and
    ''' reported as False.
    ''' </summary>
    Public Function DelCFGUserCode(ByVal statusID As String, Optional ByVal innerCode As String = "", Optional ByVal usedCode As ArrayList = Nothing, Optional ByVal unusedCode As ArrayList = Nothing) As Boolean
        Try
            Dim strSQL As String = String.Empty
            Dim aRow As ArrayList
            If innerCode = "" Then
                If Not usedCode Is Nothing Then
                    For Each aRow In usedCode
                        strSQL = "delete from UserCfgCode where statusid='" & SqlText(statusID) & "' and specificationid='" & SqlText(aRow(1).ToString.Trim) & "' and specificationcode='" & SqlText(aRow(2).ToString.Trim) & "'"
                        AccessDatabase.ExecuteNonQuery(strSQL)
                    Next
                End If
                If Not unusedCode Is Nothing Then
                    For Each aRow In unusedCode
                        strSQL = "delete from UserCfgCode where statusid='" & SqlText(statusID) & "' and specificationid='" & SqlText(aRow(0).ToString.Trim) & "' and specificationcode='" & SqlText(aRow(1).ToString.Trim) & "'"
                        AccessDatabase.ExecuteNonQuery(strSQL)
                    Next
                End If
            Else
                strSQL = "delete from UserCfgCode where InnerCode='" & SqlText(innerCode.ToString.Trim) & "' and statusid='" & SqlText(statusID) & "'"
                AccessDatabase.ExecuteNonQuery(strSQL)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Each row becomes productid, statusid, statusname, statusflag, note. The innerCode argument
    ''' is matched against the ProductId column. On no rows arr is Nothing. If an error occurs, arr
    ''' keeps its prior value or a partly filled list, and the message is shown.
    ''' </summary>
    Public Sub GetCFGStatus(ByVal innerCode As String, ByVal statusID As String, ByRef arr As ArrayList)

        Dim sqlReader As BaseDataReader
        Try
            Dim strSQL As String = "select * from CfgStatus where ProductId='" & SqlText(innerCode.ToString.Trim) & "' and statusid='" & SqlText(statusID.ToString.Trim) & "'"

            sqlReader = New BaseDataReader(strSQL)
            If sqlReader.HasRows = False Then
                sqlReader.Close()
                arr = Nothing
                Exit Sub
            End If

            arr = New ArrayList
            Dim arrTmp As ArrayList
            While sqlReader.Read
                arrTmp = New ArrayList
                arrTmp.Add(sqlReader("productid").ToString.Trim)
                arrTmp.Add(sqlReader("statusid").ToString.Trim)
                arrTmp.Add(sqlReader("statusname").ToString.Trim)
                arrTmp.Add(sqlReader("statusflag").ToString.Trim)
                arrTmp.Add(sqlReader("note").ToString.Trim)
                arr.Add(arrTmp)
            End While
            sqlReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Same as the overload above, but it returns every status of the product rather than one.
    ''' </summary>
    Public Sub GetCFGStatus(ByVal innerCode As String, ByRef arr As ArrayList)
        Dim sqlReader As BaseDataReader
        Dim arrTmp As ArrayList
        Try
            Dim strSQL As String = "select * from CfgStatus where ProductId='" & SqlText(innerCode.ToString.Trim) & "'"

            sqlReader = New BaseDataReader(strSQL)
            If sqlReader.HasRows = False Then
                sqlReader.Close()
                arr = Nothing
                Exit Sub
            End If

            arr = New ArrayList
            While sqlReader.Read
                arrTmp = New ArrayList
                arrTmp.Add(sqlReader("productid").ToString.Trim)
                arrTmp.Add(sqlReader("statusid").ToString.Trim)
                arrTmp.Add(sqlReader("statusname").ToString.Trim)
                arrTmp.Add(sqlReader("statusflag").ToString.Trim)
                arrTmp.Add(sqlReader("note").ToString.Trim)
                arr.Add(arrTmp)
            End While
            sqlReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the codes chosen for a status across all inner codes, joined to their option rows.
    ''' Each row is statusid, specificationid, value, code, so index 2 is the option value and not
    ''' the code.
    ''' </summary>
    Public Sub GetUsedCode(ByVal statusID As String, ByRef arr As ArrayList)
        Dim sqlReader As BaseDataReader
        Dim arrTmp As ArrayList
        Try
            Dim strSQL As String = "SELECT u.StatusId, u.SpecificationId, v.[Value], v.Code " & _
                                   " FROM UserCfgCode u INNER JOIN CfgSpecificationCode v ON u.SpecificationId = v.CfgSpecificationID AND " & _
                                   " u.SpecificationCode = v.Code WHERE u.StatusId = '" & SqlText(statusID.Trim) & "'"

            sqlReader = New BaseDataReader(strSQL)
            If sqlReader.HasRows = False Then
                sqlReader.Close()
                arr = Nothing
                Exit Sub
            End If

            arr = New ArrayList
            While sqlReader.Read
                arrTmp = New ArrayList
                arrTmp.Add(sqlReader("statusid").ToString.Trim)
                arrTmp.Add(sqlReader("specificationid").ToString.Trim)
                arrTmp.Add(sqlReader("value").ToString.Trim)
                arrTmp.Add(sqlReader("code").ToString.Trim)
                arr.Add(arrTmp)
            End While
            sqlReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The three-table join adds the specification name, and only rows with a match in both
    ''' cfgSpecification and CfgSpecificationCode are returned. Each row is built as id, name,
    ''' value, code, which is not the order of the select list. arr is Nothing when there are no
    ''' rows.
    ''' </summary>
    Public Sub GetStatusCode(ByVal statusID As String, ByVal innerCode As String, ByRef arr As ArrayList)
        Dim sqlReader As BaseDataReader
        Dim arrTmp As ArrayList
        Try
            Dim strSQL As String = "SELECT u.SpecificationId AS id, u.SpecificationCode AS code, " & _
                                  " i.CfgSpecificationName AS name, v.Value AS value" & _
                                  " FROM UserCfgCode u INNER JOIN cfgSpecification i ON u.SpecificationId = i.CfgSpecificationsID INNER JOIN " & _
                                  " CfgSpecificationCode v ON u.SpecificationId = v.CfgSpecificationID AND " & _
                                  " u.SpecificationCode = v.Code where u.statusid='" & SqlText(statusID) & "' and u.InnerCode='" & SqlText(innerCode) & "'"

            sqlReader = New BaseDataReader(strSQL)
            If sqlReader.HasRows = False Then
                sqlReader.Close()
                arr = Nothing
                Exit Sub
            End If

            arr = New ArrayList
            While sqlReader.Read
                arrTmp = New ArrayList
                arrTmp.Add(sqlReader("id").ToString) '设置项ID
                arrTmp.Add(sqlReader("name").ToString) '设置项名称
                arrTmp.Add(sqlReader("value").ToString) '设置项选项
                arrTmp.Add(sqlReader("code").ToString) '代码
                arr.Add(arrTmp)
            End While
            sqlReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Each row is statusid, specificationid, specificationcode, innercode. This is the layout that
    ''' SaveCFGStatus and SaveUsercode insert and that DelCFGUserCode expects in usedCode.
    ''' </summary>
    Public Sub GetUserCFGCode(ByVal innerCode As String, ByVal statusID As String, ByRef arr As ArrayList)
        Dim sqlReader As BaseDataReader
        Dim arrTmp As ArrayList
        Try


            Dim strSQL As String = "select * from usercfgcode where InnerCode='" & SqlText(innerCode.ToString.Trim) & "' and statusid='" & SqlText(statusID.ToString.Trim) & "'"
            sqlReader = New BaseDataReader(strSQL)
            If sqlReader.HasRows = False Then
                sqlReader.Close()

                arr = Nothing
                Exit Sub
            End If

            arr = New ArrayList
            While sqlReader.Read
                arrTmp = New ArrayList
                arrTmp.Add(sqlReader("statusid").ToString.Trim)
                arrTmp.Add(sqlReader("specificationid").ToString.Trim)
                arrTmp.Add(sqlReader("specificationcode").ToString.Trim)
                arrTmp.Add(sqlReader("innercode").ToString.Trim)
                arr.Add(arrTmp)
            End While
            sqlReader.Close()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' All statements run in one global transaction, and any exception rolls it back and returns
    ''' False. A new status is inserted with statusflag 0; otherwise the name and note are updated.
    ''' Rows listed in arrUnusedCode (id at 0, code at 1) and in userCode (id at 1, code at 2) are
    ''' then deleted, and userCode is reinserted. The deletes match on the statusID and innerCode
    ''' arguments, while the inserts take those values from indices 0 and 3 of each row, so the two
    ''' line up only when the rows carry the same values.
    ''' </summary>
    Public Function SaveCFGStatus(ByVal innerCode As String, ByVal statusID As String, ByVal statusName As String, ByVal remark As String, ByVal IsCreate As Boolean, ByVal userCode As ArrayList, ByVal arrUnusedCode As ArrayList) As Boolean
        Dim strSQL As String
        Dim aRow As ArrayList


        Try
            AccessDatabase.StartGlobalTransaction()

            '保存流程状态
            If IsCreate = True Then
                ' The values have no column list, so their positions must follow the table's
                ' column order: product, status, name, flag, note.
                strSQL = "insert into  CfgStatus values('" & SqlText(innerCode) & "','" & SqlText(statusID) & "','" & SqlText(statusName) & "',0,'" & SqlText(remark) & "')"
            Else
                strSQL = "update cfgstatus set statusname='" & SqlText(statusName) & "',note ='" & SqlText(remark) & "'where StatusId='" & SqlText(statusID) & "' and ProductId='" & SqlText(innerCode) & "'"
            End If
            AccessDatabase.ExecuteNonQuery(strSQL)

            '保存配置状态设置值
            If Not arrUnusedCode Is Nothing Then
                For Each aRow In arrUnusedCode
                    strSQL = "delete from UserCfgCode where statusId='" & SqlText(statusID) & "'and InnerCode='" & SqlText(innerCode) & "' and specificationid='" & SqlText(aRow(0).ToString.Trim) & "' and specificationcode='" & SqlText(aRow(1).ToString.Trim) & "'"
                    AccessDatabase.ExecuteNonQuery(strSQL)
                Next
            End If

            If Not userCode Is Nothing Then
                For Each aRow In userCode
                    strSQL = "delete from UserCfgCode where statusId='" & SqlText(statusID) & "'and InnerCode='" & SqlText(innerCode) & "' and specificationid='" & SqlText(aRow(1).ToString.Trim) & "' and specificationcode='" & SqlText(aRow(2).ToString.Trim) & "'"
                    AccessDatabase.ExecuteNonQuery(strSQL)

                Next
            End If


            '保存SpecificationCode
            '保存配置状态设置值


            If Not userCode Is Nothing Then
                For Each aRow In userCode
                    ' Deleting these same rows just before means a row already stored ends up once
                    ' rather than twice.
                    strSQL = "insert into usercfgcode values('" & SqlText(aRow(0).ToString.Trim) & "','" & SqlText(aRow(1).ToString.Trim) & "','" & SqlText(aRow(2).ToString.Trim) & "','" & SqlText(aRow(3).ToString.Trim) & "')"
                    AccessDatabase.ExecuteNonQuery(strSQL)
                Next
            End If


            AccessDatabase.CommitGlobalTransaction()
            Return True
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts each row by position in the same layout as SaveCFGStatus, without starting a
    ''' transaction. It stops at the first failure and returns False. A Nothing list also raises an
    ''' exception in the For Each, which is caught and gives False.
    ''' </summary>
    Public Function SaveUsercode(ByVal userCode As ArrayList) As Boolean
        Dim strSQL As String
        Dim aRow As ArrayList
        Try

            For Each aRow In userCode
                strSQL = "insert into usercfgcode values('" & SqlText(aRow(0).ToString.Trim) & "','" & SqlText(aRow(1).ToString.Trim) & "','" & SqlText(aRow(2).ToString.Trim) & "','" & SqlText(aRow(3).ToString.Trim) & "')"
                AccessDatabase.ExecuteNonQuery(strSQL)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Product.ProductID for every product whose inner code has a CfgStatus row with this
    ''' status. i starts at 0, and each row resizes the array to 0..i before i is increased, so
    ''' three rows give an array of exactly three entries. With no rows prdid is Nothing.
    ''' </summary>
    Public Sub GetCFGPrd(ByVal statusID As String, ByRef prdid() As String)
        Try
            Dim i As Integer
            Dim sqlReader As BaseDataReader
            Dim strSQL As String = "SELECT p.ProductID FROM Product p INNER JOIN  CfgStatus c ON p.innercode = c.ProductId " & _
                                    " WHERE c.StatusId='" & SqlText(statusID) & "'"

            sqlReader = New BaseDataReader(strSQL)
            If sqlReader.HasRows = False Then
                sqlReader.Close()
                prdid = Nothing
                Exit Sub
            End If
            While sqlReader.Read
                ReDim Preserve prdid(0 To i)
                prdid(i) = sqlReader("productid").ToString.Trim
                i = i + 1
            End While
            sqlReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Doubles each single quote so that a value can sit inside a quoted SQL literal; for example,
    ''' a'b becomes a''b.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class

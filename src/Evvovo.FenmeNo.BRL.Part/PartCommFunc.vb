' Creates, saves and updates part records in the pmaster and partrevision tables, and checks a
' part's state before checkout. CreateSinglePart builds raw SQL inserts for a revision row, then a
' master row, a stage instance and a log entry. SavePartObject and UpdatePartObject do the same
' writes through ColProperties objects, master first and revision second. Text is escaped with
' QuoteSqlText and numbers are normalised with FormatSqlNumber. When AccessDatabase.DatabaseType
' is not "sql", ids are compared upper-cased, so matching ignores case.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports System.Globalization


Partial Public Class PartCommFunc


    ''' <summary>
    ''' 创建一个新的零件（创建零件本身、创建关联辅助表、创建阶段实例）
    ''' </summary>
    ''' <param name="id">零件编号</param>
    ''' <param name="objectId">零件objectid</param>
    ''' <param name="name">零件名称</param>
    ''' <param name="type">零件类型</param>
    ''' <param name="colAttr">零件的自定义属性</param>
    ''' <param name="colValue">零件的自定义属性对应的值</param>
    ''' <returns>0－－全部成功；2－－创建过程中出错；3--编号已存在</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateSinglePart(ByVal id As String, ByVal objectId As String, ByVal name As String, ByVal type As String, ByVal colAttr As Collection, ByVal colValue As Collection) As Integer
        Dim objSecurity As Evvovo.FenmeNo.DEL.ClassProp.ClassSecurityLevel
        Dim dal As New Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace
        Dim sqlStr, strAllValue As String
        strAllValue = ""

        ' The duplicate check runs before the error handler is set, so an error inside GetPartName
        ' is not turned into the return value 2. Any nonempty name returned for the id gives 3 and
        ' nothing is written.
        If Not PartCommFunc.GetPartName(id, 0) = "" Then
            Return 3
        End If

        ' From here on, any runtime error jumps to createerr and the function returns 2. Rows
        ' already inserted before the error are not removed by this code.
        On Error GoTo createerr

        '获取默认安全级
        objSecurity = New Evvovo.FenmeNo.DEL.ClassProp.ClassSecurityLevel
        ' Reads the security level configured for class PartMaster. It is written into the pmaster
        ' row below.
        objSecurity.DbSelect("where class='PartMaster'")
        Dim i, securitylevel As Integer
        securitylevel = objSecurity.SecurityLevel
        '拼接创建数据的sql语句
        Dim tmpProp As ClassProperty
        ' The column order is the fixed columns, then each colAttr name, then creater and
        ' createtime. The values appended below must follow exactly the same order.
        Dim sqlpart As String = "insert into partrevision (id,EvvovoObjectId,name,version,status,type,"
        For Each tmpProp In colAttr
            sqlpart = sqlpart & tmpProp.Name & ","
        Next
        ' A new part always starts at version 1 with status 2.
        sqlpart = sqlpart & "creater,createtime) values('" & QuoteSqlText(id) & "','" & QuoteSqlText(objectId) & "','" & QuoteSqlText(name) & "',1,2,'" & QuoteSqlText(type) & "'"
        ' Values are paired with attributes by position: item i of colValue goes with item i of
        ' colAttr. The two collections must therefore have the same count and the same order, or
        ' the column list and value list will not line up.
        For i = 1 To colValue.Count
            tmpProp = colAttr.Item(i)
            ' char and varchar values are quoted and escaped. Every other type goes through
            ' FormatSqlNumber, which throws on non-numeric text and so ends in the return value 2.
            ' An empty value becomes SQL null for either kind.
            If tmpProp.DataType = "char" Or tmpProp.DataType = "varchar" Then
                If Not colValue(i).ToString() = "" Then
                    sqlpart = sqlpart & ",'" & QuoteSqlText(colValue(i).ToString()) & "'"
                Else
                    sqlpart = sqlpart & ",null"
                End If
            Else
                If Not colValue(i).ToString() = "" Then
                    sqlpart = sqlpart & "," & FormatSqlNumber(colValue(i).ToString())
                Else
                    sqlpart = sqlpart & ",null"
                End If
            End If
            ' Builds the text stored in allcustomprop as alias:value pairs. For example, aliases
            ' Mat and Len with values Steel and 12 give "Mat:Steel;Len:12;".
            strAllValue = strAllValue & tmpProp.PdmAlias & ":" & colValue(i).ToString() & ";"
        Next


        ' Picks the current-time function for each database: getdate() for "sql", now() for
        ' "access", and sysdate for any other type.
        If AccessDatabase.DatabaseType = "sql" Then
            sqlpart = sqlpart & ",'" & QuoteSqlText(Define.g_PdmSystem.CurUser) & "',getdate())"
        ElseIf AccessDatabase.DatabaseType = "access" Then
            sqlpart = sqlpart & ",'" & QuoteSqlText(Define.g_PdmSystem.CurUser) & "',now())"
        Else
            sqlpart = sqlpart & ",'" & QuoteSqlText(Define.g_PdmSystem.CurUser) & "',sysdate)"
        End If

        AccessDatabase.ExecuteNonQuery(sqlpart)
        If strAllValue.Length > 0 Then
            ' Drops the trailing semicolon, so "Mat:Steel;Len:12;" is stored as
            ' "Mat:Steel;Len:12".
            strAllValue = Mid(strAllValue, 1, strAllValue.Length - 1)
        End If

        '创建关联辅助表
        sqlStr = "insert into pmaster(id,name,class,attr,SecurityLevel,holder,allcustomprop,EvvovoObjectId)"
        ' Writes class 0 and attr 1. The security level is written as a quoted literal even though
        ' it is an integer.
        sqlStr = sqlStr & " values('" & QuoteSqlText(id) & "', '" & QuoteSqlText(name) & "', " & "0" & ", " & "1" & ",'" & securitylevel & "','" & _
                QuoteSqlText(Define.g_PdmSystem.CurUser) & "','" & QuoteSqlText(strAllValue) & "','" & QuoteSqlText(objectId) & "')"
        AccessDatabase.ExecuteNonQuery(sqlStr)
        ' The result is set to 0 before the stage instance and the log are written. If either of
        ' those fails, the handler changes the result to 2 even though both inserts have already
        ' run.
        CreateSinglePart = 0

        '创建阶段实例
        dal.AddNew(id, 1, ResourceComm.GetResourceInfo("l"), name, Define.g_PdmSystem.CurUser, "", False)

        SaveToLog(objectId, name, type, Define.g_PdmSystem.CurUser, "新建零件", True, "")
        Exit Function
createerr:
        CreateSinglePart = 2
    End Function


    ''' <summary>
    ''' 保存零件信息（新建）
    ''' </summary>
    ''' <param name="dataObject">零件属性对象</param>
    ''' <returns>True:成功；False:失败</returns>
    ''' <remarks></remarks>
    Public Shared Function SavePartObject(ByVal dataObject As ColProperties) As Boolean
        ' Loads the PartMaster class definition so the master row can be filled by property name.
        Dim masterObj As New ColProperties

        With masterObj
            .ClsId = "PartMaster"
            .ClassprosInitialize()
        End With

        ' The master row is created only when no master with this id exists. For an existing id,
        ' only the revision/attribute object is added.
        If masterObj.GetObjWhere("id='" & QuoteSqlText(dataObject.Item("id").Value.ToString) & "'", False) Is Nothing Then
            With masterObj
                .Item("id").Value = dataObject.Item("id").Value
                .Item("name").Value = dataObject.Item("name").Value
                .Item("class").Value = 0
                .Item("attr").Value = "1"
                .Item("holder").Value = Define.g_PdmSystem.CurUser
                ' The security level here is fixed at 4, whereas CreateSinglePart reads the class
                ' default.
                .Item("securitylevel").Value = 4 '默认安全级
                .Item("allcustomprop").Value = GetCustomProp(dataObject)
                .Item("EvvovoObjectId").Value = dataObject.Item("EvvovoObjectId").Value
                .NewObj()
                Dim strReturn As String
                strReturn = .UpdateObj()
                ' UpdateObj reports success as the string "0". Any other string is shown to the
                ' user as the failure reason.
                If Not strReturn = "0" Then
                    MsgBox("增加零件出错，具体原因为：" & strReturn, MsgBoxStyle.Information)
                    Return False
                End If

            End With

        End If

        ' The attribute object is inserted only after the master row exists or has been created
        ' successfully.
        dataObject.NewObj()

        '数据库录入
        Dim strRet As String
        strRet = dataObject.UpdateObj()
        If Not strRet = "0" Then
            MsgBox("增加零件出错，具体原因为：" & strRet, MsgBoxStyle.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' 更新零件信息（修改）
    ''' </summary>
    ''' <param name="dataObject">零件属性对象</param>
    ''' <returns>True:成功；False:失败</returns>
    ''' <remarks></remarks>
    Public Shared Function UpdatePartObject(ByVal dataObject As ColProperties) As Boolean
        Dim masterObj As New ColProperties

        With masterObj
            .ClsId = "PartMaster"
            .ClassprosInitialize()
        End With

        Dim strRet As String

        ' Loads the existing master row by id. The fields below overwrite name, holder,
        ' allcustomprop and object id, and EditObj marks the row for update.
        masterObj.GetObjWhere("id='" & QuoteSqlText(dataObject.Item("id").Value.ToString) & "'", False)
        With masterObj
            .Item("name").Value = dataObject.Item("name").Value
            .Item("holder").Value = Define.g_PdmSystem.CurUser
            .Item("allcustomprop").Value = GetCustomProp(dataObject)
            .Item("EvvovoObjectId").Value = dataObject.Item("EvvovoObjectId").Value
            .EditObj()
            strRet = .UpdateObj()
            If Not strRet = "0" Then
                MsgBox("修改零件主表出错，具体原因为：" & strRet, MsgBoxStyle.Information)
                Return False
            End If
        End With

        ' The master is written first. If this second update fails, the master changes already
        ' made are kept.
        dataObject.EditObj()


        '数据库录入
        strRet = dataObject.UpdateObj()
        If Not strRet = "0" Then
            MsgBox("修改零件属性表出错，具体原因为：" & strRet, MsgBoxStyle.Information)
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' 提供Bom显示窗口使用,获取需要显示的属性信息
    ''' </summary>
    ''' <returns>属性全路径集合(属性集合）</returns>
    ''' <remarks></remarks>
    Public Shared Function GetBomProperty() As Collection
        ' The collection always starts with id, name, type and class in that order, followed by
        ' the user-defined part properties.
        Dim sqlBOM As New Collection
        Dim classProp As ClassProperty
        Dim i As Integer

        classProp = New ClassProperty
        With classProp
            .Name = "id"
            .PdmAlias = ResourceComm.GetResourceInfoReplace("C_partid")
        End With
        sqlBOM.Add(classProp)

        classProp = New ClassProperty
        With classProp
            .Name = "name"
            .PdmAlias = ResourceComm.GetResourceInfo("C_name")
        End With
        sqlBOM.Add(classProp)

        classProp = New ClassProperty
        With classProp
            .Name = "type"
            .PdmAlias = ResourceComm.GetResourceInfo("C_type")
        End With
        sqlBOM.Add(classProp)

        classProp = New ClassProperty
        With classProp
            .Name = "class"
            .PdmAlias = ResourceComm.GetResourceInfoReplace("M_PartType")
        End With
        sqlBOM.Add(classProp)

        ' g_GetPartProp is a 1-based Collection. Properties that are not user-defined are skipped,
        ' so only custom ones follow the four fixed columns.
        For i = 1 To Define.g_GetPartProp.Count
            If Not CType(Define.g_GetPartProp.Item(i), ClassProperty).IsUserDefine Then
                Continue For
            End If
            sqlBOM.Add(Define.g_GetPartProp.Item(i))
        Next
        Return sqlBOM
    End Function

    ''' <summary>
    ''' 检查当前要操作的零件在数据库中是否已存在
    ''' </summary>
    ''' <param name="id">零件编号</param>
    ''' <param name="ver">零件版本</param>
    ''' <param name="holder">零件正在被谁检出</param>
    ''' <returns>True-存在；False-不存在</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckPartForExist(ByVal id As String, ByVal ver As Integer, ByRef holder As String, Optional ByRef dbId As String = "") As Boolean
        ' With ver = 0, pmaster is checked and holder and dbId receive the stored values. With any
        ' other ver, partrevision is checked for that exact version, and holder and dbId are left
        ' unchanged.
        Dim strSql As String
        Dim reader As Data.BaseDataReader

        If AccessDatabase.DatabaseType = "sql" Then
            If ver = 0 Then
                strSql = "select id,holder from pmaster where id='" & QuoteSqlText(id) & "'"
            Else
                strSql = "select id from partrevision where id='" & QuoteSqlText(id) & "' and version=" & ver
            End If
        Else
            If ver = 0 Then
                strSql = "select id,holder from pmaster where upper(id)='" & QuoteSqlText(UCase(id)) & "'"
            Else
                strSql = "select id from partrevision where upper(id)='" & QuoteSqlText(UCase(id)) & "' and version=" & ver
            End If
        End If
        reader = New Data.BaseDataReader(strSql)
        ' Only the first matching row is read; existence is all that is reported.
        If reader.Read Then
            If ver = 0 Then
                holder = Trim(reader.Item("holder").ToString())
                dbId = Trim(reader.Item("id").ToString())
            End If
            CheckPartForExist = True
        Else
            CheckPartForExist = False
        End If
        reader.Close()
    End Function

    ''' <summary>
    ''' Copies every cfgcondition and cfggroupcondition row of the old id and version so that it
    ''' belongs to the new id and version.
    ''' </summary>
    Private Shared Sub CopyCfgCondition(ByVal oldId As String, ByVal oldVer As Integer, ByVal newId As String, ByVal newVer As Integer, Optional ByVal viewtype As Integer = 1)
        Dim cfgReader As Data.BaseDataReader
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "select * from cfgcondition where superid='" & QuoteSqlText(oldId) & "' and superver=" & oldVer
        Else
            strSql = "select * from cfgcondition where upper(superid)='" & QuoteSqlText(UCase(oldId)) & "' and superver=" & oldVer
        End If
        cfgReader = New Data.BaseDataReader(strSql)
        Do While cfgReader.Read
            ' The insert lists no columns, so the values must match the table's column order:
            ' superid, superver, subId, listNo, LogicOperation, Value, Condition, Viewtype. A
            ' DBNull LogicOperation or Value is written as an empty string.
            strSql = "insert into cfgcondition values('" & QuoteSqlText(newId) & "'," & newVer & ",'" & _
                 QuoteSqlText(Trim(cfgReader.Item("subId").ToString())) & "'," & CInt(cfgReader.Item("listNo")) & ",'" & _
                 QuoteSqlText(IIf(IsDBNull(cfgReader.Item("LogicOperation")), "", cfgReader.Item("LogicOperation")).ToString) & "','" & _
                 QuoteSqlText(IIf(IsDBNull(cfgReader.Item("Value")), "", cfgReader.Item("Value")).ToString) & _
                 "','" & QuoteSqlText(Trim(cfgReader.Item("Condition").ToString())) & "'," & CInt(cfgReader.Item("Viewtype")) & ")"
            AccessDatabase.ExecuteNonQuery(strSql)
        Loop
        cfgReader.Close()

        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "select * from cfggroupcondition where superid='" & QuoteSqlText(oldId) & "' and superver=" & oldVer
        Else
            strSql = "select * from cfggroupcondition where upper(superid)='" & QuoteSqlText(UCase(oldId)) & "' and superver=" & oldVer
        End If
        cfgReader = New Data.BaseDataReader(strSql)
        Do While cfgReader.Read
            ' Same positional insert for group conditions, with Name placed between the version
            ' and subId.
            strSql = "insert into cfggroupcondition values('" & QuoteSqlText(newId) & "'," & newVer & ",'" & _
                    QuoteSqlText(Trim(cfgReader.Item("Name").ToString())) & "','" & _
                    QuoteSqlText(Trim(cfgReader.Item("subId").ToString())) & "'," & CInt(cfgReader.Item("listNo")) & ",'" & _
                    QuoteSqlText(Trim(cfgReader.Item("Condition").ToString())) & "'," & CInt(cfgReader.Item("Viewtype")) & ")"
            AccessDatabase.ExecuteNonQuery(strSql)
        Loop
        cfgReader.Close()
    End Sub


    ''' <summary>
    ''' 检出零件前的检查，并返回最新版本号
    ''' </summary>
    ''' <param name="partId">零件编号</param>
    ''' <param name="ver">零件版本</param>
    ''' <param name="partName">零件名称</param>
    ''' <param name="maxVer">零件最大版本号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckBeforeCheckout(ByVal partId As String, ByVal ver As Integer, ByRef partName As String, ByRef maxVer As Integer) As String
        ' Returns an empty string when checkout may go ahead; otherwise it returns a message. The
        ' checks run in this order: the master exists, the master's attr low bit is clear, the
        ' requested revision exists, that revision's status is not 16, and the latest revision's
        ' status is 1.
        Dim strSql As String
        Dim reader As Data.BaseDataReader

        Try

            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select * from pmaster where id='" & QuoteSqlText(partId) & "'"
            Else
                strSql = "select * from pmaster where upper(id)='" & QuoteSqlText(UCase(partId)) & "'"
            End If
            reader = New Data.BaseDataReader(strSql)
            If Not reader.Read() Then
                CheckBeforeCheckout = ResourceComm.GetResourceInfoReplace("M_ErrorNotFindPart") & " [ " & partId & " ]。"
                reader.Close()
                Exit Function
            End If

            ' Tests only the low bit of attr. For example, attr 3 gives 3 And 1 = 1 and is
            ' refused, while attr 2 passes. Parts written by CreateSinglePart or SavePartObject
            ' start with attr 1 and are refused until attr changes.
            If (CInt(reader.Item("attr")) And 1) = 1 Then
                CheckBeforeCheckout = ResourceComm.GetResourceInfo("l") & " [" & CStr(reader.Item("EvvovoObjectId")) & "] " & ResourceComm.GetResourceInfo("M_HadBeDetectedOperationInvalid")
                reader.Close()
                Exit Function
            End If
            reader.Close()

            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select * from partrevision where id='" & QuoteSqlText(partId) & "' and version=" & ver
            Else
                strSql = "select * from partrevision where upper(id)='" & QuoteSqlText(UCase(partId)) & "' and version=" & ver
            End If
            reader = New Data.BaseDataReader(strSql)
            If Not reader.Read() Then
                CheckBeforeCheckout = ResourceComm.GetResourceInfoReplace("M_ErrorNotFindPart") & " [ " & partId & " ] " & ResourceComm.GetResourceInfo("M_of") & " " & ver & ResourceComm.GetResourceInfo("C_rev") & "。"
                reader.Close()
                Exit Function
            End If

            If CShort(reader.Item("Status")) = 16 Then
                CheckBeforeCheckout = ResourceComm.GetResourceInfo("l") & " [" & CStr(reader.Item("EvvovoObjectId")) & "]" & ResourceComm.GetResourceInfo("M_HadBeScrapCannotDetected")
                reader.Close()
                Exit Function
            End If
            ' partName comes from the requested revision, not from the latest one.
            partName = reader.Item("name").ToString()
            reader.Close()

            '检出零件
            If AccessDatabase.DatabaseType = "sql" Then
                ' The subquery picks the row with the highest version for this id.
                strSql = "select status,version,EvvovoObjectId from partrevision where id='" & QuoteSqlText(partId) & "' and version=(select max(version) from partrevision where id='" & QuoteSqlText(partId) & "')"
            Else
                strSql = "select status,version,EvvovoObjectId from partrevision where upper(id)='" & QuoteSqlText(UCase(partId)) & "' and version=(select max(version) from partrevision where upper(id)='" & QuoteSqlText(UCase(partId)) & "')"
            End If

            reader = New Data.BaseDataReader(strSql)
            ' If no row is read, maxVer keeps its incoming value and the function still returns an
            ' empty string.
            If reader.Read() Then
                If CShort(reader.Item("Status")) <> 1 Then
                    CheckBeforeCheckout = ResourceComm.GetResourceInfoReplace("M_CannotGetPart") & " [" & CStr(reader.Item("EvvovoObjectId")) & "] " & ResourceComm.GetResourceInfo("M_LatestVersionDetectedFailure")
                    reader.Close()
                    Exit Function
                End If
                maxVer = reader.Item("version")
            End If
            reader.Close()
            CheckBeforeCheckout = ""

        Catch ex As Exception
            ' reader may be Nothing or already closed when the error occurs. Errors from Close are
            ' ignored, and the exception message becomes the result.
            If reader IsNot Nothing Then
                Try
                    reader.Close()
                Catch
                End Try
            End If
            CheckBeforeCheckout = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' 转义SQL字符串中的单引号
    ''' </summary>
    Private Shared Function QuoteSqlText(ByVal value As String) As String
        ' Doubles every single quote so the value can sit inside a quoted SQL literal. For
        ' example, O'Neil becomes O''Neil.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' 将数值文本转换为SQL数值字面量
    ''' </summary>
    Private Shared Function FormatSqlNumber(ByVal value As String) As String
        Dim decValue As Decimal
        ' Decimal is tried first with the invariant culture, which keeps the written scale: "1.50"
        ' stays "1.50", and "1e3" becomes "1000". A comma, as in "1,5", fails both parses.
        If Decimal.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, decValue) Then
            Return decValue.ToString(CultureInfo.InvariantCulture)
        End If
        Dim dblValue As Double
        ' Values outside the decimal range fall back to double with round-trip formatting. For
        ' example, "1e30" becomes "1E+30". NaN and infinity are rejected.
        If Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, dblValue) AndAlso Not Double.IsNaN(dblValue) AndAlso Not Double.IsInfinity(dblValue) Then
            Return dblValue.ToString("R", CultureInfo.InvariantCulture)
        End If
        ' Any text that is not numeric throws, so no unchecked text reaches an unquoted SQL
        ' position.
        Throw New ArgumentException(value)
    End Function


End Class

' Maintains the document master table (pdmDocmaster): it creates a master row from a revision
' object, updates or deletes it, checks a document out into a new version, undoes a checkout, and
' sets the forbidden or effective status. Every instance method reuses the one field objDocMas.
' Each one re-initialises it against "pdmDocmaster" and loads the row by oid and doctype before
' editing it, so calls on a single instance must not overlap. After the master row changes, the
' version rows and workspace rows are handled through PdmDocVersion and PdmWorkSpace. CheckOut
' works inside a global transaction, which it starts itself when none is open. It copies the
' stored file content, the assembly links and the version row to the next version number. Results
' come back as Boolean or numeric codes, and some failure paths also show a message box.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine

''/// <summary>
''/// 文档主类
''/// </summary>
Public Class PdmDocMaster
    Private Const moduleName As String = "Class.pdmDocMaster"
    Private Const clsid As String = "pdmDocMaster"
    ''' <summary>
    ''' Shared working object for every instance method below. Each method calls
    ''' ClassprosInitialize("pdmDocmaster") and then loads a row into it, so whatever was loaded by
    ''' the previous call is replaced.
    ''' </summary>
    Dim objDocMas As New PdmDocFactories ''/// 主对象

    ''/// <summary>
    ''/// 新增文档
    ''/// </summary>
    ''/// <param name="objRev">对象定义</param>
    ''/// <returns></returns>
    Public Function AddNew(ByRef objRev As PdmDocFactories) As Boolean
        Try
            Dim rstResultID As String

            objDocMas.ClassprosInitialize("pdmDocmaster")
            With objDocMas
                ' Single quotes are doubled so each value stays inside its SQL literal, e.g.
                ' O'Neil becomes O''Neil. A Nothing result from GetObjWhere means no matching
                ' master row was found.
                If .GetObjWhere("oid='" & Replace(objRev("oid").Value.ToString, "'", "''") & "' and doctype='" & Replace(objRev.ClsName, "'", "''") & "'", False) Is Nothing Then

                    With objDocMas
                        .Item("oid").Value = objRev.Item("oid").Value
                        .Item("name").Value = objRev.Item("name").Value
                        .Item("doctype").Value = objRev.ClassName
                        ' The revision's version number becomes the master's current revision.
                        .Item("currevision").Value = objRev.Item("version").Value
                        .Item("remark").Value = ""
                        .Item("createtime").Value = DelCommFunc.DatNow()
                        .Item("lastmodifytime").Value = DelCommFunc.DatNow()

                        ' The new document is held by the current user, who is also recorded as
                        ' the creator.
                        .Item("holder").Value = Define.g_PdmSystem.CurUser

                        .Item("status").Value = objRev.Item("status").Value
                        .Item("securitylevel").Value = objRev.Item("securitylevel").Value
                        .Item("filename").Value = objRev.Item("filename").Value

                        .Item("creater").Value = Define.g_PdmSystem.CurUser

                        ' The revision's custom properties are packed into the single
                        ' allcustomprop column.
                        .Item("allcustomprop").Value = BrlCommFunc.GetCustomProp(objRev)
                        .Item("EvvovoObjectId").Value = objRev.Item("EvvovoObjectId").Value
                        ' NewObj marks the loaded object as a new row, and UpdateObj writes it.
                        ' UpdateObj returns "0" on success; any other string is appended to the
                        ' error message as the reason.
                        .NewObj()
                        rstResultID = .UpdateObj()
                        If rstResultID <> "0" Then
                            MsgBox(ResourceComm.GetResourceInfoReplace("M_AddTErrorReason") + rstResultID, MsgBoxStyle.Information)
                            AddNew = False
                            Exit Function
                        End If
                    End With

                    AddNew = True
                    Exit Function
                End If
            End With

        Catch ex As Exception
            ' Inside a Catch block, Err.Description carries the message of the caught exception,
            ' and the oid is shown in brackets.
            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & objRev("oid").Value.ToString & " ] " & ResourceComm.GetResourceInfo("M_StorageFailureReason") & Err.Description, MsgBoxStyle.Information)
            AddNew = False
        End Try
    End Function

    ''/// <summary>
    ''/// 新增文档
    ''/// </summary>
    ''/// <param name="objRev">对象定义</param>
    ''/// <returns></returns>
    Public Function AddNew(ByRef objRev As DEL.ClassProp.ColProperties) As Boolean
        Try
            Dim rstResultID As String

            objDocMas.ClassprosInitialize("pdmDocmaster")
            With objDocMas
                If .GetObjWhere("oid='" & Replace(objRev("oid").Value.ToString, "'", "''") & "' and doctype='" & Replace(objRev.ClsName, "'", "''") & "'", False) Is Nothing Then

                    With objDocMas
                        .Item("oid").Value = objRev.Item("oid").Value
                        .Item("name").Value = objRev.Item("name").Value
                        .Item("doctype").Value = objRev.ClsName
                        .Item("currevision").Value = objRev.Item("version").Value
                        .Item("remark").Value = ""
                        .Item("createtime").Value = DelCommFunc.DatNow()
                        .Item("lastmodifytime").Value = DelCommFunc.DatNow()

                        .Item("holder").Value = Define.g_PdmSystem.CurUser

                        .Item("status").Value = objRev.Item("status").Value
                        .Item("securitylevel").Value = objRev.Item("securitylevel").Value
                        .Item("filename").Value = objRev.Item("filename").Value

                        .Item("creater").Value = Define.g_PdmSystem.CurUser

                        .Item("allcustomprop").Value = BrlCommFunc.GetCustomProp(objRev)
                        .Item("EvvovoObjectId").Value = objRev.Item("EvvovoObjectId").Value
                        .NewObj()
                        rstResultID = .UpdateObj()
                        If rstResultID <> "0" Then
                            MsgBox(ResourceComm.GetResourceInfoReplace("M_AddTErrorReason") + rstResultID, MsgBoxStyle.Information)
                            AddNew = False
                            Exit Function
                        End If
                    End With

                    AddNew = True
                    Exit Function
                End If
            End With

        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & objRev("oid").Value.ToString & " ] " & ResourceComm.GetResourceInfo("M_StorageFailureReason") & Err.Description, MsgBoxStyle.Information)
            AddNew = False
        End Try
    End Function

    ''/// <summary>
    ''/// 删除文档主数据
    ''/// </summary>
    ''/// <param name="oid"></param>
    ''/// <param name="DocTypeID"></param>
    ''/// <param name="docTypeName"></param>
    ''/// <returns></returns>
    Public Function Delete(ByVal oid As String, ByVal DocTypeID As String, ByVal docTypeName As String, Optional ByVal ver As String = "") As Boolean
        Dim objDocVer As New PdmDocVersion
        Dim objDocWork As New PdmWorkSpace
        Dim strSql As String
        Dim rsCount As DEL.Common.Data.BaseDataReader
        Dim theCount As Integer
        Dim theResult As Boolean
        theResult = False
        Try
            ' Val("") is 0, so an empty ver counts the links recorded at docversion 0.
            strSql = "select count(*) from parttodoc where docid='" & Replace(oid, "'", "''") & "' and docversion=" & Val(ver)
            rsCount = New DEL.Common.Data.BaseDataReader(strSql)
            If rsCount.Read Then
                theCount = rsCount(0)
                If theCount > 1 Then
                    theResult = True
                End If
            End If
            rsCount.Close()
            ' The steps run in order: master, then versions, then workspace. A failure stops the
            ' later steps, but the earlier deletes are not reversed, since no transaction is
            ' opened here.
            If theResult = False Then
                '删除主表          
                If Not Me.DeleteMasterObj(oid, docTypeName) Then
                    Delete = False
                    Exit Function
                End If

                '删除版本表
                If Not objDocVer.DeleteAllVer(oid, DocTypeID) Then
                    Delete = False
                    Exit Function
                End If

                '删除工作台表
                If ver <> "" Then
                    If Not objDocWork.Delete(oid, ver, docTypeName, Define.g_PdmSystem.CurUser) Then
                        Delete = False
                        Exit Function
                    End If
                End If
            End If
            Delete = True
        Catch
            ' Any exception, including one raised by the count query, makes the result False.
            Delete = False
        End Try
    End Function

    ''' <summary>
    ''' 签出（查出）
    ''' </summary>
    ''' <param name="oid">OID</param>
    ''' <param name="docTypeID">物理表名</param>
    ''' <param name="holder">签出人</param>
    ''' <param name="revision">待签出版本号</param>
    ''' <param name="docTypeName">物理表名</param>
    ''' <param name="existHolder">已存在的签出人</param>
    ''' <param name="newVer">新版本号</param>
    ''' <param name="name">返回已检出的文档名称</param>
    ''' <returns></returns>
    Public Function CheckOut(ByVal oid As String, ByVal docTypeID As String, ByVal holder As String, ByVal revision As String, Optional ByVal docTypeName As String = "", Optional ByRef existHolder As String = "", Optional ByRef newVer As String = "", Optional ByRef name As String = "") As Integer
        '创建一个新的数据库作业
        Dim isNew As Boolean
        Dim tempADO As New PdmDocFactories
        Dim sql As String
        Dim docVaultType As String
        Dim maxVer As String
        Dim objDocVer As PdmDocVersion
        Dim objDocWork As New PdmWorkSpace

        ' A type without a configured vault is treated as the database binary vault.
        docVaultType = Define.g_DocType.GetTypeDataVault(docTypeID)
        If docVaultType = "" Then
            docVaultType = "pdmBinVault"
        End If
        ' Preset to the failure code, so every jump to err_Renamed reports 3 unless it was changed
        ' to 2 first.
        CheckOut = 3
        ' Any runtime error from here on jumps to err_Renamed, which rolls back the transaction if
        ' this call started it.
        On Error GoTo err_Renamed   '' 错误处理
        ' The call joins a transaction the caller already opened. Only a transaction started here
        ' (isNew) is committed or rolled back by this method.
        If Not AccessDatabase.IsExistGlobalTransaction() Then
            AccessDatabase.StartGlobalTransaction()
            isNew = True
        End If
        Dim checkOutTime As String
        objDocMas.ClassprosInitialize("pdmDocmaster")

        With objDocMas
            .GetObjWhere("oid='" & Replace(oid, "'", "''") & "' and doctype='" & Replace(docTypeName, "'", "''") & "'", False)
            ' A null, Nothing or blank holder means the document is free to check out. Any other
            ' value is a current holder and blocks the checkout with code 2.
            If IsDBNull(objDocMas.Item("holder").Value) Or IsNothing(objDocMas.Item("holder").Value) Then
            ElseIf Trim(objDocMas.Item("holder").Value.ToString) = "" Then
            Else
                existHolder = objDocMas.Item("holder").Value.ToString
                CheckOut = 2
                GoTo err_Renamed
            End If
            '读取文档数据
            checkOutTime = DelCommFunc.DatNow()
            name = objDocMas.Item("name").Value.ToString
            '更新文档表
            objDocMas.Item("holder").Value = holder
            objDocMas.Item("status").Value = 1                                '1:检出状态
            objDocMas.Item("creater").Value = Define.g_PdmSystem.CurUser
            objDocMas.Item("createtime").Value = DelCommFunc.DatNow()
            ' The master's current revision goes up by one, e.g. 4 becomes 5.
            objDocMas.Item("currevision").Value = CInt(objDocMas.Item("currevision").Value) + 1

            objDocMas.EditObj()
            If objDocMas.UpdateObj() <> "0" Then GoTo err_Renamed

        End With

        '添加一行新版本信息
        '先检查是否是主表是否存在
        If Trim(docTypeID) = "" Then docTypeID = Define.g_DocType.GetTypeId(docTypeName)
        ' docTypeID is concatenated into the SQL below as a table name, so it must pass
        ' IsTableName; otherwise the result is 3.
        If Not IsTableName(Trim(docTypeID)) Then GoTo err_Renamed
        '更新版本 
        maxVer = AccessDatabase.ExecuteScalar(CommandType.Text, "select max(version) from " & docTypeID & " where oid='" & Replace(oid, "'", "''") & "'").ToString         ''版本表SQL
        sql = "select * from " & docTypeID & " where oid='" & Replace(oid, "'", "''") & "' and version=" & Val(revision)
        ' If the requested revision has no row, Rows(0) raises an error and the method returns 3.
        Dim Ds As New DEL.Common.Data.BaseDataSet(docTypeID)
        Ds.DbSelectFullSql(sql)
        Dim fldCount As Integer
        fldCount = Ds.Tables(docTypeID).Columns.Count
        Dim arrField(fldCount + 1) As String
        Dim arrData(fldCount + 1) As Object
        Dim i As Integer

        ' Columns are copied from index 1 to fldCount-1; column 0 is never read.
        For i = 1 To fldCount - 1
            arrField(i) = Trim(LCase(Ds.Tables(docTypeID).Columns(i).ColumnName))
            arrData(i) = Ds.Tables(docTypeID).Rows(0).Item(i)
        Next

        newVer = CShort(maxVer) + 1

        tempADO.ClassprosInitialize(docTypeID)
        For i = 1 To fldCount - 1
            ' These fields are set explicitly below for the new version rather than copied from
            ' the source row.
            Select Case arrField(i)
                Case "oid", "version", "securitylevel", "createtime", "creater", "status", "filename"
                Case Else
                    tempADO.Item(arrField(i)).Value = arrData(i)
            End Select
        Next
        tempADO.Item("oid").Value = oid
        tempADO.Item("version").Value = newVer
        tempADO.Item("securitylevel").Value = objDocMas.Item("securitylevel").Value
        tempADO.Item("createtime").Value = checkOutTime
        tempADO.Item("creater").Value = holder
        tempADO.Item("status").Value = PDMGlobal.pdmDocMetaStatus.pdmStatusCheckOut       ''1:检出状态
        tempADO.Item("filename").Value = objDocMas.Item("filename").Value

        '插入对象存储表
        If docVaultType = "pdmBinVault" Then
            If Define.g_DocType.Is3DType(docTypeID) Then
                ' 3D types copy three sets under the new revision: the file named by the oid, the
                ' "_drw" file, and every other file whose name starts with the oid.
                sql = "insert into binaryfiles (filename,orgName,content,docRevision,fileSize) select filename,orgname,content,'" & newVer & "' ,filesize from binaryfiles where filename='" & Replace(oid, "'", "''") & "' and docrevision='" & Replace(revision, "'", "''") & "'"
                AccessDatabase.ExecuteNonQuery(sql)
                sql = "insert into binaryfiles (filename,orgName,content,docRevision,fileSize) select filename,orgname,content,'" & newVer & "' ,filesize from binaryfiles where filename='" & Replace(oid, "'", "''") & "_drw' and docrevision='" & Replace(revision, "'", "''") & "'"
                AccessDatabase.ExecuteNonQuery(sql)
                ' The two exact names already copied above are excluded here, so no file is
                ' inserted twice for the new revision.
                sql = "insert into binaryfiles (filename,orgName,content,docRevision,fileSize) select filename,orgname,content,'" & newVer & "' ,filesize from binaryfiles where filename like'" & Replace(oid, "'", "''") & "%' and filename<>'" & Replace(oid, "'", "''") & "' and filename<>'" & Replace(oid, "'", "''") & "_drw' and docrevision='" & Replace(revision, "'", "''") & "'"
                AccessDatabase.ExecuteNonQuery(sql)
            Else
                sql = "insert into binaryfiles (filename,orgName,content,docRevision,fileSize) select filename,orgname,content,'" & newVer & "' ,filesize from binaryfiles where filename='" & Replace(oid, "'", "''") & "' and docrevision='" & Replace(revision, "'", "''") & "'"
                AccessDatabase.ExecuteNonQuery(sql)
            End If
        Else
            If Define.g_DocType.Is3DType(docTypeID) Then
                If FileService.FtpCommfunc.UpLoadTrans(docVaultType, docTypeID, oid, newVer, "", revision) = False Then GoTo err_Renamed
                ' The result of the drawing transfer is not checked, so a document without a
                ' drawing still checks out.
                FileService.FtpCommfunc.UpLoadTrans(docVaultType, docTypeID, oid & "_drw", newVer, "", revision)
            Else
                If FileService.FtpCommfunc.UpLoadTrans(docVaultType, docTypeID, oid, newVer, "", revision) = False Then GoTo err_Renamed
            End If
        End If

        '关联装配
        sql = "insert into SWDocAssembly (SuperDocOID,SuperDocVer,SubDocOID,SubDocVer,DocTypeID,ISREVERSED) select superdocoid,'" & newVer & "',subdocoid,subdocver,doctypeid,isreversed from SWDocAssembly where superdocoid='" & Replace(oid, "'", "''") & "' and superdocver='" & Replace(revision, "'", "''") & "'"
        AccessDatabase.ExecuteNonQuery(sql)
        objDocVer = New PdmDocVersion
        ' Once the files and links are copied, the new version row is written through
        ' PdmDocVersion.
        If Not objDocVer.AddNew(tempADO) Then GoTo err_Renamed
        ' Part-attachment types get no workspace entry; every other type is added to the current
        ' user's workspace.
        If Not Define.g_DocType.IsPartAttachment(docTypeID, True) Then
            If Not objDocWork.AddNew(oid, newVer, docTypeName, tempADO.Item("name").Value.ToString, Define.g_PdmSystem.CurUser, "", False) Then GoTo err_Renamed
        End If
        CheckOut = 1
        objDocWork = Nothing
        If isNew Then
            AccessDatabase.CommitGlobalTransaction()
        End If
        Exit Function
        '跳转
err_Renamed:    '' 错误处理
        ' A transaction owned by the caller is left for the caller to roll back; CheckOut only
        ' returns its code.
        If isNew Then
            AccessDatabase.RollbackGlobalTransaction()
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Returns True only for a non-empty name made of letters, digits, underscores and dots. For
    ''' example, "doc_ver.1" passes, while "doc ver" or any name containing a quote fails.
    ''' </summary>
    Private Shared Function IsTableName(ByVal tableName As String) As Boolean
        If tableName Is Nothing OrElse tableName = "" Then Return False
        For Each ch As Char In tableName
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c OrElse ch = "."c) Then Return False
        Next
        Return True
    End Function

    ''/// <summary>
    ''/// 取消签出
    ''/// </summary>
    ''/// <param name="oid"></param>
    ''/// <param name="strVer"></param>
    ''/// <param name="docTypeName"></param>
    ''/// <param name="holder"></param>
    ''/// <returns></returns>
    Public Function UndoCheckOut(ByVal oid As String, ByVal strVer As String, ByVal docTypeName As String, ByVal holder As String, ByVal docTypeID As String) As Boolean
        Dim objDocVer As New PdmDocVersion
        Dim objDocWork As New PdmWorkSpace
        Try
            objDocMas.ClassprosInitialize("pdmDocmaster")
            With objDocMas
                ' Both sides are upper-cased, so the holder match ignores case.
                If .GetObjWhere("oid='" & Replace(oid, "'", "''") & "' and upper(holder)='" & Replace(UCase(holder), "'", "''") & "' and doctype='" & Replace(docTypeName, "'", "''") & "'", False) Is Nothing Then

                    MsgBox(ResourceComm.GetResourceInfo("M_TMainTableNoRecordDataErrorOperationFailure"), MsgBoxStyle.Information)
                    UndoCheckOut = False
                    Exit Function
                End If

                objDocMas.Item("holder").Value = ""
                objDocMas.Item("status").Value = "8"                  ''已迁入
                objDocMas.EditObj()
                objDocMas.UpdateObj()

            End With

            '删除版本表
            If Not objDocVer.DeleteOneVer(oid, docTypeID, strVer) Then

                MsgBox(ResourceComm.GetResourceInfo("M_DelTable") & "【" & docTypeID & "】" & ResourceComm.GetResourceInfo("M_HaveDataErrorOperationFailure"), MsgBoxStyle.Information)
                UndoCheckOut = False
                Exit Function
            End If
            '删除工作台表

            If Not objDocWork.Delete(oid, strVer, docTypeName, holder) Then
                MsgBox(ResourceComm.GetResourceInfo("M_DelWorkDesktopErrorOperationFailure"), MsgBoxStyle.Information)
                UndoCheckOut = False
                Exit Function
            Else
                UndoCheckOut = True
            End If


        Catch ex As Exception
            UndoCheckOut = False
        End Try
    End Function
    ''/// <summary>
    ''' 设置某文档的所有生命周期的版本的状态（主要是查出和禁止状态使用）
    ''' </summary>
    ''' <param name="oid"></param>
    ''' <param name="docTypeID"></param>
    ''' <param name="docTypeName"></param>
    ''' <param name="status"></param>
    ''' <returns></returns>
    Private Function SetMasterStatus(ByVal oid As String, ByVal docTypeID As String, ByVal docTypeName As String, ByVal status As PDMGlobal.pdmDocMetaStatus) As Boolean

        ''/// 所有版本为查出状态
        Try
            objDocMas.ClassprosInitialize("pdmDocmaster")
            With objDocMas
                .GetObjWhere("oid='" & Replace(oid, "'", "''") & "' and doctype='" & Replace(docTypeName, "'", "''") & "'", False)
                If objDocMas.Item("status").Value.ToString <> "" Then
                    objDocMas.Item("status").Value = status    '查出
                    Call objDocMas.EditObj()
                    Call objDocMas.UpdateObj()
                Else

                    MsgBox(ResourceComm.GetResourceInfo("C_without") & " [ " & docTypeName & " ] " & ResourceComm.GetResourceInfo("M_TypeT") & " [ " & oid & " ]。", MsgBoxStyle.Information)
                    SetMasterStatus = False
                    Exit Function
                End If
            End With
            SetMasterStatus = True
            Exit Function

        Catch ex As Exception
            SetMasterStatus = False
        End Try
    End Function

    ''/// <summary>
    ''/// 读取文档的信息
    ''/// </summary>
    ''/// <param name="docOid"></param>
    ''/// <param name="docVer"></param>
    ''/// <returns></returns>
    Public Shared Function GetDocStatus(ByVal docOid As String, Optional ByVal docVer As Long = 0) As String
        Try
            Dim strSql As String
            If docVer = 0 Then
                strSql = "select status,holder from pdmDocmaster where oid='" & Replace(docOid, "'", "''") & "'"
            Else
                strSql = "select status,holder from pdmDocmaster where oid='" & Replace(docOid, "'", "''") & "' and currevision=" & docVer
            End If
            Dim rs As New DEL.Common.Data.BaseDataReader(strSql)
            ' Rows exist but the first Read fails, so the query is retried with the next revision
            ' number, docVer+1.
            If rs.HasRows Then
                If rs.Read Then
                    GetDocStatus = rs(0).ToString & "%%%%" & rs(1).ToString
                    rs.Close()
                Else
                    rs.Close()
                    strSql = "select status,holder from pdmDocmaster where oid='" & Replace(docOid, "'", "''") & "' and currevision=" & (docVer + 1)
                    Dim rs1 As New DEL.Common.Data.BaseDataReader(strSql)
                    If rs1.Read Then
                        GetDocStatus = rs1(0).ToString & "%%%%" & rs1(1).ToString
                    End If
                    rs1.Close()
                End If
            Else
                GetDocStatus = "no%%%%no"
                rs.Close()
            End If
        Catch ex As Exception
        End Try
    End Function

    ''/// <summary>
    ''' 禁止某文档的所有生命周期的版本
    ''' </summary>
    ''' <param name="oid"></param>
    ''' <param name="DocTypeID"></param>
    ''' <param name="docTypeName"></param>
    ''' <returns></returns>
    Public Function ForbidMaster(ByVal oid As String, ByVal docTypeID As String, ByVal docTypeName As String) As Boolean
        Dim objDocVer As New PdmDocVersion
        If Not Me.SetMasterStatus(oid, docTypeID, docTypeName, PDMGlobal.pdmDocMetaStatus.pdmStatusForbid) Then
            objDocVer = Nothing
            Return False
        End If
        If Not objDocVer.ForbidAll(docTypeID, oid) Then
            objDocVer = Nothing
            Return False
        End If
        Return True
    End Function

#Region "更新"

    ''/// <summary>
    ''/// 更新文档主表信息
    ''/// </summary>
    ''/// <param name="objRev">对象定义</param>
    ''/// <returns></returns>
    Public Function Update(ByRef objRev As PdmDocFactories) As Boolean
        Try

            objDocMas.ClassprosInitialize("pdmDocmaster")
            With objDocMas
                .GetObjWhere("oid='" & Replace(objRev("oid").Value.ToString, "'", "''") & "' and doctype='" & Replace(objRev.ClassName, "'", "''") & "'", False)
                With objDocMas
                    .Item("oid").Value = objRev.Item("oid").Value
                    .Item("name").Value = objRev.Item("name").Value
                    .Item("currevision").Value = objRev.Item("version").Value
                    .Item("lastmodifytime").Value = DelCommFunc.DatNow()

                    .Item("status").Value = objRev.Item("status").Value
                    .Item("securitylevel").Value = objRev.Item("securitylevel").Value
                    .Item("filename").Value = objRev.Item("filename").Value

                    ' Custom properties for this overload are packed by DocCommFunc.GetCustomProp.
                    .Item("allcustomprop").Value = DocCommFunc.GetCustomProp(objRev)
                    .Item("EvvovoObjectId").Value = objRev.Item("EvvovoObjectId").Value
                    .EditObj()
                    If .UpdateObj() <> "0" Then Return False
                End With

                Update = True
            End With
        Catch
            Update = False
        End Try

    End Function


    ''/// <summary>
    ''/// 更新文档主表信息
    ''/// </summary>
    ''/// <param name="objRev">对象定义</param>
    ''/// <returns></returns>
    Public Function Update(ByRef objRev As DEL.ClassProp.ColProperties) As Boolean
        Try

            objDocMas.ClassprosInitialize("pdmDocmaster")
            With objDocMas
                .GetObjWhere("oid='" & Replace(objRev("oid").Value.ToString, "'", "''") & "' and doctype='" & Replace(objRev.ClsName, "'", "''") & "'", False)
                With objDocMas
                    .Item("oid").Value = objRev.Item("oid").Value
                    .Item("name").Value = objRev.Item("name").Value
                    .Item("currevision").Value = objRev.Item("version").Value
                    .Item("lastmodifytime").Value = DelCommFunc.DatNow()

                    .Item("status").Value = objRev.Item("status").Value
                    .Item("securitylevel").Value = objRev.Item("securitylevel").Value
                    .Item("filename").Value = objRev.Item("filename").Value

                    .Item("allcustomprop").Value = BrlCommFunc.GetCustomProp(objRev)
                    .Item("EvvovoObjectId").Value = objRev.Item("EvvovoObjectId").Value
                    .EditObj()
                    If .UpdateObj() <> "0" Then Return False
                End With

                Update = True
            End With
        Catch
            Update = False
        End Try

    End Function

#End Region

#Region "生效"

    ''/// <summary>
    ''/// 更新文档信息
    ''/// </summary>
    ''/// <param name="objRev">对象定义</param>
    ''/// <returns></returns>
    Public Function UpdateEffect(ByRef objRev As PdmDocFactories) As Boolean
        Dim result As String

        Try

            objDocMas.ClassprosInitialize("pdmDocmaster")

            With objDocMas
                .GetObjWhere("oid='" & Replace(objRev("oid").Value.ToString, "'", "''") & "' and doctype='" & Replace(objRev.ClassName, "'", "''") & "'", False)
                With objDocMas
                    .Item("name").Value = objRev.Item("name").Value
                    .Item("currevision").Value = objRev.Item("version").Value
                    .Item("lastmodifytime").Value = DelCommFunc.DatNow()
                    .Item("status").Value = PDMGlobal.pdmDocMetaStatus.pdmStatusTransfer
                    .Item("securitylevel").Value = objRev.Item("securitylevel").Value
                    .Item("filename").Value = objRev.Item("filename").Value
                    .Item("holder").Value = ""
                    .EditObj()
                    result = .UpdateObj()
                    ' Any UpdateObj result other than "0" is a failed write.
                    If result <> "0" Then
                        Return False
                    End If
                End With
                Return True
            End With

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''/// <summary>
    ''' 生效某文档的所有生命周期的版本
    ''' </summary>
    ''' <param name="oid"></param>
    ''' <param name="docTypeID"></param>
    ''' <param name="docTypeName"></param>
    ''' <returns></returns>
    Public Function EffectMaster(ByVal oid As String, ByVal docTypeID As String, ByVal docTypeName As String) As Boolean
        Dim objDocVer As New PdmDocVersion
        Try
            If Not Me.SetMasterStatus(oid, docTypeID, docTypeName, PDMGlobal.pdmDocMetaStatus.pdmStatusTransfer) Then
                Return False
            End If
            If Not objDocVer.RenewAll(docTypeID, oid) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "删除"
    ''/// <summary>
    ''' 删除主表记录
    ''' </summary>
    ''' <param name="oid"></param>
    ''' <param name="objTypeName"></param>
    ''' <returns></returns>
    Private Function DeleteMasterObj(ByVal oid As String, ByVal objTypeName As String) As Boolean

        Dim sql As String

        Try
            sql = "delete FROM pdmdocmaster where oid='" & Replace(oid, "'", "''") & "' and doctype='" & Replace(objTypeName, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sql)
            DeleteMasterObj = True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region
End Class

' Handles the download and print menu commands of the folder manager for whatever is selected or
' focused in the current tree list. Download walks the selection twice. The first pass only
' confirms there is something to fetch. The second pass checks READ rights and then fetches each
' document, either by its stored type or through the part's linked drawings. Results are collected
' into name lists that feed one summary message. Print works on the focused node only: it copies
' the source file to the work folder, prints it by extension, then deletes the local copy.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Encrypt


Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "变量定义"

    '普通零件的图标序号
    '检出零件的图标序号
    '锁定时普通零件的图标序号
    '锁定时已检出文档的图标序号

    '当前活动的树形列表

#End Region

#Region "下载"
    '下载文档
    Private Sub ToolStripMenuItemObjDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjDownload.Click
        ''判断所选对象是否都是零件、文档，若不是则报错，返回
        Dim classname As String
        Dim EXTNAME As String
        Dim strDownPath As String = ""
        Dim g_ProfessSignDocs(,) As String
        Dim nProfessSignDocsIndex As Integer
        Dim blnProfess As Boolean = False
        Dim onlyOneNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim objId As String
        Dim objVer As Integer
        Dim objName As String
        Dim objCode As String
        Dim strLocalFile As String = ""
        Dim strErrorCode As String = ""
        Dim strErrorDoc As String = ""
        Dim strOKDoc As String = ""
        Dim bSignByPro As Boolean = False
        Dim objAppVersion As String
        Dim strPermitDownDocNames As String = ""
        ' The first pass looks for at least one node worth downloading: any non-part node, or a
        ' part whose icon shows it has attached drawings. Plain parts alone end the command with a
        ' hint.
        For Each onlyOneNode In currentTreeList.Selection
            classname = onlyOneNode(keyClsId).ToString
            ''修改过零件的类型
            If LCase(classname) <> "partmaster" Then
                blnProfess = True
                Exit For
            Else
                If classname = "PartMaster" And (onlyOneNode.ImageIndex = imageIndexPartWithDoc Or onlyOneNode.ImageIndex = imageIndexPartWithDocCheck) Then
                    blnProfess = True
                    Exit For
                End If
            End If
        Next
        If Not blnProfess Then
            MsgBox(ResourceComm.GetResourceInfo("M_seledwimgdoc"), MsgBoxStyle.Information)
            Return
        End If

        ' If the download is refused here, the command stops before asking any questions.
        If UilCommFunc.DocAllowDownload() = False Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information)
            Return
        End If
        ''如果有工作流，询问是否按照工作流追溯的方式下载（图档可保存至专业库）
        If Define.g_FunctionConfig.HasWorkFlow Then
            ' Answering Yes routes documents into the signature array for FileSignature instead of
            ' writing them to a folder. That is why no download folder is asked for in that mode.
            If MsgBox(ResourceComm.GetResourceInfo("M_wheopsigninfor"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                bSignByPro = True
            Else
                bSignByPro = False
            End If
        End If
        If bSignByPro = False Then
            strDownPath = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_obtaindwpath"), True)
            If strDownPath = "" Then
                Return
            End If
        End If
        ' The progress window only runs in folder mode, and the Finally block closes it under the
        ' same condition. Both places must change together.
        Dim myTask As New TaskProgress
        If bSignByPro = False Then
            myTask.title = ResourceComm.GetResourceInfo("M_dwimgdocwait")
            myTask.BeginProgress()
        End If
        Try
            For Each onlyOneNode In currentTreeList.Selection
                ''判断所选对象类名、图标序号是否正确
                ''图标序号要判断，否则零件上一次下载了图档，但是再下载时，会产生文件不存在的错误
                classname = onlyOneNode(keyClsId).ToString
                ' Folder nodes can sit in the selection and are skipped silently.
                If classname = "ProductFolder" Or classname = "Folder" Then
                    Continue For
                End If
                Dim olObjs As Collection
                ' Part and document nodes differ only in where the code comes from: column 3 for
                ' parts, the name column for documents.
                If LCase(classname) = "partmaster" Then
                    objId = onlyOneNode(keyId).ToString
                    objName = onlyOneNode(0).ToString
                    objVer = CInt(onlyOneNode(1).ToString)
                    objCode = onlyOneNode(3).ToString
                    EXTNAME = onlyOneNode(2).ToString
                    ' Column 7 is compared with the current user below, and the print handler
                    ' treats the same column as the holder.
                    objAppVersion = onlyOneNode(7).ToString
                Else
                    objId = onlyOneNode(keyId).ToString
                    objName = onlyOneNode(0).ToString
                    objVer = CInt(onlyOneNode(1).ToString)
                    objCode = onlyOneNode(0).ToString
                    EXTNAME = onlyOneNode(2).ToString
                    objAppVersion = onlyOneNode(7).ToString
                End If
                ' Parts qualify only when their icon shows attached drawings. Parts without that
                ' icon fall to the branch below, which skips them at the second Continue.
                If LCase(classname) = "partmaster" And (onlyOneNode.ImageIndex = imageIndexPartWithDoc Or onlyOneNode.ImageIndex = imageIndexPartWithDocCheck) Then
                    ''零件文档
                    If Not Define.g_RightClass.IfHasObjRight2(classname, objId, EnumObjectRight.READ, curFolderId, objVer.ToString) Then
                        strPermitDownDocNames &= objName & ControlChars.NewLine
                    Else
                        ''取零件文档关联的图纸文档
                        olObjs = PartCommFunc.GetPartDocFile(objId, objVer)
                        ' Each entry from GetPartDocFile is read by position: 0 is the id, 1 the
                        ' drawing code, 3 the version, and 4 the type key used for storage lookup.
                        For Each docInfo As String() In olObjs
                            If bSignByPro = True Then
                                ' The signature array is grown one column at a time and filled
                                ' from index 1, so row 0 and column 0 stay empty. After two
                                ' documents, for example, columns 1 and 2 are filled and the upper
                                ' bound is 2.
                                nProfessSignDocsIndex += 1
                                ReDim Preserve g_ProfessSignDocs(5, nProfessSignDocsIndex)
                                g_ProfessSignDocs(1, nProfessSignDocsIndex) = docInfo(0) '零件文档ID
                                g_ProfessSignDocs(2, nProfessSignDocsIndex) = docInfo(3) '零件文档版本
                                g_ProfessSignDocs(3, nProfessSignDocsIndex) = docInfo(4) '零件文档后缀名
                                g_ProfessSignDocs(4, nProfessSignDocsIndex) = "" '零件文档原文件路径
                                g_ProfessSignDocs(5, nProfessSignDocsIndex) = docInfo(1) '零件文档图档号
                            ElseIf (Define.g_DocType.GetTypeAttr(docInfo(4)) And DocTypeAttr.DataInDb) = DocTypeAttr.DataInDb Then
                                If DocCommFunc.FormFileDownLoadFromDB(docInfo(0), docInfo(3), docInfo(4), strDownPath, "") = True Then
                                    nProfessSignDocsIndex += 1
                                Else
                                    ' A failure records the part name, not the document, so one
                                    ' part with two failed drawings appears twice.
                                    strErrorDoc &= objName & ControlChars.NewLine
                                End If
                            Else
                                strLocalFile = ""
                                If DocCommFunc.DownLoadDoc(docInfo(0), "", docInfo(3), docInfo(4), strLocalFile, strDownPath, "") = True Then
                                    '记录日志
                                    BrlCommFunc.SaveToLog(docInfo(0), docInfo(1), docInfo(4), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                                    nProfessSignDocsIndex += 1
                                Else
                                    strErrorDoc &= objName & ControlChars.NewLine
                                End If
                            End If
                        Next
                    End If
                Else
                    If LCase(classname) <> "partmaster" Then
                        ' Document nodes whose icon falls in this range are listed separately in
                        ' strErrorCode and are never downloaded.
                        If onlyOneNode.ImageIndex >= imageIndexPartWithDocST And onlyOneNode.ImageIndex <= imageIndexDocCheckST Then
                            strErrorCode &= objName & ControlChars.NewLine
                            Continue For
                        End If
                    Else
                        Continue For
                    End If
                    ''对象不是锁定状态
                    ''--------同一个用户，允许下载自己已检出的文档
                    If LCase(Define.g_PdmSystem.CurUser) <> LCase(objAppVersion) Then
                        ''非检出者本人才判断有没有下载的权限
                        If Not Define.g_RightClass.IfHasObjRight2(classname, objId, EnumObjectRight.READ, curFolderId, objVer.ToString) Then
                            strPermitDownDocNames &= objName & ControlChars.NewLine
                            Continue For
                        End If
                    End If
                    If bSignByPro = True Then
                        nProfessSignDocsIndex += 1
                        ReDim Preserve g_ProfessSignDocs(5, nProfessSignDocsIndex)
                        g_ProfessSignDocs(1, nProfessSignDocsIndex) = objId '文档ID
                        g_ProfessSignDocs(2, nProfessSignDocsIndex) = objVer.ToString '文档版本
                        ' For a plain document, the class id is stored in the type row. It is also
                        ' the key passed to GetTypeAttr below.
                        g_ProfessSignDocs(3, nProfessSignDocsIndex) = classname '文档后缀名
                        g_ProfessSignDocs(4, nProfessSignDocsIndex) = objName '文档原文件路径
                        g_ProfessSignDocs(5, nProfessSignDocsIndex) = objCode '图档号
                    ElseIf (Define.g_DocType.GetTypeAttr(classname) And DocTypeAttr.DataInDb) = DocTypeAttr.DataInDb Then
                        If DocCommFunc.FormFileDownLoadFromDB(objId, objVer, classname, strDownPath, "") = True Then
                            '记录日志
                            BrlCommFunc.SaveToLog(objName, objCode, EXTNAME, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                            nProfessSignDocsIndex += 1
                        Else
                            strErrorDoc &= objName & ControlChars.NewLine
                        End If
                    Else
                        strLocalFile = ""
                        If DocCommFunc.DownLoadDoc(objId, objCode, objVer, classname, strLocalFile, strDownPath, "") = True Then
                            '记录日志
                            BrlCommFunc.SaveToLog(objName, objCode, EXTNAME, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                            nProfessSignDocsIndex += 1
                        Else
                            strErrorDoc &= objName & ControlChars.NewLine
                        End If
                    End If
                End If
            Next

            ' In signature mode the collected array goes to PrintDocSign only when something was
            ' gathered. In folder mode the count forms the success line; with 3 downloads it reads
            ' success, then download, then 3, then the piece unit.
            If nProfessSignDocsIndex > 0 Then
                If bSignByPro = True Then
                    FileSignature.PrintDocSign(g_ProfessSignDocs, 3)
                Else
                    strOKDoc = ResourceComm.GetResourceInfo("M_sucess") & ResourceComm.GetResourceInfo("C_downloadFile") + "：" & nProfessSignDocsIndex & ResourceComm.GetResourceInfo("M_piece") & "。" + ControlChars.NewLine
                End If
            End If
            ' Each non-empty list appends its own heading and names, so the final message can mix
            ' successes, rights refusals, skipped nodes and failures.
            If strPermitDownDocNames <> "" Then
                strOKDoc &= ResourceComm.GetResourceInfo("M_follimgdocnodwautho") & ControlChars.NewLine & strPermitDownDocNames
            End If
            If strErrorCode <> "" Then
                strOKDoc &= ResourceComm.GetResourceInfo("M_follimgdocshorcut") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_indownload") + "：" + ControlChars.NewLine + strErrorCode
            End If
            If strErrorDoc <> "" Then
                strOKDoc &= ResourceComm.GetResourceInfo("M_follimgdocnodwfail") & ControlChars.NewLine & strErrorDoc
            End If
        Finally
            If bSignByPro = False Then
                myTask.EndProgress()
            End If
        End Try
        ' The summary shows after the progress window closes. If an exception escapes the loop,
        ' the Finally still closes the window but this message is never reached.
        If strOKDoc <> "" Then
            MsgBox(strOKDoc, MsgBoxStyle.Information)
        End If
    End Sub

#End Region

#Region "打印"

    Private Sub ToolStripMenuItemObjPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjPrint.Click
        ' Only the focused node is printed, whatever else is selected.
        Dim objId As String = currentTreeList.FocusedNode(keyId).ToString
        Dim objName As String = (currentTreeList.FocusedNode(0)).ToString
        Dim objVer As String = (currentTreeList.FocusedNode(1)).ToString
        Dim objClsId As String = currentTreeList.FocusedNode(keyClsId).ToString
        Dim objHolder As String = currentTreeList.FocusedNode(7).ToString
        ' The print right is USER3, not READ. As in download, the user named in column 7 is exempt
        ' from the check.
        If LCase(Define.g_PdmSystem.CurUser) <> LCase(objHolder) Then
            If Not Define.g_RightClass.IfHasObjRight2(objClsId, objId, EnumObjectRight.USER3, curFolderId, objVer) Then
                MsgBox("您没有打印对象的权限。", MsgBoxStyle.Information)
                Return
            End If
        End If
        Dim strSouFile As String = ""
        Dim strPrnFile As String = ""
        Dim objExt As String = ""
        ' The extension check below relies on objExt as it stands after this call. Lower-casing it
        ' lets DWG or Doc match the cases.
        DocCommFunc.GetDocIDSouFile(objClsId, objId, objVer, strSouFile, objExt)
        objExt = LCase(objExt)
        If objExt <> "dwg" And objExt <> "doc" And objExt <> "xls" Then
            MsgBox("当前系统仅支持源文件后缀名为dwg\doc\xls格式的图档打印。", MsgBoxStyle.Information)
            Return
        End If
        ' The wait cursor is reset on both exits below: at the not-found Return, and at the end
        ' after the Select.
        Cursor = Cursors.WaitCursor
        DocCommFunc.GetFileToLocal(objId, strSouFile, objVer, False, "", Define.g_PdmSystem.WorkFolder, objClsId)
        If strSouFile <> "" Then
            Select Case objExt
                Case "dwg"
                    ' The template is looked up first under the class id plus "_structure", then
                    ' under the default document class. strTempClsid is then reused as the id for
                    ' fetching the template file.
                    Dim strTempClsid As String = objClsId & "_structure"
                    strPrnFile = DocCommFunc.GetDrwFile(strTempClsid, "1111", "")
                    If strPrnFile = "" Then
                        strTempClsid = "default_docclass_structure"
                        strPrnFile = DocCommFunc.GetDrwFile(strTempClsid, "1111", "")
                    End If
                    ' If the template cannot be fetched, the source copy is deleted before leaving
                    ' the Select, so no local file is left behind.
                    Dim templateLoaded As Boolean = DocCommFunc.GetFileToLocal(strTempClsid, strPrnFile, "1111", False, "", Define.g_PdmSystem.WorkFolder, "")
                    If templateLoaded = False Then
                        MsgBox("图纸没有模板，打印失败。", MsgBoxStyle.Information)
                        If My.Computer.FileSystem.FileExists(strSouFile) Then My.Computer.FileSystem.DeleteFile(strSouFile)
                        Exit Select
                    End If

                    '打开CAD
                    Dim ErrorCode As Integer
                    Dim ErrorInfo As String
                    Dim strparam As String
                    strparam = "*.dwg"
                    ' The CAD application is started with a dwg filter before the template and the
                    ' source are passed to OutputFileDirect.
                    ErrorCode = PDMDeclare.StartApp(strparam, 0, 0)

                    ''获取图纸模板转换生成图纸源文件的信息
                    strparam = ""
                    ErrorCode = PDMDeclare.OutputFileDirect(strPrnFile, strSouFile, strparam, 0, 0)
                    ' Only codes above 1 count as errors, so 0 and 1 both continue. The 512-space
                    ' buffer is the space GetCatchErrorInfo writes its message into.
                    If ErrorCode > 1 Then  '出错
                        ErrorInfo = Space(512)
                        PDMDeclare.GetCatchErrorInfo(ErrorCode, ErrorInfo)
                        MsgBox("打印错误：" & ErrorInfo, MsgBoxStyle.Information)
                    End If
                    ' Both temporary files are removed whatever the result. The log entry that
                    ' follows is written even when an error message was shown.
                    If My.Computer.FileSystem.FileExists(strSouFile) Then My.Computer.FileSystem.DeleteFile(strSouFile)
                    If My.Computer.FileSystem.FileExists(strPrnFile) Then My.Computer.FileSystem.DeleteFile(strPrnFile)

                    PDMDeclare.CloseQueue()
                    ' The log reads name, code and column 2 from the focused node again rather
                    ' than from the locals captured at the start.
                    BrlCommFunc.SaveToLog(currentTreeList.FocusedNode(0).ToString, currentTreeList.FocusedNode(3).ToString, currentTreeList.FocusedNode(2).ToString, Define.g_PdmSystem.CurUser, "打印图档", True, "")
                Case "doc"
                    Try
                        ' The Finally deletes the local copy on success and on failure. Only a
                        ' successful print reaches the log line.
                        UilCommFunc.PrintDoc(strSouFile)
                        BrlCommFunc.SaveToLog(currentTreeList.FocusedNode(0).ToString, currentTreeList.FocusedNode(3).ToString, currentTreeList.FocusedNode(2).ToString, Define.g_PdmSystem.CurUser, "打印图档", True, "")
                    Catch ex As Exception
                        MsgBox("打印错误：" & ex.Message, MsgBoxStyle.Information)
                    Finally
                        My.Computer.FileSystem.DeleteFile(strSouFile) '删除本地文件
                    End Try

                Case "xls"
                    Try
                        ' This follows the same order as the doc case: print, then log only on
                        ' success, then always delete the local copy.
                        UilCommFunc.PrintXls(strSouFile)
                        BrlCommFunc.SaveToLog(currentTreeList.FocusedNode(0).ToString, currentTreeList.FocusedNode(3).ToString, currentTreeList.FocusedNode(2).ToString, Define.g_PdmSystem.CurUser, "打印图档", True, "")
                    Catch ex As Exception
                        MsgBox("打印错误：" & ex.Message, MsgBoxStyle.Information)
                    Finally
                        My.Computer.FileSystem.DeleteFile(strSouFile) '删除本地文件
                    End Try
            End Select
        Else
            ' An empty source path after the fetch means no file came down. The cursor must be
            ' reset here because this path returns early.
            MsgBox("未找到图档源文件，图档打印失败。", MsgBoxStyle.Information)
            Cursor = Cursors.Default
            Return
        End If
        Cursor = Cursors.Default
    End Sub

#End Region

End Class

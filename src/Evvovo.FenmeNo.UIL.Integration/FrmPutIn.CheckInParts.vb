' Checks the part list (LvPart) and document list (lvDoc) on the put-in form, then checks
' everything in under one global database transaction, which is committed only at the end. Inside
' that transaction it creates or updates each part, creates or updates the document linked to it
' and uploads its files, and relates the two. It then rebuilds parent-child part structures from
' partArray and document assembly links from strDocBom or cfgCols. Class state it shares includes
' processedDoc, docTypeId/docTypeName, strDocfilename, fType, isPartAttachment,
' partArray/partArrayNum and CheckInSuccess. Every failure after the transaction starts ends at
' DBError or DBError2, which roll the transaction back.
#Region "Import NameSpace"
Imports Evvovo.FenmeNo.BRL.Common.Base
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.UserControl
Imports FenmeNoFolderTree = Evvovo.FenmeNo.UIL.WorkSpace.FolderTree
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.UIL.Common.LocalLanguage
Imports AxMSFlexGridLib.AxMSFlexGrid
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.UIL.View
#End Region

Partial Public Class FrmPutIn
    Inherits CustomForm

#Region "检入"

    ''' <summary>
    ''' 作用：设置【检入】按钮按下事件
    ''' 参数：无
    ''' 返回值：无
    ''' </summary>
    Private Sub SWcheckIn()
        '图档管理中定义的变量
        Dim bEditFlagV As Boolean '检查作业标志
        ' Set for each structure row, and true only when the parent document is editable by this
        ' user; it gates both ClearDocAssembly and SaveDocAssembly.
        Dim bEditFlagA As Boolean '检查电子档标志

        ' bEditFlag is true only when the parent part exists and CheckObjEdit reports it editable;
        ' it gates DeleteSubPart and AddSubWithViewType. bAddAttrib records whether a class
        ' attribute matched a list column.
        Dim bEditFlag As Boolean, bAddAttrib As Boolean
        Dim bBeEditedByUser As Boolean
        ' Output flag of GetPartVer, reused for the current part and later for each parent part.
        Dim partExit As Boolean
        Dim i As Integer
        ' Output flag of GetDocNewVer; in the part loop a False value leads to the new-document
        ' branch, and later loops overwrite it for child and parent documents.
        Dim bCreateOK As Boolean


        ' intSubQty is the child quantity read from column 2 of partArray.
        Dim lDocVer As Int32, intSubQty As Integer '图档版本

        Dim lItem As Integer
        Dim strPartNum As String, strPartName As String, strPartType As String
        Dim strDocNum As String, strDocName As String
        Dim strFileTitle As String
        '图档管理
        Dim lvPartItem As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem()
        Dim lvDocItem As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem()
        ' Replaced for every part by the attribute list for that part's class; ColPartAttrValues
        ' is built in step with it, one value per attribute in the same order.
        Dim ColPartClassAttrs As Collection = New Collection() '设置零件属性集合
        Dim ColPartAttrValues As Collection = New Collection()
        '
        Dim iItem As Integer
        Dim strTmp As String
        ' Collects the codes from strNullDoc, separated by line feeds, for the blank-row message.
        Dim strPartNumLv As String
        Dim ClassPropTmp As ClassProperty
        Dim ClassProps As New ColProperties
        Dim strSubPartNum As String
        ' Taken from the last LvPart column; for an existing part it may be replaced by the stored
        ' class when strDefine is "1".
        Dim strPartTypeForUpdate As String
        Dim strPartClass As String
        Dim strParentPartVer As String
        Dim strFilePath As String
        Dim strFileNoExt As String
        ' Counts blank rows in lvDoc only; blank LvPart rows just raise bIsDeal.
        Dim iItemNullNum As Integer = 0

        Dim iIndex As Integer = 0 '用于判断界面上是否存在多条零件信息
        Dim bIsDeal As Boolean = False '检查是否存在空行
        Dim strAssemblyPath As String = "" '装配体路径
        Dim strAssemblyFileName As String = ""
        ' Only the value "1" is tested. With "1", an existing part whose stored class differs from
        ' the row's class takes the stored class; any other value makes that mismatch abort the
        ' whole check-in.
        Dim strDefine As String = BrlCommFunc.GetUserOption("system", "system", "PartTypeUpdateSet") '取用户选项之值
        Dim strDocPath As String = ""
        Dim strDRWPath As String = ""
        Dim strTranslateMsg As String = ""
        Dim strDrwZipMsg As String
        Dim strEditStatus As String
        Dim strAttachmentFilename As String
        Dim strCheckOutAttach As String
        Dim strDocPathzip As String
        Dim objParentPart As PDMPart
        Dim strParentPartNum As String, strParentPartId As String
        Dim strParentDocNum As String, strParentDocName As String, strParentVerId As String

        ' First pass over both lists, before any progress window or transaction exists. A row with
        ' blank text marks the submission as having gaps; for example, 3 document rows with 1
        ' blank give iItemNullNum = 1.
        For iIndex = 0 To lvDoc.Items.Count - 1
            If Trim(lvDoc.Items(iIndex).Text) = "" Then
                bIsDeal = True
                iItemNullNum += 1
            End If
        Next

        For iIndex = 0 To LvPart.Items.Count - 1
            If Trim(LvPart.Items(iIndex).Text) = "" Then
                bIsDeal = True
            End If
        Next

        If bIsDeal = True Then
            ' When every document row is blank there is nothing to check in, so the method stops;
            ' for example, 2 rows with both blank exits here.
            If iItemNullNum = lvDoc.Items.Count Then '判断是否所有行都是空行
                MsgBox(GetResourceInfo("M_PEditTidThenSubm"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The loop runs from 0 to nNullDocNum inclusive over strNullDoc, which is filled
            ' elsewhere in the class, and joins the codes into one list for the message below.
            For i = 0 To nNullDocNum
                strTmp = strNullDoc(i)
                If strPartNumLv <> "" Then '将空任务填写的代号、写入一个字符串中
                    strPartNumLv = strPartNumLv & Chr(10) & strTmp
                Else
                    strPartNumLv = strTmp
                End If
            Next

            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfoReplace("M_LOrTNull") & Chr(10) & strPartNumLv, MsgBoxStyle.Information)
            ' nNullDocNum is compared with the part row count; if they are equal, no part row is
            ' usable. Otherwise the user chooses, and answering No aborts with nothing changed.
            If nNullDocNum = LvPart.Items.Count Then  '判断零件是否都是空行，是的话退出
                MsgBox(GetResourceInfo("M_PEditThenSubm"), MsgBoxStyle.Information)
                Exit Sub
            Else
                If MsgBox(GetResourceInfoReplace("M_PartOrDocExistNullWheSubmit"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
            End If
        End If


        '获取图档类型的id
        docTypeName = docTypeSelName
        ' Resolved once from the selected type name; this id is passed to every upload, folder
        ' insertion and assembly call below.
        docTypeId = g_DocType.GetTypeId(docTypeName)

        ' From here on, each exit path calls tp.EndProgress before its message box, so the
        ' progress window never outlives the method.
        Dim tp = New Evvovo.FenmeNo.UIL.Common.TaskProgress
        tp.title = GetResourceInfo("M_SumbingPWait")
        tp.BeginProgress()
        '图档处理
        processedDoc = Nothing
        ' Reset on every run; it records document codes already handled, so a document shared by
        ' several parts is created and uploaded only once.
        processedDoc = New Collection
        ' Directory of the main file, trailing backslash included; for example, "C:\w\a.prt" gives
        ' "C:\w\". It is captured before strDocfilename is reassigned per row and serves as the
        ' fallback folder for attachments.
        strFilePath = Strings.Left(strDocfilename, InStrRev(strDocfilename, "\"))

        'UG放个处理JT文件的代码，函数接受总装配体文件参数，返回是否有错
        If IntegrationCommFunc.SoftUseStyle.Soft = "UNIGRAPHICS" And LCase(fType.attachView) = "jt" Then

            ' A non-empty return from TranslateJT is an error message. The exit happens before the
            ' transaction starts, so there is nothing to roll back.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            strTranslateMsg = TranslateJT(strDocfilename)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strTranslateMsg <> "" Then
                MsgBox(strTranslateMsg, MsgBoxStyle.Information)
                tp.EndProgress()
                Exit Sub
            End If
        End If

        '电子档是ZIP的，开始处理转换上传
        If IntegrationCommFunc.SoftUseStyle.Soft = "PROENGINEER" And LCase(fType.attachView) = "zip" Then
            ' Same contract as the JT step: a non-empty string means failure, and the method exits
            ' before any database work.
            strTranslateMsg = TranslateZIP(strDocfilename)
            If strTranslateMsg <> "" Then
                MsgBox(strTranslateMsg, MsgBoxStyle.Information)
                tp.EndProgress()
                Exit Sub
            End If
        End If

        '将界面上的零件作为处理。
        On Error GoTo DBError
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' All part, document, folder and structure writes below share this transaction; only
        ' CommitGlobalTransaction at the end makes them permanent.
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.StartGlobalTransaction()

        '开始创建零件
        For i = 0 To LvPart.Items.Count - 1
            ' In LvPart the item Name holds the part code, Text holds the part name and Tag holds
            ' the linked document code. Rows without a code are skipped.
            lvPartItem = LvPart.Items(i)
            strPartNum = lvPartItem.Name
            strPartName = lvPartItem.Text
            If strPartNum = "" Then
                Continue For
            End If
            strDocNum = Trim(lvPartItem.Tag)
            If strDocNum <> "" Then
                ' lvDoc is searched by exact text from index 0. The lookup runs only when the part
                ' row carries a document code.
                lvDocItem = lvDoc.FindItemWithText(strDocNum, False, 0, False)
            End If
            ' Column 1 is the part type, and it is required; a blank type aborts and rolls back
            ' everything done so far.
            strPartType = Trim(LvPart.Items(i).SubItems(1).Text)
            If strPartType = "" Then
                tp.EndProgress()
                MsgBox(GetResourceInfo("l") & " 【" & strPartNum & "】 " & GetResourceInfo("M_NmNNStg"), MsgBoxStyle.Information)
                GoTo DBError2
            End If

            ' Column 1 of the document row is its file title, which is needed later by
            ' PartRelatedDoc. A linked document without one aborts.
            If strDocNum <> "" Then strFileTitle = Trim(lvDocItem.SubItems(1).Text)
            If strDocNum <> "" AndAlso strFileTitle = "" Then
                tp.EndProgress()
                MsgBox(GetResourceInfo("M_picturetxt") & " 【" & strDocName & "】 " & GetResourceInfo("M_NmNullNStg"), MsgBoxStyle.Information)
                GoTo DBError2
            End If

            ' Returns the current version and sets partExit, which chooses between create and
            ' update below.
            lItem = PartCommFunc.GetPartVer(strPartNum, partExit, "") 'partExit零件是否存在，lItem零件版本
            ClassProps.ClsId = "PartRevision"
            ClassProps.ClassprosInitialize()
            ColPartClassAttrs = New Collection
            ColPartAttrValues = New Collection
            ' The last column holds the class name used to pick attribute definitions from
            ' allClassAttrs.
            strPartTypeForUpdate = LvPart.Items(i).SubItems(LvPart.Columns.Count - 1).Text
            ColPartClassAttrs = allClassAttrs(strPartTypeForUpdate)
            ' Columns 2 to Count-2 are searched, which skips code, type and the final class
            ' column, with a case-insensitive name match. For example, attributes [Material,
            ' Weight] and a "material" column holding "steel" give values ["steel", ""].
            For Each ClassPropTmp In ColPartClassAttrs
                bAddAttrib = False '判断零件是否添加自定义属性
                For iItem = 2 To LvPart.Columns.Count - 2
                    If LCase(ClassPropTmp.Name) = LCase(LvPart.Columns(iItem).Name) Then
                        bAddAttrib = True
                        ColPartAttrValues.Add(LvPart.Items(i).SubItems(iItem).Text)
                        Exit For
                    End If
                Next
                If Not bAddAttrib Then '表示该属性不属于自定义属性
                    ColPartAttrValues.Add("")
                End If
            Next
            If Not partExit Then
                ' A non-zero return from CreateSinglePart means failure.
                If PartCommFunc.CreateSinglePart(strPartNum, strPartName, strPartType, strPartTypeForUpdate, ColPartClassAttrs, ColPartAttrValues) <> 0 Then
                    tp.EndProgress()
                    MsgBox(GetResourceInfoReplace("C_Fdl") & " [" & strPartNum & "]" & GetResourceInfoReplace("M_FailCkLAttriOr"), MsgBoxStyle.Information)
                    GoTo DBError2
                End If

                '每个零件创建后都加入当前文件夹
                If FolderTree1.Text <> "" Then
                    ' The folder id comes from FolderTree1.Tag, and the part is stored as a
                    ' "PartMaster" object.
                    m_pdmFolder.InsertObj(strPartNum, 1, "PartMaster", GetResourceInfo("l"), CInt(FolderTree1.Tag), "", 0)
                End If
            Else
                ' For an existing part, the stored class is compared with the class on the row.
                strPartClass = PartCommFunc.GetPartClass(strPartNum)
                If strPartTypeForUpdate <> strPartClass Then
                    If strDefine = "1" Then
                        strPartTypeForUpdate = strPartClass
                    Else
                        tp.EndProgress()
                        MsgBox(GetResourceInfoReplace("M_RenewL") & " [" & strPartName & "]" & GetResourceInfoReplace("M_FailRnDiffLTyp"), MsgBoxStyle.Information)
                        GoTo DBError2
                    End If
                End If
                ' The part is updated only when CheckObjEdit reports the revision editable.
                ' The call also fills strParentPartVer with the check-out status, which is not read.
                If BrlCommFunc.CheckObjEdit(strPartNum, lItem, "", strParentPartVer, True) Then
                    PartCommFunc.UpdatePart(strPartNum, lItem, ColPartClassAttrs, ColPartAttrValues, strPartTypeForUpdate, strPartType, CStr(LvPart.Items(i).SubItems(0).Tag))
                End If
            End If
            ' Parts without a linked document are finished once they are created or updated.
            If strDocNum = "" Then Continue For
            ' When hasProcessed reports the code as already handled, creation and upload are
            ' skipped and only name and version are re-read for the link below.
            If Not hasProcessed(strDocNum, 1) Then '这个档没有被处理过。
                strDocName = lvDocItem.Name
                ' Returns the document version to use and sets bCreateOK, whose False value sends
                ' the flow to the creation branch.
                lDocVer = DocCommFunc.GetDocNewVer(strDocName, bCreateOK)
                ' strDocfilename is reassigned to this row's storage path from the second-to-last
                ' column; the last column holds the drawing file.
                strDocfilename = lvDocItem.SubItems(lvDoc.Columns.Count - 2).Text '存储路径
                strAttachmentFilename = Trim(lvDocItem.SubItems(lvDoc.Columns.Count - 1).Text) '档性文件
                '电子档附件名。
                strCheckOutAttach = ""
                ' Attachment path derivation. For a non-PROENGINEER setting the extension is
                ' swapped, so "C:\w\a.prt" with attachView "jt" gives "C:\w\a.jt". For PROENGINEER
                ' a path is built only when the name still contains a dot after its last extension
                ' is removed.
                If fType.attachView <> "" Then
                    If IntegrationCommFunc.SoftUseStyle.Soft <> "PROENGINEER" Then
                        strCheckOutAttach = Strings.Left(strDocfilename, InStrRev(strDocfilename, ".")) & fType.attachView
                    Else
                        ' A PROENGINEER file name with a single dot leaves strCheckOutAttach
                        ' empty, so no attachment is uploaded for it.
                        If InStrRev(strDocfilename, ".") > 0 Then '有点。
                            '以第一个点做截断获取
                            strFileNoExt = Strings.Left(strDocfilename, InStrRev(strDocfilename, ".") - 1)
                            If InStrRev(strFileNoExt, ".") > 0 Then
                                'proe的图文件上传路径为：D:\ProjectWorkSpace\ProProject\area81\CP_Utilization\CP_Utilization_DRW\
                                '图档名称：CP_Utilization.drw.x.zip
                                'Part1_DRW\Part1.drw.9
                                'Part1_DRW\Part1.drw.9.zip
                                GetFilePathAndFileName(strDocfilename, strAssemblyPath, strAssemblyFileName)
                                ' Built from the two outputs of GetFilePathAndFileName, with
                                ' "_DRW\" inserted between them.
                                strCheckOutAttach = strAssemblyPath + "_DRW\" + strAssemblyFileName + "." + fType.attachView
                            End If
                        End If
                    End If
                End If
                If Not bCreateOK Then '文档不存在
                    ' CreateNewDoc and ModifyDoc take a 1-based row number, hence Index + 1.
                    If Not CreateNewDoc(lvDocItem.Index + 1) Then
                        tp.EndProgress()
                        MsgBox(GetResourceInfo("M_FdT") & " [" & strDocName & "] " & GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                        GoTo DBError2
                    Else
                        If Not isPartAttachment AndAlso FolderTree1.Text <> "" Then '对于除了零件的非以添加附件作为唯一参数的情况而言，将新增图档添加到对应文件夹
                            '将新增图档加入到所选文件夹
                            m_pdmFolder.InsertObj(strDocName, 1, docTypeId, docTypeName, CInt(FolderTree1.Tag), "", 0)
                        End If
                        '创建图档上传二维图
                        If strAttachmentFilename <> "" Then
                            ' The drawing is stored under the document name plus "_drw", with the
                            ' same version and type id as the document.
                            If Not DocCommFunc.UpLoadFile(strAttachmentFilename, strDocName + "_drw", lDocVer, docTypeId) Then
                                tp.EndProgress()
                                MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "]" & GetResourceInfo("M_SecondTUpLdFail"), MsgBoxStyle.Information)
                                GoTo DBError2
                            End If
                            If IntegrationCommFunc.SoftUseStyle.Soft = "PROENGINEER" Then
                                '2012-7-10 将已经压缩过的二维图上传到文件服务器
                                strDrwZipMsg = TranslateDRWZIP(strAttachmentFilename)  '压缩图纸文件
                                If strDrwZipMsg <> "" Then
                                    tp.EndProgress()
                                    MsgBox(strDrwZipMsg, MsgBoxStyle.Information)
                                    GoTo DBError2
                                End If
                                GetFilePathAndFileName(strAttachmentFilename, strDocPath, strDRWPath)
                                ' The zip is uploaded only if it exists on disk; a missing zip is
                                ' skipped without error.
                                strDocPathzip = strDocPath + "_DRW\" + strDRWPath + "_DRW.zip"
                                If strDocPathzip <> "" Then
                                    If My.Computer.FileSystem.FileExists(strDocPathzip) = True Then
                                        If DocCommFunc.UpLoadFile(strDocPathzip, strDocName + "_drw_zip", lDocVer, docTypeId) = False Then
                                            tp.EndProgress()
                                            MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "]" & GetResourceInfo("M_SecondTZipUpLdFail"), MsgBoxStyle.Information)
                                            GoTo DBError2
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        '创建图档上传附件
                        If My.Computer.FileSystem.FileExists(strCheckOutAttach) Then
                            If DocCommFunc.UpLoadFile(strCheckOutAttach, strDocName + "__" + fType.attachView, lDocVer, docTypeId) = False Then
                                tp.EndProgress()
                                MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "] " & GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                GoTo DBError2
                            End If
                        ElseIf strCheckOutAttach <> "" Then
                            ' Keeps only the text after the last backslash; for example,
                            ' "D:\a\x\p.jt" with strFilePath "D:\w\" becomes "D:\w\p.jt".
                            strCheckOutAttach = strFilePath & Strings.Right(strCheckOutAttach, Len(strCheckOutAttach) - InStrRev(strCheckOutAttach, "\"))
                            If My.Computer.FileSystem.FileExists(strCheckOutAttach) Then
                                If DocCommFunc.UpLoadFile(strCheckOutAttach, strDocName + "__" + fType.attachView, lDocVer, docTypeId) = False Then
                                    tp.EndProgress()
                                    MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "] " & GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo DBError2
                                End If
                            End If
                        End If
                    End If
                Else '文档已经存在
                    ' For an existing document, the edit check depends on isPartAttachment. A
                    ' document the user cannot edit gets no upload here, but it is still marked
                    ' processed and linked below.
                    If isPartAttachment Then
                        bBeEditedByUser = DocCommFunc.DocIsEditForAttachment(strDocName, docTypeName)
                    Else
                        '文档是否被他人或本人检出
                        bBeEditedByUser = BrlCommFunc.CheckObjEdit(strDocName, lDocVer, "", strEditStatus, False)
                    End If

                    If bBeEditedByUser Then '图档是检出的：修改
                        ' The properties are modified first and the main file is uploaded second.
                        ' Drawing, zip and attachment then follow the same rules as in the
                        ' creation branch.
                        If Not ModifyDoc(strDocName, lDocVer, lvDocItem.Index + 1) Then '修改文档属性
                            tp.EndProgress()
                            MsgBox(GetResourceInfo("C_ReNT") & " [" & strDocName & "] " & GetResourceInfo("M_FailCkAttriOr"), MsgBoxStyle.Information)
                            GoTo DBError2
                        Else
                            '检入图档
                            If DocCommFunc.UpLoadFile(strDocfilename, strDocName, lDocVer, docTypeId) = False Then
                                tp.EndProgress()
                                MsgBox(GetResourceInfo("M_UpLdT") & " [" & strDocName & "] " & GetResourceInfo("M_FailCkTOr"), MsgBoxStyle.Information)
                                GoTo DBError2
                            End If
                            If strAttachmentFilename <> "" Then
                                '创建图档上传二维图
                                If DocCommFunc.UpLoadFile(strAttachmentFilename, strDocName + "_drw", lDocVer, docTypeId) = False Then
                                    tp.EndProgress()
                                    MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "] " & GetResourceInfo("M_SecondTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo DBError2
                                End If
                                If IntegrationCommFunc.SoftUseStyle.Soft = "PROENGINEER" Then
                                    '2012-7-10 将已经压缩过的二维图上传到文件服务器
                                    strDrwZipMsg = TranslateDRWZIP(strAttachmentFilename)   '压缩图纸文件
                                    If strDrwZipMsg <> "" Then
                                        tp.EndProgress()
                                        MsgBox(strDrwZipMsg, MsgBoxStyle.Information)
                                        GoTo DBError2
                                    End If
                                    GetFilePathAndFileName(strAttachmentFilename, strDocPath, strDRWPath)
                                    strDocPathzip = strDocPath + "_DRW\" + strDRWPath + "_DRW.zip"
                                    If strDocPathzip <> "" Then
                                        If My.Computer.FileSystem.FileExists(strDocPathzip) = True Then
                                            If DocCommFunc.UpLoadFile(strDocPathzip, strDocName + "_drw_zip", lDocVer, docTypeId) = False Then
                                                tp.EndProgress()
                                                MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "]" & GetResourceInfo("M_SecondTZipUpLdFail"), MsgBoxStyle.Information)
                                                GoTo DBError2
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            '检入附件文件
                            If My.Computer.FileSystem.FileExists(strCheckOutAttach) Then
                                If DocCommFunc.UpLoadFile(strCheckOutAttach, strDocName + "__" + fType.attachView, lDocVer, docTypeId) = False Then
                                    tp.EndProgress()
                                    MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "[ " & GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo DBError2
                                End If
                            ElseIf strCheckOutAttach <> "" Then
                                strCheckOutAttach = strFilePath & Strings.Right(strCheckOutAttach, Len(strCheckOutAttach) - InStrRev(strCheckOutAttach, "\"))
                                If My.Computer.FileSystem.FileExists(strCheckOutAttach) Then
                                    If DocCommFunc.UpLoadFile(strCheckOutAttach, strDocName + "__" + fType.attachView, lDocVer, docTypeId) = False Then
                                        tp.EndProgress()
                                        MsgBox(GetResourceInfo("M_picturetxt") & " [" & strDocName & "] " & GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                        GoTo DBError2
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' The code is recorded only after every step for this document has succeeded; any
                ' failure before this point leaves through DBError2.
                processedDoc.Add(strDocNum)
            Else
                ' The version is re-read here so the part link below uses the document's current
                ' version.
                strDocName = lvDocItem.Name
                lDocVer = DocCommFunc.GetDocNewVer(strDocName, bCreateOK)
            End If

            ' The part-document link is written only when the part revision is editable. A
            ' successful link then sets the part's document status to "1".
            If BrlCommFunc.CheckObjEdit(strPartNum, lItem, "", strParentPartVer, True) Then
                If DocCommFunc.PartRelatedDoc(strPartNum, lItem, strDocName, lDocVer, docTypeName, g_PdmSystem.CurUser, strFileTitle, 1) = False Then
                    tp.EndProgress()
                    MsgBox(GetResourceInfo("M_FdT") & " [" & strDocName & "] " & GetResourceInfoReplace("M_AndL") + " [ " & strPartNum & "] " & GetResourceInfo("M_OfRelfail") & Err.Description, MsgBoxStyle.Information)
                    GoTo DBError2
                Else
                    PartCommFunc.UpdatePartWithDocStatus(strPartNum, lItem, "1")
                End If
            End If
        Next


        ' Structure pass over partArray rows 1 to partArrayNum-1. Column 0 is the child code,
        ' column 1 the parent code ("0" means no parent) and column 2 the quantity. Consecutive
        ' rows with the same parent form a group that is cleared once and then filled.
        For i = 1 To partArrayNum - 1
            bEditFlagA = False
            bEditFlag = False
            strSubPartNum = partArray(i, 0)
            If strSubPartNum = "" Then Continue For
            ' Child and parent codes are matched against LvPart item text, and the item Name gives
            ' the part code used by the part calls.
            strPartNum = LvPart.FindItemWithText(strSubPartNum, False, 0, False).Name
            strParentPartNum = partArray(i, 1)
            If strParentPartNum = "0" Then
                Continue For
            End If
            intSubQty = CInt(partArray(i, 2))
            strParentPartId = LvPart.FindItemWithText(strParentPartNum, False, 0, False).Name
            ' strParentPartVer is reused here for the parent's version.
            strParentPartVer = PartCommFunc.GetPartVer(strParentPartId, partExit, "")
            If partExit Then
                ' Only an existing, editable parent is restructured; otherwise bEditFlag stays
                ' False and no child is added.
                If BrlCommFunc.CheckObjEdit(strParentPartId, strParentPartVer, "part", strEditStatus, True) Then
                    bEditFlag = True
                End If
            End If
            '
            If bEditFlag Then '表示零件1检出
                ' Existing children under the current view are removed first, so the parent ends
                ' up with exactly the children listed in this group.
                DeleteSubPart(strParentPartId, strParentPartVer, g_View.CurViewValue, True)
                objParentPart = New PDMPart '定义新的partObject实例
                objParentPart.PartID = strParentPartId
                objParentPart.Ver = strParentPartVer
                objParentPart.PartProperty = g_GetPartProp '标识 得到完整的零件属性
                objParentPart.IsCfg = False
                objParentPart.CfgDate = False
                ' The parent's properties are loaded before children are added to objParentPart.
                objParentPart.GetProperty(Nothing)
            End If
            ' For non-SOLIDWORKS settings the document assembly is updated in parallel. The child
            ' document is found through the child part's Tag and the parent document through the
            ' parent part's Tag.
            If IntegrationCommFunc.SoftUseStyle.Soft <> "SOLIDWORKS" Then
                lvPartItem = LvPart.FindItemWithText(strSubPartNum, False, 0, False)  ' 返回的是上定义的集合的索引值
                strDocNum = lvPartItem.Tag
                strDocName = lvDoc.FindItemWithText(strDocNum, False, 0, False).Name
                lDocVer = DocCommFunc.GetDocNewVer(strDocName, bCreateOK)

                lvPartItem = LvPart.FindItemWithText(strParentPartNum, False, 0, False)  ' 返回的是上定义的集合的索引值
                strTmp = lvPartItem.Tag
                strParentDocNum = lvDoc.FindItemWithText(strTmp, False, 0, False).Name
                ' bEditFlagV receives the parent document's flag from GetDocNewVer, while
                ' bCreateOK still holds the child document's flag from the previous call.
                strParentVerId = DocCommFunc.GetDocNewVer(strParentDocNum, bEditFlagV)
                If bEditFlagV Then '如果是副档检出，则执行以下代码
                    If isPartAttachment Then
                        bEditFlagA = DocCommFunc.DocIsEditForAttachment(strParentDocNum, docTypeName)
                    Else
                        bEditFlagA = BrlCommFunc.CheckObjEdit(strParentDocNum, strParentVerId, "doc", strEditStatus, False)
                    End If
                End If
                If bEditFlagA Then '如果是副档检出，则执行以下代码
                    ' The parent's document assembly is cleared once per group, mirroring
                    ' DeleteSubPart for parts.
                    DocCommFunc.ClearDocAssembly(strParentDocNum, strParentVerId, docTypeId)
                End If
            End If
1:
            ' Both the first row of a group and each later row reached through the jump to label 1
            ' add one child with its quantity.
            If bEditFlag Then
                objParentPart.AddSubWithViewType(strPartNum, 0, intSubQty, Nothing, Nothing, 0, True)
                '条件判断，意为父零件在被检出的情况下，才会执行增加零件关系的动作。
            End If

            ' Saving the document link needs a non-SOLIDWORKS setting, a parent flagged by
            ' GetDocNewVer, an existing child document and an editable parent document.
            If Not IntegrationCommFunc.SoftUseStyle.Soft = "SOLIDWORKS" And bEditFlagV And bCreateOK Then
                If bEditFlagA Then
                    If Not DocCommFunc.SaveDocAssembly(strParentDocNum, strParentVerId, strDocName, lDocVer, docTypeId) Then
                        tp.EndProgress()
                        MsgBox(GetResourceInfo("M_FdFJ") + " [ " + strParentPartId + " ] " + GetResourceInfo("M_AndSJ") + " [" + strPartNum + "]" + GetResourceInfo("M_TRFail"))
                        GoTo DBError2
                    End If
                End If
            End If
            ' Look-ahead: if the next row has the same parent, i is advanced and the add step is
            ' repeated without clearing again. For example, rows (B,A,2) and (C,A,1) clear A once,
            ' add B, then add C, and the For loop continues after C.
            If i < partArrayNum - 1 Then
                If partArray(i + 1, 1) = strParentPartNum Then
                    i += 1
                    strSubPartNum = partArray(i, 0)
                    ' A grouped child code that is not present in LvPart aborts the check-in with
                    ' a message and a rollback.
                    If LvPart.FindItemWithText(strSubPartNum, False, 0, False) Is Nothing Then
                        tp.EndProgress()
                        MsgBox("零件代号【" + strSubPartNum + "】的属性信息不全，请检查图纸。", MsgBoxStyle.Information)
                        GoTo DBError2
                    End If
                    strPartNum = LvPart.FindItemWithText(strSubPartNum, False, 0, False).Name
                    intSubQty = CInt(partArray(i, 2))
                    ' For SOLIDWORKS the document lookups are skipped, because document links are
                    ' built later from cfgCols.
                    If IntegrationCommFunc.SoftUseStyle.Soft = "SOLIDWORKS" Then
                        GoTo 1
                    End If
                    lvPartItem = LvPart.FindItemWithText(strSubPartNum, False, 0, False)  ' 返回的是上定义的集合的索引值
                    strDocNum = lvPartItem.Tag
                    strDocName = lvDoc.FindItemWithText(strDocNum, False, 0, False).Name
                    ' Reset so that an empty document name leaves bCreateOK False, which stops
                    ' SaveDocAssembly for that child.
                    bCreateOK = False
                    If strDocName <> "" Then
                        lDocVer = DocCommFunc.GetDocNewVer(strDocName, bCreateOK)
                    End If
                    GoTo 1
                End If
            End If
        Next

        ' strDocBom entries are separated by "<&&>", and each entry has the form "code@->version".
        ' For example, "D1@->3<&&>D2@->1" gives two entries.
        If IntegrationCommFunc.SoftUseStyle.Soft = "INVENTOR" And strDocBom <> "" Then
            Dim strBomDetail() As String = Split(strDocBom, "<&&>")
            Dim strSingleFileVer As String
            For i = 0 To UBound(strBomDetail)
                '获取每个文件对应的路径和档次信息
                strDocNum = Split(strBomDetail(i), "@->")(0)
                strSingleFileVer = Split(strBomDetail(i), "@->")(1)
                strDocName = lvDoc.FindItemWithText(strDocNum, False, 0, False).Name
                ' DealWhitDocFile handles each file; a False bCreateOK afterwards means a new
                ' document, which is filed in the selected folder. A False return aborts and rolls
                ' back without a message here.
                If IntegrationCommFunc.DealWhitDocFile(strDocName, strSingleFileVer, bCreateOK) Then
                    If (bCreateOK = False) Then
                        If Not isPartAttachment AndAlso FolderTree1.Text <> "" Then
                            m_pdmFolder.InsertObj(strDocName, 1, docTypeId, docTypeName, CInt(FolderTree1.Tag), "", 0)
                        End If
                    End If
                Else
                    tp.EndProgress()
                    GoTo DBError2
                End If
            Next
        End If
        If IntegrationCommFunc.SoftUseStyle.Soft = "SOLIDWORKS" Then
            ' ProcessDocBom is called only when cfgCols has not been filled yet; it parses
            ' strDocBom into cfgCols.
            If strDocBom <> "" And cfgCols Is Nothing Then
                '解析strDocBom，得到用来填充lvDoc信息的cfgCols，包括lvDoc中的行标题栏
                ProcessDocBom()  '处理装配体BOM 获取的文档关联列表
            End If

            If cfgCols IsNot Nothing Then
                Dim partnumArray(,) As String
                ' Row 0 of this array holds the document code and row 1 the parent document code,
                ' one column per link.
                partnumArray = cfgCols.Item(1)
                For i = 0 To UBound(partnumArray, 2)
                    strDocNum = partnumArray(0, i)
                    If lvDoc.FindItemWithText(strDocNum, False, 0, False) Is Nothing Then
                        tp.EndProgress()
                        MsgBox("图档代号【" + strDocNum + "】的属性信息不全，请检查图纸。", MsgBoxStyle.Information)
                        GoTo DBError2
                    Else
                        strDocName = lvDoc.FindItemWithText(strDocNum, False, 0, False).Name
                        lDocVer = DocCommFunc.GetDocNewVer(strDocName, bCreateOK)
                        strParentPartNum = partnumArray(1, i)
                        ' Top-level documents have parent "0" and get no assembly link.
                        If strParentPartNum = "0" Then
                            Continue For
                        End If
                        If lvDoc.FindItemWithText(strParentPartNum, False, 0, False) Is Nothing Then
                            tp.EndProgress()
                            MsgBox("图档代号【" + strParentPartNum + "】的属性信息不全，请检查图纸。", MsgBoxStyle.Information)
                            GoTo DBError2
                        Else
                            strParentDocName = lvDoc.FindItemWithText(strParentPartNum, False, 0, False).Name
                            strParentVerId = DocCommFunc.GetDocNewVer(strParentDocName, bCreateOK)
                        End If
                        ' When the parent document already exists, the links are rewritten only if
                        ' it is editable; a new parent skips the check.
                        If bCreateOK Then  '检入配置时候，配置不应该是新增的
                            If isPartAttachment Then
                                bEditFlagA = DocCommFunc.DocIsEditForAttachment(strParentDocName, docTypeName)
                            Else
                                bEditFlagA = BrlCommFunc.CheckObjEdit(strParentDocName, strParentVerId, "", strEditStatus, False)
                            End If
                            If Not bEditFlagA Then
                                Continue For '如果上级档没有检出，继续下一个关联图档的检入处理
                            End If
                        End If
                        ' The parent is cleared once, and the label 2 loop saves every consecutive
                        ' child that has the same parent. For example, (D2,D1), (D3,D1), (D4,D9)
                        ' saves D2 and D3 under D1, then the next iteration starts the D9 group.
                        DocCommFunc.ClearDocAssembly(strParentDocName, strParentVerId, docTypeId)
2:
                        If DocCommFunc.SaveDocAssembly(strParentDocName, strParentVerId, strDocName, lDocVer, docTypeId) = False Then
                            tp.EndProgress()
                            MsgBox(GetResourceInfo("M_FdFJT") & " [" + strParentDocName + " ] " + GetResourceInfo("M_AndSJT") + " [ " + strDocName + " ] " + GetResourceInfo("M_TRFail"))
                            GoTo DBError2
                        End If
                        If i >= UBound(partnumArray, 2) Then
                            Continue For
                        End If
                        ' The group continues only while the next entry's parent equals
                        ' strParentPartNum.
                        If partnumArray(1, i + 1) <> strParentPartNum Then
                            Continue For
                        End If
                        i = i + 1
                        strDocNum = partnumArray(0, i)
                        strDocName = lvDoc.FindItemWithText(strDocNum, False, 0, False).Name
                        lDocVer = DocCommFunc.GetDocNewVer(strDocName, bCreateOK)
                        GoTo 2
                    End If
                Next
            End If
        End If

        ' Success path: the progress window is closed before the commit, then CheckInSuccess tells
        ' the caller that the check-in finished before the form closes.
        tp.EndProgress()
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.CommitGlobalTransaction()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        MsgBox(GetResourceInfo("M_SubmitFnsh"), MsgBoxStyle.Information)
        CheckInSuccess = True
        Me.Close()
        Exit Sub

' Reached through On Error for runtime errors after the transaction started. It shows
' Err.Description, rolls back, then falls through to the DBError2 steps.
DBError:
        tp.EndProgress()
        MsgBox(GetResourceInfo("M_SubmitFailRsn") & Err.Description, MsgBoxStyle.Information)
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.RollbackGlobalTransaction()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        CheckInSuccess = False
' Reached by GoTo after a check failure whose message and progress shutdown already happened.
' Rolling back undoes every database change made since StartGlobalTransaction.
DBError2:
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.RollbackGlobalTransaction()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        CheckInSuccess = False
    End Sub

#End Region
End Class

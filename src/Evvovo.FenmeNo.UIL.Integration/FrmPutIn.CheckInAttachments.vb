' Checks in the parts listed in LvPart, inside one global database transaction, together with up
' to three files for each part's document in lvDoc: the main file, an optional second file and an
' optional translated view file. It first screens both lists for blank codes. For each part it
' creates or updates the part record, creates or re-uploads its document files and links them to
' the part revision. It then rebuilds part-level and document-level assembly structure from
' partArray and, for some host CAD systems, from strDocBom or cfgCols. Failures jump to errExit or
' errpro, which roll the transaction back and leave CheckInSuccess False; only a complete pass
' commits, reports success and closes the form.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.WorkSpace
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Counter

Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Part rows carry the part id in Name, the code in Text, the name in column 1, class attribute
    ''' values in columns 2 to Count-2 and the class in the last column. A part's Tag holds the code
    ''' of its document row in lvDoc. Form-level state such as strDocfilename, processedDoc,
    ''' docTypeName and docTypeId is overwritten as the routine runs.
    ''' </summary>
    Private Sub SWcheckInForAttachment()
        Dim blnDocEdited As Boolean
        Dim blnSecondDocEdited As Boolean
        Dim blnDocChanged As Boolean
        ' The Related flags record that a file of the same name is already linked to the part's
        ' current revision. The FindGreater flags record a match found only in an earlier part
        ' revision, which must be checked out before uploading.
        Dim blnRelated As Boolean
        Dim blnFindGreater As Boolean
        ' Despite their names, the three Existed flags are True when a new document object must be
        ' created, and False when an existing one is reused or re-uploaded.
        Dim blnDocExisted As Boolean
        Dim strDocId As String
        Dim intDocVer As Integer
        Dim strFileName As String
        Dim strMsg As String
        Dim strPartStatus As String
        Dim strEditStatus As String
        Dim strNodeName As String
        Dim strPartCode As String
        Dim strPartName As String
        Dim blnPartMaster As Boolean
        Dim intPartVer As Integer
        Dim strSecondDocCode As String
        Dim strSecondFileName As String
        Dim strSecondDocName As String
        Dim strSecondDocVer As Integer
        Dim blnSecondDocExisted As Boolean
        Dim blnSecondDocChanged As Boolean
        Dim blnSecondDocRelated As Boolean
        Dim blnSecondFindGreater As Boolean
        Dim blnThirdDocExisted As Boolean
        Dim blnThirdDocChanged As Boolean
        Dim blnThirdDocRelated As Boolean
        Dim blnThirdFindGreater As Boolean
        Dim strThirdDocCode As String
        Dim strThirdDocName As String
        Dim intThirdDocVer As Integer
        Dim strTranslateFile As String
        Dim strDocMaster As String
        Dim strSubDoc() As String
        ' strMainSubDoc and strSecondSubDoc keep the matched row from an earlier revision, so its
        ' type id and version are still available when the document is checked out further down.
        Dim strMainSubDoc() As String
        Dim strSecondSubDoc() As String
        Dim blnHasNullCode As Boolean
        Dim blnZIPForFolder As Boolean
        Dim blnPartEdited As Boolean
        Dim blnPartChanged As Boolean
        Dim myPartMaster As PDMPart
        Dim strSecondNodeName As String
        Dim strSecondPartCode As String
        Dim strSecondPartVer As String
        Dim strSecondDocMaster As String
        Dim strSecondDocId As String
        Dim strSecondVer As String
        Dim intSubCnt As Integer
        ' ItemPart and ItemNewDoc hold the current part row and the document row found through its
        ' Tag.
        Dim ItemPart As New System.Windows.Forms.ListViewItem
        Dim ItemNewDoc As New System.Windows.Forms.ListViewItem
        Dim ClassAttr As New Collection
        Dim Attrvalues As New Collection
        Dim i As Integer, j As Integer, k As Integer
        Dim isFind As Boolean

        Dim strPartCla As String

        Dim strPartType As String

        Dim attrItem As ClassProperty
        Dim attrProp As New Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        Dim mystartPath As String
        Dim strPartTypeUpdate As String
        Dim strZIPDirectory As String = ""
        Dim strZIPFile As String = ""
        ' When this user option equals "1", a part whose listed class differs from its stored
        ' class is saved under the stored class instead of stopping the check-in.
        strPartTypeUpdate = Evvovo.FenmeNo.BRL.Common.BrlCommFunc.GetUserOption("system", "system", "PartTypeUpdateSet")
        Dim strViewType As String = ""
        Dim strPartViewType As String = ""
        ' intDocNull counts blank document rows, so the check below can tell whether every
        ' document row lacks a code.
        Dim intDocNull As Integer = 0
        ' Trim makes a code made only of spaces count as blank, in both lists.
        For i = 0 To lvDoc.Items.Count - 1
            If Trim(lvDoc.Items(i).Text) = "" Then
                blnHasNullCode = True
                intDocNull = intDocNull + 1
            End If
        Next
        For i = 0 To LvPart.Items.Count - 1
            If Trim(LvPart.Items(i).Text) = "" Then
                blnHasNullCode = True
            End If
        Next
        ' There are three outcomes. If every document row is blank, the check-in stops at once.
        ' Otherwise the entries of strNullDoc are listed, and the check-in stops if nNullDocNum
        ' equals the number of part rows. In any other case the user chooses whether to go on.
        If blnHasNullCode Then
            If intDocNull = lvDoc.Items.Count Then
                MsgBox(ResourceComm.GetResourceInfo("M_PEditTidThenSubm"), MsgBoxStyle.Information)
                Return
            End If
            Dim strItemPart As String
            Dim intNullIdx As Integer
            ' The loop bound is inclusive, so strNullDoc(0) through strNullDoc(nNullDocNum) are
            ' joined with line feeds; for example, nNullDocNum = 1 with entries "A" and "B" gives
            ' "A" & Chr(10) & "B".
            For intNullIdx = 0 To nNullDocNum
                strItemPart = strNullDoc(intNullIdx)
                If strMsg <> "" Then
                    strMsg = strMsg + Chr(10) + strItemPart
                Else
                    strMsg = strItemPart
                End If
            Next
            MsgBox(ResourceComm.GetResourceInfoReplace("M_LOrTNull") + Chr(10) + strMsg, MsgBoxStyle.Information)

            If nNullDocNum = LvPart.Items.Count Then
                MsgBox(ResourceComm.GetResourceInfo("M_PEditThenSubm"), MsgBoxStyle.Information)
                Return
            End If

            Dim result As MsgBoxResult
            result = MsgBox(ResourceComm.GetResourceInfoReplace("M_PartOrDocExistNullWheSubmit"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

            If result = MsgBoxResult.No Then
                Return
            End If
        End If
        ' The type id is resolved once from the chosen type name; every create, upload and
        ' assembly call below uses this pair of values.
        docTypeName = docTypeSelName
        docTypeId = g_DocType.GetTypeId(docTypeName)

        Dim taskProg As New Evvovo.FenmeNo.UIL.Common.TaskProgress
        taskProg.title = ResourceComm.GetResourceInfo("M_SumbingPWait")
        taskProg.BeginProgress()

        ' processedDoc collects document master codes handled in this run. processedDocInfo maps
        ' each code to {document id, version, file name}, so a document shared by several parts is
        ' created or uploaded once and then only linked to each further part.
        processedDoc = Nothing
        processedDoc = New Collection
        Dim processedDocInfo As New System.Collections.Generic.Dictionary(Of String, String())

        mystartPath = Strings.Left(strDocfilename, InStrRev(strDocfilename, "\"))

        ' For UNIGRAPHICS with a jt attachment view, TranslateJT runs before the transaction is
        ' started, so a non-empty returned message can end the routine with no rollback.
        If IntegrationCommFunc.SoftUseStyle.Soft = "UNIGRAPHICS" And LCase(fType.attachView) = "jt" Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim strTranslateMsg As String
            strTranslateMsg = TranslateJT(strDocfilename)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strTranslateMsg <> "" Then
                MsgBox(strTranslateMsg, MsgBoxStyle.Information)
                taskProg.EndProgress()
                Exit Sub
            End If
        End If
        ' For PROENGINEER with a zip view, this flag makes each document's file go through
        ' TranslateZIPForFolder inside the part loop.
        If IntegrationCommFunc.SoftUseStyle.Soft = "PROENGINEER" And LCase(fType.attachView) = "zip" Then
            blnZIPForFolder = True
        End If
        ' The error handler is set just before the transaction starts, so unexpected runtime
        ' errors from here on reach errpro and its rollback.
        On Error GoTo errpro
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' All part, document and structure writes below share this transaction; it is committed
        ' only at the end of a full pass.
        AccessDatabase.StartGlobalTransaction()
        For i = 0 To LvPart.Items.Count - 1
            '待签入的零件中
            ItemPart = LvPart.Items(i)
            strNodeName = ItemPart.Name
            strPartCode = ItemPart.Text
            ' A row with no part id gets no part record, no document and no link.
            If strNodeName = "" Then
                GoTo nextPart
            End If

            '取零件的原代码，如果是重编码，则取零件所映射的图档原代码
            strDocMaster = Trim(ItemPart.Tag)
            ' Passing False as the last argument matches the whole item text rather than a prefix,
            ' searching from row 0. When Tag is empty, ItemNewDoc is not read for this part.
            If strDocMaster <> "" Then
                ItemNewDoc = lvDoc.FindItemWithText(strDocMaster, False, 0, False)
            End If

            strPartName = Trim(ItemPart.SubItems(1).Text) '取零件的名称
            ' A part without a name ends the whole check-in, not just this row.
            If strPartName = "" Then
                taskProg.EndProgress()
                MsgBox(ResourceComm.GetResourceInfo("l") & " 【" & strNodeName & "】 " & ResourceComm.GetResourceInfo("M_NmNNStg"), MsgBoxStyle.Information)
                GoTo errExit '零件的名称不允许为空
            End If

            ' The document's file name comes from column 1 of its row; a blank name stops the
            ' check-in.
            If strDocMaster <> "" Then
                strFileName = Trim(ItemNewDoc.SubItems(1).Text)
            End If
            If strDocMaster <> "" And strFileName = "" Then
                taskProg.EndProgress()
                MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & strDocId & "】 " & ResourceComm.GetResourceInfo("M_NmNullNStg"), MsgBoxStyle.Information)
                GoTo errExit '零件对应的图档的名称不允许为空
            End If

            ' GetPartVer returns the part's version. blnPartMaster, passed along with it, is what
            ' the branch below tests to choose between creating the part and updating it.
            intPartVer = PartCommFunc.GetPartVer(strNodeName, blnPartMaster, "")

            attrProp.ClsId = "PartRevision"
            attrProp.ClassprosInitialize()
            ClassAttr = New Collection
            Attrvalues = New Collection

            '零件的所属类
            strPartType = LvPart.Items(i).SubItems(LvPart.Columns.Count - 1).Text
            ' Attribute definitions are looked up by the class in the last column. Values are
            ' collected in the same order, so ClassAttr and Attrvalues stay paired index for
            ' index.
            ClassAttr = allClassAttrs(strPartType)

            For Each attrItem In ClassAttr
                isFind = False
                ' Only columns 2 to Count-2 are searched, skipping code, name and class. Names
                ' compare case-insensitively, and an attribute with no column gets "", so
                ' Attrvalues always has one entry per attribute; for example, attributes Material
                ' and Weight with only a "material" column yield {material value, ""}.
                For j = 2 To LvPart.Columns.Count - 2
                    If LCase(attrItem.Name) = LCase(LvPart.Columns(j).Name) Then
                        isFind = True
                        Attrvalues.Add(LvPart.Items(i).SubItems(j).Text, )
                        Exit For
                    End If

                Next
                If isFind = False Then
                    Attrvalues.Add("", )
                End If

            Next

            ' CreateSinglePart returns 0 on success, and any other value aborts. When FolderTree1
            ' has text, the new part is also filed under the folder held in its Tag.
            If blnPartMaster = False Then
                '将零件信息插入到零件中
                If PartCommFunc.CreateSinglePart(strNodeName, strPartCode, strPartName, strPartType, ClassAttr, Attrvalues) = 0 Then
                Else
                    taskProg.EndProgress()
                    MsgBox(ResourceComm.GetResourceInfoReplace("C_Fdl") & " [" & strNodeName & "]" & ResourceComm.GetResourceInfoReplace("M_FailCkLAttriOr"), MsgBoxStyle.Information)
                    GoTo errExit
                End If
                If Me.FolderTree1.Text <> "" Then
                    m_pdmFolder.InsertObj(strNodeName, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), Me.FolderTree1.Tag, "", 0)
                End If
            Else
                ' For an existing part, the stored class wins when the option is "1"; otherwise a
                ' class mismatch aborts.
                strPartCla = PartCommFunc.GetPartClass(strNodeName)
                If strPartType <> strPartCla Then
                    If strPartTypeUpdate = "1" Then
                        strPartType = strPartCla
                    Else
                        taskProg.EndProgress()
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_RenewL") & " [" & strPartCode & "]" & ResourceComm.GetResourceInfoReplace("M_FailRnDiffLTyp"), MsgBoxStyle.Information)
                        GoTo errExit
                    End If
                End If

                '将零件属性更新到PartRevision中
                If Not BrlCommFunc.CheckObjEdit(strNodeName, intPartVer, "", strPartStatus, True) Then
                Else
                    ' Attributes are written only when CheckObjEdit reports the part revision
                    ' editable. The code column is passed as the last argument.
                    PartCommFunc.UpdatePart(strNodeName, intPartVer, ClassAttr, Attrvalues, strPartType, strPartName, ItemPart.SubItems(0).Text)
                End If
            End If

            ' Documents are handled only for an editable part revision. The relation and
            ' earlier-revision flags are cleared for each part, so one part's matches do not carry
            ' into the next.
            If BrlCommFunc.CheckObjEdit(strNodeName, intPartVer, "", strPartStatus, True) Then
                blnRelated = False
                blnFindGreater = False
                blnSecondDocRelated = False
                blnSecondFindGreater = False
                blnThirdDocRelated = False
                blnThirdFindGreater = False

                Dim docMaster As New PdmDocMaster
                ' A part with no document row stops here, after its own record has been saved.
                If strDocMaster = "" Then
                    GoTo nextPart
                End If
                ' A document already handled for an earlier part is not created or uploaded again;
                ' its cached id, version and file name are reused only for linking.
                If hasProcessed(strDocMaster, 1) Then '如果是已经处理过的图档，下面两项不必处理
                    strDocId = processedDocInfo(strDocMaster)(0)
                    intDocVer = CInt(processedDocInfo(strDocMaster)(1))
                    strFileName = processedDocInfo(strDocMaster)(2)
                Else
                    ' The document row's Name is the document id; its last two columns hold the
                    ' main file path and the optional second file path.
                    strDocId = ItemNewDoc.Name

                    intDocVer = DocCommFunc.GetDocNewVer(strDocId, blnDocEdited)
                    strDocfilename = ItemNewDoc.SubItems(lvDoc.Columns.Count - 2).Text
                    strSecondFileName = Trim(ItemNewDoc.SubItems(lvDoc.Columns.Count - 1).Text)
                    strTranslateFile = ""
                    ' Outside PROENGINEER, the translated path swaps the extension; for example,
                    ' "C:\d\p1.prt" with view "jt" becomes "C:\d\p1.jt".
                    If fType.attachView <> "" Then
                        If IntegrationCommFunc.SoftUseStyle.Soft <> "PROENGINEER" Then
                            strTranslateFile = Strings.Left(strDocfilename, InStrRev(strDocfilename, ".")) & fType.attachView
                        Else
                            If blnZIPForFolder Then
                                Dim strTranslateMsg As String
                                strTranslateMsg = TranslateZIPForFolder(strDocfilename)
                                If strTranslateMsg <> "" Then
                                    MsgBox(strTranslateMsg, MsgBoxStyle.Information)
                                    taskProg.EndProgress()
                                    GoTo errExit
                                End If
                            End If
                            ' For PROENGINEER, a translated path is built only when the name still
                            ' has a dot after its last extension is removed. For example,
                            ' "box.prt.3" leaves "box.prt" and qualifies, while "box.prt" leaves
                            ' "box" and does not. The path is then built from the directory and
                            ' name that GetFilePathAndFileName returns.
                            If InStrRev(strDocfilename, ".") > 0 Then
                                Dim strDocfilePath As String
                                strDocfilePath = Strings.Left(strDocfilename, InStrRev(strDocfilename, ".") - 1)
                                If InStrRev(strDocfilePath, ".") > 0 Then
                                    Call GetFilePathAndFileName(strDocfilename, strZIPDirectory, strZIPFile)
                                    strTranslateFile = strZIPDirectory & "\" & strZIPFile & "." & fType.attachView
                                End If
                            End If
                        End If
                    End If

                    ' Reuse is the default; the new-part branch below switches all three files to
                    ' creation.
                    blnDocExisted = False
                    blnSecondDocExisted = False
                    blnThirdDocExisted = False

                    '第一次签入，建立对象
                    If Not blnPartMaster Then
                        ' A part with no master yet has no linked files, so all three files become
                        ' new objects.
                        blnDocExisted = True
                        blnSecondDocExisted = True
                        blnThirdDocExisted = True
                    Else
                        '判断第一个图档是否已在此零件中
                        Dim PartDocs As Collection
                        ' Each returned row holds the document id at index 0, the file name at 1,
                        ' the version at 3 and the type id at 4. Files are matched by name only,
                        ' with directories ignored.
                        PartDocs = PartCommFunc.GetPartDocFile(strNodeName, intPartVer)
                        For Each strSubDoc In PartDocs
                            If strSubDoc(1) = My.Computer.FileSystem.GetName(strDocfilename) Then
                                ' A match that DocIsEditForAttachment accepts is re-uploaded into
                                ' that document at its stored version: strFileName is cleared and
                                ' the document row's Name is repointed to the matched id. A match
                                ' it rejects is still linked but not uploaded.
                                If DocCommFunc.DocIsEditForAttachment(strSubDoc(0), g_DocType.GetTypeName(strSubDoc(4))) Then
                                    blnDocChanged = True
                                    strDocId = strSubDoc(0)
                                    intDocVer = strSubDoc(3)
                                    strFileName = ""
                                    ItemNewDoc.Name = strDocId
                                Else
                                    blnDocChanged = False
                                End If
                                blnRelated = True
                            End If

                            '判断第二个图档是否已在此零件中
                            If strSecondFileName <> "" Then
                                If strSubDoc(1) = My.Computer.FileSystem.GetName(strSecondFileName) Then
                                    If DocCommFunc.DocIsEditForAttachment(strSubDoc(0), g_DocType.GetTypeName(strSubDoc(4))) Then
                                        blnSecondDocChanged = True
                                        strSecondDocCode = strSubDoc(0)
                                        strSecondDocVer = strSubDoc(3)
                                        strSecondDocName = ""
                                    Else
                                        blnSecondDocChanged = False
                                    End If
                                    blnSecondDocRelated = True
                                End If
                            End If

                            '判断第三个图档是否已在此零件中
                            If strTranslateFile <> "" Then
                                If strSubDoc(1) = My.Computer.FileSystem.GetName(strTranslateFile) Then
                                    If DocCommFunc.DocIsEditForAttachment(strSubDoc(0), g_DocType.GetTypeName(strSubDoc(4))) Then
                                        blnThirdDocChanged = True
                                        strThirdDocCode = strSubDoc(0)
                                        intThirdDocVer = strSubDoc(3)
                                        strThirdDocName = ""
                                    Else
                                        blnThirdDocChanged = False
                                    End If
                                    blnThirdDocRelated = True
                                End If
                            End If
                        Next

                        '再向上找主图档,因为上面的查找可能是在签出之后，而不是最新的版本
                        If Not blnRelated Then
                            blnFindGreater = False
                            If intPartVer > 1 Then
                                For k = intPartVer - 1 To 1 Step -1
                                    PartDocs = PartCommFunc.GetPartDocFile(strNodeName, k)
                                    For Each strSubDoc In PartDocs
                                        If strSubDoc(1) = My.Computer.FileSystem.GetName(strDocfilename) Then
                                            blnFindGreater = True
                                            blnDocChanged = True
                                            strDocId = strSubDoc(0)
                                            intDocVer = CInt(strSubDoc(3)) + 1
                                            strMainSubDoc = strSubDoc
                                            strFileName = ""
                                            ItemNewDoc.Name = strDocId
                                            Exit For
                                        End If
                                    Next
                                    If blnFindGreater Then
                                        Exit For
                                    End If
                                Next
                            Else
                                ' A part at version 1 has no earlier revision to search, so the
                                ' main document is created new.
                                blnFindGreater = False
                                blnDocExisted = True
                            End If
                        End If
                        '再向上找第二个主图档,因为上面的查找可能是在签出之后，而不是最新的版本
                        If strSecondFileName <> "" Then
                            ' If no revision holds the second file, a new object is created for
                            ' it.
                            If Not blnSecondDocRelated Then
                                blnSecondFindGreater = False
                                If intPartVer > 1 Then
                                    For k = intPartVer - 1 To 1 Step -1
                                        PartDocs = PartCommFunc.GetPartDocFile(strNodeName, k)
                                        For Each strSubDoc In PartDocs
                                            If strSubDoc(1) = My.Computer.FileSystem.GetName(strSecondFileName) Then
                                                blnSecondFindGreater = True
                                                blnSecondDocChanged = True
                                                strSecondDocCode = strSubDoc(0)
                                                strSecondDocVer = CInt(strSubDoc(3)) + 1
                                                strSecondSubDoc = strSubDoc
                                                strSecondDocName = ""
                                                Exit For
                                            End If
                                        Next
                                        If blnSecondFindGreater Then
                                            Exit For
                                        End If
                                    Next
                                    If Not blnSecondFindGreater Then
                                        blnSecondDocExisted = True
                                    End If
                                Else
                                    blnSecondFindGreater = False
                                    blnSecondDocExisted = True
                                End If
                            End If
                        End If
                        '再向上找第三个主图档,因为上面的查找可能是在签出之后，而不是最新的版本
                        If strTranslateFile <> "" Then
                            ' If no revision holds the translated file, a new object is created
                            ' for it.
                            If Not blnThirdDocRelated Then
                                blnThirdFindGreater = False
                                If intPartVer > 1 Then
                                    For k = intPartVer - 1 To 1 Step -1
                                        PartDocs = PartCommFunc.GetPartDocFile(strNodeName, k)
                                        For Each strSubDoc In PartDocs
                                            If strSubDoc(1) = My.Computer.FileSystem.GetName(strTranslateFile) Then
                                                blnThirdFindGreater = True
                                                blnThirdDocChanged = True
                                                strThirdDocCode = strSubDoc(0)
                                                intThirdDocVer = CInt(strSubDoc(3)) + 1
                                                strThirdDocName = ""
                                                Exit For
                                            End If
                                        Next
                                        If blnThirdFindGreater Then
                                            Exit For
                                        End If
                                    Next
                                    If Not blnThirdFindGreater Then
                                        blnThirdDocExisted = True
                                    End If
                                Else
                                    blnThirdFindGreater = False
                                    blnThirdDocExisted = True
                                End If
                            End If
                        End If
                    End If

                    ' CreateNewDoc receives the one-based row number of the document row, and its
                    ' failure aborts.
                    If blnDocExisted Then
                        strDocId = ItemNewDoc.Name
                        If CreateNewDoc(ItemNewDoc.Index + 1) = False Then
                            taskProg.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_FdT") + " [" + strDocId + "] " + ResourceComm.GetResourceInfo("M_fail") + "。", MsgBoxStyle.Information)
                            GoTo errExit
                        End If
                    Else
                        ' Check-out comes first only for a match from an earlier revision; a match
                        ' in the current revision is uploaded directly.
                        If blnDocChanged Then
                            If blnFindGreater Then
                                docMaster.CheckOut(strDocId, strMainSubDoc(4), g_PdmSystem.CurUser, strMainSubDoc(3), g_DocType.GetTypeName(strMainSubDoc(4)), "", "", "")
                            End If

                            If Not DocCommFunc.UpLoadFile(strDocfilename, strDocId, intDocVer, docTypeId) Then
                                taskProg.EndProgress()
                                MsgBox(ResourceComm.GetResourceInfo("M_UpLdT") + " [" + strDocId + "] " + ResourceComm.GetResourceInfo("M_FailCkTOr"), MsgBoxStyle.Information)
                                GoTo errExit
                            End If
                        End If
                    End If
                    ' The document is cached after creation or upload, so later parts that share
                    ' it reuse the id, version and file name.
                    processedDoc.Add(strDocMaster) '记录已处理过的图档
                    processedDocInfo(strDocMaster) = New String() {strDocId, CStr(intDocVer), strFileName}

                    ' The second file is handled only if it exists on disk; a missing file is
                    ' passed over without a message.
                    If strSecondFileName <> "" Then
                        If My.Computer.FileSystem.FileExists(strSecondFileName) Then
                            If blnSecondDocExisted Then
                                ' A new second file gets a fresh code from OrdinalCode and an
                                ' attachment object built with the document row's text. It is
                                ' uploaded under the main document's version and then linked to
                                ' the part.
                                strSecondDocCode = OrdinalCode.GetCode("2")

                                CreateAttachmentObject(docTypeId, strSecondDocCode, ItemNewDoc.Text, strSecondFileName)
                                If Not DocCommFunc.UpLoadFile(strSecondFileName, strSecondDocCode, intDocVer, docTypeId) Then
                                    taskProg.EndProgress()
                                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + strSecondFileName + "]" + ResourceComm.GetResourceInfo("M_SecondTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo errExit

                                End If
                                DocCommFunc.PartRelatedDoc(strNodeName, intPartVer, strSecondDocCode, intDocVer, docTypeName, g_PdmSystem.CurUser, My.Computer.FileSystem.GetName(strSecondFileName), 1)
                            Else
                                ' An existing second file is uploaded only when it is marked
                                ' changed, but it is linked to the part in either case.
                                If blnSecondDocChanged Then
                                    If blnSecondFindGreater Then
                                        docMaster.CheckOut(strSecondDocCode, strSecondSubDoc(4), g_PdmSystem.CurUser, strSecondSubDoc(3), g_DocType.GetTypeName(strSecondSubDoc(4)), "", "", "")
                                    End If

                                    If Not DocCommFunc.UpLoadFile(strSecondFileName, strSecondDocCode, strSecondDocVer, docTypeId) Then
                                        taskProg.EndProgress()
                                        MsgBox(ResourceComm.GetResourceInfo("M_UpLdT") + " [" + strSecondFileName + "] " + ResourceComm.GetResourceInfo("M_FailCkTOr"), MsgBoxStyle.Information)
                                        GoTo errExit
                                    End If
                                End If
                                DocCommFunc.PartRelatedDoc(strNodeName, intPartVer, strSecondDocCode, strSecondDocVer, docTypeName, g_PdmSystem.CurUser, My.Computer.FileSystem.GetName(strSecondFileName), 1)
                            End If
                        End If
                    End If

                    ' The translated file follows the same create, upload and link rules as the
                    ' second file, using the Third variables.
                    If strTranslateFile <> "" Then
                        If My.Computer.FileSystem.FileExists(strTranslateFile) Then
                            If blnThirdDocExisted Then
                                strThirdDocCode = OrdinalCode.GetCode("2")

                                CreateAttachmentObject(docTypeId, strThirdDocCode, ItemNewDoc.Text, strTranslateFile)
                                If Not DocCommFunc.UpLoadFile(strTranslateFile, strThirdDocCode, intDocVer, docTypeId) Then
                                    taskProg.EndProgress()
                                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + strTranslateFile + "]" + ResourceComm.GetResourceInfo("M_SecondTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo errExit

                                End If
                                DocCommFunc.PartRelatedDoc(strNodeName, intPartVer, strThirdDocCode, intDocVer, docTypeName, g_PdmSystem.CurUser, My.Computer.FileSystem.GetName(strTranslateFile), 1)
                            Else
                                If blnThirdDocChanged Then
                                    If blnThirdFindGreater Then
                                        docMaster.CheckOut(strThirdDocCode, strSubDoc(4), g_PdmSystem.CurUser, strSubDoc(3), g_DocType.GetTypeName(strSubDoc(4)), "", "", "")
                                    End If

                                    If Not DocCommFunc.UpLoadFile(strTranslateFile, strThirdDocCode, intThirdDocVer, docTypeId) Then
                                        taskProg.EndProgress()
                                        MsgBox(ResourceComm.GetResourceInfo("M_UpLdT") + " [" + strTranslateFile + "] " + ResourceComm.GetResourceInfo("M_FailCkTOr"), MsgBoxStyle.Information)
                                        GoTo errExit
                                    End If
                                End If
                                DocCommFunc.PartRelatedDoc(strNodeName, intPartVer, strThirdDocCode, intThirdDocVer, docTypeName, g_PdmSystem.CurUser, My.Computer.FileSystem.GetName(strTranslateFile), 1)
                            End If
                        End If
                    End If
                End If
                ' The main document is linked even when it came from the cache, so every part
                ' sharing a document gets its own link. On failure, Err.Description is appended to
                ' the message.
                If Not DocCommFunc.PartRelatedDoc(strNodeName, intPartVer, strDocId, intDocVer, docTypeName, g_PdmSystem.CurUser, strFileName, 1) Then
                    taskProg.EndProgress()
                    MsgBox(ResourceComm.GetResourceInfo("M_FdT") + " [" + strDocId + "] " + ResourceComm.GetResourceInfoReplace("M_AndL") + " [ " & strNodeName + "] " + ResourceComm.GetResourceInfo("M_OfRelfail") + Err.Description, MsgBoxStyle.Information)
                    GoTo errExit
                End If

                '更新相关零件的图档状态
                PartCommFunc.UpdatePartWithDocStatus(strNodeName, intPartVer, "1")
            End If
' Rows that are skipped jump here to continue with the next part.
nextPart:
        Next

        '建立零件的层次关系
        For i = 1 To partArrayNum - 1
            ' Each partArray row holds the child code at 0, the parent code at 1 and the quantity
            ' at 2, starting from row 1. Rows with the same parent are expected to be adjacent, so
            ' the inner Do can consume them as one group.
            blnPartEdited = False
            blnPartChanged = False
            strPartCode = partArray(i, 0)
            If strPartCode = "" Then
                GoTo nextsub
            End If
            ' The child's code is turned into its part id through the matching LvPart row.
            strNodeName = LvPart.FindItemWithText(strPartCode, False, 0, False).Name

            strSecondPartCode = partArray(i, 1)                   '父零件的代号
            ' A parent code of "0" marks a top-level part, which has nothing to attach to.
            If strSecondPartCode = "0" Then
                GoTo nextsub
            End If

            intSubCnt = partArray(i, 2)                     '子零件的数量
            strSecondNodeName = LvPart.FindItemWithText(strSecondPartCode, False, 0, False).Name
            ' GetPartVer refreshes blnPartMaster for the parent, so the edit check below runs only
            ' for a parent that already exists.
            strSecondPartVer = PartCommFunc.GetPartVer(strSecondNodeName, blnPartMaster, "")

            If blnPartMaster Then
                If BrlCommFunc.CheckObjEdit(strSecondNodeName, strSecondPartVer, "part", strEditStatus, True) = True Then
                    blnPartEdited = True
                End If
            End If
            ' For an editable parent, its existing children in the current view are deleted once
            ' per group and a PDMPart for it is loaded. The children added in the loop therefore
            ' replace the old structure rather than extend it.
            If blnPartEdited Then
                DeleteSubPart(strSecondNodeName, strSecondPartVer, g_View.CurViewValue, True)
                myPartMaster = New PDMPart
                myPartMaster.PartID = strSecondNodeName
                myPartMaster.Ver = strSecondPartVer
                myPartMaster.PartProperty = g_GetPartProp
                myPartMaster.IsCfg = False
                myPartMaster.CfgDate = False

                myPartMaster.GetProperty(Nothing)

            End If
            ' Outside SOLIDWORKS, document structure follows part structure: a part's Tag leads to
            ' its document row, and that row's Name gives the document id. For an edited parent
            ' document, attachment mode tests with DocIsEditForAttachment and other modes with
            ' CheckObjEdit. A positive result clears the parent document's assembly once for the
            ' group.
            If IntegrationCommFunc.SoftUseStyle.Soft <> "SOLIDWORKS" Then
                ItemPart = LvPart.FindItemWithText(strPartCode, False, 0, False)
                strDocMaster = ItemPart.Tag
                strDocId = lvDoc.FindItemWithText(strDocMaster, False, 0, False).Name
                intDocVer = DocCommFunc.GetDocNewVer(strDocId, blnDocEdited)

                ItemPart = LvPart.FindItemWithText(strSecondPartCode, False, 0, False)
                strSecondDocMaster = ItemPart.Tag
                strSecondDocId = lvDoc.FindItemWithText(strSecondDocMaster, False, 0, False).Name
                strSecondVer = DocCommFunc.GetDocNewVer(strSecondDocId, blnSecondDocEdited)
                If blnSecondDocEdited Then
                    If isPartAttachment Then
                        blnPartChanged = DocCommFunc.DocIsEditForAttachment(strSecondDocId, docTypeName)
                    Else
                        blnPartChanged = BrlCommFunc.CheckObjEdit(strSecondDocId, strSecondVer, "doc", strEditStatus, False)
                    End If
                End If

                If blnPartChanged Then
                    DocCommFunc.ClearDocAssembly(strSecondDocId, strSecondVer, docTypeId)
                End If
            End If
            ' Each pass adds the current child, then advances i while the next row has the same
            ' parent. For example, rows (A,P,2), (B,P,1) and (C,Q,1) handle A and B in one pass,
            ' after which the outer Next moves on to C.
            Do
                If blnPartEdited Then
                    '将部件的下一层装配信息更新
                    myPartMaster.AddSubWithViewType(strNodeName, 0, intSubCnt, Nothing, Nothing, 0, True)
                End If
                ' Document assembly links are saved only when both documents are edited and the
                ' parent was found changed.
                If Not (IntegrationCommFunc.SoftUseStyle.Soft = "SOLIDWORKS") And blnSecondDocEdited And blnDocEdited Then
                    If blnPartChanged Then
                        If Not DocCommFunc.SaveDocAssembly(strSecondDocId, strSecondVer, strDocId, intDocVer, docTypeId) Then
                            taskProg.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_FdFJ") + " [ " + strSecondNodeName + " ] " + ResourceComm.GetResourceInfo("M_AndSJ") + " [" + strNodeName + "]" + ResourceComm.GetResourceInfo("M_TRFail"), MsgBoxStyle.OkOnly)
                            GoTo errExit
                        End If
                    End If

                End If


                If i >= partArrayNum - 1 Then
                    Exit Do
                End If
                If partArray(i + 1, 1) <> strSecondPartCode Then
                    Exit Do
                End If

                ' Advancing i inside the For loop makes the outer Next skip the rows already
                ' handled in this group.
                i = i + 1
                strPartCode = partArray(i, 0)
                ' A child code with no LvPart row aborts the check-in.
                If LvPart.FindItemWithText(strPartCode, False, 0, False) Is Nothing Then
                    taskProg.EndProgress()
                    MsgBox("零件代号【" & strPartCode & "】的属性信息不全，请检查图纸。", MsgBoxStyle.Information)
                    GoTo errExit
                End If

                strNodeName = LvPart.FindItemWithText(strPartCode, False, 0, False).Name
                intSubCnt = partArray(i, 2)
                If IntegrationCommFunc.SoftUseStyle.Soft <> "SOLIDWORKS" Then
                    ItemPart = LvPart.FindItemWithText(strPartCode, False, 0, False)
                    strDocMaster = ItemPart.Tag
                    strDocId = lvDoc.FindItemWithText(strDocMaster, False, 0, False).Name
                    ' Resetting the flag keeps a child with no document id from inheriting the
                    ' previous child's edit state.
                    blnDocEdited = False
                    If strDocId <> "" Then
                        intDocVer = DocCommFunc.GetDocNewVer(strDocId, blnDocEdited)
                    End If
                End If
            Loop
nextsub:
        Next
        ' For INVENTOR, strDocBom holds entries separated by "<&&>", each shaped "document
        ' code@->view type"; for example, "D1@->V1<&&>D2@->V2" gives two entries. A False result
        ' from DealWhitDocFile aborts. A document it reports as not edited is filed in the
        ' selected folder, except in attachment mode.
        If IntegrationCommFunc.SoftUseStyle.Soft = "INVENTOR" And strDocBom <> "" Then
            Dim strDocBomArrayFir() As String
            strDocBomArrayFir = Split(strDocBom, "<&&>")
            For i = 0 To UBound(strDocBomArrayFir)
                strDocMaster = Split(strDocBomArrayFir(i), "@->")(0)
                strViewType = Split(strDocBomArrayFir(i), "@->")(1)
                strDocId = lvDoc.FindItemWithText(strDocMaster, False, 0, False).Name
                If IntegrationCommFunc.DealWhitDocFile(strDocId, strViewType, blnDocEdited) Then
                    If Not blnDocEdited Then
                        '将图档加入到入库的文件夹中
                        If (Not isPartAttachment) And Me.FolderTree1.Text <> "" Then
                            m_pdmFolder.InsertObj(strDocId, 1, docTypeId, docTypeName, Me.FolderTree1.Tag, "", 0)
                        End If
                    End If
                Else
                    taskProg.EndProgress()
                    GoTo errExit
                End If
            Next
        End If

        ' For SOLIDWORKS, ProcessDocBom is called only when strDocBom is set and cfgCols is
        ' Nothing. The structure is then read from cfgCols(1).
        If IntegrationCommFunc.SoftUseStyle.Soft = "SOLIDWORKS" Then
            If strDocBom <> "" And cfgCols Is Nothing Then
                ProcessDocBom()
            End If
            If Not cfgCols Is Nothing Then
                Dim strDocBomArrayCfg(,) As String
                strDocBomArrayCfg = cfgCols(1)
                ' cfgCols(1) is a two-row array: row 0 holds child document codes and row 1 holds
                ' parent codes, one entry per column. Entries with the same parent are expected to
                ' be adjacent.
                For i = 0 To UBound(strDocBomArrayCfg, 2)
                    strDocMaster = strDocBomArrayCfg(0, i)
                    ' A child or parent code with no lvDoc row aborts the check-in.
                    If lvDoc.FindItemWithText(strDocMaster, False, 0, False) Is Nothing Then
                        taskProg.EndProgress()
                        MsgBox("图档代号【" & strDocMaster & "】的属性信息不全，请检查图纸。", MsgBoxStyle.Information)

                        GoTo errExit
                    End If

                    strDocId = lvDoc.FindItemWithText(strDocMaster, False, 0, False).Name
                    intDocVer = DocCommFunc.GetDocNewVer(strDocId, blnDocEdited)

                    strSecondDocMaster = strDocBomArrayCfg(1, i)
                    ' A parent code of "0" marks a top-level document with no assembly to write.
                    If strSecondDocMaster = "0" Then
                        GoTo nextDocBom
                    End If
                    If lvDoc.FindItemWithText(strSecondDocMaster, False, 0, False) Is Nothing Then
                        taskProg.EndProgress()
                        MsgBox("图档代号【" & strSecondDocMaster & "】的属性信息不全，请检查图纸。", MsgBoxStyle.Information)
                        GoTo errExit
                    End If
                    strSecondDocId = lvDoc.FindItemWithText(strSecondDocMaster, False, 0, False).Name
                    ' The same flag is reused, so from here on blnDocEdited reflects the parent
                    ' document. An edited parent that fails the change test skips this entry.
                    strSecondVer = DocCommFunc.GetDocNewVer(strSecondDocId, blnDocEdited)

                    If blnDocEdited Then
                        If isPartAttachment Then
                            blnPartChanged = DocCommFunc.DocIsEditForAttachment(strSecondDocId, docTypeName)
                        Else
                            blnPartChanged = BrlCommFunc.CheckObjEdit(strSecondDocId, strSecondVer, "", strEditStatus, False)
                        End If

                        If Not blnPartChanged Then
                            GoTo nextDocBom
                        End If
                    End If

                    ' The parent's assembly is cleared, then each adjacent child is saved; this
                    ' also happens when the parent is not edited.
                    DocCommFunc.ClearDocAssembly(strSecondDocId, strSecondVer, docTypeId)
                    Do
                        If Not DocCommFunc.SaveDocAssembly(strSecondDocId, strSecondVer, strDocId, intDocVer, docTypeId) Then
                            taskProg.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_FdFJT") + " [" + strSecondDocId + " ] " + ResourceComm.GetResourceInfo("M_AndSJT") + " [ " + strDocId + " ] " + ResourceComm.GetResourceInfo("M_TRFail"), MsgBoxStyle.OkOnly)
                            GoTo errExit
                        End If
                        ' The loop stops at the last column or when the next entry has a different
                        ' parent; otherwise i advances and the next child is saved into the same
                        ' parent.
                        If (i >= UBound(strDocBomArrayCfg, 2)) Then
                            Exit Do
                        End If
                        If strDocBomArrayCfg(1, i + 1) <> strSecondDocMaster Then
                            Exit Do
                        End If
                        i = i + 1

                        strDocMaster = strDocBomArrayCfg(0, i)
                        strDocId = lvDoc.FindItemWithText(strDocMaster, False, 0, False).Name
                        intDocVer = DocCommFunc.GetDocNewVer(strDocId, blnDocEdited)
                    Loop
nextDocBom:
                Next
            End If
        End If

        ' Success path: progress is ended before the commit, and the form closes with
        ' CheckInSuccess True.
        taskProg.EndProgress()
        AccessDatabase.CommitGlobalTransaction()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFnsh"), MsgBoxStyle.Information)
        CheckInSuccess = True
        Me.Close()
        Exit Sub
' Runtime errors arrive here. The handler shows Err.Description, rolls back, then falls through
' into errExit.
errpro:
        taskProg.EndProgress()
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFailRsn") & Err.Description, MsgBoxStyle.Information)
        AccessDatabase.RollbackGlobalTransaction()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        CheckInSuccess = False
' Explicit failures jump here after showing their own message and ending progress. The handler
' rolls back, restores the cursor and leaves CheckInSuccess False.
errExit:
        AccessDatabase.RollbackGlobalTransaction()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        CheckInSuccess = False
    End Sub
End Class

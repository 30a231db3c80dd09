' Submits the documents listed in lvDoc, with their drawings, view files and assembly links,
' inside one global transaction that is committed at the end or rolled back as soon as a checked
' step fails or a runtime error is raised. For UNIGRAPHICS with a jt view, or PROENGINEER with a
' zip view, TranslateJT or TranslateZIP runs first, and any message it returns stops the
' submission before anything is written. SWcheckInForDoc then walks the list rows, skipping blank
' ids and ids already recorded in processedDoc through hasProcessed, and creates or modifies each
' document record and passes its files to UpLoadFile. It then rebuilds assembly links from
' partArray, from the INVENTOR strDocBom string or from the SOLIDWORKS cfgCols table, depending on
' SoftUseStyle.Soft. On success CheckInSuccess is set and the form closes; on failure it is
' cleared and the form stays open.
Imports System.Data.OleDb

Imports Evvovo.Windows
Imports Evvovo.Windows.Controls
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.View
Imports Evvovo.FenmeNo.Common.Collect
Imports Evvovo.FenmeNo.Common.Convert
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.WorkSpace
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.View
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.Integration
Imports INFOLib

Partial Public Class FrmPutIn
    Inherits CustomForm

    '存放单据信息
    '存放相关的BOM结构


    '所有列
    '临时列

    '已经处理过的单据列表
    '文件类型
    '所在文件夹
    '列表单据类型

    '保存提交消息
    Private Sub SWcheckInForDoc()
        Dim isNew As Boolean, isNewPart As Boolean
        Dim isEdit As Boolean, editStatus As String
        Dim docVer As Integer
        Dim bFound As Boolean
        Dim pictureVer As String
        Dim lvItemDoc As New ListViewItem   '单据及图纸
        Dim lvItemAdd As New ListViewItem   'BOM缺少的文件
        Dim itemid As New Collection
        Dim itemorder As New Collection
        Dim colspd As New ColProperties
        Dim i As Integer
        Dim iCount As Integer = 0
        Dim utTask As Evvovo.FenmeNo.UIL.Common.TaskProgress
        Dim pictureName As String
        Dim strFilePath As String = ""
        Dim strFileName As String = ""
        Dim zipFileName_DRW As String
        Dim strFilePath_DRW As String = ""
        Dim strFileName_DRW As String = ""
        Dim zipFileName_All() As String
        Dim strCfgArray(,) As String
        Dim intSldSub As Integer
        Dim tempstr As String
        Dim itemNameDoc As String
        Dim strDrwZipMsg As String
        Dim strTranslateMsg As String

        ' Counts rows whose first column, the document id, is blank; bFound records that at least
        ' one such row exists.
        For i = 0 To lvDoc.Items.Count - 1
            If Trim(lvDoc.Items(i).Text) = "" Then
                bFound = True
                iCount = iCount + 1
            End If
        Next

        ' If every row is blank there is nothing to submit, so the sub stops; otherwise the user
        ' is asked whether to submit only the filled rows, and No cancels. For example, 3 rows
        ' with 1 blank give iCount 1, so the question is asked.
        If bFound Then
            If iCount = lvDoc.Items.Count Then
                MsgBox(ResourceComm.GetResourceInfo("M_PEditTidThenSubm"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox(ResourceComm.GetResourceInfo("M_TNullSubmitOr"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The type chosen on the form is resolved to its id once here; docTypeId and docTypeName
        ' are reused by every folder insert, upload and assembly call below.
        docTypeName = docTypeSelName
        docTypeId = g_DocType.GetTypeId(docTypeName)

        '开始运行进度条
        utTask = New Evvovo.FenmeNo.UIL.Common.TaskProgress
        utTask.title = ResourceComm.GetResourceInfo("M_SumbingPWait")
        utTask.BeginProgress()

        ' processedDoc starts empty for each submission, so hasProcessed with type 1 only matches
        ' ids added during this run.
        processedDoc = Nothing
        processedDoc = New Collection

        Dim docTid As String
        Dim strPicture As String

        Dim strFolderName As String
        ' Keeps the directory of the current strDocfilename, including the trailing backslash
        ' (D:\work\part.prt gives D:\work\). It is taken before strDocfilename is overwritten for
        ' each row, and later serves as the fallback folder for view files.
        strFolderName = Microsoft.VisualBasic.Left(strDocfilename, InStrRev(strDocfilename, "\"))

        ' Translation happens before On Error and before the transaction starts, so a non-empty
        ' message only closes the progress window and exits.
        If SoftUseStyle.Soft = "UNIGRAPHICS" And LCase(fType.attachView) = "jt" Then
            Me.Cursor = Cursors.WaitCursor
            strTranslateMsg = TranslateJT(strDocfilename)
            Me.Cursor = Cursors.Default
            If strTranslateMsg <> "" Then
                MsgBox(strTranslateMsg, MsgBoxStyle.Information)
                utTask.EndProgress()
                Exit Sub
            End If
        End If

        If SoftUseStyle.Soft = "PROENGINEER" And LCase(fType.attachView) = "zip" Then
            strTranslateMsg = TranslateZIP(strDocfilename)
            If strTranslateMsg <> "" Then
                MsgBox(strTranslateMsg, MsgBoxStyle.Information)
                utTask.EndProgress()
                Exit Sub
            End If
        End If

        ' From here on, any runtime error jumps to ErrorHandler, which rolls back the transaction
        ' started below.
        On Error GoTo ErrorHandler

        Me.Cursor = Cursors.WaitCursor
        ' All writes from here to CommitGlobalTransaction share this transaction; every later exit
        ' either commits or passes through FuncErrorDeal to roll back.
        StartGlobalTransaction()

        For i = 0 To lvDoc.Items.Count - 1 '增加单据提交时的处理。begin....
            lvItemAdd = lvDoc.Items(i)
            docTid = Trim(lvItemAdd.Text)
            ' Blank ids, which the user agreed to leave out above, are skipped here.
            If docTid = "" Then Continue For

            itemNameDoc = Trim(lvItemAdd.SubItems(1).Text)

            ' Type 1 searches processedDoc, so an id that appears in several rows is created or
            ' modified only once per submission.
            If Not (hasProcessed(docTid, 1)) Then

                '判断是否已经有记录，有的话就是取出数据里的单据的版本，没有的话就取默认的：01
                docVer = GetDocNewVer(docTid, isNew)
                '在BOM中可能有重名的单据，如果出现重名的单据，下面的文件名则重复，所以用的参数不是dociD，

                strDocfilename = lvItemAdd.SubItems(lvDoc.Columns.Count - 2).Text '对应到附属文件路径,改动
                ' The last two columns hold the attached file path and the drawing path, found at
                ' column count minus 2 and minus 1, so any new lvDoc columns must keep these two
                ' at the end.
                pictureName = Trim(lvItemAdd.SubItems(lvDoc.Columns.Count - 1).Text) '附属图纸的路径 

                ' strPicture is the view file expected beside the document. Outside PROENGINEER,
                ' everything after the last dot is replaced by fType.attachView, so part.prt with
                ' jt gives part.jt.
                strPicture = ""
                If fType.attachView <> "" Then
                    If SoftUseStyle.Soft <> "PROENGINEER" Then
                        strPicture = Microsoft.VisualBasic.Left(strDocfilename, InStrRev(strDocfilename, ".")) + fType.attachView
                    Else
                        ' For PROENGINEER, a path is built only when the name holds a second dot
                        ' before the final one. The view then goes under the path part returned by
                        ' GetFilePathAndFileName with _DRW\ appended; with a single dot,
                        ' strPicture stays empty.
                        If InStrRev(strDocfilename, ".") > 0 Then
                            tempstr = Microsoft.VisualBasic.Left(strDocfilename, InStrRev(strDocfilename, ".") - 1)
                            If InStrRev(tempstr, ".") > 0 Then
                                GetFilePathAndFileName(strDocfilename, strFilePath, strFileName)
                                strPicture = strFilePath + "_DRW\" + strFileName + "." + fType.attachView
                            End If
                        End If

                    End If

                End If

                ' The flag set by GetDocNewVer chooses the branch: False leads to CreateNewDoc,
                ' True to the CheckObjEdit and ModifyDoc path.
                If Not (isNew) Then
                    '登陆数据库，提交填成功
                    If Not (CreateNewDoc(lvItemAdd.Index + 1)) Then
                        ' CreateNewDoc gets the 1-based row number; a False result shows the id
                        ' and rolls back the whole submission.
                        utTask.EndProgress()
                        MsgBox(ResourceComm.GetResourceInfo("M_FdT") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_fail") + "。", MsgBoxStyle.Information)
                        GoTo FuncErrorDeal
                    End If


                    '添加到文件夹中
                    If FolderTree1.Text <> "" Then
                        ' Runs only when a folder is chosen; FolderTree1.Tag must convert with
                        ' CInt, otherwise the error goes to ErrorHandler.
                        Call m_pdmFolder.InsertObj(docTid, 1, docTypeId, docTypeName, CInt(FolderTree1.Tag), "", 0)
                    End If

                    '以上是添加完毕

                    '先上传图纸 begin
                    If pictureName <> "" Then
                        ' The drawing goes to UpLoadFile under the id with _drw appended, using
                        ' the same docVer as the document.
                        If Not (UpLoadFile(pictureName, docTid & "_drw", docVer, docTypeId)) Then
                            utTask.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "]" + ResourceComm.GetResourceInfo("M_SecondTUpLdFail"), MsgBoxStyle.Information)
                            GoTo FuncErrorDeal
                        Else
                            If SoftUseStyle.Soft = "PROENGINEER" Then
                                ' For PROENGINEER, the drawing is also translated with
                                ' TranslateDRWZIP, and a non-empty message counts as failure. The
                                ' zip is then expected under the drawing's path part plus _DRW\,
                                ' named after the drawing plus _DRW.zip. It is uploaded as
                                ' id_drw_zip only when that file exists, so a missing zip is not
                                ' an error.
                                strDrwZipMsg = TranslateDRWZIP(pictureName)
                                If strDrwZipMsg <> "" Then
                                    utTask.EndProgress()
                                    MsgBox(strDrwZipMsg, MsgBoxStyle.Information)
                                    GoTo FuncErrorDeal
                                Else
                                    GetFilePathAndFileName(pictureName, strFilePath_DRW, strFileName_DRW)
                                    zipFileName_DRW = strFilePath_DRW & "_DRW\" & strFileName_DRW + "_DRW.zip"

                                    If zipFileName_DRW <> "" Then
                                        If My.Computer.FileSystem.FileExists(zipFileName_DRW) Then
                                            If Not (UpLoadFile(zipFileName_DRW, docTid & "_drw_zip", docVer, docTypeId)) Then
                                                utTask.EndProgress()
                                                MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "]" + ResourceComm.GetResourceInfo("M_SecondTZipUpLdFail"), MsgBoxStyle.Information)
                                                GoTo FuncErrorDeal
                                            End If
                                        End If

                                    End If
                                End If
                            End If

                        End If
                    End If

                    ' The view file is first looked for at the derived path; if it is absent, only
                    ' its file name is tried in strFolderName. A file found in either place is
                    ' uploaded as the id plus __ plus the view extension, and finding neither is
                    ' not an error.
                    If My.Computer.FileSystem.FileExists(strPicture) Then
                        If Not (UpLoadFile(strPicture, docTid + "__" + fType.attachView, docVer, docTypeId)) Then
                            utTask.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                            GoTo FuncErrorDeal
                        End If

                    Else
                        If strPicture <> "" Then
                            ' Keeps the text after the last backslash, so D:\work_DRW\part.jt
                            ' becomes part.jt, and puts strFolderName in front of it.
                            strPicture = strFolderName + Microsoft.VisualBasic.Right(strPicture, Microsoft.VisualBasic.Len(strPicture) - InStrRev(strPicture, "\"))
                            If My.Computer.FileSystem.FileExists(strPicture) Then
                                If Not (UpLoadFile(strPicture, docTid + "__" + fType.attachView, docVer, docTypeId)) Then
                                    utTask.EndProgress()
                                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo FuncErrorDeal
                                End If


                            End If
                        End If

                    End If

                Else  '修改

                    ' Changes happen only if CheckObjEdit returns True for this id and version;
                    ' when it returns False, nothing is written for the row, but it is still
                    ' marked as processed below.
                    If CheckObjEdit(docTid, docVer, "", editStatus, False) Then
                        If Not (ModifyDoc(docTid, docVer, lvItemAdd.Index + 1)) Then
                            utTask.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("C_ReNT") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_FailCkAttriOr"), MsgBoxStyle.Information)
                            GoTo FuncErrorDeal
                        End If

                        ' The modify branch uploads the document file itself under the bare id,
                        ' then the drawing and the PROENGINEER zip just as the create branch does,
                        ' all with the same docVer.
                        If Not (UpLoadFile(strDocfilename, docTid, docVer, docTypeId)) Then
                            utTask.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_UpLdT") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_FailCkTOr"), MsgBoxStyle.Information)
                            GoTo FuncErrorDeal
                        Else
                            If pictureName <> "" Then
                                If Not (UpLoadFile(pictureName, docTid & "_drw", docVer, docTypeId)) Then
                                    utTask.EndProgress()
                                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_SecondTUpLdFail"), MsgBoxStyle.Information)
                                    GoTo FuncErrorDeal
                                Else
                                    If SoftUseStyle.Soft = "PROENGINEER" Then
                                        strDrwZipMsg = TranslateDRWZIP(pictureName)
                                        If strDrwZipMsg <> "" Then
                                            utTask.EndProgress()
                                            MsgBox(strDrwZipMsg, MsgBoxStyle.Information)
                                            GoTo FuncErrorDeal
                                        Else
                                            GetFilePathAndFileName(pictureName, strFilePath_DRW, strFileName_DRW)
                                            zipFileName_DRW = strFilePath_DRW & "_DRW\" & strFileName_DRW + "_DRW.zip"

                                            If zipFileName_DRW <> "" Then
                                                If My.Computer.FileSystem.FileExists(zipFileName_DRW) Then
                                                    If Not (UpLoadFile(zipFileName_DRW, docTid & "_drw_zip", docVer, docTypeId)) Then
                                                        utTask.EndProgress()
                                                        MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "]" + ResourceComm.GetResourceInfo("M_SecondTZipUpLdFail"), MsgBoxStyle.Information)
                                                        GoTo FuncErrorDeal
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        End If

                        ' Same two-place lookup for the view file as in the create branch.
                        If My.Computer.FileSystem.FileExists(strPicture) Then
                            If Not (UpLoadFile(strPicture, docTid + "__" + fType.attachView, docVer, docTypeId)) Then
                                utTask.EndProgress()
                                MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "[ " + ResourceComm.GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                GoTo FuncErrorDeal
                            End If


                        Else
                            If strPicture <> "" Then
                                '处理子目录中的图纸
                                strPicture = strFolderName + Microsoft.VisualBasic.Right(strPicture, Microsoft.VisualBasic.Len(strPicture) - InStrRev(strPicture, "\"))
                                If My.Computer.FileSystem.FileExists(strPicture) Then
                                    If Not (UpLoadFile(strPicture, docTid + "__" + fType.attachView, docVer, docTypeId)) Then
                                        utTask.EndProgress()
                                        MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + " [" + docTid + "] " + ResourceComm.GetResourceInfo("M_BeTUpLdFail"), MsgBoxStyle.Information)
                                        GoTo FuncErrorDeal
                                    End If

                                End If
                            End If

                        End If
                        '更改完毕
                    End If

                End If

                ' Recorded after both branches, including when CheckObjEdit refused the row, so
                ' later duplicate rows are skipped.
                processedDoc.Add(docTid)

            End If
        Next

        '单据中处理完毕

        'BOM结构中的处理
        For i = 1 To partArrayNum - 1
            ' partArray is read from row 1 to partArrayNum - 1. Column 0 holds a document id and
            ' column 1 the item it is grouped under; an empty id or a 0 in column 1 skips the row.
            isEdit = False
            docTid = partArray(i, 0)
            If docTid = "" Then Continue For
            itemNameDoc = partArray(i, 1)
            If itemNameDoc = "0" Then Continue For
            ' Outside SOLIDWORKS, versions are read for both ids. CheckObjEdit is asked only when
            ' the column 1 item has its flag set, and a True answer first clears that item's
            ' existing links with ClearDocAssembly.
            If SoftUseStyle.Soft <> "SOLIDWORKS" Then
                docVer = GetDocNewVer(docTid, isNew)
                pictureVer = CStr(GetDocNewVer(itemNameDoc, isNewPart))
                If isNewPart Then
                    If CheckObjEdit(itemNameDoc, pictureVer, "doc", editStatus, False) Then
                        isEdit = True
                    End If
                End If

                If isEdit Then   '装配关系已经存在的话，先删除已有
                    ClearDocAssembly(itemNameDoc, pictureVer, docTypeId)
                End If
            End If


            ' Handles a run of consecutive rows that share one column 1 value. Each pass saves one
            ' link when not in SOLIDWORKS and both flags and isEdit are set, then advances i while
            ' the next row has the same value. For example, rows 3 to 5 sharing item A, with B on
            ' row 6, are handled here, and Next resumes at row 6.
            While True
                If SoftUseStyle.Soft <> "SOLIDWORKS" And isNewPart And isNew Then
                    If isEdit Then

                        If Not (SaveDocAssembly(itemNameDoc, pictureVer, docTid, docVer, docTypeId)) Then
                            utTask.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_FdFT") + " [ " + itemNameDoc + " ] " + ResourceComm.GetResourceInfo("M_AndST") + " [" + docTid + "]" + ResourceComm.GetResourceInfo("M_TRFail"), MsgBoxStyle.OkOnly)
                            GoTo FuncErrorDeal
                        End If

                    End If
                End If

                If i >= partArrayNum - 1 Then Exit While
                If partArray(i + 1, 1) <> itemNameDoc Then Exit While

                i = i + 1
                docTid = partArray(i, 0)
                ' isNew is reset before each lookup, so a following row with an empty id leaves it
                ' False and no link is saved for that row.
                If SoftUseStyle.Soft <> "SOLIDWORKS" Then
                    '判断是否已经有记录，有的话就是取出数据里的单据的版本，没有的话就取默认的：01
                    isNew = False
                    If docTid <> "" Then
                        docVer = GetDocNewVer(docTid, isNew)
                    End If
                End If
            End While

        Next

        ' For INVENTOR, strDocBom holds entries separated by <&&>, each written as id@->file name;
        ' an entry without @-> fails at index 1 and goes to ErrorHandler.
        If SoftUseStyle.Soft = "INVENTOR" And Not (strDocBom = "") Then
            zipFileName_All = Split(strDocBom, "<&&>")
            For intSldSub = 0 To UBound(zipFileName_All)
                docTid = Split(zipFileName_All(intSldSub), "@->")(0)
                strFileName = Split(zipFileName_All(intSldSub), "@->")(1)

                ' A False flag from DealWhitDocFile also puts the object into the chosen folder; a
                ' False return rolls back the submission.
                If DealWhitDocFile(docTid, strFileName, isNew) Then
                    If Not (isNew) Then
                        '添加到文件夹中
                        If FolderTree1.Text <> "" Then
                            Call m_pdmFolder.InsertObj(docTid, 1, docTypeId, docTypeName, CInt(FolderTree1.Tag), "", 0)
                        End If
                    End If
                Else
                    utTask.EndProgress()
                    GoTo FuncErrorDeal
                End If
            Next
        End If

        '处理Solidworks的装配关系

        If SoftUseStyle.Soft = "SOLIDWORKS" Then
            ' Without configuration data, the assembly string goes to ProcessDocBom. With cfgCols,
            ' only its first item is used: a 2-D array whose row 0 holds document ids and row 1
            ' item names, walked along the second dimension.
            If Not (strDocBom = "") And cfgCols Is Nothing Then
                '处理装配中的零件
                ProcessDocBom()
            End If
            If Not (cfgCols Is Nothing) Then
                '按照配置来处理
                strCfgArray = cfgCols.Item(1)
                For intSldSub = 0 To UBound(strCfgArray, 2)
                    docTid = strCfgArray(0, intSldSub)
                    docVer = GetDocNewVer(docTid, isNew)
                    strFileName = strCfgArray(1, intSldSub)
                    If strFileName = "0" Then Continue For
                    pictureVer = CStr(GetDocNewVer(strFileName, isNew))
                    ' When the item's flag is set, CheckObjEdit must accept it or the column is
                    ' skipped; otherwise the item's links are cleared and rebuilt.
                    If isNew Then
                        If Not (CheckObjEdit(strFileName, pictureVer, "", editStatus, False)) Then
                            Continue For
                        End If
                    End If

                    ClearDocAssembly(strFileName, pictureVer, docTypeId)

                    ' Saves one link per column and advances intSldSub across consecutive columns
                    ' with the same item name, as the partArray loop does; any failed save rolls
                    ' everything back.
                    While True
                        If Not (SaveDocAssembly(strFileName, pictureVer, docTid, docVer, docTypeId)) Then
                            utTask.EndProgress()
                            MsgBox(ResourceComm.GetResourceInfo("M_FdFJT") + " [" + strFileName + " ] " + ResourceComm.GetResourceInfo("M_AndSJT") + " [ " + docTid + " ] " + ResourceComm.GetResourceInfo("M_TRFail"), MsgBoxStyle.OkOnly)
                            GoTo FuncErrorDeal
                        End If

                        If intSldSub >= UBound(strCfgArray, 2) Then Exit While
                        If strCfgArray(1, intSldSub + 1) <> strFileName Then Exit While
                        intSldSub = intSldSub + 1
                        docTid = strCfgArray(0, intSldSub)
                        docVer = GetDocNewVer(docTid, isNew)
                    End While

                Next
            End If

        End If

        utTask.EndProgress()

        ' The commit comes before the success message, so CheckInSuccess becomes True only after
        ' the transaction has been committed.
        CommitGlobalTransaction()
        Me.Cursor = Cursors.Arrow
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFnsh"), MsgBoxStyle.Information)
        CheckInSuccess = True
        Me.Close()

        ' Keeps the success path from running into the handlers below.
        Exit Sub

' Reached through On Error; it shows Err.Description, and execution then continues into
' FuncErrorDeal.
ErrorHandler:
        utTask.EndProgress()
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFailRsn") & Err.Description, MsgBoxStyle.Information)
        RollbackGlobalTransaction()
        Me.Cursor = Cursors.Arrow
        CheckInSuccess = False

' Reached by GoTo after a failed step, whose caller has already closed the progress window, or by
' continuing on from ErrorHandler; the form stays open with CheckInSuccess False.
FuncErrorDeal:
        RollbackGlobalTransaction()
        Me.Cursor = Cursors.Arrow
        CheckInSuccess = False


    End Sub

    ''' <summary>
    ''' Looks up strId by exact string comparison in a 1-based Collection: intType 0 searches
    ''' cfgTemp, any other value searches processedDoc. A processedDoc of Nothing exits early with
    ''' the default False, and an id matching no item also gives False.
    ''' </summary>
    Private Function hasProcessed(ByVal strId As String, ByVal intType As Integer) As Boolean
        Dim i As Integer

        If intType = 0 Then
            For i = 1 To cfgTemp.Count
                If strId = cfgTemp.Item(i) Then
                    Return True
                End If
            Next
        Else
            If processedDoc Is Nothing Then Exit Function
            For i = 1 To processedDoc.Count
                If strId = processedDoc.Item(i) Then
                    Return True
                End If
            Next
        End If

        Return False

    End Function

End Class

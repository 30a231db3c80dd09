' Opens PDM documents, parts and attachments for viewing, editing or comparison, choosing between
' the built-in viewer form and external programs named in the file-type settings. Most paths
' follow one order: resolve a file type (by stored file id or by extension), download the document
' into a fresh temp folder, look up an optional drawing attachment, then show the viewer form or
' run a program through Shell. Before any launch, an empty download result or an empty program
' path shows a message and stops. The only shared state is the single compare form held in a
' shared field.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource

Public Class PDMView

    ''' <summary>
    ''' One compare window is shared by all callers, so later comparisons are loaded into the same
    ''' window instead of opening new ones.
    ''' </summary>
    Public Shared FrmCompare As New FrmViewCompare
    Public Shared Sub ComparedView(ByVal objID As String, _
                                  ByVal objType As String, _
                                  ByVal objVer As Integer, _
                                  ByVal objSource As Integer)

        '!!比对设计文档，不管是零件，装配，设计人员，还是文档，都是设计文档，利用此接口实现
        If FrmCompare.Visible = False Then
            ' A closed form is disposed and cannot be shown again, so a fresh instance replaces it
            ' before use.
            If FrmCompare.IsDisposed = True Then
                FrmCompare = New FrmViewCompare()
            End If
            ' The object to compare is handed over through properties before Show, since the form
            ' is not yet loaded at this point.
            FrmCompare.cmpid = objID
            FrmCompare.cmpType = objType
            FrmCompare.cmpVer = objVer
            FrmCompare.cmpSource = objSource
            FrmCompare.Show()
        Else
            ' The window is already open, so the new object is loaded into it directly rather than
            ' reopening it.
            FrmCompare.LoadObject(objID, objType, objVer, objSource)
        End If
    End Sub
    ''' <summary>
    ''' Routes a local file to a viewer by its type settings: the built-in form when neither an OCX
    ''' nor an external program is set, an external program when only the program is set, otherwise
    ''' the form driven by the OCX setting.
    ''' </summary>
    Public Shared Sub DocView(ByVal localFile As String, _
                              ByVal fType As PDMGlobal.pdmfileType, _
                              Optional ByVal attachFile As String = "", _
                              Optional ByVal deleteSourceFile As Boolean = True, _
                              Optional ByVal callerHandle As Integer = 0)


        ' Browser type 0 sends the file to the form's default viewing mode.
        If fType.viewOcx = "" And fType.viewSoft = "" Then


            Dim FrmDocView As New FrmViewDoc
            FrmDocView.IsKillSource = deleteSourceFile
            FrmDocView.fileName = localFile
            FrmDocView.drwFileName = attachFile
            FrmDocView.browserType = 0
            FrmDocView.Show()
        ElseIf fType.viewOcx = "" Then
            Dim viewDir As String

            ' An external viewer with no configured path cannot run, so the user is told and
            ' nothing opens.
            If fType.viewSoftDir = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_NBwPthPSet"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            '支持多种浏览器

            Dim DocType As String = "First"
            ' With an attachment the user picks which one to view; cancelling ends the call, and
            ' without an attachment the main file is shown.
            If attachFile <> "" Then
                Dim FrmSelect As New FrmSelectViewDoc
                Dim mr As DialogResult
                mr = FrmSelect.ShowDialog()
                If mr = DialogResult.Cancel Then
                    FrmSelect.Dispose()
                    Exit Sub
                End If
                DocType = FrmSelect.selectViewDoc
                FrmSelect.Dispose()
            End If
            If DocType = "First" Then
                ' The program and file paths are wrapped in quotes so a path with spaces stays
                ' one argument.
                viewDir = """" & fType.viewSoftDir & """ """ & localFile & """"
                Shell(viewDir, AppWinStyle.NormalFocus)

            Else
                ' The attachment is opened with the plug-in viewer program rather than the main
                ' viewer.
                viewDir = """" & fType.plugViewSoftDir & """ """ & attachFile & """"
                Shell(viewDir, AppWinStyle.NormalFocus)

            End If
        Else
            Dim FrmDocView As New FrmViewDoc
            FrmDocView.IsKillSource = deleteSourceFile
            FrmDocView.fileName = localFile
            FrmDocView.drwFileName = attachFile
            ' viewOcx must hold integer text here, since CInt converts it to the browser type.
            FrmDocView.browserType = CInt(fType.viewOcx)
            FrmDocView.Show()
        End If

    End Sub
    ''' <summary>
    ''' Views a document in the built-in form; a given file name is used as is, otherwise the
    ''' document is downloaded first and its drawing attachment located.
    ''' </summary>
    Public Shared Sub DocViewWithPDMBrowser(ByVal clsId As String, _
                                           ByVal docId As String, _
                                           ByVal docVer As String, _
                                           Optional ByVal deleteSourceFile As Boolean = True, _
                                           Optional ByVal fileName As String = "", _
                                           Optional ByVal folderPath As String = "")
        Dim ViewerType As Integer


        Dim fType As New PDMGlobal.pdmfileType


        Dim attacheFile As String = ""
        Dim fileid As String
        If fileName <> "" Then


            ' Takes the text after the last dot as the extension, e.g. "C:\a\part.dwg" has length
            ' 13 and its last dot at 10, so the rightmost 3 characters "dwg" remain; a name with
            ' no dot yields the whole name.
            Dim ex As String = Microsoft.VisualBasic.Right(fileName, Microsoft.VisualBasic.Len(fileName) - Microsoft.VisualBasic.InStrRev(fileName, ".", -1))
            fType = Define.g_FileType.GetFileType(ex, "ext")
        Else
            'this mehod require the cls_id filed in O_DOCOBJECTS to query. Nonodoc dont have cls_id field.
            fileid = Define.g_FileType.GetFileTypeId(clsId, docId, docVer)


            fType = Define.g_FileType.GetFileType(fileid, "fileid")


            ' A random suffix gives each call its own temp folder, keeping files from different
            ' views apart.
            Dim tempFolder As String = Define.g_PdmSystem.TempFolder & "\tempfile" & Rnd()
            If Not My.Computer.FileSystem.DirectoryExists(tempFolder) Then
                My.Computer.FileSystem.CreateDirectory(tempFolder)
            End If
            DocCommFunc.DownLoadDoc(docId, "", docVer, clsId, fileName, tempFolder, fType.attachView)

            ' The download is expected to fill fileName; an empty name afterwards is treated as a
            ' failed download.
            If fileName = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_ImgDocDWFail"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                If fType.isAttach Then


                    ' The zipped drawing record is tried first, and the plain one only when no
                    ' zipped one is found.
                    attacheFile = DocCommFunc.GetDrwFile(docId & "_drw_zip", docVer, clsId)
                    If attacheFile = "" Then
                        attacheFile = DocCommFunc.GetDrwFile(docId & "_drw", docVer, clsId)
                    End If
                    If attacheFile <> "" Then
                        ' The attachment name is joined to the downloaded file's folder, e.g.
                        ' "C:\t\tempfile0.7\a.dwg" gives "C:\t\tempfile0.7\" plus the attachment
                        ' name.
                        attacheFile = Microsoft.VisualBasic.Left(fileName, Microsoft.VisualBasic.InStrRev(fileName, "\", -1)) & attacheFile
                    End If
                Else
                    attacheFile = ""
                End If
            End If

        End If


        ' An empty OCX setting falls back to browser type 0.
        If fType.viewOcx = "" Then
            ViewerType = 0
        Else
            ViewerType = CInt(fType.viewOcx)
        End If
        '启动DOC视图
        Dim FrmDocView As New FrmViewDoc
        FrmDocView.IsKillSource = deleteSourceFile
        FrmDocView.fileName = fileName
        FrmDocView.drwFileName = attacheFile
        FrmDocView.browserType = ViewerType
        FrmDocView.Show()
    End Sub
    ''' <summary>
    ''' Downloads a part's document and shows it in the built-in form; the file type is found from
    ''' the extension of the downloaded file, so no file-id lookup is needed.
    ''' </summary>
    Public Shared Sub PartViewWithPDMBrowser(ByVal clsId As String, _
                                           ByVal docId As String, _
                                           ByVal docVer As String)
        Dim ViewerType As Integer
        Dim fType As New PDMGlobal.pdmfileType
        Dim attacheFile As String = ""
        Dim fileid As String
        Dim fileEx As String

        Dim docFilename As String


        attacheFile = ""

        Dim tempFolder As String = Define.g_PdmSystem.TempFolder & "\tempfile" & Rnd()
        If Not My.Computer.FileSystem.DirectoryExists(tempFolder) Then
            My.Computer.FileSystem.CreateDirectory(tempFolder)
        End If


        DocCommFunc.DownLoadDoc(docId, "", docVer, clsId, docFilename, tempFolder, fType.attachView)

        If docFilename = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocDWFail"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        fileEx = Microsoft.VisualBasic.Right(docFilename, Microsoft.VisualBasic.Len(docFilename) - Microsoft.VisualBasic.InStrRev(docFilename, ".", -1))
        fType = Define.g_FileType.GetFileType(fileEx, "ext")


        If fType.viewOcx = "" Then
            ViewerType = 0
        Else
            ViewerType = CInt(fType.viewOcx)
        End If


        attacheFile = ""
        Dim FrmDocView As New FrmViewDoc
        ' The downloaded temp copy is always marked for deletion and no attachment is passed,
        ' whatever the file type.
        FrmDocView.IsKillSource = True
        FrmDocView.fileName = docFilename
        FrmDocView.drwFileName = attacheFile
        FrmDocView.browserType = ViewerType
        FrmDocView.Show()
    End Sub
    ''' <summary>
    ''' Opens the built-in form over a whole collection of files; the single-file fields are left
    ''' empty so the form works from the collection.
    ''' </summary>
    Public Shared Sub ViewPartWithDoc(ByVal viewFiles As Collection)
        Dim ViewerType As Integer
        Dim attacheFile As String = ""

        Dim docFilename As String


        attacheFile = ""

        ViewerType = 0
        Dim FrmDocView As New FrmViewDoc
        FrmDocView.IsKillSource = True
        FrmDocView.fileName = ""
        FrmDocView.drwFileName = ""
        FrmDocView.browserType = ViewerType

        FrmDocView.ViewFilesCol = viewFiles
        FrmDocView.Show()
    End Sub
    ''' <summary>
    ''' Resolves the file type from the stored file id, then hands off to the overload below.
    ''' </summary>
    Public Shared Sub DocViewWithPlug(ByVal classId As String, _
                                      ByVal docId As String, _
                                      ByVal docVer As String)
        Dim fType As PDMGlobal.pdmfileType
        Dim fileid As String
        fileid = Define.g_FileType.GetFileTypeId(classId, docId, docVer)
        fType = Define.g_FileType.GetFileType(fileid, "fileid")
        DocViewWithPlug(classId, docId, docVer, fType)
    End Sub
    ''' <summary>
    ''' Opens a document in an external program, or its drawing attachment in the plug-in viewer
    ''' when the user picks that.
    ''' </summary>
    Public Shared Sub DocViewWithPlug(ByVal classId As String, _
                                      ByVal docId As String, _
                                        ByVal docVer As String, _
                                                      ByVal fType As PDMGlobal.pdmfileType)
        Dim viewDir As String
        Dim viewDoc As String

        Dim docFilename As String
        Dim attacheFile As String = ""

        Dim DocType As String = "First"
        attacheFile = ""
        Dim dltBrws As Boolean = False


        If fType.isAttach Then
            attacheFile = DocCommFunc.GetDrwFile(docId & "_drw_zip", docVer, classId)
            If attacheFile = "" Then
                attacheFile = DocCommFunc.GetDrwFile(docId & "_drw", docVer, classId)
            End If
        End If
        ' The choice dialog appears only when an attachment exists; cancelling ends the call
        ' before anything is downloaded.
        If attacheFile <> "" Then
            Dim FrmSelect As New FrmSelectViewDoc
            Dim mr As DialogResult
            mr = FrmSelect.ShowDialog()
            If mr = DialogResult.Cancel Then
                FrmSelect.Dispose()
                Exit Sub
            Else : DocType = FrmSelect.selectViewDoc
            End If
            FrmSelect.Dispose()
        End If


        ' The program path for the chosen view is checked before downloading, so a missing setting
        ' costs no download.
        If DocType = "First" Then

            If fType.viewSoftDir = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoSetViewSoftPath"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Else

            If fType.plugViewSoftDir = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoSetViewSoftPath"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If


        Dim tempFolder As String = Define.g_PdmSystem.TempFolder & "\tempfile" & Rnd()
        If Not My.Computer.FileSystem.DirectoryExists(tempFolder) Then
            My.Computer.FileSystem.CreateDirectory(tempFolder)
        End If


        DocCommFunc.DownLoadDoc(docId, "", docVer, classId, docFilename, tempFolder, fType.attachView)
        If docFilename = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocDWFail"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If DocType = "First" Then
            viewDir = """" & fType.viewSoftDir & """ """ & docFilename & """"
            Shell(viewDir, AppWinStyle.NormalFocus)

        Else
            ' The attachment is expected in the same temp folder as the downloaded document, so
            ' the folder part of its path is prepended.
            attacheFile = Microsoft.VisualBasic.Left(docFilename, Microsoft.VisualBasic.InStrRev(docFilename, "\", -1)) & attacheFile
            viewDoc = """" & fType.plugViewSoftDir & """ """ & attacheFile & """"
            Shell(viewDoc, AppWinStyle.NormalFocus)
        End If

    End Sub

    ''' <summary>
    ''' 从PdmBrowser中点击图形附录的浏览操作
    ''' </summary>
    ''' <param name="classId"></param>
    ''' <param name="docId"></param>
    ''' <param name="docVer"></param>
    ''' <remarks></remarks>
    Public Shared Sub PartAttachmentViewWithPlug(ByVal classId As String, _
                                     ByVal docId As String, _
                                       ByVal docVer As String)
        ' Filled by the download call; stays empty if the download fails.
        Dim attachFileName As String = "" '附录文件Name
        Dim viewDir As String
        Dim oldviewdir As String = ""
        Dim newfType As PDMGlobal.pdmfileType
        Dim view_shell As String
        Dim tempFolder As String = Define.g_PdmSystem.TempFolder & "\tempfile" & Rnd()
        If Not My.Computer.FileSystem.DirectoryExists(tempFolder) Then
            My.Computer.FileSystem.CreateDirectory(tempFolder)
        End If


        DocCommFunc.DownLoadDoc(docId, "", docVer, classId, attachFileName, tempFolder, "")


        If attachFileName = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocDWFail"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        '------ Define fileType information -----
        Dim strFileExtName As String = attachFileName.Substring(attachFileName.LastIndexOf(".") + 1)
        ' Returns every file-type entry registered for the extension, each a candidate third-party
        ' viewer.
        Dim fileTypeCol As Collection = Define.g_FileType.GetFileTypeId(strFileExtName)
        If fileTypeCol.Count = 0 Then
            ' No entry for the extension means no viewer to offer, so the user is told to add one
            ' in the file-type settings.
            MsgBox("没有适合的第三方浏览器可供选择，请在文件类型设置中添加。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        If fileTypeCol.Count > 1 Then
            '----调用选择器选择第三方浏览器----
            Dim FrmSelectPlugView As New FrmSelectPlugView
            FrmSelectPlugView.FileTypeCol = fileTypeCol
            ' Select type 1 makes the dialog return a viewer path in ViewSoftDir.
            FrmSelectPlugView.SelectType = 1
            If FrmSelectPlugView.ShowDialog <> Windows.Forms.DialogResult.OK Then
                FrmSelectPlugView.Dispose()
                Exit Sub
            Else
                view_shell = FrmSelectPlugView.ViewSoftDir
                FrmSelectPlugView.Dispose()
            End If
        Else '----不用选择器，默认第一个第三方浏览器----
            ' VB Collection indexes start at 1, so this is the only entry.
            Dim info As PDMGlobal.pdmfileType = CType(fileTypeCol.Item(1), PDMGlobal.pdmfileType)
            view_shell = info.viewSoftDir
            If view_shell = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoSetViewSoftPath"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If
        '浏览文件
        viewDir = """" & view_shell & """ """ & attachFileName & """"
        Shell(viewDir, AppWinStyle.NormalFocus)

    End Sub

    ''' <summary>
    ''' 用文件类型设置的编辑软件打开文件
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Public Shared Sub SoftEdit(ByVal fileName As String)


        Dim newfType As PDMGlobal.pdmfileType


        ' Extension is the text after the last dot, the same rule as the attachment viewer above.
        Dim strFileExtName As String = fileName.Substring(fileName.LastIndexOf(".") + 1)
        Dim fileTypeCol As Collection = Define.g_FileType.GetFileTypeId(strFileExtName)
        '根据选择的文档类型找到软件路径
        If fileTypeCol.Count > 1 Then
            Dim F_SelectPlugView As New FrmSelectPlugView
            F_SelectPlugView.FileTypeCol = fileTypeCol
            ' Select type 2 makes the dialog return an editing program path in CreateSoftDir.
            F_SelectPlugView.SelectType = 2

            If F_SelectPlugView.ShowDialog <> Windows.Forms.DialogResult.OK Then
                F_SelectPlugView.Dispose()
                Exit Sub
            Else
                Dim strCreateDir As String = Trim(F_SelectPlugView.CreateSoftDir)
                F_SelectPlugView.Dispose()
                ' When the chosen entry has no editing program, control falls through to the
                ' Windows default open below.
                If strCreateDir <> "" Then
                    Shell(strCreateDir & " """ & fileName & """", AppWinStyle.NormalFocus)
                    Exit Sub
                End If
            End If
        ElseIf fileTypeCol.Count = 1 Then
            Dim info As PDMGlobal.pdmfileType = CType(fileTypeCol.Item(1), PDMGlobal.pdmfileType)
            Dim strCreateDir As String = Trim(info.createSoftDir)
            If strCreateDir <> "" Then
                Shell(strCreateDir & " """ & fileName & """", AppWinStyle.NormalFocus)
                Exit Sub
            End If
        End If
        ' Never assigned, so the call below passes 0 as the owner window.
        Dim ownerHwnd As Integer

        ' Reached when no file type matches, or the matched entry has no editing program; the file
        ' opens with whatever program Windows associates with it.
        PDMDeclare.ShellExecute(ownerHwnd, Nothing, fileName, Nothing, Nothing, PDMDeclare.SW_SHOWNORMAL)

    End Sub

End Class

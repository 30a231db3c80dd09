' Creates, edits or shows one document record with three tabs: its properties in DocumentControl1,
' its source files in LvFile, the documents it relates to in LvDoc, and the documents that relate
' to it in LvUsedDoc. The caller sets the public fields before showing the form; Load then fills
' the lists from the server, except for a new record, and for a new record opened from a part it
' first builds curOBJ and the main file row. Adding a file, editing in the native program or
' re-uploading set strFileName and isFileDirty, and UpdateSourceFile keeps row 0 of LvFile as the
' main file. OK runs SaveOBJ, which validates, saves, relinks and uploads inside a global
' transaction (owned by the caller when bIsCallbyPart is set), may add the record to a workflow,
' and closes the form. Each preview downloads into its own temp folder, and every such folder is
' listed in tempDirs for deletion on close.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Declare.PDMDeclare
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Function.CommFunc
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Browser.PDMBrowser
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.OfficeSign
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace
Imports Evvovo.FenmeNo.BRL.Associate
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.Browser

''' <summary>
''' A caller must set operate, docTypeID and, unless it is a new record opened from a part, curOBJ
''' before the form loads, because Load reads curOBJ's oid and version at once.
''' </summary>
Public Class FrmDocCreateNormal
    Inherits CustomForm
    ''' <summary>
    ''' 关联图档（与资源文件无关）
    ''' </summary>
    Public Event RelateDoc(ByVal colObj As Collection)
    ''' <summary>
    ''' Property set being edited; SaveOBJ trims and writes back its oid, and for a new record from
    ''' a part InitCurOBJ replaces whatever the caller passed.
    ''' </summary>
    Public curOBJ As PdmDocFactories
    ''' <summary>
    ''' New, Edit, Add and Remove change the flow: Remove leaves the form view-only and makes
    ''' SaveOBJ just close, and only New triggers folder insertion, associated-object linking and
    ''' the workflow prompt.
    ''' </summary>
    Public operate As OpType
    ''' <summary>
    ''' Class id of the document; it picks the file filter, the template, the security level, the
    ''' uniqueness check and the file-service calls.
    ''' </summary>
    Public docTypeID As String
    Public bIsCallbyPro As Boolean   '是否通过文件夹属性进入的添加
    ''' <summary>
    ''' When True, SaveOBJ neither starts, commits nor rolls back the global transaction, skips the
    ''' empty-source-file check and the automatic associated-object links, and OK only hides the
    ''' form once successSave is set.
    ''' </summary>
    Public bIsCallbyPart As Boolean   '是否通过零件进入的添加
    Public bCancel As Boolean             '是否选择取消了创建
    ''' <summary>
    ''' When this is "PartRevision" and operate is New, SaveOBJ links the new document to the item
    ''' given by leftObjId and leftObjVer.
    ''' </summary>
    Public leftClsId As String
    Public leftObjId As String
    Public leftObjVer As Integer
    ''' <summary>
    ''' Local path of the main source file; UpdateSourceFile builds row 0 from it, so it must point
    ''' to an existing file before that call, and SaveOBJ uses it to find the attached view file.
    ''' </summary>
    Public strFileName As String
    ''' <summary>
    ''' Set only at the end of a SaveOBJ that went through; a part caller can read it after the form
    ''' hides or closes.
    ''' </summary>
    Public successSave As Boolean     '是否成功创建源文件信息
    ''' <summary>
    ''' Folder that a new record is inserted into and that is passed to delegateAddObject.
    ''' </summary>
    Public folderId As Integer
    ''' <summary>
    ''' Kept as an OLE color integer under the current user's registry key: read in Load, written
    ''' back on close, and applied to the source-file preview.
    ''' </summary>
    Private browserBackColor As Color   '浏览器背景色
    ''' <summary>
    ''' When True, SaveOBJ uploads every LvFile row that has a local path; adding a file, editing in
    ''' the native program and Upload set it.
    ''' </summary>
    Private isFileDirty As Boolean       '源文件标记位
    ''' <summary>
    ''' Last file type looked up; UpdateSourceFile, SaveOBJ and the previews each reload it before
    ''' use, so no value carries over between them.
    ''' </summary>
    Private fType As pdmfileType
    ''' <summary>
    ''' Temp folder of the latest preview; tempDirs keeps every one created so that FormClosing can
    ''' delete them all.
    ''' </summary>
    Private tempDir As String
    Private tempDirs As New Collection

    ''' <summary>
    ''' The color is saved before the error handler is switched off, so a registry failure still
    ''' raises; only the folder cleanup below runs under Resume Next.
    ''' </summary>
    Private Sub FrmDocCreateNormal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim oleColor As Integer
        oleColor = ColorTranslator.ToOle(browserBackColor)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "BackColor", oleColor)
        ' From here on errors are ignored, so a folder that cannot be deleted neither stops the
        ' form from closing nor skips the folders after it.
        On Error Resume Next
        ' Every temp folder created by a preview is removed.
        Dim tmpDir As Object
        For Each tmpDir In tempDirs
            If My.Computer.FileSystem.DirectoryExists(CStr(tmpDir)) Then
                My.Computer.FileSystem.DeleteDirectory(CStr(tmpDir), FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters: curOBJ must exist before it is handed to DocumentControl1, and the main file
    ''' row is built only after InitInputControls, because UpdateSourceFile writes the file type
    ''' into that control.
    ''' </summary>
    Private Sub FrmDocCreateNormal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fileInfo() As String
        Dim colDoc As Collection
        Dim colFile As Collection
        Dim item As ListViewItem
        InitText()
        '如果是由零件引入,则先初始化,调用修改
        If bIsCallbyPart And operate = OpType.New Then
            InitCurOBJ()
        End If
        DocumentControl1.curOBJ = curOBJ
        DocumentControl1.Operate = operate
        DocumentControl1.InitInputControls()
        ' The part caller must already have put the file path in strFileName; it becomes row 0 and
        ' is marked for upload on save.
        If bIsCallbyPart And operate = OpType.New Then
            isFileDirty = True
            UpdateSourceFile(True)
        End If
        Dim oleColor As Integer = 0
        ' The default 0 gives black when the value was never stored.
        oleColor = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "BackColor", 0))
        browserBackColor = ColorTranslator.FromOle(oleColor)
        '显示源文件信息
        If operate <> OpType.New Then
            ' Each row holds the file id (used as the item Name), the file name and the size in
            ' bytes, which may be empty.
            colFile = GetSouceFile(curOBJ.Item("oid").Value.ToString(), CInt(curOBJ.Item("version").Value), Me.docTypeID)
            For Each fileInfo In colFile
                item = LvFile.Items.Add(fileInfo(1))
                If fileInfo(2) = "" Then
                    item.SubItems.Add("")
                ElseIf CLng(fileInfo(2)) Mod 1024 = 0 Then
                    item.SubItems.Add(CStr(CLng(fileInfo(2)) \ 1024))
                Else
                    item.SubItems.Add(CStr(CLng(fileInfo(2)) \ 1024 + 1))
                End If
                item.SubItems.Add("")
                item.Name = fileInfo(0)
            Next
            '显示图档
            colDoc = GetDocToDoc(curOBJ.Item("oid").Value.ToString(), CInt(curOBJ.Item("version").Value), Me.docTypeID)
            For Each fileInfo In colDoc
                item = LvDoc.Items.Add(fileInfo(6))
                item.SubItems.Add(fileInfo(1))
                item.SubItems.Add(fileInfo(2))
                item.SubItems.Add(fileInfo(3))
                item.SubItems.Add(fileInfo(4))
                item.Tag = fileInfo(5)
                item.Name = fileInfo(0)
            Next

            '显示已被关联
            colDoc = GetUsedDocToDoc(curOBJ.Item("oid").Value.ToString(), CInt(curOBJ.Item("version").Value), Me.docTypeID)
            For Each fileInfo In colDoc
                item = LvUsedDoc.Items.Add(fileInfo(6))
                item.SubItems.Add(fileInfo(1))
                item.SubItems.Add(fileInfo(2))
                item.SubItems.Add(fileInfo(3))
                item.SubItems.Add(fileInfo(4))
                item.Tag = fileInfo(5)
                item.Name = fileInfo(0)
            Next
        End If
        ' Remove opens the record view-only: no file can be added, edited or re-uploaded, and OK
        ' is disabled.
        If operate = OpType.Remove Then
            ToolStripButtonAddFile.Enabled = False
            ToolStripButtonSoftEdit.Enabled = False
            ToolStripButtonUpload.Enabled = False
            ToolStripButtonOk.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills captions, tooltips and icons from the resource tables; the trailing comments give the
    ''' text each key is expected to show.
    ''' </summary>
    Private Sub InitText()
        Me.ToolStripButtonAddFile.ToolTipText = GetResourceInfo("C_sendCdlFile") '"添加源文件"
        Me.ToolStripButtonSoftEdit.ToolTipText = GetResourceInfo("C_softEdit") '"软件编辑"
        Me.ToolStripButtonUpload.ToolTipText = GetResourceInfo("C_RldF") '"重新上传文件"
        Me.ToolStripButtonOk.Text = GetResourceInfo("C_Fix") '"确定"
        Me.ToolStripButtonCancel.ToolTipText = GetResourceInfo("C_cancel") '"取消"
        Me.ToolStripMenuItemRelate.Text = GetResourceInfo("M_reltudang") '"关联图档"
        Me.ToolStripMenuItemDelRelate.Text = GetResourceInfo("C_MoveR") '"移除关联"
        Me.TabPage4.Text = GetResourceInfo("C_property") '"属性"
        Me.TabPage1.Text = GetResourceInfo("C_sourcefile") '"源文件"
        Me.fileName.Text = GetResourceInfo("C_FNm") '"文件名"
        Me.fileSize.Text = GetResourceInfo("C_FIsKB") '"文件大小(KB)"
        Me.fileDir.Text = GetResourceInfo("C_localpath") '"本地路径"
        Me.TabPage2.Text = GetResourceInfo("C_relevance") '"关联"
        Me.oid.Text = GetResourceInfo("C_imgdocumentid") '"图档代号"
        Me.version.Text = GetResourceInfo("C_rev") '"版本"
        Me.docName.Text = GetResourceInfo("C_TName") '"图档名称"
        Me.type.Text = GetResourceInfo("M_imgdoctype") '"图档类型"
        Me.creator.Text = GetResourceInfo("C_founder") '"创建人"
        Me.TabPage3.Text = GetResourceInfo("C_BeR") '"被关联"
        Me.ColumnHeader1.Text = GetResourceInfo("C_imgdocumentid") '"图档代号"
        Me.ColumnHeader2.Text = GetResourceInfo("C_rev") '"版本"
        Me.ColumnHeader3.Text = GetResourceInfo("C_TName") '"图档名称"
        Me.ColumnHeader4.Text = GetResourceInfo("M_imgdoctype") '"图档类型"
        Me.ColumnHeader5.Text = GetResourceInfo("C_founder") '"创建人"
        Me.Text = GetResourceInfo("C_newimgdoc") '"新建图档"
        Me.ToolStripButtonAddFile.Image = GetResourceImage("ICO_EndorseFile")
        Me.ToolStripButtonSoftEdit.Image = GetResourceImage("ICO_FoldERopen")
        Me.ToolStripButtonUpload.Image = GetResourceImage("IMA_Import")
        Me.ToolStripButtonOk.Image = GetResourceImage("ICO_Exit")
        Me.ToolStripButtonCancel.Image = GetResourceImage("ICO_DeleteBK")
    End Sub
    ''' <summary>
    ''' Builds an empty new record of class docTypeID and presets the fields the user may not
    ''' change, calling Frozen on each after its value is set.
    ''' </summary>
    Private Sub InitCurOBJ()
        Dim tmpSecurity As New ClassSecurityLevel
        Dim tmpSecurityLevel As Integer

        '根据Class把安全密级的值带进来
        tmpSecurity.DbSelect("where class='" & Replace(docTypeID, "'", "''") & "'")
        tmpSecurityLevel = tmpSecurity.SecurityLevel
        curOBJ = New PdmDocFactories
        curOBJ.ClsId = docTypeID
        curOBJ.ClassName = g_DocType.GetTypeName(docTypeID)
        curOBJ.ClassprosInitialize("")
        ' NewObj has to run after ClassprosInitialize and before any Item is assigned.
        curOBJ.NewObj()
        '加入Dataset，新建
        curOBJ.Item("oid").Value = OrdinalCode.GetCode("2")
        curOBJ.Item("EvvovoObjectId").Value = ""
        curOBJ.Item("CreateTime").Value = DatNow()
        curOBJ.Item("CreateTime").Frozen()
        curOBJ.Item("creater").Value = g_PdmSystem.CurUser
        curOBJ.Item("creater").Frozen()
        curOBJ.Item("status").Attrib = 1
        curOBJ.Item("status").Value = 1
        curOBJ.Item("status").Frozen()
        curOBJ.Item("version").Value = "1"
        curOBJ.Item("version").Frozen()
        ' A lookup result of -1 falls back to level 4; any other value is copied from the class
        ' setting.
        If tmpSecurityLevel = -1 Then
            curOBJ.Item("securitylevel").Value = 4
        Else
            curOBJ.Item("securitylevel").Value = tmpSecurityLevel
        End If

        curOBJ.Item("securitylevel").Frozen()
    End Sub

    Private Sub ToolStripButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick a new main source file; the filter lists 3D or 2D formats according to
    ''' the class.
    ''' </summary>
    Private Sub ToolStripButtonAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonAddFile.Click
        Dim fname As String
        Dim tmpStr As String
        Me.Cursor = Cursors.WaitCursor
        Try
            If g_DocType.Is3DType(docTypeID) Then
                tmpStr = GetResourceInfo("M_AllUG") '"所有三维图档(*.prt *.asm)"
            Else
                tmpStr = GetResourceInfo("M_Allexb") '"所有二维图档(*.exb *.xlf *.ppt *.mdb *.jpg *.dip *.xls *.doc *.png *.bmp *.cad *.pdf *.dwg *.dxf)"
            End If
            fname = OpenFile(GetResourceInfo("C_sendCdlFile"), tmpStr, "")  '"添加源文件"
            If fname <> "" Then
                ' With the security feature on, a file the policy service reports as encrypted
                ' (return value 1) is refused and nothing is changed.
                If g_FunctionConfig.HasSecurity Then
                    Dim policyService As New PolicyServer
                    If policyService.FileIsEncrypt(fname) = 1 Then
                        MsgBox(GetResourceInfo("M_SlctFEncryCnScF"), MsgBoxStyle.Information)  '"请选择非加密文件！")
                        Exit Sub
                    End If
                End If
                ' The chosen file replaces row 0 and is marked for upload.
                strFileName = fname
                isFileDirty = True
                UpdateSourceFile(True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds row 0 from strFileName so a file changed on disk shows its current size, and marks
    ''' it for upload.
    ''' </summary>
    Private Sub ToolStripButtonUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonUpload.Click
        UpdateSourceFile(True)
        isFileDirty = True
    End Sub

    ''' <summary>
    ''' 按strFileName刷新源文件行（文件名、大小KB、本地路径），主文件还按扩展名设置文件名和文件类型
    ''' </summary>
    Private Sub UpdateSourceFile(ByVal isMainFile As Boolean)
        ' With isMainFile the new row replaces row 0 and is tied to the record: its Name becomes
        ' the oid and its extension sets curOBJ's filename and filetype; otherwise the row is
        ' appended with no Name or type.
        Dim fInfo As New IO.FileInfo(strFileName)
        Dim item As ListViewItem
        ' Removing the old row 0 first keeps a single main-file row.
        If isMainFile And LvFile.Items.Count > 0 Then LvFile.Items.RemoveAt(0)
        item = LvFile.Items.Insert(IIf(isMainFile, 0, LvFile.Items.Count), fInfo.Name)
        ' Bytes rounded up to KB: 1500 gives (1500+1023)\1024 = 2, and 0 gives 0.
        item.SubItems.Add(CStr((fInfo.Length + 1023) \ 1024))
        item.SubItems.Add(strFileName)
        If Not isMainFile Then Exit Sub
        item.Name = curOBJ.Item("oid").Value.ToString()
        ' Mid drops the leading dot, so ".dwg" is looked up as "dwg".
        fType = g_FileType.GetFileType(Mid(fInfo.Extension, 2), "ext")
        curOBJ.Item("filename").Value = fInfo.Name
        curOBJ.Item("filetype").Value = fType.fileId
        DocumentControl1.TextBox("filetype") = fType.fileId
    End Sub

    ''' <summary>
    ''' Opens the source in its native program, in one of three ways: with no file the class
    ''' template is fetched and becomes the main file; with one file it is opened locally if already
    ''' dirty, otherwise downloaded; with several the focused row is downloaded.
    ''' </summary>
    Private Sub ToolStripButtonSoftEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSoftEdit.Click
        Dim pdmDictArr() As Evvovo.FenmeNo.Common.Declare.PDMGlobal.pdmDict
        Dim haveSign As Boolean
        Dim i As Integer
        Dim op As Object
        Dim printSet As String
        Dim filePath As String = ""
        Dim FileOld As String
        Dim FileNew As String
        If docTypeID = "" Then
            MsgBox(GetResourceInfo("M_SlctTTypEdit"), MsgBoxStyle.Information)   '"请选择相应的图档图文档再进行软件编辑！")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        '判断LvFile中是否有记录
        If LvFile.Items.Count = 0 Then
            ' A template of "none" means the class has no template, and the user is told so.
            If g_DocType.GetTypeTemplate(docTypeID) <> "none" Then
                ' The template is fetched under the key docTypeID plus "__template"; FileOld
                ' receives the local path and stays empty on failure.
                GetFileToLocal(docTypeID + "__template", FileOld, "1111", True, "", "", "")
                If FileOld = "" Then
                    MsgBox(GetResourceInfo("M_SLdFailSa"), MsgBoxStyle.Information)  '"加载模板失败!")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ' An empty ObjId means the record was never saved, so the downloaded template is
                ' used where it is.
                If curOBJ.ObjId = "" Then '说明是新建，还没有保存
                    '从服务器下载到客户端的模板，存在文件夹View目录下面
                    filePath = FileOld
                Else
                    '名称中不允许出现的字符"\" "/"
                    If curOBJ.ObjId.Contains("\") Or curOBJ.ObjId.Contains("/") Then
                        ' ObjId becomes part of the file name, so a slash in it is refused before
                        ' copying.
                        MsgBox(GetResourceInfo("M_ImgDocNameNotContainBackslashCharacter"), MsgBoxStyle.Information)   '"图档代号不能包含反斜线符号！")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    '从服务器下载到客户端的模板，存在文件夹View目录下面,把它拷贝到工作目录,重新给一个名字
                    '先找到'\'所在的位置,然后拼接它后面的名称
                    i = InStrRev(FileOld, "\")
                    ' The copy is named after the object: a template "C:\v\tpl.doc" with ObjId
                    ' "D1" becomes WorkFolder\D1_tpl.doc, and the downloaded original is deleted.
                    Dim strFileTitle As String
                    strFileTitle = Mid(FileOld, i + 1, Len(FileOld))
                    filePath = g_PdmSystem.WorkFolder + "\" + curOBJ.ObjId + "_" + strFileTitle
                    My.Computer.FileSystem.CopyFile(FileOld, filePath, True)
                    My.Computer.FileSystem.DeleteFile(FileOld)
                End If

                FileNew = filePath
                ' Dictionary entries from index 1 with a system name and type "11" make OfficeSign
                ' write the matching property value into the file; when any such entry exists the
                ' file is not opened by ShellExecute here.
                If NewInitPDMDict(docTypeID, pdmDictArr, True, "", True, False) Then
                    haveSign = False
                    For i = 1 To UBound(pdmDictArr)
                        If pdmDictArr(i).systemName <> "" And Trim(pdmDictArr(i).type) = "11" Then
                            haveSign = True
                            SignProcess.OfficeSign(filePath, CStr(curOBJ.Item(pdmDictArr(i).systemName).Value), pdmDictArr(i).customerName, printSet, op, False)
                        End If
                    Next
                    If haveSign = False Then
                        ShellExecute(Me.Handle.ToInt32, vbNullString, FileNew, vbNullString, vbNullString, SW_SHOWNORMAL)
                    End If
                Else
                    ShellExecute(Me.Handle.ToInt32, vbNullString, FileNew, vbNullString, vbNullString, SW_SHOWNORMAL)
                End If
                ' The template copy now becomes the main source file, marked for upload.
                isFileDirty = True
                strFileName = filePath  '一定要赋值
                UpdateSourceFile(True)
            Else
                MsgBox(GetResourceInfo("M_TTypeNRS"), MsgBoxStyle.Information)  '"该图文档类型不需要模板！")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        ElseIf LvFile.Items.Count = 1 Then
            ' A dirty file already holds the latest local edits, so it is reopened without
            ' downloading over it.
            If isFileDirty Then
                FileNew = strFileName
                ShellExecute(Me.Handle.ToInt32, vbNullString, FileNew, vbNullString, vbNullString, SW_SHOWNORMAL)
            Else
                ' The download path goes into column 2, which SaveOBJ reads as the file to upload.
                If Not GetFileToLocal(curOBJ.Item("oid").Value.ToString(), filePath, curOBJ.Item("version").Value.ToString(), True, "", "", docTypeID) Then
                    Exit Sub
                End If
                LvFile.Items(0).SubItems(2).Text = filePath
                '编辑文件改变标志置为True,便于"确定"时上传源文件
                isFileDirty = True
                FileNew = filePath
                ShellExecute(Me.Handle.ToInt32, vbNullString, FileNew, vbNullString, vbNullString, SW_SHOWNORMAL)
            End If
        Else
            Dim objLvItem As ListViewItem
            objLvItem = LvFile.FocusedItem
            If objLvItem Is Nothing Then
                MsgBox("请在源文件里先选择需要编辑的文件，再进行软件编辑。", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            '如果附件有多个，要先下载主附件，确保filePath是主附件路径（后面软件编辑或复制保存至指定路径的功能需要用到这个路径）
            If objLvItem.Index > 0 Then
                ' Downloads the main file before an extra file; its local path is not kept.
                Dim oid As String = CType(curOBJ.Item("oid").Value, String)
                Dim mFileName As String = ""
                If Not GetFileToLocal(oid, mFileName, CType(curOBJ.Item("version").Value, String), True, "", "", docTypeID) Then
                    Exit Sub
                End If
            End If
            ' Extra files are fetched by their own id, held in the row's Name.
            If Not GetFileToLocal(objLvItem.Name, filePath, curOBJ.Item("version").Value.ToString(), True, "", "", docTypeID) Then
                Exit Sub
            End If
            objLvItem.SubItems(2).Text = filePath
            '编辑文件改变标志置为True,便于"确定"时上传源文件
            isFileDirty = True
            FileNew = filePath
            ShellExecute(Me.Handle.ToInt32, vbNullString, FileNew, vbNullString, vbNullString, SW_SHOWNORMAL)
        End If
        ' After any edit the user can re-read the edited file with Upload.
        ToolStripButtonUpload.Enabled = True
        '关于多文件
        If filePath <> "" Then
            ' filePath stays empty when a dirty single file was reopened, so strFileName keeps its
            ' path.
            strFileName = filePath
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Validates the user code, pushes pending control edits into curOBJ, saves, then reports the
    ''' record to the browser through the delegates or the RelateDoc event.
    ''' </summary>
    Private Sub ToolStripButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOk.Click
        '判断是否有非法字符“\”，如果有则退出并提示，若没有修改计数器
        Dim objId As String
        objId = Trim(curOBJ.Item("EvvovoObjectId").Value.ToString())
        If objId.Contains("\") Or objId.Contains("/") Then
            MsgBox(GetResourceInfo("M_ImgDocNameNotContainBackslashCharacter"), MsgBoxStyle.Information) '"图档代号不能包含反斜线符号！")
            Exit Sub
        End If
        ' When the entered code equals the one NewGetDocCode gives for the class, UpdateCounterMax
        ' records it for the class counter.
        If objId = NewGetDocCode(curOBJ.ClsId, True) Then
            UpdateCounterMax(curOBJ.ClsId, objId)
        End If
        ' Runs the Leave handler of a visible in-place combo or date editor so its value reaches
        ' curOBJ before validation.
        If DocumentControl1.cobX.Visible Then
            DocumentControl1.cobX_Leave(sender, e)
        End If

        If DocumentControl1.DtpX.Visible Then
            DocumentControl1.DtpX_Leave(sender, e)
        End If
        ' A part caller whose save already went through only hides the form and keeps it for
        ' reading.
        If bIsCallbyPart And successSave Then
            Me.Hide()
        Else
            If SaveOBJ() = True Then
                ' Ten-field row: id, version, class name, class id, name, creation time, status
                ' text, user, custom properties and user code, in the layout the delegates
                ' receive.
                Dim strValue(9) As String
                Dim mCol As New Collection
                strValue(0) = curOBJ.Item("oid").Value.ToString()
                strValue(1) = curOBJ.Item("version").Value.ToString()
                strValue(2) = curOBJ.ClassName
                strValue(3) = curOBJ.ClsId
                strValue(4) = curOBJ.Item("name").Value.ToString()
                strValue(5) = curOBJ.Item("createtime").Value.ToString()
                strValue(6) = "检出"
                strValue(7) = g_PdmSystem.CurUser
                strValue(8) = GetCustomProp(curOBJ)
                strValue(9) = curOBJ.Item("EvvovoObjectId").Value.ToString()
                mCol.Add(strValue)
                If operate = OpType.New Then
                    '加入文件夹
                    Dim folder As New PDMFolder
                    ' Only a new record is placed in folderId and announced; Edit only calls the
                    ' modify delegate, and other operations report nothing.
                    folder.InsertObj(strValue(0), 1, strValue(3), strValue(2), folderId, "", 0)
                    If delegateAddObject IsNot Nothing Then
                        delegateAddObject(mCol, folderId)
                    End If
                    RaiseEvent RelateDoc(mCol)
                Else
                    If operate = OpType.Edit Then
                        If Not delegateModifyObject Is Nothing Then
                            delegateModifyObject(mCol)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the data is committed; errors while validating go to ExitFunc and return
    ''' False with no message, and errors after that go to SysErr.
    ''' </summary>
    Public Function SaveOBJ() As Boolean
        Dim otherOid As String
        Dim otherName As String

        Dim sql As String = "("
        Dim values As String = ""
        Dim tmpBrw As PdmDocFactory
        Dim isOnlyProp As Boolean
        Dim saveResult As Boolean
        SaveOBJ = False
        If operate = OpType.Remove Then
            Me.Close()
            Exit Function
        End If

        Dim objId As String
        Dim ver As String
        Dim objName As String

        ' The oid is normalized by ReplaceApp and stored back before being trimmed and checked.
        curOBJ.Item("oid").Value = ReplaceApp(curOBJ.Item("oid").Value.ToString())
        objId = Trim(curOBJ.Item("oid").Value.ToString())
        ver = curOBJ.Item("version").Value.ToString()
        objName = Trim(IIf(IsNothing(curOBJ.Item("name").Value), "", curOBJ.Item("name").Value).ToString())

        On Error GoTo ExitFunc

        '前围处理
        If objId = "" Then
            ' A missing oid, file type or (for a new record not from a part) source file stops the
            ' save before any database work.
            MsgBox(GetResourceInfo("M_that") + "  [" + Me.Text + "]  " + GetResourceInfo("M_TIdNNSv") _
                 , MsgBoxStyle.Information) '"不能为空，不允许保存！")
            Exit Function
        End If
        If Trim(IIf(IsNothing(curOBJ.Item("filetype").Value), "", curOBJ.Item("filetype").Value).ToString()) = "" Then
            MsgBox(GetResourceInfo("M_that") + "  [" + Me.Text + "]  " + GetResourceInfo("M_TNTypNSv") _
               , MsgBoxStyle.Information) '"的图档类型不能为空，不允许保存！")
            Exit Function
        End If

        If strFileName = "" And operate = OpType.New And bIsCallbyPart = False Then
            MsgBox(GetResourceInfo("M_that") + "  [" + Me.Text + "]  " + GetResourceInfo("M_NScFNSv") _
                 , MsgBoxStyle.Information) '"的源文件不能为空，不允许保存！")
            Exit Function
        End If
        Dim i As Integer
        ' Properties are 1-based; a required property may not be empty, and no value may hold a
        ' single quote.
        For i = 1 To curOBJ.Count
            tmpBrw = curOBJ.Item(i)
            If tmpBrw.IsAllowNull = False And (tmpBrw.Value Is Nothing Or CStr(tmpBrw.Value) = "") Then
                MsgBox(GetResourceInfo("M_that") + " [" + Me.Text + "] " + GetResourceInfo("M_IsPro") + " [" _
                       + tmpBrw.PdmAlias + "] " + GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)     '"不允许为空！")
                Exit Function
            End If
            If tmpBrw.Value IsNot Nothing Then
                If InStr(1, tmpBrw.Value.ToString(), "'") > 0 Then
                    MsgBox(GetResourceInfo("C_property") + " [" + tmpBrw.PdmAlias + "] " + _
                           GetResourceInfo("M_proconquoopter"), MsgBoxStyle.Information) '"的属性不得使用单引号！")
                    Exit Function
                End If
            End If

            ' Unique properties build one SQL expression and one value string; with A = "x" and B
            ' = "y", sql becomes
            ' (isnull(convert(varchar(128),A),'')+'@#$%'+isnull(convert(varchar(128),B),'')+'@#$%')
            ' and values x@#$%y@#$%.
            If tmpBrw.IsOnly = 1 Then
                sql += "isnull(convert(varchar(128)," & tmpBrw.Name & "),'')+'@#$%'+"
                values += CStr(tmpBrw.Value) + "@#$%"
            End If
        Next
        sql = sql.Substring(0, sql.Length - 1) & ")"
        ' False means another record holds the same value group; otherOid and otherName identify
        ' it.
        isOnlyProp = PropValueIsOnly("2", docTypeID, sql, values, otherOid, otherName)
        If isOnlyProp = False Then
            '在查重时,如果是修改操作，查重包含了自己，所以要排除自己，再看存不存在重值
            If operate = OpType.New Then
                ' For a new record any match blocks the save; on edit the match may be this
                ' record, so only a different oid blocks.
                MsgBox("敏感属性组的值已经存在，对象代号为[" & otherName & "]，请确认。", MsgBoxStyle.Information)
                Exit Function
            Else
                If otherOid <> objId Then
                    MsgBox("敏感属性组的值已经存在，对象代号为[" & otherName & "]，请确认。", MsgBoxStyle.Information)
                    Exit Function
                End If
            End If

        End If

        ' From here on a failure also cancels the pending transaction work.
        On Error GoTo SysErr

        '如果是组件引入,不开启事务，否则要调用方的事务
        If bIsCallbyPart = False Then
            ' Every early exit below rolls back this transaction only when it was opened here.
            AccessDatabase.StartGlobalTransaction()
        End If


        ' A status given as text is stored as a number: the check-out caption gives 1 and any
        ' other text gives 8, while numeric values are kept.
        If Not IsNumeric(curOBJ.Item("status").Value) Then
            If CStr(curOBJ.Item("status").Value) = GetResourceInfo("C_checkout") Then '检出
                curOBJ.Item("status").Value = 1
            Else
                curOBJ.Item("status").Value = 8
            End If
        End If

        ' Writes the record itself; a failure ends the save with False.
        saveResult = SaveDocObject(operate, curOBJ, False, Nothing)
        If saveResult = False Then '保存失败则返回
            If bIsCallbyPart = False Then
                AccessDatabase.RollbackGlobalTransaction()
            End If
            Exit Function
        End If
        '检查是否来自关联件
        If operate = OpType.New And bIsCallbyPart = False Then
            ' The dictionary is loaded on first use; with it, objects whose keys match this
            ' record's property values are found and each non-empty one is linked and logged.
            If g_Dictionary Is Nothing Then
                InitDictionary()
            End If
            If g_Dictionary.InitDictionary = True Then
                Dim colProperty As New Collection
                Dim colValue As New Collection
                colProperty.Add("oid")
                colValue.Add(objId)
                For i = 1 To curOBJ.Count
                    If Trim(curOBJ.Item(i).Name) <> "oid" Then
                        colProperty.Add(curOBJ.Item(i).Name)
                        colValue.Add(curOBJ.Item(i).Value)
                    End If
                Next
                Dim arrAssociatedObj() As Evvovo.FenmeNo.Common.Declare.PDMGlobal.ObjAssociated
                If GetAssociatedObj(colProperty, colValue, curOBJ.ClsId, arrAssociatedObj) = True Then
                    For i = 1 To UBound(arrAssociatedObj)
                        If Trim(arrAssociatedObj(i).objAssociatedId) <> "" Then
                            If PartRelatedDoc(arrAssociatedObj(i).objAssociatedId, arrAssociatedObj(i).objAssociatedVer, objId, ver, curOBJ.ClassName, g_PdmSystem.CurUser, objName, 1) = True Then
                                SaveToLog(objId, objName, curOBJ.ClassName, g_PdmSystem.CurUser, GetResourceInfoReplace("M_AutoRL") + arrAssociatedObj(i).objAssociatedId & GetResourceInfo("M_TRR"), True, "")
                            End If
                        End If
                    Next
                End If

            End If
        End If
        ' Add and New create the workspace entry, while other operations only rename it; each case
        ' is logged.
        Dim aPdmws As New PdmWorkSpace
        If operate = OpType.Add Or operate = OpType.New Then
            aPdmws.AddNew(objId, ver, curOBJ.ClassName, _
                objName, g_PdmSystem.CurUser, "", False, CStr(curOBJ.Item("createtime").Value))
            SaveToLog(objId, objName, curOBJ.ClassName, g_PdmSystem.CurUser, GetResourceInfo("C_newimgdoc"), True, "")
        Else
            aPdmws.UpdateName(objId, ver, curOBJ.ClassName, _
                      objName)
            SaveToLog(objId, objName, curOBJ.ClassName, g_PdmSystem.CurUser, GetResourceInfo("M_CgT"), True, "")
        End If

        ' Links the new document to the part revision the form was opened from.
        If leftClsId = "PartRevision" And operate = OpType.New Then
            PartRelatedDoc(leftObjId, CStr(leftObjVer), objId, CStr(1), curOBJ.ClassName, g_PdmSystem.CurUser, objName, g_View.CurViewValue)
        End If
        ' Rewrites the document relations to match LvDoc.
        SaveDocToDoc(objId, CInt(ver))

        If isFileDirty Then
            Dim viewdoc As String
            Dim attachDoc As String
            ' The file type comes from the stored filetype id, which may differ from the extension
            ' if the user changed it.
            fType = g_FileType.GetFileType(Trim(curOBJ.Item("filetype").Value.ToString()), "fileid")
            If fType.attachView <> "" Then
                ' The attached view file is the source path with its extension swapped:
                ' "C:\w\a.dwg" with attachView "pdf" gives "C:\w\a.pdf", uploaded as objId &
                ' "__pdf".
                viewdoc = Strings.Left(strFileName, InStrRev(strFileName, ".")) & fType.attachView
                If My.Computer.FileSystem.FileExists(viewdoc) = True Then
                    If Not UpLoadFile(viewdoc, objId & "__" & fType.attachView, ver, docTypeID) Then
                        MsgBox(GetResourceInfo("M_SubordinateViewDocUploadFail"))
                        If bIsCallbyPart = False Then AccessDatabase.RollbackGlobalTransaction()
                        Exit Function
                    End If
                Else
                    ' If the view file is missing the user may go on without it; answering No
                    ' rolls back and returns False.
                    If MsgBox(GetResourceInfo("M_SubordinateViewDocNotExist"), vbQuestion Or vbYesNo) = vbNo Then
                        If bIsCallbyPart = False Then AccessDatabase.RollbackGlobalTransaction()
                        Exit Function
                    End If
                End If
            End If
            If LvFile.Items.Count > 0 Then
                Dim fileIndex As Integer
                ' Row 0 is uploaded under objId and the other rows under their own Name; rows with
                ' no local path were never downloaded or edited and are skipped.
                For fileIndex = 0 To LvFile.Items.Count - 1
                    If fileIndex = 0 Then
                        attachDoc = objId
                    Else
                        attachDoc = LvFile.Items(fileIndex).Name
                    End If
                    viewdoc = LvFile.Items(fileIndex).SubItems(2).Text
                    If viewdoc <> "" Then
                        If Not UpLoadFile(viewdoc, attachDoc, ver, docTypeID) Then
                            MsgBox(GetResourceInfo("M_imgdocuploadfail"))
                            If bIsCallbyPart = False Then AccessDatabase.RollbackGlobalTransaction()
                            Exit Function
                        End If
                    End If
                Next
            End If
        End If
        ' Commit happens after the file uploads; an upload failure exits with SaveOBJ False and
        ' the record rolled back unless the caller owns the transaction.
        If bIsCallbyPart = False Then
            ' Ends the transaction only when this form opened it.
            AccessDatabase.CommitGlobalTransaction()
        End If
        SaveOBJ = True

        ' The workflow prompt appears only for a new record not from a part; for a part caller op
        ' keeps its default and never equals vbYes.
        If g_FunctionConfig.HasWorkFlow Then
            Dim op As MsgBoxResult
            If operate = OpType.New And saveResult Then
                If bIsCallbyPart = False Then
                    op = MsgBox(GetResourceInfo("M_TSvScsFdWorkflowOr"), vbYesNo + vbQuestion)   '是否选择添加至工作流
                End If
                '保存成功后,询问时将文件加入工作流.
                If op = vbYes Then
                    ' Runs in a second transaction after the main commit, so a workflow failure
                    ' rolls back only the check-in and the document stays saved.
                    AccessDatabase.StartGlobalTransaction()

                    Dim colParams As Collection
                    Dim colObj As Collection
                    colParams = New Collection
                    colObj = New Collection
                    colObj.Add(objId, "id")
                    colObj.Add(curOBJ.Item("name").Value, "name")
                    colObj.Add(ver, "ver")
                    colObj.Add(curOBJ.ClsId, "objType")
                    colObj.Add(curOBJ.ClassName, "objTypeName")
                    colObj.Add(curOBJ.Item("EvvovoObjectId").Value, "objectId")
                    colParams.Add(colObj)

                    Dim errMsg As String
                    errMsg = ""
                    If WorkFlowEditor.ObjCheckIn(False, colParams, errMsg) = 0 Then '保存失败,则采用回滚操作
                        AccessDatabase.RollbackGlobalTransaction()
                        If errMsg <> "" Then
                            MsgBox(errMsg, MsgBoxStyle.Information)
                        End If
                    Else
                        SaveToLog(objId, objName, curOBJ.ClassName, _
                                  g_PdmSystem.CurUser, GetResourceInfo("M_AddWorkflow"), True, "")  '"add into workflow")
                        AccessDatabase.CommitGlobalTransaction()
                    End If
                End If
            End If
        End If
        ' Marks success before closing so the caller can read successSave.
        successSave = True '标记成功存储数据.
        Me.Close()
        Exit Function
' Cleanup runs under Resume Next; the transaction work is cancelled only when this form owns it,
' and the function returns False.
SysErr:
        On Error Resume Next
        If bIsCallbyPart = False Then
            AccessDatabase.CancelTransTasks()
        End If
        MsgBox(GetResourceInfo("M_SysESvFailRsn") & Err.Description, MsgBoxStyle.Information) '"系统出错，未能成功保存！"
ExitFunc:
    End Function

    ''' <summary>
    ''' Deletes every stored relation of superId/superVer, then inserts one per LvDoc row, so rows
    ''' removed from the list disappear from the database; each row gives its id in Name, its
    ''' version in column 1 and its class in Tag.
    ''' </summary>
    Private Sub SaveDocToDoc(ByVal superId As String, ByVal superVer As Integer)
        Dim objId As String
        Dim subDocVer As Integer
        Dim classId As String
        ClearDocToDoc(superId, superVer, docTypeID)
        Dim i As Integer
        For i = 0 To LvDoc.Items.Count - 1
            objId = LvDoc.Items(i).Name
            subDocVer = CInt(LvDoc.Items(i).SubItems(1).Text)
            classId = LvDoc.Items(i).Tag.ToString
            NewDocToDoc(superId, superVer, docTypeID, objId, subDocVer, classId)
        Next

    End Sub

    ''' <summary>
    ''' Previews the focused source file in the panel's single browser, creating that browser on
    ''' first use and clearing it each time.
    ''' </summary>
    Private Sub LvFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvFile.DoubleClick
        If LvFile.FocusedItem Is Nothing Then
            Exit Sub
        End If
        '关闭原来的浏览
        Dim strLocalFile As String
        ' Column 2 holds a local path only after the file was added, edited or downloaded here;
        ' otherwise it is fetched from the server.
        strLocalFile = LvFile.FocusedItem.SubItems(2).Text
        Dim browser As PDMBrowser
        If SplitContainer2.Panel2.Controls.Count = 0 Then
            browser = New PDMBrowser
            SplitContainer2.Panel2.Controls.Add(browser)
            browser.Dock = DockStyle.Fill
        Else
            browser = CType(SplitContainer2.Panel2.Controls(0), PDMBrowser)
        End If
        browser.Clear()

        If strLocalFile = "" Then
            '非附件,也就是其余可以查看的文件,从库中下载,顺便设置此文件的类型
            Dim pdmfileTypeId As String = Trim(IIf(IsNothing(curOBJ.Item("filetype").Value), "", curOBJ.Item("filetype").Value).ToString())
            ' A file type with no viewer setting cannot be shown in the form.
            fType = g_FileType.GetFileType(pdmfileTypeId, "fileid")
            If fType.viewOcx = "" Then
                MsgBox(GetResourceInfoReplace("M_TNdThirdBrowser"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' A GUID makes each download folder unique, so earlier previews are not overwritten.
            tempDir = g_PdmSystem.TempFolder & "\tempfile" & Guid.NewGuid().ToString("N")
            tempDirs.Add(tempDir)
            If Not My.Computer.FileSystem.DirectoryExists(tempDir) Then
                My.Computer.FileSystem.CreateDirectory(tempDir)
            End If
            Dim strFileType As String = LvFile.FocusedItem.Name
            Dim strOid As String = curOBJ.Item("oid").Value.ToString()
            Dim strDownFile As String = ""
            ' The main file (Name equal to the oid) and the "_drw" attachment are downloaded
            ' without the attach-view extension; other rows ask for it.
            If (strFileType = strOid) Or (strFileType = strOid + "_drw") Then
                DownLoadDoc(Trim(strOid), curOBJ.Item("name").Value.ToString(), curOBJ.Item("version").Value.ToString(), docTypeID, strDownFile, tempDir, "")
            Else
                DownLoadDoc(Trim(strOid), curOBJ.Item("name").Value.ToString(), curOBJ.Item("version").Value.ToString(), docTypeID, strDownFile, tempDir, fType.attachView)

            End If
            If strFileType = strOid Then
                browser.BrowserFileName = strDownFile
                browser.BrowserTypeSelect = CType(fType.viewOcx, BrowserType)
            ElseIf strFileType = strOid + "_drw" Then
                ' The "_drw" attachment is shown by its displayed name with browser type 0, other
                ' extra files with the file type's viewer.
                browser.BrowserFileName = tempDir & "\" & LvFile.FocusedItem.Text
                '附件统一用word打开
                browser.BrowserTypeSelect = CType(0, BrowserType)
            Else
                Dim fileName As String
                fileName = LvFile.FocusedItem.Text
                browser.BrowserFileName = tempDir & "\" & fileName
                browser.BrowserTypeSelect = CType(fType.viewOcx, BrowserType)
            End If


        Else
            '附件,文件已经从数据库下载到本地,通过将文件名截取,获得.ext之后的后缀名,相当于取出扩展名
            browser.BrowserFileName = strLocalFile
            ' Extension is the text after the last dot: "C:\a\b.dwg" gives "dwg".
            Dim strExt As String = strLocalFile.Substring(strLocalFile.LastIndexOf(".") + 1, Len(strLocalFile) - strLocalFile.LastIndexOf(".") - 1)
            fType = g_FileType.GetFileType(strExt, "ext")
            browser.BrowserTypeSelect = CType(fType.viewOcx, BrowserType)
        End If
        ' Font path and the stored background color apply to every preview.
        browser.FontPath = GetMDSFontPath()
        browser.BkColor = browserBackColor
        browser.ShowFile()
    End Sub
    ''' <summary>
    ''' Previews a related document: its class id comes from the shown type name in column 3, and
    ''' its file type from class, id and version.
    ''' </summary>
    Private Sub LvDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvDoc.DoubleClick
        If LvDoc.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim tmpId As String
        Dim tmpVer As String
        Dim tmpClsId As String
        Dim tmpClsDscr As String
        Dim pdmfileTypeId As String
        tmpId = LvDoc.FocusedItem.Name
        tmpVer = LvDoc.FocusedItem.SubItems(1).Text
        tmpClsDscr = LvDoc.FocusedItem.SubItems(3).Text
        tmpClsId = g_DocType.GetTypeId(tmpClsDscr)
        pdmfileTypeId = g_FileType.GetFileTypeId(tmpClsId, tmpId, tmpVer)
        fType = g_FileType.GetFileType(pdmfileTypeId, "fileid")
        tempDir = g_PdmSystem.TempFolder & "\tempfile" & Guid.NewGuid().ToString("N")
        tempDirs.Add(tempDir)
        If Not My.Computer.FileSystem.DirectoryExists(tempDir) Then
            My.Computer.FileSystem.CreateDirectory(tempDir)
        End If
        Dim strDownFile As String
        ' The browser is built or reused only when the download succeeds.
        If DownLoadDoc(tmpId, tmpId, tmpVer, tmpClsId, strDownFile, tempDir, fType.attachView) Then
            '关闭原来的浏览
            Dim browser As PDMBrowser
            If SplitContainer3.Panel2.Controls.Count = 0 Then
                browser = New PDMBrowser
                SplitContainer3.Panel2.Controls.Add(browser)
                browser.Dock = DockStyle.Fill
            Else
                browser = CType(SplitContainer3.Panel2.Controls(0), PDMBrowser)
            End If
            UilDocCommFunc.ViewDocInFormWithAutoVue(browser, fType, strDownFile, "", Color.Black)
        End If
    End Sub

    ''' <summary>
    ''' 右键增加"关联图档","移除关联"菜单
    ''' </summary>
    Private Sub LvDoc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvDoc.MouseUp
        ' No menu in view-only mode, and the menu opens for any button but the left one.
        If operate = OpType.Remove Then
            Exit Sub
        End If
        '只有右键弹出菜单
        If e.Button = MouseButtons.Left Then
            Exit Sub
        End If
        If LvDoc.FocusedItem Is Nothing Then
            ' Removing is offered only when a row has focus.
            ToolStripMenuItemDelRelate.Visible = False
        Else
            ToolStripMenuItemDelRelate.Visible = True
        End If
        ContextMenuStripDoc.Show(LvDoc, e.Location)
    End Sub

    ''' <summary>
    ''' The query delegate returns Nothing on cancel; each returned row is mapped to the columns
    ''' Load uses, with the class id in Tag and the object id from index 10 in Name.
    ''' </summary>
    Private Sub ToolStripMenuItemRelate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRelate.Click
        Dim mFiles() As String
        Dim mCol As Collection
        If Not delegateQueryFolder Is Nothing Then
            mCol = delegateQueryFolder("doc", True, GetResourceInfo("M_reltudang")) '"图档"
            If mCol Is Nothing Then Exit Sub
            Dim item As ListViewItem
            For Each mFiles In mCol
                item = LvDoc.Items.Add(mFiles(0)) '存对象编号
                item.SubItems.Add(mFiles(1)) '存版本信息
                item.SubItems.Add(mFiles(2)) '存名称
                item.SubItems.Add(mFiles(6)) '存对象类型（中文名称）
                item.SubItems.Add(mFiles(4)) '存创建人
                item.Tag = mFiles(3) '存放对象类
                item.Name = mFiles(10) '实际objid
            Next
        End If
    End Sub


    Private Sub ToolStripMenuItemDelRelate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelRelate.Click
        ' Removes the row only from the list; the database relation goes when SaveDocToDoc runs on
        ' OK.
        LvDoc.FocusedItem.Remove()
    End Sub

    ''' <summary>
    ''' Previews a document that relates to this one; unlike LvDoc, the class id comes straight from
    ''' the row's Tag.
    ''' </summary>
    Private Sub LvUsedDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvUsedDoc.DoubleClick
        If LvUsedDoc.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim tmpId As String
        Dim tmpVer As String
        Dim tmpClsId As String
        Dim tmpClsDscr As String
        Dim pdmfileTypeId As String
        tmpId = LvUsedDoc.FocusedItem.Name
        tmpVer = LvUsedDoc.FocusedItem.SubItems(1).Text
        tmpClsDscr = LvUsedDoc.FocusedItem.SubItems(3).Text
        tmpClsId = LvUsedDoc.FocusedItem.Tag.ToString
        pdmfileTypeId = g_FileType.GetFileTypeId(tmpClsId, tmpId, tmpVer)
        fType = g_FileType.GetFileType(pdmfileTypeId, "fileid")
        tempDir = g_PdmSystem.TempFolder & "\tempfile" & Guid.NewGuid().ToString("N")
        tempDirs.Add(tempDir)
        If Not My.Computer.FileSystem.DirectoryExists(tempDir) Then
            My.Computer.FileSystem.CreateDirectory(tempDir)
        End If
        Dim strDownFile As String
        If DownLoadDoc(tmpId, tmpId, tmpVer, tmpClsId, strDownFile, tempDir, fType.attachView) Then
            '关闭原来的浏览
            Dim browser As PDMBrowser
            If SplitContainer4.Panel2.Controls.Count = 0 Then
                browser = New PDMBrowser
                SplitContainer4.Panel2.Controls.Add(browser)
                browser.Dock = DockStyle.Fill
            Else
                browser = CType(SplitContainer4.Panel2.Controls(0), PDMBrowser)
            End If
            UilDocCommFunc.ViewDocInFormWithAutoVue(browser, fType, strDownFile, "", Color.Black)
        End If
    End Sub

End Class

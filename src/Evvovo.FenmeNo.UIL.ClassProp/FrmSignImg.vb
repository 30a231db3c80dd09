' Lets a user view, add, upload and delete the seal images stored for the person in PsnId; the
' caller sets PsnId, HasSign and IsSignReadOnly before Load. Load lists stored seals by record id,
' Open adds a chosen .bmp or .sgn file as an item whose Tag holds its local path, and Apply
' uploads every item still carrying a Tag and turns it into a stored item. An item's Tag thus
' tells local from stored, while the form's own Tag returns "ok", "no" or "false" to the caller.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Partial Friend Class FrmSignImg
	Inherits CustomForm
	
	Public HasSign As Boolean
	''' <summary>
	''' When true, Load disables Open, Apply and Delete after the HasSign branch, overriding the
	''' Delete enabling done there.
	''' </summary>
	Public IsSignReadOnly As Boolean
	Public PsnId As String
	''' <summary>
	''' Full path of the last file chosen in Open; Apply refuses to run while it is blank, and a
	''' failed Open clears it.
	''' </summary>
	Private strImgFile As String
	
	Private bDirty As Boolean '用于标识当前表单的内容是否已经修改过

    Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        '删除当前选定的数字印章。

        If HasSign Then
            If lvSign.FocusedItem Is Nothing Then
                Exit Sub
            End If
            If MsgBox(ResourceComm.GetResourceInfo("M_ConDelperseal"), MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' An item without a Name was added by Open and never uploaded, so only the list
                ' entry goes; stored items carry their record id as Name and are deleted from the
                ' database first.
                If lvSign.FocusedItem.Name = "" Then
                    lvSign.FocusedItem.Remove()
                Else
                    If FileLoadFromDB.FileDelete(lvSign.FocusedItem.Name, "9999", False) Then
                        ' Count is read before Remove, so 1 means the seal being deleted is the
                        ' last one, and the person's sign setting is set to an empty value.
                        If lvSign.Items.Count = 1 Then
                            UserCommFunc.SetPersonSign(PsnId, "")
                        End If
                        lvSign.FocusedItem.Remove()
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_delfail"), MsgBoxStyle.Information)
                    End If
                End If
                ' With the list empty the form reports "no" to the caller and drops the preview.
                If lvSign.Items.Count = 0 Then
                    HasSign = False
                    cmdDel.Enabled = False
                    Me.Tag = "no"
                    picSignImg.Image = Nothing
                End If
            End If
        Else
            picSignImg.Image.Dispose()
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
        '选择素材文件
        Dim extension As String

        Try
            cdgImgOpen.CheckPathExists = True
            cdgImgOpen.ShowReadOnly = False
            cdgImgOpen.Filter = "位图文件 (*.bmp)|*.bmp|sgn文件(*.sgn)|*.sgn"
            cdgImgOpen.Title = ResourceComm.GetResourceInfo("M_opensignfile")
            If cdgImgOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strImgFile = cdgImgOpen.FileName '取得图形文件的全路径名
                ' The extension is the text after the last dot, lower-cased: "D:\seal.BMP" gives
                ' "bmp". An .sgn file is still listed below, only not previewed.
                If LCase(strImgFile.Substring(strImgFile.LastIndexOf(".") + 1)) <> "sgn" Then
                    Dim oldImg As Image = picSignImg.Image
                    ' Image.FromFile throws on an unreadable image, which lands in the Catch; the
                    ' old image is disposed only after the new one has loaded.
                    picSignImg.Image = Image.FromFile(strImgFile)
                    If Not oldImg Is Nothing Then
                        oldImg.Dispose()
                    End If
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_NoSuppImgDisplay"), MsgBoxStyle.Information)
                End If

                ' Walks backwards so a removal does not shift items not yet visited; any item
                ' whose text contains the new extension, e.g. "old.bmp" for "bmp", is replaced.
                For i As Integer = lvSign.Items.Count - 1 To 0 Step -1   '如果该用户存在同类型的章，则自动先从列表中删掉
                    extension = LCase(strImgFile.Substring(strImgFile.LastIndexOf(".") + 1))
                    If InStr(lvSign.Items(i).Text, extension) > 0 Then
                        lvSign.Items(i).Remove()
                    End If
                Next

                Dim newItem As ListViewItem = lvSign.Items.Add(My.Computer.FileSystem.GetName(strImgFile))
                ' A non-empty Tag marks the item as a local file that Apply still has to upload.
                newItem.Tag = strImgFile
                cmdUpdate.Enabled = True
                bDirty = True
                newItem.Selected = True
            End If
        Catch
            ' With the path cleared Apply reports that no file was chosen; no item is added
            ' because the exception skips that step.
            strImgFile = ""
            MsgBox(ResourceComm.GetResourceInfo("M_NoSuppImgDisplay"), MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Ending the dialog by its result keeps the form alive so the caller can still read Tag and
    ''' HasSign (under Mono, Hide would leave the calling property dialog disabled).
    ''' </summary>
    Private Sub CmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        '取消对数字印章的修改
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.Click

        Dim filePath As String
        Dim resid As String

        ' Only checks that a file was chosen; the loop then uploads every item whose Tag still
        ' holds a local path.
        If Trim(strImgFile) = "" Then
            '提示对话框（请先选择数字印章文件！）
            MsgBox(ResourceComm.GetResourceInfo("M_NoUpdSignFile"), MsgBoxStyle.Information)
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            For i As Integer = 0 To lvSign.Items.Count - 1
                If Not lvSign.Items(i).Tag Is Nothing Then

                    filePath = lvSign.Items(i).Tag.ToString
                    ' For an .sgn file the record id is the person's id from
                    ' CommFunc.FreeSignImgID with "__sgn" appended.
                    If LCase(filePath.Substring(filePath.LastIndexOf(".") + 1)) = "sgn" Then  '区分sgn笔迹图型
                        resid = CommFunc.FreeSignImgID(PsnId) & "__sgn"
                    Else
                        resid = CommFunc.FreeSignImgID(PsnId)
                    End If
                    If Not FileLoadFromDB.File_UpLoadtoDB(filePath, resid, "9999", True) Then   '关键调用
                        '提示对话框（更新失败，请检查网络连接！）
                        MsgBox(ResourceComm.GetResourceInfo("M_UpdFailSaCheck"), MsgBoxStyle.Information)
                        ' The item keeps its Tag, so a later Apply retries it; a later success in
                        ' this same loop overwrites "false" with "ok".
                        Me.Tag = "false"   '向调用窗体返回值
                    Else
                        bDirty = True   '给出标示
                        ' The item is now the stored seal, named by its record as Load lists it,
                        ' so it is not uploaded again and Delete removes the record.
                        lvSign.Items(i).Name = resid
                        lvSign.Items(i).Tag = Nothing
                        cmdUpdate.Enabled = False
                        Me.Tag = "ok"
                        HasSign = True  '一定要
                        cmdDel.Enabled = True
                    End If

                End If
            Next
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End If
    End Sub

    Private Sub FrmSignImg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '窗体初始化
        InitText()  '初始化窗口显示文字
        bDirty = False
        ' Setting Tag here means closing without changes still tells the caller whether a seal
        ' exists.
        If HasSign Then
            GetSignatrueImage(PsnId)
            cmdDel.Enabled = True
            Me.Tag = "ok"
        Else
            picSignImg.Refresh()
            cmdDel.Enabled = False
            Me.Tag = "no"
        End If

        If IsSignReadOnly Then
            cmdUpdate.Enabled = False
            cmdOpen.Enabled = False
            cmdDel.Enabled = False
        Else
            cmdUpdate.Enabled = True
            cmdOpen.Enabled = True
        End If

    End Sub

    Private Sub InitText()
        '初始化窗口显示文字 
        cmdDel.Text = ResourceComm.GetResourceInfo("C_delete") & "(&D)"  '"删除(&D)"
        cmdOpen.Text = ResourceComm.GetResourceInfo("C_add") & "(&N)"  '"新增(&N)"
        cmdQuit.Text = ResourceComm.GetResourceInfo("C_exit") & "(&X)"  '"退出(&X)"
        cmdUpdate.Text = ResourceComm.GetResourceInfo("C_application") & "(&A)" '"应用(&A)"
        Me.Text = ResourceComm.GetResourceInfo("T_signstam")   '"数字印章"
    End Sub

    Private Sub GetSignatrueImage(ByRef User As String)
        '从数据库文件系统中取数字印章列表到listview中
        Dim FileList As Collection
        ' Stored seals are looked up under the same key and "9999" argument Apply uploads with;
        ' each item's Name keeps the record id used for delete and download.
        FileList = DocCommFunc.GetSouceFile(CommFunc.FreeSignImgID(User), 9999, "")

        Dim file As String()
        For Each file In FileList
            With lvSign.Items.Add(file(1))  '0--GUID,--1文件名
                .Name = file(0)
            End With
        Next
        If lvSign.Items.Count > 0 Then
            Dim sFileName As String
            sFileName = lvSign.Items(0).Text  '文件名
            ' Only the first item is previewed, and not at all when it is an .sgn file.
            If LCase(sFileName.Substring(sFileName.LastIndexOf(".") + 1)) = "sgn" Then
                Exit Sub '笔迹图片暂时不显示不下载
            End If
            ' sFileName is cleared and then read back as the path of the file downloaded into the
            ' temporary folder.
            sFileName = ""
            If FileLoadFromDB.File_DownLoadFromDB(lvSign.Items(0).Name, sFileName, Define.g_PdmSystem.TempFolder, "9999") Then
                picSignImg.Image = Image.FromFile(sFileName)
            End If
        End If


    End Sub

    Private Sub FrmSignImg_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Image.FromFile keeps its source file open until the image is disposed, so this releases
        ' the chosen or downloaded file.
        If Not picSignImg.Image Is Nothing Then
            picSignImg.Image.Dispose()
        End If
    End Sub

    Private Sub lvSign_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSign.DoubleClick
        If lvSign.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim strFileName As String
        Dim sealFileName As String = lvSign.FocusedItem.Text
        If LCase(sealFileName.Substring(sealFileName.LastIndexOf(".") + 1)) = "sgn" Then
            MsgBox(ResourceComm.GetResourceInfo("M_NoSuppImgDisplay"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not picSignImg.Image Is Nothing Then
            picSignImg.Image.Dispose()
            picSignImg.Image = Nothing
        End If
        ' A stored item, with no Tag, is downloaded by its record id; a local item is shown from
        ' the path kept in its Tag.
        If lvSign.FocusedItem.Tag Is Nothing Then
            If Not FileLoadFromDB.File_DownLoadFromDB(lvSign.FocusedItem.Name, strFileName, Define.g_PdmSystem.TempFolder, "9999") Then
                MsgBox(ResourceComm.GetResourceInfo("M_SignImgDwFail"), MsgBoxStyle.Information)
                Exit Sub
            End If
        Else
            strFileName = lvSign.FocusedItem.Tag.ToString
        End If

        picSignImg.Image = Image.FromFile(strFileName)

    End Sub
End Class

' Shows a dialog where the user picks a folder, lists that folder's documents checked out by the
' current user, and passes the caller's file to FrmDocAttrEdit as either a new document or an
' update to a listed one. The chosen folder's name and id are kept in FenmeNoConfig.ini under a
' section named after the form. Load reads them back and fills the list. Closing writes them
' again. The caller must set fileName before showing the form.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class FrmDocPutIn
    ''' <summary>
    ''' Set by the caller and forwarded unchanged to FrmDocAttrEdit on both the add and update
    ''' paths.
    ''' </summary>
    Public fileName As String

    Private Sub FrmDocPutIn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim folderId As String

        ' Saving happens only when a folder is chosen, so closing with none selected leaves the
        ' previously stored folder in place.
        If Me.FolderTree1.Text <> "" Then
            folderId = Me.FolderTree1.Tag.ToString
            PDMDeclare.WritePrivateProfileString(Me.Name & "__folder", "name", Me.FolderTree1.Text, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            PDMDeclare.WritePrivateProfileString(Me.Name & "__folder", "id", folderId, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        End If
    End Sub

    Private Sub FrmDocAttrEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTemp As String

        InitText()

        '寻找文件夹树
        Me.FolderTree1.InitControl()

        '恢复上次使用的文件夹
        strTemp = Space(128)
        ' The API writes a null-terminated value into the 128-space buffer. Cutting at the first
        ' Chr(0) keeps only the value, e.g. "Docs" & Chr(0) gives InStr = 5 and Left returns 4
        ' characters.
        PDMDeclare.GetPrivateProfileString(Me.Name & "__folder", "name", "", strTemp, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        Me.FolderTree1.Text = Strings.Left(strTemp, InStr(strTemp, Chr(0)) - 1)

        strTemp = Space(128)
        PDMDeclare.GetPrivateProfileString(Me.Name & "__folder", "id", "", strTemp, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        Me.FolderTree1.Tag = Strings.Left(strTemp, InStr(strTemp, Chr(0)) - 1)

        If Me.FolderTree1.Text <> "" Then
            ' Calls the handler directly so the list is filled for the restored folder without the
            ' user reselecting it.
            FolderTree1_EditValueChanged(Me.FolderTree1, New System.EventArgs)
        End If

    End Sub
    Private Sub InitText()
        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.cmdOk.Text = ResourceComm.GetResourceInfo("C_New")
        Me.Label2.Text = ResourceComm.GetResourceInfoReplace("M_PSlctD")
        Me.GroupBox2.Text = ResourceComm.GetResourceInfo("M_TheUserTheT")
        Me.ColumnHeader1.Text = ResourceComm.GetResourceInfo("C_id")
        Me.ColumnHeader2.Text = ResourceComm.GetResourceInfo("C_rev")
        Me.ColumnHeader3.Text = ResourceComm.GetResourceInfo("C_type")
        Me.ColumnHeader4.Text = ResourceComm.GetResourceInfo("C_name")
        Me.ColumnHeader6.Text = ResourceComm.GetResourceInfo("C_createDate")
        Me.ColumnHeader7.Text = ResourceComm.GetResourceInfo("C_defproassebm")
        Me.cmdUpdate.Text = ResourceComm.GetResourceInfo("C_update")
        Me.Text = ResourceComm.GetResourceInfo("M_TSubmit")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Me.FolderTree1.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PSlctDThenOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Hiding first and closing after the modal child returns means this form's FormClosing
        ' still runs and saves the folder choice.
        Me.Hide()
        Dim frmNewDoc As FrmDocAttrEdit
        frmNewDoc = New FrmDocAttrEdit
        frmNewDoc.Oper = PDMGlobal.OpType.Add
        ' The tree's Tag holds the folder id, either from the ini file or from the tree control.
        frmNewDoc.folderId = Me.FolderTree1.Tag
        frmNewDoc.fileName = fileName
        frmNewDoc.ShowDialog()

        Me.Close()
    End Sub

    Private Sub FolderTree1_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderTree1.EditValueChanged
        If Me.FolderTree1.Tag Is Nothing = False Then
            Dim strDocObj As String()
            Dim colDocObjs As Collection
            Dim i As Integer
            Dim lvi As ListViewItem
            Dim pdmFolder As PDMFolder

            '添加私有文档
            Me.lvFile.Items.Clear()

            ' Tag is converted implicitly to Integer because GetFolderObj takes the folder id as a
            ' number.
            i = Me.FolderTree1.Tag

            pdmFolder = New PDMFolder
            colDocObjs = pdmFolder.GetFolderObj(i, "doc")

            For Each strDocObj In colDocObjs
                ' A row is shown only if field 6 matches the localized checked-out text, field 7
                ' matches the current user ignoring case, and field 10 is "0".
                If strDocObj(6) = ResourceComm.GetResourceInfo("C_checkout") And LCase(strDocObj(7)) = LCase(Define.g_PdmSystem.CurUser) And strDocObj(10) = "0" Then
                    lvi = Me.lvFile.Items.Add(strDocObj(0))
                    lvi.SubItems.Add(strDocObj(1))
                    lvi.SubItems.Add(strDocObj(2))
                    lvi.SubItems.Add(strDocObj(3))
                    ' Fields 4 and 7 are skipped, so fields 5 and 8 fill the created-date and last
                    ' columns.
                    lvi.SubItems.Add(strDocObj(5))
                    lvi.SubItems.Add(strDocObj(8))
                    ' Field 9 is kept in the Tag and later passed on as docTypeId when updating.
                    lvi.Tag = strDocObj(9)
                End If
            Next
        End If
    End Sub
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim frmNewDoc As FrmDocAttrEdit
        Dim strDocOid As String
        Dim strCheckOutUser As String = Nothing
        Dim strStatus As String = Nothing
        Dim blnlocked As Boolean

        If Me.lvFile.FocusedItem Is Nothing = True Then
            MsgBox(ResourceComm.GetResourceInfo("M_PSlctTThenModify"), MsgBoxStyle.Information)
            Exit Sub
        End If

        strDocOid = Me.lvFile.FocusedItem.Text

        ' Passes the document id and the revision from the second column. A False result stops the
        ' update with a message.
        blnlocked = BrlCommFunc.CheckObjEdit(strDocOid, Me.lvFile.FocusedItem.SubItems(1).Text, strCheckOutUser, strStatus, False)

        If blnlocked = False Then
            MsgBox(ResourceComm.GetResourceInfo("M_THadWorkfwNMdOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Me.Hide()
        frmNewDoc = New FrmDocAttrEdit
        frmNewDoc.Oper = PDMGlobal.OpType.Modify
        frmNewDoc.folderId = Me.FolderTree1.Tag
        frmNewDoc.fileName = fileName
        ' The id, revision and type id all come from the focused row, so the edit form works on
        ' the exact revision shown.
        frmNewDoc.docOid = Me.lvFile.FocusedItem.Text
        frmNewDoc.docVer = Me.lvFile.FocusedItem.SubItems(1).Text
        frmNewDoc.docTypeId = Me.lvFile.FocusedItem.Tag.ToString
        frmNewDoc.ShowDialog()

        Me.Close()
    End Sub
End Class

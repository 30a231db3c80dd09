' Lists the document types that folder FolderId allows, so FolderId must be set before the form
' loads. Each row shows the type name with the id in its second column. OK copies the selected
' row's id into DocTypeId and closes with OK.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
''' <summary>选择新建零件时关联文档的类型（文件夹允许的文档类型）</summary>
Public Class FrmSelectDocType
    Public FolderId As Integer
    ''' <summary>选定的文档类型id</summary>
    Public DocTypeId As String

    Private Sub FrmSelectDocType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each typeId As Object In (New Evvovo.FenmeNo.BRL.Folder.FolderDocType).GetFolderType(FolderId, "doc")
            lstDocType.Items.Add(New ListViewItem(New String() {Define.g_DocType.GetTypeName(CStr(typeId)), CStr(typeId)}))
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' With no row selected the dialog stays open.
        If lstDocType.SelectedItems.Count = 0 Then Exit Sub
        DocTypeId = lstDocType.SelectedItems(0).SubItems(1).Text
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

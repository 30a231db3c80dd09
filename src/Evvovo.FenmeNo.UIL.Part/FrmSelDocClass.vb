''' <summary>选择要提取标题栏和明细表的图纸文件及其文档类型（文件夹允许的类型）</summary>
Public Class FrmSelDocClass
    Inherits FrmSelectDocType
    Public FileNameStr As String
    Public DocClassID As String
    Public ArrPDMdict() As Evvovo.FenmeNo.Common.Declare.PDMGlobal.pdmDict

    Private Sub cmdOK_ClickFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' An empty DocTypeId means no type has been picked, so the click does nothing.
        If DocTypeId = "" Then Exit Sub
        Dim dlg As New OpenFileDialog
        ' Cancelling the file dialog sets DialogResult back to None so the form stays open for
        ' another try.
        If dlg.ShowDialog(Me) <> DialogResult.OK Then
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If
        FileNameStr = dlg.FileName
        DocClassID = DocTypeId
        NewInitPDMDict(DocClassID, ArrPDMdict, False, "", True, False)
        Me.Tag = "OK"
    End Sub
End Class

' Lists the stored report templates and lets the user upload or delete them. Adding asks for an
' .xls file and passes its path to FrmReportDotAdd. The list is rebuilt from GetAllReportDots on
' load, when the add dialog sets IsClick, and after every delete attempt.
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' 功能描述:报表模板管理(列出模板，上传、删除)
''' </summary>
Friend Class FrmReportDot

    Private Sub FrmReportDot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("C_ReportTemManage")
        LvDot.Columns.Add(ResourceComm.GetResourceInfo("C_templateID"), 150)
        LvDot.Columns.Add(ResourceComm.GetResourceInfo("C_templatename"), 150)
        LvDot.Columns.Add(ResourceComm.GetResourceInfo("C_templFile"), 150)
        CmdAdd.Text = ResourceComm.GetResourceInfo("C_addreptem")
        CmdDel.Text = ResourceComm.GetResourceInfo("M_delreptem")
        CmdClose.Text = ResourceComm.GetResourceInfo("C_close")
        InitLvDot()
    End Sub

    Private Sub InitLvDot()
        LvDot.Items.Clear()
        For Each cls As Collection In ReportParameter.ReportBrl.GetAllReportDots()
            ' Entries are read by position 1 to 3, because Collection indexes start at 1.
            LvDot.Items.Add(New ListViewItem(New String() {cls(1), cls(2), cls(3)}))
        Next
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Excel (*.xls)|*.xls"
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim frm As New FrmReportDotAdd
        frm.FileName = dlg.FileName
        frm.ShowDialog()
        ' IsClick is read before Dispose, and the list is reloaded only when the add dialog sets
        ' it.
        If frm.IsClick Then InitLvDot()
        frm.Dispose()
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If LvDot.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox(ResourceComm.GetResourceInfo("M_confdelreptem"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ' The first column of the first selected row is the id passed to DeleteReportDot. Any
        ' non-empty return is shown as a message.
        Dim msg As String = ReportParameter.ReportBrl.DeleteReportDot(LvDot.SelectedItems(0).Text)
        If msg <> "" Then MsgBox(msg, MsgBoxStyle.Information)
        InitLvDot()
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class

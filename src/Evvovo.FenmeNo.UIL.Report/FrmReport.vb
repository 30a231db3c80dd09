' Lists the defined report types and lets the user add or delete them. Each row shows the type's
' oid, template name and template file. The list is rebuilt from GetAllReports on load, after the
' new-report dialog is accepted, and after every delete attempt, whether or not that attempt
' succeeded.
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' 功能描述:报表类型定义(列出报表类型，新建、删除)
''' </summary>
Friend Class FrmReport

    Private Sub FrmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("C_newreporttype")
        LvReport.Columns.Add(ResourceComm.GetResourceInfo("C_reptypeid"), 150)
        LvReport.Columns.Add(ResourceComm.GetResourceInfo("C_reptypename"), 150)
        LvReport.Columns.Add(ResourceComm.GetResourceInfo("C_templFile"), 150)
        CmdNew.Text = ResourceComm.GetResourceInfo("C_add")
        CmdDel.Text = ResourceComm.GetResourceInfo("C_delete")
        CmdClose.Text = ResourceComm.GetResourceInfo("C_close")
        InitLvReport()
    End Sub

    Private Sub InitLvReport()
        LvReport.Items.Clear()
        For Each cls As Collection In ReportParameter.ReportBrl.GetAllReports()
            ' The collection is read by the keys "oid", "dotname" and "dotfilename", and they fill
            ' the columns in that order.
            LvReport.Items.Add(New ListViewItem(New String() {cls("oid"), cls("dotname"), cls("dotfilename")}))
        Next
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Dim frm As New FrmReportView
        frm.StrType = "new"
        frm.Text = ResourceComm.GetResourceInfo("C_newreporttype")
        ' The three Init calls fill the dialog's lists before it is shown. IsAcceptable is read
        ' before Dispose.
        frm.InitCbClsId()
        frm.InitCombodot()
        frm.InitcbType()
        frm.ShowDialog()
        If frm.IsAcceptable Then InitLvReport()
        frm.Dispose()
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If LvReport.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox(ResourceComm.GetResourceInfo("M_confdelreport"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        ' Only the first selected row is deleted, with its first column, the oid, as the key. Any
        ' non-empty return is shown as a message.
        Dim msg As String = ReportParameter.ReportBrl.DeleteReport(LvReport.SelectedItems(0).Text)
        If msg <> "" Then MsgBox(msg, MsgBoxStyle.Information)
        InitLvReport()
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class

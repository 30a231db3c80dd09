' Collects a template ID and name and saves them as a new report template through
' ReportParameter.ReportBrl.SaveReportDot in "add" mode, together with FileName. The caller sets
' FileName before showing the form and reads IsClick after it closes.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.Common.Resource

Friend Class FrmReportDotAdd
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Passed to SaveReportDot unchanged; Cancel resets it to "".
    ''' </summary>
    Friend FileName As String
    ''' <summary>
    ''' Becomes True only after a successful save.
    ''' </summary>
    Friend IsClick As Boolean = False
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        FileName = ""
        Me.Close()
    End Sub

    Private Sub CmdOK_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Try
            Dim TemplateID As String = Trim(Me.txtReportDotID.Text)
            Dim TemplateName As String = Trim(Me.txtReportDotName.Text)

            ' Limits apply after trimming, so " ABC " counts as 3 characters; an overlong value
            ' clears only its own box and keeps the form open.
            If TemplateID.Length > 32 Then
                MsgBox(ResourceComm.GetResourceInfo("M_temidtoolong"), MsgBoxStyle.Information)
                Me.txtReportDotID.Text = ""
                Exit Sub
            ElseIf TemplateName.Length > 32 Then
                MsgBox(ResourceComm.GetResourceInfo("M_temnametoolong"), MsgBoxStyle.Information)
                Me.txtReportDotName.Text = ""
                Exit Sub
            End If

            Dim StrFindInfo As String = ReportParameter.ReportBrl.SaveReportDot(TemplateID, TemplateName, FileName, "add")
            ' An empty return means success; any other text is shown and both boxes are cleared
            ' for another try.
            If StrFindInfo = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_addreptemsucc"), MsgBoxStyle.Information)
                IsClick = True
                Me.Close()
            Else
                MsgBox(StrFindInfo + ResourceComm.GetResourceInfo("M_temidornametl"), MsgBoxStyle.Information)
                Me.txtReportDotID.Text = ""
                Me.txtReportDotName.Text = ""
            End If

        Catch ex As Exception
            ' IsClick stays unchanged and the form stays open.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub FrmReportDotAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' "(&O)" and "(&C)" give the localized captions Alt+O and Alt+C access keys.
        CmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        Label2.Text = ResourceComm.GetResourceInfo("C_templatename") + "："
        Label1.Text = ResourceComm.GetResourceInfo("C_templateID") + "："
        Me.Text = ResourceComm.GetResourceInfo("C_addreptem")
    End Sub
End Class

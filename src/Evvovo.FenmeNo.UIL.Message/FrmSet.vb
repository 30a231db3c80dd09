' Edits three per-user message settings held by MessageCommFunc: how many days of messages to
' show, whether a popup box appears, and whether a sound plays. Load copies the current values
' into the controls. OK writes them back and closes with DialogResult.OK. Cancel closes through
' its preset DialogResult without writing anything.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Message

''' <summary>
''' 个人设置：消息显示天数、是否弹出提示框、是否声音提示（MessageCommFunc 的注册表设置）。确定时返回 DialogResult.OK。
''' </summary>
Public Class FrmSet
    Inherits CustomMsgForm
    Public WithEvents LblDays As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    ''' <summary>
    ''' Allowed day counts run from 1 to 3650.
    ''' </summary>
    Public WithEvents NumDays As New NumericUpDown With {.Location = New Point(150, 12), .Width = 60, .Minimum = 1, .Maximum = 3650}
    Public WithEvents ChkBox As New CheckBox With {.Location = New Point(12, 44), .Width = 200}
    Public WithEvents ChkVoice As New CheckBox With {.Location = New Point(12, 70), .Width = 200}
    Public WithEvents CmdOk As New Button With {.Location = New Point(50, 104), .Size = New Size(75, 23)}
    Public WithEvents CmdCancel As New Button With {.Location = New Point(135, 104), .Size = New Size(75, 23), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        ClientSize = New Size(224, 138)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange(New Control() {LblDays, NumDays, ChkBox, ChkVoice, CmdOk, CmdCancel})
        AcceptButton = CmdOk
        CancelButton = CmdCancel
    End Sub

    Private Sub FrmSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("T_perSetting")
        LblDays.Text = ResourceComm.GetResourceInfo("C_dayTip") & "(" & ResourceComm.GetResourceInfo("C_day") & ")"
        ChkBox.Text = ResourceComm.GetResourceInfo("C_Popbox")
        ChkVoice.Text = ResourceComm.GetResourceInfo("T_mesTip")
        CmdOk.Text = ResourceComm.GetResourceInfo("C_Fix")
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        ' Max keeps a stored value below 1, such as 0, from being assigned below Minimum, which
        ' NumericUpDown rejects.
        NumDays.Value = Math.Max(1, MessageCommFunc.MsgDays)
        ' A stored 1 means on. Any other value leaves the box unchecked.
        ChkBox.Checked = (MessageCommFunc.ShowMsgBox = 1)
        ChkVoice.Checked = (MessageCommFunc.MsgVoice = 1)
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        MessageCommFunc.MsgDays = CInt(NumDays.Value)
        ' Writes 1 for on and 2 for off.
        MessageCommFunc.ShowMsgBox = IIf(ChkBox.Checked, 1, 2)
        MessageCommFunc.MsgVoice = IIf(ChkVoice.Checked, 1, 2)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

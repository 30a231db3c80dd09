' Lets the user choose an integration type and hands the choice back through the public
' integrateType field. On load, captions come from resource lookups, except the two check box
' labels, which are fixed text. OK turns the checked boxes into a type value, and Cancel asks for
' confirmation before closing.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource

Public Class FrmIntegrateTypeSelect

    ''' <summary>
    ''' The caller reads this after the dialog closes with OK. It keeps its prior value when neither
    ''' box is checked.
    ''' </summary>
    Public integrateType As PDMGlobal.IntegrateType

    Private Sub FrmIntegrateTypeSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
    End Sub

    Private Sub InitText()

        Me.Text = ResourceComm.GetResourceInfo("T_FrmIntegrateTypeSelect")
        Me.GroupBoxSelect.Text = ResourceComm.GetResourceInfo("C_SelectIntegrateType")
        Me.ButtonOK.Text = ResourceComm.GetResourceInfo("C_Fix")
        ButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")

        CheckBoxK3.Text = "金蝶K3"
        CheckBoxU8.Text = "用友U8"
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' U8 is tested first, so when both boxes are checked the result is U8, not K3.
        If Me.CheckBoxU8.Checked = True Then
            Me.integrateType = PDMGlobal.IntegrateType.U8
        Else
            If Me.CheckBoxK3.Checked = True Then
                Me.integrateType = PDMGlobal.IntegrateType.K3
            End If
        End If
        ' OK is set whether or not any box is checked.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Only a Yes answer closes the dialog. Closing a dialog shown modally without setting
        ' DialogResult yields Cancel, while No leaves it open.
        If MsgBox(ResourceComm.GetResourceInfo("M_CancelSelectIntegrateTypePrompt"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
End Class

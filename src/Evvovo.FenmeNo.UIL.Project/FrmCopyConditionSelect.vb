' A dialog that lets the user pick which task properties to clear when copying. The caller sets
' the public flags before showing it and reads them back after it closes with DialogResult.OK. On
' load it applies localized captions. If ClearTaskActor is already True, the actor option is
' locked on. OK copies only the four task checkboxes into the task flags.
Imports Evvovo.FenmeNo.Common.Resource

Public Class FrmCopyConditionSelect

    Private Sub FrmCopyConditionSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        ' When the caller presets this flag, the box is forced checked and disabled, so the user
        ' cannot keep the leader.
        If ClearTaskActor Then
            CheckBoxTaskActor.Checked = True
            CheckBoxTaskActor.Enabled = False
        End If
    End Sub

    Private Sub InitText()
        ButtonOk.Text = ResourceComm.GetResourceInfo("C_confirm")
        ButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        GroupBox2.Text = ResourceComm.GetResourceInfo("C_taskproperty")
        CheckBoxTaskActor.Text = ResourceComm.GetResourceInfo("C_clearleader")
        CheckBoxTaskPreStartTime.Text = ResourceComm.GetResourceInfo("C_clearstarttime")
        CheckBoxTaskPreEndTime.Text = ResourceComm.GetResourceInfo("C_clearendtime")
        CheckBoxTaskRemark.Text = ResourceComm.GetResourceInfo("C_clearnote")


        Me.Text = ResourceComm.GetResourceInfo("T_copyset")
    End Sub

    '项目属性

    Public ClearPrjActor As Boolean
    ''' <summary>
    ''' No code in this form writes these project flags, so they keep whatever value the caller
    ''' assigned.
    ''' </summary>
    Public ClearPrjOrg As Boolean
    Public ClearPrjPreStartTime As Boolean
    Public ClearPrjPreEndTime As Boolean
    Public ClearPrjRemark As Boolean

    '任务属性
    Public ClearTaskActor As Boolean
    Public ClearTaskPreStartTime As Boolean
    Public ClearTaskPreEndTime As Boolean
    Public ClearTaskRemark As Boolean

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' This overwrites each caller preset with the checkbox state. A locked actor box therefore
        ' stays True.
        ClearTaskActor = CheckBoxTaskActor.Checked
        ClearTaskPreEndTime = CheckBoxTaskPreEndTime.Checked
        ClearTaskPreStartTime = CheckBoxTaskPreStartTime.Checked
        ClearTaskRemark = CheckBoxTaskRemark.Checked
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing without setting OK leaves every flag as the caller set it, and the dialog reports
    ''' Cancel.
    ''' </summary>
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class

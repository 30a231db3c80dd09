' A dialog for changing one task's completion percentage. The caller sets TaskId and
' TaskCompletePercent before showing it, and load copies that percent into the spinner. On OK the
' user confirms, then the task is loaded by id and its Progress is saved. The new value is written
' back to TaskCompletePercent for the caller.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class FrmModifyPercent
    Public TaskId As String
    Public TaskCompletePercent As Integer
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' The Decimal spinner value is converted implicitly to Integer.
        Dim completePercent As Integer = NumericUpDownPercent.Value

        ' Declining this confirmation leaves the dialog open with nothing saved.
        If MsgBox(ResourceComm.GetResourceInfo("M_confupdtaskcom") & "【" & completePercent & "%】" & ResourceComm.GetResourceInfo("M_ma") & "?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            Dim objTask As New PDMTask
            ' Single quotes are doubled so the id fits inside the SQL string literal, for example
            ' O'Neil becomes O''Neil.
            objTask.DbSelect("where id ='" & Replace(TaskId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
            objTask.Progress = completePercent
            objTask.Update()

            TaskCompletePercent = completePercent

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub FrmModifyPercent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        ' NumericUpDown throws if the value is outside its Minimum and Maximum, so the caller must
        ' pass an in-range percent.
        NumericUpDownPercent.Value = TaskCompletePercent
    End Sub

    Private Sub InitText()
        Label1.Text = ResourceComm.GetResourceInfo("C_taskcompercent") & "(%)："
        ButtonOk.Text = ResourceComm.GetResourceInfo("C_confirm")
        ButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_taskcompercent")
    End Sub

End Class

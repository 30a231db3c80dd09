''' <summary>
''' Dialog that accepts a new step ID and reports the outcome through Tag: "1" means a non-blank,
''' changed value was confirmed, and "0" means anything else. Load starts Tag at "0", OK sets "1"
''' only after validation, and FormClosing turns any value other than "1" back into "0".
''' </summary>
Public Class FrmModifyStepID

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Blank input returns early so the form stays open with Tag still "0".
        If TxtNewStepID.Text.Trim = "" Then
            MsgBox("步骤不允许为空，请输入后确定。", MsgBoxStyle.Information)
            TxtNewStepID.Focus()
            Exit Sub
        End If
        ' Both sides are trimmed, so "A1 " against "A1" counts as unchanged and the form closes
        ' with Tag "0".
        If lblOldStep.Text.Trim = TxtNewStepID.Text.Trim Then
            MsgBox("原步骤和新步骤完全一样，没有修改。", MsgBoxStyle.Information)
        Else
            Me.Tag = "1"
        End If


        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub FrmModifyStepID_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel, Escape and the window close button all end here with Tag "0". This relies on
        ' Load having set Tag first.
        If Me.Tag.ToString <> "1" Then
            Me.Tag = "0"
        End If
    End Sub

    Private Sub FrmModifyStepID_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes through the same validation as the OK button.
            Call btnOk_Click(sender, e)
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub FrmModifyStepID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Tag = "0"
    End Sub
End Class

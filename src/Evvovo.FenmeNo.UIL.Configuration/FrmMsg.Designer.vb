<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMsg
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmdUsed = New System.Windows.Forms.Button
        Me.CmdUnused = New System.Windows.Forms.Button
        Me.CmdAll = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.CmdUsed.Location = New System.Drawing.Point(12, 12)
        Me.CmdUsed.Name = "CmdUsed"
        Me.CmdUsed.Size = New System.Drawing.Size(75, 23)
        Me.CmdUnused.Location = New System.Drawing.Point(93, 12)
        Me.CmdUnused.Name = "CmdUnused"
        Me.CmdUnused.Size = New System.Drawing.Size(75, 23)
        Me.CmdAll.Location = New System.Drawing.Point(174, 12)
        Me.CmdAll.Name = "CmdAll"
        Me.CmdAll.Size = New System.Drawing.Size(75, 23)
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(255, 12)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(342, 47)
        Me.Controls.Add(Me.CmdUsed)
        Me.Controls.Add(Me.CmdUnused)
        Me.Controls.Add(Me.CmdAll)
        Me.Controls.Add(Me.CmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMsg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents CmdUsed As System.Windows.Forms.Button
    Friend WithEvents CmdUnused As System.Windows.Forms.Button
    Friend WithEvents CmdAll As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class

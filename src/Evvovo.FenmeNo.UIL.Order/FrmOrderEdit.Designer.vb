<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderEdit
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvPsm = New System.Windows.Forms.DataGridView
        Me.cmdSave = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.dgvPsm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPsm.AllowUserToAddRows = False
        Me.dgvPsm.Columns.Add("superid", "父部件")
        Me.dgvPsm.Columns.Add("superver", "版本")
        Me.dgvPsm.Columns.Add("subid", "子部件")
        Me.dgvPsm.Columns.Add("subver", "版本")
        Me.dgvPsm.Columns.Add("subnum", "数量")
        For i As Integer = 0 To 3
            Me.dgvPsm.Columns(i).ReadOnly = True
        Next
        Me.dgvPsm.Name = "dgvPsm"
        Me.cmdSave.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdSave.Text = "保存"
        Me.cmdSave.Name = "cmdSave"
        Me.ClientSize = New System.Drawing.Size(560, 360)
        Me.Controls.Add(Me.dgvPsm)
        Me.Controls.Add(Me.cmdSave)
        Me.Name = "FrmOrderEdit"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents dgvPsm As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSave As System.Windows.Forms.Button
End Class

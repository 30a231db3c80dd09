<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPartStructure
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
        Me.TvPart = New System.Windows.Forms.TreeView
        Me.SuspendLayout()
        '
        'TvPart
        '
        Me.TvPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvPart.Name = "TvPart"
        '
        'FrmPartStructure
        '
        Me.ClientSize = New System.Drawing.Size(400, 500)
        Me.Controls.Add(Me.TvPart)
        Me.Name = "FrmPartStructure"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "零件结构"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents TvPart As System.Windows.Forms.TreeView
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocMarkup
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
        Me.DataObjectControl1 = New Evvovo.FenmeNo.UIL.DataObject.DataObjectControl
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonView = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPostil = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonView, Me.ToolStripButtonPostil, Me.ToolStripButtonExit})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButtonView
        '
        Me.ToolStripButtonView.Name = "ToolStripButtonView"
        Me.ToolStripButtonView.Text = "浏览"
        '
        'ToolStripButtonPostil
        '
        Me.ToolStripButtonPostil.Name = "ToolStripButtonPostil"
        Me.ToolStripButtonPostil.Text = "批注"
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Text = "退出"
        '
        'DataObjectControl1
        '
        Me.DataObjectControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataObjectControl1.Name = "DataObjectControl1"
        '
        'FrmDocMarkup
        '
        Me.ClientSize = New System.Drawing.Size(600, 480)
        Me.Controls.Add(Me.DataObjectControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmDocMarkup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents DataObjectControl1 As Evvovo.FenmeNo.UIL.DataObject.DataObjectControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPostil As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
End Class

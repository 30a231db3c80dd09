<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCreateData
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
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataObjectControl1
        '
        Me.DataObjectControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataObjectControl1.Name = "DataObjectControl1"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.cmdOK)
        Me.pnlButtons.Controls.Add(Me.cmdCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Height = 40
        Me.pnlButtons.Name = "pnlButtons"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(380, 8)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 24)
        Me.cmdOK.Text = "确定"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(470, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 24)
        Me.cmdCancel.Text = "取消"
        '
        'FrmCreateData
        '
        Me.ClientSize = New System.Drawing.Size(600, 480)
        Me.Controls.Add(Me.DataObjectControl1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "FrmCreateData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DataObjectControl1 As Evvovo.FenmeNo.UIL.DataObject.DataObjectControl
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

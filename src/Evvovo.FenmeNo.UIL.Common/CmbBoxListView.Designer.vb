<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CmbBoxListView
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtCounter = New System.Windows.Forms.TextBox
        Me.cmdDrop = New System.Windows.Forms.Button
        Me.lvCounter = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'txtCounter
        '
        Me.txtCounter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCounter.Name = "txtCounter"
        Me.txtCounter.ReadOnly = True
        Me.txtCounter.TabIndex = 0
        '
        'cmdDrop
        '
        Me.cmdDrop.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdDrop.Name = "cmdDrop"
        Me.cmdDrop.Size = New System.Drawing.Size(20, 21)
        Me.cmdDrop.TabIndex = 1
        Me.cmdDrop.Text = "▼"
        '
        'lvCounter
        '
        Me.lvCounter.Columns.Add("计数器", 90)
        Me.lvCounter.Columns.Add("前缀", 60)
        Me.lvCounter.Columns.Add("备注", 120)
        Me.lvCounter.FullRowSelect = True
        Me.lvCounter.HideSelection = False
        Me.lvCounter.MultiSelect = False
        Me.lvCounter.Name = "lvCounter"
        Me.lvCounter.Size = New System.Drawing.Size(290, 150)
        Me.lvCounter.View = System.Windows.Forms.View.Details
        '
        'CmbBoxListView
        '
        Me.Controls.Add(Me.txtCounter)
        Me.Controls.Add(Me.cmdDrop)
        Me.Name = "CmbBoxListView"
        Me.Size = New System.Drawing.Size(228, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Public WithEvents txtCounter As System.Windows.Forms.TextBox
    Friend WithEvents cmdDrop As System.Windows.Forms.Button
    Friend WithEvents lvCounter As System.Windows.Forms.ListView
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PDMBrowser
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PDMBrowser))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonShowToolbar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonMainToAttach = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonBackColor = New System.Windows.Forms.ToolStripButton
        Me.ColorDialog = New System.Windows.Forms.ColorDialog
        Me.LbInfo = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonShowToolbar, Me.ToolStripSeparator1, Me.ToolStripButtonMainToAttach, Me.ToolStripButtonBackColor})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(483, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonShowToolbar
        '
        Me.ToolStripButtonShowToolbar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonShowToolbar.Image = CType(resources.GetObject("ToolStripButtonShowToolbar.Image"), System.Drawing.Image)
        Me.ToolStripButtonShowToolbar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonShowToolbar.Name = "ToolStripButtonShowToolbar"
        Me.ToolStripButtonShowToolbar.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonShowToolbar.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonMainToAttach
        '
        Me.ToolStripButtonMainToAttach.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonMainToAttach.Image = CType(resources.GetObject("ToolStripButtonMainToAttach.Image"), System.Drawing.Image)
        Me.ToolStripButtonMainToAttach.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonMainToAttach.Name = "ToolStripButtonMainToAttach"
        Me.ToolStripButtonMainToAttach.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonMainToAttach.Text = "ToolStripButton2"
        Me.ToolStripButtonMainToAttach.Visible = False
        '
        'ToolStripButtonBackColor
        '
        Me.ToolStripButtonBackColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonBackColor.Image = CType(resources.GetObject("ToolStripButtonBackColor.Image"), System.Drawing.Image)
        Me.ToolStripButtonBackColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonBackColor.Name = "ToolStripButtonBackColor"
        Me.ToolStripButtonBackColor.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonBackColor.Text = "ToolStripButton3"
        '
        'LbInfo
        '
        Me.LbInfo.AutoSize = True
        Me.LbInfo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LbInfo.Location = New System.Drawing.Point(122, 134)
        Me.LbInfo.Name = "LbInfo"
        Me.LbInfo.Size = New System.Drawing.Size(0, 12)
        Me.LbInfo.TabIndex = 3
        Me.LbInfo.Visible = False
        '
        'PDMBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LbInfo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "PDMBrowser"
        Me.Size = New System.Drawing.Size(483, 353)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonShowToolbar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonMainToAttach As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonBackColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents LbInfo As System.Windows.Forms.Label

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmManualCFG
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmManualCFG))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbCreateBom = New System.Windows.Forms.ToolStripButton
        Me.TsbCancel = New System.Windows.Forms.ToolStripButton
        Me.LvPart = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 464)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(682, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(131, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbCreateBom, Me.TsbCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbCreateBom
        '
        Me.TsbCreateBom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbCreateBom.Image = CType(resources.GetObject("TsbCreateBom.Image"), System.Drawing.Image)
        Me.TsbCreateBom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbCreateBom.Name = "TsbCreateBom"
        Me.TsbCreateBom.Size = New System.Drawing.Size(23, 22)
        Me.TsbCreateBom.Text = " "
        '
        'TsbCancel
        '
        Me.TsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbCancel.Image = CType(resources.GetObject("TsbCancel.Image"), System.Drawing.Image)
        Me.TsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbCancel.Name = "TsbCancel"
        Me.TsbCancel.Size = New System.Drawing.Size(23, 22)
        Me.TsbCancel.Text = " "
        '
        'LvPart
        '
        Me.LvPart.CheckBoxes = True
        Me.LvPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvPart.FullRowSelect = True
        Me.LvPart.GridLines = True
        Me.LvPart.Location = New System.Drawing.Point(0, 25)
        Me.LvPart.Name = "LvPart"
        Me.LvPart.Size = New System.Drawing.Size(682, 439)
        Me.LvPart.Sorted = True
        Me.LvPart.TabIndex = 2
        Me.LvPart.UseCompatibleStateImageBehavior = False
        Me.LvPart.View = System.Windows.Forms.View.Details
        '
        'FrmManualCFG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.LvPart)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "FrmManualCFG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbCreateBom As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents LvPart As Evvovo.FenmeNo.BRL.UserControl.CustomListView
End Class

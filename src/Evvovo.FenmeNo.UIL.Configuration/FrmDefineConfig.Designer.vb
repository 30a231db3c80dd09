Imports Evvovo.FenmeNo.BRL.UserControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDefineConfig
    Inherits CustomForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDefineConfig))
        Me.SpContainer = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CmsShortCut = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.TsmModify = New System.Windows.Forms.ToolStripMenuItem
        Me.TsmDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbAdd = New System.Windows.Forms.ToolStripButton
        Me.TsbModify = New System.Windows.Forms.ToolStripButton
        Me.TsbDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbExit = New System.Windows.Forms.ToolStripButton
        Me.TvType = New System.Windows.Forms.TreeView
        Me.LvValue = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.SpContainer.Panel1.SuspendLayout()
        Me.SpContainer.Panel2.SuspendLayout()
        Me.SpContainer.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.CmsShortCut.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SpContainer
        '
        Me.SpContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpContainer.Location = New System.Drawing.Point(0, 25)
        Me.SpContainer.Name = "SpContainer"
        '
        'SpContainer.Panel1
        '
        Me.SpContainer.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SpContainer.Panel2
        '
        Me.SpContainer.Panel2.Controls.Add(Me.GroupBox2)
        Me.SpContainer.Size = New System.Drawing.Size(682, 461)
        Me.SpContainer.SplitterDistance = 253
        Me.SpContainer.SplitterWidth = 1
        Me.SpContainer.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TvType)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(253, 461)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LvValue)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(428, 461)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'CmsShortCut
        '
        Me.CmsShortCut.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmAdd, Me.TsmModify, Me.TsmDel})
        Me.CmsShortCut.Name = "CmsShortCut"
        Me.CmsShortCut.Size = New System.Drawing.Size(95, 70)
        '
        'TsmAdd
        '
        Me.TsmAdd.Name = "TsmAdd"
        Me.TsmAdd.Size = New System.Drawing.Size(94, 22)
        Me.TsmAdd.Text = ""
        '
        'TsmModify
        '
        Me.TsmModify.Name = "TsmModify"
        Me.TsmModify.Size = New System.Drawing.Size(94, 22)
        Me.TsmModify.Text = ""
        '
        'TsmDel
        '
        Me.TsmDel.Name = "TsmDel"
        Me.TsmDel.Size = New System.Drawing.Size(94, 22)
        Me.TsmDel.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbAdd, Me.TsbModify, Me.TsbDel, Me.ToolStripSeparator1, Me.TsbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbAdd
        '
        Me.TsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbAdd.Image = CType(resources.GetObject("TsbAdd.Image"), System.Drawing.Image)
        Me.TsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbAdd.Name = "TsbAdd"
        Me.TsbAdd.Size = New System.Drawing.Size(23, 22)
        Me.TsbAdd.Text = ""
        '
        'TsbModify
        '
        Me.TsbModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbModify.Enabled = False
        Me.TsbModify.Image = CType(resources.GetObject("TsbModify.Image"), System.Drawing.Image)
        Me.TsbModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbModify.Name = "TsbModify"
        Me.TsbModify.Size = New System.Drawing.Size(23, 22)
        Me.TsbModify.Text = ""
        '
        'TsbDel
        '
        Me.TsbDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbDel.Enabled = False
        Me.TsbDel.Image = CType(resources.GetObject("TsbDel.Image"), System.Drawing.Image)
        Me.TsbDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbDel.Name = "TsbDel"
        Me.TsbDel.Size = New System.Drawing.Size(23, 22)
        Me.TsbDel.Text = ""
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TsbExit
        '
        Me.TsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExit.Image = CType(resources.GetObject("TsbExit.Image"), System.Drawing.Image)
        Me.TsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExit.Name = "TsbExit"
        Me.TsbExit.Size = New System.Drawing.Size(23, 22)
        Me.TsbExit.Text = ""
        '
        'TvType
        '
        Me.TvType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvType.Location = New System.Drawing.Point(3, 17)
        Me.TvType.Name = "TvType"
        Me.TvType.Size = New System.Drawing.Size(247, 441)
        Me.TvType.TabIndex = 1
        '
        'LvValue
        '
        Me.LvValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvValue.FullRowSelect = True
        Me.LvValue.Location = New System.Drawing.Point(3, 17)
        Me.LvValue.Name = "LvValue"
        Me.LvValue.Size = New System.Drawing.Size(422, 441)
        Me.LvValue.Sorted = True
        Me.LvValue.TabIndex = 1
        Me.LvValue.UseCompatibleStateImageBehavior = False
        '
        'FrmDefineConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.SpContainer)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmDefineConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.SpContainer.Panel1.ResumeLayout(False)
        Me.SpContainer.Panel2.ResumeLayout(False)
        Me.SpContainer.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.CmsShortCut.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SpContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents CmsShortCut As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TvType As System.Windows.Forms.TreeView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LvValue As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbExit As System.Windows.Forms.ToolStripButton
End Class

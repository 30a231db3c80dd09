<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmProjectConfig 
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProjectConfig))
        Me.ContextMenuStripEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListViewProjectProp = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.tvModel = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.ContextMenuStripEdit.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStripEdit
        '
        Me.ContextMenuStripEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.AddToolStripMenuItem, Me.ModifyToolStripMenuItem, Me.DelToolStripMenuItem})
        Me.ContextMenuStripEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuStripEdit.Size = New System.Drawing.Size(95, 98)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.OpenToolStripMenuItem.Text = "查看"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(91, 6)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.AddToolStripMenuItem.Text = "增加"
        '
        'ModifyToolStripMenuItem
        '
        Me.ModifyToolStripMenuItem.Name = "ModifyToolStripMenuItem"
        Me.ModifyToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.ModifyToolStripMenuItem.Text = "修改"
        '
        'DelToolStripMenuItem
        '
        Me.DelToolStripMenuItem.Name = "DelToolStripMenuItem"
        Me.DelToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.DelToolStripMenuItem.Text = "删除"
        '
        'ListViewProjectProp
        '
        Me.ListViewProjectProp.AllowColumnReorder = True
        Me.ListViewProjectProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewProjectProp.FullRowSelect = True
        Me.ListViewProjectProp.GridLines = True
        Me.ListViewProjectProp.HideSelection = False
        Me.ListViewProjectProp.Location = New System.Drawing.Point(162, 25)
        Me.ListViewProjectProp.Name = "ListViewProjectProp"
        Me.ListViewProjectProp.Size = New System.Drawing.Size(668, 535)
        Me.ListViewProjectProp.Sorted = True
        Me.ListViewProjectProp.TabIndex = 3
        Me.ListViewProjectProp.UseCompatibleStateImageBehavior = False
        Me.ListViewProjectProp.View = System.Windows.Forms.View.Details
        Me.ListViewProjectProp.VirtualFillListSize = 0
        '
        'tvModel
        '
        Me.tvModel.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvModel.HideSelection = False
        Me.tvModel.ImageIndex = 0
        Me.tvModel.ImageList = Me.ImageList1
        Me.tvModel.Location = New System.Drawing.Point(0, 25)
        Me.tvModel.Name = "tvModel"
        Me.tvModel.SelectedImageIndex = 0
        Me.tvModel.Size = New System.Drawing.Size(162, 535)
        Me.tvModel.TabIndex = 4
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "close")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "taskCancel")
        Me.ImageList1.Images.SetKeyName(8, "taskSubmit")
        Me.ImageList1.Images.SetKeyName(9, "taskComplete")
        Me.ImageList1.Images.SetKeyName(10, "taskNew")
        Me.ImageList1.Images.SetKeyName(11, "taskRunning")
        Me.ImageList1.Images.SetKeyName(12, "taskPause")
        Me.ImageList1.Images.SetKeyName(13, "prjCancel")
        Me.ImageList1.Images.SetKeyName(14, "prjSubmit")
        Me.ImageList1.Images.SetKeyName(15, "prjComplete")
        Me.ImageList1.Images.SetKeyName(16, "prjNew")
        Me.ImageList1.Images.SetKeyName(17, "prjRunning")
        Me.ImageList1.Images.SetKeyName(18, "prjPause")
        Me.ImageList1.Images.SetKeyName(19, "open")
        Me.ImageList1.Images.SetKeyName(20, "checkpartwithdoc")
        Me.ImageList1.Images.SetKeyName(21, "partwithdoc")
        Me.ImageList1.Images.SetKeyName(22, "checkpart")
        Me.ImageList1.Images.SetKeyName(23, "part")
        Me.ImageList1.Images.SetKeyName(24, "doc")
        Me.ImageList1.Images.SetKeyName(25, "checkdoc")
        Me.ImageList1.Images.SetKeyName(26, "tskSet")
        Me.ImageList1.Images.SetKeyName(27, "prjSet")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(830, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonExit.Text = "退出"
        '
        'FrmProjectConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 560)
        Me.Controls.Add(Me.ListViewProjectProp)
        Me.Controls.Add(Me.tvModel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmProjectConfig"
        Me.Text = "项目自定义属性"
        Me.ContextMenuStripEdit.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuStripEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListViewProjectProp As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents tvModel As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class

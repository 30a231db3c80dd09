<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCollectCondition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCollectCondition))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.ContextMenuEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemSelect = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemModify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ListViewCollectCondition = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(786, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.Image = CType(resources.GetObject("ToolStripButtonExit.Image"), System.Drawing.Image)
        Me.ToolStripButtonExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonExit.Text = "退出"
        '
        'ContextMenuEdit
        '
        Me.ContextMenuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemSelect, Me.ToolStripSeparator5, Me.ToolStripMenuItemAdd, Me.ToolStripMenuItemModify, Me.ToolStripMenuItemDel})
        Me.ContextMenuEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuEdit.Size = New System.Drawing.Size(153, 120)
        '
        'ToolStripMenuItemSelect
        '
        Me.ToolStripMenuItemSelect.Name = "ToolStripMenuItemSelect"
        Me.ToolStripMenuItemSelect.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemSelect.Text = "选择"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        'ToolStripMenuItemAdd
        '
        Me.ToolStripMenuItemAdd.Name = "ToolStripMenuItemAdd"
        Me.ToolStripMenuItemAdd.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemAdd.Text = "增加"
        '
        'ToolStripMenuItemModify
        '
        Me.ToolStripMenuItemModify.Name = "ToolStripMenuItemModify"
        Me.ToolStripMenuItemModify.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemModify.Text = "修改"
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemDel.Text = "删除"
        '
        'ListViewCollectCondition
        '
        Me.ListViewCollectCondition.AllowColumnReorder = True
        Me.ListViewCollectCondition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewCollectCondition.FullRowSelect = True
        Me.ListViewCollectCondition.GridLines = True
        Me.ListViewCollectCondition.Location = New System.Drawing.Point(0, 25)
        Me.ListViewCollectCondition.MultiSelect = False
        Me.ListViewCollectCondition.Name = "ListViewCollectCondition"
        Me.ListViewCollectCondition.Size = New System.Drawing.Size(786, 487)
        Me.ListViewCollectCondition.SmallImageList = Me.ImageList1
        Me.ListViewCollectCondition.Sorted = True
        Me.ListViewCollectCondition.TabIndex = 1
        Me.ListViewCollectCondition.UseCompatibleStateImageBehavior = False
        Me.ListViewCollectCondition.View = System.Windows.Forms.View.Details
        Me.ListViewCollectCondition.VirtualFillListSize = 0
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FrmCollectCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 512)
        Me.Controls.Add(Me.ListViewCollectCondition)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmCollectCondition"
        Me.ShowInTaskbar = False
        Me.Text = "定义汇总条件"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListViewCollectCondition As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class

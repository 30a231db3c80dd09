<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmRoleDef
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        IsInitializing = True
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        IsInitializing = False
    End Sub
    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList

	'注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRoleDef))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tbToolBar = New System.Windows.Forms.ToolStrip
        Me.AddToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.EditToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ChangePSNToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.lvFunRole = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmdApply = New System.Windows.Forms.Button
        Me.lstSubMenu = New System.Windows.Forms.CheckedListBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.lstMainMenu = New System.Windows.Forms.CheckedListBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.RoleDefContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddRoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditRoleDefToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DelRoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangePSNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tbToolBar.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.RoleDefContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        '
        'tbToolBar
        '
        Me.tbToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripButton, Me.EditToolStripButton, Me.DeleteToolStripButton, Me.ToolStripSeparator1, Me.ChangePSNToolStripButton, Me.ToolStripSeparator3, Me.ToolStripButton1, Me.ToolStripSeparator2, Me.ExitToolStripButton})
        Me.tbToolBar.Location = New System.Drawing.Point(0, 0)
        Me.tbToolBar.Name = "tbToolBar"
        Me.tbToolBar.Size = New System.Drawing.Size(926, 25)
        Me.tbToolBar.TabIndex = 8
        Me.tbToolBar.Text = "ToolStrip1"
        '
        'AddToolStripButton
        '
        Me.AddToolStripButton.AutoSize = False
        Me.AddToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddToolStripButton.Name = "AddToolStripButton"
        Me.AddToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.AddToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'EditToolStripButton
        '
        Me.EditToolStripButton.AutoSize = False
        Me.EditToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditToolStripButton.Name = "EditToolStripButton"
        Me.EditToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.EditToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.AutoSize = False
        Me.DeleteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ChangePSNToolStripButton
        '
        Me.ChangePSNToolStripButton.AutoSize = False
        Me.ChangePSNToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ChangePSNToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ChangePSNToolStripButton.Name = "ChangePSNToolStripButton"
        Me.ChangePSNToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ChangePSNToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton1.Visible = True
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator2.Visible = True
        '
        'ExitToolStripButton
        '
        Me.ExitToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExitToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExitToolStripButton.Name = "ExitToolStripButton"
        Me.ExitToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExitToolStripButton.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.ExitToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Frame1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Frame2)
        Me.SplitContainer1.Size = New System.Drawing.Size(926, 550)
        Me.SplitContainer1.SplitterDistance = 606
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 9
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lvFunRole)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(606, 550)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        '
        'lvFunRole
        '
        Me.lvFunRole.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.lvFunRole.AllowColumnReorder = True
        Me.lvFunRole.BackColor = System.Drawing.SystemColors.Window
        Me.lvFunRole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFunRole.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvFunRole.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lvFunRole.FullRowSelect = True
        Me.lvFunRole.HideSelection = False
        Me.lvFunRole.LargeImageList = Me.ImageList1
        Me.lvFunRole.Location = New System.Drawing.Point(3, 17)
        Me.lvFunRole.MultiSelect = False
        Me.lvFunRole.Name = "lvFunRole"
        Me.lvFunRole.Size = New System.Drawing.Size(600, 530)
        Me.lvFunRole.SmallImageList = Me.ImageList1
        Me.lvFunRole.Sorted = True
        Me.lvFunRole.TabIndex = 0
        Me.lvFunRole.UseCompatibleStateImageBehavior = False
        Me.lvFunRole.View = System.Windows.Forms.View.Details
        Me.lvFunRole.VirtualFillListSize = 0
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cmdApply)
        Me.Frame2.Controls.Add(Me.lstSubMenu)
        Me.Frame2.Controls.Add(Me.TextBox2)
        Me.Frame2.Controls.Add(Me.lstMainMenu)
        Me.Frame2.Controls.Add(Me.TextBox1)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(319, 550)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(133, 505)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 10
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'lstSubMenu
        '
        Me.lstSubMenu.BackColor = System.Drawing.SystemColors.Window
        Me.lstSubMenu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSubMenu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSubMenu.Location = New System.Drawing.Point(3, 262)
        Me.lstSubMenu.Name = "lstSubMenu"
        Me.lstSubMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSubMenu.Size = New System.Drawing.Size(206, 244)
        Me.lstSubMenu.TabIndex = 18
        '
        'TextBox2
        '
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Menu
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox2.Location = New System.Drawing.Point(3, 242)
        Me.TextBox2.MaxLength = 0
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox2.Size = New System.Drawing.Size(206, 21)
        Me.TextBox2.TabIndex = 19
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lstMainMenu
        '
        Me.lstMainMenu.BackColor = System.Drawing.SystemColors.Window
        Me.lstMainMenu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstMainMenu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstMainMenu.Location = New System.Drawing.Point(3, 40)
        Me.lstMainMenu.Name = "lstMainMenu"
        Me.lstMainMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstMainMenu.Size = New System.Drawing.Size(206, 196)
        Me.lstMainMenu.TabIndex = 20
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Menu
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(3, 18)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(206, 21)
        Me.TextBox1.TabIndex = 21
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RoleDefContextMenuStrip
        '
        Me.RoleDefContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRoleToolStripMenuItem, Me.EditRoleDefToolStripMenuItem, Me.DelRoleToolStripMenuItem, Me.ChangePSNToolStripMenuItem})
        Me.RoleDefContextMenuStrip.Name = "RoleDefContextMenuStrip"
        Me.RoleDefContextMenuStrip.Size = New System.Drawing.Size(66, 92)
        '
        'AddRoleToolStripMenuItem
        '
        Me.AddRoleToolStripMenuItem.Name = "AddRoleToolStripMenuItem"
        Me.AddRoleToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'EditRoleDefToolStripMenuItem
        '
        Me.EditRoleDefToolStripMenuItem.Name = "EditRoleDefToolStripMenuItem"
        Me.EditRoleDefToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'DelRoleToolStripMenuItem
        '
        Me.DelRoleToolStripMenuItem.Name = "DelRoleToolStripMenuItem"
        Me.DelRoleToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'ChangePSNToolStripMenuItem
        '
        Me.ChangePSNToolStripMenuItem.Name = "ChangePSNToolStripMenuItem"
        Me.ChangePSNToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'FrmRoleDef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(926, 575)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tbToolBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmRoleDef"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.tbToolBar.ResumeLayout(False)
        Me.tbToolBar.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.RoleDefContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents AddToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangePSNToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents lstSubMenu As System.Windows.Forms.CheckedListBox
    Public WithEvents lstMainMenu As System.Windows.Forms.CheckedListBox
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents lvFunRole As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents RoleDefContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddRoleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditRoleDefToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelRoleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePSNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region 
End Class

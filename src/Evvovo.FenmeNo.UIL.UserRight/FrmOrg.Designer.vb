<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmOrg
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		IsInitializing = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		IsInitializing = False
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
    Public WithEvents tvOrg As System.Windows.Forms.TreeView
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrg))
        Me.imlToolbarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tvOrg = New System.Windows.Forms.TreeView()
        Me.OrgContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddOrgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditOrgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelOrgToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePSNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbToolBar = New System.Windows.Forms.ToolStrip()
        Me.AddToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.EditToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChangePSNToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripSplitButton()
        Me.TubiaoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lvperson = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.OrgContextMenuStrip.SuspendLayout()
        Me.tbToolBar.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlToolbarIcons
        '
        Me.imlToolbarIcons.ImageStream = CType(resources.GetObject("imlToolbarIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolbarIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolbarIcons.Images.SetKeyName(0, "genzizuzhi.ico")
        Me.imlToolbarIcons.Images.SetKeyName(1, "xiangmuzizuzhi.ico")
        Me.imlToolbarIcons.Images.SetKeyName(2, "zuzhi1.ico")
        Me.imlToolbarIcons.Images.SetKeyName(3, "renyuan1.ico")
        Me.imlToolbarIcons.Images.SetKeyName(4, "renyuan2.ico")
        Me.imlToolbarIcons.Images.SetKeyName(5, "renyuan3.ico")
        Me.imlToolbarIcons.Images.SetKeyName(6, "renyuan.ico")
        Me.imlToolbarIcons.Images.SetKeyName(7, "rylist")
        '
        'tvOrg
        '
        Me.tvOrg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvOrg.ContextMenuStrip = Me.OrgContextMenuStrip
        Me.tvOrg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvOrg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tvOrg.FullRowSelect = True
        Me.tvOrg.HideSelection = False
        Me.tvOrg.ImageIndex = 0
        Me.tvOrg.ImageList = Me.imlToolbarIcons
        Me.tvOrg.Indent = 24
        Me.tvOrg.Location = New System.Drawing.Point(0, 0)
        Me.tvOrg.Name = "tvOrg"
        Me.tvOrg.SelectedImageIndex = 0
        Me.tvOrg.Size = New System.Drawing.Size(150, 531)
        Me.tvOrg.Sorted = True
        Me.tvOrg.TabIndex = 3
        '
        'OrgContextMenuStrip
        '
        Me.OrgContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddOrgToolStripMenuItem, Me.EditOrgToolStripMenuItem, Me.DelOrgToolStripMenuItem, Me.ChangePSNToolStripMenuItem})
        Me.OrgContextMenuStrip.Name = "OrgContextMenuStrip"
        Me.OrgContextMenuStrip.Size = New System.Drawing.Size(66, 92)
        '
        'AddOrgToolStripMenuItem
        '
        Me.AddOrgToolStripMenuItem.Name = "AddOrgToolStripMenuItem"
        Me.AddOrgToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'EditOrgToolStripMenuItem
        '
        Me.EditOrgToolStripMenuItem.Name = "EditOrgToolStripMenuItem"
        Me.EditOrgToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'DelOrgToolStripMenuItem
        '
        Me.DelOrgToolStripMenuItem.Name = "DelOrgToolStripMenuItem"
        Me.DelOrgToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'ChangePSNToolStripMenuItem
        '
        Me.ChangePSNToolStripMenuItem.Name = "ChangePSNToolStripMenuItem"
        Me.ChangePSNToolStripMenuItem.Size = New System.Drawing.Size(65, 22)
        '
        'tbToolBar
        '
        Me.tbToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripButton, Me.EditToolStripButton, Me.DeleteToolStripButton, Me.ToolStripSeparator1, Me.ChangePSNToolStripButton, Me.ToolStripSeparator3, Me.ToolStripButton4, Me.ToolStripSeparator2, Me.ExitToolStripButton})
        Me.tbToolBar.Location = New System.Drawing.Point(0, 0)
        Me.tbToolBar.Name = "tbToolBar"
        Me.tbToolBar.Size = New System.Drawing.Size(752, 25)
        Me.tbToolBar.TabIndex = 7
        Me.tbToolBar.Text = "ToolStrip1"
        '
        'AddToolStripButton
        '
        Me.AddToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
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
        'ToolStripButton4
        '
        Me.ToolStripButton4.AutoSize = False
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TubiaoToolStripMenuItem, Me.ListToolStripMenuItem})
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(30, 22)
        Me.ToolStripButton4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TubiaoToolStripMenuItem
        '
        Me.TubiaoToolStripMenuItem.Name = "TubiaoToolStripMenuItem"
        Me.TubiaoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        '
        'ListToolStripMenuItem
        '
        Me.ListToolStripMenuItem.Name = "ListToolStripMenuItem"
        Me.ListToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvOrg)
        Me.SplitContainer1.Panel1MinSize = 100
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvperson)
        Me.SplitContainer1.Panel2MinSize = 100
        Me.SplitContainer1.Size = New System.Drawing.Size(752, 531)
        Me.SplitContainer1.SplitterDistance = 150
        Me.SplitContainer1.TabIndex = 8
        '
        'lvperson
        '
        Me.lvperson.AllowColumnReorder = True
        Me.lvperson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvperson.FullRowSelect = True
        Me.lvperson.HideSelection = False
        Me.lvperson.LargeImageList = Me.imlToolbarIcons
        Me.lvperson.Location = New System.Drawing.Point(0, 0)
        Me.lvperson.MultiSelect = False
        Me.lvperson.Name = "lvperson"
        Me.lvperson.Size = New System.Drawing.Size(598, 531)
        Me.lvperson.SmallImageList = Me.imlToolbarIcons
        Me.lvperson.Sorted = True
        Me.lvperson.TabIndex = 0
        Me.lvperson.UseCompatibleStateImageBehavior = False
        Me.lvperson.View = System.Windows.Forms.View.Details
        Me.lvperson.VirtualFillListSize = 0
        '
        'FrmOrg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(752, 556)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tbToolBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmOrg"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.OrgContextMenuStrip.ResumeLayout(False)
        Me.tbToolBar.ResumeLayout(False)
        Me.tbToolBar.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents AddToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TubiaoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePSNToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents imlToolbarIcons As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents OrgContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddOrgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditOrgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelOrgToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePSNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvperson As Evvovo.FenmeNo.BRL.UserControl.CustomListView

#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ImageList2 As System.Windows.Forms.ImageList
    Public cdlSRCSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents Toolbar1_Search As System.Windows.Forms.ToolStripButton
    Public WithEvents _toolbar1_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1_CheckOut As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_Delete As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_Disbuse As System.Windows.Forms.ToolStripButton
    Public WithEvents _toolbar1_Button7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1_WhereUsed As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_View As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_ViewMarkup As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_Compare As System.Windows.Forms.ToolStripButton
    Public WithEvents _toolbar1_Button12 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1_PrivateFolder As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_Download As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1_Broadcast As System.Windows.Forms.ToolStripButton
    Public WithEvents _toolbar1_Button17 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1_Exit As System.Windows.Forms.ToolStripButton
    Public WithEvents toolbar1 As System.Windows.Forms.ToolStrip
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDocManage))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.cdlSRCSave = New System.Windows.Forms.SaveFileDialog
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tvObj = New System.Windows.Forms.TreeView
        Me.lvSmartView = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.Toolbar2 = New System.Windows.Forms.ToolStrip
        Me.Toolbar2_Bottom = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_NextPage = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_PrePage = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_Top = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_Whole = New System.Windows.Forms.ToolStripButton
        Me.lblobjcount = New System.Windows.Forms.ToolStripLabel
        Me.toolbar1 = New System.Windows.Forms.ToolStrip
        Me.Toolbar1_Search = New System.Windows.Forms.ToolStripButton
        Me._toolbar1_Button3 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1_New = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_CheckOut = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_Delete = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_Disbuse = New System.Windows.Forms.ToolStripButton
        Me._toolbar1_Button7 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1_WhereUsed = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_View = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_PlugView = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_ViewMarkup = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_Compare = New System.Windows.Forms.ToolStripButton
        Me._toolbar1_Button12 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1_Download = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_PrivateFolder = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1_Broadcast = New System.Windows.Forms.ToolStripButton
        Me._toolbar1_Button17 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1_Exit = New System.Windows.Forms.ToolStripButton
        Me.ContextMenuStripDoc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemSystemDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemWkfInstance = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSep = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemRelated = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Toolbar2.SuspendLayout()
        Me.toolbar1.SuspendLayout()
        Me.ContextMenuStripDoc.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        Me.ImageList2.Images.SetKeyName(6, "")
        Me.ImageList2.Images.SetKeyName(7, "")
        Me.ImageList2.Images.SetKeyName(8, "")
        Me.ImageList2.Images.SetKeyName(9, "")
        Me.ImageList2.Images.SetKeyName(10, "")
        Me.ImageList2.Images.SetKeyName(11, "")
        Me.ImageList2.Images.SetKeyName(12, "")
        Me.ImageList2.Images.SetKeyName(13, "")
        Me.ImageList2.Images.SetKeyName(14, "")
        Me.ImageList2.Images.SetKeyName(15, "")
        Me.ImageList2.Images.SetKeyName(16, "")
        Me.ImageList2.Images.SetKeyName(17, "")
        Me.ImageList2.Images.SetKeyName(18, "")
        Me.ImageList2.Images.SetKeyName(19, "doctype")
        Me.ImageList2.Images.SetKeyName(20, "compare")
        Me.ImageList2.Images.SetKeyName(21, "new.ico")
        Me.ImageList2.Images.SetKeyName(22, "duixiangliulan2.ico")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvObj)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvSmartView)
        Me.SplitContainer1.Size = New System.Drawing.Size(698, 362)
        Me.SplitContainer1.SplitterDistance = 248
        Me.SplitContainer1.TabIndex = 21
        '
        'tvObj
        '
        Me.tvObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvObj.HideSelection = False
        Me.tvObj.ImageIndex = 0
        Me.tvObj.ImageList = Me.ImageList2
        Me.tvObj.Indent = 21
        Me.tvObj.Location = New System.Drawing.Point(0, 0)
        Me.tvObj.Name = "tvObj"
        Me.tvObj.SelectedImageIndex = 0
        Me.tvObj.Size = New System.Drawing.Size(248, 362)
        Me.tvObj.TabIndex = 16
        '
        'lvSmartView
        '
        Me.lvSmartView.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.lvSmartView.AllowColumnReorder = True
        Me.lvSmartView.BackColor = System.Drawing.SystemColors.Window
        Me.lvSmartView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSmartView.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvSmartView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvSmartView.FullRowSelect = True
        Me.lvSmartView.HideSelection = False
        Me.lvSmartView.Location = New System.Drawing.Point(0, 0)
        Me.lvSmartView.Name = "lvSmartView"
        Me.lvSmartView.Size = New System.Drawing.Size(446, 362)
        Me.lvSmartView.Sorted = True
        Me.lvSmartView.TabIndex = 4
        Me.lvSmartView.UseCompatibleStateImageBehavior = False
        Me.lvSmartView.View = System.Windows.Forms.View.Details
        Me.lvSmartView.VirtualFillListSize = 0
        '
        'Toolbar2
        '
        Me.Toolbar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Toolbar2_Bottom, Me.Toolbar2_NextPage, Me.Toolbar2_PrePage, Me.Toolbar2_Top, Me.Toolbar2_Whole, Me.lblobjcount})
        Me.Toolbar2.Location = New System.Drawing.Point(0, 387)
        Me.Toolbar2.Name = "Toolbar2"
        Me.Toolbar2.Size = New System.Drawing.Size(698, 25)
        Me.Toolbar2.TabIndex = 20
        '
        'Toolbar2_Bottom
        '
        Me.Toolbar2_Bottom.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Bottom.AutoSize = False
        Me.Toolbar2_Bottom.ImageIndex = 17
        Me.Toolbar2_Bottom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Bottom.Name = "Toolbar2_Bottom"
        Me.Toolbar2_Bottom.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Bottom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_NextPage
        '
        Me.Toolbar2_NextPage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_NextPage.AutoSize = False
        Me.Toolbar2_NextPage.ImageIndex = 16
        Me.Toolbar2_NextPage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_NextPage.Name = "Toolbar2_NextPage"
        Me.Toolbar2_NextPage.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_NextPage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_PrePage
        '
        Me.Toolbar2_PrePage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_PrePage.AutoSize = False
        Me.Toolbar2_PrePage.ImageIndex = 15
        Me.Toolbar2_PrePage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_PrePage.Name = "Toolbar2_PrePage"
        Me.Toolbar2_PrePage.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_PrePage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_Top
        '
        Me.Toolbar2_Top.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Top.AutoSize = False
        Me.Toolbar2_Top.ImageIndex = 14
        Me.Toolbar2_Top.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Top.Name = "Toolbar2_Top"
        Me.Toolbar2_Top.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Top.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_Whole
        '
        Me.Toolbar2_Whole.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Whole.AutoSize = False
        Me.Toolbar2_Whole.ImageIndex = 13
        Me.Toolbar2_Whole.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Whole.Name = "Toolbar2_Whole"
        Me.Toolbar2_Whole.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Toolbar2_Whole.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Whole.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'lblobjcount
        '
        Me.lblobjcount.Name = "lblobjcount"
        Me.lblobjcount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblobjcount.Size = New System.Drawing.Size(0, 22)
        Me.lblobjcount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'toolbar1
        '
        Me.toolbar1.AutoSize = False
        Me.toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Toolbar1_Search, Me._toolbar1_Button3, Me.Toolbar1_New, Me.Toolbar1_CheckOut, Me.Toolbar1_Delete, Me.Toolbar1_Disbuse, Me._toolbar1_Button7, Me.Toolbar1_WhereUsed, Me.Toolbar1_View, Me.Toolbar1_PlugView, Me.Toolbar1_ViewMarkup, Me.Toolbar1_Compare, Me._toolbar1_Button12, Me.Toolbar1_Download, Me.Toolbar1_PrivateFolder, Me.Toolbar1_Broadcast, Me._toolbar1_Button17, Me.Toolbar1_Exit})
        Me.toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.toolbar1.Name = "toolbar1"
        Me.toolbar1.Size = New System.Drawing.Size(698, 25)
        Me.toolbar1.Stretch = True
        Me.toolbar1.TabIndex = 5
        '
        'Toolbar1_Search
        '
        Me.Toolbar1_Search.AutoSize = False
        Me.Toolbar1_Search.ImageIndex = 0
        Me.Toolbar1_Search.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Search.Name = "Toolbar1_Search"
        Me.Toolbar1_Search.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Search.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_toolbar1_Button3
        '
        Me._toolbar1_Button3.AutoSize = False
        Me._toolbar1_Button3.Name = "_toolbar1_Button3"
        Me._toolbar1_Button3.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1_New
        '
        Me.Toolbar1_New.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1_New.ImageIndex = 21
        Me.Toolbar1_New.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_New.Name = "Toolbar1_New"
        Me.Toolbar1_New.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_New.Text = "ToolStripButton1"
        '
        'Toolbar1_CheckOut
        '
        Me.Toolbar1_CheckOut.AutoSize = False
        Me.Toolbar1_CheckOut.ImageIndex = 2
        Me.Toolbar1_CheckOut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_CheckOut.Name = "Toolbar1_CheckOut"
        Me.Toolbar1_CheckOut.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_CheckOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_Delete
        '
        Me.Toolbar1_Delete.AutoSize = False
        Me.Toolbar1_Delete.ImageIndex = 3
        Me.Toolbar1_Delete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Delete.Name = "Toolbar1_Delete"
        Me.Toolbar1_Delete.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Delete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_Disbuse
        '
        Me.Toolbar1_Disbuse.AutoSize = False
        Me.Toolbar1_Disbuse.ImageIndex = 4
        Me.Toolbar1_Disbuse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Disbuse.Name = "Toolbar1_Disbuse"
        Me.Toolbar1_Disbuse.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Disbuse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_toolbar1_Button7
        '
        Me._toolbar1_Button7.AutoSize = False
        Me._toolbar1_Button7.Name = "_toolbar1_Button7"
        Me._toolbar1_Button7.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1_WhereUsed
        '
        Me.Toolbar1_WhereUsed.AutoSize = False
        Me.Toolbar1_WhereUsed.ImageIndex = 7
        Me.Toolbar1_WhereUsed.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_WhereUsed.Name = "Toolbar1_WhereUsed"
        Me.Toolbar1_WhereUsed.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_WhereUsed.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_View
        '
        Me.Toolbar1_View.AutoSize = False
        Me.Toolbar1_View.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1_View.ImageIndex = 5
        Me.Toolbar1_View.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_View.Name = "Toolbar1_View"
        Me.Toolbar1_View.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_View.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_PlugView
        '
        Me.Toolbar1_PlugView.AutoSize = False
        Me.Toolbar1_PlugView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1_PlugView.ImageIndex = 22
        Me.Toolbar1_PlugView.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_PlugView.Name = "Toolbar1_PlugView"
        Me.Toolbar1_PlugView.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_PlugView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_ViewMarkup
        '
        Me.Toolbar1_ViewMarkup.AutoSize = False
        Me.Toolbar1_ViewMarkup.ImageIndex = 6
        Me.Toolbar1_ViewMarkup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_ViewMarkup.Name = "Toolbar1_ViewMarkup"
        Me.Toolbar1_ViewMarkup.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_ViewMarkup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_Compare
        '
        Me.Toolbar1_Compare.AutoSize = False
        Me.Toolbar1_Compare.ImageKey = "compare"
        Me.Toolbar1_Compare.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Compare.Name = "Toolbar1_Compare"
        Me.Toolbar1_Compare.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Compare.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_toolbar1_Button12
        '
        Me._toolbar1_Button12.AutoSize = False
        Me._toolbar1_Button12.Name = "_toolbar1_Button12"
        Me._toolbar1_Button12.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1_Download
        '
        Me.Toolbar1_Download.AutoSize = False
        Me.Toolbar1_Download.ImageIndex = 9
        Me.Toolbar1_Download.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Download.Name = "Toolbar1_Download"
        Me.Toolbar1_Download.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Download.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_PrivateFolder
        '
        Me.Toolbar1_PrivateFolder.AutoSize = False
        Me.Toolbar1_PrivateFolder.ImageIndex = 12
        Me.Toolbar1_PrivateFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_PrivateFolder.Name = "Toolbar1_PrivateFolder"
        Me.Toolbar1_PrivateFolder.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_PrivateFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1_Broadcast
        '
        Me.Toolbar1_Broadcast.AutoSize = False
        Me.Toolbar1_Broadcast.ImageIndex = 10
        Me.Toolbar1_Broadcast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Broadcast.Name = "Toolbar1_Broadcast"
        Me.Toolbar1_Broadcast.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Broadcast.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_toolbar1_Button17
        '
        Me._toolbar1_Button17.AutoSize = False
        Me._toolbar1_Button17.Name = "_toolbar1_Button17"
        Me._toolbar1_Button17.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1_Exit
        '
        Me.Toolbar1_Exit.AutoSize = False
        Me.Toolbar1_Exit.ImageIndex = 11
        Me.Toolbar1_Exit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1_Exit.Name = "Toolbar1_Exit"
        Me.Toolbar1_Exit.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1_Exit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ContextMenuStripDoc
        '
        Me.ContextMenuStripDoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemSystemDoc, Me.ToolStripMenuItemWkfInstance, Me.ToolStripMenuItemCopy, Me.ToolStripMenuItemSep, Me.ToolStripMenuItemRelated})
        Me.ContextMenuStripDoc.Name = "ContextMenuStripDoc"
        Me.ContextMenuStripDoc.Size = New System.Drawing.Size(66, 98)
        '
        'ToolStripMenuItemSystemDoc
        '
        Me.ToolStripMenuItemSystemDoc.Name = "ToolStripMenuItemSystemDoc"
        Me.ToolStripMenuItemSystemDoc.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemWkfInstance
        '
        Me.ToolStripMenuItemWkfInstance.Name = "ToolStripMenuItemWkfInstance"
        Me.ToolStripMenuItemWkfInstance.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemCopy
        '
        Me.ToolStripMenuItemCopy.Name = "ToolStripMenuItemCopy"
        Me.ToolStripMenuItemCopy.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemSep
        '
        Me.ToolStripMenuItemSep.Name = "ToolStripMenuItemSep"
        Me.ToolStripMenuItemSep.Size = New System.Drawing.Size(62, 6)
        '
        'ToolStripMenuItemRelated
        '
        Me.ToolStripMenuItemRelated.Name = "ToolStripMenuItemRelated"
        Me.ToolStripMenuItemRelated.Size = New System.Drawing.Size(65, 22)
        '
        'FrmDocManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(698, 412)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Toolbar2)
        Me.Controls.Add(Me.toolbar1)
        Me.ActiveControl = Me.tvObj
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "FrmDocManage"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Toolbar2.ResumeLayout(False)
        Me.Toolbar2.PerformLayout()
        Me.toolbar1.ResumeLayout(False)
        Me.toolbar1.PerformLayout()
        Me.ContextMenuStripDoc.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Toolbar2 As System.Windows.Forms.ToolStrip
    Public WithEvents Toolbar2_Whole As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_Top As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_PrePage As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_NextPage As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_Bottom As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblobjcount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents tvObj As System.Windows.Forms.TreeView
    Public WithEvents lvSmartView As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents Toolbar1_New As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStripDoc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemSystemDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemRelated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemWkfInstance As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Toolbar1_PlugView As System.Windows.Forms.ToolStripButton

End Class

Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBrowser
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents imgSmallIcons As System.Windows.Forms.ImageList
	Public WithEvents imgLargeIcons As System.Windows.Forms.ImageList
	Public WithEvents ClassSelect As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents query As System.Windows.Forms.ToolStripButton
    Public WithEvents _tbToolbar_Button4 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents OK As System.Windows.Forms.ToolStripButton
	Public WithEvents Cancel As System.Windows.Forms.ToolStripButton
    Public WithEvents tbToolbar As System.Windows.Forms.ToolStrip
    Public WithEvents Toolbar2 As System.Windows.Forms.ToolStrip
    Public WithEvents Toolbar2_Bottom As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_NextPage As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_PrePage As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_Top As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_Whole As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblobjcount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenuStripStpIns As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemSwitch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripWkfIns As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLook As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOutputPostil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemStatusChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripWkf As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemWkfDel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents lvBrowser As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ToolStripMenuItemWkfOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBrowser))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.imgSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imgLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tbToolbar = New System.Windows.Forms.ToolStrip()
        Me.ClassSelect = New System.Windows.Forms.ToolStripDropDownButton()
        Me.query = New System.Windows.Forms.ToolStripButton()
        Me._tbToolbar_Button4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OK = New System.Windows.Forms.ToolStripButton()
        Me.Cancel = New System.Windows.Forms.ToolStripButton()
        Me.Toolbar2 = New System.Windows.Forms.ToolStrip()
        Me.Toolbar2_Bottom = New System.Windows.Forms.ToolStripButton()
        Me.Toolbar2_NextPage = New System.Windows.Forms.ToolStripButton()
        Me.Toolbar2_PrePage = New System.Windows.Forms.ToolStripButton()
        Me.Toolbar2_Top = New System.Windows.Forms.ToolStripButton()
        Me.Toolbar2_Whole = New System.Windows.Forms.ToolStripButton()
        Me.lblobjcount = New System.Windows.Forms.ToolStripLabel()
        Me.ContextMenuStripStpIns = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemSwitch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripWkfIns = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemLook = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOutputPostil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemStatusChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemPause = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripWkf = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemWkfOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemWkfDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.lvBrowser = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.TsbExport = New System.Windows.Forms.ToolStripButton()
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.tbToolbar.SuspendLayout()
        Me.Toolbar2.SuspendLayout()
        Me.ContextMenuStripStpIns.SuspendLayout()
        Me.ContextMenuStripWkfIns.SuspendLayout()
        Me.ContextMenuStripWkf.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "duixiang")
        Me.ImageList1.Images.SetKeyName(1, "jiandanchaxun")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "close")
        Me.ImageList1.Images.SetKeyName(9, "close.ico")
        Me.ImageList1.Images.SetKeyName(10, "delete.ico")
        '
        'imgSmallIcons
        '
        Me.imgSmallIcons.ImageStream = CType(resources.GetObject("imgSmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSmallIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgSmallIcons.Images.SetKeyName(0, "")
        Me.imgSmallIcons.Images.SetKeyName(1, "")
        Me.imgSmallIcons.Images.SetKeyName(2, "icoObject")
        '
        'imgLargeIcons
        '
        Me.imgLargeIcons.ImageStream = CType(resources.GetObject("imgLargeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLargeIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgLargeIcons.Images.SetKeyName(0, "icoObject")
        '
        'tbToolbar
        '
        Me.tbToolbar.CanOverflow = False
        Me.tbToolbar.ImageList = Me.ImageList1
        Me.tbToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClassSelect, Me.query, Me.TsbExport, Me._tbToolbar_Button4, Me.OK, Me.Cancel})
        Me.tbToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tbToolbar.Name = "tbToolbar"
        Me.tbToolbar.Size = New System.Drawing.Size(660, 25)
        Me.tbToolbar.TabIndex = 2
        '
        'ClassSelect
        '
        Me.ClassSelect.AutoSize = False
        Me.ClassSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClassSelect.ImageIndex = 0
        Me.ClassSelect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClassSelect.Name = "ClassSelect"
        Me.ClassSelect.Size = New System.Drawing.Size(28, 22)
        Me.ClassSelect.Text = "对象类"
        Me.ClassSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ClassSelect.ToolTipText = "选择浏览的对象类"
        '
        'query
        '
        Me.query.AutoSize = False
        Me.query.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.query.ImageIndex = 1
        Me.query.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.query.Name = "query"
        Me.query.Size = New System.Drawing.Size(23, 22)
        Me.query.Text = "查询"
        Me.query.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_tbToolbar_Button4
        '
        Me._tbToolbar_Button4.AutoSize = False
        Me._tbToolbar_Button4.Name = "_tbToolbar_Button4"
        Me._tbToolbar_Button4.Size = New System.Drawing.Size(6, 25)
        '
        'OK
        '
        Me.OK.AutoSize = False
        Me.OK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OK.ImageIndex = 5
        Me.OK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(23, 22)
        Me.OK.Text = "确定"
        Me.OK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Cancel
        '
        Me.Cancel.AutoSize = False
        Me.Cancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cancel.ImageIndex = 10
        Me.Cancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(23, 22)
        Me.Cancel.Text = "取消"
        Me.Cancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2
        '
        Me.Toolbar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Toolbar2_Bottom, Me.Toolbar2_NextPage, Me.Toolbar2_PrePage, Me.Toolbar2_Top, Me.Toolbar2_Whole, Me.lblobjcount})
        Me.Toolbar2.Location = New System.Drawing.Point(0, 353)
        Me.Toolbar2.Name = "Toolbar2"
        Me.Toolbar2.Size = New System.Drawing.Size(660, 25)
        Me.Toolbar2.TabIndex = 21
        '
        'Toolbar2_Bottom
        '
        Me.Toolbar2_Bottom.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Bottom.AutoSize = False
        Me.Toolbar2_Bottom.Image = CType(resources.GetObject("Toolbar2_Bottom.Image"), System.Drawing.Image)
        Me.Toolbar2_Bottom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Bottom.Name = "Toolbar2_Bottom"
        Me.Toolbar2_Bottom.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Bottom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2_Bottom.ToolTipText = "尾页"
        '
        'Toolbar2_NextPage
        '
        Me.Toolbar2_NextPage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_NextPage.AutoSize = False
        Me.Toolbar2_NextPage.Image = CType(resources.GetObject("Toolbar2_NextPage.Image"), System.Drawing.Image)
        Me.Toolbar2_NextPage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_NextPage.Name = "Toolbar2_NextPage"
        Me.Toolbar2_NextPage.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_NextPage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2_NextPage.ToolTipText = "下页"
        '
        'Toolbar2_PrePage
        '
        Me.Toolbar2_PrePage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_PrePage.AutoSize = False
        Me.Toolbar2_PrePage.Image = CType(resources.GetObject("Toolbar2_PrePage.Image"), System.Drawing.Image)
        Me.Toolbar2_PrePage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_PrePage.Name = "Toolbar2_PrePage"
        Me.Toolbar2_PrePage.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_PrePage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2_PrePage.ToolTipText = "上页"
        '
        'Toolbar2_Top
        '
        Me.Toolbar2_Top.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Top.AutoSize = False
        Me.Toolbar2_Top.Image = CType(resources.GetObject("Toolbar2_Top.Image"), System.Drawing.Image)
        Me.Toolbar2_Top.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Top.Name = "Toolbar2_Top"
        Me.Toolbar2_Top.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Top.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2_Top.ToolTipText = "首页"
        '
        'Toolbar2_Whole
        '
        Me.Toolbar2_Whole.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Whole.AutoSize = False
        Me.Toolbar2_Whole.Image = CType(resources.GetObject("Toolbar2_Whole.Image"), System.Drawing.Image)
        Me.Toolbar2_Whole.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Whole.Name = "Toolbar2_Whole"
        Me.Toolbar2_Whole.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Toolbar2_Whole.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Whole.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2_Whole.ToolTipText = "全部显示"
        '
        'lblobjcount
        '
        Me.lblobjcount.Name = "lblobjcount"
        Me.lblobjcount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblobjcount.Size = New System.Drawing.Size(41, 22)
        Me.lblobjcount.Text = "图文档"
        Me.lblobjcount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStripStpIns
        '
        Me.ContextMenuStripStpIns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemSwitch})
        Me.ContextMenuStripStpIns.Name = "ContextMenuStripStpIns"
        Me.ContextMenuStripStpIns.Size = New System.Drawing.Size(95, 26)
        '
        'ToolStripMenuItemSwitch
        '
        Me.ToolStripMenuItemSwitch.Name = "ToolStripMenuItemSwitch"
        Me.ToolStripMenuItemSwitch.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemSwitch.Text = "转给"
        '
        'ContextMenuStripWkfIns
        '
        Me.ContextMenuStripWkfIns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemDel, Me.ToolStripMenuItemLook, Me.ToolStripMenuItemOutputPostil, Me.ToolStripSeparator1, Me.ToolStripMenuItemStatusChange})
        Me.ContextMenuStripWkfIns.Name = "ContextMenuStripWkfIns"
        Me.ContextMenuStripWkfIns.Size = New System.Drawing.Size(119, 98)
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemDel.Text = "删除"
        '
        'ToolStripMenuItemLook
        '
        Me.ToolStripMenuItemLook.Name = "ToolStripMenuItemLook"
        Me.ToolStripMenuItemLook.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemLook.Text = "查看内容"
        '
        'ToolStripMenuItemOutputPostil
        '
        Me.ToolStripMenuItemOutputPostil.Name = "ToolStripMenuItemOutputPostil"
        Me.ToolStripMenuItemOutputPostil.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemOutputPostil.Text = "导出批注"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(115, 6)
        '
        'ToolStripMenuItemStatusChange
        '
        Me.ToolStripMenuItemStatusChange.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemPause})
        Me.ToolStripMenuItemStatusChange.Name = "ToolStripMenuItemStatusChange"
        Me.ToolStripMenuItemStatusChange.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemStatusChange.Text = "状态转换"
        '
        'ToolStripMenuItemPause
        '
        Me.ToolStripMenuItemPause.Name = "ToolStripMenuItemPause"
        Me.ToolStripMenuItemPause.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemPause.Text = "暂停"
        '
        'ContextMenuStripWkf
        '
        Me.ContextMenuStripWkf.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemWkfOpen, Me.ToolStripMenuItemWkfDel})
        Me.ContextMenuStripWkf.Name = "ContextMenuStripWkf"
        Me.ContextMenuStripWkf.Size = New System.Drawing.Size(95, 48)
        '
        'ToolStripMenuItemWkfOpen
        '
        Me.ToolStripMenuItemWkfOpen.Name = "ToolStripMenuItemWkfOpen"
        Me.ToolStripMenuItemWkfOpen.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemWkfOpen.Text = "打开"
        '
        'ToolStripMenuItemWkfDel
        '
        Me.ToolStripMenuItemWkfDel.Name = "ToolStripMenuItemWkfDel"
        Me.ToolStripMenuItemWkfDel.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemWkfDel.Text = "删除"
        '
        'lvBrowser
        '
        Me.lvBrowser.AllowColumnReorder = True
        Me.lvBrowser.BackColor = System.Drawing.SystemColors.Window
        Me.lvBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvBrowser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvBrowser.FullRowSelect = True
        Me.lvBrowser.HideSelection = False
        Me.lvBrowser.LargeImageList = Me.imgLargeIcons
        Me.lvBrowser.Location = New System.Drawing.Point(0, 25)
        Me.lvBrowser.Name = "lvBrowser"
        Me.lvBrowser.Size = New System.Drawing.Size(660, 328)
        Me.lvBrowser.SmallImageList = Me.imgSmallIcons
        Me.lvBrowser.Sorted = True
        Me.lvBrowser.TabIndex = 22
        Me.lvBrowser.UseCompatibleStateImageBehavior = False
        Me.lvBrowser.View = System.Windows.Forms.View.Details
        Me.lvBrowser.VirtualFillListSize = 0
        '
        'TsbExport
        '
        Me.TsbExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExport.Image = CType(resources.GetObject("TsbExport.Image"), System.Drawing.Image)
        Me.TsbExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExport.Name = "TsbExport"
        Me.TsbExport.Size = New System.Drawing.Size(23, 22)
        Me.TsbExport.Text = "导出数据"
        '
        'FrmBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(660, 378)
        Me.Controls.Add(Me.lvBrowser)
        Me.Controls.Add(Me.Toolbar2)
        Me.Controls.Add(Me.tbToolbar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(137, 110)
        Me.Name = "FrmBrowser"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " "
        Me.tbToolbar.ResumeLayout(False)
        Me.tbToolbar.PerformLayout()
        Me.Toolbar2.ResumeLayout(False)
        Me.Toolbar2.PerformLayout()
        Me.ContextMenuStripStpIns.ResumeLayout(False)
        Me.ContextMenuStripWkfIns.ResumeLayout(False)
        Me.ContextMenuStripWkf.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

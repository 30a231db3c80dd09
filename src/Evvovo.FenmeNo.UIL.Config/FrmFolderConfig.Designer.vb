Imports Evvovo.FenmeNo.BRL.UserControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFolderConfig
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFolderConfig))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton()
        Me.tvModel = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.ContextMenuStripEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuAttributeEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemAttrOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemAttrAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAttrModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAttrDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripPartClass = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemNewFolderClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDelFolderClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.propId = New System.Windows.Forms.ColumnHeader()
        Me.propName = New System.Windows.Forms.ColumnHeader()
        Me.isSelect = New System.Windows.Forms.ColumnHeader()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbName = New System.Windows.Forms.Label()
        Me.lbRemark = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboFtp = New System.Windows.Forms.ComboBox()
        Me.TabPageChildClassAttr = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CustomListViewChildClassAttr = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ButtonSelectAttr = New System.Windows.Forms.Button()
        Me.TabPageClassAttr = New System.Windows.Forms.TabPage()
        Me.CustomListViewClassAttribute = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPageProductFolderChildClass = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxTypeRemark = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxTypeName = New System.Windows.Forms.TextBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxTypeId = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStripEdit.SuspendLayout()
        Me.ContextMenuAttributeEdit.SuspendLayout()
        Me.ContextMenuStripPartClass.SuspendLayout()
        Me.TabPageChildClassAttr.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabPageClassAttr.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPageProductFolderChildClass.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1028, 25)
        Me.ToolStrip1.TabIndex = 0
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
        'tvModel
        '
        Me.tvModel.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvModel.HideSelection = False
        Me.tvModel.ImageIndex = 2
        Me.tvModel.ImageList = Me.ImageList1
        Me.tvModel.Location = New System.Drawing.Point(0, 25)
        Me.tvModel.Name = "tvModel"
        Me.tvModel.SelectedImageIndex = 2
        Me.tvModel.Size = New System.Drawing.Size(162, 646)
        Me.tvModel.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tuwendang.ico")
        Me.ImageList1.Images.SetKeyName(1, "tuwendangleixing.ico")
        Me.ImageList1.Images.SetKeyName(2, "零件.jpg")
        Me.ImageList1.Images.SetKeyName(3, "产品管理.ico")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(162, 25)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 646)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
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
        'ContextMenuAttributeEdit
        '
        Me.ContextMenuAttributeEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemAttrOpen, Me.ToolStripSeparator5, Me.ToolStripMenuItemAttrAdd, Me.ToolStripMenuItemAttrModify, Me.ToolStripMenuItemAttrDel})
        Me.ContextMenuAttributeEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuAttributeEdit.Size = New System.Drawing.Size(95, 98)
        '
        'ToolStripMenuItemAttrOpen
        '
        Me.ToolStripMenuItemAttrOpen.Name = "ToolStripMenuItemAttrOpen"
        Me.ToolStripMenuItemAttrOpen.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemAttrOpen.Text = "查看"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(91, 6)
        '
        'ToolStripMenuItemAttrAdd
        '
        Me.ToolStripMenuItemAttrAdd.Name = "ToolStripMenuItemAttrAdd"
        Me.ToolStripMenuItemAttrAdd.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemAttrAdd.Text = "增加"
        '
        'ToolStripMenuItemAttrModify
        '
        Me.ToolStripMenuItemAttrModify.Name = "ToolStripMenuItemAttrModify"
        Me.ToolStripMenuItemAttrModify.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemAttrModify.Text = "修改"
        '
        'ToolStripMenuItemAttrDel
        '
        Me.ToolStripMenuItemAttrDel.Name = "ToolStripMenuItemAttrDel"
        Me.ToolStripMenuItemAttrDel.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemAttrDel.Text = "删除"
        '
        'ContextMenuStripPartClass
        '
        Me.ContextMenuStripPartClass.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNewFolderClass, Me.ToolStripMenuItemDelFolderClass})
        Me.ContextMenuStripPartClass.Name = "cms"
        Me.ContextMenuStripPartClass.Size = New System.Drawing.Size(167, 48)
        '
        'ToolStripMenuItemNewFolderClass
        '
        Me.ToolStripMenuItemNewFolderClass.Name = "ToolStripMenuItemNewFolderClass"
        Me.ToolStripMenuItemNewFolderClass.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemNewFolderClass.Text = "新建产品目录分类"
        '
        'ToolStripMenuItemDelFolderClass
        '
        Me.ToolStripMenuItemDelFolderClass.Name = "ToolStripMenuItemDelFolderClass"
        Me.ToolStripMenuItemDelFolderClass.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemDelFolderClass.Text = "删除产品目录分类"
        '
        'propId
        '
        Me.propId.DisplayIndex = 0
        Me.propId.Text = "代号"
        Me.propId.Width = 141
        '
        'propName
        '
        Me.propName.DisplayIndex = 1
        Me.propName.Text = "名称"
        Me.propName.Width = 130
        '
        'isSelect
        '
        Me.isSelect.DisplayIndex = 2
        Me.isSelect.Text = "是否显示"
        Me.isSelect.Width = 149
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(26, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(136, 72)
        Me.Label12.TabIndex = 91
        '
        'chkDefault
        '
        Me.chkDefault.Location = New System.Drawing.Point(0, 0)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(104, 24)
        Me.chkDefault.TabIndex = 0
        '
        'txtRemark
        '
        Me.txtRemark.AcceptsReturn = True
        Me.txtRemark.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemark.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRemark.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRemark.Location = New System.Drawing.Point(109, 100)
        Me.txtRemark.MaxLength = 0
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRemark.Size = New System.Drawing.Size(229, 21)
        Me.txtRemark.TabIndex = 187
        '
        'lbId
        '
        Me.lbId.AutoSize = True
        Me.lbId.BackColor = System.Drawing.SystemColors.Control
        Me.lbId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbId.Location = New System.Drawing.Point(15, 39)
        Me.lbId.Name = "lbId"
        Me.lbId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbId.Size = New System.Drawing.Size(77, 12)
        Me.lbId.TabIndex = 58
        '
        'lbName
        '
        Me.lbName.AutoSize = True
        Me.lbName.BackColor = System.Drawing.SystemColors.Control
        Me.lbName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbName.Location = New System.Drawing.Point(15, 71)
        Me.lbName.Name = "lbName"
        Me.lbName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbName.Size = New System.Drawing.Size(77, 12)
        Me.lbName.TabIndex = 59
        '
        'lbRemark
        '
        Me.lbRemark.AutoSize = True
        Me.lbRemark.BackColor = System.Drawing.SystemColors.Control
        Me.lbRemark.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbRemark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbRemark.Location = New System.Drawing.Point(15, 105)
        Me.lbRemark.Name = "lbRemark"
        Me.lbRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbRemark.Size = New System.Drawing.Size(77, 12)
        Me.lbRemark.TabIndex = 60
        '
        'txtId
        '
        Me.txtId.AcceptsReturn = True
        Me.txtId.BackColor = System.Drawing.SystemColors.Window
        Me.txtId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtId.Location = New System.Drawing.Point(109, 35)
        Me.txtId.MaxLength = 0
        Me.txtId.Name = "txtId"
        Me.txtId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtId.Size = New System.Drawing.Size(229, 21)
        Me.txtId.TabIndex = 61
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(109, 68)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(229, 21)
        Me.txtName.TabIndex = 62
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 188
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(27, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 190
        '
        'CboFtp
        '
        Me.CboFtp.Location = New System.Drawing.Point(0, 0)
        Me.CboFtp.Name = "CboFtp"
        Me.CboFtp.Size = New System.Drawing.Size(121, 20)
        Me.CboFtp.TabIndex = 0
        '
        'TabPageChildClassAttr
        '
        Me.TabPageChildClassAttr.Controls.Add(Me.SplitContainer1)
        Me.TabPageChildClassAttr.Location = New System.Drawing.Point(4, 22)
        Me.TabPageChildClassAttr.Name = "TabPageChildClassAttr"
        Me.TabPageChildClassAttr.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChildClassAttr.Size = New System.Drawing.Size(855, 620)
        Me.TabPageChildClassAttr.TabIndex = 18
        Me.TabPageChildClassAttr.Text = "分类属性设置"
        Me.TabPageChildClassAttr.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CustomListViewChildClassAttr)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(849, 614)
        Me.SplitContainer1.SplitterDistance = 565
        Me.SplitContainer1.TabIndex = 1
        '
        'CustomListViewChildClassAttr
        '
        Me.CustomListViewChildClassAttr.AllowColumnReorder = True
        Me.CustomListViewChildClassAttr.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.CustomListViewChildClassAttr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomListViewChildClassAttr.FullRowSelect = True
        Me.CustomListViewChildClassAttr.GridLines = True
        Me.CustomListViewChildClassAttr.Location = New System.Drawing.Point(0, 0)
        Me.CustomListViewChildClassAttr.Name = "CustomListViewChildClassAttr"
        Me.CustomListViewChildClassAttr.Size = New System.Drawing.Size(849, 565)
        Me.CustomListViewChildClassAttr.SmallImageList = Me.ImageList1
        Me.CustomListViewChildClassAttr.Sorted = True
        Me.CustomListViewChildClassAttr.TabIndex = 0
        Me.CustomListViewChildClassAttr.UseCompatibleStateImageBehavior = False
        Me.CustomListViewChildClassAttr.View = System.Windows.Forms.View.Details
        Me.CustomListViewChildClassAttr.VirtualFillListSize = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "代号"
        Me.ColumnHeader1.Width = 141
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "名称"
        Me.ColumnHeader2.Width = 130
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "选择属性"
        Me.ColumnHeader3.Width = 149
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label8)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ButtonSelectAttr)
        Me.SplitContainer2.Size = New System.Drawing.Size(849, 45)
        Me.SplitContainer2.SplitterDistance = 724
        Me.SplitContainer2.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(3, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(317, 12)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "说明：双击行可以改变属性是否选择（系统属性不能修改）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ButtonSelectAttr
        '
        Me.ButtonSelectAttr.Location = New System.Drawing.Point(39, 12)
        Me.ButtonSelectAttr.Name = "ButtonSelectAttr"
        Me.ButtonSelectAttr.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSelectAttr.TabIndex = 2
        Me.ButtonSelectAttr.Text = "应用"
        Me.ButtonSelectAttr.UseVisualStyleBackColor = True
        '
        'TabPageClassAttr
        '
        Me.TabPageClassAttr.BackColor = System.Drawing.Color.Transparent
        Me.TabPageClassAttr.Controls.Add(Me.CustomListViewClassAttribute)
        Me.TabPageClassAttr.Location = New System.Drawing.Point(4, 22)
        Me.TabPageClassAttr.Name = "TabPageClassAttr"
        Me.TabPageClassAttr.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageClassAttr.Size = New System.Drawing.Size(855, 620)
        Me.TabPageClassAttr.TabIndex = 17
        Me.TabPageClassAttr.Text = "产品目录属性"
        Me.TabPageClassAttr.UseVisualStyleBackColor = True
        '
        'CustomListViewClassAttribute
        '
        Me.CustomListViewClassAttribute.AllowColumnReorder = True
        Me.CustomListViewClassAttribute.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomListViewClassAttribute.FullRowSelect = True
        Me.CustomListViewClassAttribute.GridLines = True
        Me.CustomListViewClassAttribute.HideSelection = False
        Me.CustomListViewClassAttribute.Location = New System.Drawing.Point(3, 3)
        Me.CustomListViewClassAttribute.Name = "CustomListViewClassAttribute"
        Me.CustomListViewClassAttribute.Size = New System.Drawing.Size(849, 614)
        Me.CustomListViewClassAttribute.SmallImageList = Me.ImageList1
        Me.CustomListViewClassAttribute.Sorted = True
        Me.CustomListViewClassAttribute.TabIndex = 1
        Me.CustomListViewClassAttribute.UseCompatibleStateImageBehavior = False
        Me.CustomListViewClassAttribute.View = System.Windows.Forms.View.Details
        Me.CustomListViewClassAttribute.VirtualFillListSize = 0
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPageProductFolderChildClass)
        Me.TabControl.Controls.Add(Me.TabPageClassAttr)
        Me.TabControl.Controls.Add(Me.TabPageChildClassAttr)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl.Location = New System.Drawing.Point(165, 25)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 4
        Me.TabControl.Size = New System.Drawing.Size(863, 646)
        Me.TabControl.TabIndex = 9
        '
        'TabPageProductFolderChildClass
        '
        Me.TabPageProductFolderChildClass.BackColor = System.Drawing.Color.Transparent
        Me.TabPageProductFolderChildClass.Controls.Add(Me.Label3)
        Me.TabPageProductFolderChildClass.Controls.Add(Me.TextBoxTypeRemark)
        Me.TabPageProductFolderChildClass.Controls.Add(Me.Label2)
        Me.TabPageProductFolderChildClass.Controls.Add(Me.TextBoxTypeName)
        Me.TabPageProductFolderChildClass.Controls.Add(Me.ButtonOK)
        Me.TabPageProductFolderChildClass.Controls.Add(Me.Label1)
        Me.TabPageProductFolderChildClass.Controls.Add(Me.TextBoxTypeId)
        Me.TabPageProductFolderChildClass.Location = New System.Drawing.Point(4, 22)
        Me.TabPageProductFolderChildClass.Name = "TabPageProductFolderChildClass"
        Me.TabPageProductFolderChildClass.Size = New System.Drawing.Size(855, 620)
        Me.TabPageProductFolderChildClass.TabIndex = 3
        Me.TabPageProductFolderChildClass.Text = "分类"
        Me.TabPageProductFolderChildClass.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "备注："
        '
        'TextBoxTypeRemark
        '
        Me.TextBoxTypeRemark.Location = New System.Drawing.Point(77, 90)
        Me.TextBoxTypeRemark.Name = "TextBoxTypeRemark"
        Me.TextBoxTypeRemark.Size = New System.Drawing.Size(343, 21)
        Me.TextBoxTypeRemark.TabIndex = 58
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "名称："
        '
        'TextBoxTypeName
        '
        Me.TextBoxTypeName.Location = New System.Drawing.Point(77, 33)
        Me.TextBoxTypeName.Name = "TextBoxTypeName"
        Me.TextBoxTypeName.Size = New System.Drawing.Size(166, 21)
        Me.TextBoxTypeName.TabIndex = 56
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(347, 142)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(73, 25)
        Me.ButtonOK.TabIndex = 55
        Me.ButtonOK.Text = "应用"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 279)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "标识："
        Me.Label1.Visible = False
        '
        'TextBoxTypeId
        '
        Me.TextBoxTypeId.Enabled = False
        Me.TextBoxTypeId.Location = New System.Drawing.Point(97, 275)
        Me.TextBoxTypeId.Name = "TextBoxTypeId"
        Me.TextBoxTypeId.Size = New System.Drawing.Size(166, 21)
        Me.TextBoxTypeId.TabIndex = 48
        Me.TextBoxTypeId.Visible = False
        '
        'FrmFolderConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 671)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.tvModel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmFolderConfig"
        Me.Text = "产品目录分类属性定义"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStripEdit.ResumeLayout(False)
        Me.ContextMenuAttributeEdit.ResumeLayout(False)
        Me.ContextMenuStripPartClass.ResumeLayout(False)
        Me.TabPageChildClassAttr.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabPageClassAttr.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.TabPageProductFolderChildClass.ResumeLayout(False)
        Me.TabPageProductFolderChildClass.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tvModel As System.Windows.Forms.TreeView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStripEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuAttributeEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemAttrOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemAttrAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAttrModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAttrDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripPartClass As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemNewFolderClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelFolderClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents propId As System.Windows.Forms.ColumnHeader
    Friend WithEvents propName As System.Windows.Forms.ColumnHeader
    Friend WithEvents isSelect As System.Windows.Forms.ColumnHeader
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents chkDefault As System.Windows.Forms.CheckBox
    Public WithEvents txtRemark As System.Windows.Forms.TextBox
    Public WithEvents lbId As System.Windows.Forms.Label
    Public WithEvents lbName As System.Windows.Forms.Label
    Public WithEvents lbRemark As System.Windows.Forms.Label
    Public WithEvents txtId As System.Windows.Forms.TextBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboFtp As System.Windows.Forms.ComboBox
    Friend WithEvents TabPageChildClassAttr As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CustomListViewChildClassAttr As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectAttr As System.Windows.Forms.Button
    Friend WithEvents TabPageClassAttr As System.Windows.Forms.TabPage
    Friend WithEvents CustomListViewClassAttribute As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents TabControl As System.Windows.Forms.TabControl
    Public WithEvents TabPageProductFolderChildClass As System.Windows.Forms.TabPage
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTypeId As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTypeRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTypeName As System.Windows.Forms.TextBox
End Class

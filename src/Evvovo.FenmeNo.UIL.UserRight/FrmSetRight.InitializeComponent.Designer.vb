Partial Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSetRight))
        Me.cmdRightOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me.doc = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.OptionDelAll = New System.Windows.Forms.RadioButton()
        Me.OptionDALL = New System.Windows.Forms.RadioButton()
        Me.lvDocRight = New System.Windows.Forms.ListView()
        Me.cklianD = New System.Windows.Forms.CheckBox()
        Me.lvDocView = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.sysdoc = New System.Windows.Forms.TabPage()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.OptionChall = New System.Windows.Forms.RadioButton()
        Me.OptionChdel = New System.Windows.Forms.RadioButton()
        Me.lvChDocRight = New System.Windows.Forms.ListView()
        Me.lvChangeDoc = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.formdoc = New System.Windows.Forms.TabPage()
        Me.lvDocForm = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.OptionFormDel = New System.Windows.Forms.RadioButton()
        Me.OptionFormAll = New System.Windows.Forms.RadioButton()
        Me.lvDocFormRight = New System.Windows.Forms.ListView()
        Me.SSTab4 = New System.Windows.Forms.TabControl()
        Me._SSTab4_TabPage0 = New System.Windows.Forms.TabPage()
        Me.OptionFormAttrDel = New System.Windows.Forms.RadioButton()
        Me.OptionFormAttrAll = New System.Windows.Forms.RadioButton()
        Me.lvFormAttr = New System.Windows.Forms.ListView()
        Me._SSTab4_TabPage1 = New System.Windows.Forms.TabPage()
        Me.OptionFormFlowDel = New System.Windows.Forms.RadioButton()
        Me.OptionFormFlowAll = New System.Windows.Forms.RadioButton()
        Me.lvFormFlow = New System.Windows.Forms.ListView()
        Me.part = New System.Windows.Forms.TabPage()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.OptionPartdel = New System.Windows.Forms.RadioButton()
        Me.OptionPartall = New System.Windows.Forms.RadioButton()
        Me.lvPartRight = New System.Windows.Forms.ListView()
        Me.SSTab2 = New System.Windows.Forms.TabControl()
        Me._SSTab2_TabPage0 = New System.Windows.Forms.TabPage()
        Me.lvPEdit = New System.Windows.Forms.ListView()
        Me.Optionedit = New System.Windows.Forms.RadioButton()
        Me.Optiondeledit = New System.Windows.Forms.RadioButton()
        Me._SSTab2_TabPage1 = New System.Windows.Forms.TabPage()
        Me.lvPPEdit = New System.Windows.Forms.ListView()
        Me.Optionppedit = New System.Windows.Forms.RadioButton()
        Me.Optiondelpp = New System.Windows.Forms.RadioButton()
        Me._SSTab2_TabPage2 = New System.Windows.Forms.TabPage()
        Me.lvFlowEdit = New System.Windows.Forms.ListView()
        Me.Optiondelflw = New System.Windows.Forms.RadioButton()
        Me.Optionflow = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmbpartproplst = New System.Windows.Forms.ComboBox()
        Me.cmbTag = New System.Windows.Forms.ComboBox()
        Me.cmbpartpropvalue = New System.Windows.Forms.ComboBox()
        Me.lvPartProp = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me._lvPartProp_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._lvPartProp_ColumnHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._lvPartProp_ColumnHeader_3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._lvPartProp_ColumnHeader_4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.product = New System.Windows.Forms.TabPage()
        Me.lvPChild = New DevExpress.XtraTreeList.TreeList()
        Me.imageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.OptionProduct = New System.Windows.Forms.RadioButton()
        Me.OptionDelprod = New System.Windows.Forms.RadioButton()
        Me.lvPChildRight = New System.Windows.Forms.ListView()
        Me.workflow = New System.Windows.Forms.TabPage()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Optionwkfins = New System.Windows.Forms.RadioButton()
        Me.OptionDelwkf = New System.Windows.Forms.RadioButton()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Frame14 = New System.Windows.Forms.GroupBox()
        Me.Frame15 = New System.Windows.Forms.GroupBox()
        Me.OptionTemp = New System.Windows.Forms.RadioButton()
        Me.OptionDeltemp = New System.Windows.Forms.RadioButton()
        Me.lvTemRight = New System.Windows.Forms.ListView()
        Me.lvTemplate = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.sys = New System.Windows.Forms.TabPage()
        Me.lvSys = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.lvView = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lvSysRight = New System.Windows.Forms.ListView()
        Me.Optionsys = New System.Windows.Forms.RadioButton()
        Me.OptionDelsys = New System.Windows.Forms.RadioButton()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.OptionViewDel = New System.Windows.Forms.RadioButton()
        Me.Optionviewall = New System.Windows.Forms.RadioButton()
        Me.lvViewRight = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeletePropRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSTab1.SuspendLayout()
        Me.doc.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.sysdoc.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.formdoc.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.SSTab4.SuspendLayout()
        Me._SSTab4_TabPage0.SuspendLayout()
        Me._SSTab4_TabPage1.SuspendLayout()
        Me.part.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.SSTab2.SuspendLayout()
        Me._SSTab2_TabPage0.SuspendLayout()
        Me._SSTab2_TabPage1.SuspendLayout()
        Me._SSTab2_TabPage2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.product.SuspendLayout()
        CType(Me.lvPChild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame10.SuspendLayout()
        Me.workflow.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame15.SuspendLayout()
        Me.sys.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRightOk
        '
        Me.cmdRightOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRightOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRightOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRightOk.Location = New System.Drawing.Point(583, 520)
        Me.cmdRightOk.Name = "cmdRightOk"
        Me.cmdRightOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRightOk.Size = New System.Drawing.Size(73, 25)
        Me.cmdRightOk.TabIndex = 1
        Me.cmdRightOk.Text = "权限生效"
        Me.cmdRightOk.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(664, 520)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "退出(&E)"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.doc)
        Me.SSTab1.Controls.Add(Me.sysdoc)
        Me.SSTab1.Controls.Add(Me.formdoc)
        Me.SSTab1.Controls.Add(Me.part)
        Me.SSTab1.Controls.Add(Me.product)
        Me.SSTab1.Controls.Add(Me.workflow)
        Me.SSTab1.Controls.Add(Me.sys)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(868, 514)
        Me.SSTab1.TabIndex = 2
        '
        'doc
        '
        Me.doc.Controls.Add(Me.Frame2)
        Me.doc.Controls.Add(Me.lvDocView)
        Me.doc.Location = New System.Drawing.Point(4, 22)
        Me.doc.Name = "doc"
        Me.doc.Size = New System.Drawing.Size(860, 488)
        Me.doc.TabIndex = 0
        Me.doc.Text = " 图文档类 "
        Me.doc.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.OptionDelAll)
        Me.Frame2.Controls.Add(Me.OptionDALL)
        Me.Frame2.Controls.Add(Me.lvDocRight)
        Me.Frame2.Controls.Add(Me.cklianD)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(3, 348)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(791, 127)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "访问权限"
        '
        'OptionDelAll
        '
        Me.OptionDelAll.AutoSize = True
        Me.OptionDelAll.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDelAll.Location = New System.Drawing.Point(653, 16)
        Me.OptionDelAll.Name = "OptionDelAll"
        Me.OptionDelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDelAll.Size = New System.Drawing.Size(89, 16)
        Me.OptionDelAll.TabIndex = 15
        Me.OptionDelAll.TabStop = True
        Me.OptionDelAll.Text = "全部剥夺(F)"
        Me.OptionDelAll.UseVisualStyleBackColor = False
        '
        'OptionDALL
        '
        Me.OptionDALL.AutoSize = True
        Me.OptionDALL.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDALL.Location = New System.Drawing.Point(539, 16)
        Me.OptionDALL.Name = "OptionDALL"
        Me.OptionDALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDALL.Size = New System.Drawing.Size(89, 16)
        Me.OptionDALL.TabIndex = 14
        Me.OptionDALL.TabStop = True
        Me.OptionDALL.Text = "全部赋予(B)"
        Me.OptionDALL.UseVisualStyleBackColor = False
        '
        'lvDocRight
        '
        Me.lvDocRight.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lvDocRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvDocRight.CheckBoxes = True
        Me.lvDocRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvDocRight.Location = New System.Drawing.Point(2, 38)
        Me.lvDocRight.Name = "lvDocRight"
        Me.lvDocRight.Size = New System.Drawing.Size(737, 68)
        Me.lvDocRight.TabIndex = 13
        Me.lvDocRight.UseCompatibleStateImageBehavior = False
        Me.lvDocRight.View = System.Windows.Forms.View.List
        '
        'cklianD
        '
        Me.cklianD.AutoSize = True
        Me.cklianD.BackColor = System.Drawing.SystemColors.Control
        Me.cklianD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cklianD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cklianD.Location = New System.Drawing.Point(391, 16)
        Me.cklianD.Name = "cklianD"
        Me.cklianD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cklianD.Size = New System.Drawing.Size(84, 16)
        Me.cklianD.TabIndex = 8
        Me.cklianD.Text = "无权限连动"
        Me.cklianD.UseVisualStyleBackColor = False
        '
        'lvDocView
        '
        Me.lvDocView.BackColor = System.Drawing.SystemColors.Window
        Me.lvDocView.CheckBoxes = True
        Me.lvDocView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvDocView.FullRowSelect = True
        Me.lvDocView.HideSelection = False
        Me.lvDocView.Location = New System.Drawing.Point(3, 3)
        Me.lvDocView.Name = "lvDocView"
        Me.lvDocView.Size = New System.Drawing.Size(446, 259)
        Me.lvDocView.Sorted = True
        Me.lvDocView.TabIndex = 14
        Me.lvDocView.UseCompatibleStateImageBehavior = False
        Me.lvDocView.View = System.Windows.Forms.View.Details
        '
        'sysdoc
        '
        Me.sysdoc.Controls.Add(Me.Frame4)
        Me.sysdoc.Controls.Add(Me.lvChangeDoc)
        Me.sysdoc.Location = New System.Drawing.Point(4, 22)
        Me.sysdoc.Name = "sysdoc"
        Me.sysdoc.Size = New System.Drawing.Size(860, 488)
        Me.sysdoc.TabIndex = 1
        Me.sysdoc.Text = " 系统文档类 "
        Me.sysdoc.UseVisualStyleBackColor = True
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.OptionChall)
        Me.Frame4.Controls.Add(Me.OptionChdel)
        Me.Frame4.Controls.Add(Me.lvChDocRight)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(3, 353)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(791, 127)
        Me.Frame4.TabIndex = 14
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "访问权限"
        '
        'OptionChall
        '
        Me.OptionChall.AutoSize = True
        Me.OptionChall.BackColor = System.Drawing.SystemColors.Control
        Me.OptionChall.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionChall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionChall.Location = New System.Drawing.Point(530, 16)
        Me.OptionChall.Name = "OptionChall"
        Me.OptionChall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionChall.Size = New System.Drawing.Size(89, 16)
        Me.OptionChall.TabIndex = 5
        Me.OptionChall.Text = "全部赋予(B)"
        Me.OptionChall.UseVisualStyleBackColor = False
        '
        'OptionChdel
        '
        Me.OptionChdel.AutoSize = True
        Me.OptionChdel.BackColor = System.Drawing.SystemColors.Control
        Me.OptionChdel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionChdel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionChdel.Location = New System.Drawing.Point(640, 16)
        Me.OptionChdel.Name = "OptionChdel"
        Me.OptionChdel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionChdel.Size = New System.Drawing.Size(89, 16)
        Me.OptionChdel.TabIndex = 4
        Me.OptionChdel.Text = "全部剥夺(F)"
        Me.OptionChdel.UseVisualStyleBackColor = False
        '
        'lvChDocRight
        '
        Me.lvChDocRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvChDocRight.CheckBoxes = True
        Me.lvChDocRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvChDocRight.Location = New System.Drawing.Point(3, 39)
        Me.lvChDocRight.Name = "lvChDocRight"
        Me.lvChDocRight.Size = New System.Drawing.Size(737, 68)
        Me.lvChDocRight.TabIndex = 6
        Me.lvChDocRight.UseCompatibleStateImageBehavior = False
        Me.lvChDocRight.View = System.Windows.Forms.View.List
        '
        'lvChangeDoc
        '
        Me.lvChangeDoc.BackColor = System.Drawing.SystemColors.Window
        Me.lvChangeDoc.CheckBoxes = True
        Me.lvChangeDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvChangeDoc.FullRowSelect = True
        Me.lvChangeDoc.HideSelection = False
        Me.lvChangeDoc.Location = New System.Drawing.Point(0, 3)
        Me.lvChangeDoc.Name = "lvChangeDoc"
        Me.lvChangeDoc.Size = New System.Drawing.Size(447, 201)
        Me.lvChangeDoc.Sorted = True
        Me.lvChangeDoc.TabIndex = 13
        Me.lvChangeDoc.UseCompatibleStateImageBehavior = False
        Me.lvChangeDoc.View = System.Windows.Forms.View.Details
        '
        'formdoc
        '
        Me.formdoc.Controls.Add(Me.lvDocForm)
        Me.formdoc.Controls.Add(Me.Frame7)
        Me.formdoc.Controls.Add(Me.SSTab4)
        Me.formdoc.Location = New System.Drawing.Point(4, 22)
        Me.formdoc.Name = "formdoc"
        Me.formdoc.Size = New System.Drawing.Size(860, 488)
        Me.formdoc.TabIndex = 2
        Me.formdoc.Text = "表单文档类 "
        Me.formdoc.UseVisualStyleBackColor = True
        '
        'lvDocForm
        '
        Me.lvDocForm.BackColor = System.Drawing.SystemColors.Window
        Me.lvDocForm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvDocForm.FullRowSelect = True
        Me.lvDocForm.HideSelection = False
        Me.lvDocForm.Location = New System.Drawing.Point(3, 3)
        Me.lvDocForm.MultiSelect = False
        Me.lvDocForm.Name = "lvDocForm"
        Me.lvDocForm.Size = New System.Drawing.Size(529, 385)
        Me.lvDocForm.Sorted = True
        Me.lvDocForm.TabIndex = 71
        Me.lvDocForm.UseCompatibleStateImageBehavior = False
        Me.lvDocForm.View = System.Windows.Forms.View.Details
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.OptionFormDel)
        Me.Frame7.Controls.Add(Me.OptionFormAll)
        Me.Frame7.Controls.Add(Me.lvDocFormRight)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(4, 394)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(791, 135)
        Me.Frame7.TabIndex = 72
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "访问权限"
        '
        'OptionFormDel
        '
        Me.OptionFormDel.AutoSize = True
        Me.OptionFormDel.BackColor = System.Drawing.SystemColors.Control
        Me.OptionFormDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFormDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFormDel.Location = New System.Drawing.Point(638, 14)
        Me.OptionFormDel.Name = "OptionFormDel"
        Me.OptionFormDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFormDel.Size = New System.Drawing.Size(89, 16)
        Me.OptionFormDel.TabIndex = 74
        Me.OptionFormDel.TabStop = True
        Me.OptionFormDel.Text = "全部剥夺(F)"
        Me.OptionFormDel.UseVisualStyleBackColor = False
        '
        'OptionFormAll
        '
        Me.OptionFormAll.AutoSize = True
        Me.OptionFormAll.BackColor = System.Drawing.SystemColors.Control
        Me.OptionFormAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFormAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFormAll.Location = New System.Drawing.Point(521, 14)
        Me.OptionFormAll.Name = "OptionFormAll"
        Me.OptionFormAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFormAll.Size = New System.Drawing.Size(89, 16)
        Me.OptionFormAll.TabIndex = 73
        Me.OptionFormAll.TabStop = True
        Me.OptionFormAll.Text = "全部赋予(B)"
        Me.OptionFormAll.UseVisualStyleBackColor = False
        '
        'lvDocFormRight
        '
        Me.lvDocFormRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvDocFormRight.CheckBoxes = True
        Me.lvDocFormRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvDocFormRight.Location = New System.Drawing.Point(3, 34)
        Me.lvDocFormRight.Name = "lvDocFormRight"
        Me.lvDocFormRight.Size = New System.Drawing.Size(737, 65)
        Me.lvDocFormRight.TabIndex = 75
        Me.lvDocFormRight.UseCompatibleStateImageBehavior = False
        Me.lvDocFormRight.View = System.Windows.Forms.View.List
        '
        'SSTab4
        '
        Me.SSTab4.Controls.Add(Me._SSTab4_TabPage0)
        Me.SSTab4.Controls.Add(Me._SSTab4_TabPage1)
        Me.SSTab4.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab4.Location = New System.Drawing.Point(535, 3)
        Me.SSTab4.Name = "SSTab4"
        Me.SSTab4.SelectedIndex = 0
        Me.SSTab4.Size = New System.Drawing.Size(209, 385)
        Me.SSTab4.TabIndex = 76
        '
        '_SSTab4_TabPage0
        '
        Me._SSTab4_TabPage0.Controls.Add(Me.OptionFormAttrDel)
        Me._SSTab4_TabPage0.Controls.Add(Me.OptionFormAttrAll)
        Me._SSTab4_TabPage0.Controls.Add(Me.lvFormAttr)
        Me._SSTab4_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab4_TabPage0.Name = "_SSTab4_TabPage0"
        Me._SSTab4_TabPage0.Size = New System.Drawing.Size(201, 359)
        Me._SSTab4_TabPage0.TabIndex = 0
        Me._SSTab4_TabPage0.Text = "属性编辑"
        '
        'OptionFormAttrDel
        '
        Me.OptionFormAttrDel.AutoSize = True
        Me.OptionFormAttrDel.BackColor = System.Drawing.SystemColors.Control
        Me.OptionFormAttrDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFormAttrDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFormAttrDel.Location = New System.Drawing.Point(99, 8)
        Me.OptionFormAttrDel.Name = "OptionFormAttrDel"
        Me.OptionFormAttrDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFormAttrDel.Size = New System.Drawing.Size(89, 16)
        Me.OptionFormAttrDel.TabIndex = 79
        Me.OptionFormAttrDel.TabStop = True
        Me.OptionFormAttrDel.Text = "全部剥夺(F)"
        Me.OptionFormAttrDel.UseVisualStyleBackColor = False
        '
        'OptionFormAttrAll
        '
        Me.OptionFormAttrAll.AutoSize = True
        Me.OptionFormAttrAll.BackColor = System.Drawing.SystemColors.Control
        Me.OptionFormAttrAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFormAttrAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFormAttrAll.Location = New System.Drawing.Point(8, 8)
        Me.OptionFormAttrAll.Name = "OptionFormAttrAll"
        Me.OptionFormAttrAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFormAttrAll.Size = New System.Drawing.Size(89, 16)
        Me.OptionFormAttrAll.TabIndex = 80
        Me.OptionFormAttrAll.TabStop = True
        Me.OptionFormAttrAll.Text = "全部赋予(B)"
        Me.OptionFormAttrAll.UseVisualStyleBackColor = False
        '
        'lvFormAttr
        '
        Me.lvFormAttr.BackColor = System.Drawing.SystemColors.Window
        Me.lvFormAttr.CheckBoxes = True
        Me.lvFormAttr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvFormAttr.Location = New System.Drawing.Point(3, 31)
        Me.lvFormAttr.Name = "lvFormAttr"
        Me.lvFormAttr.Size = New System.Drawing.Size(202, 325)
        Me.lvFormAttr.TabIndex = 81
        Me.lvFormAttr.UseCompatibleStateImageBehavior = False
        Me.lvFormAttr.View = System.Windows.Forms.View.List
        '
        '_SSTab4_TabPage1
        '
        Me._SSTab4_TabPage1.Controls.Add(Me.OptionFormFlowDel)
        Me._SSTab4_TabPage1.Controls.Add(Me.OptionFormFlowAll)
        Me._SSTab4_TabPage1.Controls.Add(Me.lvFormFlow)
        Me._SSTab4_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab4_TabPage1.Name = "_SSTab4_TabPage1"
        Me._SSTab4_TabPage1.Size = New System.Drawing.Size(201, 359)
        Me._SSTab4_TabPage1.TabIndex = 1
        Me._SSTab4_TabPage1.Text = "流程编辑"
        '
        'OptionFormFlowDel
        '
        Me.OptionFormFlowDel.AutoSize = True
        Me.OptionFormFlowDel.BackColor = System.Drawing.SystemColors.Control
        Me.OptionFormFlowDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFormFlowDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFormFlowDel.Location = New System.Drawing.Point(99, 8)
        Me.OptionFormFlowDel.Name = "OptionFormFlowDel"
        Me.OptionFormFlowDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFormFlowDel.Size = New System.Drawing.Size(89, 16)
        Me.OptionFormFlowDel.TabIndex = 77
        Me.OptionFormFlowDel.TabStop = True
        Me.OptionFormFlowDel.Text = "全部剥夺(F)"
        Me.OptionFormFlowDel.UseVisualStyleBackColor = False
        '
        'OptionFormFlowAll
        '
        Me.OptionFormFlowAll.AutoSize = True
        Me.OptionFormFlowAll.BackColor = System.Drawing.SystemColors.Control
        Me.OptionFormFlowAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFormFlowAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFormFlowAll.Location = New System.Drawing.Point(8, 8)
        Me.OptionFormFlowAll.Name = "OptionFormFlowAll"
        Me.OptionFormFlowAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFormFlowAll.Size = New System.Drawing.Size(89, 16)
        Me.OptionFormFlowAll.TabIndex = 78
        Me.OptionFormFlowAll.TabStop = True
        Me.OptionFormFlowAll.Text = "全部赋予(B)"
        Me.OptionFormFlowAll.UseVisualStyleBackColor = False
        '
        'lvFormFlow
        '
        Me.lvFormFlow.BackColor = System.Drawing.SystemColors.Window
        Me.lvFormFlow.CheckBoxes = True
        Me.lvFormFlow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvFormFlow.Location = New System.Drawing.Point(3, 31)
        Me.lvFormFlow.Name = "lvFormFlow"
        Me.lvFormFlow.Size = New System.Drawing.Size(204, 325)
        Me.lvFormFlow.TabIndex = 82
        Me.lvFormFlow.UseCompatibleStateImageBehavior = False
        Me.lvFormFlow.View = System.Windows.Forms.View.List
        '
        'part
        '
        Me.part.Controls.Add(Me.Frame6)
        Me.part.Controls.Add(Me.Frame1)
        Me.part.Location = New System.Drawing.Point(4, 22)
        Me.part.Name = "part"
        Me.part.Size = New System.Drawing.Size(860, 488)
        Me.part.TabIndex = 3
        Me.part.Text = "零件类 "
        Me.part.UseVisualStyleBackColor = True
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.OptionPartdel)
        Me.Frame6.Controls.Add(Me.OptionPartall)
        Me.Frame6.Controls.Add(Me.lvPartRight)
        Me.Frame6.Controls.Add(Me.SSTab2)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(450, 3)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(294, 473)
        Me.Frame6.TabIndex = 57
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "零件访问权限"
        '
        'OptionPartdel
        '
        Me.OptionPartdel.AutoSize = True
        Me.OptionPartdel.BackColor = System.Drawing.SystemColors.Control
        Me.OptionPartdel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionPartdel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionPartdel.Location = New System.Drawing.Point(165, 14)
        Me.OptionPartdel.Name = "OptionPartdel"
        Me.OptionPartdel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionPartdel.Size = New System.Drawing.Size(89, 16)
        Me.OptionPartdel.TabIndex = 59
        Me.OptionPartdel.TabStop = True
        Me.OptionPartdel.Text = "全部剥夺(F)"
        Me.OptionPartdel.UseVisualStyleBackColor = False
        '
        'OptionPartall
        '
        Me.OptionPartall.AutoSize = True
        Me.OptionPartall.BackColor = System.Drawing.SystemColors.Control
        Me.OptionPartall.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionPartall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionPartall.Location = New System.Drawing.Point(54, 14)
        Me.OptionPartall.Name = "OptionPartall"
        Me.OptionPartall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionPartall.Size = New System.Drawing.Size(89, 16)
        Me.OptionPartall.TabIndex = 58
        Me.OptionPartall.TabStop = True
        Me.OptionPartall.Text = "全部赋予(B)"
        Me.OptionPartall.UseVisualStyleBackColor = False
        '
        'lvPartRight
        '
        Me.lvPartRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvPartRight.CheckBoxes = True
        Me.lvPartRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvPartRight.Location = New System.Drawing.Point(4, 35)
        Me.lvPartRight.Name = "lvPartRight"
        Me.lvPartRight.Size = New System.Drawing.Size(284, 162)
        Me.lvPartRight.TabIndex = 60
        Me.lvPartRight.UseCompatibleStateImageBehavior = False
        Me.lvPartRight.View = System.Windows.Forms.View.List
        '
        'SSTab2
        '
        Me.SSTab2.Controls.Add(Me._SSTab2_TabPage0)
        Me.SSTab2.Controls.Add(Me._SSTab2_TabPage1)
        Me.SSTab2.Controls.Add(Me._SSTab2_TabPage2)
        Me.SSTab2.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab2.Location = New System.Drawing.Point(4, 203)
        Me.SSTab2.Name = "SSTab2"
        Me.SSTab2.SelectedIndex = 2
        Me.SSTab2.Size = New System.Drawing.Size(284, 266)
        Me.SSTab2.TabIndex = 61
        '
        '_SSTab2_TabPage0
        '
        Me._SSTab2_TabPage0.Controls.Add(Me.lvPEdit)
        Me._SSTab2_TabPage0.Controls.Add(Me.Optionedit)
        Me._SSTab2_TabPage0.Controls.Add(Me.Optiondeledit)
        Me._SSTab2_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab2_TabPage0.Name = "_SSTab2_TabPage0"
        Me._SSTab2_TabPage0.Size = New System.Drawing.Size(276, 240)
        Me._SSTab2_TabPage0.TabIndex = 0
        Me._SSTab2_TabPage0.Text = " 属性编辑 "
        '
        'lvPEdit
        '
        Me.lvPEdit.BackColor = System.Drawing.SystemColors.Window
        Me.lvPEdit.CheckBoxes = True
        Me.lvPEdit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvPEdit.Location = New System.Drawing.Point(3, 30)
        Me.lvPEdit.Name = "lvPEdit"
        Me.lvPEdit.Size = New System.Drawing.Size(277, 206)
        Me.lvPEdit.TabIndex = 70
        Me.lvPEdit.UseCompatibleStateImageBehavior = False
        Me.lvPEdit.View = System.Windows.Forms.View.List
        '
        'Optionedit
        '
        Me.Optionedit.AutoSize = True
        Me.Optionedit.BackColor = System.Drawing.SystemColors.Control
        Me.Optionedit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optionedit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optionedit.Location = New System.Drawing.Point(46, 7)
        Me.Optionedit.Name = "Optionedit"
        Me.Optionedit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optionedit.Size = New System.Drawing.Size(89, 16)
        Me.Optionedit.TabIndex = 65
        Me.Optionedit.TabStop = True
        Me.Optionedit.Text = "全部赋予(B)"
        Me.Optionedit.UseVisualStyleBackColor = False
        '
        'Optiondeledit
        '
        Me.Optiondeledit.AutoSize = True
        Me.Optiondeledit.BackColor = System.Drawing.SystemColors.Control
        Me.Optiondeledit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optiondeledit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optiondeledit.Location = New System.Drawing.Point(157, 7)
        Me.Optiondeledit.Name = "Optiondeledit"
        Me.Optiondeledit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optiondeledit.Size = New System.Drawing.Size(89, 16)
        Me.Optiondeledit.TabIndex = 66
        Me.Optiondeledit.TabStop = True
        Me.Optiondeledit.Text = "全部剥夺(F)"
        Me.Optiondeledit.UseVisualStyleBackColor = False
        '
        '_SSTab2_TabPage1
        '
        Me._SSTab2_TabPage1.Controls.Add(Me.lvPPEdit)
        Me._SSTab2_TabPage1.Controls.Add(Me.Optionppedit)
        Me._SSTab2_TabPage1.Controls.Add(Me.Optiondelpp)
        Me._SSTab2_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab2_TabPage1.Name = "_SSTab2_TabPage1"
        Me._SSTab2_TabPage1.Size = New System.Drawing.Size(276, 240)
        Me._SSTab2_TabPage1.TabIndex = 1
        Me._SSTab2_TabPage1.Text = " 批量编辑 "
        '
        'lvPPEdit
        '
        Me.lvPPEdit.BackColor = System.Drawing.SystemColors.Window
        Me.lvPPEdit.CheckBoxes = True
        Me.lvPPEdit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvPPEdit.Location = New System.Drawing.Point(3, 30)
        Me.lvPPEdit.Name = "lvPPEdit"
        Me.lvPPEdit.Size = New System.Drawing.Size(277, 206)
        Me.lvPPEdit.TabIndex = 69
        Me.lvPPEdit.UseCompatibleStateImageBehavior = False
        Me.lvPPEdit.View = System.Windows.Forms.View.List
        '
        'Optionppedit
        '
        Me.Optionppedit.AutoSize = True
        Me.Optionppedit.BackColor = System.Drawing.SystemColors.Control
        Me.Optionppedit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optionppedit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optionppedit.Location = New System.Drawing.Point(46, 7)
        Me.Optionppedit.Name = "Optionppedit"
        Me.Optionppedit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optionppedit.Size = New System.Drawing.Size(89, 16)
        Me.Optionppedit.TabIndex = 64
        Me.Optionppedit.TabStop = True
        Me.Optionppedit.Text = "全部赋予(B)"
        Me.Optionppedit.UseVisualStyleBackColor = False
        '
        'Optiondelpp
        '
        Me.Optiondelpp.AutoSize = True
        Me.Optiondelpp.BackColor = System.Drawing.SystemColors.Control
        Me.Optiondelpp.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optiondelpp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optiondelpp.Location = New System.Drawing.Point(157, 7)
        Me.Optiondelpp.Name = "Optiondelpp"
        Me.Optiondelpp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optiondelpp.Size = New System.Drawing.Size(89, 16)
        Me.Optiondelpp.TabIndex = 67
        Me.Optiondelpp.TabStop = True
        Me.Optiondelpp.Text = "全部剥夺(F)"
        Me.Optiondelpp.UseVisualStyleBackColor = False
        '
        '_SSTab2_TabPage2
        '
        Me._SSTab2_TabPage2.Controls.Add(Me.lvFlowEdit)
        Me._SSTab2_TabPage2.Controls.Add(Me.Optiondelflw)
        Me._SSTab2_TabPage2.Controls.Add(Me.Optionflow)
        Me._SSTab2_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab2_TabPage2.Name = "_SSTab2_TabPage2"
        Me._SSTab2_TabPage2.Size = New System.Drawing.Size(276, 240)
        Me._SSTab2_TabPage2.TabIndex = 2
        Me._SSTab2_TabPage2.Text = " 流程编辑 "
        '
        'lvFlowEdit
        '
        Me.lvFlowEdit.BackColor = System.Drawing.SystemColors.Window
        Me.lvFlowEdit.CheckBoxes = True
        Me.lvFlowEdit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvFlowEdit.Location = New System.Drawing.Point(3, 30)
        Me.lvFlowEdit.Name = "lvFlowEdit"
        Me.lvFlowEdit.Size = New System.Drawing.Size(277, 206)
        Me.lvFlowEdit.TabIndex = 68
        Me.lvFlowEdit.UseCompatibleStateImageBehavior = False
        Me.lvFlowEdit.View = System.Windows.Forms.View.List
        '
        'Optiondelflw
        '
        Me.Optiondelflw.AutoSize = True
        Me.Optiondelflw.BackColor = System.Drawing.SystemColors.Control
        Me.Optiondelflw.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optiondelflw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optiondelflw.Location = New System.Drawing.Point(157, 7)
        Me.Optiondelflw.Name = "Optiondelflw"
        Me.Optiondelflw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optiondelflw.Size = New System.Drawing.Size(89, 16)
        Me.Optiondelflw.TabIndex = 62
        Me.Optiondelflw.TabStop = True
        Me.Optiondelflw.Text = "全部剥夺(F)"
        Me.Optiondelflw.UseVisualStyleBackColor = False
        '
        'Optionflow
        '
        Me.Optionflow.AutoSize = True
        Me.Optionflow.BackColor = System.Drawing.SystemColors.Control
        Me.Optionflow.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optionflow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optionflow.Location = New System.Drawing.Point(46, 7)
        Me.Optionflow.Name = "Optionflow"
        Me.Optionflow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optionflow.Size = New System.Drawing.Size(89, 16)
        Me.Optionflow.TabIndex = 63
        Me.Optionflow.TabStop = True
        Me.Optionflow.Text = "全部赋予(B)"
        Me.Optionflow.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmbpartproplst)
        Me.Frame1.Controls.Add(Me.cmbTag)
        Me.Frame1.Controls.Add(Me.cmbpartpropvalue)
        Me.Frame1.Controls.Add(Me.lvPartProp)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(450, 473)
        Me.Frame1.TabIndex = 49
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "零件属性授权"
        '
        'cmbpartproplst
        '
        Me.cmbpartproplst.BackColor = System.Drawing.SystemColors.Window
        Me.cmbpartproplst.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbpartproplst.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbpartproplst.Location = New System.Drawing.Point(6, 32)
        Me.cmbpartproplst.Name = "cmbpartproplst"
        Me.cmbpartproplst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbpartproplst.Size = New System.Drawing.Size(153, 20)
        Me.cmbpartproplst.TabIndex = 52
        '
        'cmbTag
        '
        Me.cmbTag.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTag.Location = New System.Drawing.Point(164, 32)
        Me.cmbTag.Name = "cmbTag"
        Me.cmbTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTag.Size = New System.Drawing.Size(105, 20)
        Me.cmbTag.TabIndex = 51
        '
        'cmbpartpropvalue
        '
        Me.cmbpartpropvalue.BackColor = System.Drawing.SystemColors.Window
        Me.cmbpartpropvalue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbpartpropvalue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbpartpropvalue.Location = New System.Drawing.Point(276, 32)
        Me.cmbpartpropvalue.Name = "cmbpartpropvalue"
        Me.cmbpartpropvalue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbpartpropvalue.Size = New System.Drawing.Size(169, 20)
        Me.cmbpartpropvalue.TabIndex = 50
        '
        'lvPartProp
        '
        Me.lvPartProp.BackColor = System.Drawing.SystemColors.Window
        Me.lvPartProp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvPartProp_ColumnHeader_1, Me._lvPartProp_ColumnHeader_2, Me._lvPartProp_ColumnHeader_3, Me._lvPartProp_ColumnHeader_4})
        Me.lvPartProp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvPartProp.FullRowSelect = True
        Me.lvPartProp.GridLines = True
        Me.lvPartProp.HideSelection = False
        Me.lvPartProp.Location = New System.Drawing.Point(5, 56)
        Me.lvPartProp.Name = "lvPartProp"
        Me.lvPartProp.Size = New System.Drawing.Size(441, 405)
        Me.lvPartProp.Sorted = False
        Me.lvPartProp.TabIndex = 53
        Me.lvPartProp.UseCompatibleStateImageBehavior = False
        Me.lvPartProp.View = System.Windows.Forms.View.Details
        '
        '_lvPartProp_ColumnHeader_1
        '
        Me._lvPartProp_ColumnHeader_1.Text = "属性代号"
        Me._lvPartProp_ColumnHeader_1.Width = 101
        '
        '_lvPartProp_ColumnHeader_2
        '
        Me._lvPartProp_ColumnHeader_2.Text = "属性名称"
        Me._lvPartProp_ColumnHeader_2.Width = 125
        '
        '_lvPartProp_ColumnHeader_3
        '
        Me._lvPartProp_ColumnHeader_3.Text = "操作符"
        Me._lvPartProp_ColumnHeader_3.Width = 128
        '
        '_lvPartProp_ColumnHeader_4
        '
        Me._lvPartProp_ColumnHeader_4.Text = "属性值"
        Me._lvPartProp_ColumnHeader_4.Width = 182
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "零件属性列表："
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(276, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(137, 17)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "零件属性值："
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(164, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 17)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "赋值符号："
        '
        'product
        '
        Me.product.Controls.Add(Me.lvPChild)
        Me.product.Controls.Add(Me.Frame10)
        Me.product.Location = New System.Drawing.Point(4, 22)
        Me.product.Name = "product"
        Me.product.Size = New System.Drawing.Size(860, 488)
        Me.product.TabIndex = 4
        Me.product.Text = "产品类 "
        Me.product.UseVisualStyleBackColor = True
        '
        'lvPChild
        '
        Me.lvPChild.Location = New System.Drawing.Point(3, 3)
        Me.lvPChild.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.lvPChild.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lvPChild.Name = "lvPChild"
        Me.lvPChild.OptionsBehavior.AutoChangeParent = False
        Me.lvPChild.OptionsBehavior.AutoSelectAllInEditor = False
        Me.lvPChild.OptionsBehavior.Editable = False
        Me.lvPChild.OptionsBehavior.ExpandNodeOnDrag = False
        Me.lvPChild.OptionsBehavior.ImmediateEditor = False
        Me.lvPChild.OptionsPrint.AutoWidth = False
        Me.lvPChild.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.lvPChild.OptionsView.AutoWidth = False
        Me.lvPChild.OptionsView.ShowFocusedFrame = False
        Me.lvPChild.OptionsView.ShowHorzLines = False
        Me.lvPChild.OptionsView.ShowIndicator = False
        Me.lvPChild.OptionsView.ShowVertLines = False
        Me.lvPChild.Size = New System.Drawing.Size(744, 384)
        Me.lvPChild.StateImageList = Me.imageList2
        Me.lvPChild.TabIndex = 51
        '
        'imageList2
        '
        Me.imageList2.ImageStream = CType(resources.GetObject("imageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.imageList2.Images.SetKeyName(0, "")
        Me.imageList2.Images.SetKeyName(1, "")
        Me.imageList2.Images.SetKeyName(2, "")
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.OptionProduct)
        Me.Frame10.Controls.Add(Me.OptionDelprod)
        Me.Frame10.Controls.Add(Me.lvPChildRight)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(7, 390)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(791, 127)
        Me.Frame10.TabIndex = 50
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "访问权限"
        '
        'OptionProduct
        '
        Me.OptionProduct.AutoSize = True
        Me.OptionProduct.BackColor = System.Drawing.SystemColors.Control
        Me.OptionProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionProduct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionProduct.Location = New System.Drawing.Point(492, 14)
        Me.OptionProduct.Name = "OptionProduct"
        Me.OptionProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionProduct.Size = New System.Drawing.Size(89, 16)
        Me.OptionProduct.TabIndex = 45
        Me.OptionProduct.TabStop = True
        Me.OptionProduct.Text = "全部赋予(B)"
        Me.OptionProduct.UseVisualStyleBackColor = False
        '
        'OptionDelprod
        '
        Me.OptionDelprod.AutoSize = True
        Me.OptionDelprod.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDelprod.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDelprod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDelprod.Location = New System.Drawing.Point(618, 14)
        Me.OptionDelprod.Name = "OptionDelprod"
        Me.OptionDelprod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDelprod.Size = New System.Drawing.Size(89, 16)
        Me.OptionDelprod.TabIndex = 44
        Me.OptionDelprod.TabStop = True
        Me.OptionDelprod.Text = "全部剥夺(F)"
        Me.OptionDelprod.UseVisualStyleBackColor = False
        '
        'lvPChildRight
        '
        Me.lvPChildRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvPChildRight.CheckBoxes = True
        Me.lvPChildRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvPChildRight.Location = New System.Drawing.Point(6, 35)
        Me.lvPChildRight.Name = "lvPChildRight"
        Me.lvPChildRight.Size = New System.Drawing.Size(737, 59)
        Me.lvPChildRight.TabIndex = 46
        Me.lvPChildRight.UseCompatibleStateImageBehavior = False
        Me.lvPChildRight.View = System.Windows.Forms.View.List
        '
        'workflow
        '
        Me.workflow.Controls.Add(Me.Frame12)
        Me.workflow.Controls.Add(Me.Frame14)
        Me.workflow.Location = New System.Drawing.Point(4, 22)
        Me.workflow.Name = "workflow"
        Me.workflow.Size = New System.Drawing.Size(860, 488)
        Me.workflow.TabIndex = 5
        Me.workflow.Text = "流程类 "
        Me.workflow.UseVisualStyleBackColor = True
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Check5)
        Me.Frame12.Controls.Add(Me.Optionwkfins)
        Me.Frame12.Controls.Add(Me.OptionDelwkf)
        Me.Frame12.Controls.Add(Me.Check1)
        Me.Frame12.Controls.Add(Me.Check2)
        Me.Frame12.Controls.Add(Me.Check3)
        Me.Frame12.Controls.Add(Me.Check4)
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(2, 3)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(105, 473)
        Me.Frame12.TabIndex = 24
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "流程模板"
        '
        'Check5
        '
        Me.Check5.AutoSize = True
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(8, 88)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(48, 16)
        Me.Check5.TabIndex = 31
        Me.Check5.Text = "浏览"
        Me.Check5.UseVisualStyleBackColor = False
        '
        'Optionwkfins
        '
        Me.Optionwkfins.AutoSize = True
        Me.Optionwkfins.BackColor = System.Drawing.SystemColors.Control
        Me.Optionwkfins.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optionwkfins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optionwkfins.Location = New System.Drawing.Point(8, 16)
        Me.Optionwkfins.Name = "Optionwkfins"
        Me.Optionwkfins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optionwkfins.Size = New System.Drawing.Size(89, 16)
        Me.Optionwkfins.TabIndex = 30
        Me.Optionwkfins.TabStop = True
        Me.Optionwkfins.Text = "全部赋予(B)"
        Me.Optionwkfins.UseVisualStyleBackColor = False
        '
        'OptionDelwkf
        '
        Me.OptionDelwkf.AutoSize = True
        Me.OptionDelwkf.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDelwkf.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDelwkf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDelwkf.Location = New System.Drawing.Point(8, 37)
        Me.OptionDelwkf.Name = "OptionDelwkf"
        Me.OptionDelwkf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDelwkf.Size = New System.Drawing.Size(89, 16)
        Me.OptionDelwkf.TabIndex = 29
        Me.OptionDelwkf.TabStop = True
        Me.OptionDelwkf.Text = "全部剥夺(F)"
        Me.OptionDelwkf.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.AutoSize = True
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 64)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(48, 16)
        Me.Check1.TabIndex = 28
        Me.Check1.Text = "创建"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.AutoSize = True
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(8, 144)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(48, 16)
        Me.Check2.TabIndex = 27
        Me.Check2.Text = "修改"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.AutoSize = True
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(8, 120)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(48, 16)
        Me.Check3.TabIndex = 26
        Me.Check3.Text = "删除"
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Check4
        '
        Me.Check4.AutoSize = True
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(8, 168)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(48, 16)
        Me.Check4.TabIndex = 25
        Me.Check4.Text = "另存"
        Me.Check4.UseVisualStyleBackColor = False
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me.Frame15)
        Me.Frame14.Controls.Add(Me.lvTemplate)
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(108, 3)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(641, 473)
        Me.Frame14.TabIndex = 32
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "模板权限"
        '
        'Frame15
        '
        Me.Frame15.BackColor = System.Drawing.SystemColors.Control
        Me.Frame15.Controls.Add(Me.OptionTemp)
        Me.Frame15.Controls.Add(Me.OptionDeltemp)
        Me.Frame15.Controls.Add(Me.lvTemRight)
        Me.Frame15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame15.Location = New System.Drawing.Point(0, 370)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame15.Size = New System.Drawing.Size(633, 103)
        Me.Frame15.TabIndex = 33
        Me.Frame15.TabStop = False
        Me.Frame15.Text = "访问权限"
        '
        'OptionTemp
        '
        Me.OptionTemp.AutoSize = True
        Me.OptionTemp.BackColor = System.Drawing.SystemColors.Control
        Me.OptionTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionTemp.Location = New System.Drawing.Point(403, 15)
        Me.OptionTemp.Name = "OptionTemp"
        Me.OptionTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionTemp.Size = New System.Drawing.Size(89, 16)
        Me.OptionTemp.TabIndex = 35
        Me.OptionTemp.TabStop = True
        Me.OptionTemp.Text = "全部赋予(B)"
        Me.OptionTemp.UseVisualStyleBackColor = False
        '
        'OptionDeltemp
        '
        Me.OptionDeltemp.AutoSize = True
        Me.OptionDeltemp.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDeltemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDeltemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDeltemp.Location = New System.Drawing.Point(516, 15)
        Me.OptionDeltemp.Name = "OptionDeltemp"
        Me.OptionDeltemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDeltemp.Size = New System.Drawing.Size(89, 16)
        Me.OptionDeltemp.TabIndex = 34
        Me.OptionDeltemp.TabStop = True
        Me.OptionDeltemp.Text = "全部剥夺(F)"
        Me.OptionDeltemp.UseVisualStyleBackColor = False
        '
        'lvTemRight
        '
        Me.lvTemRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvTemRight.CheckBoxes = True
        Me.lvTemRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvTemRight.Location = New System.Drawing.Point(2, 39)
        Me.lvTemRight.Name = "lvTemRight"
        Me.lvTemRight.Size = New System.Drawing.Size(629, 57)
        Me.lvTemRight.TabIndex = 36
        Me.lvTemRight.UseCompatibleStateImageBehavior = False
        Me.lvTemRight.View = System.Windows.Forms.View.List
        '
        'lvTemplate
        '
        Me.lvTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.lvTemplate.CheckBoxes = True
        Me.lvTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvTemplate.FullRowSelect = True
        Me.lvTemplate.HideSelection = False
        Me.lvTemplate.Location = New System.Drawing.Point(1, 16)
        Me.lvTemplate.Name = "lvTemplate"
        Me.lvTemplate.Size = New System.Drawing.Size(632, 348)
        Me.lvTemplate.Sorted = True
        Me.lvTemplate.TabIndex = 37
        Me.lvTemplate.UseCompatibleStateImageBehavior = False
        Me.lvTemplate.View = System.Windows.Forms.View.Details
        '
        'sys
        '
        Me.sys.Controls.Add(Me.lvSys)
        Me.sys.Controls.Add(Me.lvView)
        Me.sys.Controls.Add(Me.Frame5)
        Me.sys.Controls.Add(Me.Frame3)
        Me.sys.Location = New System.Drawing.Point(4, 22)
        Me.sys.Name = "sys"
        Me.sys.Size = New System.Drawing.Size(860, 488)
        Me.sys.TabIndex = 6
        Me.sys.Text = "系统类"
        Me.sys.UseVisualStyleBackColor = True
        '
        'lvSys
        '
        Me.lvSys.BackColor = System.Drawing.SystemColors.Window
        Me.lvSys.CheckBoxes = True
        Me.lvSys.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvSys.FullRowSelect = True
        Me.lvSys.HideSelection = False
        Me.lvSys.Location = New System.Drawing.Point(3, 3)
        Me.lvSys.Name = "lvSys"
        Me.lvSys.Size = New System.Drawing.Size(361, 378)
        Me.lvSys.Sorted = True
        Me.lvSys.TabIndex = 23
        Me.lvSys.UseCompatibleStateImageBehavior = False
        Me.lvSys.View = System.Windows.Forms.View.Details
        '
        'lvView
        '
        Me.lvView.BackColor = System.Drawing.SystemColors.Window
        Me.lvView.CheckBoxes = True
        Me.lvView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvView.FullRowSelect = True
        Me.lvView.HideSelection = False
        Me.lvView.Location = New System.Drawing.Point(367, 3)
        Me.lvView.Name = "lvView"
        Me.lvView.Size = New System.Drawing.Size(381, 378)
        Me.lvView.Sorted = True
        Me.lvView.TabIndex = 22
        Me.lvView.UseCompatibleStateImageBehavior = False
        Me.lvView.View = System.Windows.Forms.View.Details
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.lvSysRight)
        Me.Frame5.Controls.Add(Me.Optionsys)
        Me.Frame5.Controls.Add(Me.OptionDelsys)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(3, 387)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(361, 95)
        Me.Frame5.TabIndex = 14
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "配置变量访问权限"
        '
        'lvSysRight
        '
        Me.lvSysRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvSysRight.CheckBoxes = True
        Me.lvSysRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvSysRight.Location = New System.Drawing.Point(-1, 32)
        Me.lvSysRight.Name = "lvSysRight"
        Me.lvSysRight.Size = New System.Drawing.Size(361, 57)
        Me.lvSysRight.TabIndex = 22
        Me.lvSysRight.UseCompatibleStateImageBehavior = False
        Me.lvSysRight.View = System.Windows.Forms.View.List
        '
        'Optionsys
        '
        Me.Optionsys.AutoSize = True
        Me.Optionsys.BackColor = System.Drawing.SystemColors.Control
        Me.Optionsys.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optionsys.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optionsys.Location = New System.Drawing.Point(148, 12)
        Me.Optionsys.Name = "Optionsys"
        Me.Optionsys.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optionsys.Size = New System.Drawing.Size(89, 16)
        Me.Optionsys.TabIndex = 16
        Me.Optionsys.TabStop = True
        Me.Optionsys.Text = "全部赋予(B)"
        Me.Optionsys.UseVisualStyleBackColor = False
        '
        'OptionDelsys
        '
        Me.OptionDelsys.AutoSize = True
        Me.OptionDelsys.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDelsys.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDelsys.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDelsys.Location = New System.Drawing.Point(253, 12)
        Me.OptionDelsys.Name = "OptionDelsys"
        Me.OptionDelsys.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDelsys.Size = New System.Drawing.Size(89, 16)
        Me.OptionDelsys.TabIndex = 15
        Me.OptionDelsys.TabStop = True
        Me.OptionDelsys.Text = "全部剥夺(F)"
        Me.OptionDelsys.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.OptionViewDel)
        Me.Frame3.Controls.Add(Me.Optionviewall)
        Me.Frame3.Controls.Add(Me.lvViewRight)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(367, 387)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(377, 95)
        Me.Frame3.TabIndex = 18
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "视图访问权限"
        '
        'OptionViewDel
        '
        Me.OptionViewDel.AutoSize = True
        Me.OptionViewDel.BackColor = System.Drawing.SystemColors.Control
        Me.OptionViewDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionViewDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionViewDel.Location = New System.Drawing.Point(283, 12)
        Me.OptionViewDel.Name = "OptionViewDel"
        Me.OptionViewDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionViewDel.Size = New System.Drawing.Size(71, 16)
        Me.OptionViewDel.TabIndex = 20
        Me.OptionViewDel.TabStop = True
        Me.OptionViewDel.Text = "全部剥夺"
        Me.OptionViewDel.UseVisualStyleBackColor = False
        '
        'Optionviewall
        '
        Me.Optionviewall.AutoSize = True
        Me.Optionviewall.BackColor = System.Drawing.SystemColors.Control
        Me.Optionviewall.Cursor = System.Windows.Forms.Cursors.Default
        Me.Optionviewall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Optionviewall.Location = New System.Drawing.Point(192, 12)
        Me.Optionviewall.Name = "Optionviewall"
        Me.Optionviewall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Optionviewall.Size = New System.Drawing.Size(71, 16)
        Me.Optionviewall.TabIndex = 19
        Me.Optionviewall.TabStop = True
        Me.Optionviewall.Text = "全部赋予"
        Me.Optionviewall.UseVisualStyleBackColor = False
        '
        'lvViewRight
        '
        Me.lvViewRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvViewRight.CheckBoxes = True
        Me.lvViewRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvViewRight.Location = New System.Drawing.Point(2, 32)
        Me.lvViewRight.Name = "lvViewRight"
        Me.lvViewRight.Size = New System.Drawing.Size(373, 57)
        Me.lvViewRight.TabIndex = 21
        Me.lvViewRight.UseCompatibleStateImageBehavior = False
        Me.lvViewRight.View = System.Windows.Forms.View.List
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeletePropRightToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 26)
        '
        'DeletePropRightToolStripMenuItem
        '
        Me.DeletePropRightToolStripMenuItem.Name = "DeletePropRightToolStripMenuItem"
        Me.DeletePropRightToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.DeletePropRightToolStripMenuItem.Text = "删除属性授权"
        '
        'FrmSetRight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(868, 563)
        Me.Controls.Add(Me.cmdRightOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmSetRight"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "权限设置"
        Me.SSTab1.ResumeLayout(False)
        Me.doc.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.sysdoc.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.formdoc.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.SSTab4.ResumeLayout(False)
        Me._SSTab4_TabPage0.ResumeLayout(False)
        Me._SSTab4_TabPage0.PerformLayout()
        Me._SSTab4_TabPage1.ResumeLayout(False)
        Me._SSTab4_TabPage1.PerformLayout()
        Me.part.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.SSTab2.ResumeLayout(False)
        Me._SSTab2_TabPage0.ResumeLayout(False)
        Me._SSTab2_TabPage0.PerformLayout()
        Me._SSTab2_TabPage1.ResumeLayout(False)
        Me._SSTab2_TabPage1.PerformLayout()
        Me._SSTab2_TabPage2.ResumeLayout(False)
        Me._SSTab2_TabPage2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.product.ResumeLayout(False)
        CType(Me.lvPChild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.workflow.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.Frame12.PerformLayout()
        Me.Frame14.ResumeLayout(False)
        Me.Frame15.ResumeLayout(False)
        Me.Frame15.PerformLayout()
        Me.sys.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

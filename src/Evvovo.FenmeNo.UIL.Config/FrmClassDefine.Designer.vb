Partial Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmClassDefine))
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonConfig = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonNewDoc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiNewDocType = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiFormPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiFormAttrGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuAttributeEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemAttrOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemAttrAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAttrModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAttrDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripPartClass = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemNewPartClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDelPartClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvModel = New System.Windows.Forms.TreeView()
        Me.lvInfo = New System.Windows.Forms.ListView()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPageClass = New System.Windows.Forms.TabPage()
        Me.GBStorage = New System.Windows.Forms.GroupBox()
        Me.CboFtp = New System.Windows.Forms.ComboBox()
        Me.RBFtp = New System.Windows.Forms.RadioButton()
        Me.RBDatabase = New System.Windows.Forms.RadioButton()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.frmDoc = New System.Windows.Forms.GroupBox()
        Me.CboCounter = New Evvovo.FenmeNo.UIL.Common.CmbBoxListView()
        Me.CboCreateSoft = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkTemplete = New System.Windows.Forms.CheckBox()
        Me.chkSW = New System.Windows.Forms.CheckBox()
        Me.chkProcess = New System.Windows.Forms.CheckBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.cboDocType = New System.Windows.Forms.ComboBox()
        Me.lbRemark = New System.Windows.Forms.Label()
        Me.lbName = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.TabPageAssociate = New System.Windows.Forms.TabPage()
        Me.tvLObj = New System.Windows.Forms.TreeView()
        Me.tvRObj = New System.Windows.Forms.TreeView()
        Me.cmdAssApply = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.txtLClass = New System.Windows.Forms.TextBox()
        Me.txtRclass = New System.Windows.Forms.TextBox()
        Me.cmdLClass = New System.Windows.Forms.Button()
        Me.cmdRClass = New System.Windows.Forms.Button()
        Me.txtAssId = New System.Windows.Forms.TextBox()
        Me.txtAssName = New System.Windows.Forms.TextBox()
        Me.lbRclass = New System.Windows.Forms.Label()
        Me.lbLClass = New System.Windows.Forms.Label()
        Me.lbAssId = New System.Windows.Forms.Label()
        Me.lbAssName = New System.Windows.Forms.Label()
        Me.TabPageAssociateAttr = New System.Windows.Forms.TabPage()
        Me.cmdAssAttrApply = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DGAss = New System.Windows.Forms.DataGridView()
        Me.ColumnUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSystemName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPageClassProp = New System.Windows.Forms.TabPage()
        Me.CustomListViewClassAttribute = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.TabPageTemplate = New System.Windows.Forms.TabPage()
        Me.cmdTemApply = New System.Windows.Forms.Button()
        Me.cmdTemDown = New System.Windows.Forms.Button()
        Me.cmdTemDel = New System.Windows.Forms.Button()
        Me.cmdTemAdd = New System.Windows.Forms.Button()
        Me.GBTemplete = New System.Windows.Forms.GroupBox()
        Me.TabPageCatch = New System.Windows.Forms.TabPage()
        Me.chkDefault = New System.Windows.Forms.CheckBox()
        Me.cmdCatchSel = New System.Windows.Forms.Button()
        Me.cmdCatchDown = New System.Windows.Forms.Button()
        Me.cmdCatchDel = New System.Windows.Forms.Button()
        Me.cmdCatchApply = New System.Windows.Forms.Button()
        Me.frmCatch = New System.Windows.Forms.GroupBox()
        Me.DGDoc = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DGPart = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.lbMX = New System.Windows.Forms.Label()
        Me.lbBT = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.cms.SuspendLayout()
        Me.ContextMenuAttributeEdit.SuspendLayout()
        Me.ContextMenuStripPartClass.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPageClass.SuspendLayout()
        Me.GBStorage.SuspendLayout()
        Me.frmDoc.SuspendLayout()
        Me.TabPageAssociate.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.TabPageAssociateAttr.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DGAss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageClassProp.SuspendLayout()
        Me.TabPageTemplate.SuspendLayout()
        Me.TabPageCatch.SuspendLayout()
        Me.frmCatch.SuspendLayout()
        CType(Me.DGDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDlg
        '
        Me.OpenFileDlg.FileName = "OpenFileDialog1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonConfig, Me.ToolStripSeparator1, Me.ToolStripButtonNewDoc, Me.ToolStripButtonDel, Me.ToolStripSeparator2, Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1028, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonConfig
        '
        Me.ToolStripButtonConfig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonConfig.Name = "ToolStripButtonConfig"
        Me.ToolStripButtonConfig.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonConfig.Text = "类型展示"
        Me.ToolStripButtonConfig.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'ToolStripButtonNewDoc
        '
        Me.ToolStripButtonNewDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNewDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNewDoc.Name = "ToolStripButtonNewDoc"
        Me.ToolStripButtonNewDoc.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonNewDoc.Text = "新建图文档类型"
        '
        'ToolStripButtonDel
        '
        Me.ToolStripButtonDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDel.Name = "ToolStripButtonDel"
        Me.ToolStripButtonDel.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonDel.Text = "删除"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonExit.Text = "退出"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tuwendang.ico")
        Me.ImageList1.Images.SetKeyName(1, "tuwendangleixing.ico")
        Me.ImageList1.Images.SetKeyName(2, "零件.jpg")
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiNewDocType, Me.ToolStripSeparator4, Me.TsmiFormPage, Me.TsmiFormAttrGroup, Me.TsmiDelete, Me.TsmiOpen})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(155, 120)
        '
        'TsmiNewDocType
        '
        Me.TsmiNewDocType.Name = "TsmiNewDocType"
        Me.TsmiNewDocType.Size = New System.Drawing.Size(154, 22)
        Me.TsmiNewDocType.Text = "新建图文档类型"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(151, 6)
        '
        'TsmiFormPage
        '
        Me.TsmiFormPage.Name = "TsmiFormPage"
        Me.TsmiFormPage.Size = New System.Drawing.Size(154, 22)
        Me.TsmiFormPage.Text = "表单属性页设定"
        '
        'TsmiFormAttrGroup
        '
        Me.TsmiFormAttrGroup.Name = "TsmiFormAttrGroup"
        Me.TsmiFormAttrGroup.Size = New System.Drawing.Size(154, 22)
        Me.TsmiFormAttrGroup.Text = "表单属性组设定"
        '
        'TsmiDelete
        '
        Me.TsmiDelete.Name = "TsmiDelete"
        Me.TsmiDelete.Size = New System.Drawing.Size(154, 22)
        Me.TsmiDelete.Text = "删除"
        '
        'TsmiOpen
        '
        Me.TsmiOpen.Name = "TsmiOpen"
        Me.TsmiOpen.Size = New System.Drawing.Size(154, 22)
        Me.TsmiOpen.Text = "打开"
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
        Me.ContextMenuStripPartClass.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNewPartClass, Me.ToolStripMenuItemDelPartClass})
        Me.ContextMenuStripPartClass.Name = "cms"
        Me.ContextMenuStripPartClass.Size = New System.Drawing.Size(143, 48)
        '
        'ToolStripMenuItemNewPartClass
        '
        Me.ToolStripMenuItemNewPartClass.Name = "ToolStripMenuItemNewPartClass"
        Me.ToolStripMenuItemNewPartClass.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemNewPartClass.Text = "新建零件分类"
        '
        'ToolStripMenuItemDelPartClass
        '
        Me.ToolStripMenuItemDelPartClass.Name = "ToolStripMenuItemDelPartClass"
        Me.ToolStripMenuItemDelPartClass.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemDelPartClass.Text = "删除零件分类"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvModel)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvInfo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl)
        Me.SplitContainer1.Size = New System.Drawing.Size(1028, 646)
        Me.SplitContainer1.SplitterDistance = 180
        Me.SplitContainer1.TabIndex = 11
        '
        'tvModel
        '
        Me.tvModel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvModel.HideSelection = False
        Me.tvModel.ImageIndex = 0
        Me.tvModel.ImageList = Me.ImageList1
        Me.tvModel.Location = New System.Drawing.Point(0, 0)
        Me.tvModel.Name = "tvModel"
        Me.tvModel.SelectedImageIndex = 0
        Me.tvModel.Size = New System.Drawing.Size(180, 646)
        Me.tvModel.TabIndex = 2
        '
        'lvInfo
        '
        Me.lvInfo.ContextMenuStrip = Me.cms
        Me.lvInfo.FullRowSelect = True
        Me.lvInfo.GridLines = True
        Me.lvInfo.Location = New System.Drawing.Point(14, 503)
        Me.lvInfo.Name = "lvInfo"
        Me.lvInfo.Size = New System.Drawing.Size(121, 98)
        Me.lvInfo.TabIndex = 13
        Me.lvInfo.UseCompatibleStateImageBehavior = False
        Me.lvInfo.View = System.Windows.Forms.View.Details
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPageClass)
        Me.TabControl.Controls.Add(Me.TabPageAssociate)
        Me.TabControl.Controls.Add(Me.TabPageAssociateAttr)
        Me.TabControl.Controls.Add(Me.TabPageClassProp)
        Me.TabControl.Controls.Add(Me.TabPageTemplate)
        Me.TabControl.Controls.Add(Me.TabPageCatch)
        Me.TabControl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl.Location = New System.Drawing.Point(10, 10)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 4
        Me.TabControl.Size = New System.Drawing.Size(735, 487)
        Me.TabControl.TabIndex = 12
        '
        'TabPageClass
        '
        Me.TabPageClass.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageClass.Controls.Add(Me.GBStorage)
        Me.TabPageClass.Controls.Add(Me.cmdApply)
        Me.TabPageClass.Controls.Add(Me.frmDoc)
        Me.TabPageClass.Location = New System.Drawing.Point(4, 22)
        Me.TabPageClass.Name = "TabPageClass"
        Me.TabPageClass.Size = New System.Drawing.Size(727, 461)
        Me.TabPageClass.TabIndex = 1
        Me.TabPageClass.Text = "　类"
        '
        'GBStorage
        '
        Me.GBStorage.Controls.Add(Me.CboFtp)
        Me.GBStorage.Controls.Add(Me.RBFtp)
        Me.GBStorage.Controls.Add(Me.RBDatabase)
        Me.GBStorage.Location = New System.Drawing.Point(13, 267)
        Me.GBStorage.Name = "GBStorage"
        Me.GBStorage.Size = New System.Drawing.Size(363, 105)
        Me.GBStorage.TabIndex = 67
        Me.GBStorage.TabStop = False
        Me.GBStorage.Text = "源文件存储方式"
        Me.GBStorage.Visible = False
        '
        'CboFtp
        '
        Me.CboFtp.Enabled = False
        Me.CboFtp.FormattingEnabled = True
        Me.CboFtp.Location = New System.Drawing.Point(142, 66)
        Me.CboFtp.Name = "CboFtp"
        Me.CboFtp.Size = New System.Drawing.Size(192, 20)
        Me.CboFtp.TabIndex = 2
        '
        'RBFtp
        '
        Me.RBFtp.AutoSize = True
        Me.RBFtp.Location = New System.Drawing.Point(14, 65)
        Me.RBFtp.Name = "RBFtp"
        Me.RBFtp.Size = New System.Drawing.Size(83, 16)
        Me.RBFtp.TabIndex = 1
        Me.RBFtp.Text = "ＦＴＰ存储"
        Me.RBFtp.UseVisualStyleBackColor = True
        '
        'RBDatabase
        '
        Me.RBDatabase.AutoSize = True
        Me.RBDatabase.Checked = True
        Me.RBDatabase.Location = New System.Drawing.Point(14, 29)
        Me.RBDatabase.Name = "RBDatabase"
        Me.RBDatabase.Size = New System.Drawing.Size(83, 16)
        Me.RBDatabase.TabIndex = 0
        Me.RBDatabase.TabStop = True
        Me.RBDatabase.Text = "数据库存储"
        Me.RBDatabase.UseVisualStyleBackColor = True
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(303, 389)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 66
        Me.cmdApply.Text = "应用"
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'frmDoc
        '
        Me.frmDoc.BackColor = System.Drawing.Color.Transparent
        Me.frmDoc.Controls.Add(Me.CboCounter)
        Me.frmDoc.Controls.Add(Me.CboCreateSoft)
        Me.frmDoc.Controls.Add(Me.Label5)
        Me.frmDoc.Controls.Add(Me.Label4)
        Me.frmDoc.Controls.Add(Me.chkTemplete)
        Me.frmDoc.Controls.Add(Me.chkSW)
        Me.frmDoc.Controls.Add(Me.chkProcess)
        Me.frmDoc.Controls.Add(Me.txtName)
        Me.frmDoc.Controls.Add(Me.txtId)
        Me.frmDoc.Controls.Add(Me.cboDocType)
        Me.frmDoc.Controls.Add(Me.lbRemark)
        Me.frmDoc.Controls.Add(Me.lbName)
        Me.frmDoc.Controls.Add(Me.lbId)
        Me.frmDoc.Controls.Add(Me.txtRemark)
        Me.frmDoc.ForeColor = System.Drawing.Color.Black
        Me.frmDoc.Location = New System.Drawing.Point(10, 10)
        Me.frmDoc.Name = "frmDoc"
        Me.frmDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmDoc.Size = New System.Drawing.Size(366, 230)
        Me.frmDoc.TabIndex = 57
        Me.frmDoc.TabStop = False
        Me.frmDoc.Text = "基本属性"
        '
        'CboCounter
        '
        Me.CboCounter.Location = New System.Drawing.Point(109, 133)
        Me.CboCounter.Name = "CboCounter"
        Me.CboCounter.Size = New System.Drawing.Size(228, 21)
        Me.CboCounter.TabIndex = 189
        '
        'CboCreateSoft
        '
        Me.CboCreateSoft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCreateSoft.FormattingEnabled = True
        Me.CboCreateSoft.Location = New System.Drawing.Point(109, 166)
        Me.CboCreateSoft.Name = "CboCreateSoft"
        Me.CboCreateSoft.Size = New System.Drawing.Size(229, 20)
        Me.CboCreateSoft.TabIndex = 191
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(27, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 190
        Me.Label5.Text = "产生软件："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 188
        Me.Label4.Text = "计数器关联："
        '
        'chkTemplete
        '
        Me.chkTemplete.BackColor = System.Drawing.Color.Transparent
        Me.chkTemplete.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTemplete.Enabled = False
        Me.chkTemplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTemplete.Location = New System.Drawing.Point(258, 200)
        Me.chkTemplete.Name = "chkTemplete"
        Me.chkTemplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTemplete.Size = New System.Drawing.Size(88, 24)
        Me.chkTemplete.TabIndex = 186
        Me.chkTemplete.Text = "图文档模版"
        Me.chkTemplete.UseVisualStyleBackColor = False
        '
        'chkSW
        '
        Me.chkSW.BackColor = System.Drawing.Color.Transparent
        Me.chkSW.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSW.Location = New System.Drawing.Point(160, 200)
        Me.chkSW.Name = "chkSW"
        Me.chkSW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSW.Size = New System.Drawing.Size(76, 24)
        Me.chkSW.TabIndex = 65
        Me.chkSW.Text = "三维数据"
        Me.chkSW.UseVisualStyleBackColor = False
        '
        'chkProcess
        '
        Me.chkProcess.BackColor = System.Drawing.Color.Transparent
        Me.chkProcess.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProcess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProcess.Location = New System.Drawing.Point(52, 200)
        Me.chkProcess.Name = "chkProcess"
        Me.chkProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProcess.Size = New System.Drawing.Size(82, 24)
        Me.chkProcess.TabIndex = 64
        Me.chkProcess.Text = "零件附件"
        Me.chkProcess.UseVisualStyleBackColor = False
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
        'cboDocType
        '
        Me.cboDocType.BackColor = System.Drawing.SystemColors.Window
        Me.cboDocType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDocType.Location = New System.Drawing.Point(109, 101)
        Me.cboDocType.Name = "cboDocType"
        Me.cboDocType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDocType.Size = New System.Drawing.Size(229, 20)
        Me.cboDocType.TabIndex = 63
        '
        'lbRemark
        '
        Me.lbRemark.AutoSize = True
        Me.lbRemark.BackColor = System.Drawing.Color.Transparent
        Me.lbRemark.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbRemark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbRemark.Location = New System.Drawing.Point(15, 105)
        Me.lbRemark.Name = "lbRemark"
        Me.lbRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbRemark.Size = New System.Drawing.Size(77, 12)
        Me.lbRemark.TabIndex = 60
        Me.lbRemark.Text = "类      型："
        '
        'lbName
        '
        Me.lbName.AutoSize = True
        Me.lbName.BackColor = System.Drawing.Color.Transparent
        Me.lbName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbName.Location = New System.Drawing.Point(15, 71)
        Me.lbName.Name = "lbName"
        Me.lbName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbName.Size = New System.Drawing.Size(77, 12)
        Me.lbName.TabIndex = 59
        Me.lbName.Text = "图文档名称："
        '
        'lbId
        '
        Me.lbId.AutoSize = True
        Me.lbId.BackColor = System.Drawing.Color.Transparent
        Me.lbId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbId.Location = New System.Drawing.Point(15, 39)
        Me.lbId.Name = "lbId"
        Me.lbId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbId.Size = New System.Drawing.Size(77, 12)
        Me.lbId.TabIndex = 58
        Me.lbId.Text = "图文档标识："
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
        'TabPageAssociate
        '
        Me.TabPageAssociate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageAssociate.Controls.Add(Me.tvLObj)
        Me.TabPageAssociate.Controls.Add(Me.tvRObj)
        Me.TabPageAssociate.Controls.Add(Me.cmdAssApply)
        Me.TabPageAssociate.Controls.Add(Me.Frame5)
        Me.TabPageAssociate.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAssociate.Name = "TabPageAssociate"
        Me.TabPageAssociate.Size = New System.Drawing.Size(727, 461)
        Me.TabPageAssociate.TabIndex = 14
        Me.TabPageAssociate.Text = "类关联"
        '
        'tvLObj
        '
        Me.tvLObj.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvLObj.Location = New System.Drawing.Point(120, 127)
        Me.tvLObj.Name = "tvLObj"
        Me.tvLObj.Size = New System.Drawing.Size(229, 120)
        Me.tvLObj.TabIndex = 186
        Me.tvLObj.Visible = False
        '
        'tvRObj
        '
        Me.tvRObj.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvRObj.Location = New System.Drawing.Point(120, 155)
        Me.tvRObj.Name = "tvRObj"
        Me.tvRObj.Size = New System.Drawing.Size(229, 121)
        Me.tvRObj.TabIndex = 184
        Me.tvRObj.Visible = False
        '
        'cmdAssApply
        '
        Me.cmdAssApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssApply.Location = New System.Drawing.Point(308, 182)
        Me.cmdAssApply.Name = "cmdAssApply"
        Me.cmdAssApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAssApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdAssApply.TabIndex = 183
        Me.cmdAssApply.Text = "应用"
        Me.cmdAssApply.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.txtLClass)
        Me.Frame5.Controls.Add(Me.txtRclass)
        Me.Frame5.Controls.Add(Me.cmdLClass)
        Me.Frame5.Controls.Add(Me.cmdRClass)
        Me.Frame5.Controls.Add(Me.txtAssId)
        Me.Frame5.Controls.Add(Me.txtAssName)
        Me.Frame5.Controls.Add(Me.lbRclass)
        Me.Frame5.Controls.Add(Me.lbLClass)
        Me.Frame5.Controls.Add(Me.lbAssId)
        Me.Frame5.Controls.Add(Me.lbAssName)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(10, 10)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(371, 155)
        Me.Frame5.TabIndex = 182
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "基本属性"
        '
        'txtLClass
        '
        Me.txtLClass.AcceptsReturn = True
        Me.txtLClass.BackColor = System.Drawing.SystemColors.Window
        Me.txtLClass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLClass.Enabled = False
        Me.txtLClass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLClass.Location = New System.Drawing.Point(109, 95)
        Me.txtLClass.MaxLength = 0
        Me.txtLClass.Name = "txtLClass"
        Me.txtLClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLClass.Size = New System.Drawing.Size(229, 21)
        Me.txtLClass.TabIndex = 71
        '
        'txtRclass
        '
        Me.txtRclass.AcceptsReturn = True
        Me.txtRclass.BackColor = System.Drawing.SystemColors.Window
        Me.txtRclass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRclass.Enabled = False
        Me.txtRclass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRclass.Location = New System.Drawing.Point(109, 121)
        Me.txtRclass.MaxLength = 0
        Me.txtRclass.Name = "txtRclass"
        Me.txtRclass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRclass.Size = New System.Drawing.Size(229, 21)
        Me.txtRclass.TabIndex = 176
        '
        'cmdLClass
        '
        Me.cmdLClass.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLClass.CausesValidation = False
        Me.cmdLClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLClass.Image = CType(resources.GetObject("cmdLClass.Image"), System.Drawing.Image)
        Me.cmdLClass.Location = New System.Drawing.Point(342, 96)
        Me.cmdLClass.Name = "cmdLClass"
        Me.cmdLClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLClass.Size = New System.Drawing.Size(21, 21)
        Me.cmdLClass.TabIndex = 179
        Me.cmdLClass.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLClass.UseVisualStyleBackColor = False
        '
        'cmdRClass
        '
        Me.cmdRClass.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRClass.CausesValidation = False
        Me.cmdRClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRClass.Image = CType(resources.GetObject("cmdRClass.Image"), System.Drawing.Image)
        Me.cmdRClass.Location = New System.Drawing.Point(342, 124)
        Me.cmdRClass.Name = "cmdRClass"
        Me.cmdRClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRClass.Size = New System.Drawing.Size(21, 21)
        Me.cmdRClass.TabIndex = 177
        Me.cmdRClass.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRClass.UseVisualStyleBackColor = False
        '
        'txtAssId
        '
        Me.txtAssId.AcceptsReturn = True
        Me.txtAssId.BackColor = System.Drawing.SystemColors.Window
        Me.txtAssId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAssId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAssId.Location = New System.Drawing.Point(109, 35)
        Me.txtAssId.MaxLength = 0
        Me.txtAssId.Name = "txtAssId"
        Me.txtAssId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAssId.Size = New System.Drawing.Size(229, 21)
        Me.txtAssId.TabIndex = 68
        '
        'txtAssName
        '
        Me.txtAssName.AcceptsReturn = True
        Me.txtAssName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAssName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAssName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAssName.Location = New System.Drawing.Point(109, 66)
        Me.txtAssName.MaxLength = 0
        Me.txtAssName.Name = "txtAssName"
        Me.txtAssName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAssName.Size = New System.Drawing.Size(229, 21)
        Me.txtAssName.TabIndex = 70
        '
        'lbRclass
        '
        Me.lbRclass.BackColor = System.Drawing.Color.Transparent
        Me.lbRclass.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbRclass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbRclass.Location = New System.Drawing.Point(17, 127)
        Me.lbRclass.Name = "lbRclass"
        Me.lbRclass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbRclass.Size = New System.Drawing.Size(73, 15)
        Me.lbRclass.TabIndex = 175
        Me.lbRclass.Text = "右类标识："
        '
        'lbLClass
        '
        Me.lbLClass.BackColor = System.Drawing.Color.Transparent
        Me.lbLClass.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLClass.Location = New System.Drawing.Point(17, 99)
        Me.lbLClass.Name = "lbLClass"
        Me.lbLClass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLClass.Size = New System.Drawing.Size(73, 15)
        Me.lbLClass.TabIndex = 88
        Me.lbLClass.Text = "左类标识："
        '
        'lbAssId
        '
        Me.lbAssId.BackColor = System.Drawing.Color.Transparent
        Me.lbAssId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbAssId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAssId.Location = New System.Drawing.Point(17, 38)
        Me.lbAssId.Name = "lbAssId"
        Me.lbAssId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAssId.Size = New System.Drawing.Size(87, 22)
        Me.lbAssId.TabIndex = 73
        Me.lbAssId.Text = "关联标识："
        '
        'lbAssName
        '
        Me.lbAssName.BackColor = System.Drawing.Color.Transparent
        Me.lbAssName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbAssName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAssName.Location = New System.Drawing.Point(17, 71)
        Me.lbAssName.Name = "lbAssName"
        Me.lbAssName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAssName.Size = New System.Drawing.Size(84, 15)
        Me.lbAssName.TabIndex = 69
        Me.lbAssName.Text = "关联名称："
        '
        'TabPageAssociateAttr
        '
        Me.TabPageAssociateAttr.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageAssociateAttr.Controls.Add(Me.cmdAssAttrApply)
        Me.TabPageAssociateAttr.Controls.Add(Me.GroupBox1)
        Me.TabPageAssociateAttr.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAssociateAttr.Name = "TabPageAssociateAttr"
        Me.TabPageAssociateAttr.Size = New System.Drawing.Size(727, 461)
        Me.TabPageAssociateAttr.TabIndex = 15
        Me.TabPageAssociateAttr.Text = "类属性关联"
        '
        'cmdAssAttrApply
        '
        Me.cmdAssAttrApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAssAttrApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAssAttrApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAssAttrApply.Location = New System.Drawing.Point(595, 386)
        Me.cmdAssAttrApply.Name = "cmdAssAttrApply"
        Me.cmdAssAttrApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAssAttrApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdAssAttrApply.TabIndex = 184
        Me.cmdAssAttrApply.Text = "应用"
        Me.cmdAssAttrApply.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DGAss)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(658, 370)
        Me.GroupBox1.TabIndex = 158
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "属性关联关系定义"
        '
        'DGAss
        '
        Me.DGAss.AllowUserToAddRows = False
        Me.DGAss.AllowUserToDeleteRows = False
        Me.DGAss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGAss.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGAss.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnUserName, Me.ColumnSystemName})
        Me.DGAss.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGAss.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGAss.Location = New System.Drawing.Point(3, 17)
        Me.DGAss.Name = "DGAss"
        Me.DGAss.RowHeadersVisible = False
        Me.DGAss.RowHeadersWidth = 40
        Me.DGAss.RowTemplate.Height = 23
        Me.DGAss.Size = New System.Drawing.Size(652, 350)
        Me.DGAss.TabIndex = 158
        '
        'ColumnUserName
        '
        Me.ColumnUserName.HeaderText = "右类属性 【取值等于】"
        Me.ColumnUserName.Name = "ColumnUserName"
        Me.ColumnUserName.ReadOnly = True
        Me.ColumnUserName.Width = 300
        '
        'ColumnSystemName
        '
        Me.ColumnSystemName.HeaderText = "左类属性"
        Me.ColumnSystemName.Name = "ColumnSystemName"
        Me.ColumnSystemName.Width = 300
        '
        'TabPageClassProp
        '
        Me.TabPageClassProp.BackColor = System.Drawing.Color.Transparent
        Me.TabPageClassProp.Controls.Add(Me.CustomListViewClassAttribute)
        Me.TabPageClassProp.Location = New System.Drawing.Point(4, 22)
        Me.TabPageClassProp.Name = "TabPageClassProp"
        Me.TabPageClassProp.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageClassProp.Size = New System.Drawing.Size(727, 461)
        Me.TabPageClassProp.TabIndex = 17
        Me.TabPageClassProp.Text = "类属性"
        Me.TabPageClassProp.UseVisualStyleBackColor = True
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
        Me.CustomListViewClassAttribute.Size = New System.Drawing.Size(721, 455)
        Me.CustomListViewClassAttribute.SmallImageList = Me.ImageList1
        Me.CustomListViewClassAttribute.Sorted = True
        Me.CustomListViewClassAttribute.TabIndex = 1
        Me.CustomListViewClassAttribute.UseCompatibleStateImageBehavior = False
        Me.CustomListViewClassAttribute.View = System.Windows.Forms.View.Details
        Me.CustomListViewClassAttribute.VirtualFillListSize = 0
        '
        'TabPageTemplate
        '
        Me.TabPageTemplate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageTemplate.Controls.Add(Me.cmdTemApply)
        Me.TabPageTemplate.Controls.Add(Me.cmdTemDown)
        Me.TabPageTemplate.Controls.Add(Me.cmdTemDel)
        Me.TabPageTemplate.Controls.Add(Me.cmdTemAdd)
        Me.TabPageTemplate.Controls.Add(Me.GBTemplete)
        Me.TabPageTemplate.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTemplate.Name = "TabPageTemplate"
        Me.TabPageTemplate.Size = New System.Drawing.Size(727, 461)
        Me.TabPageTemplate.TabIndex = 12
        Me.TabPageTemplate.Text = "图文档模版"
        '
        'cmdTemApply
        '
        Me.cmdTemApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTemApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTemApply.Enabled = False
        Me.cmdTemApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTemApply.Location = New System.Drawing.Point(601, 421)
        Me.cmdTemApply.Name = "cmdTemApply"
        Me.cmdTemApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTemApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdTemApply.TabIndex = 191
        Me.cmdTemApply.Text = "应用"
        Me.cmdTemApply.UseVisualStyleBackColor = False
        '
        'cmdTemDown
        '
        Me.cmdTemDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTemDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTemDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTemDown.Location = New System.Drawing.Point(441, 421)
        Me.cmdTemDown.Name = "cmdTemDown"
        Me.cmdTemDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTemDown.Size = New System.Drawing.Size(73, 25)
        Me.cmdTemDown.TabIndex = 190
        Me.cmdTemDown.Text = "下载"
        Me.cmdTemDown.UseVisualStyleBackColor = False
        '
        'cmdTemDel
        '
        Me.cmdTemDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTemDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTemDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTemDel.Location = New System.Drawing.Point(521, 421)
        Me.cmdTemDel.Name = "cmdTemDel"
        Me.cmdTemDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTemDel.Size = New System.Drawing.Size(73, 25)
        Me.cmdTemDel.TabIndex = 189
        Me.cmdTemDel.Text = "删除"
        Me.cmdTemDel.UseVisualStyleBackColor = False
        '
        'cmdTemAdd
        '
        Me.cmdTemAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTemAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTemAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTemAdd.Location = New System.Drawing.Point(361, 421)
        Me.cmdTemAdd.Name = "cmdTemAdd"
        Me.cmdTemAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTemAdd.Size = New System.Drawing.Size(73, 25)
        Me.cmdTemAdd.TabIndex = 188
        Me.cmdTemAdd.Text = "增加"
        Me.cmdTemAdd.UseVisualStyleBackColor = False
        '
        'GBTemplete
        '
        Me.GBTemplete.BackColor = System.Drawing.Color.Transparent
        Me.GBTemplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GBTemplete.Location = New System.Drawing.Point(10, 10)
        Me.GBTemplete.Name = "GBTemplete"
        Me.GBTemplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GBTemplete.Size = New System.Drawing.Size(661, 400)
        Me.GBTemplete.TabIndex = 181
        Me.GBTemplete.TabStop = False
        Me.GBTemplete.Text = "图文档模版"
        '
        'TabPageCatch
        '
        Me.TabPageCatch.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageCatch.Controls.Add(Me.chkDefault)
        Me.TabPageCatch.Controls.Add(Me.cmdCatchSel)
        Me.TabPageCatch.Controls.Add(Me.cmdCatchDown)
        Me.TabPageCatch.Controls.Add(Me.cmdCatchDel)
        Me.TabPageCatch.Controls.Add(Me.cmdCatchApply)
        Me.TabPageCatch.Controls.Add(Me.frmCatch)
        Me.TabPageCatch.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCatch.Name = "TabPageCatch"
        Me.TabPageCatch.Size = New System.Drawing.Size(727, 461)
        Me.TabPageCatch.TabIndex = 13
        Me.TabPageCatch.Text = "图文档提取对应"
        '
        'chkDefault
        '
        Me.chkDefault.BackColor = System.Drawing.Color.Transparent
        Me.chkDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDefault.Location = New System.Drawing.Point(9, 421)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDefault.Size = New System.Drawing.Size(93, 20)
        Me.chkDefault.TabIndex = 162
        Me.chkDefault.Text = "缺省模板"
        Me.chkDefault.UseVisualStyleBackColor = False
        '
        'cmdCatchSel
        '
        Me.cmdCatchSel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCatchSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCatchSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCatchSel.Location = New System.Drawing.Point(361, 421)
        Me.cmdCatchSel.Name = "cmdCatchSel"
        Me.cmdCatchSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCatchSel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCatchSel.TabIndex = 161
        Me.cmdCatchSel.Text = "选择模板"
        Me.cmdCatchSel.UseVisualStyleBackColor = False
        '
        'cmdCatchDown
        '
        Me.cmdCatchDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCatchDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCatchDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCatchDown.Location = New System.Drawing.Point(440, 421)
        Me.cmdCatchDown.Name = "cmdCatchDown"
        Me.cmdCatchDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCatchDown.Size = New System.Drawing.Size(73, 25)
        Me.cmdCatchDown.TabIndex = 160
        Me.cmdCatchDown.Text = "下载模板"
        Me.cmdCatchDown.UseVisualStyleBackColor = False
        '
        'cmdCatchDel
        '
        Me.cmdCatchDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCatchDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCatchDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCatchDel.Location = New System.Drawing.Point(519, 421)
        Me.cmdCatchDel.Name = "cmdCatchDel"
        Me.cmdCatchDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCatchDel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCatchDel.TabIndex = 159
        Me.cmdCatchDel.Text = "删除模板"
        Me.cmdCatchDel.UseVisualStyleBackColor = False
        '
        'cmdCatchApply
        '
        Me.cmdCatchApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCatchApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCatchApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCatchApply.Location = New System.Drawing.Point(598, 421)
        Me.cmdCatchApply.Name = "cmdCatchApply"
        Me.cmdCatchApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCatchApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdCatchApply.TabIndex = 158
        Me.cmdCatchApply.Text = "应用"
        Me.cmdCatchApply.UseVisualStyleBackColor = False
        '
        'frmCatch
        '
        Me.frmCatch.BackColor = System.Drawing.Color.Transparent
        Me.frmCatch.Controls.Add(Me.DGDoc)
        Me.frmCatch.Controls.Add(Me.DGPart)
        Me.frmCatch.Controls.Add(Me.Command8)
        Me.frmCatch.Controls.Add(Me.lbMX)
        Me.frmCatch.Controls.Add(Me.lbBT)
        Me.frmCatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmCatch.Location = New System.Drawing.Point(10, 10)
        Me.frmCatch.Name = "frmCatch"
        Me.frmCatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmCatch.Size = New System.Drawing.Size(714, 400)
        Me.frmCatch.TabIndex = 12
        Me.frmCatch.TabStop = False
        Me.frmCatch.Text = "当前文档设置"
        '
        'DGDoc
        '
        Me.DGDoc.AllowUserToAddRows = False
        Me.DGDoc.AllowUserToDeleteRows = False
        Me.DGDoc.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DGDoc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGDoc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGDoc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewComboBoxColumn1, Me.Column2})
        Me.DGDoc.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGDoc.Location = New System.Drawing.Point(7, 35)
        Me.DGDoc.Name = "DGDoc"
        Me.DGDoc.RowHeadersVisible = False
        Me.DGDoc.RowHeadersWidth = 20
        Me.DGDoc.RowTemplate.Height = 23
        Me.DGDoc.Size = New System.Drawing.Size(365, 359)
        Me.DGDoc.TabIndex = 160
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "用户名称"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.HeaderText = "系统名称(图档)"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Width = 125
        '
        'Column2
        '
        Me.Column2.HeaderText = "系统名称(零件)"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 125
        '
        'DGPart
        '
        Me.DGPart.AllowUserToAddRows = False
        Me.DGPart.AllowUserToDeleteRows = False
        Me.DGPart.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DGPart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGPart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGPart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Column1})
        Me.DGPart.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGPart.Location = New System.Drawing.Point(375, 35)
        Me.DGPart.Name = "DGPart"
        Me.DGPart.RowHeadersVisible = False
        Me.DGPart.RowHeadersWidth = 20
        Me.DGPart.RowTemplate.Height = 23
        Me.DGPart.Size = New System.Drawing.Size(333, 359)
        Me.DGPart.TabIndex = 159
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "用户名称"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'Column1
        '
        Me.Column1.HeaderText = "系统名称"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 200
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.SystemColors.Control
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(-1, -22)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(60, 22)
        Me.Command8.TabIndex = 13
        Me.Command8.Text = "选择模板"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'lbMX
        '
        Me.lbMX.BackColor = System.Drawing.Color.Transparent
        Me.lbMX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbMX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbMX.Location = New System.Drawing.Point(374, 17)
        Me.lbMX.Name = "lbMX"
        Me.lbMX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbMX.Size = New System.Drawing.Size(117, 15)
        Me.lbMX.TabIndex = 15
        Me.lbMX.Text = "明细栏提取项对应："
        '
        'lbBT
        '
        Me.lbBT.BackColor = System.Drawing.Color.Transparent
        Me.lbBT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbBT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbBT.Location = New System.Drawing.Point(6, 17)
        Me.lbBT.Name = "lbBT"
        Me.lbBT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbBT.Size = New System.Drawing.Size(117, 15)
        Me.lbBT.TabIndex = 14
        Me.lbBT.Text = "标题栏提取项对应："
        '
        'FrmClassDefine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 671)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmClassDefine"
        Me.Text = "类定义"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cms.ResumeLayout(False)
        Me.ContextMenuAttributeEdit.ResumeLayout(False)
        Me.ContextMenuStripPartClass.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.TabPageClass.ResumeLayout(False)
        Me.GBStorage.ResumeLayout(False)
        Me.GBStorage.PerformLayout()
        Me.frmDoc.ResumeLayout(False)
        Me.frmDoc.PerformLayout()
        Me.TabPageAssociate.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.TabPageAssociateAttr.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DGAss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageClassProp.ResumeLayout(False)
        Me.TabPageTemplate.ResumeLayout(False)
        Me.TabPageCatch.ResumeLayout(False)
        Me.frmCatch.ResumeLayout(False)
        CType(Me.DGDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

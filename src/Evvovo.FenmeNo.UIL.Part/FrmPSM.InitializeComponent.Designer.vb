Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.BRL.UserControl.CustomForm
Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPSM))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmbViewType = New System.Windows.Forms.ComboBox
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.Picture2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDate = New System.Windows.Forms.DateTimePicker
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolbar2 = New System.Windows.Forms.ToolStrip
        Me.Toolbar2Refresh = New System.Windows.Forms.ToolStripButton
        Me.ToolBar2Color = New System.Windows.Forms.ToolStripButton
        Me._Toolbar2_Button3 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar2FindPrd = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2FindPart = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2FindChange = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2FindDoc = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2ViewDoc = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2ViewDocWithPlug = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2Print = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2Output = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2Cost = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2OutputErp = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2OutputCapp = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2SumProcess = New System.Windows.Forms.ToolStripButton
        Me._Toolbar2_Button16 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar2Exit = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.Toolbar1Refresh = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Color = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1Add = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Edit = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Del = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Cfgrole = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Relatedoc = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Viewdoc = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1ViewdocWithPlug = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1Bom = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Km = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1Cost = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Print = New System.Windows.Forms.ToolStripDropDownButton
        Me.CommonReport = New System.Windows.Forms.ToolStripMenuItem
        Me.DocList = New System.Windows.Forms.ToolStripMenuItem
        Me._Toolbar1_Button15_ButtonMenu3 = New System.Windows.Forms.ToolStripSeparator
        Me.DocCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.Toolbar1Cfghz = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Cfgcheck = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Sep4 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1Prdphoto = New System.Windows.Forms.ToolStripButton
        Me.Toolbar1Sep5 = New System.Windows.Forms.ToolStripSeparator
        Me.Toolbar1Exit = New System.Windows.Forms.ToolStripButton
        Me.OLESRC = New System.Windows.Forms.Label
        Me.mnuCopyPartProValueLV = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyLVCut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyLVBatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelLVBatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyPartProValue = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopprdset = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuprdcfgcol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopmanualbomviewdoc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocuser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocstatus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocedit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocwkf = New System.Windows.Forms.ToolStripMenuItem
        Me.cc = New System.Windows.Forms.ToolStripSeparator
        Me.mnupopdocnew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocadd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocdown = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocdel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdoccheckin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdoccheckout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdocUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopset = New System.Windows.Forms.ToolStripMenuItem
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnupoppartuser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartstatus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartedit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcfgcol = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartwkf = New System.Windows.Forms.ToolStripMenuItem
        Me.aa = New System.Windows.Forms.ToolStripSeparator
        Me.mnupoppartnew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartadd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcfg = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcfgManual = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartstruc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartserial = New System.Windows.Forms.ToolStripMenuItem
        Me.bb = New System.Windows.Forms.ToolStripSeparator
        Me.mnupoppartdel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartpaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartreplace = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcheckin = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartcheckout = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.rr = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCopyPart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyPartID = New System.Windows.Forms.ToolStripMenuItem
        Me.splitcopycfg = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCopyCfgCondition = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPasteCfgCondition = New System.Windows.Forms.ToolStripMenuItem
        Me.splitTechProc = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEditTechRoute = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditTechRouteBatch = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tvPS = New Evvovo.FenmeNo.UIL.Common.CustomProductTreeView
        Me.lvInfo = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.cmdAllCheckOut = New System.Windows.Forms.Button
        Me.cmdQuery = New System.Windows.Forms.Button
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.stBom = New System.Windows.Forms.TabControl
        Me._stBom_TabPage0 = New System.Windows.Forms.TabPage
        Me.CustomResourceControlPartProp = New Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
        Me.cboType2 = New System.Windows.Forms.ComboBox
        Me.cmdAttrCode = New System.Windows.Forms.Button
        Me.dgvPart = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPageSubPart = New System.Windows.Forms.TabPage
        Me.cmdCode = New System.Windows.Forms.Button
        Me.CustomResourceControlSubPart = New Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.dgvSub = New System.Windows.Forms.DataGridView
        Me.TabPageSubDoc = New System.Windows.Forms.TabPage
        Me.cboDocType = New System.Windows.Forms.ComboBox
        Me.dgvDoc = New System.Windows.Forms.DataGridView
        Me.Label2 = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.ButtonCfg = New System.Windows.Forms.Button
        Me.chkCfg = New System.Windows.Forms.CheckBox
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.mnupoppart = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnupopexpandall = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupoppartfolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPartReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSum = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopdoc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnupopdocplugview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupopmanualbom1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnucfgcol = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyLV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._stbPsmNum_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelPartName = New System.Windows.Forms.ToolStripStatusLabel
        Me._stbPsmNum_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelSubPartNum = New System.Windows.Forms.ToolStripStatusLabel
        Me._stbPsmNum_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelGrpNum = New System.Windows.Forms.ToolStripStatusLabel
        Me._stbPsmNum_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelFunNum = New System.Windows.Forms.ToolStripStatusLabel
        Me._stbPsmNum_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelDocNum = New System.Windows.Forms.ToolStripStatusLabel
        Me.stbPsmNum = New System.Windows.Forms.StatusStrip
        Me.PanelSearch = New System.Windows.Forms.Panel
        Me.ButtonSearchNext = New System.Windows.Forms.Button
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.GbProcess = New System.Windows.Forms.GroupBox
        Me.ProBar = New System.Windows.Forms.ProgressBar
        Me.LbProcess = New System.Windows.Forms.Label
        Me.Picture2.SuspendLayout()
        Me.Toolbar2.SuspendLayout()
        Me.Toolbar1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.stBom.SuspendLayout()
        Me._stBom_TabPage0.SuspendLayout()
        CType(Me.dgvPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSubPart.SuspendLayout()
        CType(Me.dgvSub, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSubDoc.SuspendLayout()
        CType(Me.dgvDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnupoppart.SuspendLayout()
        Me.mnupopdoc.SuspendLayout()
        Me.mnupopmanualbom1.SuspendLayout()
        Me.mnucfgcol.SuspendLayout()
        Me.mnuCopy.SuspendLayout()
        Me.mnuCopyLV.SuspendLayout()
        Me.stbPsmNum.SuspendLayout()
        Me.PanelSearch.SuspendLayout()
        Me.GbProcess.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmbViewType
        '
        Me.CmbViewType.BackColor = System.Drawing.SystemColors.Window
        Me.CmbViewType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbViewType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbViewType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbViewType.Location = New System.Drawing.Point(312, 2)
        Me.CmbViewType.Name = "CmbViewType"
        Me.CmbViewType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbViewType.Size = New System.Drawing.Size(129, 20)
        Me.CmbViewType.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.CmbViewType, "视图类型选择")
        '
        'chkDate
        '
        Me.chkDate.BackColor = System.Drawing.SystemColors.Control
        Me.chkDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDate.Location = New System.Drawing.Point(3, 3)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDate.Size = New System.Drawing.Size(76, 20)
        Me.chkDate.TabIndex = 40
        Me.chkDate.Text = "指定日期"
        Me.ToolTip1.SetToolTip(Me.chkDate, "时间有效性选择")
        Me.chkDate.UseVisualStyleBackColor = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.Controls.Add(Me.Label1)
        Me.Picture2.Controls.Add(Me.txtDate)
        Me.Picture2.Controls.Add(Me.CmbViewType)
        Me.Picture2.Controls.Add(Me.chkDate)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(309, 28)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(455, 25)
        Me.Picture2.TabIndex = 39
        Me.Picture2.TabStop = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(241, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "选择视图："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDate
        '
        Me.txtDate.CustomFormat = "yyyy年MM月dd日HH时mm分"
        Me.txtDate.Enabled = False
        Me.txtDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDate.Location = New System.Drawing.Point(73, 2)
        Me.txtDate.MinDate = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(157, 21)
        Me.txtDate.TabIndex = 45
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList3.Images.SetKeyName(0, "peizhi")
        Me.ImageList3.Images.SetKeyName(1, "shuaxin")
        Me.ImageList3.Images.SetKeyName(2, "modify")
        Me.ImageList3.Images.SetKeyName(3, "del")
        Me.ImageList3.Images.SetKeyName(4, "guanliantudang")
        Me.ImageList3.Images.SetKeyName(5, "view")
        Me.ImageList3.Images.SetKeyName(6, "plugview")
        Me.ImageList3.Images.SetKeyName(7, "peizhizhuangtai")
        Me.ImageList3.Images.SetKeyName(8, "dingdan")
        Me.ImageList3.Images.SetKeyName(9, "exit")
        Me.ImageList3.Images.SetKeyName(10, "beijingse")
        Me.ImageList3.Images.SetKeyName(11, "baobiao")
        Me.ImageList3.Images.SetKeyName(12, "shujujiancha")
        Me.ImageList3.Images.SetKeyName(13, "peizhihuizong")
        Me.ImageList3.Images.SetKeyName(14, "bom")
        Me.ImageList3.Images.SetKeyName(15, "zengjia")
        Me.ImageList3.Images.SetKeyName(16, "xiazai")
        Me.ImageList3.Images.SetKeyName(17, "findprd")
        Me.ImageList3.Images.SetKeyName(18, "findpart")
        Me.ImageList3.Images.SetKeyName(19, "")
        Me.ImageList3.Images.SetKeyName(20, "km")
        Me.ImageList3.Images.SetKeyName(21, "cost")
        Me.ImageList3.Images.SetKeyName(22, "findchange")
        Me.ImageList3.Images.SetKeyName(23, "finddoc")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "parts")
        Me.ImageList1.Images.SetKeyName(2, "refresh")
        Me.ImageList1.Images.SetKeyName(3, "edit")
        Me.ImageList1.Images.SetKeyName(4, "del")
        Me.ImageList1.Images.SetKeyName(5, "opt")
        Me.ImageList1.Images.SetKeyName(6, "part")
        Me.ImageList1.Images.SetKeyName(7, "tools")
        Me.ImageList1.Images.SetKeyName(8, "doc")
        Me.ImageList1.Images.SetKeyName(9, "product")
        Me.ImageList1.Images.SetKeyName(10, "folder")
        Me.ImageList1.Images.SetKeyName(11, "docpart2")
        Me.ImageList1.Images.SetKeyName(12, "SPart")
        Me.ImageList1.Images.SetKeyName(13, "SDPart")
        Me.ImageList1.Images.SetKeyName(14, "exit")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "")
        Me.ImageList1.Images.SetKeyName(17, "relatedoc")
        Me.ImageList1.Images.SetKeyName(18, "")
        Me.ImageList1.Images.SetKeyName(19, "")
        Me.ImageList1.Images.SetKeyName(20, "")
        Me.ImageList1.Images.SetKeyName(21, "")
        Me.ImageList1.Images.SetKeyName(22, "")
        Me.ImageList1.Images.SetKeyName(23, "")
        Me.ImageList1.Images.SetKeyName(24, "")
        Me.ImageList1.Images.SetKeyName(25, "")
        Me.ImageList1.Images.SetKeyName(26, "")
        Me.ImageList1.Images.SetKeyName(27, "")
        Me.ImageList1.Images.SetKeyName(28, "")
        Me.ImageList1.Images.SetKeyName(29, "")
        Me.ImageList1.Images.SetKeyName(30, "partcfg")
        Me.ImageList1.Images.SetKeyName(31, "partoutcfg")
        Me.ImageList1.Images.SetKeyName(32, "drwincfg")
        Me.ImageList1.Images.SetKeyName(33, "drwoutcfg")
        Me.ImageList1.Images.SetKeyName(34, "funcfg")
        Me.ImageList1.Images.SetKeyName(35, "grpcfg")
        Me.ImageList1.Images.SetKeyName(36, "")
        Me.ImageList1.Images.SetKeyName(37, "prdphoto")
        Me.ImageList1.Images.SetKeyName(38, "docpart")
        Me.ImageList1.Images.SetKeyName(39, "dabaodan")
        Me.ImageList1.Images.SetKeyName(40, "syspart")
        Me.ImageList1.Images.SetKeyName(41, "")
        Me.ImageList1.Images.SetKeyName(42, "")
        Me.ImageList1.Images.SetKeyName(43, "")
        Me.ImageList1.Images.SetKeyName(44, "")
        Me.ImageList1.Images.SetKeyName(45, "")
        Me.ImageList1.Images.SetKeyName(46, "")
        '
        'Toolbar2
        '
        Me.Toolbar2.ImageList = Me.ImageList3
        Me.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Toolbar2Refresh, Me.ToolBar2Color, Me._Toolbar2_Button3, Me.Toolbar2FindPrd, Me.Toolbar2FindPart, Me.Toolbar2FindChange, Me.Toolbar2FindDoc, Me.Toolbar2ViewDoc, Me.Toolbar2ViewDocWithPlug, Me.Toolbar2Print, Me.Toolbar2Output, Me.Toolbar2Cost, Me.Toolbar2OutputErp, Me.Toolbar2OutputCapp, Me.Toolbar2SumProcess, Me._Toolbar2_Button16, Me.Toolbar2Exit})
        Me.Toolbar2.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar2.Name = "Toolbar2"
        Me.Toolbar2.Size = New System.Drawing.Size(916, 25)
        Me.Toolbar2.TabIndex = 43
        Me.Toolbar2.Visible = False
        '
        'Toolbar2Refresh
        '
        Me.Toolbar2Refresh.AutoSize = False
        Me.Toolbar2Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2Refresh.ImageKey = "shuaxin"
        Me.Toolbar2Refresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2Refresh.Name = "Toolbar2Refresh"
        Me.Toolbar2Refresh.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2Refresh.Text = "刷新"
        Me.Toolbar2Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2Refresh.ToolTipText = "刷新产品结构"
        '
        'ToolBar2Color
        '
        Me.ToolBar2Color.AutoSize = False
        Me.ToolBar2Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBar2Color.ImageKey = "beijingse"
        Me.ToolBar2Color.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolBar2Color.Name = "ToolBar2Color"
        Me.ToolBar2Color.Size = New System.Drawing.Size(23, 22)
        Me.ToolBar2Color.Text = "背景色"
        Me.ToolBar2Color.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolBar2Color.ToolTipText = "设置背景色"
        Me.ToolBar2Color.Visible = False
        '
        '_Toolbar2_Button3
        '
        Me._Toolbar2_Button3.AutoSize = False
        Me._Toolbar2_Button3.Name = "_Toolbar2_Button3"
        Me._Toolbar2_Button3.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar2FindPrd
        '
        Me.Toolbar2FindPrd.AutoSize = False
        Me.Toolbar2FindPrd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2FindPrd.ImageKey = "findprd"
        Me.Toolbar2FindPrd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2FindPrd.Name = "Toolbar2FindPrd"
        Me.Toolbar2FindPrd.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2FindPrd.Text = "查找产品"
        Me.Toolbar2FindPrd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2FindPrd.ToolTipText = "列出所有产品"
        '
        'Toolbar2FindPart
        '
        Me.Toolbar2FindPart.AutoSize = False
        Me.Toolbar2FindPart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2FindPart.ImageKey = "findpart"
        Me.Toolbar2FindPart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2FindPart.Name = "Toolbar2FindPart"
        Me.Toolbar2FindPart.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2FindPart.Text = "查找零件"
        Me.Toolbar2FindPart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2FindPart.ToolTipText = "查找零件"
        '
        'Toolbar2FindChange
        '
        Me.Toolbar2FindChange.AutoSize = False
        Me.Toolbar2FindChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2FindChange.ImageKey = "findchange"
        Me.Toolbar2FindChange.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2FindChange.Name = "Toolbar2FindChange"
        Me.Toolbar2FindChange.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2FindChange.Text = "查找打包单"
        Me.Toolbar2FindChange.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2FindDoc
        '
        Me.Toolbar2FindDoc.AutoSize = False
        Me.Toolbar2FindDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2FindDoc.ImageKey = "finddoc"
        Me.Toolbar2FindDoc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2FindDoc.Name = "Toolbar2FindDoc"
        Me.Toolbar2FindDoc.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2FindDoc.Text = "查找图档"
        Me.Toolbar2FindDoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2ViewDoc
        '
        Me.Toolbar2ViewDoc.AutoSize = False
        Me.Toolbar2ViewDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2ViewDoc.ImageKey = "view"
        Me.Toolbar2ViewDoc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2ViewDoc.Name = "Toolbar2ViewDoc"
        Me.Toolbar2ViewDoc.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2ViewDoc.Text = "通用浏览器浏览"
        Me.Toolbar2ViewDoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2ViewDoc.ToolTipText = "通用浏览器浏览"
        '
        'Toolbar2ViewDocWithPlug
        '
        Me.Toolbar2ViewDocWithPlug.AutoSize = False
        Me.Toolbar2ViewDocWithPlug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2ViewDocWithPlug.ImageKey = "plugview"
        Me.Toolbar2ViewDocWithPlug.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2ViewDocWithPlug.Name = "Toolbar2ViewDocWithPlug"
        Me.Toolbar2ViewDocWithPlug.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2ViewDocWithPlug.Text = "第三方浏览器浏览"
        Me.Toolbar2ViewDocWithPlug.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2ViewDocWithPlug.ToolTipText = "第三方浏览器浏览"
        '
        'Toolbar2Print
        '
        Me.Toolbar2Print.AutoSize = False
        Me.Toolbar2Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2Print.ImageKey = "baobiao"
        Me.Toolbar2Print.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2Print.Name = "Toolbar2print"
        Me.Toolbar2Print.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2Print.Text = "报表"
        Me.Toolbar2Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2Print.ToolTipText = "打印有关产品结构的相关报表"
        '
        'Toolbar2Output
        '
        Me.Toolbar2Output.AutoSize = False
        Me.Toolbar2Output.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2Output.ImageKey = "xiazai"
        Me.Toolbar2Output.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2Output.Name = "Toolbar2Output"
        Me.Toolbar2Output.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2Output.Text = "出图"
        Me.Toolbar2Output.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2Output.ToolTipText = "打印该结构中的图文档"
        '
        'Toolbar2Cost
        '
        Me.Toolbar2Cost.AutoSize = False
        Me.Toolbar2Cost.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2Cost.ImageKey = "cost"
        Me.Toolbar2Cost.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2Cost.Name = "Toolbar2cost"
        Me.Toolbar2Cost.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2Cost.Text = "成本核算"
        Me.Toolbar2Cost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2OutputErp
        '
        Me.Toolbar2OutputErp.AutoSize = False
        Me.Toolbar2OutputErp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2OutputErp.Name = "Toolbar2OutputErp"
        Me.Toolbar2OutputErp.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2OutputErp.Text = "ERP数据"
        Me.Toolbar2OutputErp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2OutputErp.ToolTipText = "导出ERP集成数据文件"
        Me.Toolbar2OutputErp.Visible = False
        '
        'Toolbar2OutputCapp
        '
        Me.Toolbar2OutputCapp.AutoSize = False
        Me.Toolbar2OutputCapp.Enabled = False
        Me.Toolbar2OutputCapp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2OutputCapp.Name = "Toolbar2OutputCapp"
        Me.Toolbar2OutputCapp.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2OutputCapp.Text = "CAPP文件"
        Me.Toolbar2OutputCapp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2OutputCapp.ToolTipText = "导出CAPP所需的工艺文件"
        Me.Toolbar2OutputCapp.Visible = False
        '
        'Toolbar2SumProcess
        '
        Me.Toolbar2SumProcess.AutoSize = False
        Me.Toolbar2SumProcess.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2SumProcess.Name = "Toolbar2SumProcess"
        Me.Toolbar2SumProcess.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2SumProcess.Text = "工艺汇总"
        Me.Toolbar2SumProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2SumProcess.ToolTipText = "汇总工艺文件"
        Me.Toolbar2SumProcess.Visible = False
        '
        '_Toolbar2_Button16
        '
        Me._Toolbar2_Button16.AutoSize = False
        Me._Toolbar2_Button16.Name = "_Toolbar2_Button16"
        Me._Toolbar2_Button16.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar2Exit
        '
        Me.Toolbar2Exit.AutoSize = False
        Me.Toolbar2Exit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar2Exit.ImageKey = "exit"
        Me.Toolbar2Exit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2Exit.Name = "Toolbar2Exit"
        Me.Toolbar2Exit.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar2Exit.Text = "退出"
        Me.Toolbar2Exit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar2Exit.ToolTipText = "退出产品结构浏览界面"
        '
        'Toolbar1
        '
        Me.Toolbar1.AutoSize = False
        Me.Toolbar1.ImageList = Me.ImageList3
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Toolbar1Refresh, Me.Toolbar1Color, Me.Toolbar1Sep1, Me.Toolbar1Add, Me.Toolbar1Edit, Me.Toolbar1Del, Me.Toolbar1Cfgrole, Me.Toolbar1Relatedoc, Me.Toolbar1Viewdoc, Me.Toolbar1ViewdocWithPlug, Me.Toolbar1Sep2, Me.Toolbar1Bom, Me.Toolbar1Km, Me.Toolbar1Sep3, Me.Toolbar1Cost, Me.Toolbar1Print, Me.Toolbar1Cfghz, Me.Toolbar1Cfgcheck, Me.Toolbar1Sep4, Me.Toolbar1Prdphoto, Me.Toolbar1Sep5, Me.Toolbar1Exit})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(916, 25)
        Me.Toolbar1.TabIndex = 34
        '
        'Toolbar1Refresh
        '
        Me.Toolbar1Refresh.AutoSize = False
        Me.Toolbar1Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Refresh.ImageKey = "shuaxin"
        Me.Toolbar1Refresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Refresh.Name = "Toolbar1Refresh"
        Me.Toolbar1Refresh.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Refresh.Text = "刷新"
        Me.Toolbar1Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Refresh.ToolTipText = "刷新产品结构"
        '
        'Toolbar1Color
        '
        Me.Toolbar1Color.AutoSize = False
        Me.Toolbar1Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Color.ImageKey = "beijingse"
        Me.Toolbar1Color.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Color.Name = "Toolbar1Color"
        Me.Toolbar1Color.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Color.Text = "背景色"
        Me.Toolbar1Color.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Color.ToolTipText = "设置背景色"
        Me.Toolbar1Color.Visible = False
        '
        'Toolbar1Sep1
        '
        Me.Toolbar1Sep1.AutoSize = False
        Me.Toolbar1Sep1.Name = "Toolbar1Sep1"
        Me.Toolbar1Sep1.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1Add
        '
        Me.Toolbar1Add.AutoSize = False
        Me.Toolbar1Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Add.ImageKey = "zengjia"
        Me.Toolbar1Add.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Add.Name = "Toolbar1add"
        Me.Toolbar1Add.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Add.Text = "增加"
        Me.Toolbar1Add.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Add.ToolTipText = "增加选中零部件的子件"
        '
        'Toolbar1Edit
        '
        Me.Toolbar1Edit.AutoSize = False
        Me.Toolbar1Edit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Edit.ImageKey = "modify"
        Me.Toolbar1Edit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Edit.Name = "Toolbar1edit"
        Me.Toolbar1Edit.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Edit.Text = "修改"
        Me.Toolbar1Edit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Edit.ToolTipText = "修改结构描述"
        '
        'Toolbar1Del
        '
        Me.Toolbar1Del.AutoSize = False
        Me.Toolbar1Del.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Del.ImageKey = "del"
        Me.Toolbar1Del.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Del.Name = "Toolbar1del"
        Me.Toolbar1Del.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Del.Text = "删除"
        Me.Toolbar1Del.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Del.ToolTipText = "删除选中的零件、文档"
        '
        'Toolbar1Cfgrole
        '
        Me.Toolbar1Cfgrole.AutoSize = False
        Me.Toolbar1Cfgrole.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Cfgrole.ImageKey = "peizhi"
        Me.Toolbar1Cfgrole.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Cfgrole.Name = "Toolbar1cfgrole"
        Me.Toolbar1Cfgrole.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Cfgrole.Text = "配置"
        Me.Toolbar1Cfgrole.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Cfgrole.ToolTipText = "编辑选中零件的配置规则"
        '
        'Toolbar1Relatedoc
        '
        Me.Toolbar1Relatedoc.AutoSize = False
        Me.Toolbar1Relatedoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Relatedoc.ImageKey = "guanliantudang"
        Me.Toolbar1Relatedoc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Relatedoc.Name = "Toolbar1relatedoc"
        Me.Toolbar1Relatedoc.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Relatedoc.Text = "关联"
        Me.Toolbar1Relatedoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Relatedoc.ToolTipText = "增加选中零件的相关图文档"
        '
        'Toolbar1Viewdoc
        '
        Me.Toolbar1Viewdoc.AutoSize = False
        Me.Toolbar1Viewdoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Viewdoc.ImageKey = "view"
        Me.Toolbar1Viewdoc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Viewdoc.Name = "Toolbar1viewdoc"
        Me.Toolbar1Viewdoc.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Viewdoc.Text = "通用浏览器浏览"
        Me.Toolbar1Viewdoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Viewdoc.ToolTipText = "通用浏览器浏览"
        '
        'Toolbar1ViewdocWithPlug
        '
        Me.Toolbar1ViewdocWithPlug.AutoSize = False
        Me.Toolbar1ViewdocWithPlug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1ViewdocWithPlug.ImageKey = "plugview"
        Me.Toolbar1ViewdocWithPlug.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1ViewdocWithPlug.Name = "Toolbar1ViewdocWithPlug"
        Me.Toolbar1ViewdocWithPlug.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1ViewdocWithPlug.Text = "第三方浏览器浏览"
        Me.Toolbar1ViewdocWithPlug.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1ViewdocWithPlug.ToolTipText = "第三方浏览器浏览"
        '
        'Toolbar1Sep2
        '
        Me.Toolbar1Sep2.AutoSize = False
        Me.Toolbar1Sep2.Name = "Toolbar1sep2"
        Me.Toolbar1Sep2.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1Bom
        '
        Me.Toolbar1Bom.AutoSize = False
        Me.Toolbar1Bom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Bom.ImageKey = "bom"
        Me.Toolbar1Bom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Bom.Name = "Toolbar1bom"
        Me.Toolbar1Bom.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Bom.Text = "BOM"
        Me.Toolbar1Bom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Bom.ToolTipText = "手工建BOM"
        '
        'Toolbar1Km
        '
        Me.Toolbar1Km.AutoSize = False
        Me.Toolbar1Km.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Km.ImageKey = "km"
        Me.Toolbar1Km.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Km.Name = "Toolbar1km"
        Me.Toolbar1Km.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Km.Text = "开目资源"
        Me.Toolbar1Km.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Km.Visible = False
        '
        'Toolbar1Sep3
        '
        Me.Toolbar1Sep3.AutoSize = False
        Me.Toolbar1Sep3.Name = "Toolbar1Sep3"
        Me.Toolbar1Sep3.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1Cost
        '
        Me.Toolbar1Cost.AutoSize = False
        Me.Toolbar1Cost.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Cost.ImageKey = "cost"
        Me.Toolbar1Cost.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Cost.Name = "Toolbar1Cost"
        Me.Toolbar1Cost.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Cost.Text = "成本核算"
        Me.Toolbar1Cost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Cost.Visible = False
        '
        'Toolbar1Print
        '
        Me.Toolbar1Print.AutoSize = False
        Me.Toolbar1Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CommonReport, Me.DocList, Me._Toolbar1_Button15_ButtonMenu3, Me.DocCheck})
        Me.Toolbar1Print.ImageKey = "baobiao"
        Me.Toolbar1Print.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Print.Name = "Toolbar1print"
        Me.Toolbar1Print.Size = New System.Drawing.Size(30, 22)
        Me.Toolbar1Print.Text = "报表"
        Me.Toolbar1Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Print.ToolTipText = "打印有关产品结构的相关报表"
        '
        'CommonReport
        '
        Me.CommonReport.Name = "CommonReport"
        Me.CommonReport.Size = New System.Drawing.Size(158, 22)
        Me.CommonReport.Text = "普通报表"
        '
        'DocList
        '
        Me.DocList.Name = "DocList"
        Me.DocList.Size = New System.Drawing.Size(158, 22)
        Me.DocList.Text = "图样目录"
        '
        '_Toolbar1_Button15_ButtonMenu3
        '
        Me._Toolbar1_Button15_ButtonMenu3.Name = "_Toolbar1_Button15_ButtonMenu3"
        Me._Toolbar1_Button15_ButtonMenu3.Size = New System.Drawing.Size(155, 6)
        Me._Toolbar1_Button15_ButtonMenu3.Visible = False
        '
        'DocCheck
        '
        Me.DocCheck.Name = "DocCheck"
        Me.DocCheck.Size = New System.Drawing.Size(158, 22)
        Me.DocCheck.Text = "图档完整性检查"
        Me.DocCheck.Visible = False
        '
        'Toolbar1Cfghz
        '
        Me.Toolbar1Cfghz.AutoSize = False
        Me.Toolbar1Cfghz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Cfghz.ImageKey = "peizhihuizong"
        Me.Toolbar1Cfghz.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Cfghz.Name = "Toolbar1cfghz"
        Me.Toolbar1Cfghz.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Cfghz.Text = "配置汇总"
        Me.Toolbar1Cfghz.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1Cfgcheck
        '
        Me.Toolbar1Cfgcheck.AutoSize = False
        Me.Toolbar1Cfgcheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Cfgcheck.ImageKey = "shujujiancha"
        Me.Toolbar1Cfgcheck.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Cfgcheck.Name = "Toolbar1cfgcheck"
        Me.Toolbar1Cfgcheck.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Cfgcheck.Text = "结构检查"
        Me.Toolbar1Cfgcheck.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1Sep4
        '
        Me.Toolbar1Sep4.AutoSize = False
        Me.Toolbar1Sep4.Name = "Toolbar1sep4"
        Me.Toolbar1Sep4.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1Prdphoto
        '
        Me.Toolbar1Prdphoto.AutoSize = False
        Me.Toolbar1Prdphoto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Prdphoto.ImageKey = "dingdan"
        Me.Toolbar1Prdphoto.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Prdphoto.Name = "Toolbar1prdphoto"
        Me.Toolbar1Prdphoto.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Prdphoto.Text = "创建订单"
        Me.Toolbar1Prdphoto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar1Sep5
        '
        Me.Toolbar1Sep5.AutoSize = False
        Me.Toolbar1Sep5.Name = "Toolbar1sep5"
        Me.Toolbar1Sep5.Size = New System.Drawing.Size(6, 25)
        '
        'Toolbar1Exit
        '
        Me.Toolbar1Exit.AutoSize = False
        Me.Toolbar1Exit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Toolbar1Exit.ImageKey = "exit"
        Me.Toolbar1Exit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar1Exit.Name = "Toolbar1Exit"
        Me.Toolbar1Exit.Size = New System.Drawing.Size(23, 22)
        Me.Toolbar1Exit.Text = "退出"
        Me.Toolbar1Exit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Toolbar1Exit.ToolTipText = "退出产品结构浏览界面"
        '
        'OLESRC
        '
        Me.OLESRC.BackColor = System.Drawing.Color.Red
        Me.OLESRC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OLESRC.ForeColor = System.Drawing.Color.Black
        Me.OLESRC.Location = New System.Drawing.Point(281, 468)
        Me.OLESRC.Name = "OLESRC"
        Me.OLESRC.Size = New System.Drawing.Size(121, 80)
        Me.OLESRC.TabIndex = 30
        Me.OLESRC.Text = "OLESRC"
        '
        'mnuCopyPartProValueLV
        '
        Me.mnuCopyPartProValueLV.Name = "mnuCopyPartProValueLV"
        Me.mnuCopyPartProValueLV.Size = New System.Drawing.Size(134, 22)
        Me.mnuCopyPartProValueLV.Text = "复制属性值"
        '
        'mnuCopyLVCut
        '
        Me.mnuCopyLVCut.Name = "mnuCopyLVCut"
        Me.mnuCopyLVCut.Size = New System.Drawing.Size(134, 22)
        Me.mnuCopyLVCut.Text = "节点剪切"
        '
        'mnuCopyLVBatch
        '
        Me.mnuCopyLVBatch.Name = "mnuCopyLVBatch"
        Me.mnuCopyLVBatch.Size = New System.Drawing.Size(134, 22)
        Me.mnuCopyLVBatch.Text = "节点复制"
        '
        'mnuDelLVBatch
        '
        Me.mnuDelLVBatch.Name = "mnuDelLVBatch"
        Me.mnuDelLVBatch.Size = New System.Drawing.Size(134, 22)
        Me.mnuDelLVBatch.Text = "节点删除"
        '
        'mnuCopyPartProValue
        '
        Me.mnuCopyPartProValue.Name = "mnuCopyPartProValue"
        Me.mnuCopyPartProValue.Size = New System.Drawing.Size(134, 22)
        Me.mnuCopyPartProValue.Text = "复制属性值"
        '
        'mnupopprdset
        '
        Me.mnupopprdset.Name = "mnupopprdset"
        Me.mnupopprdset.Size = New System.Drawing.Size(146, 22)
        Me.mnupopprdset.Text = "显示设置"
        '
        'mnuprdcfgcol
        '
        Me.mnuprdcfgcol.Name = "mnuprdcfgcol"
        Me.mnuprdcfgcol.Size = New System.Drawing.Size(146, 22)
        Me.mnuprdcfgcol.Text = "配置变量汇总"
        '
        'mnupopmanualbomviewdoc
        '
        Me.mnupopmanualbomviewdoc.Name = "mnupopmanualbomviewdoc"
        Me.mnupopmanualbomviewdoc.Size = New System.Drawing.Size(122, 22)
        Me.mnupopmanualbomviewdoc.Text = "浏览图档"
        '
        'mnupopdocuser
        '
        Me.mnupopdocuser.Name = "mnupopdocuser"
        Me.mnupopdocuser.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocuser.Text = "谁在使用"
        '
        'mnupopdocstatus
        '
        Me.mnupopdocstatus.Name = "mnupopdocstatus"
        Me.mnupopdocstatus.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocstatus.Text = "使用情况"
        '
        'mnupopdocedit
        '
        Me.mnupopdocedit.Name = "mnupopdocedit"
        Me.mnupopdocedit.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocedit.Text = "编辑文档"
        '
        'mnupopdocwkf
        '
        Me.mnupopdocwkf.Name = "mnupopdocwkf"
        Me.mnupopdocwkf.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocwkf.Text = "相关流程实例"
        '
        'cc
        '
        Me.cc.Name = "cc"
        Me.cc.Size = New System.Drawing.Size(167, 6)
        '
        'mnupopdocnew
        '
        Me.mnupopdocnew.Name = "mnupopdocnew"
        Me.mnupopdocnew.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocnew.Text = "新建文档"
        '
        'mnupopdocadd
        '
        Me.mnupopdocadd.Name = "mnupopdocadd"
        Me.mnupopdocadd.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocadd.Text = "增加文档"
        '
        'mnupopdocview
        '
        Me.mnupopdocview.Name = "mnupopdocview"
        Me.mnupopdocview.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocview.Text = "通用浏览器浏览"
        '
        'mnupopdocdown
        '
        Me.mnupopdocdown.Name = "mnupopdocdown"
        Me.mnupopdocdown.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocdown.Text = "下载文档"
        '
        'mnupopdocdel
        '
        Me.mnupopdocdel.Name = "mnupopdocdel"
        Me.mnupopdocdel.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocdel.Text = "节点删除"
        '
        'mnupopdoccheckin
        '
        Me.mnupopdoccheckin.Name = "mnupopdoccheckin"
        Me.mnupopdoccheckin.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdoccheckin.Text = "检入"
        '
        'mnupopdoccheckout
        '
        Me.mnupopdoccheckout.Name = "mnupopdoccheckout"
        Me.mnupopdoccheckout.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdoccheckout.Text = "检出"
        '
        'mnupopdocUndo
        '
        Me.mnupopdocUndo.Name = "mnupopdocUndo"
        Me.mnupopdocUndo.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocUndo.Text = "撤销"
        '
        'mnupopset
        '
        Me.mnupopset.Name = "mnupopset"
        Me.mnupopset.Size = New System.Drawing.Size(170, 22)
        Me.mnupopset.Text = "显示设置"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(167, 6)
        '
        'mnupoppartuser
        '
        Me.mnupoppartuser.Name = "mnupoppartuser"
        Me.mnupoppartuser.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartuser.Text = "谁在使用"
        '
        'mnupoppartstatus
        '
        Me.mnupoppartstatus.Name = "mnupoppartstatus"
        Me.mnupoppartstatus.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartstatus.Text = "使用情况"
        '
        'mnupoppartedit
        '
        Me.mnupoppartedit.Name = "mnupoppartedit"
        Me.mnupoppartedit.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartedit.Text = "编辑零件"
        '
        'mnupoppartcfgcol
        '
        Me.mnupoppartcfgcol.Name = "mnupoppartcfgcol"
        Me.mnupoppartcfgcol.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcfgcol.Text = "配置变量汇总"
        '
        'mnupoppartwkf
        '
        Me.mnupoppartwkf.Name = "mnupoppartwkf"
        Me.mnupoppartwkf.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartwkf.Text = "相关流程实例"
        '
        'aa
        '
        Me.aa.Name = "aa"
        Me.aa.Size = New System.Drawing.Size(167, 6)
        '
        'mnupoppartnew
        '
        Me.mnupoppartnew.Name = "mnupoppartnew"
        Me.mnupoppartnew.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartnew.Text = "新建子件"
        '
        'mnupoppartadd
        '
        Me.mnupoppartadd.Name = "mnupoppartadd"
        Me.mnupoppartadd.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartadd.Text = "增加子件"
        '
        'mnupoppartcfg
        '
        Me.mnupoppartcfg.Name = "mnupoppartcfg"
        Me.mnupoppartcfg.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcfg.Text = "变量配置"
        '
        'mnupoppartcfgManual
        '
        Me.mnupoppartcfgManual.Name = "mnupoppartcfgManual"
        Me.mnupoppartcfgManual.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcfgManual.Text = "手工配置"
        '
        'mnupoppartstruc
        '
        Me.mnupoppartstruc.Name = "mnupoppartstruc"
        Me.mnupoppartstruc.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartstruc.Text = "修改结构描述"
        '
        'mnupoppartserial
        '
        Me.mnupoppartserial.Name = "mnupoppartserial"
        Me.mnupoppartserial.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartserial.Text = "调整子件顺序"
        '
        'bb
        '
        Me.bb.Name = "bb"
        Me.bb.Size = New System.Drawing.Size(167, 6)
        '
        'mnupoppartdel
        '
        Me.mnupoppartdel.Name = "mnupoppartdel"
        Me.mnupoppartdel.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartdel.Text = "节点删除"
        '
        'mnupoppartcut
        '
        Me.mnupoppartcut.Name = "mnupoppartcut"
        Me.mnupoppartcut.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcut.Text = "节点剪切"
        '
        'mnupoppartcopy
        '
        Me.mnupoppartcopy.Name = "mnupoppartcopy"
        Me.mnupoppartcopy.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcopy.Text = "节点复制"
        '
        'mnupoppartpaste
        '
        Me.mnupoppartpaste.Name = "mnupoppartpaste"
        Me.mnupoppartpaste.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartpaste.Text = "节点粘贴"
        '
        'mnupoppartreplace
        '
        Me.mnupoppartreplace.Name = "mnupoppartreplace"
        Me.mnupoppartreplace.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartreplace.Text = "节点替换"
        '
        'mnupoppartcheckin
        '
        Me.mnupoppartcheckin.Name = "mnupoppartcheckin"
        Me.mnupoppartcheckin.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcheckin.Text = "检入"
        '
        'mnupoppartcheckout
        '
        Me.mnupoppartcheckout.Name = "mnupoppartcheckout"
        Me.mnupoppartcheckout.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartcheckout.Text = "检出"
        '
        'mnupoppartUndo
        '
        Me.mnupoppartUndo.Name = "mnupoppartUndo"
        Me.mnupoppartUndo.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartUndo.Text = "撤销"
        '
        'rr
        '
        Me.rr.Name = "rr"
        Me.rr.Size = New System.Drawing.Size(167, 6)
        '
        'mnuCopyPart
        '
        Me.mnuCopyPart.Name = "mnuCopyPart"
        Me.mnuCopyPart.Size = New System.Drawing.Size(170, 22)
        Me.mnuCopyPart.Text = "类似创建"
        '
        'mnuCopyPartID
        '
        Me.mnuCopyPartID.Name = "mnuCopyPartID"
        Me.mnuCopyPartID.Size = New System.Drawing.Size(170, 22)
        Me.mnuCopyPartID.Text = "复制零件代号"
        '
        'splitcopycfg
        '
        Me.splitcopycfg.Name = "splitcopycfg"
        Me.splitcopycfg.Size = New System.Drawing.Size(167, 6)
        '
        'mnuCopyCfgCondition
        '
        Me.mnuCopyCfgCondition.Name = "mnuCopyCfgCondition"
        Me.mnuCopyCfgCondition.Size = New System.Drawing.Size(170, 22)
        Me.mnuCopyCfgCondition.Text = "复制配置条件"
        '
        'mnuPasteCfgCondition
        '
        Me.mnuPasteCfgCondition.Name = "mnuPasteCfgCondition"
        Me.mnuPasteCfgCondition.Size = New System.Drawing.Size(170, 22)
        Me.mnuPasteCfgCondition.Text = "粘贴配置条件"
        '
        'splitTechProc
        '
        Me.splitTechProc.Name = "splitTechProc"
        Me.splitTechProc.Size = New System.Drawing.Size(167, 6)
        '
        'mnuEditTechRoute
        '
        Me.mnuEditTechRoute.Name = "mnuEditTechRoute"
        Me.mnuEditTechRoute.Size = New System.Drawing.Size(170, 22)
        Me.mnuEditTechRoute.Text = "编辑成本信息"
        '
        'mnuEditTechRouteBatch
        '
        Me.mnuEditTechRouteBatch.Name = "mnuEditTechRouteBatch"
        Me.mnuEditTechRouteBatch.Size = New System.Drawing.Size(170, 22)
        Me.mnuEditTechRouteBatch.Text = "批量编辑成本信息"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 55)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvPS)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvInfo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdAllCheckOut)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdQuery)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdDel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdApply)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.stBom)
        Me.SplitContainer1.Size = New System.Drawing.Size(916, 566)
        Me.SplitContainer1.SplitterDistance = 230
        Me.SplitContainer1.TabIndex = 44
        '
        'tvPS
        '
        Me.tvPS.AllowExpand = False
        Me.tvPS.AttrSet = Nothing
        Me.tvPS.AttrSortSet = Nothing
        Me.tvPS.CheckStructure = False
        Me.tvPS.DocId = Nothing
        Me.tvPS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvPS.DocType = 0
        Me.tvPS.EffectiveDate = Nothing
        Me.tvPS.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tvPS.HideSelection = False
        Me.tvPS.ImageIndex = 0
        Me.tvPS.ImageList = Me.ImageList1
        Me.tvPS.IsCfg = False
        Me.tvPS.IsCheckbox = False
        Me.tvPS.IsDate = False
        Me.tvPS.IsProduct = False
        Me.tvPS.Location = New System.Drawing.Point(0, 0)
        Me.tvPS.Name = "tvPS"
        Me.tvPS.ObjCfg = Nothing
        Me.tvPS.ProductCode = Nothing
        Me.tvPS.ProductId = Nothing
        Me.tvPS.RootPart = Nothing
        Me.tvPS.SelectedImageIndex = 0
        Me.tvPS.Size = New System.Drawing.Size(230, 566)
        Me.tvPS.StructCheckInfo = Nothing
        Me.tvPS.TabIndex = 3
        Me.tvPS.ViewType = 0
        '
        'lvInfo
        '
        Me.lvInfo.AllowColumnReorder = True
        Me.lvInfo.BackColor = System.Drawing.SystemColors.Window
        Me.lvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvInfo.HideSelection = False
        Me.lvInfo.LabelEdit = True
        Me.lvInfo.Location = New System.Drawing.Point(0, 532)
        Me.lvInfo.Name = "lvInfo"
        Me.lvInfo.Size = New System.Drawing.Size(682, 34)
        Me.lvInfo.Sorted = True
        Me.lvInfo.TabIndex = 6
        Me.lvInfo.UseCompatibleStateImageBehavior = False
        Me.lvInfo.View = System.Windows.Forms.View.Details
        Me.lvInfo.VirtualFillListSize = 0
        '
        'cmdAllCheckOut
        '
        Me.cmdAllCheckOut.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllCheckOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllCheckOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllCheckOut.Location = New System.Drawing.Point(397, 538)
        Me.cmdAllCheckOut.Name = "cmdAllCheckOut"
        Me.cmdAllCheckOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllCheckOut.Size = New System.Drawing.Size(73, 25)
        Me.cmdAllCheckOut.TabIndex = 38
        Me.cmdAllCheckOut.Text = "检出(&C)"
        Me.cmdAllCheckOut.UseVisualStyleBackColor = False
        '
        'cmdQuery
        '
        Me.cmdQuery.BackColor = System.Drawing.SystemColors.Control
        Me.cmdQuery.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdQuery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdQuery.Location = New System.Drawing.Point(117, 538)
        Me.cmdQuery.Name = "cmdQuery"
        Me.cmdQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdQuery.Size = New System.Drawing.Size(73, 25)
        Me.cmdQuery.TabIndex = 37
        Me.cmdQuery.Text = "查询(&Q)"
        Me.cmdQuery.UseVisualStyleBackColor = False
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDel.Location = New System.Drawing.Point(213, 538)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDel.Size = New System.Drawing.Size(73, 25)
        Me.cmdDel.TabIndex = 36
        Me.cmdDel.Text = "删除(&D)"
        Me.cmdDel.UseVisualStyleBackColor = False
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(309, 538)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 35
        Me.cmdApply.Text = "应用(&A)"
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(518, 538)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 34
        Me.cmdCancel.Text = "取消(&C)"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'stBom
        '
        Me.stBom.Controls.Add(Me._stBom_TabPage0)
        Me.stBom.Controls.Add(Me.TabPageSubPart)
        Me.stBom.Controls.Add(Me.TabPageSubDoc)
        Me.stBom.Dock = System.Windows.Forms.DockStyle.Top
        Me.stBom.ItemSize = New System.Drawing.Size(42, 18)
        Me.stBom.Location = New System.Drawing.Point(0, 0)
        Me.stBom.Name = "stBom"
        Me.stBom.SelectedIndex = 0
        Me.stBom.Size = New System.Drawing.Size(682, 532)
        Me.stBom.TabIndex = 8
        Me.stBom.Visible = False
        '
        '_stBom_TabPage0
        '
        Me._stBom_TabPage0.Controls.Add(Me.CustomResourceControlPartProp)
        Me._stBom_TabPage0.Controls.Add(Me.cboType2)
        Me._stBom_TabPage0.Controls.Add(Me.cmdAttrCode)
        Me._stBom_TabPage0.Controls.Add(Me.dgvPart)
        Me._stBom_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._stBom_TabPage0.Name = "_stBom_TabPage0"
        Me._stBom_TabPage0.Size = New System.Drawing.Size(674, 506)
        Me._stBom_TabPage0.TabIndex = 0
        Me._stBom_TabPage0.Text = "零件属性"
        '
        'CustomResourceControlPartProp
        '
        Me.CustomResourceControlPartProp.Location = New System.Drawing.Point(65, 128)
        Me.CustomResourceControlPartProp.Name = "CustomResourceControlPartProp"
        Me.CustomResourceControlPartProp.Size = New System.Drawing.Size(107, 21)
        Me.CustomResourceControlPartProp.TabIndex = 38
        Me.CustomResourceControlPartProp.Visible = False
        '
        'cboType2
        '
        Me.cboType2.BackColor = System.Drawing.SystemColors.Window
        Me.cboType2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboType2.Location = New System.Drawing.Point(163, 182)
        Me.cboType2.Name = "cboType2"
        Me.cboType2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboType2.Size = New System.Drawing.Size(61, 20)
        Me.cboType2.TabIndex = 35
        Me.cboType2.Visible = False
        '
        'cmdAttrCode
        '
        Me.cmdAttrCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAttrCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAttrCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAttrCode.Location = New System.Drawing.Point(209, 229)
        Me.cmdAttrCode.Name = "cmdAttrCode"
        Me.cmdAttrCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAttrCode.Size = New System.Drawing.Size(29, 17)
        Me.cmdAttrCode.TabIndex = 37
        Me.cmdAttrCode.Text = "..."
        Me.cmdAttrCode.UseVisualStyleBackColor = False
        Me.cmdAttrCode.Visible = False
        '
        'dgvPart
        '
        Me.dgvPart.AllowUserToAddRows = False
        Me.dgvPart.AllowUserToDeleteRows = False
        Me.dgvPart.AllowUserToResizeRows = False
        Me.dgvPart.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPart.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPart.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPart.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvPart.Location = New System.Drawing.Point(0, 0)
        Me.dgvPart.MultiSelect = False
        Me.dgvPart.Name = "dgvPart"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPart.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvPart.RowHeadersVisible = False
        Me.dgvPart.RowTemplate.Height = 23
        Me.dgvPart.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvPart.Size = New System.Drawing.Size(674, 506)
        Me.dgvPart.TabIndex = 39
        '
        'Column1
        '
        Me.Column1.HeaderText = "属性名称"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "属性值"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TabPageSubPart
        '
        Me.TabPageSubPart.Controls.Add(Me.cmdCode)
        Me.TabPageSubPart.Controls.Add(Me.CustomResourceControlSubPart)
        Me.TabPageSubPart.Controls.Add(Me.cboType)
        Me.TabPageSubPart.Controls.Add(Me.dgvSub)
        Me.TabPageSubPart.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSubPart.Name = "TabPageSubPart"
        Me.TabPageSubPart.Size = New System.Drawing.Size(674, 506)
        Me.TabPageSubPart.TabIndex = 1
        Me.TabPageSubPart.Text = "  子件   "
        '
        'cmdCode
        '
        Me.cmdCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCode.Location = New System.Drawing.Point(47, 155)
        Me.cmdCode.Name = "cmdCode"
        Me.cmdCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCode.Size = New System.Drawing.Size(29, 17)
        Me.cmdCode.TabIndex = 30
        Me.cmdCode.Text = "..."
        Me.cmdCode.UseVisualStyleBackColor = False
        Me.cmdCode.Visible = False
        '
        'CustomResourceControlSubPart
        '
        Me.CustomResourceControlSubPart.Location = New System.Drawing.Point(133, 82)
        Me.CustomResourceControlSubPart.Name = "CustomResourceControlSubPart"
        Me.CustomResourceControlSubPart.Size = New System.Drawing.Size(117, 22)
        Me.CustomResourceControlSubPart.TabIndex = 32
        Me.CustomResourceControlSubPart.Visible = False
        '
        'cboType
        '
        Me.cboType.BackColor = System.Drawing.SystemColors.Window
        Me.cboType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboType.Location = New System.Drawing.Point(193, 154)
        Me.cboType.Name = "cboType"
        Me.cboType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboType.Size = New System.Drawing.Size(57, 20)
        Me.cboType.TabIndex = 31
        Me.cboType.Visible = False
        '
        'dgvSub
        '
        Me.dgvSub.AllowUserToAddRows = False
        Me.dgvSub.AllowUserToDeleteRows = False
        Me.dgvSub.AllowUserToResizeRows = False
        Me.dgvSub.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSub.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvSub.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSub.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSub.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvSub.Location = New System.Drawing.Point(0, 0)
        Me.dgvSub.Name = "dgvSub"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSub.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSub.RowHeadersVisible = False
        Me.dgvSub.RowTemplate.Height = 23
        Me.dgvSub.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvSub.Size = New System.Drawing.Size(674, 506)
        Me.dgvSub.TabIndex = 53
        '
        'TabPageSubDoc
        '
        Me.TabPageSubDoc.Controls.Add(Me.cboDocType)
        Me.TabPageSubDoc.Controls.Add(Me.dgvDoc)
        Me.TabPageSubDoc.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSubDoc.Name = "TabPageSubDoc"
        Me.TabPageSubDoc.Size = New System.Drawing.Size(674, 506)
        Me.TabPageSubDoc.TabIndex = 2
        Me.TabPageSubDoc.Text = "  图档  "
        '
        'cboDocType
        '
        Me.cboDocType.BackColor = System.Drawing.SystemColors.Window
        Me.cboDocType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDocType.Location = New System.Drawing.Point(224, 137)
        Me.cboDocType.Name = "cboDocType"
        Me.cboDocType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDocType.Size = New System.Drawing.Size(57, 20)
        Me.cboDocType.TabIndex = 51
        Me.cboDocType.Visible = False
        '
        'dgvDoc
        '
        Me.dgvDoc.AllowUserToAddRows = False
        Me.dgvDoc.AllowUserToDeleteRows = False
        Me.dgvDoc.AllowUserToResizeRows = False
        Me.dgvDoc.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDoc.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDoc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDoc.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDoc.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvDoc.Location = New System.Drawing.Point(0, 0)
        Me.dgvDoc.Name = "dgvDoc"
        Me.dgvDoc.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDoc.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvDoc.RowHeadersVisible = False
        Me.dgvDoc.RowTemplate.Height = 23
        Me.dgvDoc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDoc.Size = New System.Drawing.Size(674, 506)
        Me.dgvDoc.TabIndex = 52
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "按代号搜索："
        '
        'Picture1
        '
        Me.Picture1.Controls.Add(Me.ButtonCfg)
        Me.Picture1.Controls.Add(Me.chkCfg)
        Me.Picture1.Location = New System.Drawing.Point(762, 28)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(121, 25)
        Me.Picture1.TabIndex = 45
        Me.Picture1.Visible = False
        '
        'ButtonCfg
        '
        Me.ButtonCfg.Enabled = False
        Me.ButtonCfg.ImageKey = "peizhizhuangtai"
        Me.ButtonCfg.ImageList = Me.ImageList3
        Me.ButtonCfg.Location = New System.Drawing.Point(83, 0)
        Me.ButtonCfg.Name = "ButtonCfg"
        Me.ButtonCfg.Size = New System.Drawing.Size(27, 23)
        Me.ButtonCfg.TabIndex = 48
        Me.ButtonCfg.UseVisualStyleBackColor = True
        '
        'chkCfg
        '
        Me.chkCfg.BackColor = System.Drawing.SystemColors.Control
        Me.chkCfg.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCfg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCfg.Location = New System.Drawing.Point(10, 3)
        Me.chkCfg.Name = "chkCfg"
        Me.chkCfg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCfg.Size = New System.Drawing.Size(76, 19)
        Me.chkCfg.TabIndex = 47
        Me.chkCfg.Text = "指定配置"
        Me.chkCfg.UseVisualStyleBackColor = False
        '
        'mnupoppart
        '
        Me.mnupoppart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupopset, Me.mnupopexpandall, Me.sep1, Me.mnupoppartuser, Me.mnupoppartstatus, Me.mnupoppartedit, Me.mnupoppartcfgcol, Me.mnupoppartwkf, Me.mnupoppartfolder, Me.aa, Me.mnupoppartnew, Me.mnupoppartadd, Me.mnupoppartcfg, Me.mnupoppartcfgManual, Me.mnupoppartstruc, Me.mnupoppartserial, Me.bb, Me.mnupoppartdel, Me.mnupoppartcut, Me.mnupoppartcopy, Me.mnupoppartpaste, Me.mnupoppartreplace, Me.mnupoppartcheckin, Me.mnupoppartcheckout, Me.mnupoppartUndo, Me.rr, Me.mnuCopyPart, Me.mnuCopyPartID, Me.splitcopycfg, Me.mnuCopyCfgCondition, Me.mnuPasteCfgCondition, Me.splitTechProc, Me.mnuPartReport, Me.mnuSum, Me.mnuEditTechRoute, Me.mnuEditTechRouteBatch})
        Me.mnupoppart.Name = "ContextMenuStrip1"
        Me.mnupoppart.Size = New System.Drawing.Size(171, 700)
        '
        'mnupopexpandall
        '
        Me.mnupopexpandall.Name = "mnupopexpandall"
        Me.mnupopexpandall.Size = New System.Drawing.Size(170, 22)
        Me.mnupopexpandall.Text = "展开所有子节点"
        '
        'mnupoppartfolder
        '
        Me.mnupoppartfolder.Name = "mnupoppartfolder"
        Me.mnupoppartfolder.Size = New System.Drawing.Size(170, 22)
        Me.mnupoppartfolder.Text = "打开所在产品目录"
        '
        'mnuPartReport
        '
        Me.mnuPartReport.Name = "mnuPartReport"
        Me.mnuPartReport.Size = New System.Drawing.Size(170, 22)
        Me.mnuPartReport.Text = "快速报表"
        '
        'mnuSum
        '
        Me.mnuSum.Name = "mnuSum"
        Me.mnuSum.Size = New System.Drawing.Size(170, 22)
        Me.mnuSum.Text = "材料成本"
        '
        'mnupopdoc
        '
        Me.mnupopdoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupopdocuser, Me.mnupopdocstatus, Me.mnupopdocedit, Me.mnupopdocwkf, Me.cc, Me.mnupopdocnew, Me.mnupopdocadd, Me.mnupopdocview, Me.mnupopdocplugview, Me.mnupopdocdown, Me.mnupopdocdel, Me.mnupopdoccheckin, Me.mnupopdoccheckout, Me.mnupopdocUndo})
        Me.mnupopdoc.Name = "mnupopdoc1"
        Me.mnupopdoc.Size = New System.Drawing.Size(171, 296)
        '
        'mnupopdocplugview
        '
        Me.mnupopdocplugview.Name = "mnupopdocplugview"
        Me.mnupopdocplugview.Size = New System.Drawing.Size(170, 22)
        Me.mnupopdocplugview.Text = "第三方浏览器浏览"
        '
        'mnupopmanualbom1
        '
        Me.mnupopmanualbom1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupopmanualbomviewdoc})
        Me.mnupopmanualbom1.Name = "mnupopmanualbom1"
        Me.mnupopmanualbom1.Size = New System.Drawing.Size(123, 26)
        '
        'mnucfgcol
        '
        Me.mnucfgcol.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupopprdset, Me.mnuprdcfgcol})
        Me.mnucfgcol.Name = "mnucfgcol1"
        Me.mnucfgcol.Size = New System.Drawing.Size(147, 48)
        '
        'mnuCopy
        '
        Me.mnuCopy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyPartProValue})
        Me.mnuCopy.Name = "mnuCopy1"
        Me.mnuCopy.Size = New System.Drawing.Size(135, 26)
        '
        'mnuCopyLV
        '
        Me.mnuCopyLV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyPartProValueLV, Me.mnuCopyLVCut, Me.mnuCopyLVBatch, Me.mnuDelLVBatch})
        Me.mnuCopyLV.Name = "mnuCopyLV1"
        Me.mnuCopyLV.Size = New System.Drawing.Size(135, 92)
        '
        '_stbPsmNum_Panel1
        '
        Me._stbPsmNum_Panel1.AutoSize = False
        Me._stbPsmNum_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._stbPsmNum_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._stbPsmNum_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._stbPsmNum_Panel1.Name = "_stbPsmNum_Panel1"
        Me._stbPsmNum_Panel1.Size = New System.Drawing.Size(67, 22)
        Me._stbPsmNum_Panel1.Text = "组件名称："
        Me._stbPsmNum_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabelPartName
        '
        Me.ToolStripStatusLabelPartName.AutoSize = False
        Me.ToolStripStatusLabelPartName.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelPartName.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelPartName.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabelPartName.Name = "ToolStripStatusLabelPartName"
        Me.ToolStripStatusLabelPartName.Size = New System.Drawing.Size(96, 22)
        Me.ToolStripStatusLabelPartName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_stbPsmNum_Panel3
        '
        Me._stbPsmNum_Panel3.AutoSize = False
        Me._stbPsmNum_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._stbPsmNum_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._stbPsmNum_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._stbPsmNum_Panel3.Name = "_stbPsmNum_Panel3"
        Me._stbPsmNum_Panel3.Size = New System.Drawing.Size(54, 22)
        Me._stbPsmNum_Panel3.Text = "子件数："
        Me._stbPsmNum_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabelSubPartNum
        '
        Me.ToolStripStatusLabelSubPartNum.AutoSize = False
        Me.ToolStripStatusLabelSubPartNum.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelSubPartNum.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelSubPartNum.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabelSubPartNum.Name = "ToolStripStatusLabelSubPartNum"
        Me.ToolStripStatusLabelSubPartNum.Size = New System.Drawing.Size(96, 22)
        Me.ToolStripStatusLabelSubPartNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_stbPsmNum_Panel5
        '
        Me._stbPsmNum_Panel5.AutoSize = False
        Me._stbPsmNum_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._stbPsmNum_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._stbPsmNum_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._stbPsmNum_Panel5.Name = "_stbPsmNum_Panel5"
        Me._stbPsmNum_Panel5.Size = New System.Drawing.Size(67, 22)
        Me._stbPsmNum_Panel5.Text = "待选件数："
        Me._stbPsmNum_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabelGrpNum
        '
        Me.ToolStripStatusLabelGrpNum.AutoSize = False
        Me.ToolStripStatusLabelGrpNum.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelGrpNum.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelGrpNum.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabelGrpNum.Name = "ToolStripStatusLabelGrpNum"
        Me.ToolStripStatusLabelGrpNum.Size = New System.Drawing.Size(96, 22)
        Me.ToolStripStatusLabelGrpNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_stbPsmNum_Panel7
        '
        Me._stbPsmNum_Panel7.AutoSize = False
        Me._stbPsmNum_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._stbPsmNum_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._stbPsmNum_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._stbPsmNum_Panel7.Name = "_stbPsmNum_Panel7"
        Me._stbPsmNum_Panel7.Size = New System.Drawing.Size(67, 22)
        Me._stbPsmNum_Panel7.Text = "功能件数："
        Me._stbPsmNum_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabelFunNum
        '
        Me.ToolStripStatusLabelFunNum.AutoSize = False
        Me.ToolStripStatusLabelFunNum.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelFunNum.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelFunNum.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabelFunNum.Name = "ToolStripStatusLabelFunNum"
        Me.ToolStripStatusLabelFunNum.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripStatusLabelFunNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_stbPsmNum_Panel9
        '
        Me._stbPsmNum_Panel9.AutoSize = False
        Me._stbPsmNum_Panel9.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._stbPsmNum_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._stbPsmNum_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._stbPsmNum_Panel9.Name = "_stbPsmNum_Panel9"
        Me._stbPsmNum_Panel9.Size = New System.Drawing.Size(54, 22)
        Me._stbPsmNum_Panel9.Text = "图档数："
        Me._stbPsmNum_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabelDocNum
        '
        Me.ToolStripStatusLabelDocNum.AutoSize = False
        Me.ToolStripStatusLabelDocNum.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelDocNum.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabelDocNum.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripStatusLabelDocNum.Name = "ToolStripStatusLabelDocNum"
        Me.ToolStripStatusLabelDocNum.Size = New System.Drawing.Size(168, 22)
        Me.ToolStripStatusLabelDocNum.Spring = True
        Me.ToolStripStatusLabelDocNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stbPsmNum
        '
        Me.stbPsmNum.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._stbPsmNum_Panel1, Me.ToolStripStatusLabelPartName, Me._stbPsmNum_Panel3, Me.ToolStripStatusLabelSubPartNum, Me._stbPsmNum_Panel5, Me.ToolStripStatusLabelGrpNum, Me._stbPsmNum_Panel7, Me.ToolStripStatusLabelFunNum, Me._stbPsmNum_Panel9, Me.ToolStripStatusLabelDocNum})
        Me.stbPsmNum.Location = New System.Drawing.Point(0, 637)
        Me.stbPsmNum.Name = "stbPsmNum"
        Me.stbPsmNum.Size = New System.Drawing.Size(916, 22)
        Me.stbPsmNum.TabIndex = 4
        '
        'PanelSearch
        '
        Me.PanelSearch.Controls.Add(Me.ButtonSearchNext)
        Me.PanelSearch.Controls.Add(Me.cmdSearch)
        Me.PanelSearch.Controls.Add(Me.txtSearch)
        Me.PanelSearch.Controls.Add(Me.Label2)
        Me.PanelSearch.Location = New System.Drawing.Point(0, 28)
        Me.PanelSearch.Name = "PanelSearch"
        Me.PanelSearch.Size = New System.Drawing.Size(306, 25)
        Me.PanelSearch.TabIndex = 46
        '
        'ButtonSearchNext
        '
        Me.ButtonSearchNext.Enabled = False
        Me.ButtonSearchNext.Location = New System.Drawing.Point(261, 2)
        Me.ButtonSearchNext.Name = "ButtonSearchNext"
        Me.ButtonSearchNext.Size = New System.Drawing.Size(36, 21)
        Me.ButtonSearchNext.TabIndex = 51
        Me.ButtonSearchNext.UseVisualStyleBackColor = True
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(221, 2)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(36, 21)
        Me.cmdSearch.TabIndex = 50
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(78, 2)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(140, 21)
        Me.txtSearch.TabIndex = 48
        '
        'GbProcess
        '
        Me.GbProcess.Controls.Add(Me.ProBar)
        Me.GbProcess.Controls.Add(Me.LbProcess)
        Me.GbProcess.Location = New System.Drawing.Point(149, 296)
        Me.GbProcess.Name = "GbProcess"
        Me.GbProcess.Size = New System.Drawing.Size(619, 66)
        Me.GbProcess.TabIndex = 47
        Me.GbProcess.TabStop = False
        Me.GbProcess.Visible = False
        '
        'ProBar
        '
        Me.ProBar.Location = New System.Drawing.Point(8, 42)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(605, 15)
        Me.ProBar.TabIndex = 1
        '
        'LbProcess
        '
        Me.LbProcess.AutoSize = True
        Me.LbProcess.Location = New System.Drawing.Point(11, 15)
        Me.LbProcess.Name = "LbProcess"
        Me.LbProcess.Size = New System.Drawing.Size(113, 12)
        Me.LbProcess.TabIndex = 0
        Me.LbProcess.Text = "正在组织数据......"
        '
        'FrmPSM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(916, 659)
        Me.Controls.Add(Me.GbProcess)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.stbPsmNum)
        Me.Controls.Add(Me.OLESRC)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.Toolbar2)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.PanelSearch)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(5, 23)
        Me.Name = "FrmPSM"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "产品结构浏览"
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        Me.Toolbar2.ResumeLayout(False)
        Me.Toolbar2.PerformLayout()
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.stBom.ResumeLayout(False)
        Me._stBom_TabPage0.ResumeLayout(False)
        CType(Me.dgvPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSubPart.ResumeLayout(False)
        CType(Me.dgvSub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSubDoc.ResumeLayout(False)
        CType(Me.dgvDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnupoppart.ResumeLayout(False)
        Me.mnupopdoc.ResumeLayout(False)
        Me.mnupopmanualbom1.ResumeLayout(False)
        Me.mnucfgcol.ResumeLayout(False)
        Me.mnuCopy.ResumeLayout(False)
        Me.mnuCopyLV.ResumeLayout(False)
        Me.stbPsmNum.ResumeLayout(False)
        Me.stbPsmNum.PerformLayout()
        Me.PanelSearch.ResumeLayout(False)
        Me.PanelSearch.PerformLayout()
        Me.GbProcess.ResumeLayout(False)
        Me.GbProcess.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class

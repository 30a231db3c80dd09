Partial Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFolderManage))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btnFulSearch = New System.Windows.Forms.Button()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.ButtonStopSearch = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.tvFolder = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit()
        Me.CmdActor = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdStop = New System.Windows.Forms.Button()
        Me.CboInput = New System.Windows.Forms.ComboBox()
        Me.DataGridViewAttr = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CustomPopupDocTypeControl1 = New Evvovo.FenmeNo.UIL.Document.CustomPopupDocTypeControl()
        Me.TabControlListView = New System.Windows.Forms.TabControl()
        Me.TabPageContentListView = New System.Windows.Forms.TabPage()
        Me.tvlFolder = New DevExpress.XtraTreeList.TreeList()
        Me.TabPageSearchObject = New System.Windows.Forms.TabPage()
        Me.tvlSearchResult = New DevExpress.XtraTreeList.TreeList()
        Me.ContextMenuStripSearchListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemSearchExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripFolder = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemSaveFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemStructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemNewFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemNewProduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemRenameFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDeleteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemCopyFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemPasteFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemImportFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemImportCatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemImportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSetRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSetType = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuStripRelate = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemRelate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cdlFindFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripMenuItemObjStructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjCompareView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjViewWithPlug = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemObjUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjCompare = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjSysDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjWkf = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjPutin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemNewpart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemNewdoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemObjCheckin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjCheckout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemCopyPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSep9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemFolderExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripObj = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemObjView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjRelate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjImportFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjImportCatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemObjImportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemPublicDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOpenFolder2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorkerSearch = New System.ComponentModel.BackgroundWorker()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DateEdit1.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomPopupDocTypeControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlListView.SuspendLayout()
        Me.TabPageContentListView.SuspendLayout()
        CType(Me.tvlFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSearchObject.SuspendLayout()
        CType(Me.tvlSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripSearchListView.SuspendLayout()
        Me.ContextMenuStripFolder.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStripRelate.SuspendLayout()
        Me.ContextMenuStripObj.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1MinSize = 100
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControlListView)
        Me.SplitContainer1.Size = New System.Drawing.Size(682, 464)
        Me.SplitContainer1.SplitterDistance = 265
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnFulSearch)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdSearch)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtSearch)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ButtonStopSearch)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer2.Size = New System.Drawing.Size(265, 464)
        Me.SplitContainer2.SplitterDistance = 39
        Me.SplitContainer2.TabIndex = 4
        '
        'btnFulSearch
        '
        Me.btnFulSearch.AutoSize = True
        Me.btnFulSearch.Location = New System.Drawing.Point(225, 11)
        Me.btnFulSearch.Name = "btnFulSearch"
        Me.btnFulSearch.Size = New System.Drawing.Size(39, 22)
        Me.btnFulSearch.TabIndex = 8
        Me.btnFulSearch.Text = "全文"
        Me.btnFulSearch.UseVisualStyleBackColor = True
        '
        'cmdSearch
        '
        Me.cmdSearch.AutoSize = True
        Me.cmdSearch.Location = New System.Drawing.Point(183, 11)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(39, 22)
        Me.cmdSearch.TabIndex = 5
        Me.cmdSearch.Text = "搜索"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(4, 11)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(174, 21)
        Me.txtSearch.TabIndex = 4
        '
        'ButtonStopSearch
        '
        Me.ButtonStopSearch.AutoSize = True
        Me.ButtonStopSearch.Enabled = False
        Me.ButtonStopSearch.Location = New System.Drawing.Point(184, 11)
        Me.ButtonStopSearch.Name = "ButtonStopSearch"
        Me.ButtonStopSearch.Size = New System.Drawing.Size(39, 22)
        Me.ButtonStopSearch.TabIndex = 7
        Me.ButtonStopSearch.Text = "停止"
        Me.ButtonStopSearch.UseVisualStyleBackColor = True
        Me.ButtonStopSearch.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(265, 421)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.tvFolder)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(257, 396)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "数据目录树"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'tvFolder
        '
        Me.tvFolder.AllowDrop = True
        Me.tvFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFolder.HideSelection = False
        Me.tvFolder.ImageIndex = 0
        Me.tvFolder.ImageList = Me.ImageList1
        Me.tvFolder.Indent = 21
        Me.tvFolder.Location = New System.Drawing.Point(3, 3)
        Me.tvFolder.Margin = New System.Windows.Forms.Padding(1)
        Me.tvFolder.Name = "tvFolder"
        Me.tvFolder.SelectedImageIndex = 0
        Me.tvFolder.Size = New System.Drawing.Size(251, 390)
        Me.tvFolder.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "closefolder")
        Me.ImageList1.Images.SetKeyName(1, "openfolder")
        Me.ImageList1.Images.SetKeyName(2, "doc")
        Me.ImageList1.Images.SetKeyName(3, "part")
        Me.ImageList1.Images.SetKeyName(4, "lingjian2")
        Me.ImageList1.Images.SetKeyName(5, "product")
        Me.ImageList1.Images.SetKeyName(6, "partRef")
        Me.ImageList1.Images.SetKeyName(7, "fopen")
        Me.ImageList1.Images.SetKeyName(8, "fclose")
        Me.ImageList1.Images.SetKeyName(9, "partLink")
        Me.ImageList1.Images.SetKeyName(10, "docLink")
        Me.ImageList1.Images.SetKeyName(11, "ProductFolder")
        Me.ImageList1.Images.SetKeyName(12, "partwithdoc")
        Me.ImageList1.Images.SetKeyName(13, "docnew")
        Me.ImageList1.Images.SetKeyName(14, "partnodoc")
        Me.ImageList1.Images.SetKeyName(15, "partnodoccheck")
        Me.ImageList1.Images.SetKeyName(16, "partwithdoccheck")
        Me.ImageList1.Images.SetKeyName(17, "docCheck")
        Me.ImageList1.Images.SetKeyName(18, "partwithdocst")
        Me.ImageList1.Images.SetKeyName(19, "partnodocst")
        Me.ImageList1.Images.SetKeyName(20, "partwithdoccheckst")
        Me.ImageList1.Images.SetKeyName(21, "partnodoccheckst")
        Me.ImageList1.Images.SetKeyName(22, "docnewst")
        Me.ImageList1.Images.SetKeyName(23, "docCheckst")
        Me.ImageList1.Images.SetKeyName(24, "partdoc")
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.DateEdit1)
        Me.TabPage2.Controls.Add(Me.CmdActor)
        Me.TabPage2.Controls.Add(Me.cmdOk)
        Me.TabPage2.Controls.Add(Me.cmdStop)
        Me.TabPage2.Controls.Add(Me.CboInput)
        Me.TabPage2.Controls.Add(Me.DataGridViewAttr)
        Me.TabPage2.Controls.Add(Me.CustomPopupDocTypeControl1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(257, 396)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "精确查询"
        '
        'DateEdit1
        '
        Me.DateEdit1.EditValue = Nothing
        Me.DateEdit1.Location = New System.Drawing.Point(8, 106)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEdit1.Size = New System.Drawing.Size(109, 21)
        Me.DateEdit1.TabIndex = 15
        Me.DateEdit1.Visible = False
        '
        'CmdActor
        '
        Me.CmdActor.Location = New System.Drawing.Point(8, 173)
        Me.CmdActor.Name = "CmdActor"
        Me.CmdActor.Size = New System.Drawing.Size(38, 25)
        Me.CmdActor.TabIndex = 14
        Me.CmdActor.Text = "..."
        Me.CmdActor.UseVisualStyleBackColor = True
        Me.CmdActor.Visible = False
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(172, 310)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(39, 22)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "查询"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdStop
        '
        Me.cmdStop.Enabled = False
        Me.cmdStop.Location = New System.Drawing.Point(217, 310)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(39, 22)
        Me.cmdStop.TabIndex = 11
        Me.cmdStop.Text = "停止"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'CboInput
        '
        Me.CboInput.FormattingEnabled = True
        Me.CboInput.Location = New System.Drawing.Point(8, 133)
        Me.CboInput.Name = "CboInput"
        Me.CboInput.Size = New System.Drawing.Size(109, 20)
        Me.CboInput.TabIndex = 10
        Me.CboInput.Visible = False
        '
        'DataGridViewAttr
        '
        Me.DataGridViewAttr.AllowUserToAddRows = False
        Me.DataGridViewAttr.AllowUserToDeleteRows = False
        Me.DataGridViewAttr.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DataGridViewAttr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAttr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridViewAttr.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewAttr.Location = New System.Drawing.Point(5, 35)
        Me.DataGridViewAttr.Name = "DataGridViewAttr"
        Me.DataGridViewAttr.RowHeadersVisible = False
        Me.DataGridViewAttr.RowHeadersWidth = 40
        Me.DataGridViewAttr.RowTemplate.Height = 23
        Me.DataGridViewAttr.Size = New System.Drawing.Size(252, 269)
        Me.DataGridViewAttr.TabIndex = 9
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'CustomPopupDocTypeControl1
        '
        Me.CustomPopupDocTypeControl1.FolderId = 0
        Me.CustomPopupDocTypeControl1.Location = New System.Drawing.Point(5, 6)
        Me.CustomPopupDocTypeControl1.Name = "CustomPopupDocTypeControl1"
        Me.CustomPopupDocTypeControl1.Size = New System.Drawing.Size(252, 21)
        Me.CustomPopupDocTypeControl1.TabIndex = 8
        '
        'TabControlListView
        '
        Me.TabControlListView.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControlListView.Controls.Add(Me.TabPageContentListView)
        Me.TabControlListView.Controls.Add(Me.TabPageSearchObject)
        Me.TabControlListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlListView.Location = New System.Drawing.Point(0, 0)
        Me.TabControlListView.Name = "TabControlListView"
        Me.TabControlListView.SelectedIndex = 0
        Me.TabControlListView.Size = New System.Drawing.Size(413, 464)
        Me.TabControlListView.TabIndex = 1
        '
        'TabPageContentListView
        '
        Me.TabPageContentListView.Controls.Add(Me.tvlFolder)
        Me.TabPageContentListView.Location = New System.Drawing.Point(4, 4)
        Me.TabPageContentListView.Name = "TabPageContentListView"
        Me.TabPageContentListView.Size = New System.Drawing.Size(405, 439)
        Me.TabPageContentListView.TabIndex = 0
        Me.TabPageContentListView.Text = "内容列表"
        Me.TabPageContentListView.UseVisualStyleBackColor = True
        '
        'tvlFolder
        '
        Me.tvlFolder.BestFitVisibleOnly = True
        Me.tvlFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvlFolder.Font = New System.Drawing.Font("宋体", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tvlFolder.KeyFieldName = keyId
        Me.tvlFolder.Location = New System.Drawing.Point(0, 0)
        Me.tvlFolder.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.tvlFolder.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tvlFolder.Name = "tvlFolder"
        Me.tvlFolder.OptionsBehavior.AutoChangeParent = False
        Me.tvlFolder.OptionsBehavior.AutoSelectAllInEditor = False
        Me.tvlFolder.OptionsBehavior.DragNodes = True
        Me.tvlFolder.OptionsBehavior.Editable = False
        Me.tvlFolder.OptionsBehavior.ExpandNodeOnDrag = False
        Me.tvlFolder.OptionsBehavior.ImmediateEditor = False
        Me.tvlFolder.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvlFolder.OptionsSelection.MultiSelect = True
        Me.tvlFolder.OptionsSelection.UseIndicatorForSelection = True
        Me.tvlFolder.OptionsView.AutoWidth = False
        Me.tvlFolder.SelectImageList = Me.ImageList1
        Me.tvlFolder.Size = New System.Drawing.Size(405, 439)
        Me.tvlFolder.TabIndex = 55
        '
        'TabPageSearchObject
        '
        Me.TabPageSearchObject.Controls.Add(Me.tvlSearchResult)
        Me.TabPageSearchObject.Location = New System.Drawing.Point(4, 4)
        Me.TabPageSearchObject.Name = "TabPageSearchObject"
        Me.TabPageSearchObject.Size = New System.Drawing.Size(405, 439)
        Me.TabPageSearchObject.TabIndex = 1
        Me.TabPageSearchObject.Text = "搜索结果"
        Me.TabPageSearchObject.UseVisualStyleBackColor = True
        '
        'tvlSearchResult
        '
        Me.tvlSearchResult.BestFitVisibleOnly = True
        Me.tvlSearchResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvlSearchResult.Font = New System.Drawing.Font("宋体", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tvlSearchResult.KeyFieldName = keyId
        Me.tvlSearchResult.Location = New System.Drawing.Point(0, 0)
        Me.tvlSearchResult.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.tvlSearchResult.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tvlSearchResult.Name = "tvlSearchResult"
        Me.tvlSearchResult.OptionsBehavior.AutoChangeParent = False
        Me.tvlSearchResult.OptionsBehavior.AutoSelectAllInEditor = False
        Me.tvlSearchResult.OptionsBehavior.Editable = False
        Me.tvlSearchResult.OptionsBehavior.ExpandNodeOnDrag = False
        Me.tvlSearchResult.OptionsBehavior.ImmediateEditor = False
        Me.tvlSearchResult.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvlSearchResult.OptionsSelection.MultiSelect = True
        Me.tvlSearchResult.OptionsSelection.UseIndicatorForSelection = True
        Me.tvlSearchResult.OptionsView.AutoWidth = False
        Me.tvlSearchResult.OptionsView.ShowFocusedFrame = False
        Me.tvlSearchResult.SelectImageList = Me.ImageList1
        Me.tvlSearchResult.Size = New System.Drawing.Size(405, 439)
        Me.tvlSearchResult.TabIndex = 54
        '
        'ContextMenuStripSearchListView
        '
        Me.ContextMenuStripSearchListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOpenFolder, Me.ToolStripMenuItem1, Me.ToolStripMenuItemSearchExport})
        Me.ContextMenuStripSearchListView.Name = "ContextMenuStripSearchListView"
        Me.ContextMenuStripSearchListView.Size = New System.Drawing.Size(167, 54)
        '
        'ToolStripMenuItemOpenFolder
        '
        Me.ToolStripMenuItemOpenFolder.Name = "ToolStripMenuItemOpenFolder"
        Me.ToolStripMenuItemOpenFolder.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemOpenFolder.Text = "打开所在数据目录"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(163, 6)
        '
        'ToolStripMenuItemSearchExport
        '
        Me.ToolStripMenuItemSearchExport.Name = "ToolStripMenuItemSearchExport"
        Me.ToolStripMenuItemSearchExport.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemSearchExport.Text = "搜索结果导出"
        '
        'ContextMenuStripFolder
        '
        Me.ContextMenuStripFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemSaveFolder, Me.ToolStripMenuItemStructure, Me.ToolStripMenuItemSep5, Me.ToolStripMenuItemNewFolder, Me.ToolStripMenuItemNewProduct, Me.ToolStripMenuItemRenameFolder, Me.ToolStripMenuItemDeleteFolder, Me.ToolStripMenuItemRefresh, Me.ToolStripMenuItemSep4, Me.ToolStripMenuItemCopyFolder, Me.ToolStripMenuItemPasteFolder, Me.ToolStripMenuItemSep7, Me.ToolStripMenuItemImport, Me.ToolStripMenuItemDownload, Me.ToolStripMenuItem2, Me.ToolStripMenuItemSet})
        Me.ContextMenuStripFolder.Name = "ContextMenuStripFolder"
        Me.ContextMenuStripFolder.Size = New System.Drawing.Size(143, 292)
        '
        'ToolStripMenuItemSaveFolder
        '
        Me.ToolStripMenuItemSaveFolder.Name = "ToolStripMenuItemSaveFolder"
        Me.ToolStripMenuItemSaveFolder.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemSaveFolder.Text = "保存当前结构"
        '
        'ToolStripMenuItemStructure
        '
        Me.ToolStripMenuItemStructure.Name = "ToolStripMenuItemStructure"
        Me.ToolStripMenuItemStructure.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemStructure.Text = "相关零件结构"
        '
        'ToolStripMenuItemSep5
        '
        Me.ToolStripMenuItemSep5.Name = "ToolStripMenuItemSep5"
        Me.ToolStripMenuItemSep5.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripMenuItemNewFolder
        '
        Me.ToolStripMenuItemNewFolder.Name = "ToolStripMenuItemNewFolder"
        Me.ToolStripMenuItemNewFolder.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemNewFolder.Text = "新建数据目录"
        '
        'ToolStripMenuItemNewProduct
        '
        Me.ToolStripMenuItemNewProduct.Name = "ToolStripMenuItemNewProduct"
        Me.ToolStripMenuItemNewProduct.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemNewProduct.Text = "新建产品"
        '
        'ToolStripMenuItemRenameFolder
        '
        Me.ToolStripMenuItemRenameFolder.Name = "ToolStripMenuItemRenameFolder"
        Me.ToolStripMenuItemRenameFolder.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemRenameFolder.Text = "修改"
        '
        'ToolStripMenuItemDeleteFolder
        '
        Me.ToolStripMenuItemDeleteFolder.Name = "ToolStripMenuItemDeleteFolder"
        Me.ToolStripMenuItemDeleteFolder.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemDeleteFolder.Text = "删除"
        '
        'ToolStripMenuItemRefresh
        '
        Me.ToolStripMenuItemRefresh.Name = "ToolStripMenuItemRefresh"
        Me.ToolStripMenuItemRefresh.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemRefresh.Text = "刷新"
        '
        'ToolStripMenuItemSep4
        '
        Me.ToolStripMenuItemSep4.Name = "ToolStripMenuItemSep4"
        Me.ToolStripMenuItemSep4.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripMenuItemCopyFolder
        '
        Me.ToolStripMenuItemCopyFolder.Name = "ToolStripMenuItemCopyFolder"
        Me.ToolStripMenuItemCopyFolder.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemCopyFolder.Text = "复制"
        '
        'ToolStripMenuItemPasteFolder
        '
        Me.ToolStripMenuItemPasteFolder.Name = "ToolStripMenuItemPasteFolder"
        Me.ToolStripMenuItemPasteFolder.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemPasteFolder.Text = "粘贴"
        '
        'ToolStripMenuItemSep7
        '
        Me.ToolStripMenuItemSep7.Name = "ToolStripMenuItemSep7"
        Me.ToolStripMenuItemSep7.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripMenuItemImport
        '
        Me.ToolStripMenuItemImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemImportFile, Me.ToolStripMenuItemImportCatch, Me.ToolStripMenuItemImportExcel})
        Me.ToolStripMenuItemImport.Name = "ToolStripMenuItemImport"
        Me.ToolStripMenuItemImport.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemImport.Text = "导入 "
        '
        'ToolStripMenuItemImportFile
        '
        Me.ToolStripMenuItemImportFile.Name = "ToolStripMenuItemImportFile"
        Me.ToolStripMenuItemImportFile.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemImportFile.Text = "本地文件导入"
        '
        'ToolStripMenuItemImportCatch
        '
        Me.ToolStripMenuItemImportCatch.Name = "ToolStripMenuItemImportCatch"
        Me.ToolStripMenuItemImportCatch.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemImportCatch.Text = "提取导入"
        '
        'ToolStripMenuItemImportExcel
        '
        Me.ToolStripMenuItemImportExcel.Name = "ToolStripMenuItemImportExcel"
        Me.ToolStripMenuItemImportExcel.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemImportExcel.Text = "Excel导入"
        '
        'ToolStripMenuItemDownload
        '
        Me.ToolStripMenuItemDownload.Name = "ToolStripMenuItemDownload"
        Me.ToolStripMenuItemDownload.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemDownload.Text = "下载图档"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripMenuItemSet
        '
        Me.ToolStripMenuItemSet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemSetRight, Me.ToolStripMenuItemSetType})
        Me.ToolStripMenuItemSet.Name = "ToolStripMenuItemSet"
        Me.ToolStripMenuItemSet.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemSet.Text = "设置"
        '
        'ToolStripMenuItemSetRight
        '
        Me.ToolStripMenuItemSetRight.Name = "ToolStripMenuItemSetRight"
        Me.ToolStripMenuItemSetRight.Size = New System.Drawing.Size(130, 22)
        Me.ToolStripMenuItemSetRight.Text = "权限"
        '
        'ToolStripMenuItemSetType
        '
        Me.ToolStripMenuItemSetType.Name = "ToolStripMenuItemSetType"
        Me.ToolStripMenuItemSetType.Size = New System.Drawing.Size(130, 22)
        Me.ToolStripMenuItemSetType.Text = "对象类绑定"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 464)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(682, 22)
        Me.StatusStrip1.TabIndex = 3
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ContextMenuStripRelate
        '
        Me.ContextMenuStripRelate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemRelate})
        Me.ContextMenuStripRelate.Name = "ContextMenuStripRelate"
        Me.ContextMenuStripRelate.Size = New System.Drawing.Size(95, 26)
        '
        'ToolStripMenuItemRelate
        '
        Me.ToolStripMenuItemRelate.Name = "ToolStripMenuItemRelate"
        Me.ToolStripMenuItemRelate.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemRelate.Text = "选择"
        '
        'ToolStripMenuItemObjStructure
        '
        Me.ToolStripMenuItemObjStructure.Name = "ToolStripMenuItemObjStructure"
        Me.ToolStripMenuItemObjStructure.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjStructure.Text = "产品结构"
        '
        'ToolStripMenuItemObjCompareView
        '
        Me.ToolStripMenuItemObjCompareView.Name = "ToolStripMenuItemObjCompareView"
        Me.ToolStripMenuItemObjCompareView.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjCompareView.Text = "比较浏览"
        Me.ToolStripMenuItemObjCompareView.Visible = False
        '
        'ToolStripMenuItemObjViewWithPlug
        '
        Me.ToolStripMenuItemObjViewWithPlug.Name = "ToolStripMenuItemObjViewWithPlug"
        Me.ToolStripMenuItemObjViewWithPlug.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjViewWithPlug.Text = "第三方浏览器浏览"
        '
        'ToolStripMenuItemObjOpen
        '
        Me.ToolStripMenuItemObjOpen.Name = "ToolStripMenuItemObjOpen"
        Me.ToolStripMenuItemObjOpen.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjOpen.Text = "打开"
        '
        'ToolStripMenuItemObjDownload
        '
        Me.ToolStripMenuItemObjDownload.Name = "ToolStripMenuItemObjDownload"
        Me.ToolStripMenuItemObjDownload.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjDownload.Text = "下载图档"
        '
        'ToolStripMenuItemSep8
        '
        Me.ToolStripMenuItemSep8.Name = "ToolStripMenuItemSep8"
        Me.ToolStripMenuItemSep8.Size = New System.Drawing.Size(163, 6)
        '
        'ToolStripMenuItemObjUsed
        '
        Me.ToolStripMenuItemObjUsed.Name = "ToolStripMenuItemObjUsed"
        Me.ToolStripMenuItemObjUsed.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjUsed.Text = "使用情况"
        '
        'ToolStripMenuItemObjVersion
        '
        Me.ToolStripMenuItemObjVersion.Name = "ToolStripMenuItemObjVersion"
        Me.ToolStripMenuItemObjVersion.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjVersion.Text = "版本展示"
        '
        'ToolStripMenuItemObjCompare
        '
        Me.ToolStripMenuItemObjCompare.Name = "ToolStripMenuItemObjCompare"
        Me.ToolStripMenuItemObjCompare.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjCompare.Text = "版本比较"
        '
        'ToolStripMenuItemObjSysDoc
        '
        Me.ToolStripMenuItemObjSysDoc.Name = "ToolStripMenuItemObjSysDoc"
        Me.ToolStripMenuItemObjSysDoc.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjSysDoc.Text = "相关图档"
        '
        'ToolStripMenuItemObjWkf
        '
        Me.ToolStripMenuItemObjWkf.Name = "ToolStripMenuItemObjWkf"
        Me.ToolStripMenuItemObjWkf.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjWkf.Text = "相关流程实例"
        '
        'ToolStripMenuItemObjPutin
        '
        Me.ToolStripMenuItemObjPutin.Name = "ToolStripMenuItemObjPutin"
        Me.ToolStripMenuItemObjPutin.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjPutin.Text = "提交交付对象"
        '
        'ToolStripMenuItemSep6
        '
        Me.ToolStripMenuItemSep6.Name = "ToolStripMenuItemSep6"
        Me.ToolStripMenuItemSep6.Size = New System.Drawing.Size(163, 6)
        '
        'ToolStripMenuItemNewpart
        '
        Me.ToolStripMenuItemNewpart.Name = "ToolStripMenuItemNewpart"
        Me.ToolStripMenuItemNewpart.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemNewpart.Text = "新建零件"
        '
        'ToolStripMenuItemNewdoc
        '
        Me.ToolStripMenuItemNewdoc.Name = "ToolStripMenuItemNewdoc"
        Me.ToolStripMenuItemNewdoc.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemNewdoc.Text = "新建图档"
        '
        'ToolStripMenuItemSep1
        '
        Me.ToolStripMenuItemSep1.Name = "ToolStripMenuItemSep1"
        Me.ToolStripMenuItemSep1.Size = New System.Drawing.Size(163, 6)
        Me.ToolStripMenuItemSep1.Visible = False
        '
        'ToolStripMenuItemObjCheckin
        '
        Me.ToolStripMenuItemObjCheckin.Name = "ToolStripMenuItemObjCheckin"
        Me.ToolStripMenuItemObjCheckin.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjCheckin.Text = "检入"
        '
        'ToolStripMenuItemObjCheckout
        '
        Me.ToolStripMenuItemObjCheckout.Name = "ToolStripMenuItemObjCheckout"
        Me.ToolStripMenuItemObjCheckout.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjCheckout.Text = "检出"
        '
        'ToolStripMenuItemObjUndo
        '
        Me.ToolStripMenuItemObjUndo.Name = "ToolStripMenuItemObjUndo"
        Me.ToolStripMenuItemObjUndo.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjUndo.Text = "撤消"
        '
        'ToolStripMenuItemObjDel
        '
        Me.ToolStripMenuItemObjDel.Name = "ToolStripMenuItemObjDel"
        Me.ToolStripMenuItemObjDel.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjDel.Text = "删除"
        '
        'ToolStripMenuItemSep3
        '
        Me.ToolStripMenuItemSep3.Name = "ToolStripMenuItemSep3"
        Me.ToolStripMenuItemSep3.Size = New System.Drawing.Size(163, 6)
        '
        'ToolStripMenuItemCopyPart
        '
        Me.ToolStripMenuItemCopyPart.Name = "ToolStripMenuItemCopyPart"
        Me.ToolStripMenuItemCopyPart.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemCopyPart.Text = "类似创建"
        '
        'ToolStripMenuItemCopy
        '
        Me.ToolStripMenuItemCopy.Name = "ToolStripMenuItemCopy"
        Me.ToolStripMenuItemCopy.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemCopy.Text = "复制"
        '
        'ToolStripMenuItemSep9
        '
        Me.ToolStripMenuItemSep9.Name = "ToolStripMenuItemSep9"
        Me.ToolStripMenuItemSep9.Size = New System.Drawing.Size(163, 6)
        '
        'ToolStripMenuItemFolderExport
        '
        Me.ToolStripMenuItemFolderExport.Name = "ToolStripMenuItemFolderExport"
        Me.ToolStripMenuItemFolderExport.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemFolderExport.Text = "内容列表导出"
        '
        'ContextMenuStripObj
        '
        Me.ContextMenuStripObj.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemObjStructure, Me.ToolStripMenuItemObjOpen, Me.ToolStripMenuItemObjView, Me.ToolStripMenuItemObjCompareView, Me.ToolStripMenuItemObjViewWithPlug, Me.ToolStripMenuItemObjDownload, Me.ToolStripMenuItemObjPrint, Me.ToolStripMenuItemSep8, Me.ToolStripMenuItemObjUsed, Me.ToolStripMenuItemObjVersion, Me.ToolStripMenuItemObjCompare, Me.ToolStripMenuItemObjSysDoc, Me.ToolStripMenuItemObjWkf, Me.ToolStripMenuItemObjPutin, Me.ToolStripMenuItemSep6, Me.ToolStripMenuItemObjRelate, Me.ToolStripMenuItemNewpart, Me.ToolStripMenuItemNewdoc, Me.ToolStripMenuItemObjImport, Me.ToolStripMenuItemSep1, Me.ToolStripMenuItemObjCheckin, Me.ToolStripMenuItemObjCheckout, Me.ToolStripMenuItemObjUndo, Me.ToolStripMenuItemObjDel, Me.ToolStripMenuItemSep3, Me.ToolStripMenuItemCopyPart, Me.ToolStripMenuItemPublicDoc, Me.ToolStripMenuItemCopy, Me.ToolStripMenuItemSep9, Me.ToolStripMenuItemOpenFolder2, Me.ToolStripMenuItemFolderExport})
        Me.ContextMenuStripObj.Name = "ContextMenuStripObj"
        Me.ContextMenuStripObj.Size = New System.Drawing.Size(167, 628)
        '
        'ToolStripMenuItemObjView
        '
        Me.ToolStripMenuItemObjView.Name = "ToolStripMenuItemObjView"
        Me.ToolStripMenuItemObjView.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjView.Text = "浏览"
        '
        'ToolStripMenuItemObjPrint
        '
        Me.ToolStripMenuItemObjPrint.Name = "ToolStripMenuItemObjPrint"
        Me.ToolStripMenuItemObjPrint.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjPrint.Text = "打印图档"
        '
        'ToolStripMenuItemObjRelate
        '
        Me.ToolStripMenuItemObjRelate.Name = "ToolStripMenuItemObjRelate"
        Me.ToolStripMenuItemObjRelate.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjRelate.Text = "关联对象"
        '
        'ToolStripMenuItemObjImport
        '
        Me.ToolStripMenuItemObjImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemObjImportFile, Me.ToolStripMenuItemObjImportCatch, Me.ToolStripMenuItemObjImportExcel})
        Me.ToolStripMenuItemObjImport.Name = "ToolStripMenuItemObjImport"
        Me.ToolStripMenuItemObjImport.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemObjImport.Text = "导入"
        '
        'ToolStripMenuItemObjImportFile
        '
        Me.ToolStripMenuItemObjImportFile.Name = "ToolStripMenuItemObjImportFile"
        Me.ToolStripMenuItemObjImportFile.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemObjImportFile.Text = "本地文件导入"
        '
        'ToolStripMenuItemObjImportCatch
        '
        Me.ToolStripMenuItemObjImportCatch.Name = "ToolStripMenuItemObjImportCatch"
        Me.ToolStripMenuItemObjImportCatch.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemObjImportCatch.Text = "提取导入"
        '
        'ToolStripMenuItemObjImportExcel
        '
        Me.ToolStripMenuItemObjImportExcel.Name = "ToolStripMenuItemObjImportExcel"
        Me.ToolStripMenuItemObjImportExcel.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemObjImportExcel.Text = "Excel导入"
        '
        'ToolStripMenuItemPublicDoc
        '
        Me.ToolStripMenuItemPublicDoc.Name = "ToolStripMenuItemPublicDoc"
        Me.ToolStripMenuItemPublicDoc.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemPublicDoc.Text = "创建共图件"
        '
        'ToolStripMenuItemOpenFolder2
        '
        Me.ToolStripMenuItemOpenFolder2.Name = "ToolStripMenuItemOpenFolder2"
        Me.ToolStripMenuItemOpenFolder2.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemOpenFolder2.Text = "打开所在数据目录"
        '
        'BackgroundWorkerSearch
        '
        Me.BackgroundWorkerSearch.WorkerSupportsCancellation = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'FrmFolderManage
        '
        Me.AcceptButton = Me.cmdSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "FrmFolderManage"
        Me.Text = "文件夹"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DateEdit1.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomPopupDocTypeControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlListView.ResumeLayout(False)
        Me.TabPageContentListView.ResumeLayout(False)
        CType(Me.tvlFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSearchObject.ResumeLayout(False)
        CType(Me.tvlSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripSearchListView.ResumeLayout(False)
        Me.ContextMenuStripFolder.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStripRelate.ResumeLayout(False)
        Me.ContextMenuStripObj.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProductStructureCompare
#Region "Windows 窗体设计器生成的代码 "
    '窗体重写 Dispose，以清理组件列表。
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents ToolStripButtonCompare As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonCompareEnd As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripButtonOutput As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonOutputToExcel As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProductStructureCompare))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonCompare = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonCompareEnd = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonOutput = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonOutputToExcel = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.DTPicker1 = New DevExpress.XtraEditors.DateEdit()
        Me.ChkCfg1 = New System.Windows.Forms.CheckBox()
        Me.ChkDate1 = New System.Windows.Forms.CheckBox()
        Me.CmbViewtype1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tv1 = New System.Windows.Forms.TreeView()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.DTPicker2 = New DevExpress.XtraEditors.DateEdit()
        Me.cboCompareOrder = New System.Windows.Forms.ComboBox()
        Me.ChkDate2 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkCfg2 = New System.Windows.Forms.CheckBox()
        Me.CmbViewtype2 = New System.Windows.Forms.ComboBox()
        Me.Tv2 = New System.Windows.Forms.TreeView()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.LvChange = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.Toolbar1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DTPicker1.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.DTPicker2.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "parts")
        Me.ImageList1.Images.SetKeyName(1, "grp")
        Me.ImageList1.Images.SetKeyName(2, "doc")
        Me.ImageList1.Images.SetKeyName(3, "product")
        Me.ImageList1.Images.SetKeyName(4, "folder")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "relatedoc")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "partCheck")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "partcfg")
        Me.ImageList1.Images.SetKeyName(17, "partoutcfg")
        Me.ImageList1.Images.SetKeyName(18, "drwincfg")
        Me.ImageList1.Images.SetKeyName(19, "drwoutcfg")
        Me.ImageList1.Images.SetKeyName(20, "funcfg")
        Me.ImageList1.Images.SetKeyName(21, "grpcfg")
        Me.ImageList1.Images.SetKeyName(22, "fun")
        '
        'Toolbar1
        '
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonCompare, Me.ToolStripButtonCompareEnd, Me._Toolbar1_Button3, Me.ToolStripButtonOutput, Me.ToolStripButtonOutputToExcel, Me._Toolbar1_Button6, Me.ToolStripButtonExit})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(899, 25)
        Me.Toolbar1.TabIndex = 2
        '
        'ToolStripButtonCompare
        '
        Me.ToolStripButtonCompare.AutoSize = False
        Me.ToolStripButtonCompare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCompare.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonCompare.Name = "ToolStripButtonCompare"
        Me.ToolStripButtonCompare.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonCompare.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonCompareEnd
        '
        Me.ToolStripButtonCompareEnd.AutoSize = False
        Me.ToolStripButtonCompareEnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCompareEnd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonCompareEnd.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonCompareEnd.Name = "ToolStripButtonCompareEnd"
        Me.ToolStripButtonCompareEnd.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonCompareEnd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button3
        '
        Me._Toolbar1_Button3.AutoSize = False
        Me._Toolbar1_Button3.Name = "_Toolbar1_Button3"
        Me._Toolbar1_Button3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonOutput
        '
        Me.ToolStripButtonOutput.AutoSize = False
        Me.ToolStripButtonOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonOutput.Name = "ToolStripButtonOutput"
        Me.ToolStripButtonOutput.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButtonOutputToExcel
        '
        Me.ToolStripButtonOutputToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOutputToExcel.Name = "ToolStripButtonOutputToExcel"
        Me.ToolStripButtonOutputToExcel.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonOutputToExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button6
        '
        Me._Toolbar1_Button6.AutoSize = False
        Me._Toolbar1_Button6.Name = "_Toolbar1_Button6"
        Me._Toolbar1_Button6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.AutoSize = False
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "and_all1.ico")
        Me.ImageList2.Images.SetKeyName(1, "and_con1.ico")
        Me.ImageList2.Images.SetKeyName(2, "baobiao.ico")
        Me.ImageList2.Images.SetKeyName(3, "Excel.ico")
        Me.ImageList2.Images.SetKeyName(4, "tuichu.ico")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 611)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(899, 22)
        Me.StatusStrip1.TabIndex = 23
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Frame1)
        Me.SplitContainer1.Size = New System.Drawing.Size(899, 586)
        Me.SplitContainer1.SplitterDistance = 394
        Me.SplitContainer1.TabIndex = 24
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Size = New System.Drawing.Size(899, 394)
        Me.SplitContainer2.SplitterDistance = 442
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.DTPicker1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ChkCfg1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ChkDate1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.CmbViewtype1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.Tv1)
        Me.SplitContainer3.Size = New System.Drawing.Size(442, 394)
        Me.SplitContainer3.SplitterDistance = 46
        Me.SplitContainer3.TabIndex = 0
        '
        'DTPicker1
        '
        Me.DTPicker1.EditValue = Nothing
        Me.DTPicker1.Enabled = False
        Me.DTPicker1.Location = New System.Drawing.Point(174, 18)
        Me.DTPicker1.Name = "DTPicker1"
        CType(Me.DTPicker1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.DTPicker1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DTPicker1.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DTPicker1.Size = New System.Drawing.Size(136, 21)
        Me.DTPicker1.TabIndex = 23
        '
        'ChkCfg1
        '
        Me.ChkCfg1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkCfg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCfg1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkCfg1.Location = New System.Drawing.Point(421, 19)
        Me.ChkCfg1.Name = "ChkCfg1"
        Me.ChkCfg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCfg1.Size = New System.Drawing.Size(49, 20)
        Me.ChkCfg1.TabIndex = 25
        Me.ChkCfg1.UseVisualStyleBackColor = False
        '
        'ChkDate1
        '
        Me.ChkDate1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkDate1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkDate1.Location = New System.Drawing.Point(151, 21)
        Me.ChkDate1.Name = "ChkDate1"
        Me.ChkDate1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDate1.Size = New System.Drawing.Size(17, 17)
        Me.ChkDate1.TabIndex = 26
        Me.ChkDate1.Text = "Check1"
        Me.ChkDate1.UseVisualStyleBackColor = False
        '
        'CmbViewtype1
        '
        Me.CmbViewtype1.BackColor = System.Drawing.SystemColors.Window
        Me.CmbViewtype1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbViewtype1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbViewtype1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbViewtype1.Location = New System.Drawing.Point(316, 19)
        Me.CmbViewtype1.Name = "CmbViewtype1"
        Me.CmbViewtype1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbViewtype1.Size = New System.Drawing.Size(95, 20)
        Me.CmbViewtype1.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(2, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "："
        '
        'Tv1
        '
        Me.Tv1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tv1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tv1.FullRowSelect = True
        Me.Tv1.ImageIndex = 0
        Me.Tv1.ImageList = Me.ImageList1
        Me.Tv1.Indent = 19
        Me.Tv1.ItemHeight = 17
        Me.Tv1.Location = New System.Drawing.Point(0, 0)
        Me.Tv1.Name = "Tv1"
        Me.Tv1.SelectedImageIndex = 0
        Me.Tv1.Size = New System.Drawing.Size(442, 344)
        Me.Tv1.TabIndex = 7
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.DTPicker2)
        Me.SplitContainer4.Panel1.Controls.Add(Me.cboCompareOrder)
        Me.SplitContainer4.Panel1.Controls.Add(Me.ChkDate2)
        Me.SplitContainer4.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer4.Panel1.Controls.Add(Me.ChkCfg2)
        Me.SplitContainer4.Panel1.Controls.Add(Me.CmbViewtype2)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Tv2)
        Me.SplitContainer4.Size = New System.Drawing.Size(453, 394)
        Me.SplitContainer4.SplitterDistance = 46
        Me.SplitContainer4.TabIndex = 0
        '
        'DTPicker2
        '
        Me.DTPicker2.EditValue = Nothing
        Me.DTPicker2.Enabled = False
        Me.DTPicker2.Location = New System.Drawing.Point(197, 16)
        Me.DTPicker2.Name = "DTPicker2"
        CType(Me.DTPicker2.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.DTPicker2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DTPicker2.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DTPicker2.Size = New System.Drawing.Size(136, 21)
        Me.DTPicker2.TabIndex = 31
        '
        'cboCompareOrder
        '
        Me.cboCompareOrder.BackColor = System.Drawing.SystemColors.Window
        Me.cboCompareOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCompareOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompareOrder.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCompareOrder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCompareOrder.Location = New System.Drawing.Point(66, 17)
        Me.cboCompareOrder.Name = "cboCompareOrder"
        Me.cboCompareOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCompareOrder.Size = New System.Drawing.Size(105, 20)
        Me.cboCompareOrder.TabIndex = 23
        '
        'ChkDate2
        '
        Me.ChkDate2.AutoSize = True
        Me.ChkDate2.Location = New System.Drawing.Point(177, 21)
        Me.ChkDate2.Name = "ChkDate2"
        Me.ChkDate2.Size = New System.Drawing.Size(15, 14)
        Me.ChkDate2.TabIndex = 30
        Me.ChkDate2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "："
        '
        'ChkCfg2
        '
        Me.ChkCfg2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkCfg2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCfg2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkCfg2.Location = New System.Drawing.Point(415, 17)
        Me.ChkCfg2.Name = "ChkCfg2"
        Me.ChkCfg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCfg2.Size = New System.Drawing.Size(49, 20)
        Me.ChkCfg2.TabIndex = 26
        Me.ChkCfg2.UseVisualStyleBackColor = False
        '
        'CmbViewtype2
        '
        Me.CmbViewtype2.BackColor = System.Drawing.SystemColors.Window
        Me.CmbViewtype2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbViewtype2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbViewtype2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbViewtype2.Location = New System.Drawing.Point(339, 17)
        Me.CmbViewtype2.Name = "CmbViewtype2"
        Me.CmbViewtype2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbViewtype2.Size = New System.Drawing.Size(94, 20)
        Me.CmbViewtype2.TabIndex = 24
        '
        'Tv2
        '
        Me.Tv2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tv2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tv2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tv2.FullRowSelect = True
        Me.Tv2.ImageIndex = 0
        Me.Tv2.ImageList = Me.ImageList1
        Me.Tv2.Indent = 19
        Me.Tv2.ItemHeight = 17
        Me.Tv2.Location = New System.Drawing.Point(0, 0)
        Me.Tv2.Name = "Tv2"
        Me.Tv2.SelectedImageIndex = 0
        Me.Tv2.Size = New System.Drawing.Size(453, 344)
        Me.Tv2.TabIndex = 6
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.LvChange)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(899, 188)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        '
        'LvChange
        '
        Me.LvChange.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.LvChange.AllowColumnReorder = True
        Me.LvChange.BackColor = System.Drawing.SystemColors.Window
        Me.LvChange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvChange.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LvChange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LvChange.FullRowSelect = True
        Me.LvChange.GridLines = True
        Me.LvChange.Location = New System.Drawing.Point(3, 17)
        Me.LvChange.Name = "LvChange"
        Me.LvChange.Size = New System.Drawing.Size(893, 168)
        Me.LvChange.SmallImageList = Me.ImageList1
        Me.LvChange.Sorted = True
        Me.LvChange.TabIndex = 4
        Me.LvChange.UseCompatibleStateImageBehavior = False
        Me.LvChange.View = System.Windows.Forms.View.Details
        Me.LvChange.VirtualFillListSize = 0
        '
        'FrmProductStructureCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(899, 633)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Toolbar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.Location = New System.Drawing.Point(11, 30)
        Me.Name = "FrmProductStructureCompare"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DTPicker1.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.DTPicker2.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Public WithEvents ChkDate1 As System.Windows.Forms.CheckBox
    Public WithEvents ChkCfg1 As System.Windows.Forms.CheckBox
    Public WithEvents CmbViewtype1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Tv1 As System.Windows.Forms.TreeView
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Public WithEvents Tv2 As System.Windows.Forms.TreeView
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents LvChange As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ChkCfg2 As System.Windows.Forms.CheckBox
    Public WithEvents cboCompareOrder As System.Windows.Forms.ComboBox
    Public WithEvents CmbViewtype2 As System.Windows.Forms.ComboBox
    Friend WithEvents ChkDate2 As System.Windows.Forms.CheckBox
    Friend WithEvents DTPicker1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents DTPicker2 As DevExpress.XtraEditors.DateEdit
#End Region
End Class

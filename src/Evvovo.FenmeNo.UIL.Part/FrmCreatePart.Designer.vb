Partial Class FrmCreatePart
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCreatePart))
        Me.cmdImport2 = New System.Windows.Forms.Button
        Me.cmdInsert = New System.Windows.Forms.Button
        Me.cmdDeleteItem = New System.Windows.Forms.Button
        Me.cmdAddItem = New System.Windows.Forms.Button
        Me.pgbImport = New System.Windows.Forms.ProgressBar
        Me.cdlFindFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.cdlFindFileSave = New System.Windows.Forms.SaveFileDialog
        Me.cdlFindFileFont = New System.Windows.Forms.FontDialog
        Me.cdlFindFileColor = New System.Windows.Forms.ColorDialog
        Me.cdlFindFilePrint = New System.Windows.Forms.PrintDialog
        Me.fgdDocContents = New AxMSFlexGridLib.AxMSFlexGrid
        Me.cmdSubPartIDCode = New System.Windows.Forms.Button
        Me.cbIn = New System.Windows.Forms.ComboBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ChkPartInfo = New System.Windows.Forms.CheckBox
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdImport = New System.Windows.Forms.Button
        Me.cmdFindFile = New System.Windows.Forms.Button
        Me.fraExtAttr = New System.Windows.Forms.GroupBox
        Me.tbInput = New System.Windows.Forms.TextBox
        Me.CustomResourceControl1 = New Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
        Me.cmdAttrCode = New System.Windows.Forms.Button
        Me.cbInput = New System.Windows.Forms.ComboBox
        Me.fgdDocuExtraType = New AxMSFlexGridLib.AxMSFlexGrid
        Me.fraBaseAttr = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.txtPartId = New System.Windows.Forms.TextBox
        Me.cmdCode = New System.Windows.Forms.Button
        Me.tbDocuName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdDoc = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdProcess = New System.Windows.Forms.Button
        Me.stbDocInfo = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.fraFolder = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.FolderTree1 = New Evvovo.FenmeNo.UIL.Common.FolderTree
        Me.IsCopyCheckBox = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.tbIn = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.fgdDocContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraExtAttr.SuspendLayout()
        CType(Me.fgdDocuExtraType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraBaseAttr.SuspendLayout()
        Me.stbDocInfo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.fraFolder.SuspendLayout()
        CType(Me.FolderTree1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdImport2
        '
        Me.cmdImport2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImport2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport2.Location = New System.Drawing.Point(432, 332)
        Me.cmdImport2.Name = "cmdImport2"
        Me.cmdImport2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport2.Size = New System.Drawing.Size(73, 25)
        Me.cmdImport2.TabIndex = 3
        Me.cmdImport2.Text = "确定"
        Me.cmdImport2.UseVisualStyleBackColor = False
        '
        'cmdInsert
        '
        Me.cmdInsert.BackColor = System.Drawing.SystemColors.Control
        Me.cmdInsert.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInsert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInsert.Location = New System.Drawing.Point(88, 332)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInsert.Size = New System.Drawing.Size(73, 25)
        Me.cmdInsert.TabIndex = 5
        Me.cmdInsert.Text = "插入表项"
        Me.cmdInsert.UseVisualStyleBackColor = False
        '
        'cmdDeleteItem
        '
        Me.cmdDeleteItem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteItem.Location = New System.Drawing.Point(168, 332)
        Me.cmdDeleteItem.Name = "cmdDeleteItem"
        Me.cmdDeleteItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteItem.Size = New System.Drawing.Size(73, 25)
        Me.cmdDeleteItem.TabIndex = 6
        Me.cmdDeleteItem.Text = "删除表项"
        Me.cmdDeleteItem.UseVisualStyleBackColor = False
        '
        'cmdAddItem
        '
        Me.cmdAddItem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddItem.Location = New System.Drawing.Point(7, 332)
        Me.cmdAddItem.Name = "cmdAddItem"
        Me.cmdAddItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddItem.Size = New System.Drawing.Size(73, 25)
        Me.cmdAddItem.TabIndex = 7
        Me.cmdAddItem.Text = "增加表项"
        Me.cmdAddItem.UseVisualStyleBackColor = False
        '
        'pgbImport
        '
        Me.pgbImport.Location = New System.Drawing.Point(9, 429)
        Me.pgbImport.Name = "pgbImport"
        Me.pgbImport.Size = New System.Drawing.Size(605, 12)
        Me.pgbImport.TabIndex = 0
        Me.pgbImport.Visible = False
        '
        'fgdDocContents
        '
        Me.fgdDocContents.Location = New System.Drawing.Point(7, 25)
        Me.fgdDocContents.Name = "fgdDocContents"
        Me.fgdDocContents.OcxState = CType(resources.GetObject("fgdDocContents.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgdDocContents.Size = New System.Drawing.Size(582, 258)
        Me.fgdDocContents.TabIndex = 10
        '
        'cmdSubPartIDCode
        '
        Me.cmdSubPartIDCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSubPartIDCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSubPartIDCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubPartIDCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSubPartIDCode.Location = New System.Drawing.Point(135, 80)
        Me.cmdSubPartIDCode.Name = "cmdSubPartIDCode"
        Me.cmdSubPartIDCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSubPartIDCode.Size = New System.Drawing.Size(26, 21)
        Me.cmdSubPartIDCode.TabIndex = 2
        Me.cmdSubPartIDCode.Text = "..."
        Me.cmdSubPartIDCode.UseVisualStyleBackColor = False
        Me.cmdSubPartIDCode.Visible = False
        '
        'cbIn
        '
        Me.cbIn.BackColor = System.Drawing.SystemColors.Window
        Me.cbIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbIn.Location = New System.Drawing.Point(25, 111)
        Me.cbIn.Name = "cbIn"
        Me.cbIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbIn.Size = New System.Drawing.Size(73, 20)
        Me.cbIn.TabIndex = 4
        Me.cbIn.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(512, 332)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "取消"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'ChkPartInfo
        '
        Me.ChkPartInfo.AutoSize = True
        Me.ChkPartInfo.BackColor = System.Drawing.SystemColors.Control
        Me.ChkPartInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPartInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkPartInfo.Location = New System.Drawing.Point(381, 6)
        Me.ChkPartInfo.Name = "ChkPartInfo"
        Me.ChkPartInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPartInfo.Size = New System.Drawing.Size(204, 16)
        Me.ChkPartInfo.TabIndex = 38
        Me.ChkPartInfo.Text = "关闭零件信息提示(默认创建子件)"
        Me.ChkPartInfo.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(544, 343)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(73, 25)
        Me.cmdExit.TabIndex = 31
        Me.cmdExit.Text = "取消(&C)"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Location = New System.Drawing.Point(455, 343)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(73, 25)
        Me.cmdImport.TabIndex = 29
        Me.cmdImport.Text = "确定(&O)"
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'cmdFindFile
        '
        Me.cmdFindFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindFile.Location = New System.Drawing.Point(10, 340)
        Me.cmdFindFile.Name = "cmdFindFile"
        Me.cmdFindFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindFile.Size = New System.Drawing.Size(113, 28)
        Me.cmdFindFile.TabIndex = 24
        Me.cmdFindFile.Text = "提取信息(&O)"
        Me.cmdFindFile.UseVisualStyleBackColor = False
        Me.cmdFindFile.Visible = False
        '
        'fraExtAttr
        '
        Me.fraExtAttr.BackColor = System.Drawing.SystemColors.Control
        Me.fraExtAttr.Controls.Add(Me.tbInput)
        Me.fraExtAttr.Controls.Add(Me.CustomResourceControl1)
        Me.fraExtAttr.Controls.Add(Me.cmdAttrCode)
        Me.fraExtAttr.Controls.Add(Me.cbInput)
        Me.fraExtAttr.Controls.Add(Me.fgdDocuExtraType)
        Me.fraExtAttr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraExtAttr.Location = New System.Drawing.Point(7, 98)
        Me.fraExtAttr.Name = "fraExtAttr"
        Me.fraExtAttr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraExtAttr.Size = New System.Drawing.Size(640, 180)
        Me.fraExtAttr.TabIndex = 11
        Me.fraExtAttr.TabStop = False
        Me.fraExtAttr.Text = "零件扩展属性"
        '
        'tbInput
        '
        Me.tbInput.AcceptsReturn = True
        Me.tbInput.BackColor = System.Drawing.SystemColors.Window
        Me.tbInput.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbInput.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbInput.Location = New System.Drawing.Point(68, 53)
        Me.tbInput.MaxLength = 0
        Me.tbInput.Name = "tbInput"
        Me.tbInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbInput.Size = New System.Drawing.Size(41, 14)
        Me.tbInput.TabIndex = 12
        Me.tbInput.Visible = False
        '
        'CustomResourceControl1
        '
        Me.CustomResourceControl1.Location = New System.Drawing.Point(287, 99)
        Me.CustomResourceControl1.Name = "CustomResourceControl1"
        Me.CustomResourceControl1.Size = New System.Drawing.Size(153, 22)
        Me.CustomResourceControl1.TabIndex = 40
        Me.CustomResourceControl1.Visible = False
        '
        'cmdAttrCode
        '
        Me.cmdAttrCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAttrCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAttrCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAttrCode.Location = New System.Drawing.Point(400, 32)
        Me.cmdAttrCode.Name = "cmdAttrCode"
        Me.cmdAttrCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAttrCode.Size = New System.Drawing.Size(31, 15)
        Me.cmdAttrCode.TabIndex = 39
        Me.cmdAttrCode.Text = "..."
        Me.cmdAttrCode.UseVisualStyleBackColor = False
        Me.cmdAttrCode.Visible = False
        '
        'cbInput
        '
        Me.cbInput.BackColor = System.Drawing.SystemColors.Window
        Me.cbInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbInput.Location = New System.Drawing.Point(114, 50)
        Me.cbInput.Name = "cbInput"
        Me.cbInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbInput.Size = New System.Drawing.Size(131, 20)
        Me.cbInput.TabIndex = 37
        Me.cbInput.Visible = False
        '
        'fgdDocuExtraType
        '
        Me.fgdDocuExtraType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgdDocuExtraType.Location = New System.Drawing.Point(3, 17)
        Me.fgdDocuExtraType.Name = "fgdDocuExtraType"
        Me.fgdDocuExtraType.OcxState = CType(resources.GetObject("fgdDocuExtraType.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgdDocuExtraType.Size = New System.Drawing.Size(634, 160)
        Me.fgdDocuExtraType.TabIndex = 23
        Me.fgdDocuExtraType.Tag = ""
        '
        'fraBaseAttr
        '
        Me.fraBaseAttr.BackColor = System.Drawing.SystemColors.Control
        Me.fraBaseAttr.Controls.Add(Me.Label2)
        Me.fraBaseAttr.Controls.Add(Me.cboType)
        Me.fraBaseAttr.Controls.Add(Me.txtPartId)
        Me.fraBaseAttr.Controls.Add(Me.cmdCode)
        Me.fraBaseAttr.Controls.Add(Me.tbDocuName)
        Me.fraBaseAttr.Controls.Add(Me.Label1)
        Me.fraBaseAttr.Controls.Add(Me.Label3)
        Me.fraBaseAttr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBaseAttr.Location = New System.Drawing.Point(7, 10)
        Me.fraBaseAttr.Name = "fraBaseAttr"
        Me.fraBaseAttr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBaseAttr.Size = New System.Drawing.Size(640, 74)
        Me.fraBaseAttr.TabIndex = 13
        Me.fraBaseAttr.TabStop = False
        Me.fraBaseAttr.Text = "零件基本属性"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(13, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "零件代号："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cboType
        '
        Me.cboType.BackColor = System.Drawing.SystemColors.Window
        Me.cboType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboType.Location = New System.Drawing.Point(80, 16)
        Me.cboType.Name = "cboType"
        Me.cboType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboType.Size = New System.Drawing.Size(210, 20)
        Me.cboType.TabIndex = 19
        '
        'txtPartId
        '
        Me.txtPartId.AcceptsReturn = True
        Me.txtPartId.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPartId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPartId.Location = New System.Drawing.Point(80, 43)
        Me.txtPartId.MaxLength = 0
        Me.txtPartId.Name = "txtPartId"
        Me.txtPartId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPartId.Size = New System.Drawing.Size(210, 21)
        Me.txtPartId.TabIndex = 14
        '
        'cmdCode
        '
        Me.cmdCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCode.Location = New System.Drawing.Point(300, 42)
        Me.cmdCode.Name = "cmdCode"
        Me.cmdCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCode.Size = New System.Drawing.Size(35, 20)
        Me.cmdCode.TabIndex = 16
        Me.cmdCode.Text = "..."
        Me.cmdCode.UseVisualStyleBackColor = False
        Me.cmdCode.Visible = False
        '
        'tbDocuName
        '
        Me.tbDocuName.AcceptsReturn = True
        Me.tbDocuName.BackColor = System.Drawing.SystemColors.Window
        Me.tbDocuName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbDocuName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbDocuName.Location = New System.Drawing.Point(412, 43)
        Me.tbDocuName.MaxLength = 0
        Me.tbDocuName.Name = "tbDocuName"
        Me.tbDocuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbDocuName.Size = New System.Drawing.Size(210, 21)
        Me.tbDocuName.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "零件分类："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(341, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "零件名称："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdDoc
        '
        Me.cmdDoc.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDoc.Location = New System.Drawing.Point(128, 340)
        Me.cmdDoc.Name = "cmdDoc"
        Me.cmdDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDoc.Size = New System.Drawing.Size(113, 28)
        Me.cmdDoc.TabIndex = 25
        Me.cmdDoc.Text = "对应图档(&U)"
        Me.cmdDoc.UseVisualStyleBackColor = False
        Me.cmdDoc.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(368, 343)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(73, 25)
        Me.cmdSave.TabIndex = 27
        Me.cmdSave.Text = "保存(&S)"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdProcess
        '
        Me.cmdProcess.BackColor = System.Drawing.SystemColors.Control
        Me.cmdProcess.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdProcess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdProcess.Location = New System.Drawing.Point(247, 342)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdProcess.Size = New System.Drawing.Size(115, 28)
        Me.cmdProcess.TabIndex = 26
        Me.cmdProcess.Text = "创建工艺信息(&G)"
        Me.cmdProcess.UseVisualStyleBackColor = False
        Me.cmdProcess.Visible = False
        '
        'stbDocInfo
        '
        Me.stbDocInfo.Controls.Add(Me.TabPage1)
        Me.stbDocInfo.Controls.Add(Me.TabPage2)
        Me.stbDocInfo.ItemSize = New System.Drawing.Size(60, 17)
        Me.stbDocInfo.Location = New System.Drawing.Point(12, 12)
        Me.stbDocInfo.Name = "stbDocInfo"
        Me.stbDocInfo.SelectedIndex = 0
        Me.stbDocInfo.Size = New System.Drawing.Size(659, 411)
        Me.stbDocInfo.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.fraFolder)
        Me.TabPage1.Controls.Add(Me.IsCopyCheckBox)
        Me.TabPage1.Controls.Add(Me.cmdExit)
        Me.TabPage1.Controls.Add(Me.cmdImport)
        Me.TabPage1.Controls.Add(Me.cmdFindFile)
        Me.TabPage1.Controls.Add(Me.fraExtAttr)
        Me.TabPage1.Controls.Add(Me.fraBaseAttr)
        Me.TabPage1.Controls.Add(Me.cmdDoc)
        Me.TabPage1.Controls.Add(Me.cmdSave)
        Me.TabPage1.Controls.Add(Me.cmdProcess)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(651, 386)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "零件基本信息"
        '
        'fraFolder
        '
        Me.fraFolder.Controls.Add(Me.Label4)
        Me.fraFolder.Controls.Add(Me.FolderTree1)
        Me.fraFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFolder.Location = New System.Drawing.Point(7, 284)
        Me.fraFolder.Name = "fraFolder"
        Me.fraFolder.Size = New System.Drawing.Size(640, 44)
        Me.fraFolder.TabIndex = 33
        Me.fraFolder.TabStop = False
        Me.fraFolder.Text = "数据目录选择"
        Me.fraFolder.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "复制到："
        '
        'FolderTree1
        '
        Me.FolderTree1.FolderType = 0
        Me.FolderTree1.Location = New System.Drawing.Point(65, 17)
        Me.FolderTree1.Name = "FolderTree1"
        Me.FolderTree1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FolderTree1.Size = New System.Drawing.Size(572, 21)
        Me.FolderTree1.TabIndex = 37
        '
        'IsCopyCheckBox
        '
        Me.IsCopyCheckBox.AutoSize = True
        Me.IsCopyCheckBox.Checked = True
        Me.IsCopyCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IsCopyCheckBox.Location = New System.Drawing.Point(10, 374)
        Me.IsCopyCheckBox.Name = "IsCopyCheckBox"
        Me.IsCopyCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.IsCopyCheckBox.TabIndex = 32
        Me.IsCopyCheckBox.Text = "复制结构"
        Me.IsCopyCheckBox.UseVisualStyleBackColor = True
        Me.IsCopyCheckBox.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.tbIn)
        Me.TabPage2.Controls.Add(Me.cmdSubPartIDCode)
        Me.TabPage2.Controls.Add(Me.cbIn)
        Me.TabPage2.Controls.Add(Me.ChkPartInfo)
        Me.TabPage2.Controls.Add(Me.cmdCancel)
        Me.TabPage2.Controls.Add(Me.fgdDocContents)
        Me.TabPage2.Controls.Add(Me.cmdAddItem)
        Me.TabPage2.Controls.Add(Me.cmdDeleteItem)
        Me.TabPage2.Controls.Add(Me.cmdInsert)
        Me.TabPage2.Controls.Add(Me.cmdImport2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(651, 386)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "零件装配信息"
        '
        'tbIn
        '
        Me.tbIn.Location = New System.Drawing.Point(141, 175)
        Me.tbIn.Name = "tbIn"
        Me.tbIn.Size = New System.Drawing.Size(100, 21)
        Me.tbIn.TabIndex = 39
        Me.tbIn.Visible = False
        '
        'FrmCreatePart
        '
        Me.AcceptButton = Me.cmdImport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(675, 452)
        Me.Controls.Add(Me.stbDocInfo)
        Me.Controls.Add(Me.pgbImport)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.Name = "FrmCreatePart"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "创建零件"
        CType(Me.fgdDocContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraExtAttr.ResumeLayout(False)
        Me.fraExtAttr.PerformLayout()
        CType(Me.fgdDocuExtraType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraBaseAttr.ResumeLayout(False)
        Me.fraBaseAttr.PerformLayout()
        Me.stbDocInfo.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.fraFolder.ResumeLayout(False)
        Me.fraFolder.PerformLayout()
        CType(Me.FolderTree1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class

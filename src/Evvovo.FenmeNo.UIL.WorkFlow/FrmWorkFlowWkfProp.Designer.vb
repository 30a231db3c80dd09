<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkFlowWkfProp
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        IsInitializing = True
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        IsInitializing = False
    End Sub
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents optStepSingle As System.Windows.Forms.RadioButton
    Public WithEvents optStepAll As System.Windows.Forms.RadioButton
    Public WithEvents chkStepSel As System.Windows.Forms.CheckBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents optBackSingle As System.Windows.Forms.RadioButton
    Public WithEvents optBackAll As System.Windows.Forms.RadioButton
    Public WithEvents chkBackSel As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents txtActor As System.Windows.Forms.TextBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtOverTimeHour As System.Windows.Forms.TextBox
    Public WithEvents txtOverTimeDay As System.Windows.Forms.TextBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents chkMsgType As System.Windows.Forms.CheckBox
    Public WithEvents txtMsgRec As System.Windows.Forms.TextBox
    Public WithEvents cmdSelect As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents FrmOverTimeMsg As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
#End Region
    'Windows 窗体设计器所必需的
    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.ButtonSelectObjectType = New System.Windows.Forms.Button()
        Me.RichTextBoxFitObject = New System.Windows.Forms.RichTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me._Label1_5 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.optStepSingle = New System.Windows.Forms.RadioButton()
        Me.optStepAll = New System.Windows.Forms.RadioButton()
        Me.chkStepSel = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.optBackSingle = New System.Windows.Forms.RadioButton()
        Me.optBackAll = New System.Windows.Forms.RadioButton()
        Me.chkBackSel = New System.Windows.Forms.CheckBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.txtActor = New System.Windows.Forms.TextBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.OverTimeProcess = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtOverTimeHour = New System.Windows.Forms.TextBox()
        Me.txtOverTimeDay = New System.Windows.Forms.TextBox()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.FrmOverTimeMsg = New System.Windows.Forms.GroupBox()
        Me.ComBoxMsgProcess = New System.Windows.Forms.ComboBox()
        Me.chkMsgType = New System.Windows.Forms.CheckBox()
        Me.txtMsgRec = New System.Windows.Forms.TextBox()
        Me.cmdSelect = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.FrmOverTimeMsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(280, 307)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 24
        Me.cmdCancel.Text = "取消(&C)"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(200, 307)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 23
        Me.cmdOK.Text = "确认(&O)"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(357, 303)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.ButtonSelectObjectType)
        Me._SSTab1_TabPage0.Controls.Add(Me.RichTextBoxFitObject)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label3)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_3)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_0)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_1)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_2)
        Me._SSTab1_TabPage0.Controls.Add(Me._Label1_5)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame1)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtID)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtName)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtDescription)
        Me._SSTab1_TabPage0.Controls.Add(Me.txtActor)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(349, 277)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "基本属性"
        '
        'ButtonSelectObjectType
        '
        Me.ButtonSelectObjectType.Location = New System.Drawing.Point(293, 129)
        Me.ButtonSelectObjectType.Name = "ButtonSelectObjectType"
        Me.ButtonSelectObjectType.Size = New System.Drawing.Size(45, 23)
        Me.ButtonSelectObjectType.TabIndex = 24
        Me.ButtonSelectObjectType.Text = "..."
        Me.ButtonSelectObjectType.UseVisualStyleBackColor = True
        '
        'RichTextBoxFitObject
        '
        Me.RichTextBoxFitObject.Location = New System.Drawing.Point(65, 129)
        Me.RichTextBoxFitObject.Name = "RichTextBoxFitObject"
        Me.RichTextBoxFitObject.ReadOnly = True
        Me.RichTextBoxFitObject.Size = New System.Drawing.Size(225, 52)
        Me.RichTextBoxFitObject.TabIndex = 23
        Me.RichTextBoxFitObject.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "回退方式"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "步骤选择"
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(9, 131)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(53, 12)
        Me._Label1_3.TabIndex = 18
        Me._Label1_3.Text = "适用对象"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(33, 11)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(29, 12)
        Me._Label1_0.TabIndex = 19
        Me._Label1_0.Text = "代号"
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(33, 33)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(29, 12)
        Me._Label1_1.TabIndex = 20
        Me._Label1_1.Text = "名称"
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(9, 57)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(53, 12)
        Me._Label1_2.TabIndex = 21
        Me._Label1_2.Text = "工作说明"
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(21, 107)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(41, 12)
        Me._Label1_5.TabIndex = 22
        Me._Label1_5.Text = "负责人"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optStepSingle)
        Me.Frame1.Controls.Add(Me.optStepAll)
        Me.Frame1.Controls.Add(Me.chkStepSel)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(65, 178)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(225, 48)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        'optStepSingle
        '
        Me.optStepSingle.AutoSize = True
        Me.optStepSingle.BackColor = System.Drawing.SystemColors.Control
        Me.optStepSingle.Checked = True
        Me.optStepSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStepSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStepSingle.Location = New System.Drawing.Point(96, 8)
        Me.optStepSingle.Name = "optStepSingle"
        Me.optStepSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStepSingle.Size = New System.Drawing.Size(119, 16)
        Me.optStepSingle.TabIndex = 4
        Me.optStepSingle.TabStop = True
        Me.optStepSingle.Text = "流程实例化时设置"
        Me.optStepSingle.UseVisualStyleBackColor = False
        '
        'optStepAll
        '
        Me.optStepAll.AutoSize = True
        Me.optStepAll.BackColor = System.Drawing.SystemColors.Control
        Me.optStepAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStepAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStepAll.Location = New System.Drawing.Point(8, 8)
        Me.optStepAll.Name = "optStepAll"
        Me.optStepAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStepAll.Size = New System.Drawing.Size(71, 16)
        Me.optStepAll.TabIndex = 3
        Me.optStepAll.TabStop = True
        Me.optStepAll.Text = "统一设置"
        Me.optStepAll.UseVisualStyleBackColor = False
        '
        'chkStepSel
        '
        Me.chkStepSel.AutoSize = True
        Me.chkStepSel.BackColor = System.Drawing.SystemColors.Control
        Me.chkStepSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStepSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStepSel.Location = New System.Drawing.Point(10, 26)
        Me.chkStepSel.Name = "chkStepSel"
        Me.chkStepSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStepSel.Size = New System.Drawing.Size(192, 16)
        Me.chkStepSel.TabIndex = 2
        Me.chkStepSel.Text = "允许工作流运行时进行步骤选择"
        Me.chkStepSel.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.optBackSingle)
        Me.Frame2.Controls.Add(Me.optBackAll)
        Me.Frame2.Controls.Add(Me.chkBackSel)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(65, 222)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(225, 51)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        '
        'optBackSingle
        '
        Me.optBackSingle.AutoSize = True
        Me.optBackSingle.BackColor = System.Drawing.SystemColors.Control
        Me.optBackSingle.Checked = True
        Me.optBackSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBackSingle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBackSingle.Location = New System.Drawing.Point(96, 8)
        Me.optBackSingle.Name = "optBackSingle"
        Me.optBackSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBackSingle.Size = New System.Drawing.Size(119, 16)
        Me.optBackSingle.TabIndex = 8
        Me.optBackSingle.TabStop = True
        Me.optBackSingle.Text = "流程实例化时设置"
        Me.optBackSingle.UseVisualStyleBackColor = False
        '
        'optBackAll
        '
        Me.optBackAll.AutoSize = True
        Me.optBackAll.BackColor = System.Drawing.SystemColors.Control
        Me.optBackAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBackAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBackAll.Location = New System.Drawing.Point(8, 8)
        Me.optBackAll.Name = "optBackAll"
        Me.optBackAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBackAll.Size = New System.Drawing.Size(71, 16)
        Me.optBackAll.TabIndex = 7
        Me.optBackAll.TabStop = True
        Me.optBackAll.Text = "统一设置"
        Me.optBackAll.UseVisualStyleBackColor = False
        '
        'chkBackSel
        '
        Me.chkBackSel.AutoSize = True
        Me.chkBackSel.BackColor = System.Drawing.SystemColors.Control
        Me.chkBackSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBackSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBackSel.Location = New System.Drawing.Point(10, 29)
        Me.chkBackSel.Name = "chkBackSel"
        Me.chkBackSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBackSel.Size = New System.Drawing.Size(72, 16)
        Me.chkBackSel.TabIndex = 6
        Me.chkBackSel.Text = "自由回退"
        Me.chkBackSel.UseVisualStyleBackColor = False
        '
        'txtID
        '
        Me.txtID.AcceptsReturn = True
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtID.Location = New System.Drawing.Point(65, 8)
        Me.txtID.MaxLength = 0
        Me.txtID.Name = "txtID"
        Me.txtID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtID.Size = New System.Drawing.Size(225, 21)
        Me.txtID.TabIndex = 12
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(65, 32)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(225, 21)
        Me.txtName.TabIndex = 13
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(65, 55)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(225, 47)
        Me.txtDescription.TabIndex = 14
        '
        'txtActor
        '
        Me.txtActor.AcceptsReturn = True
        Me.txtActor.BackColor = System.Drawing.SystemColors.Window
        Me.txtActor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtActor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtActor.Location = New System.Drawing.Point(65, 105)
        Me.txtActor.MaxLength = 0
        Me.txtActor.Name = "txtActor"
        Me.txtActor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtActor.Size = New System.Drawing.Size(225, 21)
        Me.txtActor.TabIndex = 15
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.OverTimeProcess)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label5)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label4)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label6)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label7)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtOverTimeHour)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtOverTimeDay)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(349, 261)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "超期设定"
        '
        'OverTimeProcess
        '
        Me.OverTimeProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OverTimeProcess.FormattingEnabled = True
        Me.OverTimeProcess.Location = New System.Drawing.Point(72, 19)
        Me.OverTimeProcess.Name = "OverTimeProcess"
        Me.OverTimeProcess.Size = New System.Drawing.Size(227, 20)
        Me.OverTimeProcess.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(304, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "小时"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(184, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "天"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(16, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "超期时间"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(16, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "处理方式"
        '
        'txtOverTimeHour
        '
        Me.txtOverTimeHour.AcceptsReturn = True
        Me.txtOverTimeHour.BackColor = System.Drawing.SystemColors.Window
        Me.txtOverTimeHour.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOverTimeHour.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOverTimeHour.Location = New System.Drawing.Point(202, 58)
        Me.txtOverTimeHour.MaxLength = 4
        Me.txtOverTimeHour.Name = "txtOverTimeHour"
        Me.txtOverTimeHour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOverTimeHour.Size = New System.Drawing.Size(97, 21)
        Me.txtOverTimeHour.TabIndex = 25
        Me.txtOverTimeHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOverTimeDay
        '
        Me.txtOverTimeDay.AcceptsReturn = True
        Me.txtOverTimeDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtOverTimeDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOverTimeDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOverTimeDay.Location = New System.Drawing.Point(72, 58)
        Me.txtOverTimeDay.MaxLength = 3
        Me.txtOverTimeDay.Name = "txtOverTimeDay"
        Me.txtOverTimeDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOverTimeDay.Size = New System.Drawing.Size(105, 21)
        Me.txtOverTimeDay.TabIndex = 26
        Me.txtOverTimeDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.FrmOverTimeMsg)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(349, 261)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "消息设定"
        '
        'FrmOverTimeMsg
        '
        Me.FrmOverTimeMsg.BackColor = System.Drawing.SystemColors.Control
        Me.FrmOverTimeMsg.Controls.Add(Me.ComBoxMsgProcess)
        Me.FrmOverTimeMsg.Controls.Add(Me.chkMsgType)
        Me.FrmOverTimeMsg.Controls.Add(Me.txtMsgRec)
        Me.FrmOverTimeMsg.Controls.Add(Me.cmdSelect)
        Me.FrmOverTimeMsg.Controls.Add(Me.Label8)
        Me.FrmOverTimeMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmOverTimeMsg.Location = New System.Drawing.Point(6, 6)
        Me.FrmOverTimeMsg.Name = "FrmOverTimeMsg"
        Me.FrmOverTimeMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmOverTimeMsg.Size = New System.Drawing.Size(337, 105)
        Me.FrmOverTimeMsg.TabIndex = 32
        Me.FrmOverTimeMsg.TabStop = False
        Me.FrmOverTimeMsg.Text = "超期消息设定"
        '
        'ComBoxMsgProcess
        '
        Me.ComBoxMsgProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComBoxMsgProcess.FormattingEnabled = True
        Me.ComBoxMsgProcess.Location = New System.Drawing.Point(67, 39)
        Me.ComBoxMsgProcess.Name = "ComBoxMsgProcess"
        Me.ComBoxMsgProcess.Size = New System.Drawing.Size(262, 20)
        Me.ComBoxMsgProcess.TabIndex = 38
        '
        'chkMsgType
        '
        Me.chkMsgType.AutoSize = True
        Me.chkMsgType.BackColor = System.Drawing.SystemColors.Control
        Me.chkMsgType.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMsgType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMsgType.Location = New System.Drawing.Point(8, 17)
        Me.chkMsgType.Name = "chkMsgType"
        Me.chkMsgType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMsgType.Size = New System.Drawing.Size(72, 16)
        Me.chkMsgType.TabIndex = 35
        Me.chkMsgType.Text = "超期消息"
        Me.chkMsgType.UseVisualStyleBackColor = False
        '
        'txtMsgRec
        '
        Me.txtMsgRec.AcceptsReturn = True
        Me.txtMsgRec.BackColor = System.Drawing.SystemColors.Window
        Me.txtMsgRec.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMsgRec.Enabled = False
        Me.txtMsgRec.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMsgRec.Location = New System.Drawing.Point(8, 72)
        Me.txtMsgRec.MaxLength = 0
        Me.txtMsgRec.Name = "txtMsgRec"
        Me.txtMsgRec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMsgRec.Size = New System.Drawing.Size(241, 21)
        Me.txtMsgRec.TabIndex = 34
        '
        'cmdSelect
        '
        Me.cmdSelect.AutoSize = True
        Me.cmdSelect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelect.Location = New System.Drawing.Point(256, 71)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelect.Size = New System.Drawing.Size(75, 22)
        Me.cmdSelect.TabIndex = 33
        Me.cmdSelect.Text = "选择接收人"
        Me.cmdSelect.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "处理方式"
        '
        'FrmWorkFlowWkfProp
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(357, 336)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(120, 132)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmWorkFlowWkfProp"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "工作流属性"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage0.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage1.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.FrmOverTimeMsg.ResumeLayout(False)
        Me.FrmOverTimeMsg.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OverTimeProcess As System.Windows.Forms.ComboBox
    Friend WithEvents ComBoxMsgProcess As System.Windows.Forms.ComboBox
    Friend WithEvents RichTextBoxFitObject As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonSelectObjectType As System.Windows.Forms.Button
End Class

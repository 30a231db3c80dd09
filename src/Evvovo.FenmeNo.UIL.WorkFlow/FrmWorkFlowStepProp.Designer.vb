Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkFlowStepProp
#Region "Windows 窗体设计器生成的代码"
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		IsInitializing = True
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
		IsInitializing = False
	End Sub
	'Form 重写 Dispose，以清理组件列表。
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
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents CmdOverTimeSelectPsn As System.Windows.Forms.Button
	Public WithEvents TxtOverTimeMsgRec As System.Windows.Forms.TextBox
	Public WithEvents ChkOverTimeMsg As System.Windows.Forms.CheckBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents FrmOverTimeMsg As System.Windows.Forms.GroupBox
	Public WithEvents ChkFinishMsg As System.Windows.Forms.CheckBox
	Public WithEvents TxtFinishMsgRec As System.Windows.Forms.TextBox
	Public WithEvents CmdFinishSelectPsn As System.Windows.Forms.Button
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents frmFinishMsg As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。  请不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
		Me.chkNoUser = New System.Windows.Forms.CheckBox
		Me.CheckBoxDownReferenceDoc = New System.Windows.Forms.CheckBox
		Me.CheckBoxChangeObject = New System.Windows.Forms.CheckBox
		Me.txtActor = New System.Windows.Forms.TextBox
		Me.cboStepProcess = New System.Windows.Forms.ComboBox
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.txtName = New System.Windows.Forms.TextBox
		Me.txtShortID = New System.Windows.Forms.TextBox
		Me.lblActor = New System.Windows.Forms.Label
		Me.lblProcess = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.cmdSelectActor = New System.Windows.Forms.Button
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
		Me.CboStepOverTimeProcess = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
		Me.FrmOverTimeMsg = New System.Windows.Forms.GroupBox
		Me.CboOverTimeMsgProcess = New System.Windows.Forms.ComboBox
		Me.CmdOverTimeSelectPsn = New System.Windows.Forms.Button
		Me.TxtOverTimeMsgRec = New System.Windows.Forms.TextBox
		Me.ChkOverTimeMsg = New System.Windows.Forms.CheckBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.frmFinishMsg = New System.Windows.Forms.GroupBox
		Me.CboFinishMsgProcess = New System.Windows.Forms.ComboBox
		Me.ChkFinishMsg = New System.Windows.Forms.CheckBox
		Me.TxtFinishMsgRec = New System.Windows.Forms.TextBox
		Me.CmdFinishSelectPsn = New System.Windows.Forms.Button
		Me.Label7 = New System.Windows.Forms.Label
		Me.txtOverTimeDay = New System.Windows.Forms.MaskedTextBox
		Me.txtOverTimeHour = New System.Windows.Forms.MaskedTextBox
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me.FrmOverTimeMsg.SuspendLayout()
		Me.frmFinishMsg.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(283, 302)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdCancel.TabIndex = 28
		Me.cmdCancel.Text = "取消(&C)"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(192, 302)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(73, 25)
		Me.cmdOK.TabIndex = 27
		Me.cmdOK.Text = "确认(&O)"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'SSTab1
		'
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
		Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
		Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab1.Location = New System.Drawing.Point(0, 0)
		Me.SSTab1.Name = "SSTab1"
		Me.SSTab1.SelectedIndex = 0
		Me.SSTab1.Size = New System.Drawing.Size(367, 296)
		Me.SSTab1.TabIndex = 0
		'
		'_SSTab1_TabPage0
		'
		Me._SSTab1_TabPage0.Controls.Add(Me.chkNoUser)
		Me._SSTab1_TabPage0.Controls.Add(Me.CheckBoxDownReferenceDoc)
		Me._SSTab1_TabPage0.Controls.Add(Me.CheckBoxChangeObject)
		Me._SSTab1_TabPage0.Controls.Add(Me.txtActor)
		Me._SSTab1_TabPage0.Controls.Add(Me.cboStepProcess)
		Me._SSTab1_TabPage0.Controls.Add(Me.txtDescription)
		Me._SSTab1_TabPage0.Controls.Add(Me.txtName)
		Me._SSTab1_TabPage0.Controls.Add(Me.txtShortID)
		Me._SSTab1_TabPage0.Controls.Add(Me.lblActor)
		Me._SSTab1_TabPage0.Controls.Add(Me.lblProcess)
		Me._SSTab1_TabPage0.Controls.Add(Me._Label1_2)
		Me._SSTab1_TabPage0.Controls.Add(Me._Label1_1)
		Me._SSTab1_TabPage0.Controls.Add(Me._Label1_0)
		Me._SSTab1_TabPage0.Controls.Add(Me.cmdSelectActor)
		Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
		Me._SSTab1_TabPage0.Size = New System.Drawing.Size(359, 270)
		Me._SSTab1_TabPage0.TabIndex = 0
		Me._SSTab1_TabPage0.Text = "基本属性"
		'
		'chkNoUser
		'
		Me.chkNoUser.AutoSize = True
		Me.chkNoUser.Location = New System.Drawing.Point(66, 250)
		Me.chkNoUser.Name = "chkNoUser"
		Me.chkNoUser.Size = New System.Drawing.Size(108, 16)
		Me.chkNoUser.TabIndex = 36
		Me.chkNoUser.Text = "允许不选负责人"
		Me.chkNoUser.UseVisualStyleBackColor = True
		'
		'CheckBoxDownReferenceDoc
		'
		Me.CheckBoxDownReferenceDoc.AutoSize = True
		Me.CheckBoxDownReferenceDoc.Location = New System.Drawing.Point(66, 228)
		Me.CheckBoxDownReferenceDoc.Name = "CheckBoxDownReferenceDoc"
		Me.CheckBoxDownReferenceDoc.Size = New System.Drawing.Size(120, 16)
		Me.CheckBoxDownReferenceDoc.TabIndex = 35
		Me.CheckBoxDownReferenceDoc.Text = "允许下载参考文档"
		Me.CheckBoxDownReferenceDoc.UseVisualStyleBackColor = True
		'
		'CheckBoxChangeObject
		'
		Me.CheckBoxChangeObject.AutoSize = True
		Me.CheckBoxChangeObject.Location = New System.Drawing.Point(66, 206)
		Me.CheckBoxChangeObject.Name = "CheckBoxChangeObject"
		Me.CheckBoxChangeObject.Size = New System.Drawing.Size(156, 16)
		Me.CheckBoxChangeObject.TabIndex = 34
		Me.CheckBoxChangeObject.Text = "允许流程实例中调整对象"
		Me.CheckBoxChangeObject.UseVisualStyleBackColor = True
		'
		'txtActor
		'
		Me.txtActor.AcceptsReturn = True
		Me.txtActor.BackColor = System.Drawing.SystemColors.Window
		Me.txtActor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtActor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtActor.Location = New System.Drawing.Point(66, 179)
		Me.txtActor.MaxLength = 0
		Me.txtActor.Name = "txtActor"
		Me.txtActor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtActor.Size = New System.Drawing.Size(225, 21)
		Me.txtActor.TabIndex = 33
		'
		'cboStepProcess
		'
		Me.cboStepProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboStepProcess.FormattingEnabled = True
		Me.cboStepProcess.Location = New System.Drawing.Point(66, 151)
		Me.cboStepProcess.Name = "cboStepProcess"
		Me.cboStepProcess.Size = New System.Drawing.Size(225, 20)
		Me.cboStepProcess.TabIndex = 32
		'
		'txtDescription
		'
		Me.txtDescription.AcceptsReturn = True
		Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
		Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDescription.Location = New System.Drawing.Point(66, 65)
		Me.txtDescription.MaxLength = 0
		Me.txtDescription.Multiline = True
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtDescription.Size = New System.Drawing.Size(225, 77)
		Me.txtDescription.TabIndex = 28
		'
		'txtName
		'
		Me.txtName.AcceptsReturn = True
		Me.txtName.BackColor = System.Drawing.SystemColors.Window
		Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtName.Location = New System.Drawing.Point(66, 37)
		Me.txtName.MaxLength = 0
		Me.txtName.Name = "txtName"
		Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtName.Size = New System.Drawing.Size(225, 21)
		Me.txtName.TabIndex = 27
		'
		'txtShortID
		'
		Me.txtShortID.AcceptsReturn = True
		Me.txtShortID.BackColor = System.Drawing.SystemColors.Window
		Me.txtShortID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtShortID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtShortID.Location = New System.Drawing.Point(66, 9)
		Me.txtShortID.MaxLength = 0
		Me.txtShortID.Name = "txtShortID"
		Me.txtShortID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtShortID.Size = New System.Drawing.Size(225, 21)
		Me.txtShortID.TabIndex = 26
		'
		'lblActor
		'
		Me.lblActor.AutoSize = True
		Me.lblActor.BackColor = System.Drawing.SystemColors.Control
		Me.lblActor.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblActor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblActor.Location = New System.Drawing.Point(19, 185)
		Me.lblActor.Name = "lblActor"
		Me.lblActor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblActor.Size = New System.Drawing.Size(41, 12)
		Me.lblActor.TabIndex = 14
		Me.lblActor.Text = "负责人"
		'
		'lblProcess
		'
		Me.lblProcess.AutoSize = True
		Me.lblProcess.BackColor = System.Drawing.SystemColors.Control
		Me.lblProcess.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProcess.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProcess.Location = New System.Drawing.Point(7, 154)
		Me.lblProcess.Name = "lblProcess"
		Me.lblProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProcess.Size = New System.Drawing.Size(53, 12)
		Me.lblProcess.TabIndex = 16
		Me.lblProcess.Text = "处理方式"
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(7, 68)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(53, 12)
		Me._Label1_2.TabIndex = 17
		Me._Label1_2.Text = "工作说明"
		'
		'_Label1_1
		'
		Me._Label1_1.AutoSize = True
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(31, 40)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(29, 12)
		Me._Label1_1.TabIndex = 18
		Me._Label1_1.Text = "名称"
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(31, 12)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(29, 12)
		Me._Label1_0.TabIndex = 19
		Me._Label1_0.Text = "代号"
		'
		'cmdSelectActor
		'
		Me.cmdSelectActor.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelectActor.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelectActor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelectActor.Location = New System.Drawing.Point(295, 181)
		Me.cmdSelectActor.Name = "cmdSelectActor"
		Me.cmdSelectActor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelectActor.Size = New System.Drawing.Size(33, 17)
		Me.cmdSelectActor.TabIndex = 7
		Me.cmdSelectActor.Text = "..."
		Me.cmdSelectActor.UseVisualStyleBackColor = False
		'
		'_SSTab1_TabPage1
		'
		Me._SSTab1_TabPage1.Controls.Add(Me.txtOverTimeHour)
		Me._SSTab1_TabPage1.Controls.Add(Me.txtOverTimeDay)
		Me._SSTab1_TabPage1.Controls.Add(Me.CboStepOverTimeProcess)
		Me._SSTab1_TabPage1.Controls.Add(Me.Label2)
		Me._SSTab1_TabPage1.Controls.Add(Me.Label3)
		Me._SSTab1_TabPage1.Controls.Add(Me.Label4)
		Me._SSTab1_TabPage1.Controls.Add(Me.Label5)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(359, 270)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = "超期设定"
		'
		'CboStepOverTimeProcess
		'
		Me.CboStepOverTimeProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboStepOverTimeProcess.FormattingEnabled = True
		Me.CboStepOverTimeProcess.Location = New System.Drawing.Point(62, 15)
		Me.CboStepOverTimeProcess.Name = "CboStepOverTimeProcess"
		Me.CboStepOverTimeProcess.Size = New System.Drawing.Size(251, 20)
		Me.CboStepOverTimeProcess.TabIndex = 27
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(6, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(53, 12)
		Me.Label2.TabIndex = 20
		Me.Label2.Text = "处理方式"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(6, 65)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(53, 12)
		Me.Label3.TabIndex = 22
		Me.Label3.Text = "超期时间"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(179, 63)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(16, 17)
		Me.Label4.TabIndex = 25
		Me.Label4.Text = "天"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(316, 63)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(29, 17)
		Me.Label5.TabIndex = 26
		Me.Label5.Text = "小时"
		'
		'_SSTab1_TabPage2
		'
		Me._SSTab1_TabPage2.Controls.Add(Me.FrmOverTimeMsg)
		Me._SSTab1_TabPage2.Controls.Add(Me.frmFinishMsg)
		Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
		Me._SSTab1_TabPage2.Size = New System.Drawing.Size(359, 270)
		Me._SSTab1_TabPage2.TabIndex = 2
		Me._SSTab1_TabPage2.Text = "消息设定"
		'
		'FrmOverTimeMsg
		'
		Me.FrmOverTimeMsg.BackColor = System.Drawing.SystemColors.Control
		Me.FrmOverTimeMsg.Controls.Add(Me.CboOverTimeMsgProcess)
		Me.FrmOverTimeMsg.Controls.Add(Me.CmdOverTimeSelectPsn)
		Me.FrmOverTimeMsg.Controls.Add(Me.TxtOverTimeMsgRec)
		Me.FrmOverTimeMsg.Controls.Add(Me.ChkOverTimeMsg)
		Me.FrmOverTimeMsg.Controls.Add(Me.Label6)
		Me.FrmOverTimeMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrmOverTimeMsg.Location = New System.Drawing.Point(0, 6)
		Me.FrmOverTimeMsg.Name = "FrmOverTimeMsg"
		Me.FrmOverTimeMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrmOverTimeMsg.Size = New System.Drawing.Size(353, 105)
		Me.FrmOverTimeMsg.TabIndex = 29
		Me.FrmOverTimeMsg.TabStop = False
		Me.FrmOverTimeMsg.Text = "超期消息设定"
		'
		'CboOverTimeMsgProcess
		'
		Me.CboOverTimeMsgProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboOverTimeMsgProcess.FormattingEnabled = True
		Me.CboOverTimeMsgProcess.Location = New System.Drawing.Point(67, 39)
		Me.CboOverTimeMsgProcess.Name = "CboOverTimeMsgProcess"
		Me.CboOverTimeMsgProcess.Size = New System.Drawing.Size(270, 20)
		Me.CboOverTimeMsgProcess.TabIndex = 35
		'
		'CmdOverTimeSelectPsn
		'
		Me.CmdOverTimeSelectPsn.AutoSize = True
		Me.CmdOverTimeSelectPsn.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOverTimeSelectPsn.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOverTimeSelectPsn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOverTimeSelectPsn.Location = New System.Drawing.Point(264, 72)
		Me.CmdOverTimeSelectPsn.Name = "CmdOverTimeSelectPsn"
		Me.CmdOverTimeSelectPsn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOverTimeSelectPsn.Size = New System.Drawing.Size(75, 22)
		Me.CmdOverTimeSelectPsn.TabIndex = 32
		Me.CmdOverTimeSelectPsn.Text = "选择接收人"
		Me.CmdOverTimeSelectPsn.UseVisualStyleBackColor = False
		'
		'TxtOverTimeMsgRec
		'
		Me.TxtOverTimeMsgRec.AcceptsReturn = True
		Me.TxtOverTimeMsgRec.BackColor = System.Drawing.SystemColors.Window
		Me.TxtOverTimeMsgRec.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtOverTimeMsgRec.Enabled = False
		Me.TxtOverTimeMsgRec.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtOverTimeMsgRec.Location = New System.Drawing.Point(8, 72)
		Me.TxtOverTimeMsgRec.MaxLength = 0
		Me.TxtOverTimeMsgRec.Name = "TxtOverTimeMsgRec"
		Me.TxtOverTimeMsgRec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtOverTimeMsgRec.Size = New System.Drawing.Size(249, 21)
		Me.TxtOverTimeMsgRec.TabIndex = 31
		'
		'ChkOverTimeMsg
		'
		Me.ChkOverTimeMsg.AutoSize = True
		Me.ChkOverTimeMsg.BackColor = System.Drawing.SystemColors.Control
		Me.ChkOverTimeMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkOverTimeMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkOverTimeMsg.Location = New System.Drawing.Point(8, 16)
		Me.ChkOverTimeMsg.Name = "ChkOverTimeMsg"
		Me.ChkOverTimeMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkOverTimeMsg.Size = New System.Drawing.Size(72, 16)
		Me.ChkOverTimeMsg.TabIndex = 30
		Me.ChkOverTimeMsg.Text = "超期消息"
		Me.ChkOverTimeMsg.UseVisualStyleBackColor = False
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(8, 42)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(53, 12)
		Me.Label6.TabIndex = 34
		Me.Label6.Text = "处理方式"
		'
		'frmFinishMsg
		'
		Me.frmFinishMsg.BackColor = System.Drawing.SystemColors.Control
		Me.frmFinishMsg.Controls.Add(Me.CboFinishMsgProcess)
		Me.frmFinishMsg.Controls.Add(Me.ChkFinishMsg)
		Me.frmFinishMsg.Controls.Add(Me.TxtFinishMsgRec)
		Me.frmFinishMsg.Controls.Add(Me.CmdFinishSelectPsn)
		Me.frmFinishMsg.Controls.Add(Me.Label7)
		Me.frmFinishMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmFinishMsg.Location = New System.Drawing.Point(0, 117)
		Me.frmFinishMsg.Name = "frmFinishMsg"
		Me.frmFinishMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmFinishMsg.Size = New System.Drawing.Size(353, 105)
		Me.frmFinishMsg.TabIndex = 35
		Me.frmFinishMsg.TabStop = False
		Me.frmFinishMsg.Text = "完成消息设定"
		'
		'CboFinishMsgProcess
		'
		Me.CboFinishMsgProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CboFinishMsgProcess.FormattingEnabled = True
		Me.CboFinishMsgProcess.Location = New System.Drawing.Point(67, 38)
		Me.CboFinishMsgProcess.Name = "CboFinishMsgProcess"
		Me.CboFinishMsgProcess.Size = New System.Drawing.Size(270, 20)
		Me.CboFinishMsgProcess.TabIndex = 41
		'
		'ChkFinishMsg
		'
		Me.ChkFinishMsg.AutoSize = True
		Me.ChkFinishMsg.BackColor = System.Drawing.SystemColors.Control
		Me.ChkFinishMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkFinishMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkFinishMsg.Location = New System.Drawing.Point(8, 16)
		Me.ChkFinishMsg.Name = "ChkFinishMsg"
		Me.ChkFinishMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkFinishMsg.Size = New System.Drawing.Size(72, 16)
		Me.ChkFinishMsg.TabIndex = 38
		Me.ChkFinishMsg.Text = "完成消息"
		Me.ChkFinishMsg.UseVisualStyleBackColor = False
		'
		'TxtFinishMsgRec
		'
		Me.TxtFinishMsgRec.AcceptsReturn = True
		Me.TxtFinishMsgRec.BackColor = System.Drawing.SystemColors.Window
		Me.TxtFinishMsgRec.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtFinishMsgRec.Enabled = False
		Me.TxtFinishMsgRec.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtFinishMsgRec.Location = New System.Drawing.Point(8, 72)
		Me.TxtFinishMsgRec.MaxLength = 0
		Me.TxtFinishMsgRec.Name = "TxtFinishMsgRec"
		Me.TxtFinishMsgRec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtFinishMsgRec.Size = New System.Drawing.Size(249, 21)
		Me.TxtFinishMsgRec.TabIndex = 37
		'
		'CmdFinishSelectPsn
		'
		Me.CmdFinishSelectPsn.AutoSize = True
		Me.CmdFinishSelectPsn.BackColor = System.Drawing.SystemColors.Control
		Me.CmdFinishSelectPsn.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdFinishSelectPsn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdFinishSelectPsn.Location = New System.Drawing.Point(264, 72)
		Me.CmdFinishSelectPsn.Name = "CmdFinishSelectPsn"
		Me.CmdFinishSelectPsn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdFinishSelectPsn.Size = New System.Drawing.Size(75, 22)
		Me.CmdFinishSelectPsn.TabIndex = 36
		Me.CmdFinishSelectPsn.Text = "选择接收人"
		Me.CmdFinishSelectPsn.UseVisualStyleBackColor = False
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(8, 42)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(53, 12)
		Me.Label7.TabIndex = 40
		Me.Label7.Text = "处理方式"
		'
		'txtOverTimeDay
		'
		Me.txtOverTimeDay.Location = New System.Drawing.Point(62, 61)
		Me.txtOverTimeDay.Mask = "99999"
		Me.txtOverTimeDay.Name = "txtOverTimeDay"
		Me.txtOverTimeDay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.txtOverTimeDay.Size = New System.Drawing.Size(113, 21)
		Me.txtOverTimeDay.TabIndex = 37
		Me.txtOverTimeDay.ValidatingType = GetType(Integer)
		'
		'txtOverTimeHour
		'
		Me.txtOverTimeHour.Location = New System.Drawing.Point(199, 61)
		Me.txtOverTimeHour.Mask = "99"
		Me.txtOverTimeHour.Name = "txtOverTimeHour"
		Me.txtOverTimeHour.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.txtOverTimeHour.Size = New System.Drawing.Size(114, 21)
		Me.txtOverTimeHour.TabIndex = 38
		'
		'FrmWorkFlowStepProp
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(368, 331)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.SSTab1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(122, 172)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmWorkFlowStepProp"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "步骤属性"
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me._SSTab1_TabPage0.PerformLayout()
		Me._SSTab1_TabPage1.ResumeLayout(False)
		Me._SSTab1_TabPage1.PerformLayout()
		Me._SSTab1_TabPage2.ResumeLayout(False)
		Me.FrmOverTimeMsg.ResumeLayout(False)
		Me.FrmOverTimeMsg.PerformLayout()
		Me.frmFinishMsg.ResumeLayout(False)
		Me.frmFinishMsg.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents CboStepOverTimeProcess As System.Windows.Forms.ComboBox
	Friend WithEvents CboOverTimeMsgProcess As System.Windows.Forms.ComboBox
	Friend WithEvents CboFinishMsgProcess As System.Windows.Forms.ComboBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents lblActor As System.Windows.Forms.Label
	Public WithEvents lblProcess As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents cmdSelectActor As System.Windows.Forms.Button
	Public WithEvents txtDescription As System.Windows.Forms.TextBox
	Public WithEvents txtName As System.Windows.Forms.TextBox
	Public WithEvents txtShortID As System.Windows.Forms.TextBox
	Public WithEvents txtActor As System.Windows.Forms.TextBox
	Friend WithEvents cboStepProcess As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxChangeObject As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDownReferenceDoc As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoUser As System.Windows.Forms.CheckBox
	Friend WithEvents txtOverTimeDay As System.Windows.Forms.MaskedTextBox
	Friend WithEvents txtOverTimeHour As System.Windows.Forms.MaskedTextBox
#End Region 
End Class

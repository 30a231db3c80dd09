Partial Class FrmWorkFlowInstance
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.tabCtl = New System.Windows.Forms.TabControl
		Me.TabPageWorkFlowInstance = New System.Windows.Forms.TabPage
		Me.dtpWkfInsEstStartTime = New System.Windows.Forms.DateTimePicker
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.txtWkfInsId = New System.Windows.Forms.TextBox
		Me.txtActor = New System.Windows.Forms.TextBox
		Me.txtWkfId = New System.Windows.Forms.TextBox
		Me.btnSelectWorkflow = New System.Windows.Forms.Button
		Me.txtWkfInsName = New System.Windows.Forms.TextBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.OptSel = New System.Windows.Forms.RadioButton
		Me.OptModule = New System.Windows.Forms.RadioButton
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.chkStepSel = New System.Windows.Forms.CheckBox
		Me.frmOverTime = New System.Windows.Forms.GroupBox
		Me.txtWkfOverTimeHour = New System.Windows.Forms.TextBox
		Me.txtWkfOverTimeDay = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.CmdChangeWksOverTimeMsgInceptor = New System.Windows.Forms.Button
		Me.TxtWksOverTimeMsgInceptor = New System.Windows.Forms.TextBox
		Me.TabPageStepInstance = New System.Windows.Forms.TabPage
		Me.lbname = New System.Windows.Forms.Label
		Me.lbDes = New System.Windows.Forms.Label
		Me.lbOvertime = New System.Windows.Forms.Label
		Me.lbOverTimeHour = New System.Windows.Forms.Label
		Me.lbOverTimeDay = New System.Windows.Forms.Label
		Me.lbMsgForOverTime = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.lvStepIns = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
		Me.btnSelectStepActor = New System.Windows.Forms.Button
		Me.txtOverTimeHour = New System.Windows.Forms.TextBox
		Me.CmdChangeStepOverTimeMsgInceptor = New System.Windows.Forms.Button
		Me.CmdChangeStepFinishMsgInceptor = New System.Windows.Forms.Button
		Me.txtOverTimeDay = New System.Windows.Forms.TextBox
		Me.txtStepDesp = New System.Windows.Forms.TextBox
		Me.txtStepName = New System.Windows.Forms.TextBox
		Me.TxtStepOverTimeMsgInceptor = New System.Windows.Forms.TextBox
		Me.TxtStepFinishMsgInceptor = New System.Windows.Forms.TextBox
		Me.TabPageObj = New System.Windows.Forms.TabPage
		Me.CustomListViewObject = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
		Me.objId = New System.Windows.Forms.ColumnHeader
		Me.objName = New System.Windows.Forms.ColumnHeader
		Me.objVer = New System.Windows.Forms.ColumnHeader
		Me.objType = New System.Windows.Forms.ColumnHeader
		Me.stepInstanceId = New System.Windows.Forms.ColumnHeader
		Me.creator = New System.Windows.Forms.ColumnHeader
		Me.ContextMenuStripWorkFlowObject = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.ToolStripMenuItemAdd = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemDelete = New System.Windows.Forms.ToolStripMenuItem
		Me.TabPageReferencedDoc = New System.Windows.Forms.TabPage
		Me.CustomListViewReferenceDoc = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
		Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
		Me.ContextMenuStripReferencedObject = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.ToolStripMenuItemReferencedObjectAdd = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemReferencedObjectDelete = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.ToolStripMenuItemReferencedObjectView = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemReferencedObjectDown = New System.Windows.Forms.ToolStripMenuItem
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.tabCtl.SuspendLayout()
		Me.TabPageWorkFlowInstance.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.frmOverTime.SuspendLayout()
		Me.TabPageStepInstance.SuspendLayout()
		Me.TabPageObj.SuspendLayout()
		Me.ContextMenuStripWorkFlowObject.SuspendLayout()
		Me.TabPageReferencedDoc.SuspendLayout()
		Me.ContextMenuStripReferencedObject.SuspendLayout()
		Me.SuspendLayout()
		'
		'tabCtl
		'
		Me.tabCtl.Controls.Add(Me.TabPageWorkFlowInstance)
		Me.tabCtl.Controls.Add(Me.TabPageStepInstance)
		Me.tabCtl.Controls.Add(Me.TabPageObj)
		Me.tabCtl.Controls.Add(Me.TabPageReferencedDoc)
		Me.tabCtl.ItemSize = New System.Drawing.Size(42, 18)
		Me.tabCtl.Location = New System.Drawing.Point(0, 0)
		Me.tabCtl.Name = "tabCtl"
		Me.tabCtl.SelectedIndex = 0
		Me.tabCtl.Size = New System.Drawing.Size(449, 348)
		Me.tabCtl.TabIndex = 2
		'
		'TabPageWorkFlowInstance
		'
		Me.TabPageWorkFlowInstance.Controls.Add(Me.dtpWkfInsEstStartTime)
		Me.TabPageWorkFlowInstance.Controls.Add(Me._Label1_5)
		Me.TabPageWorkFlowInstance.Controls.Add(Me._Label1_4)
		Me.TabPageWorkFlowInstance.Controls.Add(Me._Label1_2)
		Me.TabPageWorkFlowInstance.Controls.Add(Me._Label1_0)
		Me.TabPageWorkFlowInstance.Controls.Add(Me._Label1_3)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.Label2)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.Label3)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.Label5)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.Label9)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.txtWkfInsId)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.txtActor)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.txtWkfId)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.btnSelectWorkflow)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.txtWkfInsName)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.Frame1)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.Frame2)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.frmOverTime)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.CmdChangeWksOverTimeMsgInceptor)
		Me.TabPageWorkFlowInstance.Controls.Add(Me.TxtWksOverTimeMsgInceptor)
		Me.TabPageWorkFlowInstance.Location = New System.Drawing.Point(4, 22)
		Me.TabPageWorkFlowInstance.Name = "TabPageWorkFlowInstance"
		Me.TabPageWorkFlowInstance.Size = New System.Drawing.Size(441, 322)
		Me.TabPageWorkFlowInstance.TabIndex = 0
		Me.TabPageWorkFlowInstance.Text = " 属性 "
		'
		'dtpWkfInsEstStartTime
		'
		Me.dtpWkfInsEstStartTime.CustomFormat = "yyyy年MM月dd日 HH时mm分"
		Me.dtpWkfInsEstStartTime.Enabled = False
		Me.dtpWkfInsEstStartTime.Location = New System.Drawing.Point(91, 112)
		Me.dtpWkfInsEstStartTime.MinDate = New Date(2001, 1, 1, 0, 0, 0, 0)
		Me.dtpWkfInsEstStartTime.Name = "dtpWkfInsEstStartTime"
		Me.dtpWkfInsEstStartTime.Size = New System.Drawing.Size(257, 21)
		Me.dtpWkfInsEstStartTime.TabIndex = 54
		'
		'_Label1_5
		'
		Me._Label1_5.AutoSize = True
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(39, 152)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(41, 12)
		Me._Label1_5.TabIndex = 7
		Me._Label1_5.Text = "负责人"
		'
		'_Label1_4
		'
		Me._Label1_4.AutoSize = True
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(27, 114)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(53, 12)
		Me._Label1_4.TabIndex = 8
		Me._Label1_4.Text = "开始时间"
		'
		'_Label1_2
		'
		Me._Label1_2.AutoSize = True
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(51, 14)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(29, 12)
		Me._Label1_2.TabIndex = 9
		Me._Label1_2.Text = "代号"
		'
		'_Label1_0
		'
		Me._Label1_0.AutoSize = True
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(5, 79)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(77, 12)
		Me._Label1_0.TabIndex = keyMsgForWksFinish
		Me._Label1_0.Text = "流程模板代号"
		'
		'_Label1_3
		'
		Me._Label1_3.AutoSize = True
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(51, 45)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(29, 12)
		Me._Label1_3.TabIndex = 19
		Me._Label1_3.Text = "名称"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(26, 226)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(54, 17)
		Me.Label2.TabIndex = 27
		Me.Label2.Text = "回退方式"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(27, 192)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(53, 12)
		Me.Label3.TabIndex = 28
		Me.Label3.Text = "步骤选择"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(26, 262)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(54, 17)
		Me.Label5.TabIndex = 36
		Me.Label5.Text = "超期时间"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(26, 296)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(54, 17)
		Me.Label9.TabIndex = 51
		Me.Label9.Text = "超期消息"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtWkfInsId
		'
		Me.txtWkfInsId.AcceptsReturn = True
		Me.txtWkfInsId.BackColor = System.Drawing.SystemColors.Window
		Me.txtWkfInsId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWkfInsId.Enabled = False
		Me.txtWkfInsId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWkfInsId.Location = New System.Drawing.Point(91, keyMsgForWksFinish)
		Me.txtWkfInsId.MaxLength = 0
		Me.txtWkfInsId.Name = "txtWkfInsId"
		Me.txtWkfInsId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWkfInsId.Size = New System.Drawing.Size(257, 21)
		Me.txtWkfInsId.TabIndex = 5
		'
		'txtActor
		'
		Me.txtActor.AcceptsReturn = True
		Me.txtActor.BackColor = System.Drawing.SystemColors.Window
		Me.txtActor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtActor.Enabled = False
		Me.txtActor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtActor.Location = New System.Drawing.Point(91, 148)
		Me.txtActor.MaxLength = 0
		Me.txtActor.Name = "txtActor"
		Me.txtActor.ReadOnly = True
		Me.txtActor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtActor.Size = New System.Drawing.Size(257, 21)
		Me.txtActor.TabIndex = 13
		'
		'txtWkfId
		'
		Me.txtWkfId.AcceptsReturn = True
		Me.txtWkfId.BackColor = System.Drawing.SystemColors.Window
		Me.txtWkfId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWkfId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWkfId.Location = New System.Drawing.Point(91, 77)
		Me.txtWkfId.MaxLength = 0
		Me.txtWkfId.Name = "txtWkfId"
		Me.txtWkfId.ReadOnly = True
		Me.txtWkfId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWkfId.Size = New System.Drawing.Size(257, 21)
		Me.txtWkfId.TabIndex = 15
		'
		'btnSelectWorkflow
		'
		Me.btnSelectWorkflow.BackColor = System.Drawing.SystemColors.Control
		Me.btnSelectWorkflow.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSelectWorkflow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSelectWorkflow.Location = New System.Drawing.Point(355, 80)
		Me.btnSelectWorkflow.Name = "btnSelectWorkflow"
		Me.btnSelectWorkflow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSelectWorkflow.Size = New System.Drawing.Size(33, 17)
		Me.btnSelectWorkflow.TabIndex = 16
		Me.btnSelectWorkflow.Text = "..."
		Me.btnSelectWorkflow.UseVisualStyleBackColor = False
		'
		'txtWkfInsName
		'
		Me.txtWkfInsName.AcceptsReturn = True
		Me.txtWkfInsName.BackColor = System.Drawing.SystemColors.Window
		Me.txtWkfInsName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWkfInsName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWkfInsName.Location = New System.Drawing.Point(91, 43)
		Me.txtWkfInsName.MaxLength = 0
		Me.txtWkfInsName.Name = "txtWkfInsName"
		Me.txtWkfInsName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWkfInsName.Size = New System.Drawing.Size(257, 21)
		Me.txtWkfInsName.TabIndex = 20
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.OptSel)
		Me.Frame1.Controls.Add(Me.OptModule)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(91, 215)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(257, 34)
		Me.Frame1.TabIndex = 24
		Me.Frame1.TabStop = False
		'
		'OptSel
		'
		Me.OptSel.AutoSize = True
		Me.OptSel.BackColor = System.Drawing.SystemColors.Control
		Me.OptSel.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptSel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OptSel.Location = New System.Drawing.Point(176, keyMsgForWksFinish)
		Me.OptSel.Name = "OptSel"
		Me.OptSel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptSel.Size = New System.Drawing.Size(71, 16)
		Me.OptSel.TabIndex = 26
		Me.OptSel.TabStop = True
		Me.OptSel.Text = "选择回退"
		Me.OptSel.UseVisualStyleBackColor = False
		'
		'OptModule
		'
		Me.OptModule.AutoSize = True
		Me.OptModule.BackColor = System.Drawing.SystemColors.Control
		Me.OptModule.Checked = True
		Me.OptModule.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptModule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OptModule.Location = New System.Drawing.Point(8, keyMsgForWksFinish)
		Me.OptModule.Name = "OptModule"
		Me.OptModule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptModule.Size = New System.Drawing.Size(119, 16)
		Me.OptModule.TabIndex = 25
		Me.OptModule.TabStop = True
		Me.OptModule.Text = "使用模板定制回退"
		Me.OptModule.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.chkStepSel)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(91, 177)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(257, 33)
		Me.Frame2.TabIndex = 29
		Me.Frame2.TabStop = False
		'
		'chkStepSel
		'
		Me.chkStepSel.AutoSize = True
		Me.chkStepSel.BackColor = System.Drawing.SystemColors.Control
		Me.chkStepSel.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkStepSel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkStepSel.Location = New System.Drawing.Point(8, keyMsgForWksFinish)
		Me.chkStepSel.Name = "chkStepSel"
		Me.chkStepSel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkStepSel.Size = New System.Drawing.Size(192, 16)
		Me.chkStepSel.TabIndex = 31
		Me.chkStepSel.Text = "允许工作流运行时进行步骤选择"
		Me.chkStepSel.UseVisualStyleBackColor = False
		'
		'frmOverTime
		'
		Me.frmOverTime.BackColor = System.Drawing.SystemColors.Control
		Me.frmOverTime.Controls.Add(Me.txtWkfOverTimeHour)
		Me.frmOverTime.Controls.Add(Me.txtWkfOverTimeDay)
		Me.frmOverTime.Controls.Add(Me.Label7)
		Me.frmOverTime.Controls.Add(Me.Label6)
		Me.frmOverTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmOverTime.Location = New System.Drawing.Point(91, 252)
		Me.frmOverTime.Name = "frmOverTime"
		Me.frmOverTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmOverTime.Size = New System.Drawing.Size(257, 31)
		Me.frmOverTime.TabIndex = 37
		Me.frmOverTime.TabStop = False
		'
		'txtWkfOverTimeHour
		'
		Me.txtWkfOverTimeHour.AcceptsReturn = True
		Me.txtWkfOverTimeHour.BackColor = System.Drawing.SystemColors.Window
		Me.txtWkfOverTimeHour.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWkfOverTimeHour.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWkfOverTimeHour.Location = New System.Drawing.Point(97, 8)
		Me.txtWkfOverTimeHour.MaxLength = 4
		Me.txtWkfOverTimeHour.Name = "txtWkfOverTimeHour"
		Me.txtWkfOverTimeHour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWkfOverTimeHour.Size = New System.Drawing.Size(57, 21)
		Me.txtWkfOverTimeHour.TabIndex = 39
		Me.txtWkfOverTimeHour.Text = "0"
		Me.txtWkfOverTimeHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtWkfOverTimeDay
		'
		Me.txtWkfOverTimeDay.AcceptsReturn = True
		Me.txtWkfOverTimeDay.BackColor = System.Drawing.SystemColors.Window
		Me.txtWkfOverTimeDay.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWkfOverTimeDay.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWkfOverTimeDay.Location = New System.Drawing.Point(5, 8)
		Me.txtWkfOverTimeDay.MaxLength = 3
		Me.txtWkfOverTimeDay.Name = "txtWkfOverTimeDay"
		Me.txtWkfOverTimeDay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWkfOverTimeDay.Size = New System.Drawing.Size(65, 21)
		Me.txtWkfOverTimeDay.TabIndex = 38
		Me.txtWkfOverTimeDay.Text = "0"
		Me.txtWkfOverTimeDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(161, keyMsgForWksFinish)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(33, 17)
		Me.Label7.TabIndex = 41
		Me.Label7.Text = "小时"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(77, keyMsgForWksFinish)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(17, 17)
		Me.Label6.TabIndex = 40
		Me.Label6.Text = "天"
		'
		'CmdChangeWksOverTimeMsgInceptor
		'
		Me.CmdChangeWksOverTimeMsgInceptor.AutoSize = True
		Me.CmdChangeWksOverTimeMsgInceptor.BackColor = System.Drawing.SystemColors.Control
		Me.CmdChangeWksOverTimeMsgInceptor.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdChangeWksOverTimeMsgInceptor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdChangeWksOverTimeMsgInceptor.Location = New System.Drawing.Point(355, 292)
		Me.CmdChangeWksOverTimeMsgInceptor.Name = "CmdChangeWksOverTimeMsgInceptor"
		Me.CmdChangeWksOverTimeMsgInceptor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdChangeWksOverTimeMsgInceptor.Size = New System.Drawing.Size(77, 22)
		Me.CmdChangeWksOverTimeMsgInceptor.TabIndex = 52
		Me.CmdChangeWksOverTimeMsgInceptor.Text = "调整接收人"
		Me.CmdChangeWksOverTimeMsgInceptor.UseVisualStyleBackColor = False
		'
		'TxtWksOverTimeMsgInceptor
		'
		Me.TxtWksOverTimeMsgInceptor.AcceptsReturn = True
		Me.TxtWksOverTimeMsgInceptor.BackColor = System.Drawing.SystemColors.Window
		Me.TxtWksOverTimeMsgInceptor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtWksOverTimeMsgInceptor.Enabled = False
		Me.TxtWksOverTimeMsgInceptor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtWksOverTimeMsgInceptor.Location = New System.Drawing.Point(91, 292)
		Me.TxtWksOverTimeMsgInceptor.MaxLength = 0
		Me.TxtWksOverTimeMsgInceptor.Name = "TxtWksOverTimeMsgInceptor"
		Me.TxtWksOverTimeMsgInceptor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtWksOverTimeMsgInceptor.Size = New System.Drawing.Size(257, 21)
		Me.TxtWksOverTimeMsgInceptor.TabIndex = 53
		'
		'TabPageStepInstance
		'
		Me.TabPageStepInstance.Controls.Add(Me.lbname)
		Me.TabPageStepInstance.Controls.Add(Me.lbDes)
		Me.TabPageStepInstance.Controls.Add(Me.lbOvertime)
		Me.TabPageStepInstance.Controls.Add(Me.lbOverTimeHour)
		Me.TabPageStepInstance.Controls.Add(Me.lbOverTimeDay)
		Me.TabPageStepInstance.Controls.Add(Me.lbMsgForOverTime)
		Me.TabPageStepInstance.Controls.Add(Me.Label8)
		Me.TabPageStepInstance.Controls.Add(Me.lvStepIns)
		Me.TabPageStepInstance.Controls.Add(Me.btnSelectStepActor)
		Me.TabPageStepInstance.Controls.Add(Me.txtOverTimeHour)
		Me.TabPageStepInstance.Controls.Add(Me.CmdChangeStepOverTimeMsgInceptor)
		Me.TabPageStepInstance.Controls.Add(Me.CmdChangeStepFinishMsgInceptor)
		Me.TabPageStepInstance.Controls.Add(Me.txtOverTimeDay)
		Me.TabPageStepInstance.Controls.Add(Me.txtStepDesp)
		Me.TabPageStepInstance.Controls.Add(Me.txtStepName)
		Me.TabPageStepInstance.Controls.Add(Me.TxtStepOverTimeMsgInceptor)
		Me.TabPageStepInstance.Controls.Add(Me.TxtStepFinishMsgInceptor)
		Me.TabPageStepInstance.Location = New System.Drawing.Point(4, 22)
		Me.TabPageStepInstance.Name = "TabPageStepInstance"
		Me.TabPageStepInstance.Size = New System.Drawing.Size(441, 322)
		Me.TabPageStepInstance.TabIndex = 1
		Me.TabPageStepInstance.Text = " 步骤 "
		'
		'lbname
		'
		Me.lbname.AutoSize = True
		Me.lbname.BackColor = System.Drawing.SystemColors.Control
		Me.lbname.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbname.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbname.Location = New System.Drawing.Point(8, 181)
		Me.lbname.Name = "lbname"
		Me.lbname.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbname.Size = New System.Drawing.Size(29, 12)
		Me.lbname.TabIndex = 21
		Me.lbname.Text = "名称"
		Me.lbname.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lbDes
		'
		Me.lbDes.AutoSize = True
		Me.lbDes.BackColor = System.Drawing.SystemColors.Control
		Me.lbDes.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbDes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbDes.Location = New System.Drawing.Point(8, 228)
		Me.lbDes.Name = "lbDes"
		Me.lbDes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbDes.Size = New System.Drawing.Size(53, 12)
		Me.lbDes.TabIndex = 23
		Me.lbDes.Text = "工作说明"
		'
		'lbOvertime
		'
		Me.lbOvertime.AutoSize = True
		Me.lbOvertime.BackColor = System.Drawing.SystemColors.Control
		Me.lbOvertime.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbOvertime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbOvertime.Location = New System.Drawing.Point(8, 205)
		Me.lbOvertime.Name = "lbOvertime"
		Me.lbOvertime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbOvertime.Size = New System.Drawing.Size(53, 12)
		Me.lbOvertime.TabIndex = 32
		Me.lbOvertime.Text = "超期时间"
		'
		'lbOverTimeHour
		'
		Me.lbOverTimeHour.BackColor = System.Drawing.SystemColors.Control
		Me.lbOverTimeHour.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbOverTimeHour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbOverTimeHour.Location = New System.Drawing.Point(256, 208)
		Me.lbOverTimeHour.Name = "lbOverTimeHour"
		Me.lbOverTimeHour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbOverTimeHour.Size = New System.Drawing.Size(33, 17)
		Me.lbOverTimeHour.TabIndex = 34
		Me.lbOverTimeHour.Text = "小时"
		'
		'lbOverTimeDay
		'
		Me.lbOverTimeDay.BackColor = System.Drawing.SystemColors.Control
		Me.lbOverTimeDay.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbOverTimeDay.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbOverTimeDay.Location = New System.Drawing.Point(152, 208)
		Me.lbOverTimeDay.Name = "lbOverTimeDay"
		Me.lbOverTimeDay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbOverTimeDay.Size = New System.Drawing.Size(17, 17)
		Me.lbOverTimeDay.TabIndex = 35
		Me.lbOverTimeDay.Text = "天"
		'
		'lbMsgForOverTime
		'
		Me.lbMsgForOverTime.AutoSize = True
		Me.lbMsgForOverTime.BackColor = System.Drawing.SystemColors.Control
		Me.lbMsgForOverTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbMsgForOverTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbMsgForOverTime.Location = New System.Drawing.Point(8, 268)
		Me.lbMsgForOverTime.Name = "lbMsgForOverTime"
		Me.lbMsgForOverTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbMsgForOverTime.Size = New System.Drawing.Size(53, 12)
		Me.lbMsgForOverTime.TabIndex = 42
		Me.lbMsgForOverTime.Text = "超期消息"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(8, 290)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(53, 12)
		Me.Label8.TabIndex = 45
		Me.Label8.Text = "完成消息"
		'
		'lvStepIns
		'
		Me.lvStepIns.AllowColumnReorder = True
		Me.lvStepIns.BackColor = System.Drawing.SystemColors.Window
		Me.lvStepIns.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lvStepIns.FullRowSelect = True
		Me.lvStepIns.Location = New System.Drawing.Point(5, 8)
		Me.lvStepIns.Name = "lvStepIns"
		Me.lvStepIns.Size = New System.Drawing.Size(433, 155)
		Me.lvStepIns.Sorted = False
		Me.lvStepIns.TabIndex = 3
		Me.lvStepIns.UseCompatibleStateImageBehavior = False
		Me.lvStepIns.View = System.Windows.Forms.View.Details
		Me.lvStepIns.VirtualFillListSize = 0
		'
		'btnSelectStepActor
		'
		Me.btnSelectStepActor.AutoSize = True
		Me.btnSelectStepActor.BackColor = System.Drawing.SystemColors.Control
		Me.btnSelectStepActor.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSelectStepActor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSelectStepActor.Location = New System.Drawing.Point(280, 181)
		Me.btnSelectStepActor.Name = "btnSelectStepActor"
		Me.btnSelectStepActor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSelectStepActor.Size = New System.Drawing.Size(153, 22)
		Me.btnSelectStepActor.TabIndex = 22
		Me.btnSelectStepActor.Text = "调整步骤负责人"
		Me.btnSelectStepActor.UseVisualStyleBackColor = False
		'
		'txtOverTimeHour
		'
		Me.txtOverTimeHour.AcceptsReturn = True
		Me.txtOverTimeHour.BackColor = System.Drawing.SystemColors.Window
		Me.txtOverTimeHour.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOverTimeHour.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOverTimeHour.Location = New System.Drawing.Point(168, 205)
		Me.txtOverTimeHour.MaxLength = 4
		Me.txtOverTimeHour.Name = "txtOverTimeHour"
		Me.txtOverTimeHour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOverTimeHour.Size = New System.Drawing.Size(81, 21)
		Me.txtOverTimeHour.TabIndex = 33
		Me.txtOverTimeHour.Tag = "7"
		Me.txtOverTimeHour.Text = "0"
		Me.txtOverTimeHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'CmdChangeStepOverTimeMsgInceptor
		'
		Me.CmdChangeStepOverTimeMsgInceptor.AutoSize = True
		Me.CmdChangeStepOverTimeMsgInceptor.BackColor = System.Drawing.SystemColors.Control
		Me.CmdChangeStepOverTimeMsgInceptor.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdChangeStepOverTimeMsgInceptor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdChangeStepOverTimeMsgInceptor.Location = New System.Drawing.Point(335, 268)
		Me.CmdChangeStepOverTimeMsgInceptor.Name = "CmdChangeStepOverTimeMsgInceptor"
		Me.CmdChangeStepOverTimeMsgInceptor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdChangeStepOverTimeMsgInceptor.Size = New System.Drawing.Size(99, 22)
		Me.CmdChangeStepOverTimeMsgInceptor.TabIndex = 43
		Me.CmdChangeStepOverTimeMsgInceptor.Text = "调整消息接收人"
		Me.CmdChangeStepOverTimeMsgInceptor.UseVisualStyleBackColor = False
		'
		'CmdChangeStepFinishMsgInceptor
		'
		Me.CmdChangeStepFinishMsgInceptor.AutoSize = True
		Me.CmdChangeStepFinishMsgInceptor.BackColor = System.Drawing.SystemColors.Control
		Me.CmdChangeStepFinishMsgInceptor.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdChangeStepFinishMsgInceptor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdChangeStepFinishMsgInceptor.Location = New System.Drawing.Point(335, 290)
		Me.CmdChangeStepFinishMsgInceptor.Name = "CmdChangeStepFinishMsgInceptor"
		Me.CmdChangeStepFinishMsgInceptor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdChangeStepFinishMsgInceptor.Size = New System.Drawing.Size(99, 22)
		Me.CmdChangeStepFinishMsgInceptor.TabIndex = 44
		Me.CmdChangeStepFinishMsgInceptor.Text = "调整消息接收人"
		Me.CmdChangeStepFinishMsgInceptor.UseVisualStyleBackColor = False
		'
		'txtOverTimeDay
		'
		Me.txtOverTimeDay.AcceptsReturn = True
		Me.txtOverTimeDay.BackColor = System.Drawing.SystemColors.Window
		Me.txtOverTimeDay.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOverTimeDay.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtOverTimeDay.Location = New System.Drawing.Point(63, 204)
		Me.txtOverTimeDay.MaxLength = 3
		Me.txtOverTimeDay.Name = "txtOverTimeDay"
		Me.txtOverTimeDay.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOverTimeDay.Size = New System.Drawing.Size(81, 21)
		Me.txtOverTimeDay.TabIndex = 46
		Me.txtOverTimeDay.Tag = "7"
		Me.txtOverTimeDay.Text = "0"
		Me.txtOverTimeDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtStepDesp
		'
		Me.txtStepDesp.AcceptsReturn = True
		Me.txtStepDesp.BackColor = System.Drawing.SystemColors.Window
		Me.txtStepDesp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStepDesp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStepDesp.Location = New System.Drawing.Point(63, 227)
		Me.txtStepDesp.MaxLength = 0
		Me.txtStepDesp.Multiline = True
		Me.txtStepDesp.Name = "txtStepDesp"
		Me.txtStepDesp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStepDesp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtStepDesp.Size = New System.Drawing.Size(369, 37)
		Me.txtStepDesp.TabIndex = 47
		Me.txtStepDesp.Tag = "5"
		'
		'txtStepName
		'
		Me.txtStepName.AcceptsReturn = True
		Me.txtStepName.BackColor = System.Drawing.SystemColors.Window
		Me.txtStepName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStepName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStepName.Location = New System.Drawing.Point(63, 181)
		Me.txtStepName.MaxLength = 0
		Me.txtStepName.Name = "txtStepName"
		Me.txtStepName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStepName.Size = New System.Drawing.Size(210, 21)
		Me.txtStepName.TabIndex = 48
		'
		'TxtStepOverTimeMsgInceptor
		'
		Me.TxtStepOverTimeMsgInceptor.AcceptsReturn = True
		Me.TxtStepOverTimeMsgInceptor.BackColor = System.Drawing.SystemColors.Window
		Me.TxtStepOverTimeMsgInceptor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtStepOverTimeMsgInceptor.Enabled = False
		Me.TxtStepOverTimeMsgInceptor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtStepOverTimeMsgInceptor.Location = New System.Drawing.Point(63, 268)
		Me.TxtStepOverTimeMsgInceptor.MaxLength = 0
		Me.TxtStepOverTimeMsgInceptor.Name = "TxtStepOverTimeMsgInceptor"
		Me.TxtStepOverTimeMsgInceptor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtStepOverTimeMsgInceptor.Size = New System.Drawing.Size(265, 21)
		Me.TxtStepOverTimeMsgInceptor.TabIndex = 49
		'
		'TxtStepFinishMsgInceptor
		'
		Me.TxtStepFinishMsgInceptor.AcceptsReturn = True
		Me.TxtStepFinishMsgInceptor.BackColor = System.Drawing.SystemColors.Window
		Me.TxtStepFinishMsgInceptor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtStepFinishMsgInceptor.Enabled = False
		Me.TxtStepFinishMsgInceptor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtStepFinishMsgInceptor.Location = New System.Drawing.Point(63, 290)
		Me.TxtStepFinishMsgInceptor.MaxLength = 0
		Me.TxtStepFinishMsgInceptor.Name = "TxtStepFinishMsgInceptor"
		Me.TxtStepFinishMsgInceptor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtStepFinishMsgInceptor.Size = New System.Drawing.Size(265, 21)
		Me.TxtStepFinishMsgInceptor.TabIndex = 50
		'
		'TabPageObj
		'
		Me.TabPageObj.Controls.Add(Me.CustomListViewObject)
		Me.TabPageObj.Location = New System.Drawing.Point(4, 22)
		Me.TabPageObj.Name = "TabPageObj"
		Me.TabPageObj.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageObj.Size = New System.Drawing.Size(441, 322)
		Me.TabPageObj.TabIndex = 2
		Me.TabPageObj.Text = "对象"
		Me.TabPageObj.UseVisualStyleBackColor = True
		'
		'CustomListViewObject
		'
		Me.CustomListViewObject.AllowColumnReorder = True
		Me.CustomListViewObject.BackColor = System.Drawing.SystemColors.Window
		Me.CustomListViewObject.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.objId, Me.objName, Me.objVer, Me.objType, Me.stepInstanceId, Me.creator})
		Me.CustomListViewObject.ContextMenuStrip = Me.ContextMenuStripWorkFlowObject
		Me.CustomListViewObject.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CustomListViewObject.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CustomListViewObject.FullRowSelect = True
		Me.CustomListViewObject.Location = New System.Drawing.Point(3, 3)
		Me.CustomListViewObject.Name = "CustomListViewObject"
		Me.CustomListViewObject.Size = New System.Drawing.Size(435, 316)
		Me.CustomListViewObject.Sorted = False
		Me.CustomListViewObject.TabIndex = 4
		Me.CustomListViewObject.UseCompatibleStateImageBehavior = False
		Me.CustomListViewObject.View = System.Windows.Forms.View.Details
		Me.CustomListViewObject.VirtualFillListSize = 0
		'
		'objId
		'
		Me.objId.Text = "代号"
		Me.objId.Width = 108
		'
		'objName
		'
		Me.objName.Text = "名称"
		Me.objName.Width = 142
		'
		'objVer
		'
		Me.objVer.Text = "版本"
		Me.objVer.Width = 57
		'
		'objType
		'
		Me.objType.Text = "类型名称"
		Me.objType.Width = 122
		'
		'stepInstanceId
		'
		Me.stepInstanceId.Text = "步骤代号"
		Me.stepInstanceId.Width = 100
		'
		'creator
		'
		Me.creator.Text = "增加人"
		'
		'ContextMenuStripWorkFlowObject
		'
		Me.ContextMenuStripWorkFlowObject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemAdd, Me.ToolStripMenuItemDelete})
		Me.ContextMenuStripWorkFlowObject.Name = "ContextMenuStripCorrelativeObject"
		Me.ContextMenuStripWorkFlowObject.Size = New System.Drawing.Size(95, 48)
		'
		'ToolStripMenuItemAdd
		'
		Me.ToolStripMenuItemAdd.Name = "ToolStripMenuItemAdd"
		Me.ToolStripMenuItemAdd.Size = New System.Drawing.Size(94, 22)
		Me.ToolStripMenuItemAdd.Text = "增加"
		'
		'ToolStripMenuItemDelete
		'
		Me.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete"
		Me.ToolStripMenuItemDelete.Size = New System.Drawing.Size(94, 22)
		Me.ToolStripMenuItemDelete.Text = "删除"
		'
		'TabPageReferencedDoc
		'
		Me.TabPageReferencedDoc.Controls.Add(Me.CustomListViewReferenceDoc)
		Me.TabPageReferencedDoc.Location = New System.Drawing.Point(4, 22)
		Me.TabPageReferencedDoc.Name = "TabPageReferencedDoc"
		Me.TabPageReferencedDoc.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPageReferencedDoc.Size = New System.Drawing.Size(441, 322)
		Me.TabPageReferencedDoc.TabIndex = 3
		Me.TabPageReferencedDoc.Text = "参考文档"
		Me.TabPageReferencedDoc.UseVisualStyleBackColor = True
		'
		'CustomListViewReferenceDoc
		'
		Me.CustomListViewReferenceDoc.AllowColumnReorder = True
		Me.CustomListViewReferenceDoc.BackColor = System.Drawing.SystemColors.Window
		Me.CustomListViewReferenceDoc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
		Me.CustomListViewReferenceDoc.ContextMenuStrip = Me.ContextMenuStripReferencedObject
		Me.CustomListViewReferenceDoc.Dock = System.Windows.Forms.DockStyle.Fill
		Me.CustomListViewReferenceDoc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CustomListViewReferenceDoc.FullRowSelect = True
		Me.CustomListViewReferenceDoc.Location = New System.Drawing.Point(3, 3)
		Me.CustomListViewReferenceDoc.Name = "CustomListViewReferenceDoc"
		Me.CustomListViewReferenceDoc.Size = New System.Drawing.Size(435, 316)
		Me.CustomListViewReferenceDoc.Sorted = False
		Me.CustomListViewReferenceDoc.TabIndex = 5
		Me.CustomListViewReferenceDoc.UseCompatibleStateImageBehavior = False
		Me.CustomListViewReferenceDoc.View = System.Windows.Forms.View.Details
		Me.CustomListViewReferenceDoc.VirtualFillListSize = 0
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "代号"
		Me.ColumnHeader1.Width = 108
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "名称"
		Me.ColumnHeader2.Width = 142
		'
		'ColumnHeader3
		'
		Me.ColumnHeader3.Text = "版本"
		Me.ColumnHeader3.Width = 57
		'
		'ColumnHeader4
		'
		Me.ColumnHeader4.Text = "类型名称"
		Me.ColumnHeader4.Width = 122
		'
		'ColumnHeader5
		'
		Me.ColumnHeader5.Text = "步骤代号"
		Me.ColumnHeader5.Width = 100
		'
		'ColumnHeader6
		'
		Me.ColumnHeader6.Text = "增加人"
		'
		'ContextMenuStripReferencedObject
		'
		Me.ContextMenuStripReferencedObject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemReferencedObjectAdd, Me.ToolStripMenuItemReferencedObjectDelete, Me.ToolStripSeparator1, Me.ToolStripMenuItemReferencedObjectView, Me.ToolStripMenuItemReferencedObjectDown})
		Me.ContextMenuStripReferencedObject.Name = "ContextMenuStripCorrelativeObject"
		Me.ContextMenuStripReferencedObject.Size = New System.Drawing.Size(153, 120)
		'
		'ToolStripMenuItemReferencedObjectAdd
		'
		Me.ToolStripMenuItemReferencedObjectAdd.Name = "ToolStripMenuItemReferencedObjectAdd"
		Me.ToolStripMenuItemReferencedObjectAdd.Size = New System.Drawing.Size(152, 22)
		Me.ToolStripMenuItemReferencedObjectAdd.Text = "增加"
		'
		'ToolStripMenuItemReferencedObjectDelete
		'
		Me.ToolStripMenuItemReferencedObjectDelete.Name = "ToolStripMenuItemReferencedObjectDelete"
		Me.ToolStripMenuItemReferencedObjectDelete.Size = New System.Drawing.Size(152, 22)
		Me.ToolStripMenuItemReferencedObjectDelete.Text = "删除"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
		'
		'ToolStripMenuItemReferencedObjectView
		'
		Me.ToolStripMenuItemReferencedObjectView.Name = "ToolStripMenuItemReferencedObjectView"
		Me.ToolStripMenuItemReferencedObjectView.Size = New System.Drawing.Size(152, 22)
		Me.ToolStripMenuItemReferencedObjectView.Text = "浏览"
		'
		'ToolStripMenuItemReferencedObjectDown
		'
		Me.ToolStripMenuItemReferencedObjectDown.Name = "ToolStripMenuItemReferencedObjectDown"
		Me.ToolStripMenuItemReferencedObjectDown.Size = New System.Drawing.Size(152, 22)
		Me.ToolStripMenuItemReferencedObjectDown.Text = "下载"
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnCancel.Location = New System.Drawing.Point(375, 358)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnCancel.Size = New System.Drawing.Size(73, 25)
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "取消(&C)"
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOK.Location = New System.Drawing.Point(290, 358)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOK.Size = New System.Drawing.Size(73, 25)
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "确定(&O)"
		Me.btnOK.UseVisualStyleBackColor = False
		'
		'FrmWorkFlowInstance
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(451, 394)
		Me.Controls.Add(Me.tabCtl)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(39, 90)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmWorkFlowInstance"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "提交流程"
		Me.tabCtl.ResumeLayout(False)
		Me.TabPageWorkFlowInstance.ResumeLayout(False)
		Me.TabPageWorkFlowInstance.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.frmOverTime.ResumeLayout(False)
		Me.frmOverTime.PerformLayout()
		Me.TabPageStepInstance.ResumeLayout(False)
		Me.TabPageStepInstance.PerformLayout()
		Me.TabPageObj.ResumeLayout(False)
		Me.ContextMenuStripWorkFlowObject.ResumeLayout(False)
		Me.TabPageReferencedDoc.ResumeLayout(False)
		Me.ContextMenuStripReferencedObject.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportOutPut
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GbStep1 = New System.Windows.Forms.GroupBox
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.CmbReportID = New System.Windows.Forms.ComboBox
        Me.CmdDEl = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.LstFieldSorting = New System.Windows.Forms.ListBox
        Me.LstFields = New System.Windows.Forms.ListBox
        Me.TxtReportRemark = New System.Windows.Forms.TextBox
        Me.TxtReportName = New System.Windows.Forms.TextBox
        Me.LbSort = New System.Windows.Forms.Label
        Me.LbOutPut = New System.Windows.Forms.Label
        Me.LbRemark = New System.Windows.Forms.Label
        Me.LbReportRemark = New System.Windows.Forms.Label
        Me.LbReportName = New System.Windows.Forms.Label
        Me.LbReportID = New System.Windows.Forms.Label
        Me.GbStep2 = New System.Windows.Forms.GroupBox
        Me.GbStep3 = New System.Windows.Forms.GroupBox
        Me.LvData = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.CmdOutPut = New System.Windows.Forms.Button
        Me.GbSign = New System.Windows.Forms.GroupBox
        Me.OptMix = New System.Windows.Forms.RadioButton
        Me.OptPrint = New System.Windows.Forms.RadioButton
        Me.OptHandScript = New System.Windows.Forms.RadioButton
        Me.OptNotSign = New System.Windows.Forms.RadioButton
        Me.ChkSelAll = New System.Windows.Forms.CheckBox
        Me.GbProcess = New System.Windows.Forms.GroupBox
        Me.ProBar = New System.Windows.Forms.ProgressBar
        Me.LbProcess = New System.Windows.Forms.Label
        Me.GbSerial = New System.Windows.Forms.GroupBox
        Me.ChkDiff = New System.Windows.Forms.CheckBox
        Me.ChkTopNod = New System.Windows.Forms.CheckBox
        Me.ChkConPrint = New System.Windows.Forms.CheckBox
        Me.GbChkPsm = New System.Windows.Forms.GroupBox
        Me.OptAllPart = New System.Windows.Forms.RadioButton
        Me.OptNotEffect = New System.Windows.Forms.RadioButton
        Me.OptEffect = New System.Windows.Forms.RadioButton
        Me.ChkHasSub = New System.Windows.Forms.CheckBox
        Me.ChkHasDoc = New System.Windows.Forms.CheckBox
        Me.GbCollection = New System.Windows.Forms.GroupBox
        Me.OptCondition = New System.Windows.Forms.RadioButton
        Me.OptDefault = New System.Windows.Forms.RadioButton
        Me.OptNot = New System.Windows.Forms.RadioButton
        Me.GbSum = New System.Windows.Forms.GroupBox
        Me.ChkSumNumber = New System.Windows.Forms.CheckBox
        Me.GbLayer = New System.Windows.Forms.GroupBox
        Me.CmbLayer = New System.Windows.Forms.ComboBox
        Me.OptComfirm = New System.Windows.Forms.RadioButton
        Me.OptAll = New System.Windows.Forms.RadioButton
        Me.OptOne = New System.Windows.Forms.RadioButton
        Me.CmbSAP = New System.Windows.Forms.ComboBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdNext = New System.Windows.Forms.Button
        Me.CmdPre = New System.Windows.Forms.Button
        Me.CmdTech = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GbStep1.SuspendLayout()
        Me.GbStep2.SuspendLayout()
        Me.GbStep3.SuspendLayout()
        Me.GbSign.SuspendLayout()
        Me.GbProcess.SuspendLayout()
        Me.GbSerial.SuspendLayout()
        Me.GbChkPsm.SuspendLayout()
        Me.GbCollection.SuspendLayout()
        Me.GbSum.SuspendLayout()
        Me.GbLayer.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GbStep1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GbStep2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmbSAP)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdNext)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdPre)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdTech)
        Me.SplitContainer1.Size = New System.Drawing.Size(657, 413)
        Me.SplitContainer1.SplitterDistance = 381
        Me.SplitContainer1.TabIndex = 0
        '
        'GbStep1
        '
        Me.GbStep1.Controls.Add(Me.VScroll1)
        Me.GbStep1.Controls.Add(Me.CmbReportID)
        Me.GbStep1.Controls.Add(Me.CmdDEl)
        Me.GbStep1.Controls.Add(Me.CmdAdd)
        Me.GbStep1.Controls.Add(Me.LstFieldSorting)
        Me.GbStep1.Controls.Add(Me.LstFields)
        Me.GbStep1.Controls.Add(Me.TxtReportRemark)
        Me.GbStep1.Controls.Add(Me.TxtReportName)
        Me.GbStep1.Controls.Add(Me.LbSort)
        Me.GbStep1.Controls.Add(Me.LbOutPut)
        Me.GbStep1.Controls.Add(Me.LbRemark)
        Me.GbStep1.Controls.Add(Me.LbReportRemark)
        Me.GbStep1.Controls.Add(Me.LbReportName)
        Me.GbStep1.Controls.Add(Me.LbReportID)
        Me.GbStep1.Location = New System.Drawing.Point(13, 14)
        Me.GbStep1.Name = "GbStep1"
        Me.GbStep1.Size = New System.Drawing.Size(631, 352)
        Me.GbStep1.TabIndex = 15
        Me.GbStep1.TabStop = False
        Me.GbStep1.Text = "GbStep1"
        '
        'VScroll1
        '
        Me.VScroll1.Location = New System.Drawing.Point(565, 176)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(23, 28)
        Me.VScroll1.TabIndex = 16
        '
        'CmbReportID
        '
        Me.CmbReportID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbReportID.FormattingEnabled = True
        Me.CmbReportID.Location = New System.Drawing.Point(104, 34)
        Me.CmbReportID.Name = "CmbReportID"
        Me.CmbReportID.Size = New System.Drawing.Size(208, 20)
        Me.CmbReportID.TabIndex = 15
        '
        'CmdDEl
        '
        Me.CmdDEl.Location = New System.Drawing.Point(303, 250)
        Me.CmdDEl.Name = "CmdDEl"
        Me.CmdDEl.Size = New System.Drawing.Size(64, 25)
        Me.CmdDEl.TabIndex = 12
        Me.CmdDEl.Text = " <<"
        Me.CmdDEl.UseVisualStyleBackColor = True
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(303, 220)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(64, 25)
        Me.CmdAdd.TabIndex = 11
        Me.CmdAdd.Text = " >>"
        Me.CmdAdd.UseVisualStyleBackColor = True
        '
        'LstFieldSorting
        '
        Me.LstFieldSorting.FormattingEnabled = True
        Me.LstFieldSorting.ItemHeight = 12
        Me.LstFieldSorting.Location = New System.Drawing.Point(378, 175)
        Me.LstFieldSorting.Name = "LstFieldSorting"
        Me.LstFieldSorting.Size = New System.Drawing.Size(187, 172)
        Me.LstFieldSorting.TabIndex = 10
        '
        'LstFields
        '
        Me.LstFields.FormattingEnabled = True
        Me.LstFields.ItemHeight = 12
        Me.LstFields.Location = New System.Drawing.Point(104, 174)
        Me.LstFields.Name = "LstFields"
        Me.LstFields.Size = New System.Drawing.Size(187, 172)
        Me.LstFields.TabIndex = 9
        '
        'TxtReportRemark
        '
        Me.TxtReportRemark.Enabled = False
        Me.TxtReportRemark.Location = New System.Drawing.Point(104, 102)
        Me.TxtReportRemark.Multiline = True
        Me.TxtReportRemark.Name = "TxtReportRemark"
        Me.TxtReportRemark.Size = New System.Drawing.Size(461, 57)
        Me.TxtReportRemark.TabIndex = 8
        '
        'TxtReportName
        '
        Me.TxtReportName.Enabled = False
        Me.TxtReportName.Location = New System.Drawing.Point(104, 67)
        Me.TxtReportName.Name = "TxtReportName"
        Me.TxtReportName.Size = New System.Drawing.Size(208, 21)
        Me.TxtReportName.TabIndex = 7
        '
        'LbSort
        '
        Me.LbSort.AutoSize = True
        Me.LbSort.Location = New System.Drawing.Point(315, 174)
        Me.LbSort.Name = "LbSort"
        Me.LbSort.Size = New System.Drawing.Size(65, 12)
        Me.LbSort.TabIndex = 5
        Me.LbSort.Text = "LbSort"
        '
        'LbOutPut
        '
        Me.LbOutPut.AutoSize = True
        Me.LbOutPut.Location = New System.Drawing.Point(33, 174)
        Me.LbOutPut.Name = "LbOutPut"
        Me.LbOutPut.Size = New System.Drawing.Size(65, 12)
        Me.LbOutPut.TabIndex = 4
        Me.LbOutPut.Text = "LboutPut"
        '
        'LbRemark
        '
        Me.LbRemark.Location = New System.Drawing.Point(23, 186)
        Me.LbRemark.Name = "LbRemark"
        Me.LbRemark.Size = New System.Drawing.Size(65, 77)
        Me.LbRemark.TabIndex = 3
        Me.LbRemark.Text = "Remark"
        Me.LbRemark.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbReportRemark
        '
        Me.LbReportRemark.AutoSize = True
        Me.LbReportRemark.Location = New System.Drawing.Point(33, 105)
        Me.LbReportRemark.Name = "LbReportRemark"
        Me.LbReportRemark.Size = New System.Drawing.Size(65, 12)
        Me.LbReportRemark.TabIndex = 2
        Me.LbReportRemark.Text = "Remark"
        '
        'LbReportName
        '
        Me.LbReportName.AutoSize = True
        Me.LbReportName.Location = New System.Drawing.Point(33, 70)
        Me.LbReportName.Name = "LbReportName"
        Me.LbReportName.Size = New System.Drawing.Size(65, 12)
        Me.LbReportName.TabIndex = 1
        Me.LbReportName.Text = "Remark"
        '
        'LbReportID
        '
        Me.LbReportID.AutoSize = True
        Me.LbReportID.Location = New System.Drawing.Point(33, 37)
        Me.LbReportID.Name = "LbReportID"
        Me.LbReportID.Size = New System.Drawing.Size(65, 12)
        Me.LbReportID.TabIndex = 0
        Me.LbReportID.Text = "Remark"
        '
        'GbStep2
        '
        Me.GbStep2.Controls.Add(Me.GbStep3)
        Me.GbStep2.Controls.Add(Me.GbProcess)
        Me.GbStep2.Controls.Add(Me.GbSerial)
        Me.GbStep2.Controls.Add(Me.GbChkPsm)
        Me.GbStep2.Controls.Add(Me.GbCollection)
        Me.GbStep2.Controls.Add(Me.GbSum)
        Me.GbStep2.Controls.Add(Me.GbLayer)
        Me.GbStep2.Location = New System.Drawing.Point(127, 3)
        Me.GbStep2.Name = "GbStep2"
        Me.GbStep2.Size = New System.Drawing.Size(631, 352)
        Me.GbStep2.TabIndex = 14
        Me.GbStep2.TabStop = False
        Me.GbStep2.Text = "GbStep2"
        '
        'GbStep3
        '
        Me.GbStep3.Controls.Add(Me.LvData)
        Me.GbStep3.Controls.Add(Me.CmdOutPut)
        Me.GbStep3.Controls.Add(Me.GbSign)
        Me.GbStep3.Controls.Add(Me.ChkSelAll)
        Me.GbStep3.Location = New System.Drawing.Point(42, 9)
        Me.GbStep3.Name = "GbStep3"
        Me.GbStep3.Size = New System.Drawing.Size(658, 352)
        Me.GbStep3.TabIndex = 1
        Me.GbStep3.TabStop = False
        Me.GbStep3.Text = "GbStep3"
        '
        'LvData
        '
        Me.LvData.FullRowSelect = True
        Me.LvData.GridLines = True
        Me.LvData.Location = New System.Drawing.Point(222, 78)
        Me.LvData.Name = "LvData"
        Me.LvData.Size = New System.Drawing.Size(238, 175)
        Me.LvData.Sorted = True
        Me.LvData.TabIndex = 5
        Me.LvData.UseCompatibleStateImageBehavior = False
        Me.LvData.View = System.Windows.Forms.View.Details
        '
        'CmdOutPut
        '
        Me.CmdOutPut.Location = New System.Drawing.Point(541, 306)
        Me.CmdOutPut.Name = "CmdOutPut"
        Me.CmdOutPut.Size = New System.Drawing.Size(80, 25)
        Me.CmdOutPut.TabIndex = 4
        Me.CmdOutPut.Text = "CmdOutPut"
        Me.CmdOutPut.UseVisualStyleBackColor = True
        '
        'GbSign
        '
        Me.GbSign.Controls.Add(Me.OptMix)
        Me.GbSign.Controls.Add(Me.OptPrint)
        Me.GbSign.Controls.Add(Me.OptHandScript)
        Me.GbSign.Controls.Add(Me.OptNotSign)
        Me.GbSign.Location = New System.Drawing.Point(198, 298)
        Me.GbSign.Name = "GbSign"
        Me.GbSign.Size = New System.Drawing.Size(337, 34)
        Me.GbSign.TabIndex = 2
        Me.GbSign.TabStop = False
        Me.GbSign.Text = "GbSign"
        '
        'OptMix
        '
        Me.OptMix.AutoSize = True
        Me.OptMix.Location = New System.Drawing.Point(264, 14)
        Me.OptMix.Name = "OptMix"
        Me.OptMix.Size = New System.Drawing.Size(47, 16)
        Me.OptMix.TabIndex = 3
        Me.OptMix.Text = "OptMix"
        Me.OptMix.UseVisualStyleBackColor = True
        '
        'OptPrint
        '
        Me.OptPrint.AutoSize = True
        Me.OptPrint.Location = New System.Drawing.Point(183, 14)
        Me.OptPrint.Name = "OptPrint"
        Me.OptPrint.Size = New System.Drawing.Size(59, 16)
        Me.OptPrint.TabIndex = 2
        Me.OptPrint.Text = "OptPrint"
        Me.OptPrint.UseVisualStyleBackColor = True
        '
        'OptHandScript
        '
        Me.OptHandScript.AutoSize = True
        Me.OptHandScript.Location = New System.Drawing.Point(98, 14)
        Me.OptHandScript.Name = "OptHandScript"
        Me.OptHandScript.Size = New System.Drawing.Size(59, 16)
        Me.OptHandScript.TabIndex = 1
        Me.OptHandScript.Text = "OptHand"
        Me.OptHandScript.UseVisualStyleBackColor = True
        '
        'OptNotSign
        '
        Me.OptNotSign.AutoSize = True
        Me.OptNotSign.Checked = True
        Me.OptNotSign.Location = New System.Drawing.Point(20, 14)
        Me.OptNotSign.Name = "OptNotSign"
        Me.OptNotSign.Size = New System.Drawing.Size(59, 16)
        Me.OptNotSign.TabIndex = 0
        Me.OptNotSign.TabStop = True
        Me.OptNotSign.Text = "OptNot"
        Me.OptNotSign.UseVisualStyleBackColor = True
        '
        'ChkSelAll
        '
        Me.ChkSelAll.AutoSize = True
        Me.ChkSelAll.Location = New System.Drawing.Point(22, 309)
        Me.ChkSelAll.Name = "ChkSelAll"
        Me.ChkSelAll.Size = New System.Drawing.Size(48, 16)
        Me.ChkSelAll.TabIndex = 1
        Me.ChkSelAll.Text = "选择"
        Me.ChkSelAll.UseVisualStyleBackColor = True
        '
        'GbProcess
        '
        Me.GbProcess.Controls.Add(Me.ProBar)
        Me.GbProcess.Controls.Add(Me.LbProcess)
        Me.GbProcess.Location = New System.Drawing.Point(6, 143)
        Me.GbProcess.Name = "GbProcess"
        Me.GbProcess.Size = New System.Drawing.Size(619, 66)
        Me.GbProcess.TabIndex = 18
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
        Me.LbProcess.Text = "正在执行操作，请等待"
        '
        'GbSerial
        '
        Me.GbSerial.Controls.Add(Me.ChkDiff)
        Me.GbSerial.Controls.Add(Me.ChkTopNod)
        Me.GbSerial.Controls.Add(Me.ChkConPrint)
        Me.GbSerial.Location = New System.Drawing.Point(23, 277)
        Me.GbSerial.Name = "GbSerial"
        Me.GbSerial.Size = New System.Drawing.Size(579, 50)
        Me.GbSerial.TabIndex = 4
        Me.GbSerial.TabStop = False
        Me.GbSerial.Text = "GbSerial"
        '
        'ChkDiff
        '
        Me.ChkDiff.AutoSize = True
        Me.ChkDiff.Location = New System.Drawing.Point(315, 23)
        Me.ChkDiff.Name = "ChkDiff"
        Me.ChkDiff.Size = New System.Drawing.Size(72, 16)
        Me.ChkDiff.TabIndex = 2
        Me.ChkDiff.Text = "ChkDiff"
        Me.ChkDiff.UseVisualStyleBackColor = True
        '
        'ChkTopNod
        '
        Me.ChkTopNod.AutoSize = True
        Me.ChkTopNod.Checked = True
        Me.ChkTopNod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkTopNod.Location = New System.Drawing.Point(165, 22)
        Me.ChkTopNod.Name = "ChkTopNod"
        Me.ChkTopNod.Size = New System.Drawing.Size(108, 16)
        Me.ChkTopNod.TabIndex = 1
        Me.ChkTopNod.Text = "CHKTopNod"
        Me.ChkTopNod.UseVisualStyleBackColor = True
        '
        'ChkConPrint
        '
        Me.ChkConPrint.AutoSize = True
        Me.ChkConPrint.Location = New System.Drawing.Point(28, 23)
        Me.ChkConPrint.Name = "ChkConPrint"
        Me.ChkConPrint.Size = New System.Drawing.Size(120, 16)
        Me.ChkConPrint.TabIndex = 0
        Me.ChkConPrint.Text = "ChkContinuous"
        Me.ChkConPrint.UseVisualStyleBackColor = True
        '
        'GbChkPsm
        '
        Me.GbChkPsm.Controls.Add(Me.OptAllPart)
        Me.GbChkPsm.Controls.Add(Me.OptNotEffect)
        Me.GbChkPsm.Controls.Add(Me.OptEffect)
        Me.GbChkPsm.Controls.Add(Me.ChkHasSub)
        Me.GbChkPsm.Controls.Add(Me.ChkHasDoc)
        Me.GbChkPsm.Location = New System.Drawing.Point(23, 206)
        Me.GbChkPsm.Name = "GbChkPsm"
        Me.GbChkPsm.Size = New System.Drawing.Size(579, 50)
        Me.GbChkPsm.TabIndex = 3
        Me.GbChkPsm.TabStop = False
        Me.GbChkPsm.Text = "GbChkPsm"
        '
        'OptAllPart
        '
        Me.OptAllPart.AutoSize = True
        Me.OptAllPart.Checked = True
        Me.OptAllPart.Location = New System.Drawing.Point(348, 20)
        Me.OptAllPart.Name = "OptAllPart"
        Me.OptAllPart.Size = New System.Drawing.Size(47, 16)
        Me.OptAllPart.TabIndex = 4
        Me.OptAllPart.TabStop = True
        Me.OptAllPart.Text = "OptAll"
        Me.OptAllPart.UseVisualStyleBackColor = True
        '
        'OptNotEffect
        '
        Me.OptNotEffect.AutoSize = True
        Me.OptNotEffect.Location = New System.Drawing.Point(261, 20)
        Me.OptNotEffect.Name = "OptNotEffect"
        Me.OptNotEffect.Size = New System.Drawing.Size(59, 16)
        Me.OptNotEffect.TabIndex = 3
        Me.OptNotEffect.TabStop = True
        Me.OptNotEffect.Text = "OptNot"
        Me.OptNotEffect.UseVisualStyleBackColor = True
        '
        'OptEffect
        '
        Me.OptEffect.AutoSize = True
        Me.OptEffect.Location = New System.Drawing.Point(186, 21)
        Me.OptEffect.Name = "OptEffect"
        Me.OptEffect.Size = New System.Drawing.Size(47, 16)
        Me.OptEffect.TabIndex = 2
        Me.OptEffect.TabStop = True
        Me.OptEffect.Text = "OptYes"
        Me.OptEffect.UseVisualStyleBackColor = True
        '
        'ChkHasSub
        '
        Me.ChkHasSub.AutoSize = True
        Me.ChkHasSub.Location = New System.Drawing.Point(108, 21)
        Me.ChkHasSub.Name = "ChkHasSub"
        Me.ChkHasSub.Size = New System.Drawing.Size(60, 16)
        Me.ChkHasSub.TabIndex = 1
        Me.ChkHasSub.Text = "nosub"
        Me.ChkHasSub.UseVisualStyleBackColor = True
        '
        'ChkHasDoc
        '
        Me.ChkHasDoc.AutoSize = True
        Me.ChkHasDoc.Location = New System.Drawing.Point(28, 23)
        Me.ChkHasDoc.Name = "ChkHasDoc"
        Me.ChkHasDoc.Size = New System.Drawing.Size(48, 16)
        Me.ChkHasDoc.TabIndex = 0
        Me.ChkHasDoc.Text = "nodoc"
        Me.ChkHasDoc.UseVisualStyleBackColor = True
        '
        'GbCollection
        '
        Me.GbCollection.Controls.Add(Me.OptCondition)
        Me.GbCollection.Controls.Add(Me.OptDefault)
        Me.GbCollection.Controls.Add(Me.OptNot)
        Me.GbCollection.Location = New System.Drawing.Point(23, 142)
        Me.GbCollection.Name = "GbCollection"
        Me.GbCollection.Size = New System.Drawing.Size(579, 50)
        Me.GbCollection.TabIndex = 2
        Me.GbCollection.TabStop = False
        Me.GbCollection.Text = "GbCollection"
        '
        'OptCondition
        '
        Me.OptCondition.AutoSize = True
        Me.OptCondition.Location = New System.Drawing.Point(315, 26)
        Me.OptCondition.Name = "OptCondition"
        Me.OptCondition.Size = New System.Drawing.Size(95, 16)
        Me.OptCondition.TabIndex = 2
        Me.OptCondition.TabStop = True
        Me.OptCondition.Text = "OptCondition"
        Me.OptCondition.UseVisualStyleBackColor = True
        '
        'OptDefault
        '
        Me.OptDefault.AutoSize = True
        Me.OptDefault.Checked = True
        Me.OptDefault.Location = New System.Drawing.Point(165, 26)
        Me.OptDefault.Name = "OptDefault"
        Me.OptDefault.Size = New System.Drawing.Size(119, 16)
        Me.OptDefault.TabIndex = 1
        Me.OptDefault.TabStop = True
        Me.OptDefault.Text = "OptDefault"
        Me.OptDefault.UseVisualStyleBackColor = True
        '
        'OptNot
        '
        Me.OptNot.AutoSize = True
        Me.OptNot.Location = New System.Drawing.Point(28, 26)
        Me.OptNot.Name = "OptNot"
        Me.OptNot.Size = New System.Drawing.Size(107, 16)
        Me.OptNot.TabIndex = 0
        Me.OptNot.TabStop = True
        Me.OptNot.Text = "OptNotCollect"
        Me.OptNot.UseVisualStyleBackColor = True
        '
        'GbSum
        '
        Me.GbSum.Controls.Add(Me.ChkSumNumber)
        Me.GbSum.Location = New System.Drawing.Point(23, 78)
        Me.GbSum.Name = "GbSum"
        Me.GbSum.Size = New System.Drawing.Size(579, 50)
        Me.GbSum.TabIndex = 1
        Me.GbSum.TabStop = False
        Me.GbSum.Text = "GbSum"
        '
        'ChkSumNumber
        '
        Me.ChkSumNumber.AutoSize = True
        Me.ChkSumNumber.Location = New System.Drawing.Point(29, 25)
        Me.ChkSumNumber.Name = "ChkSumNumber"
        Me.ChkSumNumber.Size = New System.Drawing.Size(156, 16)
        Me.ChkSumNumber.TabIndex = 0
        Me.ChkSumNumber.Text = "ChkSumNumber"
        Me.ChkSumNumber.UseVisualStyleBackColor = True
        '
        'GbLayer
        '
        Me.GbLayer.Controls.Add(Me.CmbLayer)
        Me.GbLayer.Controls.Add(Me.OptComfirm)
        Me.GbLayer.Controls.Add(Me.OptAll)
        Me.GbLayer.Controls.Add(Me.OptOne)
        Me.GbLayer.Location = New System.Drawing.Point(23, 20)
        Me.GbLayer.Name = "GbLayer"
        Me.GbLayer.Size = New System.Drawing.Size(579, 50)
        Me.GbLayer.TabIndex = 0
        Me.GbLayer.TabStop = False
        Me.GbLayer.Text = "GbLayer"
        '
        'CmbLayer
        '
        Me.CmbLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLayer.Enabled = False
        Me.CmbLayer.FormattingEnabled = True
        Me.CmbLayer.Location = New System.Drawing.Point(251, 19)
        Me.CmbLayer.Name = "CmbLayer"
        Me.CmbLayer.Size = New System.Drawing.Size(62, 20)
        Me.CmbLayer.TabIndex = 3
        '
        'OptComfirm
        '
        Me.OptComfirm.AutoSize = True
        Me.OptComfirm.Location = New System.Drawing.Point(186, 19)
        Me.OptComfirm.Name = "OptComfirm"
        Me.OptComfirm.Size = New System.Drawing.Size(59, 16)
        Me.OptComfirm.TabIndex = 2
        Me.OptComfirm.Text = "OptCon"
        Me.OptComfirm.UseVisualStyleBackColor = True
        '
        'OptAll
        '
        Me.OptAll.AutoSize = True
        Me.OptAll.Checked = True
        Me.OptAll.Location = New System.Drawing.Point(108, 19)
        Me.OptAll.Name = "OptAll"
        Me.OptAll.Size = New System.Drawing.Size(47, 16)
        Me.OptAll.TabIndex = 1
        Me.OptAll.TabStop = True
        Me.OptAll.Text = "OptAll"
        Me.OptAll.UseVisualStyleBackColor = True
        '
        'OptOne
        '
        Me.OptOne.AutoSize = True
        Me.OptOne.Location = New System.Drawing.Point(29, 21)
        Me.OptOne.Name = "OptOne"
        Me.OptOne.Size = New System.Drawing.Size(47, 16)
        Me.OptOne.TabIndex = 0
        Me.OptOne.Text = "OptOne"
        Me.OptOne.UseVisualStyleBackColor = True
        '
        'CmbSAP
        '
        Me.CmbSAP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSAP.FormattingEnabled = True
        Me.CmbSAP.Location = New System.Drawing.Point(7, 4)
        Me.CmbSAP.Name = "CmbSAP"
        Me.CmbSAP.Size = New System.Drawing.Size(107, 20)
        Me.CmbSAP.TabIndex = 9
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(574, 1)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(72, 25)
        Me.CmdCancel.TabIndex = 8
        Me.CmdCancel.Text = "CmdCancel"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdNext
        '
        Me.CmdNext.Location = New System.Drawing.Point(496, 1)
        Me.CmdNext.Name = "CmdNext"
        Me.CmdNext.Size = New System.Drawing.Size(73, 25)
        Me.CmdNext.TabIndex = 7
        Me.CmdNext.Text = "CmdNext"
        Me.CmdNext.UseVisualStyleBackColor = True
        '
        'CmdPre
        '
        Me.CmdPre.Location = New System.Drawing.Point(418, 1)
        Me.CmdPre.Name = "CmdPre"
        Me.CmdPre.Size = New System.Drawing.Size(73, 25)
        Me.CmdPre.TabIndex = 6
        Me.CmdPre.Text = "CmdPre"
        Me.CmdPre.UseVisualStyleBackColor = True
        '
        'CmdTech
        '
        Me.CmdTech.Location = New System.Drawing.Point(332, 2)
        Me.CmdTech.Name = "CmdTech"
        Me.CmdTech.Size = New System.Drawing.Size(80, 25)
        Me.CmdTech.TabIndex = 5
        Me.CmdTech.Text = "CmdTech"
        Me.CmdTech.UseVisualStyleBackColor = True
        Me.CmdTech.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FrmReportOutPut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(657, 413)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmReportOutPut"
        Me.Text = "FrmReportOutPut"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GbStep1.ResumeLayout(False)
        Me.GbStep1.PerformLayout()
        Me.GbStep2.ResumeLayout(False)
        Me.GbStep3.ResumeLayout(False)
        Me.GbStep3.PerformLayout()
        Me.GbSign.ResumeLayout(False)
        Me.GbSign.PerformLayout()
        Me.GbProcess.ResumeLayout(False)
        Me.GbProcess.PerformLayout()
        Me.GbSerial.ResumeLayout(False)
        Me.GbSerial.PerformLayout()
        Me.GbChkPsm.ResumeLayout(False)
        Me.GbChkPsm.PerformLayout()
        Me.GbCollection.ResumeLayout(False)
        Me.GbCollection.PerformLayout()
        Me.GbSum.ResumeLayout(False)
        Me.GbSum.PerformLayout()
        Me.GbLayer.ResumeLayout(False)
        Me.GbLayer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GbStep2 As System.Windows.Forms.GroupBox
    Friend WithEvents GbLayer As System.Windows.Forms.GroupBox
    Friend WithEvents CmbLayer As System.Windows.Forms.ComboBox
    Friend WithEvents OptComfirm As System.Windows.Forms.RadioButton
    Friend WithEvents OptAll As System.Windows.Forms.RadioButton
    Friend WithEvents OptOne As System.Windows.Forms.RadioButton
    Friend WithEvents GbSum As System.Windows.Forms.GroupBox
    Friend WithEvents ChkSumNumber As System.Windows.Forms.CheckBox
    Friend WithEvents GbCollection As System.Windows.Forms.GroupBox
    Friend WithEvents OptCondition As System.Windows.Forms.RadioButton
    Friend WithEvents OptDefault As System.Windows.Forms.RadioButton
    Friend WithEvents OptNot As System.Windows.Forms.RadioButton
    Friend WithEvents GbChkPsm As System.Windows.Forms.GroupBox
    Friend WithEvents OptAllPart As System.Windows.Forms.RadioButton
    Friend WithEvents OptNotEffect As System.Windows.Forms.RadioButton
    Friend WithEvents OptEffect As System.Windows.Forms.RadioButton
    Friend WithEvents ChkHasSub As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHasDoc As System.Windows.Forms.CheckBox
    Friend WithEvents GbSerial As System.Windows.Forms.GroupBox
    Friend WithEvents ChkDiff As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTopNod As System.Windows.Forms.CheckBox
    Friend WithEvents ChkConPrint As System.Windows.Forms.CheckBox
    Friend WithEvents GbStep3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdOutPut As System.Windows.Forms.Button
    Friend WithEvents GbSign As System.Windows.Forms.GroupBox
    Friend WithEvents ChkSelAll As System.Windows.Forms.CheckBox
    Friend WithEvents OptMix As System.Windows.Forms.RadioButton
    Friend WithEvents OptPrint As System.Windows.Forms.RadioButton
    Friend WithEvents OptHandScript As System.Windows.Forms.RadioButton
    Friend WithEvents OptNotSign As System.Windows.Forms.RadioButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CmbSAP As System.Windows.Forms.ComboBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdNext As System.Windows.Forms.Button
    Friend WithEvents CmdPre As System.Windows.Forms.Button
    Friend WithEvents CmdTech As System.Windows.Forms.Button
    Friend WithEvents GbProcess As System.Windows.Forms.GroupBox
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LbProcess As System.Windows.Forms.Label
    Friend WithEvents LvData As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents GbStep1 As System.Windows.Forms.GroupBox
    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents CmbReportID As System.Windows.Forms.ComboBox
    Friend WithEvents CmdDEl As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents LstFieldSorting As System.Windows.Forms.ListBox
    Friend WithEvents LstFields As System.Windows.Forms.ListBox
    Friend WithEvents TxtReportRemark As System.Windows.Forms.TextBox
    Friend WithEvents TxtReportName As System.Windows.Forms.TextBox
    Friend WithEvents LbSort As System.Windows.Forms.Label
    Friend WithEvents LbOutPut As System.Windows.Forms.Label
    Friend WithEvents LbRemark As System.Windows.Forms.Label
    Friend WithEvents LbReportRemark As System.Windows.Forms.Label
    Friend WithEvents LbReportName As System.Windows.Forms.Label
    Friend WithEvents LbReportID As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportOutPutDoc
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
        Me.GbStep2 = New System.Windows.Forms.GroupBox
        Me.ProBar = New System.Windows.Forms.ProgressBar
        Me.LbProcess = New System.Windows.Forms.Label
        Me.GbStep3 = New System.Windows.Forms.GroupBox
        Me.CheckBoxReduceSelect = New System.Windows.Forms.CheckBox
        Me.ComboBoxExt = New System.Windows.Forms.ComboBox
        Me.LabelPostfix = New System.Windows.Forms.Label
        Me.CheckBoxAddSelect = New System.Windows.Forms.CheckBox
        Me.LabelSelectMode = New System.Windows.Forms.Label
        Me.LvData = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.CmdOutputDoc = New System.Windows.Forms.Button
        Me.GbSign = New System.Windows.Forms.GroupBox
        Me.OptMix = New System.Windows.Forms.RadioButton
        Me.OptPrint = New System.Windows.Forms.RadioButton
        Me.OptHandScript = New System.Windows.Forms.RadioButton
        Me.OptNotSign = New System.Windows.Forms.RadioButton
        Me.CmbDocType = New System.Windows.Forms.ComboBox
        Me.LbDocSelection = New System.Windows.Forms.Label
        Me.GbStep1 = New System.Windows.Forms.GroupBox
        Me.CmbReportID = New System.Windows.Forms.ComboBox
        Me.GbStatus = New System.Windows.Forms.GroupBox
        Me.OptAll = New System.Windows.Forms.RadioButton
        Me.OptNotEffect = New System.Windows.Forms.RadioButton
        Me.OptEffect = New System.Windows.Forms.RadioButton
        Me.TxtReportRemark = New System.Windows.Forms.TextBox
        Me.TxtReportName = New System.Windows.Forms.TextBox
        Me.LbTxtRemark = New System.Windows.Forms.Label
        Me.LbReportName = New System.Windows.Forms.Label
        Me.LbReportID = New System.Windows.Forms.Label
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdNext = New System.Windows.Forms.Button
        Me.CmdPre = New System.Windows.Forms.Button
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GbStep2.SuspendLayout()
        Me.GbStep3.SuspendLayout()
        Me.GbSign.SuspendLayout()
        Me.GbStep1.SuspendLayout()
        Me.GbStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GbStep2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GbStep3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GbStep1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdNext)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdPre)
        Me.SplitContainer1.Size = New System.Drawing.Size(683, 413)
        Me.SplitContainer1.SplitterDistance = 374
        Me.SplitContainer1.TabIndex = 0
        '
        'GbStep2
        '
        Me.GbStep2.Controls.Add(Me.ProBar)
        Me.GbStep2.Controls.Add(Me.LbProcess)
        Me.GbStep2.Location = New System.Drawing.Point(23, 165)
        Me.GbStep2.Name = "GbStep2"
        Me.GbStep2.Size = New System.Drawing.Size(569, 62)
        Me.GbStep2.TabIndex = 10
        Me.GbStep2.TabStop = False
        Me.GbStep2.Visible = False
        '
        'ProBar
        '
        Me.ProBar.Location = New System.Drawing.Point(6, 36)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(557, 15)
        Me.ProBar.TabIndex = 1
        '
        'LbProcess
        '
        Me.LbProcess.AutoSize = True
        Me.LbProcess.Location = New System.Drawing.Point(6, 14)
        Me.LbProcess.Name = "LbProcess"
        Me.LbProcess.Size = New System.Drawing.Size(113, 12)
        Me.LbProcess.TabIndex = 0
        Me.LbProcess.Text = "正在组织数据......"
        '
        'GbStep3
        '
        Me.GbStep3.Controls.Add(Me.CheckBoxReduceSelect)
        Me.GbStep3.Controls.Add(Me.ComboBoxExt)
        Me.GbStep3.Controls.Add(Me.LabelPostfix)
        Me.GbStep3.Controls.Add(Me.CheckBoxAddSelect)
        Me.GbStep3.Controls.Add(Me.LabelSelectMode)
        Me.GbStep3.Controls.Add(Me.LvData)
        Me.GbStep3.Controls.Add(Me.CmdOutputDoc)
        Me.GbStep3.Controls.Add(Me.GbSign)
        Me.GbStep3.Controls.Add(Me.CmbDocType)
        Me.GbStep3.Controls.Add(Me.LbDocSelection)
        Me.GbStep3.Location = New System.Drawing.Point(50, 14)
        Me.GbStep3.Name = "GbStep3"
        Me.GbStep3.Size = New System.Drawing.Size(574, 288)
        Me.GbStep3.TabIndex = 9
        Me.GbStep3.TabStop = False
        Me.GbStep3.Text = "报表导出数据预览"
        Me.GbStep3.Visible = False
        '
        'CheckBoxReduceSelect
        '
        Me.CheckBoxReduceSelect.AutoSize = True
        Me.CheckBoxReduceSelect.Location = New System.Drawing.Point(147, 236)
        Me.CheckBoxReduceSelect.Name = "CheckBoxReduceSelect"
        Me.CheckBoxReduceSelect.Size = New System.Drawing.Size(48, 16)
        Me.CheckBoxReduceSelect.TabIndex = 10
        Me.CheckBoxReduceSelect.Text = "叠减"
        Me.CheckBoxReduceSelect.UseVisualStyleBackColor = True
        '
        'ComboBoxExt
        '
        Me.ComboBoxExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExt.FormattingEnabled = True
        Me.ComboBoxExt.Location = New System.Drawing.Point(204, 260)
        Me.ComboBoxExt.Name = "ComboBoxExt"
        Me.ComboBoxExt.Size = New System.Drawing.Size(74, 20)
        Me.ComboBoxExt.TabIndex = 8
        '
        'LabelPostfix
        '
        Me.LabelPostfix.AutoSize = True
        Me.LabelPostfix.Location = New System.Drawing.Point(151, 264)
        Me.LabelPostfix.Name = "LabelPostfix"
        Me.LabelPostfix.Size = New System.Drawing.Size(53, 12)
        Me.LabelPostfix.TabIndex = 9
        Me.LabelPostfix.Text = "后缀名："
        '
        'CheckBoxAddSelect
        '
        Me.CheckBoxAddSelect.AutoSize = True
        Me.CheckBoxAddSelect.Location = New System.Drawing.Point(93, 236)
        Me.CheckBoxAddSelect.Name = "CheckBoxAddSelect"
        Me.CheckBoxAddSelect.Size = New System.Drawing.Size(48, 16)
        Me.CheckBoxAddSelect.TabIndex = 7
        Me.CheckBoxAddSelect.Text = "叠加"
        Me.CheckBoxAddSelect.UseVisualStyleBackColor = True
        '
        'LabelSelectMode
        '
        Me.LabelSelectMode.AutoSize = True
        Me.LabelSelectMode.Location = New System.Drawing.Point(7, 237)
        Me.LabelSelectMode.Name = "LabelSelectMode"
        Me.LabelSelectMode.Size = New System.Drawing.Size(65, 12)
        Me.LabelSelectMode.TabIndex = 6
        Me.LabelSelectMode.Text = "选择方式："
        '
        'LvData
        '
        Me.LvData.AllowColumnReorder = True
        Me.LvData.CheckBoxes = True
        Me.LvData.FullRowSelect = True
        Me.LvData.GridLines = True
        Me.LvData.Location = New System.Drawing.Point(252, 29)
        Me.LvData.Name = "LvData"
        Me.LvData.Size = New System.Drawing.Size(135, 142)
        Me.LvData.Sorted = True
        Me.LvData.TabIndex = 5
        Me.LvData.UseCompatibleStateImageBehavior = False
        Me.LvData.View = System.Windows.Forms.View.Details
        Me.LvData.VirtualFillListSize = 0
        '
        'CmdOutputDoc
        '
        Me.CmdOutputDoc.Location = New System.Drawing.Point(485, 261)
        Me.CmdOutputDoc.Name = "CmdOutputDoc"
        Me.CmdOutputDoc.Size = New System.Drawing.Size(80, 25)
        Me.CmdOutputDoc.TabIndex = 4
        Me.CmdOutputDoc.Text = "导出图档(&O)"
        Me.CmdOutputDoc.UseVisualStyleBackColor = True
        Me.CmdOutputDoc.Visible = False
        '
        'GbSign
        '
        Me.GbSign.Controls.Add(Me.OptMix)
        Me.GbSign.Controls.Add(Me.OptPrint)
        Me.GbSign.Controls.Add(Me.OptHandScript)
        Me.GbSign.Controls.Add(Me.OptNotSign)
        Me.GbSign.Location = New System.Drawing.Point(284, 242)
        Me.GbSign.Name = "GbSign"
        Me.GbSign.Size = New System.Drawing.Size(294, 39)
        Me.GbSign.TabIndex = 3
        Me.GbSign.TabStop = False
        Me.GbSign.Text = "签名"
        '
        'OptMix
        '
        Me.OptMix.AutoSize = True
        Me.OptMix.Location = New System.Drawing.Point(239, 16)
        Me.OptMix.Name = "OptMix"
        Me.OptMix.Size = New System.Drawing.Size(47, 16)
        Me.OptMix.TabIndex = 3
        Me.OptMix.Text = "混合"
        Me.OptMix.UseVisualStyleBackColor = True
        '
        'OptPrint
        '
        Me.OptPrint.AutoSize = True
        Me.OptPrint.Location = New System.Drawing.Point(164, 16)
        Me.OptPrint.Name = "OptPrint"
        Me.OptPrint.Size = New System.Drawing.Size(59, 16)
        Me.OptPrint.TabIndex = 2
        Me.OptPrint.Text = "印刷体"
        Me.OptPrint.UseVisualStyleBackColor = True
        '
        'OptHandScript
        '
        Me.OptHandScript.AutoSize = True
        Me.OptHandScript.Location = New System.Drawing.Point(88, 16)
        Me.OptHandScript.Name = "OptHandScript"
        Me.OptHandScript.Size = New System.Drawing.Size(59, 16)
        Me.OptHandScript.TabIndex = 1
        Me.OptHandScript.Text = "手写体"
        Me.OptHandScript.UseVisualStyleBackColor = True
        '
        'OptNotSign
        '
        Me.OptNotSign.AutoSize = True
        Me.OptNotSign.Checked = True
        Me.OptNotSign.Location = New System.Drawing.Point(14, 16)
        Me.OptNotSign.Name = "OptNotSign"
        Me.OptNotSign.Size = New System.Drawing.Size(59, 16)
        Me.OptNotSign.TabIndex = 0
        Me.OptNotSign.TabStop = True
        Me.OptNotSign.Text = "不签名"
        Me.OptNotSign.UseVisualStyleBackColor = True
        '
        'CmbDocType
        '
        Me.CmbDocType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDocType.FormattingEnabled = True
        Me.CmbDocType.Location = New System.Drawing.Point(68, 260)
        Me.CmbDocType.Name = "CmbDocType"
        Me.CmbDocType.Size = New System.Drawing.Size(81, 20)
        Me.CmbDocType.TabIndex = 2
        '
        'LbDocSelection
        '
        Me.LbDocSelection.AutoSize = True
        Me.LbDocSelection.Location = New System.Drawing.Point(7, 264)
        Me.LbDocSelection.Name = "LbDocSelection"
        Me.LbDocSelection.Size = New System.Drawing.Size(65, 12)
        Me.LbDocSelection.TabIndex = 1
        Me.LbDocSelection.Text = "图档类型："
        '
        'GbStep1
        '
        Me.GbStep1.Controls.Add(Me.CmbReportID)
        Me.GbStep1.Controls.Add(Me.GbStatus)
        Me.GbStep1.Controls.Add(Me.TxtReportRemark)
        Me.GbStep1.Controls.Add(Me.TxtReportName)
        Me.GbStep1.Controls.Add(Me.LbTxtRemark)
        Me.GbStep1.Controls.Add(Me.LbReportName)
        Me.GbStep1.Controls.Add(Me.LbReportID)
        Me.GbStep1.Location = New System.Drawing.Point(225, 198)
        Me.GbStep1.Name = "GbStep1"
        Me.GbStep1.Size = New System.Drawing.Size(569, 287)
        Me.GbStep1.TabIndex = 1
        Me.GbStep1.TabStop = False
        Me.GbStep1.Text = "选择报表类型"
        '
        'CmbReportID
        '
        Me.CmbReportID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbReportID.FormattingEnabled = True
        Me.CmbReportID.Location = New System.Drawing.Point(156, 35)
        Me.CmbReportID.Name = "CmbReportID"
        Me.CmbReportID.Size = New System.Drawing.Size(243, 20)
        Me.CmbReportID.TabIndex = 16
        '
        'GbStatus
        '
        Me.GbStatus.Controls.Add(Me.OptAll)
        Me.GbStatus.Controls.Add(Me.OptNotEffect)
        Me.GbStatus.Controls.Add(Me.OptEffect)
        Me.GbStatus.Location = New System.Drawing.Point(156, 218)
        Me.GbStatus.Name = "GbStatus"
        Me.GbStatus.Size = New System.Drawing.Size(337, 44)
        Me.GbStatus.TabIndex = 6
        Me.GbStatus.TabStop = False
        Me.GbStatus.Text = "状态"
        '
        'OptAll
        '
        Me.OptAll.AutoSize = True
        Me.OptAll.Checked = True
        Me.OptAll.Location = New System.Drawing.Point(164, 20)
        Me.OptAll.Name = "OptAll"
        Me.OptAll.Size = New System.Drawing.Size(47, 16)
        Me.OptAll.TabIndex = 2
        Me.OptAll.TabStop = True
        Me.OptAll.Text = "全部"
        Me.OptAll.UseVisualStyleBackColor = True
        '
        'OptNotEffect
        '
        Me.OptNotEffect.AutoSize = True
        Me.OptNotEffect.Location = New System.Drawing.Point(87, 20)
        Me.OptNotEffect.Name = "OptNotEffect"
        Me.OptNotEffect.Size = New System.Drawing.Size(59, 16)
        Me.OptNotEffect.TabIndex = 1
        Me.OptNotEffect.Text = "未生效"
        Me.OptNotEffect.UseVisualStyleBackColor = True
        '
        'OptEffect
        '
        Me.OptEffect.AutoSize = True
        Me.OptEffect.Location = New System.Drawing.Point(20, 20)
        Me.OptEffect.Name = "OptEffect"
        Me.OptEffect.Size = New System.Drawing.Size(47, 16)
        Me.OptEffect.TabIndex = 0
        Me.OptEffect.Text = "生效"
        Me.OptEffect.UseVisualStyleBackColor = True
        '
        'TxtReportRemark
        '
        Me.TxtReportRemark.Enabled = False
        Me.TxtReportRemark.Location = New System.Drawing.Point(156, 107)
        Me.TxtReportRemark.Multiline = True
        Me.TxtReportRemark.Name = "TxtReportRemark"
        Me.TxtReportRemark.Size = New System.Drawing.Size(337, 102)
        Me.TxtReportRemark.TabIndex = 5
        '
        'TxtReportName
        '
        Me.TxtReportName.Enabled = False
        Me.TxtReportName.Location = New System.Drawing.Point(156, 69)
        Me.TxtReportName.Name = "TxtReportName"
        Me.TxtReportName.Size = New System.Drawing.Size(243, 21)
        Me.TxtReportName.TabIndex = 4
        '
        'LbTxtRemark
        '
        Me.LbTxtRemark.AutoSize = True
        Me.LbTxtRemark.Location = New System.Drawing.Point(81, 107)
        Me.LbTxtRemark.Name = "LbTxtRemark"
        Me.LbTxtRemark.Size = New System.Drawing.Size(65, 12)
        Me.LbTxtRemark.TabIndex = 2
        Me.LbTxtRemark.Text = "备    注："
        '
        'LbReportName
        '
        Me.LbReportName.AutoSize = True
        Me.LbReportName.Location = New System.Drawing.Point(81, 72)
        Me.LbReportName.Name = "LbReportName"
        Me.LbReportName.Size = New System.Drawing.Size(65, 12)
        Me.LbReportName.TabIndex = 1
        Me.LbReportName.Text = "报表名称："
        '
        'LbReportID
        '
        Me.LbReportID.AutoSize = True
        Me.LbReportID.Location = New System.Drawing.Point(81, 38)
        Me.LbReportID.Name = "LbReportID"
        Me.LbReportID.Size = New System.Drawing.Size(65, 12)
        Me.LbReportID.TabIndex = 0
        Me.LbReportID.Text = "报表代号："
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(490, 6)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "取消(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdNext
        '
        Me.CmdNext.Location = New System.Drawing.Point(412, 6)
        Me.CmdNext.Name = "CmdNext"
        Me.CmdNext.Size = New System.Drawing.Size(73, 25)
        Me.CmdNext.TabIndex = 1
        Me.CmdNext.Text = "下一步(&N)"
        Me.CmdNext.UseVisualStyleBackColor = True
        '
        'CmdPre
        '
        Me.CmdPre.Enabled = False
        Me.CmdPre.Location = New System.Drawing.Point(334, 6)
        Me.CmdPre.Name = "CmdPre"
        Me.CmdPre.Size = New System.Drawing.Size(73, 25)
        Me.CmdPre.TabIndex = 0
        Me.CmdPre.Text = "上一步(&P)"
        Me.CmdPre.UseVisualStyleBackColor = True
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFileDialog1"
        '
        'FrmReportOutPutDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 413)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmReportOutPutDoc"
        Me.Text = "图样目录导出向导"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GbStep2.ResumeLayout(False)
        Me.GbStep2.PerformLayout()
        Me.GbStep3.ResumeLayout(False)
        Me.GbStep3.PerformLayout()
        Me.GbSign.ResumeLayout(False)
        Me.GbSign.PerformLayout()
        Me.GbStep1.ResumeLayout(False)
        Me.GbStep1.PerformLayout()
        Me.GbStatus.ResumeLayout(False)
        Me.GbStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CmdPre As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdNext As System.Windows.Forms.Button
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GbStep3 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdOutputDoc As System.Windows.Forms.Button
    Friend WithEvents GbStep1 As System.Windows.Forms.GroupBox
    Friend WithEvents GbStatus As System.Windows.Forms.GroupBox
    Friend WithEvents OptAll As System.Windows.Forms.RadioButton
    Friend WithEvents OptNotEffect As System.Windows.Forms.RadioButton
    Friend WithEvents OptEffect As System.Windows.Forms.RadioButton
    Friend WithEvents TxtReportRemark As System.Windows.Forms.TextBox
    Friend WithEvents TxtReportName As System.Windows.Forms.TextBox
    Friend WithEvents LbTxtRemark As System.Windows.Forms.Label
    Friend WithEvents LbReportName As System.Windows.Forms.Label
    Friend WithEvents LbReportID As System.Windows.Forms.Label
    Friend WithEvents GbSign As System.Windows.Forms.GroupBox
    Friend WithEvents OptMix As System.Windows.Forms.RadioButton
    Friend WithEvents OptPrint As System.Windows.Forms.RadioButton
    Friend WithEvents OptHandScript As System.Windows.Forms.RadioButton
    Friend WithEvents OptNotSign As System.Windows.Forms.RadioButton
    Friend WithEvents CmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents LbDocSelection As System.Windows.Forms.Label
    Friend WithEvents GbStep2 As System.Windows.Forms.GroupBox
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LbProcess As System.Windows.Forms.Label
    Friend WithEvents CmbReportID As System.Windows.Forms.ComboBox
    Friend WithEvents LvData As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents CheckBoxAddSelect As System.Windows.Forms.CheckBox
    Friend WithEvents LabelSelectMode As System.Windows.Forms.Label
    Friend WithEvents ComboBoxExt As System.Windows.Forms.ComboBox
    Friend WithEvents LabelPostfix As System.Windows.Forms.Label
    Friend WithEvents CheckBoxReduceSelect As System.Windows.Forms.CheckBox
End Class

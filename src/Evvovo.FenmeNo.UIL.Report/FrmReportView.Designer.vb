<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportView
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CmbType = New System.Windows.Forms.ComboBox
        Me.LbCollection = New System.Windows.Forms.Label
        Me.TransType = New System.Windows.Forms.CheckBox
        Me.CmbClsId = New System.Windows.Forms.ComboBox
        Me.LbObject = New System.Windows.Forms.Label
        Me.TxtReportName = New System.Windows.Forms.TextBox
        Me.LbReportName = New System.Windows.Forms.Label
        Me.TxtReportID = New System.Windows.Forms.TextBox
        Me.LbReportID = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.chkReport = New System.Windows.Forms.CheckBox
        Me.CmbDot = New System.Windows.Forms.ComboBox
        Me.TxtRemark = New System.Windows.Forms.TextBox
        Me.LbDot = New System.Windows.Forms.Label
        Me.LbRemark = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.CmdDelAll = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdAddAll = New System.Windows.Forms.Button
        Me.LbOutPut = New System.Windows.Forms.Label
        Me.LbSelectable = New System.Windows.Forms.Label
        Me.LNow = New System.Windows.Forms.ListBox
        Me.LAll = New System.Windows.Forms.ListBox
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(652, 446)
        Me.SplitContainer1.SplitterDistance = 74
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CmbType)
        Me.Panel1.Controls.Add(Me.LbCollection)
        Me.Panel1.Controls.Add(Me.TransType)
        Me.Panel1.Controls.Add(Me.CmbClsId)
        Me.Panel1.Controls.Add(Me.LbObject)
        Me.Panel1.Controls.Add(Me.TxtReportName)
        Me.Panel1.Controls.Add(Me.LbReportName)
        Me.Panel1.Controls.Add(Me.TxtReportID)
        Me.Panel1.Controls.Add(Me.LbReportID)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(652, 74)
        Me.Panel1.TabIndex = 0
        '
        'CmbType
        '
        Me.CmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbType.FormattingEnabled = True
        Me.CmbType.Location = New System.Drawing.Point(406, 42)
        Me.CmbType.Name = "CmbType"
        Me.CmbType.Size = New System.Drawing.Size(189, 20)
        Me.CmbType.TabIndex = 8
        '
        'LbCollection
        '
        Me.LbCollection.AutoSize = True
        Me.LbCollection.Location = New System.Drawing.Point(335, 45)
        Me.LbCollection.Name = "LbCollection"
        Me.LbCollection.Size = New System.Drawing.Size(65, 12)
        Me.LbCollection.TabIndex = 7
        Me.LbCollection.Text = "汇总条件："
        '
        'TransType
        '
        Me.TransType.AutoSize = True
        Me.TransType.Location = New System.Drawing.Point(251, 44)
        Me.TransType.Name = "TransType"
        Me.TransType.Size = New System.Drawing.Size(48, 16)
        Me.TransType.TabIndex = 6
        Me.TransType.Text = "跨类"
        Me.TransType.UseVisualStyleBackColor = True
        '
        'CmbClsId
        '
        Me.CmbClsId.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbClsId.FormattingEnabled = True
        Me.CmbClsId.Location = New System.Drawing.Point(100, 42)
        Me.CmbClsId.Name = "CmbClsId"
        Me.CmbClsId.Size = New System.Drawing.Size(145, 20)
        Me.CmbClsId.TabIndex = 5
        '
        'LbObject
        '
        Me.LbObject.AutoSize = True
        Me.LbObject.Location = New System.Drawing.Point(36, 46)
        Me.LbObject.Name = "LbObject"
        Me.LbObject.Size = New System.Drawing.Size(65, 12)
        Me.LbObject.TabIndex = 4
        Me.LbObject.Text = "适用对象："
        '
        'TxtReportName
        '
        Me.TxtReportName.Location = New System.Drawing.Point(406, 11)
        Me.TxtReportName.Name = "TxtReportName"
        Me.TxtReportName.Size = New System.Drawing.Size(189, 21)
        Me.TxtReportName.TabIndex = 3
        '
        'LbReportName
        '
        Me.LbReportName.AutoSize = True
        Me.LbReportName.Location = New System.Drawing.Point(311, 14)
        Me.LbReportName.Name = "LbReportName"
        Me.LbReportName.Size = New System.Drawing.Size(89, 12)
        Me.LbReportName.TabIndex = 2
        Me.LbReportName.Text = "报表类型名称："
        '
        'TxtReportID
        '
        Me.TxtReportID.Location = New System.Drawing.Point(100, 11)
        Me.TxtReportID.Name = "TxtReportID"
        Me.TxtReportID.Size = New System.Drawing.Size(189, 21)
        Me.TxtReportID.TabIndex = 1
        '
        'LbReportID
        '
        Me.LbReportID.AutoSize = True
        Me.LbReportID.Location = New System.Drawing.Point(12, 14)
        Me.LbReportID.Name = "LbReportID"
        Me.LbReportID.Size = New System.Drawing.Size(89, 12)
        Me.LbReportID.TabIndex = 0
        Me.LbReportID.Text = "报表类型代号："
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkReport)
        Me.Panel2.Controls.Add(Me.CmbDot)
        Me.Panel2.Controls.Add(Me.TxtRemark)
        Me.Panel2.Controls.Add(Me.LbDot)
        Me.Panel2.Controls.Add(Me.LbRemark)
        Me.Panel2.Controls.Add(Me.CmdView)
        Me.Panel2.Controls.Add(Me.CmdCancel)
        Me.Panel2.Controls.Add(Me.CmdOk)
        Me.Panel2.Location = New System.Drawing.Point(0, 288)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(652, 83)
        Me.Panel2.TabIndex = 1
        '
        'chkReport
        '
        Me.chkReport.AutoSize = True
        Me.chkReport.Location = New System.Drawing.Point(258, 48)
        Me.chkReport.Name = "chkReport"
        Me.chkReport.Size = New System.Drawing.Size(72, 16)
        Me.chkReport.TabIndex = 8
        Me.chkReport.Text = "快速报表"
        Me.chkReport.UseVisualStyleBackColor = True
        '
        'CmbDot
        '
        Me.CmbDot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDot.FormattingEnabled = True
        Me.CmbDot.Location = New System.Drawing.Point(100, 46)
        Me.CmbDot.Name = "CmbDot"
        Me.CmbDot.Size = New System.Drawing.Size(145, 20)
        Me.CmbDot.TabIndex = 7
        '
        'TxtRemark
        '
        Me.TxtRemark.Location = New System.Drawing.Point(100, 14)
        Me.TxtRemark.Name = "TxtRemark"
        Me.TxtRemark.Size = New System.Drawing.Size(507, 21)
        Me.TxtRemark.TabIndex = 6
        '
        'LbDot
        '
        Me.LbDot.AutoSize = True
        Me.LbDot.Location = New System.Drawing.Point(29, 49)
        Me.LbDot.Name = "LbDot"
        Me.LbDot.Size = New System.Drawing.Size(65, 12)
        Me.LbDot.TabIndex = 5
        Me.LbDot.Text = "模板文件："
        '
        'LbRemark
        '
        Me.LbRemark.AutoSize = True
        Me.LbRemark.Location = New System.Drawing.Point(29, 17)
        Me.LbRemark.Name = "LbRemark"
        Me.LbRemark.Size = New System.Drawing.Size(65, 12)
        Me.LbRemark.TabIndex = 4
        Me.LbRemark.Text = "备    注："
        '
        'CmdView
        '
        Me.CmdView.Location = New System.Drawing.Point(372, 46)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(80, 25)
        Me.CmdView.TabIndex = 3
        Me.CmdView.Text = "浏览模板(&V)"
        Me.CmdView.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(535, 46)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "取 消(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(457, 46)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 1
        Me.CmdOk.Text = "确 定(&O)"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.VScroll1)
        Me.GroupBox1.Controls.Add(Me.CmdDelAll)
        Me.GroupBox1.Controls.Add(Me.CmdDel)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Controls.Add(Me.CmdAddAll)
        Me.GroupBox1.Controls.Add(Me.LbOutPut)
        Me.GroupBox1.Controls.Add(Me.LbSelectable)
        Me.GroupBox1.Controls.Add(Me.LNow)
        Me.GroupBox1.Controls.Add(Me.LAll)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(646, 282)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "选择打印输出项"
        '
        'VScroll1
        '
        Me.VScroll1.Location = New System.Drawing.Point(597, 42)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(25, 31)
        Me.VScroll1.TabIndex = 8
        '
        'CmdDelAll
        '
        Me.CmdDelAll.Location = New System.Drawing.Point(255, 179)
        Me.CmdDelAll.Name = "CmdDelAll"
        Me.CmdDelAll.Size = New System.Drawing.Size(85, 25)
        Me.CmdDelAll.TabIndex = 7
        Me.CmdDelAll.Text = "<< 全部删除"
        Me.CmdDelAll.UseVisualStyleBackColor = True
        '
        'CmdDel
        '
        Me.CmdDel.Location = New System.Drawing.Point(255, 148)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(85, 25)
        Me.CmdDel.TabIndex = 6
        Me.CmdDel.Text = "< 删除"
        Me.CmdDel.UseVisualStyleBackColor = True
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(255, 90)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(85, 25)
        Me.CmdAdd.TabIndex = 5
        Me.CmdAdd.Text = "    添加 > "
        Me.CmdAdd.UseVisualStyleBackColor = True
        '
        'CmdAddAll
        '
        Me.CmdAddAll.Location = New System.Drawing.Point(255, 59)
        Me.CmdAddAll.Name = "CmdAddAll"
        Me.CmdAddAll.Size = New System.Drawing.Size(85, 25)
        Me.CmdAddAll.TabIndex = 4
        Me.CmdAddAll.Text = "全部添加 >>"
        Me.CmdAddAll.UseVisualStyleBackColor = True
        '
        'LbOutPut
        '
        Me.LbOutPut.AutoSize = True
        Me.LbOutPut.Location = New System.Drawing.Point(347, 18)
        Me.LbOutPut.Name = "LbOutPut"
        Me.LbOutPut.Size = New System.Drawing.Size(53, 12)
        Me.LbOutPut.TabIndex = 3
        Me.LbOutPut.Text = "输出项："
        '
        'LbSelectable
        '
        Me.LbSelectable.AutoSize = True
        Me.LbSelectable.Location = New System.Drawing.Point(6, 18)
        Me.LbSelectable.Name = "LbSelectable"
        Me.LbSelectable.Size = New System.Drawing.Size(53, 12)
        Me.LbSelectable.TabIndex = 2
        Me.LbSelectable.Text = "可选项："
        '
        'LNow
        '
        Me.LNow.FormattingEnabled = True
        Me.LNow.ItemHeight = 12
        Me.LNow.Location = New System.Drawing.Point(351, 42)
        Me.LNow.Name = "LNow"
        Me.LNow.Size = New System.Drawing.Size(243, 232)
        Me.LNow.TabIndex = 1
        '
        'LAll
        '
        Me.LAll.FormattingEnabled = True
        Me.LAll.ItemHeight = 12
        Me.LAll.Location = New System.Drawing.Point(8, 41)
        Me.LAll.Name = "LAll"
        Me.LAll.Size = New System.Drawing.Size(236, 232)
        Me.LAll.TabIndex = 0
        '
        'FrmReportView
        '
        Me.AcceptButton = Me.CmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(652, 446)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmReportView"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LbObject As System.Windows.Forms.Label
    Friend WithEvents TxtReportName As System.Windows.Forms.TextBox
    Friend WithEvents LbReportName As System.Windows.Forms.Label
    Friend WithEvents TxtReportID As System.Windows.Forms.TextBox
    Friend WithEvents LbReportID As System.Windows.Forms.Label
    Friend WithEvents CmbType As System.Windows.Forms.ComboBox
    Friend WithEvents LbCollection As System.Windows.Forms.Label
    Friend WithEvents TransType As System.Windows.Forms.CheckBox
    Friend WithEvents CmbClsId As System.Windows.Forms.ComboBox
    Friend WithEvents LNow As System.Windows.Forms.ListBox
    Friend WithEvents LAll As System.Windows.Forms.ListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LbDot As System.Windows.Forms.Label
    Friend WithEvents LbRemark As System.Windows.Forms.Label
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents LbOutPut As System.Windows.Forms.Label
    Friend WithEvents LbSelectable As System.Windows.Forms.Label
    Friend WithEvents CmbDot As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemark As System.Windows.Forms.TextBox
    Friend WithEvents CmdDelAll As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdAddAll As System.Windows.Forms.Button
    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents chkReport As System.Windows.Forms.CheckBox
End Class

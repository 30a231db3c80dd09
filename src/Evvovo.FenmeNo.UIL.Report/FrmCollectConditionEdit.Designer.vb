<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCollectConditionEdit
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
        Me.TextBoxConditionName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ButtonParentheses = New System.Windows.Forms.Button
        Me.TxtValue = New System.Windows.Forms.TextBox
        Me.DtpValue = New System.Windows.Forms.DateTimePicker
        Me.CmbValue = New System.Windows.Forms.ComboBox
        Me.ButtonAdd = New System.Windows.Forms.Button
        Me.ComboBoxLogicOperator = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LbObject = New System.Windows.Forms.Label
        Me.LbPropertys = New System.Windows.Forms.Label
        Me.LbOperator = New System.Windows.Forms.Label
        Me.LbValue = New System.Windows.Forms.Label
        Me.CmbClsID = New System.Windows.Forms.ComboBox
        Me.CmbPartName = New System.Windows.Forms.ComboBox
        Me.CmbOperator = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListViewCollectCondition = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.ContextMenuEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.LabelRemind = New System.Windows.Forms.Label
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxConditionName
        '
        Me.TextBoxConditionName.Location = New System.Drawing.Point(112, 11)
        Me.TextBoxConditionName.Name = "TextBoxConditionName"
        Me.TextBoxConditionName.Size = New System.Drawing.Size(153, 21)
        Me.TextBoxConditionName.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "汇总条件名称："
        '
        'SplitContainer1
        '
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(15, 48)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Size = New System.Drawing.Size(503, 314)
        Me.SplitContainer1.SplitterDistance = 147
        Me.SplitContainer1.TabIndex = 24
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonParentheses)
        Me.GroupBox1.Controls.Add(Me.TxtValue)
        Me.GroupBox1.Controls.Add(Me.DtpValue)
        Me.GroupBox1.Controls.Add(Me.CmbValue)
        Me.GroupBox1.Controls.Add(Me.ButtonAdd)
        Me.GroupBox1.Controls.Add(Me.ComboBoxLogicOperator)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.LbObject)
        Me.GroupBox1.Controls.Add(Me.LbPropertys)
        Me.GroupBox1.Controls.Add(Me.LbOperator)
        Me.GroupBox1.Controls.Add(Me.LbValue)
        Me.GroupBox1.Controls.Add(Me.CmbClsID)
        Me.GroupBox1.Controls.Add(Me.CmbPartName)
        Me.GroupBox1.Controls.Add(Me.CmbOperator)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(503, 147)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "选择条件"
        '
        'ButtonParentheses
        '
        Me.ButtonParentheses.Location = New System.Drawing.Point(425, 118)
        Me.ButtonParentheses.Name = "ButtonParentheses"
        Me.ButtonParentheses.Size = New System.Drawing.Size(75, 23)
        Me.ButtonParentheses.TabIndex = 37
        Me.ButtonParentheses.Text = "加括号(&P)"
        Me.ButtonParentheses.UseVisualStyleBackColor = True
        '
        'TxtValue
        '
        Me.TxtValue.Location = New System.Drawing.Point(315, 55)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(160, 21)
        Me.TxtValue.TabIndex = 31
        '
        'DtpValue
        '
        Me.DtpValue.Location = New System.Drawing.Point(314, 56)
        Me.DtpValue.Name = "DtpValue"
        Me.DtpValue.Size = New System.Drawing.Size(162, 21)
        Me.DtpValue.TabIndex = 36
        Me.DtpValue.Visible = False
        '
        'CmbValue
        '
        Me.CmbValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbValue.FormattingEnabled = True
        Me.CmbValue.Location = New System.Drawing.Point(314, 58)
        Me.CmbValue.Name = "CmbValue"
        Me.CmbValue.Size = New System.Drawing.Size(162, 20)
        Me.CmbValue.TabIndex = 35
        Me.CmbValue.Visible = False
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Location = New System.Drawing.Point(349, 118)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAdd.TabIndex = 34
        Me.ButtonAdd.Text = "增加(&A)"
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'ComboBoxLogicOperator
        '
        Me.ComboBoxLogicOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLogicOperator.FormattingEnabled = True
        Me.ComboBoxLogicOperator.Items.AddRange(New Object() {"", "And", "Or"})
        Me.ComboBoxLogicOperator.Location = New System.Drawing.Point(104, 87)
        Me.ComboBoxLogicOperator.Name = "ComboBoxLogicOperator"
        Me.ComboBoxLogicOperator.Size = New System.Drawing.Size(126, 20)
        Me.ComboBoxLogicOperator.TabIndex = 33
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "逻辑运算符："
        '
        'LbObject
        '
        Me.LbObject.AutoSize = True
        Me.LbObject.Location = New System.Drawing.Point(30, 26)
        Me.LbObject.Name = "LbObject"
        Me.LbObject.Size = New System.Drawing.Size(65, 12)
        Me.LbObject.TabIndex = 24
        Me.LbObject.Text = "对象名称："
        '
        'LbPropertys
        '
        Me.LbPropertys.AutoSize = True
        Me.LbPropertys.Location = New System.Drawing.Point(243, 26)
        Me.LbPropertys.Name = "LbPropertys"
        Me.LbPropertys.Size = New System.Drawing.Size(65, 12)
        Me.LbPropertys.TabIndex = 25
        Me.LbPropertys.Text = "字段名称："
        '
        'LbOperator
        '
        Me.LbOperator.AutoSize = True
        Me.LbOperator.Location = New System.Drawing.Point(42, 57)
        Me.LbOperator.Name = "LbOperator"
        Me.LbOperator.Size = New System.Drawing.Size(53, 12)
        Me.LbOperator.TabIndex = 26
        Me.LbOperator.Text = "运算符："
        '
        'LbValue
        '
        Me.LbValue.AutoSize = True
        Me.LbValue.Location = New System.Drawing.Point(265, 57)
        Me.LbValue.Name = "LbValue"
        Me.LbValue.Size = New System.Drawing.Size(29, 12)
        Me.LbValue.TabIndex = 29
        Me.LbValue.Text = "值："
        '
        'CmbClsID
        '
        Me.CmbClsID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbClsID.FormattingEnabled = True
        Me.CmbClsID.Location = New System.Drawing.Point(104, 23)
        Me.CmbClsID.Name = "CmbClsID"
        Me.CmbClsID.Size = New System.Drawing.Size(126, 20)
        Me.CmbClsID.TabIndex = 27
        '
        'CmbPartName
        '
        Me.CmbPartName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPartName.FormattingEnabled = True
        Me.CmbPartName.Location = New System.Drawing.Point(314, 23)
        Me.CmbPartName.Name = "CmbPartName"
        Me.CmbPartName.Size = New System.Drawing.Size(160, 20)
        Me.CmbPartName.TabIndex = 28
        '
        'CmbOperator
        '
        Me.CmbOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperator.FormattingEnabled = True
        Me.CmbOperator.Location = New System.Drawing.Point(104, 55)
        Me.CmbOperator.Name = "CmbOperator"
        Me.CmbOperator.Size = New System.Drawing.Size(126, 20)
        Me.CmbOperator.TabIndex = 30
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListViewCollectCondition)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(503, 163)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "条件描述"
        '
        'ListViewCollectCondition
        '
        Me.ListViewCollectCondition.AllowColumnReorder = True
        Me.ListViewCollectCondition.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListViewCollectCondition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewCollectCondition.FullRowSelect = True
        Me.ListViewCollectCondition.GridLines = True
        Me.ListViewCollectCondition.Location = New System.Drawing.Point(3, 17)
        Me.ListViewCollectCondition.Name = "ListViewCollectCondition"
        Me.ListViewCollectCondition.Size = New System.Drawing.Size(497, 143)
        Me.ListViewCollectCondition.Sorted = True
        Me.ListViewCollectCondition.TabIndex = 23
        Me.ListViewCollectCondition.UseCompatibleStateImageBehavior = False
        Me.ListViewCollectCondition.View = System.Windows.Forms.View.Details
        Me.ListViewCollectCondition.VirtualFillListSize = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "逻辑运算符"
        Me.ColumnHeader1.Width = 90
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "条件"
        Me.ColumnHeader2.Width = 354
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(444, 368)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 26
        Me.CmdCancel.Text = "取消(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(366, 368)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 25
        Me.CmdOk.Text = "确定(&O)"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'ContextMenuEdit
        '
        Me.ContextMenuEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemDel})
        Me.ContextMenuEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuEdit.Size = New System.Drawing.Size(95, 26)
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemDel.Text = "删除"
        '
        'LabelRemind
        '
        Me.LabelRemind.AutoSize = True
        Me.LabelRemind.ForeColor = System.Drawing.Color.Red
        Me.LabelRemind.Location = New System.Drawing.Point(16, 368)
        Me.LabelRemind.Name = "LabelRemind"
        Me.LabelRemind.Size = New System.Drawing.Size(281, 12)
        Me.LabelRemind.TabIndex = 27
        Me.LabelRemind.Text = "操作提示：条件描述列表中可以进行右键删除操作。"
        '
        'FrmCollectConditionEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(525, 407)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.LabelRemind)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxConditionName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmCollectConditionEdit"
        Me.Text = "定义汇总条件"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ContextMenuEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxConditionName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbValue As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents ComboBoxLogicOperator As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    Friend WithEvents LbObject As System.Windows.Forms.Label
    Friend WithEvents LbPropertys As System.Windows.Forms.Label
    Friend WithEvents LbOperator As System.Windows.Forms.Label
    Friend WithEvents LbValue As System.Windows.Forms.Label
    Friend WithEvents CmbClsID As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPartName As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ListViewCollectCondition As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents ContextMenuEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabelRemind As System.Windows.Forms.Label
    Friend WithEvents ButtonParentheses As System.Windows.Forms.Button
End Class

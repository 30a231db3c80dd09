<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditCFGCondition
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdDEL = New System.Windows.Forms.Button
        Me.CmdInsert = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdDelNest = New System.Windows.Forms.Button
        Me.CmbValue = New System.Windows.Forms.ComboBox
        Me.CmbOperator = New System.Windows.Forms.ComboBox
        Me.CmbSpec = New System.Windows.Forms.ComboBox
        Me.CmbLogic = New System.Windows.Forms.ComboBox
        Me.CmbCfgGroup = New System.Windows.Forms.ComboBox
        Me.LboxSubCondition = New System.Windows.Forms.ListBox
        Me.CmdAddNest = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmbAssign = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtValue = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CmdDEL)
        Me.GroupBox1.Controls.Add(Me.CmdInsert)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Controls.Add(Me.CmdDelNest)
        Me.GroupBox1.Controls.Add(Me.CmbValue)
        Me.GroupBox1.Controls.Add(Me.CmbOperator)
        Me.GroupBox1.Controls.Add(Me.CmbSpec)
        Me.GroupBox1.Controls.Add(Me.CmbLogic)
        Me.GroupBox1.Controls.Add(Me.CmbCfgGroup)
        Me.GroupBox1.Controls.Add(Me.LboxSubCondition)
        Me.GroupBox1.Controls.Add(Me.CmdAddNest)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(609, 315)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "[配置子条件]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(369, 261)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "请选择配置变量值："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(223, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "请选择操作符："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 261)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "请选择配置项："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(223, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "请选择组："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 233)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "请选择配置变量组："
        '
        'CmdDEL
        '
        Me.CmdDEL.Location = New System.Drawing.Point(530, 284)
        Me.CmdDEL.Name = "CmdDEL"
        Me.CmdDEL.Size = New System.Drawing.Size(73, 25)
        Me.CmdDEL.TabIndex = 10
        Me.CmdDEL.Text = "删除(&D)"
        Me.CmdDEL.UseVisualStyleBackColor = True
        '
        'CmdInsert
        '
        Me.CmdInsert.Location = New System.Drawing.Point(454, 284)
        Me.CmdInsert.Name = "CmdInsert"
        Me.CmdInsert.Size = New System.Drawing.Size(73, 25)
        Me.CmdInsert.TabIndex = 9
        Me.CmdInsert.Text = "插入(&I)"
        Me.CmdInsert.UseVisualStyleBackColor = True
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(376, 284)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(73, 25)
        Me.CmdAdd.TabIndex = 8
        Me.CmdAdd.Text = "添加(&A)"
        Me.CmdAdd.UseVisualStyleBackColor = True
        '
        'CmdDelNest
        '
        Me.CmdDelNest.Location = New System.Drawing.Point(300, 284)
        Me.CmdDelNest.Name = "CmdDelNest"
        Me.CmdDelNest.Size = New System.Drawing.Size(73, 25)
        Me.CmdDelNest.TabIndex = 7
        Me.CmdDelNest.Text = "删除嵌套"
        Me.CmdDelNest.UseVisualStyleBackColor = True
        '
        'CmbValue
        '
        Me.CmbValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbValue.FormattingEnabled = True
        Me.CmbValue.Location = New System.Drawing.Point(488, 257)
        Me.CmbValue.Name = "CmbValue"
        Me.CmbValue.Size = New System.Drawing.Size(115, 20)
        Me.CmbValue.TabIndex = 6
        '
        'CmbOperator
        '
        Me.CmbOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperator.FormattingEnabled = True
        Me.CmbOperator.Location = New System.Drawing.Point(306, 257)
        Me.CmbOperator.Name = "CmbOperator"
        Me.CmbOperator.Size = New System.Drawing.Size(57, 20)
        Me.CmbOperator.TabIndex = 5
        '
        'CmbSpec
        '
        Me.CmbSpec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSpec.FormattingEnabled = True
        Me.CmbSpec.Location = New System.Drawing.Point(113, 257)
        Me.CmbSpec.Name = "CmbSpec"
        Me.CmbSpec.Size = New System.Drawing.Size(93, 20)
        Me.CmbSpec.TabIndex = 4
        '
        'CmbLogic
        '
        Me.CmbLogic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLogic.FormattingEnabled = True
        Me.CmbLogic.Location = New System.Drawing.Point(306, 227)
        Me.CmbLogic.Name = "CmbLogic"
        Me.CmbLogic.Size = New System.Drawing.Size(93, 20)
        Me.CmbLogic.TabIndex = 3
        '
        'CmbCfgGroup
        '
        Me.CmbCfgGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCfgGroup.FormattingEnabled = True
        Me.CmbCfgGroup.Location = New System.Drawing.Point(113, 227)
        Me.CmbCfgGroup.Name = "CmbCfgGroup"
        Me.CmbCfgGroup.Size = New System.Drawing.Size(93, 20)
        Me.CmbCfgGroup.TabIndex = 2
        '
        'LboxSubCondition
        '
        Me.LboxSubCondition.FormattingEnabled = True
        Me.LboxSubCondition.ItemHeight = 12
        Me.LboxSubCondition.Location = New System.Drawing.Point(7, 15)
        Me.LboxSubCondition.Name = "LboxSubCondition"
        Me.LboxSubCondition.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LboxSubCondition.Size = New System.Drawing.Size(596, 208)
        Me.LboxSubCondition.TabIndex = 1
        '
        'CmdAddNest
        '
        Me.CmdAddNest.Location = New System.Drawing.Point(223, 284)
        Me.CmdAddNest.Name = "CmdAddNest"
        Me.CmdAddNest.Size = New System.Drawing.Size(73, 25)
        Me.CmdAddNest.TabIndex = 0
        Me.CmdAddNest.Text = "添加嵌套"
        Me.CmdAddNest.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CmdOk.Location = New System.Drawing.Point(458, 325)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 1
        Me.CmdOk.Text = "确认(&O)"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(535, 325)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "取消(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmbAssign
        '
        Me.CmbAssign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAssign.FormattingEnabled = True
        Me.CmbAssign.Location = New System.Drawing.Point(47, 328)
        Me.CmbAssign.Name = "CmbAssign"
        Me.CmbAssign.Size = New System.Drawing.Size(93, 20)
        Me.CmbAssign.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 331)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "则："
        '
        'TxtValue
        '
        Me.TxtValue.Location = New System.Drawing.Point(146, 328)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(95, 21)
        Me.TxtValue.TabIndex = 17
        '
        'FrmEditCFGCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 357)
        Me.Controls.Add(Me.TxtValue)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmbAssign)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEditCFGCondition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "配置条件编辑"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbCfgGroup As System.Windows.Forms.ComboBox
    Friend WithEvents LboxSubCondition As System.Windows.Forms.ListBox
    Friend WithEvents CmdAddNest As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdDEL As System.Windows.Forms.Button
    Friend WithEvents CmdInsert As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdDelNest As System.Windows.Forms.Button
    Friend WithEvents CmbValue As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSpec As System.Windows.Forms.ComboBox
    Friend WithEvents CmbLogic As System.Windows.Forms.ComboBox
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmbAssign As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
End Class

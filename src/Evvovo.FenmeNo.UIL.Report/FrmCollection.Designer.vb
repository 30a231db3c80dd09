<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCollection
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
        Me.DtpValue = New System.Windows.Forms.DateTimePicker
        Me.TxtValue = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdClear = New System.Windows.Forms.Button
        Me.CmdAddOR = New System.Windows.Forms.Button
        Me.CmdAddAND = New System.Windows.Forms.Button
        Me.TxtDescription = New System.Windows.Forms.TextBox
        Me.CmbOperator = New System.Windows.Forms.ComboBox
        Me.CmbPartName = New System.Windows.Forms.ComboBox
        Me.CmbClsID = New System.Windows.Forms.ComboBox
        Me.CmbClassName = New System.Windows.Forms.ComboBox
        Me.LbCollection = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CmbValue = New System.Windows.Forms.ComboBox
        Me.LbDescription = New System.Windows.Forms.Label
        Me.LbValue = New System.Windows.Forms.Label
        Me.LbOperator = New System.Windows.Forms.Label
        Me.LbPropertys = New System.Windows.Forms.Label
        Me.LbObject = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DtpValue
        '
        Me.DtpValue.Location = New System.Drawing.Point(391, 34)
        Me.DtpValue.Name = "DtpValue"
        Me.DtpValue.Size = New System.Drawing.Size(162, 21)
        Me.DtpValue.TabIndex = 16
        Me.DtpValue.Visible = False
        '
        'TxtValue
        '
        Me.TxtValue.Location = New System.Drawing.Point(392, 35)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(160, 21)
        Me.TxtValue.TabIndex = 15
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(479, 218)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 14
        Me.CmdCancel.Text = "取消(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(401, 218)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 13
        Me.CmdOk.Text = "确定(&O)"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(315, 218)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(80, 25)
        Me.CmdClear.TabIndex = 12
        Me.CmdClear.Text = "清除描述(&L)"
        Me.CmdClear.UseVisualStyleBackColor = True
        '
        'CmdAddOR
        '
        Me.CmdAddOR.Location = New System.Drawing.Point(479, 65)
        Me.CmdAddOR.Name = "CmdAddOR"
        Me.CmdAddOR.Size = New System.Drawing.Size(73, 25)
        Me.CmdAddOR.TabIndex = 11
        Me.CmdAddOR.Text = "或者(&R)"
        Me.CmdAddOR.UseVisualStyleBackColor = True
        '
        'CmdAddAND
        '
        Me.CmdAddAND.Location = New System.Drawing.Point(401, 65)
        Me.CmdAddAND.Name = "CmdAddAND"
        Me.CmdAddAND.Size = New System.Drawing.Size(73, 25)
        Me.CmdAddAND.TabIndex = 10
        Me.CmdAddAND.Text = "并且(&N)"
        Me.CmdAddAND.UseVisualStyleBackColor = True
        '
        'TxtDescription
        '
        Me.TxtDescription.BackColor = System.Drawing.Color.White
        Me.TxtDescription.Enabled = False
        Me.TxtDescription.Location = New System.Drawing.Point(1, 96)
        Me.TxtDescription.Multiline = True
        Me.TxtDescription.Name = "TxtDescription"
        Me.TxtDescription.Size = New System.Drawing.Size(554, 112)
        Me.TxtDescription.TabIndex = 8
        '
        'CmbOperator
        '
        Me.CmbOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOperator.FormattingEnabled = True
        Me.CmbOperator.Location = New System.Drawing.Point(265, 36)
        Me.CmbOperator.Name = "CmbOperator"
        Me.CmbOperator.Size = New System.Drawing.Size(83, 20)
        Me.CmbOperator.TabIndex = 4
        '
        'CmbPartName
        '
        Me.CmbPartName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPartName.FormattingEnabled = True
        Me.CmbPartName.Location = New System.Drawing.Point(72, 37)
        Me.CmbPartName.Name = "CmbPartName"
        Me.CmbPartName.Size = New System.Drawing.Size(126, 20)
        Me.CmbPartName.TabIndex = 3
        '
        'CmbClsID
        '
        Me.CmbClsID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbClsID.FormattingEnabled = True
        Me.CmbClsID.Location = New System.Drawing.Point(72, 3)
        Me.CmbClsID.Name = "CmbClsID"
        Me.CmbClsID.Size = New System.Drawing.Size(126, 20)
        Me.CmbClsID.TabIndex = 2
        '
        'CmbClassName
        '
        Me.CmbClassName.FormattingEnabled = True
        Me.CmbClassName.Location = New System.Drawing.Point(74, 11)
        Me.CmbClassName.Name = "CmbClassName"
        Me.CmbClassName.Size = New System.Drawing.Size(126, 20)
        Me.CmbClassName.TabIndex = 1
        '
        'LbCollection
        '
        Me.LbCollection.AutoSize = True
        Me.LbCollection.Location = New System.Drawing.Point(3, 14)
        Me.LbCollection.Name = "LbCollection"
        Me.LbCollection.Size = New System.Drawing.Size(65, 12)
        Me.LbCollection.TabIndex = 0
        Me.LbCollection.Text = "汇总类型："
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CmdDelete)
        Me.Panel1.Controls.Add(Me.CmbClassName)
        Me.Panel1.Controls.Add(Me.LbCollection)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 44)
        Me.Panel1.TabIndex = 0
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(214, 9)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(80, 25)
        Me.CmdDelete.TabIndex = 2
        Me.CmdDelete.Text = "删除类型(&D)"
        Me.CmdDelete.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.CmbValue)
        Me.Panel2.Controls.Add(Me.DtpValue)
        Me.Panel2.Controls.Add(Me.TxtValue)
        Me.Panel2.Controls.Add(Me.CmdCancel)
        Me.Panel2.Controls.Add(Me.CmdOk)
        Me.Panel2.Controls.Add(Me.CmdClear)
        Me.Panel2.Controls.Add(Me.CmdAddOR)
        Me.Panel2.Controls.Add(Me.CmdAddAND)
        Me.Panel2.Controls.Add(Me.TxtDescription)
        Me.Panel2.Controls.Add(Me.CmbOperator)
        Me.Panel2.Controls.Add(Me.CmbPartName)
        Me.Panel2.Controls.Add(Me.CmbClsID)
        Me.Panel2.Controls.Add(Me.LbDescription)
        Me.Panel2.Controls.Add(Me.LbValue)
        Me.Panel2.Controls.Add(Me.LbOperator)
        Me.Panel2.Controls.Add(Me.LbPropertys)
        Me.Panel2.Controls.Add(Me.LbObject)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(560, 254)
        Me.Panel2.TabIndex = 0
        '
        'CmbValue
        '
        Me.CmbValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbValue.FormattingEnabled = True
        Me.CmbValue.Location = New System.Drawing.Point(391, 35)
        Me.CmbValue.Name = "CmbValue"
        Me.CmbValue.Size = New System.Drawing.Size(162, 20)
        Me.CmbValue.TabIndex = 5
        Me.CmbValue.Visible = False
        '
        'LbDescription
        '
        Me.LbDescription.AutoSize = True
        Me.LbDescription.Location = New System.Drawing.Point(3, 74)
        Me.LbDescription.Name = "LbDescription"
        Me.LbDescription.Size = New System.Drawing.Size(41, 12)
        Me.LbDescription.TabIndex = 4
        Me.LbDescription.Text = "描述："
        '
        'LbValue
        '
        Me.LbValue.AutoSize = True
        Me.LbValue.Location = New System.Drawing.Point(362, 40)
        Me.LbValue.Name = "LbValue"
        Me.LbValue.Size = New System.Drawing.Size(29, 12)
        Me.LbValue.TabIndex = 3
        Me.LbValue.Text = "值："
        '
        'LbOperator
        '
        Me.LbOperator.AutoSize = True
        Me.LbOperator.Location = New System.Drawing.Point(210, 40)
        Me.LbOperator.Name = "LbOperator"
        Me.LbOperator.Size = New System.Drawing.Size(53, 12)
        Me.LbOperator.TabIndex = 2
        Me.LbOperator.Text = "运算符："
        '
        'LbPropertys
        '
        Me.LbPropertys.AutoSize = True
        Me.LbPropertys.Location = New System.Drawing.Point(3, 41)
        Me.LbPropertys.Name = "LbPropertys"
        Me.LbPropertys.Size = New System.Drawing.Size(65, 12)
        Me.LbPropertys.TabIndex = 1
        Me.LbPropertys.Text = "字段名称："
        '
        'LbObject
        '
        Me.LbObject.AutoSize = True
        Me.LbObject.Location = New System.Drawing.Point(3, 10)
        Me.LbObject.Name = "LbObject"
        Me.LbObject.Size = New System.Drawing.Size(65, 12)
        Me.LbObject.TabIndex = 0
        Me.LbObject.Text = "对象名称："
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.SplitContainer1.Size = New System.Drawing.Size(560, 302)
        Me.SplitContainer1.SplitterDistance = 44
        Me.SplitContainer1.TabIndex = 1
        '
        'FrmCollection
        '
        Me.AcceptButton = Me.CmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(560, 302)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmCollection"
        Me.Text = "定义汇总条件"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LbObject As System.Windows.Forms.Label
    Friend WithEvents LbPropertys As System.Windows.Forms.Label
    Friend WithEvents LbOperator As System.Windows.Forms.Label
    Friend WithEvents LbValue As System.Windows.Forms.Label
    Friend WithEvents LbDescription As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LbCollection As System.Windows.Forms.Label
    Friend WithEvents CmbClassName As System.Windows.Forms.ComboBox
    Friend WithEvents CmbClsID As System.Windows.Forms.ComboBox
    Friend WithEvents CmbPartName As System.Windows.Forms.ComboBox
    Friend WithEvents CmbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDescription As System.Windows.Forms.TextBox
    Friend WithEvents CmdAddAND As System.Windows.Forms.Button
    Friend WithEvents CmdAddOR As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    Friend WithEvents DtpValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbValue As System.Windows.Forms.ComboBox

End Class

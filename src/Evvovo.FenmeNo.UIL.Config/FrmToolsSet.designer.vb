<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmToolsSet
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LabelIntegrateTypeSelect = New System.Windows.Forms.Label
        Me.RadioButtonK3 = New System.Windows.Forms.RadioButton
        Me.RadioButtonU8 = New System.Windows.Forms.RadioButton
        Me.ButtonApply = New System.Windows.Forms.Button
        Me.CheckBoxStart = New System.Windows.Forms.CheckBox
        Me.ButtonOpenFile = New System.Windows.Forms.Button
        Me.TextBoxFilePath = New System.Windows.Forms.TextBox
        Me.ButtonUpFile = New System.Windows.Forms.Button
        Me.ButtonDownFile = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveFileDialogIntegration = New System.Windows.Forms.SaveFileDialog
        Me.RadioButtonTable = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonTable)
        Me.GroupBox1.Controls.Add(Me.LabelIntegrateTypeSelect)
        Me.GroupBox1.Controls.Add(Me.RadioButtonK3)
        Me.GroupBox1.Controls.Add(Me.RadioButtonU8)
        Me.GroupBox1.Controls.Add(Me.ButtonApply)
        Me.GroupBox1.Controls.Add(Me.CheckBoxStart)
        Me.GroupBox1.Controls.Add(Me.ButtonOpenFile)
        Me.GroupBox1.Controls.Add(Me.TextBoxFilePath)
        Me.GroupBox1.Controls.Add(Me.ButtonUpFile)
        Me.GroupBox1.Controls.Add(Me.ButtonDownFile)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(603, 187)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ERP集成设置"
        '
        'LabelIntegrateTypeSelect
        '
        Me.LabelIntegrateTypeSelect.AutoSize = True
        Me.LabelIntegrateTypeSelect.BackColor = System.Drawing.Color.Transparent
        Me.LabelIntegrateTypeSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelIntegrateTypeSelect.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIntegrateTypeSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelIntegrateTypeSelect.Location = New System.Drawing.Point(24, 56)
        Me.LabelIntegrateTypeSelect.Name = "LabelIntegrateTypeSelect"
        Me.LabelIntegrateTypeSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelIntegrateTypeSelect.Size = New System.Drawing.Size(137, 12)
        Me.LabelIntegrateTypeSelect.TabIndex = 102
        Me.LabelIntegrateTypeSelect.Text = "导出数据存储方式选择："
        '
        'RadioButtonK3
        '
        Me.RadioButtonK3.AutoSize = True
        Me.RadioButtonK3.Checked = True
        Me.RadioButtonK3.Location = New System.Drawing.Point(183, 54)
        Me.RadioButtonK3.Name = "RadioButtonK3"
        Me.RadioButtonK3.Size = New System.Drawing.Size(53, 16)
        Me.RadioButtonK3.TabIndex = 100
        Me.RadioButtonK3.TabStop = True
        Me.RadioButtonK3.Text = "Excel"
        Me.RadioButtonK3.UseVisualStyleBackColor = True
        '
        'RadioButtonU8
        '
        Me.RadioButtonU8.AutoSize = True
        Me.RadioButtonU8.Location = New System.Drawing.Point(279, 56)
        Me.RadioButtonU8.Name = "RadioButtonU8"
        Me.RadioButtonU8.Size = New System.Drawing.Size(41, 16)
        Me.RadioButtonU8.TabIndex = 101
        Me.RadioButtonU8.TabStop = True
        Me.RadioButtonU8.Text = "XML"
        Me.RadioButtonU8.UseVisualStyleBackColor = True
        '
        'ButtonApply
        '
        Me.ButtonApply.AutoSize = True
        Me.ButtonApply.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonApply.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonApply.Location = New System.Drawing.Point(460, 136)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonApply.Size = New System.Drawing.Size(77, 25)
        Me.ButtonApply.TabIndex = 99
        Me.ButtonApply.Text = "应用(&A)"
        Me.ButtonApply.UseVisualStyleBackColor = False
        '
        'CheckBoxStart
        '
        Me.CheckBoxStart.AutoSize = True
        Me.CheckBoxStart.Location = New System.Drawing.Point(25, 20)
        Me.CheckBoxStart.Name = "CheckBoxStart"
        Me.CheckBoxStart.Size = New System.Drawing.Size(120, 16)
        Me.CheckBoxStart.TabIndex = 98
        Me.CheckBoxStart.Text = "启动ERP/CAPP集成"
        Me.CheckBoxStart.UseVisualStyleBackColor = True
        '
        'ButtonOpenFile
        '
        Me.ButtonOpenFile.AutoSize = True
        Me.ButtonOpenFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOpenFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonOpenFile.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOpenFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonOpenFile.Location = New System.Drawing.Point(197, 136)
        Me.ButtonOpenFile.Name = "ButtonOpenFile"
        Me.ButtonOpenFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonOpenFile.Size = New System.Drawing.Size(81, 25)
        Me.ButtonOpenFile.TabIndex = 97
        Me.ButtonOpenFile.Text = "选择文件(&O)"
        Me.ButtonOpenFile.UseVisualStyleBackColor = False
        '
        'TextBoxFilePath
        '
        Me.TextBoxFilePath.AcceptsReturn = True
        Me.TextBoxFilePath.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxFilePath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxFilePath.Enabled = False
        Me.TextBoxFilePath.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxFilePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxFilePath.Location = New System.Drawing.Point(117, 93)
        Me.TextBoxFilePath.MaxLength = 0
        Me.TextBoxFilePath.Name = "TextBoxFilePath"
        Me.TextBoxFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxFilePath.Size = New System.Drawing.Size(420, 21)
        Me.TextBoxFilePath.TabIndex = 95
        '
        'ButtonUpFile
        '
        Me.ButtonUpFile.AutoSize = True
        Me.ButtonUpFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonUpFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonUpFile.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonUpFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonUpFile.Location = New System.Drawing.Point(289, 136)
        Me.ButtonUpFile.Name = "ButtonUpFile"
        Me.ButtonUpFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonUpFile.Size = New System.Drawing.Size(77, 25)
        Me.ButtonUpFile.TabIndex = 94
        Me.ButtonUpFile.Text = "上传(&U)"
        Me.ButtonUpFile.UseVisualStyleBackColor = False
        '
        'ButtonDownFile
        '
        Me.ButtonDownFile.AutoSize = True
        Me.ButtonDownFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDownFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonDownFile.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDownFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonDownFile.Location = New System.Drawing.Point(377, 136)
        Me.ButtonDownFile.Name = "ButtonDownFile"
        Me.ButtonDownFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonDownFile.Size = New System.Drawing.Size(77, 25)
        Me.ButtonDownFile.TabIndex = 93
        Me.ButtonDownFile.Text = "下载(&D)"
        Me.ButtonDownFile.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(25, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "集成文件路径："
        '
        'RadioButtonTable
        '
        Me.RadioButtonTable.AutoSize = True
        Me.RadioButtonTable.Location = New System.Drawing.Point(363, 56)
        Me.RadioButtonTable.Name = "RadioButtonTable"
        Me.RadioButtonTable.Size = New System.Drawing.Size(77, 16)
        Me.RadioButtonTable.TabIndex = 103
        Me.RadioButtonTable.TabStop = True
        Me.RadioButtonTable.Text = "PDM中间表"
        Me.RadioButtonTable.UseVisualStyleBackColor = True
        '
        'FrmToolsSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(635, 432)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmToolsSet"
        Me.Text = "集成设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents ButtonOpenFile As System.Windows.Forms.Button
    Public WithEvents TextBoxFilePath As System.Windows.Forms.TextBox
    Public WithEvents ButtonUpFile As System.Windows.Forms.Button
    Public WithEvents ButtonDownFile As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialogIntegration As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CheckBoxStart As System.Windows.Forms.CheckBox
    Public WithEvents ButtonApply As System.Windows.Forms.Button
    Public WithEvents LabelIntegrateTypeSelect As System.Windows.Forms.Label
    Friend WithEvents RadioButtonK3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonU8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTable As System.Windows.Forms.RadioButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIntegrateTypeSelect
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
        Me.GroupBoxSelect = New System.Windows.Forms.GroupBox
        Me.CheckBoxK3 = New System.Windows.Forms.CheckBox
        Me.CheckBoxU8 = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBoxSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxSelect
        '
        Me.GroupBoxSelect.Controls.Add(Me.CheckBoxK3)
        Me.GroupBoxSelect.Controls.Add(Me.CheckBoxU8)
        Me.GroupBoxSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBoxSelect.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxSelect.Name = "GroupBoxSelect"
        Me.GroupBoxSelect.Size = New System.Drawing.Size(313, 224)
        Me.GroupBoxSelect.TabIndex = 0
        Me.GroupBoxSelect.TabStop = False
        Me.GroupBoxSelect.Text = "ERP集成类型选择"
        '
        'CheckBoxK3
        '
        Me.CheckBoxK3.AutoSize = True
        Me.CheckBoxK3.Location = New System.Drawing.Point(68, 72)
        Me.CheckBoxK3.Name = "CheckBoxK3"
        Me.CheckBoxK3.Size = New System.Drawing.Size(60, 16)
        Me.CheckBoxK3.TabIndex = 1
        Me.CheckBoxK3.Text = "用友U8"
        Me.CheckBoxK3.UseVisualStyleBackColor = True
        '
        'CheckBoxU8
        '
        Me.CheckBoxU8.AutoSize = True
        Me.CheckBoxU8.Location = New System.Drawing.Point(68, 39)
        Me.CheckBoxU8.Name = "CheckBoxU8"
        Me.CheckBoxU8.Size = New System.Drawing.Size(60, 16)
        Me.CheckBoxU8.TabIndex = 0
        Me.CheckBoxU8.Text = "金蝶K3"
        Me.CheckBoxU8.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(151, 239)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "确定(&O)"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(234, 239)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "取消(&C)"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FrmIntegrateTypeSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 276)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBoxSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmIntegrateTypeSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择ERP集成类型"
        Me.GroupBoxSelect.ResumeLayout(False)
        Me.GroupBoxSelect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxSelect As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxK3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxU8 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class

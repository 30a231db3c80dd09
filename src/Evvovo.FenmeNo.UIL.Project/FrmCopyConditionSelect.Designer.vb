<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCopyConditionSelect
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
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxTaskActor = New System.Windows.Forms.CheckBox
        Me.CheckBoxTaskPreStartTime = New System.Windows.Forms.CheckBox
        Me.CheckBoxTaskPreEndTime = New System.Windows.Forms.CheckBox
        Me.CheckBoxTaskRemark = New System.Windows.Forms.CheckBox
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(68, 138)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 2
        Me.ButtonOk.Text = "确定"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(161, 138)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxTaskRemark)
        Me.GroupBox2.Controls.Add(Me.CheckBoxTaskPreEndTime)
        Me.GroupBox2.Controls.Add(Me.CheckBoxTaskPreStartTime)
        Me.GroupBox2.Controls.Add(Me.CheckBoxTaskActor)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(263, 113)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "任务属性"
        '
        'CheckBoxTaskActor
        '
        Me.CheckBoxTaskActor.AutoSize = True
        Me.CheckBoxTaskActor.Location = New System.Drawing.Point(57, 19)
        Me.CheckBoxTaskActor.Name = "CheckBoxTaskActor"
        Me.CheckBoxTaskActor.Size = New System.Drawing.Size(84, 16)
        Me.CheckBoxTaskActor.TabIndex = 0
        Me.CheckBoxTaskActor.Text = "清空负责人"
        Me.CheckBoxTaskActor.UseVisualStyleBackColor = True
        '
        'CheckBoxTaskPreStartTime
        '
        Me.CheckBoxTaskPreStartTime.AutoSize = True
        Me.CheckBoxTaskPreStartTime.Location = New System.Drawing.Point(57, 41)
        Me.CheckBoxTaskPreStartTime.Name = "CheckBoxTaskPreStartTime"
        Me.CheckBoxTaskPreStartTime.Size = New System.Drawing.Size(120, 16)
        Me.CheckBoxTaskPreStartTime.TabIndex = 2
        Me.CheckBoxTaskPreStartTime.Text = "清空计划开始时间"
        Me.CheckBoxTaskPreStartTime.UseVisualStyleBackColor = True
        '
        'CheckBoxTaskPreEndTime
        '
        Me.CheckBoxTaskPreEndTime.AutoSize = True
        Me.CheckBoxTaskPreEndTime.Location = New System.Drawing.Point(57, 63)
        Me.CheckBoxTaskPreEndTime.Name = "CheckBoxTaskPreEndTime"
        Me.CheckBoxTaskPreEndTime.Size = New System.Drawing.Size(120, 16)
        Me.CheckBoxTaskPreEndTime.TabIndex = 3
        Me.CheckBoxTaskPreEndTime.Text = "清空计划结束时间"
        Me.CheckBoxTaskPreEndTime.UseVisualStyleBackColor = True
        '
        'CheckBoxTaskRemark
        '
        Me.CheckBoxTaskRemark.AutoSize = True
        Me.CheckBoxTaskRemark.Location = New System.Drawing.Point(57, 85)
        Me.CheckBoxTaskRemark.Name = "CheckBoxTaskRemark"
        Me.CheckBoxTaskRemark.Size = New System.Drawing.Size(72, 16)
        Me.CheckBoxTaskRemark.TabIndex = 4
        Me.CheckBoxTaskRemark.Text = "清空备注"
        Me.CheckBoxTaskRemark.UseVisualStyleBackColor = True
        '
        'FrmCopyConditionSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(288, 175)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmCopyConditionSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "复制设置"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxTaskRemark As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTaskPreEndTime As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTaskPreStartTime As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxTaskActor As System.Windows.Forms.CheckBox
End Class

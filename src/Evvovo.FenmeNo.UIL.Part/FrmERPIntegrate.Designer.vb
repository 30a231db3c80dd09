<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmERPIntegrate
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

    '注意: 以下过程是 Windows 窗体编辑器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.NumericUpDownEndHour = New System.Windows.Forms.NumericUpDown
        Me.DateTimePickerEndTime = New System.Windows.Forms.DateTimePicker
        Me.NumericUpDownBeginHour = New System.Windows.Forms.NumericUpDown
        Me.DateTimePickerBeginTime = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonOutput = New System.Windows.Forms.Button
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownEndHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownBeginHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NumericUpDownEndHour)
        Me.GroupBox1.Controls.Add(Me.DateTimePickerEndTime)
        Me.GroupBox1.Controls.Add(Me.NumericUpDownBeginHour)
        Me.GroupBox1.Controls.Add(Me.DateTimePickerBeginTime)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(302, 148)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "导出设置"
        '
        'NumericUpDownEndHour
        '
        Me.NumericUpDownEndHour.Location = New System.Drawing.Point(219, 84)
        Me.NumericUpDownEndHour.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NumericUpDownEndHour.Name = "NumericUpDownEndHour"
        Me.NumericUpDownEndHour.Size = New System.Drawing.Size(52, 21)
        Me.NumericUpDownEndHour.TabIndex = 6
        '
        'DateTimePickerEndTime
        '
        Me.DateTimePickerEndTime.Location = New System.Drawing.Point(98, 84)
        Me.DateTimePickerEndTime.Name = "DateTimePickerEndTime"
        Me.DateTimePickerEndTime.Size = New System.Drawing.Size(115, 21)
        Me.DateTimePickerEndTime.TabIndex = 5
        Me.DateTimePickerEndTime.Value = New Date(2010, 8, 19, 0, 0, 0, 0)
        '
        'NumericUpDownBeginHour
        '
        Me.NumericUpDownBeginHour.Location = New System.Drawing.Point(219, 43)
        Me.NumericUpDownBeginHour.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.NumericUpDownBeginHour.Name = "NumericUpDownBeginHour"
        Me.NumericUpDownBeginHour.Size = New System.Drawing.Size(52, 21)
        Me.NumericUpDownBeginHour.TabIndex = 4
        '
        'DateTimePickerBeginTime
        '
        Me.DateTimePickerBeginTime.Location = New System.Drawing.Point(98, 43)
        Me.DateTimePickerBeginTime.Name = "DateTimePickerBeginTime"
        Me.DateTimePickerBeginTime.Size = New System.Drawing.Size(115, 21)
        Me.DateTimePickerBeginTime.TabIndex = 2
        Me.DateTimePickerBeginTime.Value = New Date(2010, 8, 19, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "结束时间："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "起始时间："
        '
        'ButtonOutput
        '
        Me.ButtonOutput.Location = New System.Drawing.Point(145, 164)
        Me.ButtonOutput.Name = "ButtonOutput"
        Me.ButtonOutput.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOutput.TabIndex = 1
        Me.ButtonOutput.Text = "导出"
        Me.ButtonOutput.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Location = New System.Drawing.Point(226, 164)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(75, 23)
        Me.ButtonExit.TabIndex = 2
        Me.ButtonExit.Text = "退出"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'FrmERPIntegrate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 204)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonOutput)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmERPIntegrate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ERP集成数据批量导出"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownEndHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownBeginHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerBeginTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownBeginHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownEndHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents DateTimePickerEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonOutput As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
End Class

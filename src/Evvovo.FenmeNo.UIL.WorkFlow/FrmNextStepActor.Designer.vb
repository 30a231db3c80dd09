<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmNextStepActor
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'此调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
  End Sub
	'Windows 窗体设计器需要它。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'注意:  以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents ChkSetPsn As System.Windows.Forms.CheckBox
	Public WithEvents cmbNextGroup As System.Windows.Forms.ComboBox
	Public WithEvents cmbNextStepActor As System.Windows.Forms.ComboBox
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents OKButton As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lbNextGroup As System.Windows.Forms.Label
	Public WithEvents lbNextActor As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkSetPsn = New System.Windows.Forms.CheckBox
        Me.cmbNextGroup = New System.Windows.Forms.ComboBox
        Me.cmbNextStepActor = New System.Windows.Forms.ComboBox
        Me.CancelButton_Renamed = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbNextGroup = New System.Windows.Forms.Label
        Me.lbNextActor = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelNextStepId = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.ChkSetPsn.AutoSize = True
        Me.ChkSetPsn.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSetPsn.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSetPsn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkSetPsn.Location = New System.Drawing.Point(6, 113)
        Me.ChkSetPsn.Name = "ChkSetPsn"
        Me.ChkSetPsn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSetPsn.Size = New System.Drawing.Size(156, 16)
        Me.ChkSetPsn.TabIndex = 7
        Me.ChkSetPsn.Text = "重新设定下一步骤负责人"
        Me.ChkSetPsn.UseVisualStyleBackColor = False
        '
        'cmbNextGroup
        '
        Me.cmbNextGroup.BackColor = System.Drawing.SystemColors.Window
        Me.cmbNextGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbNextGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNextGroup.Enabled = False
        Me.cmbNextGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbNextGroup.Location = New System.Drawing.Point(113, 32)
        Me.cmbNextGroup.Name = "cmbNextGroup"
        Me.cmbNextGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbNextGroup.Size = New System.Drawing.Size(212, 20)
        Me.cmbNextGroup.TabIndex = 5
        '
        'cmbNextStepActor
        '
        Me.cmbNextStepActor.BackColor = System.Drawing.SystemColors.Window
        Me.cmbNextStepActor.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbNextStepActor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNextStepActor.Enabled = False
        Me.cmbNextStepActor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbNextStepActor.Location = New System.Drawing.Point(114, 64)
        Me.cmbNextStepActor.Name = "cmbNextStepActor"
        Me.cmbNextStepActor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbNextStepActor.Size = New System.Drawing.Size(212, 20)
        Me.cmbNextStepActor.TabIndex = 2
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(253, 108)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(73, 25)
        Me.CancelButton_Renamed.TabIndex = 1
        Me.CancelButton_Renamed.Text = "取消(&C)"
        Me.CancelButton_Renamed.UseVisualStyleBackColor = False
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Location = New System.Drawing.Point(171, 108)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(73, 25)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "确认(&O)"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(331, 5)
        Me.Label1.TabIndex = 6
        '
        'lbNextGroup
        '
        Me.lbNextGroup.AutoSize = True
        Me.lbNextGroup.BackColor = System.Drawing.SystemColors.Control
        Me.lbNextGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbNextGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbNextGroup.Location = New System.Drawing.Point(3, 37)
        Me.lbNextGroup.Name = "lbNextGroup"
        Me.lbNextGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbNextGroup.Size = New System.Drawing.Size(107, 12)
        Me.lbNextGroup.TabIndex = 4
        Me.lbNextGroup.Text = "下一步骤所属组织:"
        '
        'lbNextActor
        '
        Me.lbNextActor.AutoSize = True
        Me.lbNextActor.BackColor = System.Drawing.SystemColors.Control
        Me.lbNextActor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbNextActor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbNextActor.Location = New System.Drawing.Point(3, 68)
        Me.lbNextActor.Name = "lbNextActor"
        Me.lbNextActor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbNextActor.Size = New System.Drawing.Size(107, 12)
        Me.lbNextActor.TabIndex = 3
        Me.lbNextActor.Text = "下一步骤的负责人:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(27, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(83, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "下一步骤代号:"
        '
        'LabelNextStepId
        '
        Me.LabelNextStepId.Location = New System.Drawing.Point(115, 9)
        Me.LabelNextStepId.Name = "LabelNextStepId"
        Me.LabelNextStepId.Size = New System.Drawing.Size(204, 16)
        Me.LabelNextStepId.TabIndex = 9
        '
        'FrmNextStepActor
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CancelButton_Renamed
        Me.ClientSize = New System.Drawing.Size(332, 138)
        Me.Controls.Add(Me.LabelNextStepId)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ChkSetPsn)
        Me.Controls.Add(Me.cmbNextGroup)
        Me.Controls.Add(Me.cmbNextStepActor)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbNextGroup)
        Me.Controls.Add(Me.lbNextActor)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNextStepActor"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "下一步骤:"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelNextStepId As System.Windows.Forms.Label
#End Region 
End Class

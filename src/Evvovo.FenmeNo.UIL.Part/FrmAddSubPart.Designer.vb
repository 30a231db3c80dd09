<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddSubPart
#Region " Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'由于窗体重写释放方法，因此用于清理组件列表。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
    Public WithEvents cobX As System.Windows.Forms.ComboBox
    Public WithEvents txtRemark As System.Windows.Forms.TextBox
    Public WithEvents cmdQuery As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents txtNumber As System.Windows.Forms.TextBox
	Public WithEvents txtId As System.Windows.Forms.TextBox
    Public WithEvents optFuncGroup As System.Windows.Forms.RadioButton
    Public WithEvents optSelGroup As System.Windows.Forms.RadioButton
    Public WithEvents optPart As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents lbRemark As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdQuery = New System.Windows.Forms.Button
		Me.cobX = New System.Windows.Forms.ComboBox
		Me.txtRemark = New System.Windows.Forms.TextBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.txtNumber = New System.Windows.Forms.TextBox
		Me.txtId = New System.Windows.Forms.TextBox
		Me.Frame1 = New System.Windows.Forms.Panel
		Me.optFuncGroup = New System.Windows.Forms.RadioButton
		Me.optSelGroup = New System.Windows.Forms.RadioButton
		Me.optPart = New System.Windows.Forms.RadioButton
		Me.lbRemark = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdQuery
		'
		Me.cmdQuery.BackColor = System.Drawing.SystemColors.Control
		Me.cmdQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdQuery.Location = New System.Drawing.Point(254, 38)
		Me.cmdQuery.Name = "cmdQuery"
		Me.cmdQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdQuery.Size = New System.Drawing.Size(31, 20)
		Me.cmdQuery.TabIndex = 5
		Me.cmdQuery.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdQuery.UseVisualStyleBackColor = False
		'
		'cobX
		'
		Me.cobX.BackColor = System.Drawing.SystemColors.Window
		Me.cobX.Cursor = System.Windows.Forms.Cursors.Default
		Me.cobX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cobX.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cobX.Location = New System.Drawing.Point(152, 88)
		Me.cobX.Name = "cobX"
		Me.cobX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cobX.Size = New System.Drawing.Size(125, 20)
		Me.cobX.TabIndex = 14
		Me.cobX.Visible = False
		'
		'txtRemark
		'
		Me.txtRemark.AcceptsReturn = True
		Me.txtRemark.BackColor = System.Drawing.SystemColors.Window
		Me.txtRemark.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRemark.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRemark.Location = New System.Drawing.Point(70, 88)
		Me.txtRemark.MaxLength = 0
		Me.txtRemark.Name = "txtRemark"
		Me.txtRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRemark.Size = New System.Drawing.Size(178, 21)
		Me.txtRemark.TabIndex = 13
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(212, 131)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOk
		'
		Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOk.Location = New System.Drawing.Point(129, 131)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(73, 25)
		Me.cmdOk.TabIndex = 7
		Me.cmdOk.UseVisualStyleBackColor = False
		'
		'txtNumber
		'
		Me.txtNumber.AcceptsReturn = True
		Me.txtNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNumber.Location = New System.Drawing.Point(70, 64)
		Me.txtNumber.MaxLength = 0
		Me.txtNumber.Name = "txtNumber"
		Me.txtNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNumber.Size = New System.Drawing.Size(109, 21)
		Me.txtNumber.TabIndex = 6
		'
		'txtId
		'
		Me.txtId.AcceptsReturn = True
		Me.txtId.BackColor = System.Drawing.SystemColors.Window
		Me.txtId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtId.Location = New System.Drawing.Point(70, 38)
		Me.txtId.MaxLength = 0
		Me.txtId.Name = "txtId"
		Me.txtId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtId.Size = New System.Drawing.Size(180, 21)
		Me.txtId.TabIndex = 4
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.optFuncGroup)
		Me.Frame1.Controls.Add(Me.optSelGroup)
		Me.Frame1.Controls.Add(Me.optPart)
		Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(10, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(268, 32)
		Me.Frame1.TabIndex = 0
		'
		'optFuncGroup
		'
		Me.optFuncGroup.AutoSize = True
		Me.optFuncGroup.BackColor = System.Drawing.SystemColors.Control
		Me.optFuncGroup.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFuncGroup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFuncGroup.Location = New System.Drawing.Point(184, 8)
		Me.optFuncGroup.Name = "optFuncGroup"
		Me.optFuncGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFuncGroup.Size = New System.Drawing.Size(14, 13)
		Me.optFuncGroup.TabIndex = 3
		Me.optFuncGroup.TabStop = True
		Me.optFuncGroup.UseVisualStyleBackColor = False
		'
		'optSelGroup
		'
		Me.optSelGroup.AutoSize = True
		Me.optSelGroup.BackColor = System.Drawing.SystemColors.Control
		Me.optSelGroup.Cursor = System.Windows.Forms.Cursors.Default
		Me.optSelGroup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSelGroup.Location = New System.Drawing.Point(102, 8)
		Me.optSelGroup.Name = "optSelGroup"
		Me.optSelGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optSelGroup.Size = New System.Drawing.Size(14, 13)
		Me.optSelGroup.TabIndex = 2
		Me.optSelGroup.TabStop = True
		Me.optSelGroup.UseVisualStyleBackColor = False
		'
		'optPart
		'
		Me.optPart.AutoSize = True
		Me.optPart.BackColor = System.Drawing.SystemColors.Control
		Me.optPart.Cursor = System.Windows.Forms.Cursors.Default
		Me.optPart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optPart.Location = New System.Drawing.Point(40, 8)
		Me.optPart.Name = "optPart"
		Me.optPart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optPart.Size = New System.Drawing.Size(14, 13)
		Me.optPart.TabIndex = 1
		Me.optPart.TabStop = True
		Me.optPart.UseVisualStyleBackColor = False
		'
		'lbRemark
		'
		Me.lbRemark.AutoSize = True
		Me.lbRemark.BackColor = System.Drawing.SystemColors.Control
		Me.lbRemark.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbRemark.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbRemark.Location = New System.Drawing.Point(7, 93)
		Me.lbRemark.Name = "lbRemark"
		Me.lbRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbRemark.Size = New System.Drawing.Size(0, 12)
		Me.lbRemark.TabIndex = 12
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(-2, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(290, 4)
		Me.Label3.TabIndex = 11
		Me.Label3.Text = " "
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(7, 66)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(0, 12)
		Me.Label2.TabIndex = 10
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(7, 42)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(0, 12)
		Me.Label1.TabIndex = 9
		'
		'FrmAddSubPart
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(291, 162)
		Me.Controls.Add(Me.cobX)
		Me.Controls.Add(Me.txtRemark)
		Me.Controls.Add(Me.cmdQuery)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.txtNumber)
		Me.Controls.Add(Me.txtId)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.lbRemark)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmAddSubPart"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = ""
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class

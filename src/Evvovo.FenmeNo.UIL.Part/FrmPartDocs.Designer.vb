<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class FrmPartDocs
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'窗体重写 dispose 以清理组件列表。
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
	Public WithEvents ListView1 As Evvovo.FenmeNo.BRL.UserControl.CustomListView
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdAddNew As System.Windows.Forms.Button
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents OKButton As System.Windows.Forms.Button
	'注意:以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它.
	'不要使用代码编辑器修改它.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.ListView1 = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
		Me.cmdAddNew = New System.Windows.Forms.Button
		Me.CancelButton_Renamed = New System.Windows.Forms.Button
		Me.OKButton = New System.Windows.Forms.Button
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.ListView1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(4, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(449, 214)
		Me.Frame1.TabIndex = 3
		Me.Frame1.TabStop = False
		Me.ListView1.BackColor = System.Drawing.SystemColors.Window
		Me.ListView1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListView1.LabelEdit = True
		Me.ListView1.Location = New System.Drawing.Point(4, 11)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(439, 197)
		Me.ListView1.Sorted = True
		Me.ListView1.TabIndex = 4
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		Me.cmdAddNew.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAddNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAddNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAddNew.Location = New System.Drawing.Point(219, 221)
		Me.cmdAddNew.Name = "cmdAddNew"
		Me.cmdAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAddNew.Size = New System.Drawing.Size(73, 25)
		Me.cmdAddNew.TabIndex = 2
		Me.cmdAddNew.Text = ""
		Me.cmdAddNew.UseVisualStyleBackColor = False
		Me.cmdAddNew.Visible = False
		Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelButton_Renamed.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelButton_Renamed.Location = New System.Drawing.Point(380, 221)
		Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
		Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelButton_Renamed.Size = New System.Drawing.Size(73, 25)
		Me.CancelButton_Renamed.TabIndex = 1
		Me.CancelButton_Renamed.Text = ""
		Me.CancelButton_Renamed.UseVisualStyleBackColor = False
		Me.OKButton.BackColor = System.Drawing.SystemColors.Control
		Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OKButton.Location = New System.Drawing.Point(300, 221)
		Me.OKButton.Name = "OKButton"
		Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OKButton.Size = New System.Drawing.Size(73, 25)
		Me.OKButton.TabIndex = 0
		Me.OKButton.Text = ""
		Me.OKButton.UseVisualStyleBackColor = False
		Me.AcceptButton = Me.OKButton
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CancelButton_Renamed
		Me.ClientSize = New System.Drawing.Size(459, 253)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdAddNew)
		Me.Controls.Add(Me.CancelButton_Renamed)
		Me.Controls.Add(Me.OKButton)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(184, 250)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmPartDocs"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = ""
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelatedObject
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		IsInitializing = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		IsInitializing = False
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents chkselsys As System.Windows.Forms.CheckBox
	Public WithEvents LvRelObj0 As System.Windows.Forms.ListView
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents ChkSelAll As System.Windows.Forms.CheckBox
	Public WithEvents LvRelObj As System.Windows.Forms.ListView
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents ChkSou As System.Windows.Forms.CheckBox
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdOk As System.Windows.Forms.Button
	Public WithEvents LblRelObj As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.chkselsys = New System.Windows.Forms.CheckBox
		Me.LvRelObj0 = New System.Windows.Forms.ListView
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.ChkSelAll = New System.Windows.Forms.CheckBox
		Me.LvRelObj = New System.Windows.Forms.ListView
		Me.ChkSou = New System.Windows.Forms.CheckBox
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdOk = New System.Windows.Forms.Button
		Me.LblRelObj = New System.Windows.Forms.Label
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(chkselsys)
		Me.Frame2.Controls.Add(LvRelObj0)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(4, 200)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(633, 195)
		Me.Frame2.TabIndex = 7
		Me.Frame2.TabStop = False
		Me.Frame2.Visible = False
		Me.chkselsys.AutoSize = True
		Me.chkselsys.BackColor = System.Drawing.SystemColors.Control
		Me.chkselsys.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkselsys.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkselsys.Location = New System.Drawing.Point(496, 11)
		Me.chkselsys.Name = "chkselsys"
		Me.chkselsys.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkselsys.Size = New System.Drawing.Size(15, 14)
		Me.chkselsys.TabIndex = 8
		Me.chkselsys.UseVisualStyleBackColor = False
		Me.LvRelObj0.BackColor = System.Drawing.SystemColors.Window
		Me.LvRelObj0.CheckBoxes = True
		Me.LvRelObj0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LvRelObj0.FullRowSelect = True
		Me.LvRelObj0.LabelWrap = False
		Me.LvRelObj0.Location = New System.Drawing.Point(4, 32)
		Me.LvRelObj0.Name = "LvRelObj0"
		Me.LvRelObj0.Size = New System.Drawing.Size(623, 161)
		Me.LvRelObj0.TabIndex = 9
		Me.LvRelObj0.UseCompatibleStateImageBehavior = False
		Me.LvRelObj0.View = System.Windows.Forms.View.Details
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(ChkSelAll)
		Me.Frame1.Controls.Add(LvRelObj)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(4, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(633, 387)
		Me.Frame1.TabIndex = 4
		Me.Frame1.TabStop = False
		Me.ChkSelAll.AutoSize = True
		Me.ChkSelAll.BackColor = System.Drawing.SystemColors.Control
		Me.ChkSelAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkSelAll.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkSelAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkSelAll.Location = New System.Drawing.Point(496, 12)
		Me.ChkSelAll.Name = "ChkSelAll"
		Me.ChkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkSelAll.Size = New System.Drawing.Size(15, 14)
		Me.ChkSelAll.TabIndex = 5
		Me.ChkSelAll.UseVisualStyleBackColor = False
		Me.LvRelObj.BackColor = System.Drawing.SystemColors.Window
		Me.LvRelObj.CheckBoxes = True
		Me.LvRelObj.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LvRelObj.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LvRelObj.FullRowSelect = True
		Me.LvRelObj.LabelWrap = False
		Me.LvRelObj.Location = New System.Drawing.Point(4, 32)
		Me.LvRelObj.Name = "LvRelObj"
		Me.LvRelObj.Size = New System.Drawing.Size(624, 349)
		Me.LvRelObj.TabIndex = 6
		Me.LvRelObj.UseCompatibleStateImageBehavior = False
		Me.LvRelObj.View = System.Windows.Forms.View.Details
		Me.ChkSou.AutoSize = True
		Me.ChkSou.BackColor = System.Drawing.SystemColors.Control
		Me.ChkSou.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkSou.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkSou.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkSou.Location = New System.Drawing.Point(8, 416)
		Me.ChkSou.Name = "ChkSou"
		Me.ChkSou.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkSou.Size = New System.Drawing.Size(15, 14)
		Me.ChkSou.TabIndex = 2
		Me.ChkSou.UseVisualStyleBackColor = False
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CmdCancel.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Location = New System.Drawing.Point(558, 406)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.CmdCancel.TabIndex = 1
		Me.CmdCancel.UseVisualStyleBackColor = False
		Me.CmdOk.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOk.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOk.Location = New System.Drawing.Point(477, 406)
		Me.CmdOk.Name = "CmdOk"
		Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOk.Size = New System.Drawing.Size(73, 25)
		Me.CmdOk.TabIndex = 0
		Me.CmdOk.UseVisualStyleBackColor = False
		Me.LblRelObj.AutoSize = True
		Me.LblRelObj.BackColor = System.Drawing.SystemColors.Control
		Me.LblRelObj.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblRelObj.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblRelObj.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LblRelObj.Location = New System.Drawing.Point(120, 416)
		Me.LblRelObj.Name = "LblRelObj"
		Me.LblRelObj.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblRelObj.Size = New System.Drawing.Size(0, 12)
		Me.LblRelObj.TabIndex = 3
		Me.AcceptButton = Me.CmdOk
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CmdCancel
		Me.ClientSize = New System.Drawing.Size(637, 444)
		Me.Controls.Add(Frame1)
		Me.Controls.Add(Frame2)
		Me.Controls.Add(ChkSou)
		Me.Controls.Add(CmdCancel)
		Me.Controls.Add(CmdOk)
		Me.Controls.Add(LblRelObj)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "FrmRelatedObject"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = ""
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class

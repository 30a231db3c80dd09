<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmAdjustOrder
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'窗体重写 Dispose，以清理组件列表。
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
	Public WithEvents txtSerial As System.Windows.Forms.TextBox
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _LvPart_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents _LvPart_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
	Public WithEvents LvPart As Evvovo.FenmeNo.BRL.UserControl.CustomListView
	Public WithEvents lbPartstr As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.txtSerial = New System.Windows.Forms.TextBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.LvPart = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me._LvPart_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._LvPart_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me.lbPartstr = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.SuspendLayout()
        '
        'txtSerial
        '
        Me.txtSerial.AcceptsReturn = True
        Me.txtSerial.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerial.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSerial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSerial.Location = New System.Drawing.Point(48, 301)
        Me.txtSerial.MaxLength = 0
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSerial.Size = New System.Drawing.Size(33, 21)
        Me.txtSerial.TabIndex = 1
        Me.txtSerial.Text = "1"
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(240, 296)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(73, 25)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = ""
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(320, 296)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'LvPart
        '
        Me.LvPart.AllowColumnReorder = True
        Me.LvPart.BackColor = System.Drawing.SystemColors.Window
        Me.LvPart.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LvPart_ColumnHeader_1, Me._LvPart_ColumnHeader_2})
        Me.LvPart.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LvPart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LvPart.FullRowSelect = True
        Me.LvPart.GridLines = True
        Me.LvPart.HideSelection = False
        Me.LvPart.Location = New System.Drawing.Point(4, 24)
        Me.LvPart.MultiSelect = False
        Me.LvPart.Name = "LvPart"
        Me.LvPart.Size = New System.Drawing.Size(389, 259)
        Me.LvPart.Sorted = True
        Me.LvPart.TabIndex = 6
        Me.LvPart.UseCompatibleStateImageBehavior = False
        Me.LvPart.View = System.Windows.Forms.View.Details
        Me.LvPart.VirtualFillListSize = 0
        '
        '_LvPart_ColumnHeader_1
        '
        Me._LvPart_ColumnHeader_1.Tag = ""
        Me._LvPart_ColumnHeader_1.Text = ""
        Me._LvPart_ColumnHeader_1.Width = 87
        '
        '_LvPart_ColumnHeader_2
        '
        Me._LvPart_ColumnHeader_2.Tag = ""
        Me._LvPart_ColumnHeader_2.Text = ""
        Me._LvPart_ColumnHeader_2.Width = 294
        '
        'lbPartstr
        '
        Me.lbPartstr.BackColor = System.Drawing.SystemColors.Control
        Me.lbPartstr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbPartstr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPartstr.Location = New System.Drawing.Point(8, 8)
        Me.lbPartstr.Name = "lbPartstr"
        Me.lbPartstr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbPartstr.Size = New System.Drawing.Size(313, 17)
        Me.lbPartstr.TabIndex = 7
        Me.lbPartstr.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(112, 304)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ""
        '
        'VScrollBar1
        '
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(84, 296)
        Me.VScrollBar1.Maximum = 10
        Me.VScrollBar1.Minimum = 1
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(17, 26)
        Me.VScrollBar1.TabIndex = 8
        Me.VScrollBar1.Value = 1
        '
        'FrmAdjustOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(397, 327)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.LvPart)
        Me.Controls.Add(Me.lbPartstr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(244, 231)
        Me.Name = "FrmAdjustOrder"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGrpOrFunSEL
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
	'注意:以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGrpOrFunSEL))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ImageList1 = New System.Windows.Forms.ImageList(components)
		Me.CmdQuery = New System.Windows.Forms.Button
		Me.txtSuperver = New System.Windows.Forms.TextBox
		Me.txtSuperid = New System.Windows.Forms.TextBox
		Me.txtId = New System.Windows.Forms.TextBox
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdOK = New System.Windows.Forms.Button
		Me.LV = New System.Windows.Forms.ListView
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ImageList1.Images.SetKeyName(0, "parts")
		Me.ImageList1.Images.SetKeyName(1, "refresh")
		Me.ImageList1.Images.SetKeyName(2, "edit")
		Me.ImageList1.Images.SetKeyName(3, "del")
		Me.ImageList1.Images.SetKeyName(4, "opt")
		Me.ImageList1.Images.SetKeyName(5, "part")
		Me.ImageList1.Images.SetKeyName(6, "tools")
		Me.ImageList1.Images.SetKeyName(7, "doc")
		Me.ImageList1.Images.SetKeyName(8, "product")
		Me.ImageList1.Images.SetKeyName(9, "folder")
		Me.ImageList1.Images.SetKeyName(10, "docpart")
		Me.ImageList1.Images.SetKeyName(11, "SPart")
		Me.ImageList1.Images.SetKeyName(12, "SDPart")
		Me.ImageList1.Images.SetKeyName(13, "exit")
		Me.ImageList1.Images.SetKeyName(14, "")
		Me.ImageList1.Images.SetKeyName(15, "")
		Me.ImageList1.Images.SetKeyName(16, "relatedoc")
		Me.ImageList1.Images.SetKeyName(17, "")
		Me.ImageList1.Images.SetKeyName(18, "")
		Me.ImageList1.Images.SetKeyName(19, "")
		Me.ImageList1.Images.SetKeyName(20, "")
		Me.ImageList1.Images.SetKeyName(21, "")
		Me.ImageList1.Images.SetKeyName(22, "")
		Me.ImageList1.Images.SetKeyName(23, "")
		Me.ImageList1.Images.SetKeyName(24, "")
		Me.ImageList1.Images.SetKeyName(25, "")
		Me.ImageList1.Images.SetKeyName(26, "")
		Me.ImageList1.Images.SetKeyName(27, "")
		Me.ImageList1.Images.SetKeyName(28, "")
		Me.ImageList1.Images.SetKeyName(29, "partcfg")
		Me.ImageList1.Images.SetKeyName(30, "partoutcfg")
		Me.ImageList1.Images.SetKeyName(31, "drwincfg")
		Me.ImageList1.Images.SetKeyName(32, "drwoutcfg")
		Me.ImageList1.Images.SetKeyName(33, "funcfg")
		Me.ImageList1.Images.SetKeyName(34, "grpcfg")
		Me.ImageList1.Images.SetKeyName(35, "")
		Me.ImageList1.Images.SetKeyName(36, "prdphoto")
		Me.ImageList1.Images.SetKeyName(37, "")
		'
		'CmdQuery
		'
		Me.CmdQuery.BackColor = System.Drawing.SystemColors.Control
		Me.CmdQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdQuery.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdQuery.Location = New System.Drawing.Point(504, 467)
		Me.CmdQuery.Name = "CmdQuery"
		Me.CmdQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdQuery.Size = New System.Drawing.Size(73, 25)
		Me.CmdQuery.TabIndex = 9
		Me.CmdQuery.Text = ""
		Me.CmdQuery.UseVisualStyleBackColor = False
		'
		'txtSuperver
		'
		Me.txtSuperver.AcceptsReturn = True
		Me.txtSuperver.BackColor = System.Drawing.SystemColors.Window
		Me.txtSuperver.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSuperver.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSuperver.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSuperver.Location = New System.Drawing.Point(424, 472)
		Me.txtSuperver.MaxLength = 0
		Me.txtSuperver.Name = "txtSuperver"
		Me.txtSuperver.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSuperver.Size = New System.Drawing.Size(33, 21)
		Me.txtSuperver.TabIndex = 8
		'
		'txtSuperid
		'
		Me.txtSuperid.AcceptsReturn = True
		Me.txtSuperid.BackColor = System.Drawing.SystemColors.Window
		Me.txtSuperid.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSuperid.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSuperid.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSuperid.Location = New System.Drawing.Point(248, 472)
		Me.txtSuperid.MaxLength = 0
		Me.txtSuperid.Name = "txtSuperid"
		Me.txtSuperid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSuperid.Size = New System.Drawing.Size(105, 21)
		Me.txtSuperid.TabIndex = 6
		'
		'txtId
		'
		Me.txtId.AcceptsReturn = True
		Me.txtId.BackColor = System.Drawing.SystemColors.Window
		Me.txtId.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtId.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtId.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtId.Location = New System.Drawing.Point(80, 472)
		Me.txtId.MaxLength = 0
		Me.txtId.Name = "txtId"
		Me.txtId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtId.Size = New System.Drawing.Size(105, 21)
		Me.txtId.TabIndex = 3
		'
		'CmdCancel
		'
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CmdCancel.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Location = New System.Drawing.Point(664, 467)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.CmdCancel.TabIndex = 2
		Me.CmdCancel.Text = ""
		Me.CmdCancel.UseVisualStyleBackColor = False
		'
		'CmdOK
		'
		Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOK.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOK.Location = New System.Drawing.Point(584, 467)
		Me.CmdOK.Name = "CmdOK"
		Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOK.Size = New System.Drawing.Size(73, 25)
		Me.CmdOK.TabIndex = 1
		Me.CmdOK.Text = ""
		Me.CmdOK.UseVisualStyleBackColor = False
		'
		'LV
		'
		Me.LV.Alignment = System.Windows.Forms.ListViewAlignment.Left
		Me.LV.BackColor = System.Drawing.SystemColors.Window
		Me.LV.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LV.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LV.FullRowSelect = True
		Me.LV.GridLines = True
		Me.LV.LargeImageList = Me.ImageList1
		Me.LV.Location = New System.Drawing.Point(3, 8)
		Me.LV.Name = "LV"
		Me.LV.Size = New System.Drawing.Size(737, 449)
		Me.LV.SmallImageList = Me.ImageList1
		Me.LV.TabIndex = 0
		Me.LV.UseCompatibleStateImageBehavior = False
		Me.LV.View = System.Windows.Forms.View.Details
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(358, 475)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(65, 12)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = ""
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(188, 475)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(65, 12)
		Me.Label2.TabIndex = 5
		Me.Label2.Text = ""
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 475)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(77, 12)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = ""
		'
		'FrmGrpOrFunSEL
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(746, 503)
		Me.Controls.Add(Me.CmdQuery)
		Me.Controls.Add(Me.txtSuperver)
		Me.Controls.Add(Me.txtSuperid)
		Me.Controls.Add(Me.txtId)
		Me.Controls.Add(Me.CmdCancel)
		Me.Controls.Add(Me.CmdOK)
		Me.Controls.Add(Me.LV)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "FrmGrpOrFunSEL"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = ""
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents CmdQuery As System.Windows.Forms.Button
    Public WithEvents txtSuperver As System.Windows.Forms.TextBox
    Public WithEvents txtSuperid As System.Windows.Forms.TextBox
    Public WithEvents txtId As System.Windows.Forms.TextBox
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Public WithEvents LV As System.Windows.Forms.ListView
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIncept
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'此调用是Windows窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'窗体重写Dispose，以清理组件列表。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows Form Designer所必需的
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CmdBack As System.Windows.Forms.Button
	Public WithEvents CmdSend As System.Windows.Forms.Button
    Public CdlsrcOpen As System.Windows.Forms.OpenFileDialog
    Public CdlsrcSave As System.Windows.Forms.SaveFileDialog
	Public WithEvents Cmdok As System.Windows.Forms.Button
	Public WithEvents CmdDownLoad As System.Windows.Forms.Button
    Public WithEvents Lbtype As System.Windows.Forms.Label
    Public WithEvents Lbtime As System.Windows.Forms.Label
    Public WithEvents Lbsendpsn As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FraSend As System.Windows.Forms.GroupBox
    Public WithEvents TxtMsg As System.Windows.Forms.TextBox
    Public WithEvents LbTopic As System.Windows.Forms.Label
    Public WithEvents Lbfilename As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
	'注意:以下过程是Windows窗体设计器所必需的
	'可以使用Windows窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CmdBack = New System.Windows.Forms.Button
		Me.CmdSend = New System.Windows.Forms.Button
        Me.CdlsrcOpen = New System.Windows.Forms.OpenFileDialog
        Me.CdlsrcSave = New System.Windows.Forms.SaveFileDialog
		Me.Cmdok = New System.Windows.Forms.Button
		Me.CmdDownLoad = New System.Windows.Forms.Button
		Me.FraSend = New System.Windows.Forms.GroupBox
		Me.Lbtype = New System.Windows.Forms.Label
		Me.Lbtime = New System.Windows.Forms.Label
		Me.Lbsendpsn = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.TxtMsg = New System.Windows.Forms.TextBox
		Me.LbTopic = New System.Windows.Forms.Label
		Me.Lbfilename = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.FraSend.SuspendLayout()
		Me.SuspendLayout()
        Me.CmdBack.AutoSize = True
        Me.CmdBack.BackColor = System.Drawing.SystemColors.Control
		Me.CmdBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdBack.Location = New System.Drawing.Point(216, 97)
		Me.CmdBack.Name = "CmdBack"
		Me.CmdBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdBack.Size = New System.Drawing.Size(61, 22)
		Me.CmdBack.TabIndex = 16
        Me.CmdBack.UseVisualStyleBackColor = False
        Me.CmdSend.AutoSize = True
        Me.CmdSend.BackColor = System.Drawing.SystemColors.Control
		Me.CmdSend.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSend.Location = New System.Drawing.Point(281, 97)
		Me.CmdSend.Name = "CmdSend"
		Me.CmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSend.Size = New System.Drawing.Size(61, 22)
		Me.CmdSend.TabIndex = 15
        Me.CmdSend.UseVisualStyleBackColor = False
		Me.Cmdok.BackColor = System.Drawing.SystemColors.Control
		Me.Cmdok.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmdok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmdok.Location = New System.Drawing.Point(267, 372)
		Me.Cmdok.Name = "Cmdok"
		Me.Cmdok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmdok.Size = New System.Drawing.Size(77, 25)
		Me.Cmdok.TabIndex = 9
        Me.Cmdok.UseVisualStyleBackColor = False
		Me.CmdDownLoad.BackColor = System.Drawing.SystemColors.Control
		Me.CmdDownLoad.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdDownLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDownLoad.Location = New System.Drawing.Point(178, 372)
		Me.CmdDownLoad.Name = "CmdDownLoad"
		Me.CmdDownLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDownLoad.Size = New System.Drawing.Size(83, 25)
		Me.CmdDownLoad.TabIndex = 8
        Me.CmdDownLoad.UseVisualStyleBackColor = False
		Me.FraSend.BackColor = System.Drawing.SystemColors.Control
		Me.FraSend.Controls.Add(Me.Lbtype)
		Me.FraSend.Controls.Add(Me.Lbtime)
		Me.FraSend.Controls.Add(Me.Lbsendpsn)
		Me.FraSend.Controls.Add(Me.Label8)
		Me.FraSend.Controls.Add(Me.Label7)
		Me.FraSend.Controls.Add(Me.Label2)
		Me.FraSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraSend.Location = New System.Drawing.Point(2, -4)
		Me.FraSend.Name = "FraSend"
		Me.FraSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraSend.Size = New System.Drawing.Size(341, 67)
		Me.FraSend.TabIndex = 4
		Me.FraSend.TabStop = False
		Me.Lbtype.AutoSize = True
		Me.Lbtype.BackColor = System.Drawing.SystemColors.Control
		Me.Lbtype.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbtype.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbtype.Location = New System.Drawing.Point(80, 40)
		Me.Lbtype.Name = "Lbtype"
		Me.Lbtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbtype.Size = New System.Drawing.Size(47, 12)
		Me.Lbtype.TabIndex = 13
		Me.Lbtype.Text = "msgtype"
		Me.Lbtime.AutoSize = True
		Me.Lbtime.BackColor = System.Drawing.SystemColors.Control
		Me.Lbtime.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbtime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbtime.Location = New System.Drawing.Point(212, 40)
		Me.Lbtime.Name = "Lbtime"
		Me.Lbtime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbtime.Size = New System.Drawing.Size(53, 12)
		Me.Lbtime.TabIndex = 12
		Me.Lbtime.Text = "sendtime"
		Me.Lbsendpsn.AutoSize = True
		Me.Lbsendpsn.BackColor = System.Drawing.SystemColors.Control
		Me.Lbsendpsn.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbsendpsn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbsendpsn.Location = New System.Drawing.Point(80, 20)
		Me.Lbsendpsn.Name = "Lbsendpsn"
		Me.Lbsendpsn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbsendpsn.Size = New System.Drawing.Size(41, 12)
		Me.Lbsendpsn.TabIndex = 11
		Me.Lbsendpsn.Text = "sendor"
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(147, 41)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(0, 12)
		Me.Label8.TabIndex = 7
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(11, 20)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(0, 12)
		Me.Label7.TabIndex = 6
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(11, 41)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(0, 12)
		Me.Label2.TabIndex = 5
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TxtMsg.AcceptsReturn = True
		Me.TxtMsg.BackColor = System.Drawing.SystemColors.Window
		Me.TxtMsg.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtMsg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMsg.Location = New System.Drawing.Point(3, 124)
		Me.TxtMsg.MaxLength = 0
		Me.TxtMsg.Multiline = True
		Me.TxtMsg.Name = "TxtMsg"
		Me.TxtMsg.ReadOnly = True
		Me.TxtMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TxtMsg.Size = New System.Drawing.Size(341, 244)
		Me.TxtMsg.TabIndex = 2
		Me.LbTopic.BackColor = System.Drawing.SystemColors.Window
		Me.LbTopic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LbTopic.Cursor = System.Windows.Forms.Cursors.Default
		Me.LbTopic.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LbTopic.Location = New System.Drawing.Point(72, 64)
		Me.LbTopic.Name = "LbTopic"
		Me.LbTopic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbTopic.Size = New System.Drawing.Size(269, 30)
		Me.LbTopic.TabIndex = 14
		Me.Lbfilename.AutoSize = True
		Me.Lbfilename.BackColor = System.Drawing.SystemColors.Window
		Me.Lbfilename.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbfilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lbfilename.Location = New System.Drawing.Point(56, 373)
		Me.Lbfilename.Name = "Lbfilename"
		Me.Lbfilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbfilename.Size = New System.Drawing.Size(0, 12)
		Me.Lbfilename.TabIndex = 10
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(5, 381)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(0, 12)
		Me.Label5.TabIndex = 3
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 102)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(0, 12)
		Me.Label3.TabIndex = 1
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 72)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(0, 12)
		Me.Label1.TabIndex = 0
		Me.AcceptButton = Me.Cmdok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(346, 405)
        Me.Controls.Add(Me.CmdBack)
        Me.Controls.Add(Me.CmdSend)
        Me.Controls.Add(Me.Cmdok)
        Me.Controls.Add(Me.CmdDownLoad)
        Me.Controls.Add(Me.FraSend)
        Me.Controls.Add(Me.TxtMsg)
        Me.Controls.Add(Me.LbTopic)
        Me.Controls.Add(Me.Lbfilename)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(364, 163)
		Me.Name = "FrmIncept"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = ""
		Me.FraSend.ResumeLayout(False)
		Me.FraSend.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class

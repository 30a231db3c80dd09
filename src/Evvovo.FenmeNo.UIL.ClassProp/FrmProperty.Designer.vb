<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProperty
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
        Me.picPanel = New System.Windows.Forms.Panel
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.txtX0 = New System.Windows.Forms.TextBox
        Me.lbX0 = New System.Windows.Forms.Label
        Me.picbox = New System.Windows.Forms.Panel
        Me.cmdPart = New System.Windows.Forms.Button
        Me.CmdSign = New System.Windows.Forms.Button
        Me.cmdCode = New System.Windows.Forms.Button
        Me.cmdOrg = New System.Windows.Forms.Button
        Me.DtpX = New System.Windows.Forms.DateTimePicker
        Me.cobX = New System.Windows.Forms.ComboBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lbcheck = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.chkPreserve = New System.Windows.Forms.CheckBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.picPanel.SuspendLayout()
        Me.picbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPanel
        '
        Me.picPanel.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel.Controls.Add(Me.VScroll1)
        Me.picPanel.Controls.Add(Me.txtX0)
        Me.picPanel.Controls.Add(Me.lbX0)
        Me.picPanel.Controls.Add(Me.picbox)
        Me.picPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPanel.Location = New System.Drawing.Point(5, 4)
        Me.picPanel.Name = "picPanel"
        Me.picPanel.Size = New System.Drawing.Size(482, 192)
        Me.picPanel.TabIndex = 10
        '
        'VScroll1
        '
        Me.VScroll1.Location = New System.Drawing.Point(462, -2)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(16, 186)
        Me.VScroll1.TabIndex = 37
        Me.VScroll1.Value = 4
        '
        'txtX0
        '
        Me.txtX0.BackColor = System.Drawing.SystemColors.Window
        Me.txtX0.Location = New System.Drawing.Point(75, 24)
        Me.txtX0.Name = "txtX0"
        Me.txtX0.Size = New System.Drawing.Size(139, 21)
        Me.txtX0.TabIndex = 29
        '
        'lbX0
        '
        Me.lbX0.AutoSize = True
        Me.lbX0.Location = New System.Drawing.Point(23, 27)
        Me.lbX0.Name = "lbX0"
        Me.lbX0.Size = New System.Drawing.Size(29, 12)
        Me.lbX0.TabIndex = 28
        Me.lbX0.Text = ""
        Me.lbX0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picbox
        '
        Me.picbox.Controls.Add(Me.cmdPart)
        Me.picbox.Controls.Add(Me.CmdSign)
        Me.picbox.Controls.Add(Me.cmdCode)
        Me.picbox.Controls.Add(Me.cmdOrg)
        Me.picbox.Controls.Add(Me.DtpX)
        Me.picbox.Controls.Add(Me.cobX)
        Me.picbox.Controls.Add(Me.txtPassword)
        Me.picbox.Controls.Add(Me.lbcheck)
        Me.picbox.Location = New System.Drawing.Point(12, 6)
        Me.picbox.Name = "picbox"
        Me.picbox.Size = New System.Drawing.Size(447, 163)
        Me.picbox.TabIndex = 0
        '
        'cmdPart
        '
        Me.cmdPart.Location = New System.Drawing.Point(277, 84)
        Me.cmdPart.Name = "cmdPart"
        Me.cmdPart.Size = New System.Drawing.Size(32, 21)
        Me.cmdPart.TabIndex = 48
        Me.cmdPart.Text = "..."
        Me.cmdPart.UseVisualStyleBackColor = True
        Me.cmdPart.Visible = False
        '
        'CmdSign
        '
        Me.CmdSign.Location = New System.Drawing.Point(335, 57)
        Me.CmdSign.Name = "CmdSign"
        Me.CmdSign.Size = New System.Drawing.Size(32, 21)
        Me.CmdSign.TabIndex = 47
        Me.CmdSign.Text = "..."
        Me.CmdSign.UseVisualStyleBackColor = True
        Me.CmdSign.Visible = False
        '
        'cmdCode
        '
        Me.cmdCode.Location = New System.Drawing.Point(277, 57)
        Me.cmdCode.Name = "cmdCode"
        Me.cmdCode.Size = New System.Drawing.Size(32, 21)
        Me.cmdCode.TabIndex = 46
        Me.cmdCode.Text = "..."
        Me.cmdCode.UseVisualStyleBackColor = True
        Me.cmdCode.Visible = False
        '
        'cmdOrg
        '
        Me.cmdOrg.Location = New System.Drawing.Point(220, 56)
        Me.cmdOrg.Name = "cmdOrg"
        Me.cmdOrg.Size = New System.Drawing.Size(32, 21)
        Me.cmdOrg.TabIndex = 45
        Me.cmdOrg.Text = "..."
        Me.cmdOrg.UseVisualStyleBackColor = True
        Me.cmdOrg.Visible = False
        '
        'DtpX
        '
        Me.DtpX.Location = New System.Drawing.Point(66, 98)
        Me.DtpX.Name = "DtpX"
        Me.DtpX.Size = New System.Drawing.Size(128, 21)
        Me.DtpX.TabIndex = 44
        Me.DtpX.Visible = False
        '
        'cobX
        '
        Me.cobX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobX.FormattingEnabled = True
        Me.cobX.Location = New System.Drawing.Point(63, 57)
        Me.cobX.Name = "cobX"
        Me.cobX.Size = New System.Drawing.Size(132, 20)
        Me.cobX.TabIndex = 43
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(284, 18)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(99, 21)
        Me.txtPassword.TabIndex = 42
        '
        'lbcheck
        '
        Me.lbcheck.AutoSize = True
        Me.lbcheck.Location = New System.Drawing.Point(225, 21)
        Me.lbcheck.Name = "lbcheck"
        Me.lbcheck.Size = New System.Drawing.Size(53, 12)
        Me.lbcheck.TabIndex = 41
        Me.lbcheck.Text = ""
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(323, 202)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(79, 29)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = ""
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(408, 202)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(79, 29)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'chkPreserve
        '
        Me.chkPreserve.AutoSize = True
        Me.chkPreserve.Location = New System.Drawing.Point(9, 208)
        Me.chkPreserve.Name = "chkPreserve"
        Me.chkPreserve.Size = New System.Drawing.Size(72, 16)
        Me.chkPreserve.TabIndex = 13
        Me.chkPreserve.Text = ""
        Me.chkPreserve.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 239)
        Me.Splitter1.TabIndex = 15
        Me.Splitter1.TabStop = False
        '
        'FrmProperty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 239)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.chkPreserve)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.picPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmProperty"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmProperty"
        Me.picPanel.ResumeLayout(False)
        Me.picPanel.PerformLayout()
        Me.picbox.ResumeLayout(False)
        Me.picbox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picPanel As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents chkPreserve As System.Windows.Forms.CheckBox
    Friend WithEvents txtX0 As System.Windows.Forms.TextBox
    Friend WithEvents lbX0 As System.Windows.Forms.Label
    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lbcheck As System.Windows.Forms.Label
    Friend WithEvents CmdSign As System.Windows.Forms.Button
    Friend WithEvents cmdCode As System.Windows.Forms.Button
    Friend WithEvents cmdOrg As System.Windows.Forms.Button
    Friend WithEvents DtpX As System.Windows.Forms.DateTimePicker
    Friend WithEvents cobX As System.Windows.Forms.ComboBox
    Public WithEvents cmdPart As System.Windows.Forms.Button
    Public WithEvents picbox As System.Windows.Forms.Panel
End Class

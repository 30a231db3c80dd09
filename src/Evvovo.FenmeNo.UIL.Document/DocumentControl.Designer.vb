<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.picPanel = New System.Windows.Forms.Panel()
        Me.cmdCode = New System.Windows.Forms.Button()
        Me.DtpX = New System.Windows.Forms.DateTimePicker()
        Me.cobX = New System.Windows.Forms.ComboBox()
        Me.txtX0 = New System.Windows.Forms.TextBox()
        Me.lbX0 = New System.Windows.Forms.Label()
        Me.picPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPanel
        '
        Me.picPanel.AutoScroll = True
        Me.picPanel.BackColor = System.Drawing.SystemColors.Control
        Me.picPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPanel.Controls.Add(Me.cmdCode)
        Me.picPanel.Controls.Add(Me.DtpX)
        Me.picPanel.Controls.Add(Me.cobX)
        Me.picPanel.Controls.Add(Me.txtX0)
        Me.picPanel.Controls.Add(Me.lbX0)
        Me.picPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPanel.Location = New System.Drawing.Point(0, 0)
        Me.picPanel.Name = "picPanel"
        Me.picPanel.Size = New System.Drawing.Size(557, 386)
        Me.picPanel.TabIndex = 12
        '
        'cmdCode
        '
        Me.cmdCode.Location = New System.Drawing.Point(389, 73)
        Me.cmdCode.Name = "cmdCode"
        Me.cmdCode.Size = New System.Drawing.Size(42, 21)
        Me.cmdCode.TabIndex = 45
        Me.cmdCode.Text = "..."
        Me.cmdCode.UseVisualStyleBackColor = True
        Me.cmdCode.Visible = False
        '
        'DtpX
        '
        Me.DtpX.Location = New System.Drawing.Point(80, 114)
        Me.DtpX.Name = "DtpX"
        Me.DtpX.Size = New System.Drawing.Size(285, 21)
        Me.DtpX.TabIndex = 44
        Me.DtpX.Visible = False
        '
        'cobX
        '
        Me.cobX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobX.FormattingEnabled = True
        Me.cobX.Location = New System.Drawing.Point(80, 73)
        Me.cobX.Name = "cobX"
        Me.cobX.Size = New System.Drawing.Size(285, 20)
        Me.cobX.TabIndex = 43
        Me.cobX.Visible = False
        '
        'txtX0
        '
        Me.txtX0.BackColor = System.Drawing.SystemColors.Window
        Me.txtX0.Location = New System.Drawing.Point(80, 18)
        Me.txtX0.Multiline = True
        Me.txtX0.Name = "txtX0"
        Me.txtX0.Size = New System.Drawing.Size(285, 20)
        Me.txtX0.TabIndex = 42
        Me.txtX0.Visible = False
        '
        'lbX0
        '
        Me.lbX0.AutoSize = True
        Me.lbX0.Location = New System.Drawing.Point(45, 21)
        Me.lbX0.Name = "lbX0"
        Me.lbX0.Size = New System.Drawing.Size(29, 12)
        Me.lbX0.TabIndex = 41
        Me.lbX0.Text = "汉"
        Me.lbX0.Visible = False
        '
        'DocumentControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.picPanel)
        Me.Name = "DocumentControl"
        Me.Size = New System.Drawing.Size(557, 386)
        Me.picPanel.ResumeLayout(False)
        Me.picPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picPanel As System.Windows.Forms.Panel
    Public WithEvents cmdCode As System.Windows.Forms.Button
    Public WithEvents DtpX As System.Windows.Forms.DateTimePicker
    Public WithEvents cobX As System.Windows.Forms.ComboBox
    Public WithEvents txtX0 As System.Windows.Forms.TextBox
    Public WithEvents lbX0 As System.Windows.Forms.Label

End Class

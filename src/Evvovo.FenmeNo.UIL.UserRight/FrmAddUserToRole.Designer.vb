Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmAddUserToRole
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        IsInitializing = True
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
        IsInitializing = False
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
    Public WithEvents lstSou As System.Windows.Forms.ListBox
    Public WithEvents lstDes As System.Windows.Forms.ListBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdDel As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents sou As System.Windows.Forms.Label
    Public WithEvents des As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label

	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstSou = New System.Windows.Forms.ListBox
        Me.lstDes = New System.Windows.Forms.ListBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.sou = New System.Windows.Forms.Label
        Me.des = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstSou
        '
        Me.lstSou.BackColor = System.Drawing.SystemColors.Window
        Me.lstSou.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSou.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lstSou.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSou.ItemHeight = 12
        Me.lstSou.Location = New System.Drawing.Point(4, 24)
        Me.lstSou.Name = "lstSou"
        Me.lstSou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSou.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSou.Size = New System.Drawing.Size(181, 256)
        Me.lstSou.TabIndex = 5
        '
        'lstDes
        '
        Me.lstDes.BackColor = System.Drawing.SystemColors.Window
        Me.lstDes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstDes.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lstDes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstDes.ItemHeight = 12
        Me.lstDes.Location = New System.Drawing.Point(235, 24)
        Me.lstDes.Name = "lstDes"
        Me.lstDes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstDes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstDes.Size = New System.Drawing.Size(181, 256)
        Me.lstDes.TabIndex = 4
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(260, 297)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(343, 297)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDel.Location = New System.Drawing.Point(193, 157)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDel.Size = New System.Drawing.Size(35, 23)
        Me.cmdDel.TabIndex = 1
        Me.cmdDel.Text = "<<"
        Me.cmdDel.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(193, 88)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(35, 23)
        Me.cmdAdd.TabIndex = 0
        Me.cmdAdd.Text = ">>"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'sou
        '
        Me.sou.AutoSize = True
        Me.sou.BackColor = System.Drawing.SystemColors.Control
        Me.sou.Cursor = System.Windows.Forms.Cursors.Default
        Me.sou.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.sou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.sou.Location = New System.Drawing.Point(8, 8)
        Me.sou.Name = "sou"
        Me.sou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sou.Size = New System.Drawing.Size(0, 12)
        Me.sou.TabIndex = 8
        '
        'des
        '
        Me.des.AutoSize = True
        Me.des.BackColor = System.Drawing.SystemColors.Control
        Me.des.Cursor = System.Windows.Forms.Cursors.Default
        Me.des.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.des.ForeColor = System.Drawing.SystemColors.ControlText
        Me.des.Location = New System.Drawing.Point(237, 8)
        Me.des.Name = "des"
        Me.des.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.des.Size = New System.Drawing.Size(0, 12)
        Me.des.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(2, 287)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(418, 4)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        '
        'FrmAddUserToRole
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 11.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(421, 335)
        Me.Controls.Add(Me.lstSou)
        Me.Controls.Add(Me.lstDes)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.sou)
        Me.Controls.Add(Me.des)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddUserToRole"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

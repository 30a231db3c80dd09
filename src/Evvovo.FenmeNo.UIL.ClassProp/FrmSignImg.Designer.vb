Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSignImg
#Region "Windows Form 设计器生成的代码"
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm 

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'此调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub

	'窗体重写释放，以清理组件列表。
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
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'它可以用 Windows 窗体设计器修改。
	'不要使用代码编辑器修改它。
	
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdDel As System.Windows.Forms.Button
	Public cdgImgOpen As System.Windows.Forms.OpenFileDialog
	Public WithEvents cmdOpen As System.Windows.Forms.Button
	Public WithEvents picSignImg As System.Windows.Forms.PictureBox
	Public WithEvents cmdQuit As System.Windows.Forms.Button
	Public WithEvents cmdUpdate As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lvSign As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents _lvAttr_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。  不要用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdDel = New System.Windows.Forms.Button
		Me.cdgImgOpen = New System.Windows.Forms.OpenFileDialog()
		Me.cmdOpen = New System.Windows.Forms.Button
		Me.picSignImg = New System.Windows.Forms.PictureBox
		Me.cmdQuit = New System.Windows.Forms.Button
		Me.cmdUpdate = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.lvSign = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
		Me._lvAttr_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		CType(Me.picSignImg, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDel.Location = New System.Drawing.Point(230, 237)
		Me.cmdDel.Name = "cmdDel"
		Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDel.Size = New System.Drawing.Size(73, 25)
		Me.cmdDel.TabIndex = 5
		Me.cmdDel.UseVisualStyleBackColor = False
		Me.cmdOpen.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOpen.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOpen.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.cmdOpen.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOpen.Location = New System.Drawing.Point(75, 237)
		Me.cmdOpen.Name = "cmdOpen"
		Me.cmdOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOpen.Size = New System.Drawing.Size(73, 25)
		Me.cmdOpen.TabIndex = 3
		Me.cmdOpen.UseVisualStyleBackColor = False
		Me.picSignImg.BackColor = System.Drawing.SystemColors.Control
		Me.picSignImg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picSignImg.Cursor = System.Windows.Forms.Cursors.Default
		Me.picSignImg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picSignImg.Location = New System.Drawing.Point(161, 5)
		Me.picSignImg.Name = "picSignImg"
		Me.picSignImg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picSignImg.Size = New System.Drawing.Size(217, 222)
		Me.picSignImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.picSignImg.TabIndex = 2
		Me.picSignImg.TabStop = False
		Me.cmdQuit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdQuit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdQuit.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.cmdQuit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdQuit.Location = New System.Drawing.Point(305, 237)
		Me.cmdQuit.Name = "cmdQuit"
		Me.cmdQuit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdQuit.Size = New System.Drawing.Size(73, 25)
		Me.cmdQuit.TabIndex = 1
		Me.cmdQuit.UseVisualStyleBackColor = False
		Me.cmdUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUpdate.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
		Me.cmdUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUpdate.Location = New System.Drawing.Point(151, 237)
		Me.cmdUpdate.Name = "cmdUpdate"
		Me.cmdUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUpdate.Size = New System.Drawing.Size(73, 25)
		Me.cmdUpdate.TabIndex = 0
		Me.cmdUpdate.UseVisualStyleBackColor = False
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(4, 230)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(3266, 4)
		Me.Label1.TabIndex = 4
		Me.lvSign.AllowColumnReorder = True
        Me.lvSign.BackColor = System.Drawing.SystemColors.Window
        Me.lvSign.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvAttr_ColumnHeader_1})
		Me.lvSign.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lvSign.FullRowSelect = True
		Me.lvSign.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lvSign.HideSelection = False
		Me.lvSign.Location = New System.Drawing.Point(4, 5)
		Me.lvSign.Name = "lvSign"
		Me.lvSign.Size = New System.Drawing.Size(151, 222)
		Me.lvSign.Sorted = True
		Me.lvSign.TabIndex = 141
		Me.lvSign.TileSize = New System.Drawing.Size(120, 16)
		Me.lvSign.UseCompatibleStateImageBehavior = False
		Me.lvSign.View = System.Windows.Forms.View.Details
		Me.lvSign.VirtualFillListSize = 0
		Me._lvAttr_ColumnHeader_1.Width = 132
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(383, 265)
		Me.Controls.Add(Me.lvSign)
		Me.Controls.Add(Me.cmdDel)
		Me.Controls.Add(Me.cmdOpen)
		Me.Controls.Add(Me.picSignImg)
		Me.Controls.Add(Me.cmdQuit)
		Me.Controls.Add(Me.cmdUpdate)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("宋体", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(184, 250)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmSignImg"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = ""
		CType(Me.picSignImg, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class

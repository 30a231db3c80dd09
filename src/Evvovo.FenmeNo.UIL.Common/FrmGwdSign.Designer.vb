<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmGwdSign
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'窗体重写 Dispose，以清理组件列表。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGwdSign))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LvDoc = New System.Windows.Forms.ListView
        Me.oid = New System.Windows.Forms.ColumnHeader
        Me.version = New System.Windows.Forms.ColumnHeader
        Me.filename = New System.Windows.Forms.ColumnHeader
        Me.ViewGwd1 = New AxVIEWGWDLib.AxViewGwd
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ViewGwd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LvDoc)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ViewGwd1)
        Me.SplitContainer1.Size = New System.Drawing.Size(672, 436)
        Me.SplitContainer1.SplitterDistance = 224
        Me.SplitContainer1.TabIndex = 1
        '
        'LvDoc
        '
        Me.LvDoc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.oid, Me.version, Me.filename})
        Me.LvDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvDoc.FullRowSelect = True
        Me.LvDoc.Location = New System.Drawing.Point(0, 0)
        Me.LvDoc.Name = "LvDoc"
        Me.LvDoc.Size = New System.Drawing.Size(224, 436)
        Me.LvDoc.TabIndex = 0
        Me.LvDoc.UseCompatibleStateImageBehavior = False
        Me.LvDoc.View = System.Windows.Forms.View.Details
        '
        'oid
        '
        Me.oid.Text = ""
        Me.oid.Width = 80
        '
        'version
        '
        Me.version.Text = ""
        Me.version.Width = 50
        '
        'filename
        '
        Me.filename.Text = ""
        Me.filename.Width = 90
        '
        'ViewGwd1
        '
        Me.ViewGwd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewGwd1.Enabled = True
        Me.ViewGwd1.Location = New System.Drawing.Point(0, 0)
        Me.ViewGwd1.Name = "ViewGwd1"
        Me.ViewGwd1.OcxState = CType(resources.GetObject("ViewGwd1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ViewGwd1.Size = New System.Drawing.Size(444, 436)
        Me.ViewGwd1.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(610, 449)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(68, 25)
        Me.cmdCancel.TabIndex = 27
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Location = New System.Drawing.Point(536, 449)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(68, 25)
        Me.cmdPrint.TabIndex = 28
        Me.cmdPrint.Text = ""
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'FrmGwdSign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmGwdSign"
        Me.Text = "FrmGwdSign"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ViewGwd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ViewGwd1 As AxVIEWGWDLib.AxViewGwd
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents LvDoc As System.Windows.Forms.ListView
    Friend WithEvents oid As System.Windows.Forms.ColumnHeader
    Friend WithEvents version As System.Windows.Forms.ColumnHeader
    Friend WithEvents filename As System.Windows.Forms.ColumnHeader
#End Region
End Class

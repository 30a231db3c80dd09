Imports Evvovo.FenmeNo.Common.Resource
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmDocCompare
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'Form 重写 Dispose，以清理组件列表。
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
    Public WithEvents AvCompareX1 As AxAVCOMPAREXLib.AxAvCompareX
	'注意: 以下过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDocCompare))
        Me.AvCompareX1 = New AxAVCOMPAREXLib.AxAvCompareX
        CType(Me.AvCompareX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AvCompareX1
        '
        Me.AvCompareX1.Enabled = True
        Me.AvCompareX1.Location = New System.Drawing.Point(7, 8)
        Me.AvCompareX1.Name = "AvCompareX1"
        Me.AvCompareX1.OcxState = CType(resources.GetObject("AvCompareX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AvCompareX1.Size = New System.Drawing.Size(553, 465)
        Me.AvCompareX1.TabIndex = 0
        '
        'FrmDocCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(568, 489)
        Me.Controls.Add(Me.AvCompareX1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmDocCompare"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = ""
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.AvCompareX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gunter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Gunter))
        Me.GridGunter = New AxMSFlexGridLib.AxMSFlexGrid
        Me.TxtInfo = New System.Windows.Forms.TextBox
        CType(Me.GridGunter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridGunter
        '
        Me.GridGunter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGunter.Location = New System.Drawing.Point(0, 0)
        Me.GridGunter.Name = "GridGunter"
        Me.GridGunter.OcxState = CType(resources.GetObject("GridGunter.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridGunter.Size = New System.Drawing.Size(400, 400)
        Me.GridGunter.TabIndex = 0
        '
        'TxtInfo
        '
        Me.TxtInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtInfo.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.TxtInfo.Location = New System.Drawing.Point(147, 161)
        Me.TxtInfo.Multiline = True
        Me.TxtInfo.Name = "TxtInfo"
        Me.TxtInfo.Size = New System.Drawing.Size(226, 178)
        Me.TxtInfo.TabIndex = 1
        Me.TxtInfo.Visible = False
        '
        'Gunter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TxtInfo)
        Me.Controls.Add(Me.GridGunter)
        Me.Name = "Gunter"
        Me.Size = New System.Drawing.Size(400, 400)
        CType(Me.GridGunter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridGunter As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents TxtInfo As System.Windows.Forms.TextBox

End Class

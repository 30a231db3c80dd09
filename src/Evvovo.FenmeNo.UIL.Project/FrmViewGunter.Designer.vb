Imports Evvovo.FenmeNo.BRL.UserControl
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViewGunter
    Inherits CustomForm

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
        Me.GtProject = New Evvovo.FenmeNo.UIL.Project.Gunter()
        Me.SuspendLayout()
        '
        'GtProject
        '
        Me.GtProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GtProject.Location = New System.Drawing.Point(0, 0)
        Me.GtProject.Name = "GtProject"
        Me.GtProject.Size = New System.Drawing.Size(461, 304)
        Me.GtProject.TabIndex = 1
        '
        'FrmViewGunter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 304)
        Me.Controls.Add(Me.GtProject)
        Me.Name = "FrmViewGunter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "项目甘特图"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GtProject As Evvovo.FenmeNo.UIL.Project.Gunter
End Class

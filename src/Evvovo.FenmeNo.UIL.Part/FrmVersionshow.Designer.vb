<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVersionshow
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvVersion = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        Me.lvVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvVersion.View = System.Windows.Forms.View.Details
        Me.lvVersion.FullRowSelect = True
        Me.lvVersion.Columns.Add("version", "版本", 60)
        Me.lvVersion.Columns.Add("name", "名称", 200)
        Me.lvVersion.Columns.Add("createtime", "创建时间", 150)
        Me.lvVersion.Name = "lvVersion"
        Me.ClientSize = New System.Drawing.Size(430, 260)
        Me.Controls.Add(Me.lvVersion)
        Me.Name = "FrmVersionshow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lvVersion As System.Windows.Forms.ListView
End Class

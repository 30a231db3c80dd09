<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocRelatedSystem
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
        Me.lvSystem = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'lvSystem
        '
        Me.lvSystem.Columns.Add("oid", "文档", 120)
        Me.lvSystem.Columns.Add("name", "名称", 160)
        Me.lvSystem.Columns.Add("doctype", "类型", 100)
        Me.lvSystem.Columns.Add("creater", "创建人", 80)
        Me.lvSystem.Columns.Add("createtime", "创建日期", 120)
        Me.lvSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSystem.FullRowSelect = True
        Me.lvSystem.Name = "lvSystem"
        Me.lvSystem.View = System.Windows.Forms.View.Details
        '
        'FrmDocRelatedSystem
        '
        Me.ClientSize = New System.Drawing.Size(600, 300)
        Me.Controls.Add(Me.lvSystem)
        Me.Name = "FrmDocRelatedSystem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lvSystem As System.Windows.Forms.ListView
End Class

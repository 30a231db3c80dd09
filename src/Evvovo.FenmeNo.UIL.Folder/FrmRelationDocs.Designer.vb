<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelationDocs
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LvParts As System.Windows.Forms.ListView

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LvParts = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        Me.LvParts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvParts.FullRowSelect = True
        Me.LvParts.Name = "LvParts"
        Me.LvParts.View = System.Windows.Forms.View.Details
        Me.LvParts.Columns.Add("PartID", "零件编号", 140)
        Me.LvParts.Columns.Add("partVersion", "零件版本", 70)
        Me.LvParts.Columns.Add("name", "零件名称", 160)
        Me.LvParts.Columns.Add("DocVersion", "文档版本", 70)
        Me.LvParts.Columns.Add("typename", "类型", 100)
        Me.ClientSize = New System.Drawing.Size(560, 320)
        Me.Controls.Add(Me.LvParts)
        Me.Name = "FrmRelationDocs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class

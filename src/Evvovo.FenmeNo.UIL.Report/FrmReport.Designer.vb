<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LvReport = New System.Windows.Forms.ListView
        Me.CmdNew = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.LvReport.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.LvReport.FullRowSelect = True
        Me.LvReport.HideSelection = False
        Me.LvReport.Location = New System.Drawing.Point(12, 12)
        Me.LvReport.MultiSelect = False
        Me.LvReport.Name = "LvReport"
        Me.LvReport.Size = New System.Drawing.Size(460, 260)
        Me.LvReport.View = System.Windows.Forms.View.Details
        Me.Controls.Add(Me.LvReport)
        Me.CmdNew.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.CmdNew.Location = New System.Drawing.Point(154, 282)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(100, 23)
        Me.Controls.Add(Me.CmdNew)
        Me.CmdDel.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.CmdDel.Location = New System.Drawing.Point(260, 282)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(100, 23)
        Me.Controls.Add(Me.CmdDel)
        Me.CmdClose.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.CmdClose.Location = New System.Drawing.Point(366, 282)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(100, 23)
        Me.Controls.Add(Me.CmdClose)
        Me.ClientSize = New System.Drawing.Size(484, 317)
        Me.Name = "FrmReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents LvReport As System.Windows.Forms.ListView
    Friend WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
End Class

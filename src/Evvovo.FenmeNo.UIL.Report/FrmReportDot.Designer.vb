<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportDot
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LvDot = New System.Windows.Forms.ListView
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.LvDot.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.LvDot.FullRowSelect = True
        Me.LvDot.HideSelection = False
        Me.LvDot.Location = New System.Drawing.Point(12, 12)
        Me.LvDot.MultiSelect = False
        Me.LvDot.Name = "LvDot"
        Me.LvDot.Size = New System.Drawing.Size(460, 260)
        Me.LvDot.View = System.Windows.Forms.View.Details
        Me.Controls.Add(Me.LvDot)
        Me.CmdAdd.Anchor = CType(10, System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.Location = New System.Drawing.Point(154, 282)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(100, 23)
        Me.Controls.Add(Me.CmdAdd)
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
        Me.Name = "FrmReportDot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents LvDot As System.Windows.Forms.ListView
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
End Class

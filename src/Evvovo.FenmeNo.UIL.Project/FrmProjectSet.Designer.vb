<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProjectSet
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LabelPrj As System.Windows.Forms.Label
    Friend WithEvents LabelTsk As System.Windows.Forms.Label
    Friend WithEvents LabelTskViewPrj As System.Windows.Forms.Label
    Friend WithEvents ClbPrj As System.Windows.Forms.CheckedListBox
    Friend WithEvents ClbTsk As System.Windows.Forms.CheckedListBox
    Friend WithEvents ClbTskViewPrj As System.Windows.Forms.CheckedListBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelPrj = New System.Windows.Forms.Label
        Me.LabelTsk = New System.Windows.Forms.Label
        Me.LabelTskViewPrj = New System.Windows.Forms.Label
        Me.ClbPrj = New System.Windows.Forms.CheckedListBox
        Me.ClbTsk = New System.Windows.Forms.CheckedListBox
        Me.ClbTskViewPrj = New System.Windows.Forms.CheckedListBox
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.LabelPrj.Location = New System.Drawing.Point(12, 9)
        Me.LabelPrj.Size = New System.Drawing.Size(160, 16)
        Me.LabelPrj.Text = "项目节点显示"
        Me.LabelTsk.Location = New System.Drawing.Point(182, 9)
        Me.LabelTsk.Size = New System.Drawing.Size(160, 16)
        Me.LabelTsk.Text = "任务节点显示"
        Me.LabelTskViewPrj.Location = New System.Drawing.Point(352, 9)
        Me.LabelTskViewPrj.Size = New System.Drawing.Size(160, 16)
        Me.LabelTskViewPrj.Text = "任务编辑显示的项目属性"
        Me.ClbPrj.CheckOnClick = True
        Me.ClbPrj.Location = New System.Drawing.Point(12, 28)
        Me.ClbPrj.Name = "ClbPrj"
        Me.ClbPrj.Size = New System.Drawing.Size(160, 260)
        Me.ClbTsk.CheckOnClick = True
        Me.ClbTsk.Location = New System.Drawing.Point(182, 28)
        Me.ClbTsk.Name = "ClbTsk"
        Me.ClbTsk.Size = New System.Drawing.Size(160, 260)
        Me.ClbTskViewPrj.CheckOnClick = True
        Me.ClbTskViewPrj.Location = New System.Drawing.Point(352, 28)
        Me.ClbTskViewPrj.Name = "ClbTskViewPrj"
        Me.ClbTskViewPrj.Size = New System.Drawing.Size(160, 260)
        Me.ButtonOk.Location = New System.Drawing.Point(356, 300)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.Text = "确定"
        Me.ButtonCancel.Location = New System.Drawing.Point(437, 300)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.Text = "取消"
        Me.AcceptButton = Me.ButtonOk
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(524, 335)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LabelPrj, Me.LabelTsk, Me.LabelTskViewPrj, Me.ClbPrj, Me.ClbTsk, Me.ClbTskViewPrj, Me.ButtonOk, Me.ButtonCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmProjectSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "视图设置"
        Me.ResumeLayout(False)
    End Sub
End Class

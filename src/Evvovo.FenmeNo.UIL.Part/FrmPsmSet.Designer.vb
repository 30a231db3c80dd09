<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPsmSet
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
        Me.lblAttr = New System.Windows.Forms.Label
        Me.lblSort = New System.Windows.Forms.Label
        Me.chkAttr = New System.Windows.Forms.CheckedListBox
        Me.chkSort = New System.Windows.Forms.CheckedListBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblAttr.Location = New System.Drawing.Point(8, 8)
        Me.lblAttr.Size = New System.Drawing.Size(180, 18)
        Me.lblAttr.Text = "显示属性"
        Me.lblSort.Location = New System.Drawing.Point(200, 8)
        Me.lblSort.Size = New System.Drawing.Size(180, 18)
        Me.lblSort.Text = "排序属性"
        Me.chkAttr.Location = New System.Drawing.Point(8, 28)
        Me.chkAttr.Size = New System.Drawing.Size(180, 260)
        Me.chkAttr.CheckOnClick = True
        Me.chkAttr.Name = "chkAttr"
        Me.chkSort.Location = New System.Drawing.Point(200, 28)
        Me.chkSort.Size = New System.Drawing.Size(180, 260)
        Me.chkSort.CheckOnClick = True
        Me.chkSort.Name = "chkSort"
        Me.cmdOK.Location = New System.Drawing.Point(224, 296)
        Me.cmdOK.Size = New System.Drawing.Size(75, 24)
        Me.cmdOK.Text = "确定"
        Me.cmdOK.Name = "cmdOK"
        Me.cmdCancel.Location = New System.Drawing.Point(305, 296)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 24)
        Me.cmdCancel.Text = "取消"
        Me.cmdCancel.Name = "cmdCancel"
        Me.ClientSize = New System.Drawing.Size(390, 328)
        Me.Controls.Add(Me.lblAttr)
        Me.Controls.Add(Me.lblSort)
        Me.Controls.Add(Me.chkAttr)
        Me.Controls.Add(Me.chkSort)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "FrmPsmSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblAttr As System.Windows.Forms.Label
    Friend WithEvents lblSort As System.Windows.Forms.Label
    Friend WithEvents chkAttr As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkSort As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

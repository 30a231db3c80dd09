<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectDocType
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
        Me.lstDocType = New System.Windows.Forms.ListView
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lstDocType.Location = New System.Drawing.Point(8, 8)
        Me.lstDocType.Size = New System.Drawing.Size(280, 200)
        Me.lstDocType.View = System.Windows.Forms.View.Details
        Me.lstDocType.FullRowSelect = True
        Me.lstDocType.MultiSelect = False
        Me.lstDocType.Columns.Add("name", "文档类型", 180)
        Me.lstDocType.Columns.Add("id", "编号", 90)
        Me.lstDocType.Name = "lstDocType"
        Me.cmdOK.Location = New System.Drawing.Point(130, 216)
        Me.cmdOK.Size = New System.Drawing.Size(75, 24)
        Me.cmdOK.Text = "确定"
        Me.cmdOK.Name = "cmdOK"
        Me.cmdCancel.Location = New System.Drawing.Point(213, 216)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 24)
        Me.cmdCancel.Text = "取消"
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(296, 248)
        Me.Controls.Add(Me.lstDocType)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "FrmSelectDocType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lstDocType As System.Windows.Forms.ListView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

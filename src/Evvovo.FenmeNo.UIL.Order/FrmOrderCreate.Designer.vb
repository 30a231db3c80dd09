<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderCreate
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
        Me.lblOrderId = New System.Windows.Forms.Label
        Me.txtOrderId = New System.Windows.Forms.TextBox
        Me.lblPart = New System.Windows.Forms.Label
        Me.txtPart = New System.Windows.Forms.TextBox
        Me.lblOrderTime = New System.Windows.Forms.Label
        Me.dtpOrderTime = New System.Windows.Forms.DateTimePicker
        Me.lblContent = New System.Windows.Forms.Label
        Me.txtContent = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblOrderId.SetBounds(12, 15, 80, 20) : Me.lblOrderId.Text = "订单号："
        Me.txtOrderId.SetBounds(95, 12, 220, 20) : Me.txtOrderId.Name = "txtOrderId"
        Me.lblPart.SetBounds(12, 45, 80, 20) : Me.lblPart.Text = "部件："
        Me.txtPart.SetBounds(95, 42, 220, 20) : Me.txtPart.ReadOnly = True
        Me.lblOrderTime.SetBounds(12, 75, 80, 20) : Me.lblOrderTime.Text = "订单时间："
        Me.dtpOrderTime.SetBounds(95, 72, 220, 20) : Me.dtpOrderTime.Name = "dtpOrderTime"
        Me.lblContent.SetBounds(12, 105, 80, 20) : Me.lblContent.Text = "内容："
        Me.txtContent.SetBounds(95, 102, 220, 60) : Me.txtContent.Multiline = True : Me.txtContent.Name = "txtContent"
        Me.cmdOK.SetBounds(159, 172, 75, 24) : Me.cmdOK.Text = "确定" : Me.cmdOK.Name = "cmdOK"
        Me.cmdCancel.SetBounds(240, 172, 75, 24) : Me.cmdCancel.Text = "取消" : Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(328, 206)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblOrderId, Me.txtOrderId, Me.lblPart, Me.txtPart, Me.lblOrderTime, Me.dtpOrderTime, Me.lblContent, Me.txtContent, Me.cmdOK, Me.cmdCancel})
        Me.Name = "FrmOrderCreate"
        Me.Text = "新建订单"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblOrderId As System.Windows.Forms.Label
    Friend WithEvents txtOrderId As System.Windows.Forms.TextBox
    Friend WithEvents lblPart As System.Windows.Forms.Label
    Friend WithEvents txtPart As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderTime As System.Windows.Forms.Label
    Friend WithEvents dtpOrderTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblContent As System.Windows.Forms.Label
    Friend WithEvents txtContent As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

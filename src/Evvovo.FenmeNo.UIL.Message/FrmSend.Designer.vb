<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSend
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Txttitle As System.Windows.Forms.TextBox
    Public WithEvents Txtpsn As System.Windows.Forms.TextBox
    Public WithEvents Txtcontent As System.Windows.Forms.TextBox
    Public WithEvents Lbfilename As System.Windows.Forms.Label
    Public WithEvents CmdAttach As System.Windows.Forms.Button
    Public WithEvents CmdSend As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public CdlsrcOpen As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Txttitle = New System.Windows.Forms.TextBox
        Me.Txtpsn = New System.Windows.Forms.TextBox
        Me.Txtcontent = New System.Windows.Forms.TextBox
        Me.Lbfilename = New System.Windows.Forms.Label
        Me.CmdAttach = New System.Windows.Forms.Button
        Me.CmdSend = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CdlsrcOpen = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.Name = "Label1"
        Me.Txttitle.Location = New System.Drawing.Point(76, 9)
        Me.Txttitle.Size = New System.Drawing.Size(350, 21)
        Me.Txttitle.Name = "Txttitle"
        Me.Txttitle.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(8, 39)
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.Name = "Label2"
        Me.Txtpsn.Location = New System.Drawing.Point(76, 36)
        Me.Txtpsn.Size = New System.Drawing.Size(350, 21)
        Me.Txtpsn.Name = "Txtpsn"
        Me.Txtpsn.TabIndex = 1
        Me.Label3.Location = New System.Drawing.Point(8, 66)
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.Name = "Label3"
        Me.Txtcontent.Location = New System.Drawing.Point(8, 86)
        Me.Txtcontent.Multiline = True
        Me.Txtcontent.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txtcontent.Size = New System.Drawing.Size(418, 180)
        Me.Txtcontent.Name = "Txtcontent"
        Me.Txtcontent.TabIndex = 2
        Me.CmdAttach.Location = New System.Drawing.Point(8, 274)
        Me.CmdAttach.Size = New System.Drawing.Size(80, 23)
        Me.CmdAttach.Name = "CmdAttach"
        Me.CmdAttach.TabIndex = 3
        Me.Lbfilename.Location = New System.Drawing.Point(94, 279)
        Me.Lbfilename.Size = New System.Drawing.Size(332, 16)
        Me.Lbfilename.Name = "Lbfilename"
        Me.CmdSend.Location = New System.Drawing.Point(264, 304)
        Me.CmdSend.Size = New System.Drawing.Size(78, 23)
        Me.CmdSend.Name = "CmdSend"
        Me.CmdSend.TabIndex = 4
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(348, 304)
        Me.CmdCancel.Size = New System.Drawing.Size(78, 23)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.TabIndex = 5
        Me.AcceptButton = Me.CmdSend
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(434, 335)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Txttitle, Me.Label2, Me.Txtpsn, Me.Label3, Me.Txtcontent, Me.CmdAttach, Me.Lbfilename, Me.CmdSend, Me.CmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "FrmSend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class

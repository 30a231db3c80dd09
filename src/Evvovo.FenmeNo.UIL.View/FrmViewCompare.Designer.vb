<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViewCompare
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViewCompare))
        Me.DialogColor = New System.Windows.Forms.ColorDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GbMain = New System.Windows.Forms.GroupBox
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "CLSDFOLD.ICO")
        '
        'GbMain
        '
        Me.GbMain.Location = New System.Drawing.Point(4, 3)
        Me.GbMain.Name = "GbMain"
        Me.GbMain.Size = New System.Drawing.Size(721, 410)
        Me.GbMain.TabIndex = 0
        Me.GbMain.TabStop = False
        '
        'FrmViewCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 426)
        Me.Controls.Add(Me.GbMain)
        Me.Name = "FrmViewCompare"
        Me.Text = ""
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DialogColor As System.Windows.Forms.ColorDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GbMain As System.Windows.Forms.GroupBox
End Class

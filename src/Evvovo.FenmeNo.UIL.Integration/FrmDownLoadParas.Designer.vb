<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDownLoadParas
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbDocType = New System.Windows.Forms.ComboBox
        Me.bnload = New System.Windows.Forms.Button
        Me.bnQuit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ""
        '
        'cmbDocType
        '
        Me.cmbDocType.FormattingEnabled = True
        Me.cmbDocType.Location = New System.Drawing.Point(106, 12)
        Me.cmbDocType.Name = "cmbDocType"
        Me.cmbDocType.Size = New System.Drawing.Size(194, 20)
        Me.cmbDocType.TabIndex = 1
        '
        'bnload
        '
        Me.bnload.Location = New System.Drawing.Point(149, 47)
        Me.bnload.Name = "bnload"
        Me.bnload.Size = New System.Drawing.Size(73, 25)
        Me.bnload.TabIndex = 2
        Me.bnload.Text = ""
        Me.bnload.UseVisualStyleBackColor = True
        '
        'bnQuit
        '
        Me.bnQuit.Location = New System.Drawing.Point(228, 47)
        Me.bnQuit.Name = "bnQuit"
        Me.bnQuit.Size = New System.Drawing.Size(73, 25)
        Me.bnQuit.TabIndex = 3
        Me.bnQuit.Text = ""
        Me.bnQuit.UseVisualStyleBackColor = True
        '
        'FrmDownLoadParas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 84)
        Me.Controls.Add(Me.bnQuit)
        Me.Controls.Add(Me.bnload)
        Me.Controls.Add(Me.cmbDocType)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDownLoadParas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents bnload As System.Windows.Forms.Button
    Friend WithEvents bnQuit As System.Windows.Forms.Button
End Class

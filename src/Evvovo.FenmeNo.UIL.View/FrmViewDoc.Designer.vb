<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViewDoc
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
        Me.CtrlView = New Evvovo.FenmeNo.UIL.Browser.PDMBrowser
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.labelCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip_NextPage = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip_PrePage = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtrlView
        '
        Me.CtrlView.AttMarkFile = Nothing
        Me.CtrlView.BkColor = System.Drawing.Color.Empty
        Me.CtrlView.BrowserAttFileName = Nothing
        Me.CtrlView.BrowserFileName = Nothing
        Me.CtrlView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlView.IsAttFile = False
        Me.CtrlView.Location = New System.Drawing.Point(0, 0)
        Me.CtrlView.MarkFile = Nothing
        Me.CtrlView.MarkPath = Nothing
        Me.CtrlView.Name = "CtrlView"
        Me.CtrlView.Size = New System.Drawing.Size(796, 498)
        Me.CtrlView.TabIndex = 2
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelCount, Me.ToolStrip_NextPage, Me.ToolStrip_PrePage})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 473)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(796, 25)
        Me.ToolStrip2.TabIndex = 3
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'labelCount
        '
        Me.labelCount.Name = "labelCount"
        Me.labelCount.Size = New System.Drawing.Size(0, 20)
        '
        'ToolStrip_NextPage
        '
        Me.ToolStrip_NextPage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_NextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_NextPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_NextPage.Name = "ToolStrip_NextPage"
        Me.ToolStrip_NextPage.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStrip_PrePage
        '
        Me.ToolStrip_PrePage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_PrePage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_PrePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_PrePage.Name = "ToolStrip_PrePage"
        Me.ToolStrip_PrePage.Size = New System.Drawing.Size(23, 22)
        '
        'FrmViewDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 498)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.CtrlView)
        Me.Name = "FrmViewDoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CtrlView As Evvovo.FenmeNo.UIL.Browser.PDMBrowser
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents labelCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip_NextPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_PrePage As System.Windows.Forms.ToolStripButton
End Class

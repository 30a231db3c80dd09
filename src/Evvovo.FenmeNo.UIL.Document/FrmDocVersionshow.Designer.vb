<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocVersionshow
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents lvDoc As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdExit = New System.Windows.Forms.Button
        Me.lvDoc = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ContextMenuStripDoc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOpenDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDownload = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripDoc.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(512, 384)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(76, 28)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "(&O)"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'lvDoc
        '
        Me.lvDoc.AllowColumnReorder = True
        Me.lvDoc.BackColor = System.Drawing.SystemColors.Window
        Me.lvDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvDoc.FullRowSelect = True
        Me.lvDoc.GridLines = True
        Me.lvDoc.Location = New System.Drawing.Point(5, 8)
        Me.lvDoc.Name = "lvDoc"
        Me.lvDoc.Size = New System.Drawing.Size(584, 369)
        Me.lvDoc.Sorted = True
        Me.lvDoc.TabIndex = 1
        Me.lvDoc.UseCompatibleStateImageBehavior = False
        Me.lvDoc.View = System.Windows.Forms.View.Details
        Me.lvDoc.VirtualFillListSize = 0
        '
        'ContextMenuStripDoc
        '
        Me.ContextMenuStripDoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOpenDoc, Me.ToolStripMenuItemDownload})
        Me.ContextMenuStripDoc.Name = "ContextMenuStripDoc"
        Me.ContextMenuStripDoc.Size = New System.Drawing.Size(153, 70)
        '
        'ToolStripMenuItemOpenDoc
        '
        Me.ToolStripMenuItemOpenDoc.Name = "ToolStripMenuItemOpenDoc"
        Me.ToolStripMenuItemOpenDoc.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemOpenDoc.Text = ""
        '
        'ToolStripMenuItemDownload
        '
        Me.ToolStripMenuItemDownload.Name = "ToolStripMenuItemDownload"
        Me.ToolStripMenuItemDownload.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemDownload.Text = ""
        '
        'FrmDocVersionshow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(597, 430)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lvDoc)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDocVersionshow"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.ContextMenuStripDoc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStripDoc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOpenDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDownload As System.Windows.Forms.ToolStripMenuItem
End Class

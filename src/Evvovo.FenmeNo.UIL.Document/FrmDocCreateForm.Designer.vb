Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocCreateForm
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
        Me.components = New System.ComponentModel.Container
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonDownload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonOk = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonCancel = New System.Windows.Forms.ToolStripButton
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabCtl = New System.Windows.Forms.TabControl
        Me.ContextMenuStripAttachFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemNew = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDownload = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.ToolStrip1.SuspendLayout()
        Me.TabCtl.SuspendLayout()
        Me.ContextMenuStripAttachFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonDownload, Me.ToolStripSeparator1, Me.ToolStripButtonOk, Me.ToolStripButtonCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(677, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonDownload
        '
        Me.ToolStripButtonDownload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDownload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDownload.Name = "ToolStripButtonDownload"
        Me.ToolStripButtonDownload.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonOk
        '
        Me.ToolStripButtonOk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOk.Name = "ToolStripButtonOk"
        Me.ToolStripButtonOk.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButtonCancel
        '
        Me.ToolStripButtonCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCancel.Name = "ToolStripButtonCancel"
        Me.ToolStripButtonCancel.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonCancel.Text = "ToolStripButton2"
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(669, 351)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabCtl
        '
        Me.TabCtl.Controls.Add(Me.TabPage1)
        Me.TabCtl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCtl.Location = New System.Drawing.Point(0, 25)
        Me.TabCtl.Name = "TabCtl"
        Me.TabCtl.SelectedIndex = 0
        Me.TabCtl.Size = New System.Drawing.Size(677, 376)
        Me.TabCtl.TabIndex = 2
        '
        'ContextMenuStripAttachFile
        '
        Me.ContextMenuStripAttachFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNew, Me.ToolStripMenuItemDel, Me.ToolStripMenuItemView, Me.ToolStripMenuItemDownload})
        Me.ContextMenuStripAttachFile.Name = "ContextMenuStripAttachFile"
        Me.ContextMenuStripAttachFile.Size = New System.Drawing.Size(66, 92)
        '
        'ToolStripMenuItemNew
        '
        Me.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew"
        Me.ToolStripMenuItemNew.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemView
        '
        Me.ToolStripMenuItemView.Name = "ToolStripMenuItemView"
        Me.ToolStripMenuItemView.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemDownload
        '
        Me.ToolStripMenuItemDownload.Name = "ToolStripMenuItemDownload"
        Me.ToolStripMenuItemDownload.Size = New System.Drawing.Size(65, 22)
        '
        'OpenFileDlg
        '
        Me.OpenFileDlg.FileName = "OpenFileDialog1"
        '
        'FrmDocCreateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 401)
        Me.Controls.Add(Me.TabCtl)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmDocCreateForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabCtl.ResumeLayout(False)
        Me.ContextMenuStripAttachFile.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonDownload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonOk As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabCtl As System.Windows.Forms.TabControl
    Friend WithEvents ContextMenuStripAttachFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
End Class

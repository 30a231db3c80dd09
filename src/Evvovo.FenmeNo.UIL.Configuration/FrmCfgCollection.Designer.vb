<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCfgCollection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCfgCollection))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbExcel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbExit = New System.Windows.Forms.ToolStripButton
        Me.DlgSave = New System.Windows.Forms.SaveFileDialog
        Me.TlCfg = New DevExpress.XtraTreeList.TreeList
        Me.Cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.TsmiExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        CType(Me.TlCfg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Cms.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbExcel, Me.ToolStripSeparator1, Me.TsbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbExcel
        '
        Me.TsbExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExcel.Image = CType(resources.GetObject("TsbExcel.Image"), System.Drawing.Image)
        Me.TsbExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExcel.Name = "TsbExcel"
        Me.TsbExcel.Size = New System.Drawing.Size(23, 22)
        Me.TsbExcel.Text = ""
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TsbExit
        '
        Me.TsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExit.Image = CType(resources.GetObject("TsbExit.Image"), System.Drawing.Image)
        Me.TsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExit.Name = "TsbExit"
        Me.TsbExit.Size = New System.Drawing.Size(23, 22)
        Me.TsbExit.Text = ""
        '
        'TlCfg
        '
        Me.TlCfg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TlCfg.Location = New System.Drawing.Point(0, 25)
        Me.TlCfg.Name = "TlCfg"
        Me.TlCfg.OptionsBehavior.Editable = False
        Me.TlCfg.Size = New System.Drawing.Size(682, 461)
        Me.TlCfg.TabIndex = 1
        '
        'Cms
        '
        Me.Cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiExcel, Me.TsmiExit})
        Me.Cms.Name = "Cms"
        Me.Cms.Size = New System.Drawing.Size(119, 48)
        '
        'TsmiExcel
        '
        Me.TsmiExcel.Name = "TsmiExcel"
        Me.TsmiExcel.Size = New System.Drawing.Size(118, 22)
        Me.TsmiExcel.Text = ""
        '
        'TsmiExit
        '
        Me.TsmiExit.Name = "TsmiExit"
        Me.TsmiExit.Size = New System.Drawing.Size(118, 22)
        Me.TsmiExit.Text = ""
        '
        'FrmCfgCollection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.TlCfg)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmCfgCollection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.TlCfg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Cms.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents DlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmiExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents TlCfg As DevExpress.XtraTreeList.TreeList
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCfgResult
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCfgResult))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbExcel = New System.Windows.Forms.ToolStripButton
        Me.TsbCancel = New System.Windows.Forms.ToolStripButton
        Me.DlgSave = New System.Windows.Forms.SaveFileDialog
        Me.CmsPop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.TsmCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LvResult = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ToolStrip1.SuspendLayout()
        Me.CmsPop.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbExcel, Me.TsbCancel})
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
        'TsbCancel
        '
        Me.TsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbCancel.Image = CType(resources.GetObject("TsbCancel.Image"), System.Drawing.Image)
        Me.TsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbCancel.Name = "TsbCancel"
        Me.TsbCancel.Size = New System.Drawing.Size(23, 22)
        Me.TsbCancel.Text = ""
        '
        'CmsPop
        '
        Me.CmsPop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmExcel, Me.TsmCancel})
        Me.CmsPop.Name = "CmsPop"
        Me.CmsPop.Size = New System.Drawing.Size(153, 70)
        '
        'TsmExcel
        '
        Me.TsmExcel.Image = CType(resources.GetObject("TsmExcel.Image"), System.Drawing.Image)
        Me.TsmExcel.Name = "TsmExcel"
        Me.TsmExcel.Size = New System.Drawing.Size(152, 22)
        Me.TsmExcel.Text = ""
        '
        'TsmCancel
        '
        Me.TsmCancel.Image = CType(resources.GetObject("TsmCancel.Image"), System.Drawing.Image)
        Me.TsmCancel.Name = "TsmCancel"
        Me.TsmCancel.Size = New System.Drawing.Size(152, 22)
        Me.TsmCancel.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LvResult)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(682, 461)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'LvResult
        '
        Me.LvResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvResult.FullRowSelect = True
        Me.LvResult.GridLines = True
        Me.LvResult.Location = New System.Drawing.Point(3, 17)
        Me.LvResult.Name = "LvResult"
        Me.LvResult.Size = New System.Drawing.Size(676, 441)
        Me.LvResult.Sorted = True
        Me.LvResult.TabIndex = 0
        Me.LvResult.UseCompatibleStateImageBehavior = False
        Me.LvResult.View = System.Windows.Forms.View.Details
        '
        'FrmCfgResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmCfgResult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.CmsPop.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents DlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CmsPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LvResult As Evvovo.FenmeNo.BRL.UserControl.CustomListView
End Class

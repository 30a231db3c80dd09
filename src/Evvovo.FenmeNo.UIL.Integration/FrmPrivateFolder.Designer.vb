<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrivateFolder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPrivateFolder))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuViewCadwks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenCadPsnWks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelCadPsnWsk = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCadCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCadCut = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripTv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPsnNewfolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPsnDelFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPsnEditFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCadPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.cd1SRCSave = New System.Windows.Forms.SaveFileDialog
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.tvPsn = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lvCadWks = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStripTv.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewCadwks, Me.mnuOpenCadPsnWks, Me.mnuDelCadPsnWsk, Me.mnuCadCopy, Me.mnuCadCut})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(95, 114)
        Me.ContextMenuStrip1.Tag = ""
        '
        'mnuViewCadwks
        '
        Me.mnuViewCadwks.Name = "mnuViewCadwks"
        Me.mnuViewCadwks.Size = New System.Drawing.Size(94, 22)
        Me.mnuViewCadwks.Text = "(&V)"
        '
        'mnuOpenCadPsnWks
        '
        Me.mnuOpenCadPsnWks.Name = "mnuOpenCadPsnWks"
        Me.mnuOpenCadPsnWks.Size = New System.Drawing.Size(94, 22)
        Me.mnuOpenCadPsnWks.Text = " (&O)"
        '
        'mnuDelCadPsnWsk
        '
        Me.mnuDelCadPsnWsk.Name = "mnuDelCadPsnWsk"
        Me.mnuDelCadPsnWsk.Size = New System.Drawing.Size(94, 22)
        Me.mnuDelCadPsnWsk.Text = "(&D)"
        '
        'mnuCadCopy
        '
        Me.mnuCadCopy.Name = "mnuCadCopy"
        Me.mnuCadCopy.Size = New System.Drawing.Size(94, 22)
        Me.mnuCadCopy.Text = "(&C)"
        '
        'mnuCadCut
        '
        Me.mnuCadCut.Name = "mnuCadCut"
        Me.mnuCadCut.Size = New System.Drawing.Size(94, 22)
        Me.mnuCadCut.Text = "(&T)"
        '
        'ContextMenuStripTv
        '
        Me.ContextMenuStripTv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPsnNewfolder, Me.mnuPsnDelFolder, Me.mnuPsnEditFolder, Me.mnuCadPaste})
        Me.ContextMenuStripTv.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.ContextMenuStripTv.Name = "ContextMenuStrip1"
        Me.ContextMenuStripTv.Size = New System.Drawing.Size(66, 92)
        Me.ContextMenuStripTv.Tag = ""
        '
        'mnuPsnNewfolder
        '
        Me.mnuPsnNewfolder.Name = "mnuPsnNewfolder"
        Me.mnuPsnNewfolder.Size = New System.Drawing.Size(65, 22)
        '
        'mnuPsnDelFolder
        '
        Me.mnuPsnDelFolder.Name = "mnuPsnDelFolder"
        Me.mnuPsnDelFolder.Size = New System.Drawing.Size(65, 22)
        '
        'mnuPsnEditFolder
        '
        Me.mnuPsnEditFolder.Name = "mnuPsnEditFolder"
        Me.mnuPsnEditFolder.Size = New System.Drawing.Size(65, 22)
        '
        'mnuCadPaste
        '
        Me.mnuCadPaste.Name = "mnuCadPaste"
        Me.mnuCadPaste.Size = New System.Drawing.Size(65, 22)
        '
        'cd1SRCSave
        '
        Me.cd1SRCSave.AddExtension = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 504)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(649, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lvCadWks)
        Me.SplitContainer2.Size = New System.Drawing.Size(649, 526)
        Me.SplitContainer2.SplitterDistance = 203
        Me.SplitContainer2.TabIndex = 6
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmdSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSearch)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tvPsn)
        Me.SplitContainer1.Size = New System.Drawing.Size(203, 526)
        Me.SplitContainer1.SplitterDistance = 38
        Me.SplitContainer1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 9
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(162, 11)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(36, 21)
        Me.cmdSearch.TabIndex = 8
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(35, 12)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(124, 21)
        Me.txtSearch.TabIndex = 7
        '
        'tvPsn
        '
        Me.tvPsn.BackColor = System.Drawing.SystemColors.Window
        Me.tvPsn.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tvPsn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvPsn.ImageIndex = 0
        Me.tvPsn.ImageList = Me.ImageList1
        Me.tvPsn.Location = New System.Drawing.Point(0, 0)
        Me.tvPsn.Margin = New System.Windows.Forms.Padding(2)
        Me.tvPsn.Name = "tvPsn"
        Me.tvPsn.SelectedImageIndex = 0
        Me.tvPsn.Size = New System.Drawing.Size(203, 484)
        Me.tvPsn.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "closefolder")
        Me.ImageList1.Images.SetKeyName(1, "openfolder")
        Me.ImageList1.Images.SetKeyName(2, "doc")
        Me.ImageList1.Images.SetKeyName(3, "part")
        Me.ImageList1.Images.SetKeyName(4, "lingjian2")
        '
        'lvCadWks
        '
        Me.lvCadWks.AllowColumnReorder = True
        Me.lvCadWks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvCadWks.FullRowSelect = True
        Me.lvCadWks.Location = New System.Drawing.Point(0, 0)
        Me.lvCadWks.Margin = New System.Windows.Forms.Padding(2)
        Me.lvCadWks.Name = "lvCadWks"
        Me.lvCadWks.Size = New System.Drawing.Size(442, 526)
        Me.lvCadWks.Sorted = True
        Me.lvCadWks.TabIndex = 2
        Me.lvCadWks.UseCompatibleStateImageBehavior = False
        Me.lvCadWks.View = System.Windows.Forms.View.Details
        Me.lvCadWks.VirtualFillListSize = 0
        '
        'FrmPrivateFolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 526)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmPrivateFolder"
        Me.Text = ""
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStripTv.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuViewCadwks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenCadPsnWks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelCadPsnWsk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCadCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCadCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripTv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPsnNewfolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPsnDelFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPsnEditFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCadPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cd1SRCSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lvCadWks As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvPsn As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkSpace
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkSpace))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.LvWorkspace = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStripWorkspace = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemStructure = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCompareView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPlugOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDownload = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemCreateAssociateObject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCheckIn = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCopyPart = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemSoftEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpenFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.cdlSRCSave = New System.Windows.Forms.SaveFileDialog
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStripWorkspace.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 464)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(682, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'LvWorkspace
        '
        Me.LvWorkspace.AllowColumnReorder = True
        Me.LvWorkspace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvWorkspace.FullRowSelect = True
        Me.LvWorkspace.GridLines = True
        Me.LvWorkspace.LargeImageList = Me.ImageList1
        Me.LvWorkspace.Location = New System.Drawing.Point(0, 0)
        Me.LvWorkspace.Name = "LvWorkspace"
        Me.LvWorkspace.Size = New System.Drawing.Size(682, 464)
        Me.LvWorkspace.SmallImageList = Me.ImageList1
        Me.LvWorkspace.Sorted = True
        Me.LvWorkspace.TabIndex = 1
        Me.LvWorkspace.UseCompatibleStateImageBehavior = False
        Me.LvWorkspace.VirtualFillListSize = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "partNoEdit")
        Me.ImageList1.Images.SetKeyName(1, "partEdit")
        Me.ImageList1.Images.SetKeyName(2, "partCheck")
        Me.ImageList1.Images.SetKeyName(3, "docCheck")
        Me.ImageList1.Images.SetKeyName(4, "docEdit")
        Me.ImageList1.Images.SetKeyName(5, "docNoEdit")
        Me.ImageList1.Images.SetKeyName(6, "partnodoccheck")
        Me.ImageList1.Images.SetKeyName(7, "docchecknew")
        Me.ImageList1.Images.SetKeyName(8, "partwithdoccheck")
        '
        'ContextMenuStripWorkspace
        '
        Me.ContextMenuStripWorkspace.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemStructure, Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemView, Me.ToolStripMenuItemCompareView, Me.ToolStripMenuItemPlugOpen, Me.ToolStripMenuItemDownload, Me.ToolStripMenuItemSep1, Me.ToolStripMenuItemCreateAssociateObject, Me.ToolStripMenuItemCheckIn, Me.ToolStripMenuItemUndo, Me.ToolStripMenuItemCopyPart, Me.ToolStripMenuItemSep2, Me.ToolStripMenuItemSoftEdit, Me.ToolStripMenuItemOpenFolder})
        Me.ContextMenuStripWorkspace.Name = "ContextMenuStripWorkspace"
        Me.ContextMenuStripWorkspace.Size = New System.Drawing.Size(66, 280)
        '
        'ToolStripMenuItemStructure
        '
        Me.ToolStripMenuItemStructure.Name = "ToolStripMenuItemStructure"
        Me.ToolStripMenuItemStructure.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemView
        '
        Me.ToolStripMenuItemView.Name = "ToolStripMenuItemView"
        Me.ToolStripMenuItemView.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemCompareView
        '
        Me.ToolStripMenuItemCompareView.Name = "ToolStripMenuItemCompareView"
        Me.ToolStripMenuItemCompareView.Size = New System.Drawing.Size(65, 22)
        Me.ToolStripMenuItemCompareView.Visible = False
        '
        'ToolStripMenuItemPlugOpen
        '
        Me.ToolStripMenuItemPlugOpen.Name = "ToolStripMenuItemPlugOpen"
        Me.ToolStripMenuItemPlugOpen.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemDownload
        '
        Me.ToolStripMenuItemDownload.Name = "ToolStripMenuItemDownload"
        Me.ToolStripMenuItemDownload.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemSep1
        '
        Me.ToolStripMenuItemSep1.Name = "ToolStripMenuItemSep1"
        Me.ToolStripMenuItemSep1.Size = New System.Drawing.Size(62, 6)
        '
        'ToolStripMenuItemCreateAssociateObject
        '
        Me.ToolStripMenuItemCreateAssociateObject.Name = "ToolStripMenuItemCreateAssociateObject"
        Me.ToolStripMenuItemCreateAssociateObject.Size = New System.Drawing.Size(65, 22)
        Me.ToolStripMenuItemCreateAssociateObject.Visible = False
        '
        'ToolStripMenuItemCheckIn
        '
        Me.ToolStripMenuItemCheckIn.Name = "ToolStripMenuItemCheckIn"
        Me.ToolStripMenuItemCheckIn.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemUndo
        '
        Me.ToolStripMenuItemUndo.Name = "ToolStripMenuItemUndo"
        Me.ToolStripMenuItemUndo.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemCopyPart
        '
        Me.ToolStripMenuItemCopyPart.Name = "ToolStripMenuItemCopyPart"
        Me.ToolStripMenuItemCopyPart.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemSep2
        '
        Me.ToolStripMenuItemSep2.Name = "ToolStripMenuItemSep2"
        Me.ToolStripMenuItemSep2.Size = New System.Drawing.Size(62, 6)
        '
        'ToolStripMenuItemSoftEdit
        '
        Me.ToolStripMenuItemSoftEdit.Name = "ToolStripMenuItemSoftEdit"
        Me.ToolStripMenuItemSoftEdit.Size = New System.Drawing.Size(65, 22)
        Me.ToolStripMenuItemSoftEdit.Visible = False
        '
        'ToolStripMenuItemOpenFolder
        '
        Me.ToolStripMenuItemOpenFolder.Name = "ToolStripMenuItemOpenFolder"
        Me.ToolStripMenuItemOpenFolder.Size = New System.Drawing.Size(65, 22)
        '
        'FrmWorkSpace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.LvWorkspace)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "FrmWorkSpace"
        Me.Text = "FrmWorkSpace"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStripWorkspace.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LvWorkspace As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenuStripWorkspace As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemStructure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCompareView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemCopyPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCheckIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSoftEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cdlSRCSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripMenuItemCreateAssociateObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPlugOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemView As System.Windows.Forms.ToolStripMenuItem
End Class

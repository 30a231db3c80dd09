<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStandardPutin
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStandardPutin))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonLVSel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonLVSelNone = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonOk = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.LVSearch = New System.Windows.Forms.ListView()
        Me.FolderTree1 = New Evvovo.FenmeNo.UIL.Common.FolderTree()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.FolderTree1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonLVSel, Me.ToolStripButtonLVSelNone, Me.ToolStripSeparator1, Me.ToolStripButtonOk, Me.ToolStripSeparator2, Me.ToolStripButtonExit, Me.ToolStripSeparator3, Me.ToolStripLabel1})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(547, 25)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'ToolStripButtonLVSel
        '
        Me.ToolStripButtonLVSel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLVSel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLVSel.Name = "ToolStripButtonLVSel"
        Me.ToolStripButtonLVSel.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButtonLVSelNone
        '
        Me.ToolStripButtonLVSelNone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLVSelNone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLVSelNone.Name = "ToolStripButtonLVSelNone"
        Me.ToolStripButtonLVSelNone.Size = New System.Drawing.Size(23, 22)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(11, 22)
        Me.ToolStripLabel1.Text = " "
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 345)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(547, 22)
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "OPENFOLD.ICO")
        Me.ImageList.Images.SetKeyName(1, "CLSDFOLD.ICO")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 25)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 320)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'LVSearch
        '
        Me.LVSearch.CheckBoxes = True
        Me.LVSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVSearch.FullRowSelect = True
        Me.LVSearch.GridLines = True
        Me.LVSearch.LargeImageList = Me.ImageList
        Me.LVSearch.Location = New System.Drawing.Point(3, 25)
        Me.LVSearch.MultiSelect = False
        Me.LVSearch.Name = "LVSearch"
        Me.LVSearch.Size = New System.Drawing.Size(544, 320)
        Me.LVSearch.TabIndex = 1
        Me.LVSearch.UseCompatibleStateImageBehavior = False
        Me.LVSearch.View = System.Windows.Forms.View.Details
        '
        'FolderTree1
        '
        Me.FolderTree1.FolderType = 0
        Me.FolderTree1.Location = New System.Drawing.Point(215, 4)
        Me.FolderTree1.Name = "FolderTree1"
        Me.FolderTree1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.FolderTree1.Size = New System.Drawing.Size(227, 21)
        Me.FolderTree1.TabIndex = 4
        '
        'FrmStandardPutin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(547, 367)
        Me.Controls.Add(Me.FolderTree1)
        Me.Controls.Add(Me.LVSearch)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ToolStrip)
        Me.Name = "FrmStandardPutin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.FolderTree1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents LVSearch As System.Windows.Forms.ListView
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButtonLVSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonLVSelNone As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonOk As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FolderTree1 As Evvovo.FenmeNo.UIL.Common.FolderTree

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExcelImport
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmExcelImport))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbOpenFile = New System.Windows.Forms.ToolStripButton
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbInput = New System.Windows.Forms.ToolStripButton
        Me.Separator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbDownLoadModel = New System.Windows.Forms.ToolStripButton
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbExit = New System.Windows.Forms.ToolStripButton
        Me.SpContainer = New System.Windows.Forms.SplitContainer
        Me.GbSelection = New System.Windows.Forms.GroupBox
        Me.CtrlFolder = New Evvovo.FenmeNo.UIL.Common.FolderTree
        Me.CmbModel = New System.Windows.Forms.ComboBox
        Me.TvObj = New System.Windows.Forms.TreeView
        Me.LbFolder = New System.Windows.Forms.Label
        Me.LbModel = New System.Windows.Forms.Label
        Me.GbInfo = New System.Windows.Forms.GroupBox
        Me.PnlProgress = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Progress = New System.Windows.Forms.ProgressBar
        Me.LvData = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.ToolStrip1.SuspendLayout()
        Me.SpContainer.Panel1.SuspendLayout()
        Me.SpContainer.Panel2.SuspendLayout()
        Me.SpContainer.SuspendLayout()
        Me.GbSelection.SuspendLayout()
        CType(Me.CtrlFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbInfo.SuspendLayout()
        Me.PnlProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbOpenFile, Me.Separator2, Me.TsbInput, Me.Separator3, Me.TsbDownLoadModel, Me.Separator1, Me.TsbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbOpenFile
        '
        Me.TsbOpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbOpenFile.Name = "TsbOpenFile"
        Me.TsbOpenFile.Size = New System.Drawing.Size(23, 22)
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        Me.Separator2.Size = New System.Drawing.Size(6, 25)
        '
        'TsbInput
        '
        Me.TsbInput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbInput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbInput.Name = "TsbInput"
        Me.TsbInput.Size = New System.Drawing.Size(23, 22)
        '
        'Separator3
        '
        Me.Separator3.Name = "Separator3"
        Me.Separator3.Size = New System.Drawing.Size(6, 25)
        '
        'TsbDownLoadModel
        '
        Me.TsbDownLoadModel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbDownLoadModel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbDownLoadModel.Name = "TsbDownLoadModel"
        Me.TsbDownLoadModel.Size = New System.Drawing.Size(23, 22)
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        Me.Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'TsbExit
        '
        Me.TsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExit.Name = "TsbExit"
        Me.TsbExit.Size = New System.Drawing.Size(23, 22)
        '
        'SpContainer
        '
        Me.SpContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpContainer.Location = New System.Drawing.Point(0, 25)
        Me.SpContainer.Name = "SpContainer"
        '
        'SpContainer.Panel1
        '
        Me.SpContainer.Panel1.Controls.Add(Me.GbSelection)
        '
        'SpContainer.Panel2
        '
        Me.SpContainer.Panel2.Controls.Add(Me.GbInfo)
        Me.SpContainer.Size = New System.Drawing.Size(682, 468)
        Me.SpContainer.SplitterDistance = 253
        Me.SpContainer.SplitterWidth = 1
        Me.SpContainer.TabIndex = 1
        '
        'GbSelection
        '
        Me.GbSelection.Controls.Add(Me.CtrlFolder)
        Me.GbSelection.Controls.Add(Me.CmbModel)
        Me.GbSelection.Controls.Add(Me.TvObj)
        Me.GbSelection.Controls.Add(Me.LbFolder)
        Me.GbSelection.Controls.Add(Me.LbModel)
        Me.GbSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GbSelection.Location = New System.Drawing.Point(0, 0)
        Me.GbSelection.Name = "GbSelection"
        Me.GbSelection.Size = New System.Drawing.Size(253, 468)
        Me.GbSelection.TabIndex = 0
        Me.GbSelection.TabStop = False
        '
        'CtrlFolder
        '
        Me.CtrlFolder.FolderType = Evvovo.FenmeNo.Common.Declare.PDMGlobal.pdmProductFolderType.All
        Me.CtrlFolder.Location = New System.Drawing.Point(82, 55)
        Me.CtrlFolder.Name = "CtrlFolder"
        Me.CtrlFolder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CtrlFolder.Size = New System.Drawing.Size(149, 21)
        Me.CtrlFolder.TabIndex = 8
        '
        'CmbModel
        '
        Me.CmbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModel.FormattingEnabled = True
        Me.CmbModel.Location = New System.Drawing.Point(82, 24)
        Me.CmbModel.Name = "CmbModel"
        Me.CmbModel.Size = New System.Drawing.Size(149, 20)
        Me.CmbModel.TabIndex = 3
        '
        'TvObj
        '
        Me.TvObj.HideSelection = False
        Me.TvObj.Location = New System.Drawing.Point(27, 128)
        Me.TvObj.Name = "TvObj"
        Me.TvObj.Size = New System.Drawing.Size(204, 309)
        Me.TvObj.TabIndex = 2
        '
        'LbFolder
        '
        Me.LbFolder.AutoSize = True
        Me.LbFolder.Location = New System.Drawing.Point(5, 58)
        Me.LbFolder.Name = "LbFolder"
        Me.LbFolder.Size = New System.Drawing.Size(0, 12)
        Me.LbFolder.TabIndex = 1
        '
        'LbModel
        '
        Me.LbModel.AutoSize = True
        Me.LbModel.Location = New System.Drawing.Point(16, 28)
        Me.LbModel.Name = "LbModel"
        Me.LbModel.Size = New System.Drawing.Size(0, 12)
        Me.LbModel.TabIndex = 0
        '
        'GbInfo
        '
        Me.GbInfo.Controls.Add(Me.PnlProgress)
        Me.GbInfo.Controls.Add(Me.LvData)
        Me.GbInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GbInfo.Location = New System.Drawing.Point(0, 0)
        Me.GbInfo.Name = "GbInfo"
        Me.GbInfo.Size = New System.Drawing.Size(428, 468)
        Me.GbInfo.TabIndex = 0
        Me.GbInfo.TabStop = False
        '
        'PnlProgress
        '
        Me.PnlProgress.Controls.Add(Me.Label1)
        Me.PnlProgress.Controls.Add(Me.Progress)
        Me.PnlProgress.Location = New System.Drawing.Point(6, 156)
        Me.PnlProgress.Name = "PnlProgress"
        Me.PnlProgress.Size = New System.Drawing.Size(410, 56)
        Me.PnlProgress.TabIndex = 8
        Me.PnlProgress.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 1
        '
        'Progress
        '
        Me.Progress.Location = New System.Drawing.Point(13, 32)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(394, 13)
        Me.Progress.TabIndex = 0
        '
        'LvData
        '
        Me.LvData.AllowColumnReorder = True
        Me.LvData.FullRowSelect = True
        Me.LvData.GridLines = True
        Me.LvData.Location = New System.Drawing.Point(4, 15)
        Me.LvData.Name = "LvData"
        Me.LvData.Size = New System.Drawing.Size(418, 440)
        Me.LvData.Sorted = True
        Me.LvData.TabIndex = 0
        Me.LvData.UseCompatibleStateImageBehavior = False
        Me.LvData.View = System.Windows.Forms.View.Details
        Me.LvData.VirtualFillListSize = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, ".ico")
        Me.ImageList1.Images.SetKeyName(1, ".ico")
        Me.ImageList1.Images.SetKeyName(2, ".ico")
        Me.ImageList1.Images.SetKeyName(3, ".ico")
        Me.ImageList1.Images.SetKeyName(4, ".ico")
        Me.ImageList1.Images.SetKeyName(5, ".ico")
        Me.ImageList1.Images.SetKeyName(6, ".ico")
        Me.ImageList1.Images.SetKeyName(7, ".ico")
        Me.ImageList1.Images.SetKeyName(8, ".ico")
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFileDialog1"
        '
        'FrmExcelImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 493)
        Me.Controls.Add(Me.SpContainer)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmExcelImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SpContainer.Panel1.ResumeLayout(False)
        Me.SpContainer.Panel2.ResumeLayout(False)
        Me.SpContainer.ResumeLayout(False)
        Me.GbSelection.ResumeLayout(False)
        Me.GbSelection.PerformLayout()
        CType(Me.CtrlFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbInfo.ResumeLayout(False)
        Me.PnlProgress.ResumeLayout(False)
        Me.PnlProgress.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GbSelection As System.Windows.Forms.GroupBox
    Friend WithEvents GbInfo As System.Windows.Forms.GroupBox
    Friend WithEvents LvData As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents TsbDownLoadModel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbOpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbInput As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TvObj As System.Windows.Forms.TreeView
    Friend WithEvents LbFolder As System.Windows.Forms.Label
    Friend WithEvents LbModel As System.Windows.Forms.Label
    Friend WithEvents CmbModel As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SpContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PnlProgress As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents CtrlFolder As Evvovo.FenmeNo.UIL.Common.FolderTree

End Class

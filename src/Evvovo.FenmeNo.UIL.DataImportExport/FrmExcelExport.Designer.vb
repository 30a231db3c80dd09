<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExcelExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmExcelExport))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbQuery = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbExport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbExit = New System.Windows.Forms.ToolStripButton
        Me.SpContainer = New System.Windows.Forms.SplitContainer
        Me.GbSelection = New System.Windows.Forms.GroupBox
        Me.TvObj = New System.Windows.Forms.TreeView
        Me.GbInfo = New System.Windows.Forms.GroupBox
        Me.LvData = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.LblCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1.SuspendLayout()
        Me.SpContainer.Panel1.SuspendLayout()
        Me.SpContainer.Panel2.SuspendLayout()
        Me.SpContainer.SuspendLayout()
        Me.GbSelection.SuspendLayout()
        Me.GbInfo.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbQuery, Me.ToolStripSeparator1, Me.TsbExport, Me.ToolStripSeparator2, Me.TsbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbQuery
        '
        Me.TsbQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbQuery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbQuery.Name = "TsbQuery"
        Me.TsbQuery.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TsbExport
        '
        Me.TsbExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExport.Name = "TsbExport"
        Me.TsbExport.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.SpContainer.Size = New System.Drawing.Size(682, 442)
        Me.SpContainer.SplitterDistance = 253
        Me.SpContainer.SplitterWidth = 1
        Me.SpContainer.TabIndex = 1
        '
        'GbSelection
        '
        Me.GbSelection.Controls.Add(Me.TvObj)
        Me.GbSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GbSelection.Location = New System.Drawing.Point(0, 0)
        Me.GbSelection.Name = "GbSelection"
        Me.GbSelection.Size = New System.Drawing.Size(253, 442)
        Me.GbSelection.TabIndex = 0
        Me.GbSelection.TabStop = False
        '
        'TvObj
        '
        Me.TvObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvObj.HideSelection = False
        Me.TvObj.Location = New System.Drawing.Point(3, 17)
        Me.TvObj.Name = "TvObj"
        Me.TvObj.Size = New System.Drawing.Size(247, 422)
        Me.TvObj.TabIndex = 0
        '
        'GbInfo
        '
        Me.GbInfo.Controls.Add(Me.LvData)
        Me.GbInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GbInfo.Location = New System.Drawing.Point(0, 0)
        Me.GbInfo.Name = "GbInfo"
        Me.GbInfo.Size = New System.Drawing.Size(428, 442)
        Me.GbInfo.TabIndex = 1
        Me.GbInfo.TabStop = False
        '
        'LvData
        '
        Me.LvData.AllowColumnReorder = True
        Me.LvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvData.FullRowSelect = True
        Me.LvData.GridLines = True
        Me.LvData.Location = New System.Drawing.Point(3, 17)
        Me.LvData.Name = "LvData"
        Me.LvData.Size = New System.Drawing.Size(422, 422)
        Me.LvData.Sorted = True
        Me.LvData.TabIndex = 0
        Me.LvData.UseCompatibleStateImageBehavior = False
        Me.LvData.View = System.Windows.Forms.View.Details
        Me.LvData.VirtualFillListSize = 0
        '
        'SaveFile
        '
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, ".ico")
        Me.ImageList1.Images.SetKeyName(9, ".ico")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LblCount})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 471)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(682, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LblCount
        '
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(0, 17)
        '
        'FrmExcelExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(682, 493)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SpContainer)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmExcelExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SpContainer.Panel1.ResumeLayout(False)
        Me.SpContainer.Panel2.ResumeLayout(False)
        Me.SpContainer.ResumeLayout(False)
        Me.GbSelection.ResumeLayout(False)
        Me.GbInfo.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents TsbQuery As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents GbSelection As System.Windows.Forms.GroupBox
    Friend WithEvents TvObj As System.Windows.Forms.TreeView
    Friend WithEvents GbInfo As System.Windows.Forms.GroupBox
    Friend WithEvents LvData As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LblCount As System.Windows.Forms.ToolStripStatusLabel
End Class

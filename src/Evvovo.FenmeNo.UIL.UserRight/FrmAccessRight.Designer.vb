<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAccessRight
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

    'Windows 窗体设计器声明
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAccessRight))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonSecurity = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonQuery = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TvClass = New System.Windows.Forms.TreeView
        Me.LvObject = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.Toolbar2 = New System.Windows.Forms.ToolStrip
        Me.Toolbar2_Bottom = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_NextPage = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_PrePage = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_Top = New System.Windows.Forms.ToolStripButton
        Me.Toolbar2_Whole = New System.Windows.Forms.ToolStripButton
        Me.lblobjcount = New System.Windows.Forms.ToolStripLabel
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemObjectAccessRight = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemComponentAccessRight = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemRelatedObject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Toolbar2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonSecurity, Me.ToolStripSeparator1, Me.ToolStripButtonQuery, Me.ToolStripSeparator2, Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonSecurity
        '
        Me.ToolStripButtonSecurity.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSecurity.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSecurity.Name = "ToolStripButtonSecurity"
        Me.ToolStripButtonSecurity.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSecurity.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonQuery
        '
        Me.ToolStripButtonQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonQuery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonQuery.Name = "ToolStripButtonQuery"
        Me.ToolStripButtonQuery.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonQuery.Text = "ToolStripButton2"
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
        Me.ToolStripButtonExit.Text = "ToolStripButton3"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "class")
        Me.ImageList1.Images.SetKeyName(1, "part")
        Me.ImageList1.Images.SetKeyName(2, "doc")
        Me.ImageList1.Images.SetKeyName(3, "docType")
        Me.ImageList1.Images.SetKeyName(4, "product")
        Me.ImageList1.Images.SetKeyName(5, "productType")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TvClass)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LvObject)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Toolbar2)
        Me.SplitContainer1.Size = New System.Drawing.Size(682, 461)
        Me.SplitContainer1.SplitterDistance = 227
        Me.SplitContainer1.TabIndex = 3
        '
        'TvClass
        '
        Me.TvClass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvClass.HideSelection = False
        Me.TvClass.ImageIndex = 0
        Me.TvClass.ImageList = Me.ImageList1
        Me.TvClass.Indent = 21
        Me.TvClass.Location = New System.Drawing.Point(0, 0)
        Me.TvClass.Name = "TvClass"
        Me.TvClass.SelectedImageIndex = 0
        Me.TvClass.Size = New System.Drawing.Size(227, 461)
        Me.TvClass.TabIndex = 0
        '
        'LvObject
        '
        Me.LvObject.AllowColumnReorder = True
        Me.LvObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvObject.FullRowSelect = True
        Me.LvObject.Location = New System.Drawing.Point(0, 0)
        Me.LvObject.Name = "LvObject"
        Me.LvObject.Size = New System.Drawing.Size(451, 436)
        Me.LvObject.Sorted = True
        Me.LvObject.TabIndex = 22
        Me.LvObject.UseCompatibleStateImageBehavior = False
        Me.LvObject.View = System.Windows.Forms.View.Details
        Me.LvObject.VirtualFillListSize = 0
        '
        'Toolbar2
        '
        Me.Toolbar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Toolbar2_Bottom, Me.Toolbar2_NextPage, Me.Toolbar2_PrePage, Me.Toolbar2_Top, Me.Toolbar2_Whole, Me.lblobjcount})
        Me.Toolbar2.Location = New System.Drawing.Point(0, 436)
        Me.Toolbar2.Name = "Toolbar2"
        Me.Toolbar2.Size = New System.Drawing.Size(451, 25)
        Me.Toolbar2.TabIndex = 21
        '
        'Toolbar2_Bottom
        '
        Me.Toolbar2_Bottom.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Bottom.AutoSize = False
        Me.Toolbar2_Bottom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Bottom.Name = "Toolbar2_Bottom"
        Me.Toolbar2_Bottom.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Bottom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_NextPage
        '
        Me.Toolbar2_NextPage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_NextPage.AutoSize = False
        Me.Toolbar2_NextPage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_NextPage.Name = "Toolbar2_NextPage"
        Me.Toolbar2_NextPage.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_NextPage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_PrePage
        '
        Me.Toolbar2_PrePage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_PrePage.AutoSize = False
        Me.Toolbar2_PrePage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_PrePage.Name = "Toolbar2_PrePage"
        Me.Toolbar2_PrePage.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_PrePage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_Top
        '
        Me.Toolbar2_Top.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Top.AutoSize = False
        Me.Toolbar2_Top.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Top.Name = "Toolbar2_Top"
        Me.Toolbar2_Top.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Top.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Toolbar2_Whole
        '
        Me.Toolbar2_Whole.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Toolbar2_Whole.AutoSize = False
        Me.Toolbar2_Whole.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Toolbar2_Whole.Name = "Toolbar2_Whole"
        Me.Toolbar2_Whole.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Toolbar2_Whole.Size = New System.Drawing.Size(24, 22)
        Me.Toolbar2_Whole.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'lblobjcount
        '
        Me.lblobjcount.Name = "lblobjcount"
        Me.lblobjcount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblobjcount.Size = New System.Drawing.Size(0, 22)
        Me.lblobjcount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemObjectAccessRight, Me.ToolStripMenuItemComponentAccessRight, Me.ToolStripMenuItemRelatedObject})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(66, 70)
        '
        'ToolStripMenuItemObjectAccessRight
        '
        Me.ToolStripMenuItemObjectAccessRight.Name = "ToolStripMenuItemObjectAccessRight"
        Me.ToolStripMenuItemObjectAccessRight.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemComponentAccessRight
        '
        Me.ToolStripMenuItemComponentAccessRight.Name = "ToolStripMenuItemComponentAccessRight"
        Me.ToolStripMenuItemComponentAccessRight.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemRelatedObject
        '
        Me.ToolStripMenuItemRelatedObject.Name = "ToolStripMenuItemRelatedObject"
        Me.ToolStripMenuItemRelatedObject.Size = New System.Drawing.Size(65, 22)
        '
        'FrmAccessRight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmAccessRight"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Toolbar2.ResumeLayout(False)
        Me.Toolbar2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButtonSecurity As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonQuery As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TvClass As System.Windows.Forms.TreeView
    Public WithEvents Toolbar2 As System.Windows.Forms.ToolStrip
    Public WithEvents Toolbar2_Bottom As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_NextPage As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_PrePage As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_Top As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2_Whole As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblobjcount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LvObject As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemObjectAccessRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemComponentAccessRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemRelatedObject As System.Windows.Forms.ToolStripMenuItem
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPartProAllEdit
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents ImgTb As System.Windows.Forms.ImageList
    Public cdlSRCColor As System.Windows.Forms.ColorDialog
    Public WithEvents partquery As System.Windows.Forms.ToolStripButton
    Public WithEvents changequery As System.Windows.Forms.ToolStripButton
    Public WithEvents struquery As System.Windows.Forms.ToolStripButton
    Public WithEvents prdquery As System.Windows.Forms.ToolStripButton
    Public WithEvents _TlBar_Button5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents subpart As System.Windows.Forms.ToolStripButton
    Public WithEvents tech As System.Windows.Forms.ToolStripButton
    Public WithEvents lock As System.Windows.Forms.ToolStripButton
    Public WithEvents unlock As System.Windows.Forms.ToolStripButton
    Public WithEvents cancle As System.Windows.Forms.ToolStripButton
    Public WithEvents save As System.Windows.Forms.ToolStripButton
    Public WithEvents _TlBar_Button12 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents tuichu As System.Windows.Forms.ToolStripButton
    Public WithEvents TlBar As System.Windows.Forms.ToolStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPartProAllEdit))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cdlSRCColor = New System.Windows.Forms.ColorDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImgTb = New System.Windows.Forms.ImageList(Me.components)
        Me.TlBar = New System.Windows.Forms.ToolStrip
        Me.partquery = New System.Windows.Forms.ToolStripButton
        Me.changequery = New System.Windows.Forms.ToolStripButton
        Me.struquery = New System.Windows.Forms.ToolStripButton
        Me.prdquery = New System.Windows.Forms.ToolStripButton
        Me._TlBar_Button5 = New System.Windows.Forms.ToolStripSeparator
        Me.subpart = New System.Windows.Forms.ToolStripButton
        Me.tech = New System.Windows.Forms.ToolStripButton
        Me.lock = New System.Windows.Forms.ToolStripButton
        Me.unlock = New System.Windows.Forms.ToolStripButton
        Me.cancle = New System.Windows.Forms.ToolStripButton
        Me.save = New System.Windows.Forms.ToolStripButton
        Me._TlBar_Button12 = New System.Windows.Forms.ToolStripSeparator
        Me.tuichu = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.LblInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tvPS = New Evvovo.FenmeNo.UIL.Common.CustomProductTreeView
        Me.resourceCtrl = New Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
        Me.cmdAttrCode = New System.Windows.Forms.Button
        Me.cbInput = New System.Windows.Forms.ComboBox
        Me.txtEdit = New System.Windows.Forms.TextBox
        Me.fgPartList = New AxMSFlexGridLib.AxMSFlexGrid
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemViewDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.TlBar.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.fgPartList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "parts")
        Me.ImageList1.Images.SetKeyName(1, "refresh")
        Me.ImageList1.Images.SetKeyName(2, "edit")
        Me.ImageList1.Images.SetKeyName(3, "del")
        Me.ImageList1.Images.SetKeyName(4, "opt")
        Me.ImageList1.Images.SetKeyName(5, "part")
        Me.ImageList1.Images.SetKeyName(6, "tools")
        Me.ImageList1.Images.SetKeyName(7, "doc")
        Me.ImageList1.Images.SetKeyName(8, "product")
        Me.ImageList1.Images.SetKeyName(9, "folder")
        Me.ImageList1.Images.SetKeyName(10, "docpart2")
        Me.ImageList1.Images.SetKeyName(11, "SPart")
        Me.ImageList1.Images.SetKeyName(12, "SDPart")
        Me.ImageList1.Images.SetKeyName(13, "exit")
        Me.ImageList1.Images.SetKeyName(14, "")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "relatedoc")
        Me.ImageList1.Images.SetKeyName(17, "")
        Me.ImageList1.Images.SetKeyName(18, "")
        Me.ImageList1.Images.SetKeyName(19, "")
        Me.ImageList1.Images.SetKeyName(20, "")
        Me.ImageList1.Images.SetKeyName(21, "")
        Me.ImageList1.Images.SetKeyName(22, "")
        Me.ImageList1.Images.SetKeyName(23, "")
        Me.ImageList1.Images.SetKeyName(24, "")
        Me.ImageList1.Images.SetKeyName(25, "")
        Me.ImageList1.Images.SetKeyName(26, "")
        Me.ImageList1.Images.SetKeyName(27, "")
        Me.ImageList1.Images.SetKeyName(28, "")
        Me.ImageList1.Images.SetKeyName(29, "partcfg")
        Me.ImageList1.Images.SetKeyName(30, "partoutcfg")
        Me.ImageList1.Images.SetKeyName(31, "drwincfg")
        Me.ImageList1.Images.SetKeyName(32, "drwoutcfg")
        Me.ImageList1.Images.SetKeyName(33, "funcfg")
        Me.ImageList1.Images.SetKeyName(34, "grpcfg")
        Me.ImageList1.Images.SetKeyName(35, "")
        Me.ImageList1.Images.SetKeyName(36, "")
        Me.ImageList1.Images.SetKeyName(37, "syspart")
        Me.ImageList1.Images.SetKeyName(38, "sysdoc")
        Me.ImageList1.Images.SetKeyName(39, "docpart")
        '
        'ImgTb
        '
        Me.ImgTb.ImageStream = CType(resources.GetObject("ImgTb.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgTb.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImgTb.Images.SetKeyName(0, "")
        Me.ImgTb.Images.SetKeyName(1, "")
        Me.ImgTb.Images.SetKeyName(2, "")
        Me.ImgTb.Images.SetKeyName(3, "")
        Me.ImgTb.Images.SetKeyName(4, "")
        Me.ImgTb.Images.SetKeyName(5, "")
        Me.ImgTb.Images.SetKeyName(6, "")
        Me.ImgTb.Images.SetKeyName(7, "")
        Me.ImgTb.Images.SetKeyName(8, "")
        Me.ImgTb.Images.SetKeyName(9, "")
        Me.ImgTb.Images.SetKeyName(10, "")
        Me.ImgTb.Images.SetKeyName(11, "")
        Me.ImgTb.Images.SetKeyName(12, "tech")
        '
        'TlBar
        '
        Me.TlBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.partquery, Me.changequery, Me.struquery, Me.prdquery, Me._TlBar_Button5, Me.subpart, Me.tech, Me.lock, Me.unlock, Me.cancle, Me.save, Me._TlBar_Button12, Me.tuichu})
        Me.TlBar.Location = New System.Drawing.Point(0, 0)
        Me.TlBar.Name = "TlBar"
        Me.TlBar.Size = New System.Drawing.Size(682, 25)
        Me.TlBar.TabIndex = 3
        '
        'partquery
        '
        Me.partquery.AutoSize = False
        Me.partquery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.partquery.ImageIndex = 0
        Me.partquery.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.partquery.Name = "partquery"
        Me.partquery.Size = New System.Drawing.Size(23, 22)
        Me.partquery.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'changequery
        '
        Me.changequery.AutoSize = False
        Me.changequery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.changequery.ImageIndex = 1
        Me.changequery.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.changequery.Name = "changequery"
        Me.changequery.Size = New System.Drawing.Size(23, 22)
        Me.changequery.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'struquery
        '
        Me.struquery.AutoSize = False
        Me.struquery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.struquery.ImageIndex = 2
        Me.struquery.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.struquery.Name = "struquery"
        Me.struquery.Size = New System.Drawing.Size(23, 22)
        Me.struquery.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'prdquery
        '
        Me.prdquery.AutoSize = False
        Me.prdquery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.prdquery.ImageIndex = 3
        Me.prdquery.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.prdquery.Name = "prdquery"
        Me.prdquery.Size = New System.Drawing.Size(23, 22)
        Me.prdquery.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_TlBar_Button5
        '
        Me._TlBar_Button5.AutoSize = False
        Me._TlBar_Button5.Name = "_TlBar_Button5"
        Me._TlBar_Button5.Size = New System.Drawing.Size(23, 22)
        '
        'subpart
        '
        Me.subpart.AutoSize = False
        Me.subpart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.subpart.Enabled = False
        Me.subpart.ImageIndex = 4
        Me.subpart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.subpart.Name = "subpart"
        Me.subpart.Size = New System.Drawing.Size(23, 22)
        Me.subpart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tech
        '
        Me.tech.AutoSize = False
        Me.tech.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tech.Enabled = False
        Me.tech.ImageIndex = 12
        Me.tech.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tech.Name = "tech"
        Me.tech.Size = New System.Drawing.Size(23, 22)
        Me.tech.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'lock
        '
        Me.lock.AutoSize = False
        Me.lock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lock.Enabled = False
        Me.lock.ImageIndex = 5
        Me.lock.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lock.Name = "lock"
        Me.lock.Size = New System.Drawing.Size(23, 22)
        Me.lock.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'unlock
        '
        Me.unlock.AutoSize = False
        Me.unlock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.unlock.Enabled = False
        Me.unlock.ImageIndex = 6
        Me.unlock.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.unlock.Name = "unlock"
        Me.unlock.Size = New System.Drawing.Size(23, 22)
        Me.unlock.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.unlock.Visible = False
        '
        'cancle
        '
        Me.cancle.AutoSize = False
        Me.cancle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cancle.Enabled = False
        Me.cancle.ImageIndex = 11
        Me.cancle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cancle.Name = "cancle"
        Me.cancle.Size = New System.Drawing.Size(23, 22)
        Me.cancle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'save
        '
        Me.save.AutoSize = False
        Me.save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.save.ImageIndex = 9
        Me.save.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.save.Name = "save"
        Me.save.Size = New System.Drawing.Size(23, 22)
        Me.save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_TlBar_Button12
        '
        Me._TlBar_Button12.AutoSize = False
        Me._TlBar_Button12.Name = "_TlBar_Button12"
        Me._TlBar_Button12.Size = New System.Drawing.Size(23, 22)
        '
        'tuichu
        '
        Me.tuichu.AutoSize = False
        Me.tuichu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tuichu.ImageIndex = 8
        Me.tuichu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tuichu.Name = "tuichu"
        Me.tuichu.Size = New System.Drawing.Size(23, 22)
        Me.tuichu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LblInfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 445)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(682, 22)
        Me.StatusStrip1.TabIndex = 12
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LblInfo
        '
        Me.LblInfo.Name = "LblInfo"
        Me.LblInfo.Size = New System.Drawing.Size(0, 17)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvPS)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.resourceCtrl)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdAttrCode)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbInput)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtEdit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.fgPartList)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(682, 420)
        Me.SplitContainer1.SplitterDistance = 158
        Me.SplitContainer1.TabIndex = 13
        '
        'tvPS
        '
        Me.tvPS.AllowExpand = False
        Me.tvPS.AttrSet = Nothing
        Me.tvPS.AttrSortSet = Nothing
        Me.tvPS.CheckStructure = False
        Me.tvPS.DocId = Nothing
        Me.tvPS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvPS.DocType = 0
        Me.tvPS.EffectiveDate = Nothing
        Me.tvPS.ImageIndex = 0
        Me.tvPS.IsCfg = False
        Me.tvPS.IsCheckbox = False
        Me.tvPS.IsDate = False
        Me.tvPS.IsProduct = False
        Me.tvPS.Location = New System.Drawing.Point(0, 0)
        Me.tvPS.Name = "tvPS"
        Me.tvPS.ObjCfg = Nothing
        Me.tvPS.ProductCode = Nothing
        Me.tvPS.ProductId = Nothing
        Me.tvPS.RootPart = Nothing
        Me.tvPS.SelectedImageIndex = 0
        Me.tvPS.Size = New System.Drawing.Size(158, 420)
        Me.tvPS.StructCheckInfo = Nothing
        Me.tvPS.TabIndex = 0
        Me.tvPS.ViewType = 0
        '
        'resourceCtrl
        '
        Me.resourceCtrl.Location = New System.Drawing.Point(106, 161)
        Me.resourceCtrl.Name = "resourceCtrl"
        Me.resourceCtrl.Size = New System.Drawing.Size(99, 23)
        Me.resourceCtrl.TabIndex = 15
        '
        'cmdAttrCode
        '
        Me.cmdAttrCode.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAttrCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAttrCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAttrCode.Location = New System.Drawing.Point(132, 24)
        Me.cmdAttrCode.Name = "cmdAttrCode"
        Me.cmdAttrCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAttrCode.Size = New System.Drawing.Size(31, 15)
        Me.cmdAttrCode.TabIndex = 14
        Me.cmdAttrCode.Text = "..."
        Me.cmdAttrCode.UseVisualStyleBackColor = False
        Me.cmdAttrCode.Visible = False
        '
        'cbInput
        '
        Me.cbInput.BackColor = System.Drawing.SystemColors.Window
        Me.cbInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbInput.Location = New System.Drawing.Point(37, 88)
        Me.cbInput.Name = "cbInput"
        Me.cbInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbInput.Size = New System.Drawing.Size(131, 20)
        Me.cbInput.TabIndex = 13
        Me.cbInput.Text = "cbInput"
        Me.cbInput.Visible = False
        '
        'txtEdit
        '
        Me.txtEdit.AcceptsReturn = True
        Me.txtEdit.BackColor = System.Drawing.SystemColors.Window
        Me.txtEdit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEdit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEdit.Location = New System.Drawing.Point(52, 56)
        Me.txtEdit.MaxLength = 0
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEdit.Size = New System.Drawing.Size(113, 21)
        Me.txtEdit.TabIndex = 12
        '
        'fgPartList
        '
        Me.fgPartList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgPartList.Location = New System.Drawing.Point(0, 0)
        Me.fgPartList.Name = "fgPartList"
        Me.fgPartList.OcxState = CType(resources.GetObject("fgPartList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.fgPartList.Size = New System.Drawing.Size(520, 420)
        Me.fgPartList.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemViewDoc})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(66, 26)
        '
        'ToolStripMenuItemViewDoc
        '
        Me.ToolStripMenuItemViewDoc.Name = "ToolStripMenuItemViewDoc"
        Me.ToolStripMenuItemViewDoc.Size = New System.Drawing.Size(65, 22)
        '
        'FrmPartProAllEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(682, 467)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TlBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(162, 524)
        Me.MinimizeBox = False
        Me.Name = "FrmPartProAllEdit"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.TlBar.ResumeLayout(False)
        Me.TlBar.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.fgPartList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents fgPartList As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents cmdAttrCode As System.Windows.Forms.Button
    Public WithEvents cbInput As System.Windows.Forms.ComboBox
    Public WithEvents txtEdit As System.Windows.Forms.TextBox
    Friend WithEvents tvPS As Evvovo.FenmeNo.UIL.Common.CustomProductTreeView
    Friend WithEvents resourceCtrl As Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

#End Region
    Friend WithEvents ToolStripMenuItemViewDoc As System.Windows.Forms.ToolStripMenuItem
End Class

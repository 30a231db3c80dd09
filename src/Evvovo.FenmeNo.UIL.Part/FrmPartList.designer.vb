Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPartList
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ImageList2 As System.Windows.Forms.ImageList
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPartList))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.Query = New System.Windows.Forms.ToolStripButton()
        Me.View = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Copy = New System.Windows.Forms.ToolStripButton()
        Me.Check = New System.Windows.Forms.ToolStripButton()
        Me.Del = New System.Windows.Forms.ToolStripButton()
        Me.Disuse = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button9 = New System.Windows.Forms.ToolStripSeparator()
        Me.Use = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AllSingle = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllMulti = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewSingle = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMulti = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMark = New System.Windows.Forms.ToolStripButton()
        Me.VersionShow = New System.Windows.Forms.ToolStripButton()
        Me.Compare = New System.Windows.Forms.ToolStripButton()
        Me.OutputExcel = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitWin = New System.Windows.Forms.ToolStripButton()
        Me.Toolbar2 = New System.Windows.Forms.ToolStrip()
        Me.LastPageToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.NextPageToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrePageToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FirtPageToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PageStatusToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.lblobjcount = New System.Windows.Forms.ToolStripLabel()
        Me.lvPart = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSysDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCopyPartId = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemCopyToClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemRel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemTech = New System.Windows.Forms.ToolStripMenuItem()
        Me.Toolbar1.SuspendLayout()
        Me.Toolbar2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        Me.ImageList2.Images.SetKeyName(6, "")
        Me.ImageList2.Images.SetKeyName(7, "")
        Me.ImageList2.Images.SetKeyName(8, "")
        Me.ImageList2.Images.SetKeyName(9, "")
        Me.ImageList2.Images.SetKeyName(10, "")
        Me.ImageList2.Images.SetKeyName(11, "nextpage")
        Me.ImageList2.Images.SetKeyName(12, "bottom")
        Me.ImageList2.Images.SetKeyName(13, "prepage")
        Me.ImageList2.Images.SetKeyName(14, "top")
        Me.ImageList2.Images.SetKeyName(15, "whole")
        Me.ImageList2.Images.SetKeyName(16, "")
        '
        'Toolbar1
        '
        Me.Toolbar1.AutoSize = False
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Query, Me.View, Me._Toolbar1_Button3, Me.Copy, Me.Check, Me.Del, Me.Disuse, Me._Toolbar1_Button9, Me.Use, Me.ViewMark, Me.VersionShow, Me.Compare, Me.OutputExcel, Me._Toolbar1_Button15, Me.ExitWin})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(682, 25)
        Me.Toolbar1.TabIndex = 1
        '
        'Query
        '
        Me.Query.AutoSize = False
        Me.Query.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Query.ImageIndex = 0
        Me.Query.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Query.Name = "Query"
        Me.Query.Size = New System.Drawing.Size(23, 22)
        Me.Query.Text = ""
        Me.Query.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Query.ToolTipText = ""
        '
        'View
        '
        Me.View.AutoSize = False
        Me.View.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.View.ImageIndex = 1
        Me.View.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.View.Name = "view"
        Me.View.Size = New System.Drawing.Size(23, 22)
        Me.View.Text = ""
        Me.View.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button3
        '
        Me._Toolbar1_Button3.AutoSize = False
        Me._Toolbar1_Button3.Name = "_Toolbar1_Button3"
        Me._Toolbar1_Button3.Size = New System.Drawing.Size(6, 25)
        '
        'Copy
        '
        Me.Copy.AutoSize = False
        Me.Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Copy.ImageIndex = 3
        Me.Copy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Copy.Name = "copy"
        Me.Copy.Size = New System.Drawing.Size(23, 22)
        Me.Copy.Text = ""
        Me.Copy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Check
        '
        Me.Check.AutoSize = False
        Me.Check.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Check.ImageIndex = 2
        Me.Check.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Check.Name = "check"
        Me.Check.Size = New System.Drawing.Size(23, 22)
        Me.Check.Text = ""
        Me.Check.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Del
        '
        Me.Del.AutoSize = False
        Me.Del.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Del.ImageIndex = 4
        Me.Del.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Del.Name = "del"
        Me.Del.Size = New System.Drawing.Size(23, 22)
        Me.Del.Text = ""
        Me.Del.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Disuse
        '
        Me.Disuse.AutoSize = False
        Me.Disuse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Disuse.ImageIndex = 16
        Me.Disuse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Disuse.Name = "disuse"
        Me.Disuse.Size = New System.Drawing.Size(23, 22)
        Me.Disuse.Text = ""
        Me.Disuse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button9
        '
        Me._Toolbar1_Button9.AutoSize = False
        Me._Toolbar1_Button9.Name = "_Toolbar1_Button9"
        Me._Toolbar1_Button9.Size = New System.Drawing.Size(6, 25)
        '
        'Use
        '
        Me.Use.AutoSize = False
        Me.Use.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Use.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllSingle, Me.AllMulti, Me.NewSingle, Me.NewMulti})
        Me.Use.ImageIndex = 6
        Me.Use.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Use.Name = "use"
        Me.Use.Size = New System.Drawing.Size(30, 22)
        Me.Use.Text = ""
        Me.Use.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'AllSingle
        '
        Me.AllSingle.Name = "AllSingle"
        Me.AllSingle.Size = New System.Drawing.Size(190, 22)
        Me.AllSingle.Text = ""
        '
        'AllMulti
        '
        Me.AllMulti.Name = "AllMulti"
        Me.AllMulti.Size = New System.Drawing.Size(190, 22)
        Me.AllMulti.Text = ""
        '
        'NewSingle
        '
        Me.NewSingle.Name = "NewSingle"
        Me.NewSingle.Size = New System.Drawing.Size(190, 22)
        Me.NewSingle.Text = ""
        '
        'NewMulti
        '
        Me.NewMulti.Name = "NewMulti"
        Me.NewMulti.Size = New System.Drawing.Size(190, 22)
        Me.NewMulti.Text = ""
        '
        'ViewMark
        '
        Me.ViewMark.AutoSize = False
        Me.ViewMark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ViewMark.ImageIndex = 7
        Me.ViewMark.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ViewMark.Name = "viewmark"
        Me.ViewMark.Size = New System.Drawing.Size(23, 22)
        Me.ViewMark.Text = ""
        Me.ViewMark.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'VersionShow
        '
        Me.VersionShow.AutoSize = False
        Me.VersionShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.VersionShow.ImageIndex = 8
        Me.VersionShow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VersionShow.Name = "versionshow"
        Me.VersionShow.Size = New System.Drawing.Size(23, 22)
        Me.VersionShow.Text = ""
        Me.VersionShow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Compare
        '
        Me.Compare.AutoSize = False
        Me.Compare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Compare.ImageIndex = 9
        Me.Compare.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Compare.Name = "compare"
        Me.Compare.Size = New System.Drawing.Size(23, 22)
        Me.Compare.Text = ""
        Me.Compare.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OutputExcel
        '
        Me.OutputExcel.AutoSize = False
        Me.OutputExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OutputExcel.ImageIndex = 15
        Me.OutputExcel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OutputExcel.Name = "OutputExcel"
        Me.OutputExcel.Size = New System.Drawing.Size(23, 22)
        Me.OutputExcel.Text = ""
        Me.OutputExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        '_Toolbar1_Button15
        '
        Me._Toolbar1_Button15.AutoSize = False
        Me._Toolbar1_Button15.Name = "_Toolbar1_Button15"
        Me._Toolbar1_Button15.Size = New System.Drawing.Size(6, 25)
        '
        'ExitWin
        '
        Me.ExitWin.AutoSize = False
        Me.ExitWin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExitWin.ImageIndex = 10
        Me.ExitWin.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExitWin.Name = "ExitWin"
        Me.ExitWin.Size = New System.Drawing.Size(23, 22)
        Me.ExitWin.Text = ""
        Me.ExitWin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ExitWin.ToolTipText = ""
        '
        'Toolbar2
        '
        Me.Toolbar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Toolbar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LastPageToolStripButton, Me.NextPageToolStripButton, Me.PrePageToolStripButton, Me.FirtPageToolStripButton, Me.PageStatusToolStripButton, Me.lblobjcount})
        Me.Toolbar2.Location = New System.Drawing.Point(0, 461)
        Me.Toolbar2.Name = "Toolbar2"
        Me.Toolbar2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Toolbar2.Size = New System.Drawing.Size(682, 25)
        Me.Toolbar2.TabIndex = 4
        '
        'LastPageToolStripButton
        '
        Me.LastPageToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LastPageToolStripButton.AutoSize = False
        Me.LastPageToolStripButton.ImageIndex = 12
        Me.LastPageToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LastPageToolStripButton.Name = "LastPageToolStripButton"
        Me.LastPageToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.LastPageToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.LastPageToolStripButton.ToolTipText = ""
        '
        'NextPageToolStripButton
        '
        Me.NextPageToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.NextPageToolStripButton.AutoSize = False
        Me.NextPageToolStripButton.ImageIndex = 11
        Me.NextPageToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NextPageToolStripButton.Name = "NextPageToolStripButton"
        Me.NextPageToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.NextPageToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NextPageToolStripButton.ToolTipText = ""
        '
        'PrePageToolStripButton
        '
        Me.PrePageToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.PrePageToolStripButton.AutoSize = False
        Me.PrePageToolStripButton.ImageIndex = 13
        Me.PrePageToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrePageToolStripButton.Name = "PrePageToolStripButton"
        Me.PrePageToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.PrePageToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrePageToolStripButton.ToolTipText = ""
        '
        'FirtPageToolStripButton
        '
        Me.FirtPageToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.FirtPageToolStripButton.AutoSize = False
        Me.FirtPageToolStripButton.ImageIndex = 14
        Me.FirtPageToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FirtPageToolStripButton.Name = "FirtPageToolStripButton"
        Me.FirtPageToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.FirtPageToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FirtPageToolStripButton.ToolTipText = ""
        '
        'PageStatusToolStripButton
        '
        Me.PageStatusToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.PageStatusToolStripButton.AutoSize = False
        Me.PageStatusToolStripButton.ImageIndex = 15
        Me.PageStatusToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PageStatusToolStripButton.Name = "PageStatusToolStripButton"
        Me.PageStatusToolStripButton.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PageStatusToolStripButton.Size = New System.Drawing.Size(24, 22)
        Me.PageStatusToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PageStatusToolStripButton.ToolTipText = ""
        '
        'lblobjcount
        '
        Me.lblobjcount.Name = "lblobjcount"
        Me.lblobjcount.Size = New System.Drawing.Size(29, 22)
        Me.lblobjcount.Text = ""
        '
        'lvPart
        '
        Me.lvPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvPart.FullRowSelect = True
        Me.lvPart.HideSelection = False
        Me.lvPart.Location = New System.Drawing.Point(0, 25)
        Me.lvPart.Name = "lvPart"
        Me.lvPart.Size = New System.Drawing.Size(682, 436)
        Me.lvPart.Sorted = True
        Me.lvPart.TabIndex = 5
        Me.lvPart.UseCompatibleStateImageBehavior = False
        Me.lvPart.View = System.Windows.Forms.View.Details
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCode, Me.ToolStripMenuItemSysDoc, Me.ToolStripMenuItemCopyPartId, Me.ToolStripMenuItemCopyToClip, Me.ToolStripSeparator1, Me.ToolStripMenuItemRel, Me.ToolStripSeparator2, Me.ToolStripMenuItemTech})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 148)
        '
        'ToolStripMenuItemCode
        '
        Me.ToolStripMenuItemCode.Name = "ToolStripMenuItemCode"
        Me.ToolStripMenuItemCode.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemCode.Text = ""
        '
        'ToolStripMenuItemSysDoc
        '
        Me.ToolStripMenuItemSysDoc.Name = "ToolStripMenuItemSysDoc"
        Me.ToolStripMenuItemSysDoc.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemSysDoc.Text = ""
        '
        'ToolStripMenuItemCopyPartId
        '
        Me.ToolStripMenuItemCopyPartId.Name = "ToolStripMenuItemCopyPartId"
        Me.ToolStripMenuItemCopyPartId.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemCopyPartId.Text = ""
        '
        'ToolStripMenuItemCopyToClip
        '
        Me.ToolStripMenuItemCopyToClip.Name = "ToolStripMenuItemCopyToClip"
        Me.ToolStripMenuItemCopyToClip.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemCopyToClip.Text = ""
        Me.ToolStripMenuItemCopyToClip.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripMenuItemRel
        '
        Me.ToolStripMenuItemRel.Name = "ToolStripMenuItemRel"
        Me.ToolStripMenuItemRel.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemRel.Text = ""
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(139, 6)
        '
        'ToolStripMenuItemTech
        '
        Me.ToolStripMenuItemTech.Name = "ToolStripMenuItemTech"
        Me.ToolStripMenuItemTech.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemTech.Text = ""
        '
        'frmPartList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.lvPart)
        Me.Controls.Add(Me.Toolbar2)
        Me.Controls.Add(Me.Toolbar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmPartList"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.Toolbar2.ResumeLayout(False)
        Me.Toolbar2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Toolbar2 As System.Windows.Forms.ToolStrip
    Public WithEvents PageStatusToolStripButton As System.Windows.Forms.ToolStripButton
    Public WithEvents FirtPageToolStripButton As System.Windows.Forms.ToolStripButton
    Public WithEvents PrePageToolStripButton As System.Windows.Forms.ToolStripButton
    Public WithEvents NextPageToolStripButton As System.Windows.Forms.ToolStripButton
    Public WithEvents LastPageToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvPart As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents lblobjcount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSysDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopyPartId As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopyToClip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemRel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTech As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Query As System.Windows.Forms.ToolStripButton
    Public WithEvents View As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Copy As System.Windows.Forms.ToolStripButton
    Public WithEvents Check As System.Windows.Forms.ToolStripButton
    Public WithEvents Del As System.Windows.Forms.ToolStripButton
    Public WithEvents Disuse As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button9 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents AllSingle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AllMulti As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents NewSingle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents NewMulti As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Use As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents ViewMark As System.Windows.Forms.ToolStripButton
    Public WithEvents VersionShow As System.Windows.Forms.ToolStripButton
    Public WithEvents Compare As System.Windows.Forms.ToolStripButton
    Public WithEvents OutputExcel As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button15 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ExitWin As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
End Class

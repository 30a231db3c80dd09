<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkFlowManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkFlowManager))
        Me.imgDesktop = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStripCurrentExamineWkf = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPlugView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemMarked = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemBatchEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemMark = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSend = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemBack = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemNext = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripManagerWkf = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemLookSignatureStep = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSubmit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemManagerOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemChangeObject = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TreeListWkf = New DevExpress.XtraTreeList.TreeList
        Me.CustomListViewMarked = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ContextMenuStripLeaf = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemLeafView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemLeafStructure = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemLeafEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemLeafPlugView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemLeafViewPostil = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripCurrentExamineWkf.SuspendLayout()
        Me.ContextMenuStripManagerWkf.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.TreeListWkf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripLeaf.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgDesktop
        '
        Me.imgDesktop.ImageStream = CType(resources.GetObject("imgDesktop.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDesktop.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgDesktop.Images.SetKeyName(0, "sigovern")
        Me.imgDesktop.Images.SetKeyName(1, "mailmarked")
        Me.imgDesktop.Images.SetKeyName(2, "assigntask")
        Me.imgDesktop.Images.SetKeyName(3, "signature")
        Me.imgDesktop.Images.SetKeyName(4, "worknorelationwkf")
        Me.imgDesktop.Images.SetKeyName(5, "workRelationWkf")
        Me.imgDesktop.Images.SetKeyName(6, "ready")
        Me.imgDesktop.Images.SetKeyName(7, "suspended")
        Me.imgDesktop.Images.SetKeyName(8, "success")
        Me.imgDesktop.Images.SetKeyName(9, "postil")
        Me.imgDesktop.Images.SetKeyName(10, "workrelationwkf")
        Me.imgDesktop.Images.SetKeyName(11, "mayedit")
        Me.imgDesktop.Images.SetKeyName(12, "pause")
        Me.imgDesktop.Images.SetKeyName(13, "wkffutrue")
        Me.imgDesktop.Images.SetKeyName(14, "wkfReady")
        Me.imgDesktop.Images.SetKeyName(15, "wkfPause")
        Me.imgDesktop.Images.SetKeyName(16, "sigstate")
        Me.imgDesktop.Images.SetKeyName(17, "relDoc")
        Me.imgDesktop.Images.SetKeyName(18, "relPart")
        Me.imgDesktop.Images.SetKeyName(19, "sigOver")
        Me.imgDesktop.Images.SetKeyName(20, "Cancle")
        Me.imgDesktop.Images.SetKeyName(21, "CurPrt")
        Me.imgDesktop.Images.SetKeyName(22, "CurDrw")
        Me.imgDesktop.Images.SetKeyName(23, "task")
        Me.imgDesktop.Images.SetKeyName(24, "input")
        Me.imgDesktop.Images.SetKeyName(25, "mail")
        Me.imgDesktop.Images.SetKeyName(26, "readmail")
        Me.imgDesktop.Images.SetKeyName(27, "sigready")
        Me.imgDesktop.Images.SetKeyName(28, "doc")
        Me.imgDesktop.Images.SetKeyName(29, "part")
        '
        'ContextMenuStripCurrentExamineWkf
        '
        Me.ContextMenuStripCurrentExamineWkf.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemView, Me.ToolStripMenuItemPlugView, Me.ToolStripMenuItemEdit, Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemMarked, Me.ToolStripMenuItemBatchEdit, Me.ToolStripMenuItemMark, Me.ToolStripMenuItemSend, Me.ToolStripMenuItemBack, Me.ToolStripMenuItemNext})
        Me.ContextMenuStripCurrentExamineWkf.Name = "ContextMenuStripCurrentExamineWkf"
        Me.ContextMenuStripCurrentExamineWkf.Size = New System.Drawing.Size(167, 224)
        '
        'ToolStripMenuItemView
        '
        Me.ToolStripMenuItemView.Name = "ToolStripMenuItemView"
        Me.ToolStripMenuItemView.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemView.Text = "浏览"
        '
        'ToolStripMenuItemPlugView
        '
        Me.ToolStripMenuItemPlugView.Name = "ToolStripMenuItemPlugView"
        Me.ToolStripMenuItemPlugView.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemPlugView.Text = "第三方浏览器浏览"
        '
        'ToolStripMenuItemEdit
        '
        Me.ToolStripMenuItemEdit.Name = "ToolStripMenuItemEdit"
        Me.ToolStripMenuItemEdit.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemEdit.Text = "流程实例属性"
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemOpen.Text = "审批"
        '
        'ToolStripMenuItemMarked
        '
        Me.ToolStripMenuItemMarked.Name = "ToolStripMenuItemMarked"
        Me.ToolStripMenuItemMarked.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemMarked.Text = "已签过的字"
        '
        'ToolStripMenuItemBatchEdit
        '
        Me.ToolStripMenuItemBatchEdit.Name = "ToolStripMenuItemBatchEdit"
        Me.ToolStripMenuItemBatchEdit.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemBatchEdit.Text = "批量编辑"
        '
        'ToolStripMenuItemMark
        '
        Me.ToolStripMenuItemMark.Name = "ToolStripMenuItemMark"
        Me.ToolStripMenuItemMark.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemMark.Text = "签字"
        '
        'ToolStripMenuItemSend
        '
        Me.ToolStripMenuItemSend.Name = "ToolStripMenuItemSend"
        Me.ToolStripMenuItemSend.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemSend.Text = "转给"
        '
        'ToolStripMenuItemBack
        '
        Me.ToolStripMenuItemBack.Name = "ToolStripMenuItemBack"
        Me.ToolStripMenuItemBack.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemBack.Text = "退回"
        '
        'ToolStripMenuItemNext
        '
        Me.ToolStripMenuItemNext.Name = "ToolStripMenuItemNext"
        Me.ToolStripMenuItemNext.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemNext.Text = "下一步骤"
        '
        'ContextMenuStripManagerWkf
        '
        Me.ContextMenuStripManagerWkf.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemLookSignatureStep, Me.ToolStripMenuItemSubmit, Me.ToolStripMenuItemUndo, Me.ToolStripMenuItemManagerOpen, Me.ToolStripMenuItemChangeObject})
        Me.ContextMenuStripManagerWkf.Name = "ContextMenuStripManagerWkf"
        Me.ContextMenuStripManagerWkf.Size = New System.Drawing.Size(143, 114)
        '
        'ToolStripMenuItemLookSignatureStep
        '
        Me.ToolStripMenuItemLookSignatureStep.Name = "ToolStripMenuItemLookSignatureStep"
        Me.ToolStripMenuItemLookSignatureStep.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemLookSignatureStep.Text = "查看签字步骤"
        '
        'ToolStripMenuItemSubmit
        '
        Me.ToolStripMenuItemSubmit.Name = "ToolStripMenuItemSubmit"
        Me.ToolStripMenuItemSubmit.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemSubmit.Text = "提交"
        '
        'ToolStripMenuItemUndo
        '
        Me.ToolStripMenuItemUndo.Name = "ToolStripMenuItemUndo"
        Me.ToolStripMenuItemUndo.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemUndo.Text = "删除"
        '
        'ToolStripMenuItemManagerOpen
        '
        Me.ToolStripMenuItemManagerOpen.Name = "ToolStripMenuItemManagerOpen"
        Me.ToolStripMenuItemManagerOpen.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemManagerOpen.Text = "打开"
        '
        'ToolStripMenuItemChangeObject
        '
        Me.ToolStripMenuItemChangeObject.Name = "ToolStripMenuItemChangeObject"
        Me.ToolStripMenuItemChangeObject.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemChangeObject.Text = "属性"
        Me.ToolStripMenuItemChangeObject.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeListWkf)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CustomListViewMarked)
        Me.SplitContainer1.Size = New System.Drawing.Size(669, 396)
        Me.SplitContainer1.SplitterDistance = 216
        Me.SplitContainer1.TabIndex = 2
        '
        'TreeListWkf
        '
        Me.TreeListWkf.BestFitVisibleOnly = True
        Me.TreeListWkf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeListWkf.Font = New System.Drawing.Font("宋体", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeListWkf.Location = New System.Drawing.Point(0, 0)
        Me.TreeListWkf.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.TreeListWkf.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeListWkf.Name = "TreeListWkf"
        Me.TreeListWkf.OptionsBehavior.AutoChangeParent = False
        Me.TreeListWkf.OptionsBehavior.AutoSelectAllInEditor = False
        Me.TreeListWkf.OptionsBehavior.Editable = False
        Me.TreeListWkf.OptionsBehavior.ExpandNodeOnDrag = False
        Me.TreeListWkf.OptionsBehavior.ImmediateEditor = False
        Me.TreeListWkf.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeListWkf.OptionsView.AutoWidth = False
        Me.TreeListWkf.OptionsView.ShowFocusedFrame = False
        Me.TreeListWkf.OptionsView.ShowHorzLines = False
        Me.TreeListWkf.OptionsView.ShowIndicator = False
        Me.TreeListWkf.OptionsView.ShowVertLines = False
        Me.TreeListWkf.SelectImageList = Me.imgDesktop
        Me.TreeListWkf.Size = New System.Drawing.Size(669, 216)
        Me.TreeListWkf.TabIndex = 52
        '
        'CustomListViewMarked
        '
        Me.CustomListViewMarked.AllowColumnReorder = True
        Me.CustomListViewMarked.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomListViewMarked.FullRowSelect = True
        Me.CustomListViewMarked.LargeImageList = Me.imgDesktop
        Me.CustomListViewMarked.Location = New System.Drawing.Point(0, 0)
        Me.CustomListViewMarked.MultiSelect = False
        Me.CustomListViewMarked.Name = "CustomListViewMarked"
        Me.CustomListViewMarked.Size = New System.Drawing.Size(669, 176)
        Me.CustomListViewMarked.SmallImageList = Me.imgDesktop
        Me.CustomListViewMarked.Sorted = True
        Me.CustomListViewMarked.TabIndex = 2
        Me.CustomListViewMarked.UseCompatibleStateImageBehavior = False
        Me.CustomListViewMarked.View = System.Windows.Forms.View.Details
        Me.CustomListViewMarked.VirtualFillListSize = 0
        '
        'ContextMenuStripLeaf
        '
        Me.ContextMenuStripLeaf.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemLeafView, Me.ToolStripMenuItemLeafStructure, Me.ToolStripMenuItemLeafEdit, Me.ToolStripMenuItemLeafPlugView, Me.ToolStripMenuItemLeafViewPostil})
        Me.ContextMenuStripLeaf.Name = "ContextMenuStripManagerWkf"
        Me.ContextMenuStripLeaf.Size = New System.Drawing.Size(167, 114)
        '
        'ToolStripMenuItemLeafView
        '
        Me.ToolStripMenuItemLeafView.Name = "ToolStripMenuItemLeafView"
        Me.ToolStripMenuItemLeafView.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemLeafView.Text = "浏览"
        '
        'ToolStripMenuItemLeafStructure
        '
        Me.ToolStripMenuItemLeafStructure.Name = "ToolStripMenuItemLeafStructure"
        Me.ToolStripMenuItemLeafStructure.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemLeafStructure.Text = "产品结构"
        '
        'ToolStripMenuItemLeafEdit
        '
        Me.ToolStripMenuItemLeafEdit.Name = "ToolStripMenuItemLeafEdit"
        Me.ToolStripMenuItemLeafEdit.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemLeafEdit.Text = "打开"
        '
        'ToolStripMenuItemLeafPlugView
        '
        Me.ToolStripMenuItemLeafPlugView.Name = "ToolStripMenuItemLeafPlugView"
        Me.ToolStripMenuItemLeafPlugView.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemLeafPlugView.Text = "第三方浏览器浏览"
        '
        'ToolStripMenuItemLeafViewPostil
        '
        Me.ToolStripMenuItemLeafViewPostil.Name = "ToolStripMenuItemLeafViewPostil"
        Me.ToolStripMenuItemLeafViewPostil.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemLeafViewPostil.Text = "审批"
        '
        'FrmWorkFlowManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 396)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmWorkFlowManager"
        Me.Text = "FrmWorkFlowManager"
        Me.ContextMenuStripCurrentExamineWkf.ResumeLayout(False)
        Me.ContextMenuStripManagerWkf.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.TreeListWkf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripLeaf.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStripCurrentExamineWkf As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMarked As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemBatchEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripManagerWkf As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemLookSignatureStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSubmit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents imgDesktop As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripMenuItemManagerOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CustomListViewMarked As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents TreeListWkf As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ContextMenuStripLeaf As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemLeafView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLeafStructure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLeafEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLeafViewPostil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLeafPlugView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPlugView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemChangeObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemUndo As System.Windows.Forms.ToolStripMenuItem
End Class

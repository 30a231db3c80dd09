<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkflow
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents StepNew As System.Windows.Forms.ToolStripButton
    Public WithEvents StepDelete As System.Windows.Forms.ToolStripButton
    Public WithEvents _tbStep_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents StepProp As System.Windows.Forms.ToolStripButton
    Public WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
    Public WithEvents WkfNew As System.Windows.Forms.ToolStripButton
    Public WithEvents WkfOpen As System.Windows.Forms.ToolStripButton
    Public WithEvents WkfSave As System.Windows.Forms.ToolStripButton
    Public WithEvents WkfSaveAs As System.Windows.Forms.ToolStripButton
    Public WithEvents WkfClose As System.Windows.Forms.ToolStripButton
    Public WithEvents WkfReload As System.Windows.Forms.ToolStripButton
    Public WithEvents _tbWorkflow_Button7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents WkfProp As System.Windows.Forms.ToolStripButton
    Public WithEvents tbWorkflow As System.Windows.Forms.ToolStrip
    Public WithEvents imgIcons As System.Windows.Forms.ImageList
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkflow))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StepNew = New System.Windows.Forms.ToolStripButton
        Me.StepDelete = New System.Windows.Forms.ToolStripButton
        Me._tbStep_Button3 = New System.Windows.Forms.ToolStripSeparator
        Me.StepProp = New System.Windows.Forms.ToolStripButton
        Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tbWorkflow = New System.Windows.Forms.ToolStrip
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.WkfNew = New System.Windows.Forms.ToolStripButton
        Me.WkfOpen = New System.Windows.Forms.ToolStripButton
        Me.WkfSave = New System.Windows.Forms.ToolStripButton
        Me.WkfSaveAs = New System.Windows.Forms.ToolStripButton
        Me.WkfClose = New System.Windows.Forms.ToolStripButton
        Me.WkfReload = New System.Windows.Forms.ToolStripButton
        Me.WkfProp = New System.Windows.Forms.ToolStripButton
        Me._tbWorkflow_Button7 = New System.Windows.Forms.ToolStripSeparator
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.tvHierarchyView = New System.Windows.Forms.TreeView
        Me.txtEditBox = New System.Windows.Forms.TextBox
        Me.picWorkplace = New System.Windows.Forms.Panel
        Me.ContextMenuStripWorkFlow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemNewStep = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemWkfProp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemReload = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSave = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemStepConnectionDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemNewWorkFlow = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpenWorkFlow = New System.Windows.Forms.ToolStripMenuItem
        Me.RouterOp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripStep = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemModifyId = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemProp = New System.Windows.Forms.ToolStripMenuItem
        Me.tbWorkflow.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuStripWorkFlow.SuspendLayout()
        Me.RouterOp.SuspendLayout()
        Me.ContextMenuStripStep.SuspendLayout()
        Me.SuspendLayout()
        '
        'StepNew
        '
        Me.StepNew.AutoSize = False
        Me.StepNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StepNew.ImageIndex = 7
        Me.StepNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StepNew.Name = "StepNew"
        Me.StepNew.Size = New System.Drawing.Size(23, 22)
        Me.StepNew.Text = "新建步骤"
        Me.StepNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.StepNew.ToolTipText = "在当前选中的模板中新建步骤"
        '
        'StepDelete
        '
        Me.StepDelete.AutoSize = False
        Me.StepDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StepDelete.ImageIndex = 8
        Me.StepDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StepDelete.Name = "StepDelete"
        Me.StepDelete.Size = New System.Drawing.Size(23, 22)
        Me.StepDelete.Text = "删除步骤"
        Me.StepDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.StepDelete.ToolTipText = "删除当前选中的步骤"
        '
        '_tbStep_Button3
        '
        Me._tbStep_Button3.AutoSize = False
        Me._tbStep_Button3.Name = "_tbStep_Button3"
        Me._tbStep_Button3.Size = New System.Drawing.Size(6, 25)
        '
        'StepProp
        '
        Me.StepProp.AutoSize = False
        Me.StepProp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StepProp.ImageIndex = 9
        Me.StepProp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StepProp.Name = "StepProp"
        Me.StepProp.Size = New System.Drawing.Size(23, 22)
        Me.StepProp.Text = "步骤属性"
        Me.StepProp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.StepProp.ToolTipText = "当前选中步骤的属性"
        '
        'ExitToolStripButton
        '
        Me.ExitToolStripButton.AutoSize = False
        Me.ExitToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExitToolStripButton.ImageIndex = 11
        Me.ExitToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExitToolStripButton.Name = "ExitToolStripButton"
        Me.ExitToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExitToolStripButton.Text = "退出"
        Me.ExitToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ExitToolStripButton.ToolTipText = "退出工作流程模板编辑器"
        '
        'tbWorkflow
        '
        Me.tbWorkflow.AutoSize = False
        Me.tbWorkflow.CanOverflow = False
        Me.tbWorkflow.ImageList = Me.imgIcons
        Me.tbWorkflow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WkfNew, Me.WkfOpen, Me.WkfSave, Me.WkfSaveAs, Me.WkfClose, Me.WkfReload, Me.WkfProp, Me._tbWorkflow_Button7, Me.StepNew, Me.StepDelete, Me.StepProp, Me._tbStep_Button3, Me.ExitToolStripButton})
        Me.tbWorkflow.Location = New System.Drawing.Point(0, 0)
        Me.tbWorkflow.Name = "tbWorkflow"
        Me.tbWorkflow.Size = New System.Drawing.Size(752, 25)
        Me.tbWorkflow.TabIndex = 10
        '
        'imgIcons
        '
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgIcons.Images.SetKeyName(0, "ico_Workflow")
        Me.imgIcons.Images.SetKeyName(1, "")
        Me.imgIcons.Images.SetKeyName(2, "")
        Me.imgIcons.Images.SetKeyName(3, "")
        Me.imgIcons.Images.SetKeyName(4, "")
        Me.imgIcons.Images.SetKeyName(5, "")
        Me.imgIcons.Images.SetKeyName(6, "")
        Me.imgIcons.Images.SetKeyName(7, "")
        Me.imgIcons.Images.SetKeyName(8, "")
        Me.imgIcons.Images.SetKeyName(9, "ico_Step")
        Me.imgIcons.Images.SetKeyName(10, "")
        Me.imgIcons.Images.SetKeyName(11, "delete.ico")
        '
        'WkfNew
        '
        Me.WkfNew.AutoSize = False
        Me.WkfNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfNew.ImageIndex = 0
        Me.WkfNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfNew.Name = "WkfNew"
        Me.WkfNew.Size = New System.Drawing.Size(23, 22)
        Me.WkfNew.Text = "新建"
        Me.WkfNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfNew.ToolTipText = "新建工作流程模板"
        '
        'WkfOpen
        '
        Me.WkfOpen.AutoSize = False
        Me.WkfOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfOpen.ImageIndex = 1
        Me.WkfOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfOpen.Name = "WkfOpen"
        Me.WkfOpen.Size = New System.Drawing.Size(23, 22)
        Me.WkfOpen.Text = "打开"
        Me.WkfOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfOpen.ToolTipText = "打开工作流程模板"
        '
        'WkfSave
        '
        Me.WkfSave.AutoSize = False
        Me.WkfSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfSave.ImageIndex = 2
        Me.WkfSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfSave.Name = "WkfSave"
        Me.WkfSave.Size = New System.Drawing.Size(23, 22)
        Me.WkfSave.Text = "保存"
        Me.WkfSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfSave.ToolTipText = "保存工作流程模板"
        '
        'WkfSaveAs
        '
        Me.WkfSaveAs.AutoSize = False
        Me.WkfSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfSaveAs.Enabled = False
        Me.WkfSaveAs.ImageIndex = 3
        Me.WkfSaveAs.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfSaveAs.Name = "WkfSaveAs"
        Me.WkfSaveAs.Size = New System.Drawing.Size(23, 22)
        Me.WkfSaveAs.Text = "另存"
        Me.WkfSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfSaveAs.ToolTipText = "另存工作流程模板"
        '
        'WkfClose
        '
        Me.WkfClose.AutoSize = False
        Me.WkfClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfClose.ImageIndex = 4
        Me.WkfClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfClose.Name = "WkfClose"
        Me.WkfClose.Size = New System.Drawing.Size(23, 22)
        Me.WkfClose.Text = "关闭"
        Me.WkfClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfClose.ToolTipText = "关闭当前选中的工作流程模板"
        '
        'WkfReload
        '
        Me.WkfReload.AutoSize = False
        Me.WkfReload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfReload.ImageIndex = 5
        Me.WkfReload.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfReload.Name = "WkfReload"
        Me.WkfReload.Size = New System.Drawing.Size(23, 22)
        Me.WkfReload.Text = "重载"
        Me.WkfReload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfReload.ToolTipText = "重新载入当前选中的工作流程模板"
        '
        'WkfProp
        '
        Me.WkfProp.AutoSize = False
        Me.WkfProp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WkfProp.ImageIndex = 6
        Me.WkfProp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.WkfProp.Name = "WkfProp"
        Me.WkfProp.Size = New System.Drawing.Size(23, 22)
        Me.WkfProp.Text = "属性"
        Me.WkfProp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.WkfProp.ToolTipText = "工作流程模板属性"
        '
        '_tbWorkflow_Button7
        '
        Me._tbWorkflow_Button7.AutoSize = False
        Me._tbWorkflow_Button7.Name = "_tbWorkflow_Button7"
        Me._tbWorkflow_Button7.Size = New System.Drawing.Size(6, 25)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvHierarchyView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtEditBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picWorkplace)
        Me.SplitContainer1.Size = New System.Drawing.Size(752, 498)
        Me.SplitContainer1.SplitterDistance = 209
        Me.SplitContainer1.TabIndex = 11
        '
        'tvHierarchyView
        '
        Me.tvHierarchyView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvHierarchyView.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tvHierarchyView.ImageIndex = 0
        Me.tvHierarchyView.ImageList = Me.imgIcons
        Me.tvHierarchyView.LabelEdit = True
        Me.tvHierarchyView.Location = New System.Drawing.Point(0, 0)
        Me.tvHierarchyView.Name = "tvHierarchyView"
        Me.tvHierarchyView.SelectedImageIndex = 0
        Me.tvHierarchyView.Size = New System.Drawing.Size(209, 498)
        Me.tvHierarchyView.TabIndex = 1
        '
        'txtEditBox
        '
        Me.txtEditBox.Location = New System.Drawing.Point(91, 217)
        Me.txtEditBox.Name = "txtEditBox"
        Me.txtEditBox.Size = New System.Drawing.Size(83, 21)
        Me.txtEditBox.TabIndex = 4
        Me.txtEditBox.Visible = False
        '
        'picWorkplace
        '
        Me.picWorkplace.BackColor = System.Drawing.Color.White
        Me.picWorkplace.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picWorkplace.ContextMenuStrip = Me.ContextMenuStripWorkFlow
        Me.picWorkplace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picWorkplace.Location = New System.Drawing.Point(0, 0)
        Me.picWorkplace.Name = "picWorkplace"
        Me.picWorkplace.Size = New System.Drawing.Size(539, 498)
        Me.picWorkplace.TabIndex = 5
        '
        'ContextMenuStripWorkFlow
        '
        Me.ContextMenuStripWorkFlow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNewStep, Me.ToolStripSeparator1, Me.ToolStripMenuItemWkfProp, Me.ToolStripSeparator2, Me.ToolStripMenuItemReload, Me.ToolStripMenuItemSave, Me.ToolStripMenuItemClose, Me.ToolStripMenuItemStepConnectionDelete, Me.ToolStripMenuItemNewWorkFlow, Me.ToolStripMenuItemOpenWorkFlow})
        Me.ContextMenuStripWorkFlow.Name = "ContextMenuStripWorkFlow"
        Me.ContextMenuStripWorkFlow.Size = New System.Drawing.Size(155, 192)
        '
        'ToolStripMenuItemNewStep
        '
        Me.ToolStripMenuItemNewStep.Name = "ToolStripMenuItemNewStep"
        Me.ToolStripMenuItemNewStep.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemNewStep.Text = "新建步骤"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(151, 6)
        '
        'ToolStripMenuItemWkfProp
        '
        Me.ToolStripMenuItemWkfProp.Name = "ToolStripMenuItemWkfProp"
        Me.ToolStripMenuItemWkfProp.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemWkfProp.Text = "模板属性"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(151, 6)
        '
        'ToolStripMenuItemReload
        '
        Me.ToolStripMenuItemReload.Name = "ToolStripMenuItemReload"
        Me.ToolStripMenuItemReload.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemReload.Text = "重新载入"
        '
        'ToolStripMenuItemSave
        '
        Me.ToolStripMenuItemSave.Name = "ToolStripMenuItemSave"
        Me.ToolStripMenuItemSave.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemSave.Text = "保存"
        '
        'ToolStripMenuItemClose
        '
        Me.ToolStripMenuItemClose.Name = "ToolStripMenuItemClose"
        Me.ToolStripMenuItemClose.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemClose.Text = "关闭"
        '
        'ToolStripMenuItemStepConnectionDelete
        '
        Me.ToolStripMenuItemStepConnectionDelete.Name = "ToolStripMenuItemStepConnectionDelete"
        Me.ToolStripMenuItemStepConnectionDelete.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemStepConnectionDelete.Text = "删除连接"
        '
        'ToolStripMenuItemNewWorkFlow
        '
        Me.ToolStripMenuItemNewWorkFlow.Name = "ToolStripMenuItemNewWorkFlow"
        Me.ToolStripMenuItemNewWorkFlow.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemNewWorkFlow.Text = "新建工作流模板"
        '
        'ToolStripMenuItemOpenWorkFlow
        '
        Me.ToolStripMenuItemOpenWorkFlow.Name = "ToolStripMenuItemOpenWorkFlow"
        Me.ToolStripMenuItemOpenWorkFlow.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItemOpenWorkFlow.Text = "打开工作流模板"
        '
        'RouterOp
        '
        Me.RouterOp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrToolStripMenuItem, Me.AndToolStripMenuItem})
        Me.RouterOp.Name = "ContextMenuStrip1"
        Me.RouterOp.Size = New System.Drawing.Size(83, 48)
        '
        'OrToolStripMenuItem
        '
        Me.OrToolStripMenuItem.Name = "OrToolStripMenuItem"
        Me.OrToolStripMenuItem.Size = New System.Drawing.Size(82, 22)
        Me.OrToolStripMenuItem.Text = "或"
        '
        'AndToolStripMenuItem
        '
        Me.AndToolStripMenuItem.Name = "AndToolStripMenuItem"
        Me.AndToolStripMenuItem.Size = New System.Drawing.Size(82, 22)
        Me.AndToolStripMenuItem.Text = "与"
        '
        'ContextMenuStripStep
        '
        Me.ContextMenuStripStep.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemDel, Me.ToolStripMenuItemModifyId, Me.ToolStripMenuItemProp})
        Me.ContextMenuStripStep.Name = "ContextMenuStripStep"
        Me.ContextMenuStripStep.Size = New System.Drawing.Size(153, 92)
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemDel.Text = "删除"
        '
        'ToolStripMenuItemModifyId
        '
        Me.ToolStripMenuItemModifyId.Name = "ToolStripMenuItemModifyId"
        Me.ToolStripMenuItemModifyId.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemModifyId.Text = "修改ID"
        '
        'ToolStripMenuItemProp
        '
        Me.ToolStripMenuItemProp.Name = "ToolStripMenuItemProp"
        Me.ToolStripMenuItemProp.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemProp.Text = "属性"
        '
        'FrmWorkflow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(752, 523)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tbWorkflow)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(35, 52)
        Me.Name = "FrmWorkflow"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "工作流程模板编辑"
        Me.tbWorkflow.ResumeLayout(False)
        Me.tbWorkflow.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuStripWorkFlow.ResumeLayout(False)
        Me.RouterOp.ResumeLayout(False)
        Me.ContextMenuStripStep.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents tvHierarchyView As System.Windows.Forms.TreeView
    Friend WithEvents txtEditBox As System.Windows.Forms.TextBox
    Friend WithEvents OrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RouterOp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents picWorkplace As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStripStep As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripWorkFlow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemNewStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemWkfProp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemStepConnectionDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemNewWorkFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpenWorkFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemModifyId As System.Windows.Forms.ToolStripMenuItem
End Class

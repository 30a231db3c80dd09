Partial Class FrmProjectManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '注意: 以下过程是 Windows 窗体设计器所必需的
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonNew = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonModify = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonQuery = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonPaste = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TabControlProject = New System.Windows.Forms.TabControl
        Me.TabPageProjectTree = New System.Windows.Forms.TabPage
        Me.TreeViewProject = New System.Windows.Forms.TreeView
        Me.TabPageQuery = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.ComboBoxObjectType = New System.Windows.Forms.ComboBox
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.DataGridViewAttr = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ComboBoxInput = New System.Windows.Forms.ComboBox
        Me.DateTimePickerCtrl = New DevExpress.XtraEditors.DateEdit
        Me.ChkCombobox = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.ButtonSelect = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TabControlListView = New System.Windows.Forms.TabControl
        Me.TabPageObjectList = New System.Windows.Forms.TabPage
        Me.ListViewProject = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.TabPageSearchResult = New System.Windows.Forms.TabPage
        Me.ListViewSeachResult = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ContextMenuStripChangeStatus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemTreeNodeView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTreeNodeModify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTreeNodeTaskPercent = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTreeNodeDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparatorTreeNode = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemTreeNodeStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemStart = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemResume = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemFinish = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemSubmit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPause = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemRollBack = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemTreeNodeGunter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTreeNodeReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemViewSet = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripLv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemObjectOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemObjectView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemObjectStru = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemOpenFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemAddObject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDeleteObject = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripTask = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemNew = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemModify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTaskPercent = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemGunter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemTaskReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripSearchListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOpenTask = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemSearchExport = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialogSearchList = New System.Windows.Forms.SaveFileDialog
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonNew, Me.ToolStripButtonModify, Me.ToolStripButtonQuery, Me.ToolStripButtonCopy, Me.ToolStripButtonPaste, Me.ToolStripButtonDel, Me.ToolStripSeparator1, Me.ToolStripButtonExit})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStripButtonNew.Name = "ToolStripButtonNew"
        Me.ToolStripButtonModify.Name = "ToolStripButtonModify"
        Me.ToolStripButtonQuery.Name = "ToolStripButtonQuery"
        Me.ToolStripButtonCopy.Name = "ToolStripButtonCopy"
        Me.ToolStripButtonPaste.Name = "ToolStripButtonPaste"
        Me.ToolStripButtonDel.Name = "ToolStripButtonDel"
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        '
        'SplitContainer1: 左边项目树和精确查询，右边列表
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(900, 575)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControlProject)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControlListView)
        '
        'TabControlProject
        '
        Me.TabControlProject.Controls.Add(Me.TabPageProjectTree)
        Me.TabControlProject.Controls.Add(Me.TabPageQuery)
        Me.TabControlProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlProject.Name = "TabControlProject"
        Me.TabPageProjectTree.Controls.Add(Me.TreeViewProject)
        Me.TabPageProjectTree.Name = "TabPageProjectTree"
        Me.TreeViewProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewProject.HideSelection = False
        Me.TreeViewProject.ImageList = Me.ImageList1
        Me.TreeViewProject.Name = "TreeViewProject"
        Me.TabPageQuery.Controls.Add(Me.SplitContainer2)
        Me.TabPageQuery.Name = "TabPageQuery"
        '
        'SplitContainer2: 上边对象类型，下边属性表和查询按钮
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Size = New System.Drawing.Size(292, 549)
        Me.SplitContainer2.SplitterDistance = 25
        Me.SplitContainer2.Panel1.Controls.Add(Me.ComboBoxObjectType)
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.ComboBoxObjectType.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComboBoxObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxObjectType.Name = "ComboBoxObjectType"
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Size = New System.Drawing.Size(292, 520)
        Me.SplitContainer3.SplitterDistance = 485
        Me.SplitContainer3.Panel1.Controls.Add(Me.ComboBoxInput)
        Me.SplitContainer3.Panel1.Controls.Add(Me.DateTimePickerCtrl)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ChkCombobox)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ButtonSelect)
        Me.SplitContainer3.Panel1.Controls.Add(Me.DataGridViewAttr)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Button1)
        '
        'DataGridViewAttr
        '
        Me.DataGridViewAttr.AllowUserToAddRows = False
        Me.DataGridViewAttr.AllowUserToDeleteRows = False
        Me.DataGridViewAttr.RowHeadersVisible = False
        Me.DataGridViewAttr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridViewAttr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewAttr.Name = "DataGridViewAttr"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 100
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 140
        '
        '编辑属性值时浮在表格上的控件
        '
        Me.ComboBoxInput.Name = "ComboBoxInput"
        Me.ComboBoxInput.Visible = False
        Me.DateTimePickerCtrl.Name = "DateTimePickerCtrl"
        Me.DateTimePickerCtrl.Visible = False
        Me.ChkCombobox.Name = "ChkCombobox"
        Me.ChkCombobox.Visible = False
        Me.ButtonSelect.Name = "ButtonSelect"
        Me.ButtonSelect.Size = New System.Drawing.Size(24, 20)
        Me.ButtonSelect.Text = "..."
        Me.ButtonSelect.Visible = False
        Me.Button1.Location = New System.Drawing.Point(8, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        '
        'TabControlListView
        '
        Me.TabControlListView.Controls.Add(Me.TabPageObjectList)
        Me.TabControlListView.Controls.Add(Me.TabPageSearchResult)
        Me.TabControlListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlListView.Name = "TabControlListView"
        Me.TabPageObjectList.Controls.Add(Me.ListViewProject)
        Me.TabPageObjectList.Name = "TabPageObjectList"
        Me.TabPageSearchResult.Controls.Add(Me.ListViewSeachResult)
        Me.TabPageSearchResult.Name = "TabPageSearchResult"
        Me.ListViewProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewProject.FullRowSelect = True
        Me.ListViewProject.Name = "ListViewProject"
        Me.ListViewProject.SmallImageList = Me.ImageList1
        Me.ListViewProject.View = System.Windows.Forms.View.Details
        Me.ListViewSeachResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewSeachResult.FullRowSelect = True
        Me.ListViewSeachResult.Name = "ListViewSeachResult"
        Me.ListViewSeachResult.SmallImageList = Me.ImageList1
        Me.ListViewSeachResult.View = System.Windows.Forms.View.Details
        '
        'ContextMenuStripChangeStatus: 树节点右键菜单
        '
        Me.ContextMenuStripChangeStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemTreeNodeView, Me.ToolStripMenuItemTreeNodeModify, Me.ToolStripMenuItemTreeNodeTaskPercent, Me.ToolStripMenuItemTreeNodeDelete, Me.ToolStripSeparatorTreeNode, Me.ToolStripMenuItemTreeNodeStatus, Me.ToolStripSeparator6, Me.ToolStripMenuItemTreeNodeGunter, Me.ToolStripMenuItemTreeNodeReport, Me.ToolStripMenuItemViewSet})
        Me.ContextMenuStripChangeStatus.Name = "ContextMenuStripChangeStatus"
        Me.ToolStripMenuItemTreeNodeStatus.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemStart, Me.ToolStripMenuItemResume, Me.ToolStripMenuItemFinish, Me.ToolStripSeparator4, Me.ToolStripMenuItemSubmit, Me.ToolStripMenuItemPause, Me.ToolStripMenuItemRollBack, Me.ToolStripMenuItemCancel})
        Me.ToolStripMenuItemViewSet.Text = "视图设置"
        '
        'ContextMenuStripLv: 交付物列表右键菜单
        '
        Me.ContextMenuStripLv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemObjectOpen, Me.ToolStripMenuItemObjectView, Me.ToolStripMenuItemObjectStru, Me.ToolStripMenuItemOpenFolder, Me.ToolStripSeparator2, Me.ToolStripMenuItemAddObject, Me.ToolStripMenuItemDeleteObject})
        Me.ContextMenuStripLv.Name = "ContextMenuStripLv"
        '
        'ContextMenuStripTask: 项目、任务列表右键菜单
        '
        Me.ContextMenuStripTask.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemView, Me.ToolStripMenuItemNew, Me.ToolStripMenuItemModify, Me.ToolStripMenuItemDelete, Me.ToolStripMenuItemCopy, Me.ToolStripMenuItemPaste, Me.ToolStripMenuItemTaskPercent, Me.ToolStripSeparator3, Me.ToolStripMenuItemGunter, Me.ToolStripMenuItemTaskReport})
        Me.ContextMenuStripTask.Name = "ContextMenuStripTask"
        '
        'ContextMenuStripSearchListView: 查询结果右键菜单
        '
        Me.ContextMenuStripSearchListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOpenTask, Me.ToolStripSeparator5, Me.ToolStripMenuItemSearchExport})
        Me.ContextMenuStripSearchListView.Name = "ContextMenuStripSearchListView"
        '
        'FrmProjectManager
        '
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmProjectManager"
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonQuery As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeViewProject As System.Windows.Forms.TreeView
    Friend WithEvents ListViewProject As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ContextMenuStripChangeStatus As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemTreeNodeStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemResume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemFinish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemSubmit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemRollBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripLv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAddObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDeleteObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStripTask As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemGunter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTreeNodeView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTaskPercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControlProject As System.Windows.Forms.TabControl
    Friend WithEvents TabPageProjectTree As System.Windows.Forms.TabPage
    Friend WithEvents TabPageQuery As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ComboBoxObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewAttr As System.Windows.Forms.DataGridView
End Class

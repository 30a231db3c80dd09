<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFolderSetRight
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFolderSetRight))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.TreeViewFolder = New System.Windows.Forms.TreeView
        Me.CheckBoxSelectChildTreeNode = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ListViewPerson = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TvOrg = New System.Windows.Forms.TreeView
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TvRole = New System.Windows.Forms.TreeView
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.OptionDelAll = New System.Windows.Forms.RadioButton
        Me.OptionALL = New System.Windows.Forms.RadioButton
        Me.TreeListFolderType = New DevExpress.XtraTreeList.TreeList
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TreeListColumn2 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.TreeListColumn3 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.RepositoryItemCheckEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.ButtonRightShow = New System.Windows.Forms.Button
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.colDepartment = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.colLastOrder = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.colCheck = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.TreeListFolderType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Size = New System.Drawing.Size(647, 429)
        Me.SplitContainer1.SplitterDistance = 285
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer2.Size = New System.Drawing.Size(285, 429)
        Me.SplitContainer2.SplitterDistance = 197
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.TreeViewFolder)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.CheckBoxSelectChildTreeNode)
        Me.SplitContainer3.Size = New System.Drawing.Size(285, 197)
        Me.SplitContainer3.SplitterDistance = 165
        Me.SplitContainer3.TabIndex = 2
        '
        'TreeViewFolder
        '
        Me.TreeViewFolder.CheckBoxes = True
        Me.TreeViewFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewFolder.HideSelection = False
        Me.TreeViewFolder.Indent = 21
        Me.TreeViewFolder.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewFolder.Name = "TreeViewFolder"
        Me.TreeViewFolder.Size = New System.Drawing.Size(285, 165)
        Me.TreeViewFolder.TabIndex = 2
        '
        'CheckBoxSelectChildTreeNode
        '
        Me.CheckBoxSelectChildTreeNode.AutoSize = True
        Me.CheckBoxSelectChildTreeNode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBoxSelectChildTreeNode.Location = New System.Drawing.Point(7, 5)
        Me.CheckBoxSelectChildTreeNode.Name = "CheckBoxSelectChildTreeNode"
        Me.CheckBoxSelectChildTreeNode.Size = New System.Drawing.Size(228, 16)
        Me.CheckBoxSelectChildTreeNode.TabIndex = 0
        Me.CheckBoxSelectChildTreeNode.Text = "全选子节点"
        Me.CheckBoxSelectChildTreeNode.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(285, 228)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ListViewPerson)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(277, 203)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "员工"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ListViewPerson
        '
        Me.ListViewPerson.AllowColumnReorder = True
        Me.ListViewPerson.CheckBoxes = True
        Me.ListViewPerson.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5})
        Me.ListViewPerson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewPerson.FullRowSelect = True
        Me.ListViewPerson.HideSelection = False
        Me.ListViewPerson.Location = New System.Drawing.Point(3, 3)
        Me.ListViewPerson.MultiSelect = False
        Me.ListViewPerson.Name = "ListViewPerson"
        Me.ListViewPerson.Size = New System.Drawing.Size(271, 197)
        Me.ListViewPerson.SmallImageList = Me.ImageList1
        Me.ListViewPerson.Sorted = True
        Me.ListViewPerson.TabIndex = 1
        Me.ListViewPerson.UseCompatibleStateImageBehavior = False
        Me.ListViewPerson.View = System.Windows.Forms.View.Details
        Me.ListViewPerson.VirtualFillListSize = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Tag = "id"
        Me.ColumnHeader4.Text = "员工账号"
        Me.ColumnHeader4.Width = 106
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Tag = "name"
        Me.ColumnHeader5.Text = "名称"
        Me.ColumnHeader5.Width = 131
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, ".ico")
        Me.ImageList1.Images.SetKeyName(1, ".ico")
        Me.ImageList1.Images.SetKeyName(2, ".ico")
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TvOrg)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(277, 203)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "组织"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TvOrg
        '
        Me.TvOrg.CheckBoxes = True
        Me.TvOrg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvOrg.ImageIndex = 0
        Me.TvOrg.ImageList = Me.ImageList1
        Me.TvOrg.Location = New System.Drawing.Point(3, 3)
        Me.TvOrg.Name = "TvOrg"
        Me.TvOrg.SelectedImageIndex = 0
        Me.TvOrg.Size = New System.Drawing.Size(271, 197)
        Me.TvOrg.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TvRole)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(277, 203)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "角色"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TvRole
        '
        Me.TvRole.CheckBoxes = True
        Me.TvRole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvRole.HideSelection = False
        Me.TvRole.ImageIndex = 0
        Me.TvRole.ImageList = Me.ImageList1
        Me.TvRole.Location = New System.Drawing.Point(3, 3)
        Me.TvRole.Name = "TvRole"
        Me.TvRole.SelectedImageIndex = 0
        Me.TvRole.Size = New System.Drawing.Size(271, 197)
        Me.TvRole.TabIndex = 1
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.OptionDelAll)
        Me.SplitContainer4.Panel1.Controls.Add(Me.OptionALL)
        Me.SplitContainer4.Panel1.Controls.Add(Me.TreeListFolderType)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.ButtonRightShow)
        Me.SplitContainer4.Panel2.Controls.Add(Me.ButtonExit)
        Me.SplitContainer4.Panel2.Controls.Add(Me.ButtonOk)
        Me.SplitContainer4.Size = New System.Drawing.Size(358, 429)
        Me.SplitContainer4.SplitterDistance = 389
        Me.SplitContainer4.TabIndex = 1
        '
        'OptionDelAll
        '
        Me.OptionDelAll.AutoSize = True
        Me.OptionDelAll.BackColor = System.Drawing.SystemColors.Control
        Me.OptionDelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionDelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionDelAll.Location = New System.Drawing.Point(266, 12)
        Me.OptionDelAll.Name = "OptionDelAll"
        Me.OptionDelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionDelAll.Size = New System.Drawing.Size(89, 16)
        Me.OptionDelAll.TabIndex = 20
        Me.OptionDelAll.TabStop = True
        Me.OptionDelAll.Text = "全部撤消(F)"
        Me.OptionDelAll.UseVisualStyleBackColor = False
        '
        'OptionALL
        '
        Me.OptionALL.AutoSize = True
        Me.OptionALL.BackColor = System.Drawing.SystemColors.Control
        Me.OptionALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionALL.Location = New System.Drawing.Point(171, 12)
        Me.OptionALL.Name = "OptionALL"
        Me.OptionALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionALL.Size = New System.Drawing.Size(89, 16)
        Me.OptionALL.TabIndex = 19
        Me.OptionALL.TabStop = True
        Me.OptionALL.Text = "全部授权(B)"
        Me.OptionALL.UseVisualStyleBackColor = False
        '
        'TreeListFolderType
        '
        Me.TreeListFolderType.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1, Me.TreeListColumn2, Me.TreeListColumn3})
        Me.TreeListFolderType.Location = New System.Drawing.Point(7, 32)
        Me.TreeListFolderType.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.TreeListFolderType.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeListFolderType.Name = "TreeListFolderType"
        Me.TreeListFolderType.OptionsView.ShowIndicator = False
        Me.TreeListFolderType.OptionsView.ShowRoot = False
        Me.TreeListFolderType.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit4})
        Me.TreeListFolderType.Size = New System.Drawing.Size(344, 354)
        Me.TreeListFolderType.TabIndex = 18
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = "权限列表"
        Me.TreeListColumn1.FieldName = "权限列表"
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.OptionsColumn.AllowEdit = False
        Me.TreeListColumn1.OptionsColumn.AllowMove = False
        Me.TreeListColumn1.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TreeListColumn1.OptionsColumn.AllowSort = False
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'TreeListColumn2
        '
        Me.TreeListColumn2.AppearanceHeader.Options.UseTextOptions = True
        Me.TreeListColumn2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TreeListColumn2.Caption = "角色权限"
        Me.TreeListColumn2.ColumnEdit = Me.RepositoryItemCheckEdit3
        Me.TreeListColumn2.FieldName = "角色权限"
        Me.TreeListColumn2.Name = "TreeListColumn2"
        Me.TreeListColumn2.OptionsColumn.AllowMove = False
        Me.TreeListColumn2.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TreeListColumn2.OptionsColumn.AllowSort = False
        Me.TreeListColumn2.Visible = True
        Me.TreeListColumn2.VisibleIndex = 2
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        Me.RepositoryItemCheckEdit3.ValueGrayed = "Grayed"
        '
        'TreeListColumn3
        '
        Me.TreeListColumn3.AppearanceCell.BackColor = System.Drawing.Color.White
        Me.TreeListColumn3.AppearanceCell.Options.UseBackColor = True
        Me.TreeListColumn3.AppearanceHeader.Options.UseTextOptions = True
        Me.TreeListColumn3.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TreeListColumn3.Caption = "个人权限"
        Me.TreeListColumn3.ColumnEdit = Me.RepositoryItemCheckEdit4
        Me.TreeListColumn3.FieldName = "个人权限"
        Me.TreeListColumn3.Name = "TreeListColumn3"
        Me.TreeListColumn3.OptionsColumn.AllowMove = False
        Me.TreeListColumn3.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TreeListColumn3.OptionsColumn.AllowSort = False
        Me.TreeListColumn3.Visible = True
        Me.TreeListColumn3.VisibleIndex = 1
        '
        'RepositoryItemCheckEdit4
        '
        Me.RepositoryItemCheckEdit4.AutoHeight = False
        Me.RepositoryItemCheckEdit4.Name = "RepositoryItemCheckEdit4"
        Me.RepositoryItemCheckEdit4.ValueGrayed = "Grayed"
        '
        'ButtonRightShow
        '
        Me.ButtonRightShow.Location = New System.Drawing.Point(115, 9)
        Me.ButtonRightShow.Name = "ButtonRightShow"
        Me.ButtonRightShow.Size = New System.Drawing.Size(75, 23)
        Me.ButtonRightShow.TabIndex = 8
        Me.ButtonRightShow.Text = "权限显示"
        Me.ButtonRightShow.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonExit.Location = New System.Drawing.Point(277, 9)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(75, 23)
        Me.ButtonExit.TabIndex = 7
        Me.ButtonExit.Text = "退出(&C)"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(196, 9)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 6
        Me.ButtonOk.Text = "权限生效(&O)"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'colDepartment
        '
        Me.colDepartment.Name = "colDepartment"
        '
        'colLastOrder
        '
        Me.colLastOrder.Name = "colLastOrder"
        '
        'colCheck
        '
        Me.colCheck.Name = "colCheck"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'FrmFolderSetRight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 429)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FrmFolderSetRight"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "权限设置"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        Me.SplitContainer3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.TreeListFolderType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ListViewPerson As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TvOrg As System.Windows.Forms.TreeView
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TvRole As System.Windows.Forms.TreeView
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Public WithEvents TreeViewFolder As System.Windows.Forms.TreeView
    Friend WithEvents CheckBoxSelectChildTreeNode As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Private WithEvents colDepartment As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colLastOrder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents colCheck As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Public WithEvents OptionDelAll As System.Windows.Forms.RadioButton
    Public WithEvents OptionALL As System.Windows.Forms.RadioButton
    Private WithEvents TreeListFolderType As DevExpress.XtraTreeList.TreeList
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents TreeListColumn2 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents TreeListColumn3 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ButtonRightShow As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    'TabControl1.SelectedIndex
    '0:People
    '1:Organize
    '2:Role


End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFolderSetType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFolderSetType))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.TreeViewFolder = New System.Windows.Forms.TreeView()
        Me.CheckBoxSelectChildTreeNode = New System.Windows.Forms.CheckBox()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TabControlRight = New System.Windows.Forms.TabControl()
        Me.TabPageDocType = New System.Windows.Forms.TabPage()
        Me.TvDocType = New System.Windows.Forms.TreeView()
        Me.TabPagePartType = New System.Windows.Forms.TabPage()
        Me.TvPartType = New System.Windows.Forms.TreeView()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.colDepartment = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colLastOrder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colCheck = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RBDocDelAll = New System.Windows.Forms.RadioButton()
        Me.RBDocALL = New System.Windows.Forms.RadioButton()
        Me.RBPartDelALL = New System.Windows.Forms.RadioButton()
        Me.RBPartALL = New System.Windows.Forms.RadioButton()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.TabControlRight.SuspendLayout()
        Me.TabPageDocType.SuspendLayout()
        Me.TabPagePartType.SuspendLayout()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Size = New System.Drawing.Size(647, 429)
        Me.SplitContainer1.SplitterDistance = 285
        Me.SplitContainer1.TabIndex = 0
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
        Me.SplitContainer3.Panel2MinSize = 10
        Me.SplitContainer3.Size = New System.Drawing.Size(285, 429)
        Me.SplitContainer3.SplitterDistance = 389
        Me.SplitContainer3.TabIndex = 3
        '
        'TreeViewFolder
        '
        Me.TreeViewFolder.CheckBoxes = True
        Me.TreeViewFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewFolder.HideSelection = False
        Me.TreeViewFolder.Indent = 21
        Me.TreeViewFolder.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewFolder.Name = "TreeViewFolder"
        Me.TreeViewFolder.Size = New System.Drawing.Size(285, 389)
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
        Me.CheckBoxSelectChildTreeNode.Text = "同时选择子目录"
        Me.CheckBoxSelectChildTreeNode.UseVisualStyleBackColor = True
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
        Me.SplitContainer4.Panel1.Controls.Add(Me.TabControlRight)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.ButtonExit)
        Me.SplitContainer4.Panel2.Controls.Add(Me.ButtonOk)
        Me.SplitContainer4.Size = New System.Drawing.Size(358, 429)
        Me.SplitContainer4.SplitterDistance = 391
        Me.SplitContainer4.TabIndex = 1
        '
        'TabControlRight
        '
        Me.TabControlRight.Controls.Add(Me.TabPageDocType)
        Me.TabControlRight.Controls.Add(Me.TabPagePartType)
        Me.TabControlRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlRight.Location = New System.Drawing.Point(0, 0)
        Me.TabControlRight.Name = "TabControlRight"
        Me.TabControlRight.SelectedIndex = 0
        Me.TabControlRight.Size = New System.Drawing.Size(358, 391)
        Me.TabControlRight.TabIndex = 0
        '
        'TabPageDocType
        '
        Me.TabPageDocType.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageDocType.Controls.Add(Me.RBDocDelAll)
        Me.TabPageDocType.Controls.Add(Me.RBDocALL)
        Me.TabPageDocType.Controls.Add(Me.TvDocType)
        Me.TabPageDocType.Location = New System.Drawing.Point(4, 21)
        Me.TabPageDocType.Name = "TabPageDocType"
        Me.TabPageDocType.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDocType.Size = New System.Drawing.Size(350, 366)
        Me.TabPageDocType.TabIndex = 1
        Me.TabPageDocType.Text = "图档类型"
        '
        'TvDocType
        '
        Me.TvDocType.CheckBoxes = True
        Me.TvDocType.Location = New System.Drawing.Point(3, 27)
        Me.TvDocType.Name = "TvDocType"
        Me.TvDocType.Size = New System.Drawing.Size(344, 336)
        Me.TvDocType.TabIndex = 0
        '
        'TabPagePartType
        '
        Me.TabPagePartType.BackColor = System.Drawing.SystemColors.Control
        Me.TabPagePartType.Controls.Add(Me.RBPartDelALL)
        Me.TabPagePartType.Controls.Add(Me.RBPartALL)
        Me.TabPagePartType.Controls.Add(Me.TvPartType)
        Me.TabPagePartType.Location = New System.Drawing.Point(4, 21)
        Me.TabPagePartType.Name = "TabPagePartType"
        Me.TabPagePartType.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePartType.Size = New System.Drawing.Size(350, 366)
        Me.TabPagePartType.TabIndex = 2
        Me.TabPagePartType.Text = "零件类型"
        '
        'TvPartType
        '
        Me.TvPartType.CheckBoxes = True
        Me.TvPartType.Location = New System.Drawing.Point(3, 27)
        Me.TvPartType.Name = "TvPartType"
        Me.TvPartType.Size = New System.Drawing.Size(344, 338)
        Me.TvPartType.TabIndex = 1
        '
        'ButtonExit
        '
        Me.ButtonExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonExit.Location = New System.Drawing.Point(277, 5)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(73, 25)
        Me.ButtonExit.TabIndex = 7
        Me.ButtonExit.Text = "退出"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(196, 5)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(73, 25)
        Me.ButtonOk.TabIndex = 5
        Me.ButtonOk.Text = "实施"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, ".ico")
        Me.ImageList1.Images.SetKeyName(1, ".ico")
        Me.ImageList1.Images.SetKeyName(2, ".ico")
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
        'RBDocDelAll
        '
        Me.RBDocDelAll.AutoSize = True
        Me.RBDocDelAll.BackColor = System.Drawing.SystemColors.Control
        Me.RBDocDelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBDocDelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBDocDelAll.Location = New System.Drawing.Point(259, 6)
        Me.RBDocDelAll.Name = "RBDocDelAll"
        Me.RBDocDelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBDocDelAll.Size = New System.Drawing.Size(89, 16)
        Me.RBDocDelAll.TabIndex = 22
        Me.RBDocDelAll.TabStop = True
        Me.RBDocDelAll.Text = "撤销全选(F)"
        Me.RBDocDelAll.UseVisualStyleBackColor = False
        '
        'RBDocALL
        '
        Me.RBDocALL.AutoSize = True
        Me.RBDocALL.BackColor = System.Drawing.SystemColors.Control
        Me.RBDocALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBDocALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBDocALL.Location = New System.Drawing.Point(164, 6)
        Me.RBDocALL.Name = "RBDocALL"
        Me.RBDocALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBDocALL.Size = New System.Drawing.Size(89, 16)
        Me.RBDocALL.TabIndex = 21
        Me.RBDocALL.TabStop = True
        Me.RBDocALL.Text = "授权全选(B)"
        Me.RBDocALL.UseVisualStyleBackColor = False
        '
        'RBPartDelALL
        '
        Me.RBPartDelALL.AutoSize = True
        Me.RBPartDelALL.BackColor = System.Drawing.SystemColors.Control
        Me.RBPartDelALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBPartDelALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBPartDelALL.Location = New System.Drawing.Point(259, 6)
        Me.RBPartDelALL.Name = "RBPartDelALL"
        Me.RBPartDelALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBPartDelALL.Size = New System.Drawing.Size(89, 16)
        Me.RBPartDelALL.TabIndex = 24
        Me.RBPartDelALL.TabStop = True
        Me.RBPartDelALL.Text = "撤销全选(F)"
        Me.RBPartDelALL.UseVisualStyleBackColor = False
        '
        'RBPartALL
        '
        Me.RBPartALL.AutoSize = True
        Me.RBPartALL.BackColor = System.Drawing.SystemColors.Control
        Me.RBPartALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.RBPartALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RBPartALL.Location = New System.Drawing.Point(164, 6)
        Me.RBPartALL.Name = "RBPartALL"
        Me.RBPartALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RBPartALL.Size = New System.Drawing.Size(89, 16)
        Me.RBPartALL.TabIndex = 23
        Me.RBPartALL.TabStop = True
        Me.RBPartALL.Text = "授权全选(B)"
        Me.RBPartALL.UseVisualStyleBackColor = False
        '
        'FrmFolderSetType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 429)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FrmFolderSetType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "设置目录绑定文档类型"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.TabControlRight.ResumeLayout(False)
        Me.TabPageDocType.ResumeLayout(False)
        Me.TabPageDocType.PerformLayout()
        Me.TabPagePartType.ResumeLayout(False)
        Me.TabPagePartType.PerformLayout()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControlRight As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDocType As System.Windows.Forms.TabPage
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents TvDocType As System.Windows.Forms.TreeView
    Private WithEvents colDepartment As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colLastOrder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents colCheck As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Public WithEvents TreeViewFolder As System.Windows.Forms.TreeView
    Friend WithEvents CheckBoxSelectChildTreeNode As System.Windows.Forms.CheckBox
    Friend WithEvents TabPagePartType As System.Windows.Forms.TabPage
    Friend WithEvents TvPartType As System.Windows.Forms.TreeView
    Public WithEvents RBDocDelAll As System.Windows.Forms.RadioButton
    Public WithEvents RBDocALL As System.Windows.Forms.RadioButton
    Public WithEvents RBPartDelALL As System.Windows.Forms.RadioButton
    Public WithEvents RBPartALL As System.Windows.Forms.RadioButton

End Class

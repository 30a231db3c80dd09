<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPartConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPartConfig))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.tvModel = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabPagePartClassList = New System.Windows.Forms.TabPage
        Me.ListViewPartType = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.TabPagePartChildClass = New System.Windows.Forms.TabPage
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBoxOrder = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelSecondCharacter = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.CheckBoxIsDefault = New System.Windows.Forms.CheckBox
        Me.TextBoxIdCharacter = New System.Windows.Forms.TextBox
        Me.TextBoxRemarkCharacter = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.LabelFirstCharacter = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxTypeName = New System.Windows.Forms.TextBox
        Me.TabPageClassAttr = New System.Windows.Forms.TabPage
        Me.CustomListViewClassAttribute = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.TabPageChildClassAttr = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.CustomListViewChildClassAttr = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.subPropId = New System.Windows.Forms.ColumnHeader
        Me.subPropName = New System.Windows.Forms.ColumnHeader
        Me.subSelectedProp = New System.Windows.Forms.ColumnHeader
        Me.subOnlyProp = New System.Windows.Forms.ColumnHeader
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Label8 = New System.Windows.Forms.Label
        Me.ButtonSelectAttr = New System.Windows.Forms.Button
        Me.TabPageParaSet = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ButtonSubClassCharacterApply = New System.Windows.Forms.Button
        Me.ComboBoxSecondCharacter = New System.Windows.Forms.ComboBox
        Me.ComboBoxFirstCharacter = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.ContextMenuStripEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuAttributeEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemAttrOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemAttrAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemAttrModify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemAttrDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStripPartClass = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemNewPartClass = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDelPartClass = New System.Windows.Forms.ToolStripMenuItem
        Me.propId = New System.Windows.Forms.ColumnHeader
        Me.propName = New System.Windows.Forms.ColumnHeader
        Me.isSelect = New System.Windows.Forms.ColumnHeader
        Me.Label12 = New System.Windows.Forms.Label
        Me.chkDefault = New System.Windows.Forms.CheckBox
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.lbId = New System.Windows.Forms.Label
        Me.lbName = New System.Windows.Forms.Label
        Me.lbRemark = New System.Windows.Forms.Label
        Me.txtId = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.CboFtp = New System.Windows.Forms.ComboBox
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPagePartClassList.SuspendLayout()
        Me.TabPagePartChildClass.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPageClassAttr.SuspendLayout()
        Me.TabPageChildClassAttr.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabPageParaSet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStripEdit.SuspendLayout()
        Me.ContextMenuAttributeEdit.SuspendLayout()
        Me.ContextMenuStripPartClass.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1028, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonExit.Text = "退出"
        '
        'tvModel
        '
        Me.tvModel.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvModel.HideSelection = False
        Me.tvModel.ImageIndex = 2
        Me.tvModel.ImageList = Me.ImageList1
        Me.tvModel.Location = New System.Drawing.Point(0, 25)
        Me.tvModel.Name = "tvModel"
        Me.tvModel.SelectedImageIndex = 2
        Me.tvModel.Size = New System.Drawing.Size(162, 646)
        Me.tvModel.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tuwendang.ico")
        Me.ImageList1.Images.SetKeyName(1, "tuwendangleixing.ico")
        Me.ImageList1.Images.SetKeyName(2, "零件.jpg")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(162, 25)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 646)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPagePartClassList)
        Me.TabControl.Controls.Add(Me.TabPagePartChildClass)
        Me.TabControl.Controls.Add(Me.TabPageClassAttr)
        Me.TabControl.Controls.Add(Me.TabPageChildClassAttr)
        Me.TabControl.Controls.Add(Me.TabPageParaSet)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl.Location = New System.Drawing.Point(165, 25)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 4
        Me.TabControl.Size = New System.Drawing.Size(863, 646)
        Me.TabControl.TabIndex = 9
        '
        'TabPagePartClassList
        '
        Me.TabPagePartClassList.BackColor = System.Drawing.Color.Transparent
        Me.TabPagePartClassList.Controls.Add(Me.ListViewPartType)
        Me.TabPagePartClassList.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePartClassList.Name = "TabPagePartClassList"
        Me.TabPagePartClassList.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePartClassList.Size = New System.Drawing.Size(855, 620)
        Me.TabPagePartClassList.TabIndex = 16
        Me.TabPagePartClassList.Text = "零件分类"
        Me.TabPagePartClassList.UseVisualStyleBackColor = True
        '
        'ListViewPartType
        '
        Me.ListViewPartType.ContextMenuStrip = Me.ContextMenuStripEdit
        Me.ListViewPartType.AllowColumnReorder = True
        Me.ListViewPartType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewPartType.FullRowSelect = True
        Me.ListViewPartType.GridLines = True
        Me.ListViewPartType.HideSelection = False
        Me.ListViewPartType.Location = New System.Drawing.Point(3, 3)
        Me.ListViewPartType.Name = "ListViewPartType"
        Me.ListViewPartType.Size = New System.Drawing.Size(849, 614)
        Me.ListViewPartType.SmallImageList = Me.ImageList1
        Me.ListViewPartType.Sorted = True
        Me.ListViewPartType.TabIndex = 0
        Me.ListViewPartType.UseCompatibleStateImageBehavior = False
        Me.ListViewPartType.View = System.Windows.Forms.View.Details
        Me.ListViewPartType.VirtualFillListSize = 0
        '
        'TabPagePartChildClass
        '
        Me.TabPagePartChildClass.BackColor = System.Drawing.Color.Transparent
        Me.TabPagePartChildClass.Controls.Add(Me.Label10)
        Me.TabPagePartChildClass.Controls.Add(Me.Label6)
        Me.TabPagePartChildClass.Controls.Add(Me.TextBoxOrder)
        Me.TabPagePartChildClass.Controls.Add(Me.Label3)
        Me.TabPagePartChildClass.Controls.Add(Me.GroupBox2)
        Me.TabPagePartChildClass.Controls.Add(Me.LabelSecondCharacter)
        Me.TabPagePartChildClass.Controls.Add(Me.ButtonOK)
        Me.TabPagePartChildClass.Controls.Add(Me.CheckBoxIsDefault)
        Me.TabPagePartChildClass.Controls.Add(Me.TextBoxIdCharacter)
        Me.TabPagePartChildClass.Controls.Add(Me.TextBoxRemarkCharacter)
        Me.TabPagePartChildClass.Controls.Add(Me.Label7)
        Me.TabPagePartChildClass.Controls.Add(Me.LabelFirstCharacter)
        Me.TabPagePartChildClass.Controls.Add(Me.Label1)
        Me.TabPagePartChildClass.Controls.Add(Me.TextBoxTypeName)
        Me.TabPagePartChildClass.Location = New System.Drawing.Point(4, 22)
        Me.TabPagePartChildClass.Name = "TabPagePartChildClass"
        Me.TabPagePartChildClass.Size = New System.Drawing.Size(855, 620)
        Me.TabPagePartChildClass.TabIndex = 3
        Me.TabPagePartChildClass.Text = "　类"
        Me.TabPagePartChildClass.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(54, 81)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(77, 12)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "第二特征项："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(54, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "第一特征项："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBoxOrder
        '
        Me.TextBoxOrder.Location = New System.Drawing.Point(137, 108)
        Me.TextBoxOrder.Name = "TextBoxOrder"
        Me.TextBoxOrder.Size = New System.Drawing.Size(88, 21)
        Me.TextBoxOrder.TabIndex = 61
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "匹配优先顺序："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(35, 163)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(334, 109)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "提示"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(173, 72)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "注： [代号项/备注项]特征支持" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     通配符‘*’" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     占位符‘?’" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     多个条" & _
            "件以逗号隔开" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     例如： A*,??AB*"
        '
        'LabelSecondCharacter
        '
        Me.LabelSecondCharacter.AutoSize = True
        Me.LabelSecondCharacter.ForeColor = System.Drawing.Color.Red
        Me.LabelSecondCharacter.Location = New System.Drawing.Point(286, 81)
        Me.LabelSecondCharacter.Name = "LabelSecondCharacter"
        Me.LabelSecondCharacter.Size = New System.Drawing.Size(77, 12)
        Me.LabelSecondCharacter.TabIndex = 58
        Me.LabelSecondCharacter.Text = "第二特征项："
        Me.LabelSecondCharacter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(249, 288)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(73, 25)
        Me.ButtonOK.TabIndex = 55
        Me.ButtonOK.Text = "应用"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'CheckBoxIsDefault
        '
        Me.CheckBoxIsDefault.AutoSize = True
        Me.CheckBoxIsDefault.Location = New System.Drawing.Point(137, 140)
        Me.CheckBoxIsDefault.Name = "CheckBoxIsDefault"
        Me.CheckBoxIsDefault.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxIsDefault.TabIndex = 53
        Me.CheckBoxIsDefault.UseVisualStyleBackColor = True
        '
        'TextBoxIdCharacter
        '
        Me.TextBoxIdCharacter.Location = New System.Drawing.Point(137, 49)
        Me.TextBoxIdCharacter.Name = "TextBoxIdCharacter"
        Me.TextBoxIdCharacter.Size = New System.Drawing.Size(143, 21)
        Me.TextBoxIdCharacter.TabIndex = 49
        '
        'TextBoxRemarkCharacter
        '
        Me.TextBoxRemarkCharacter.Location = New System.Drawing.Point(137, 78)
        Me.TextBoxRemarkCharacter.Name = "TextBoxRemarkCharacter"
        Me.TextBoxRemarkCharacter.Size = New System.Drawing.Size(143, 21)
        Me.TextBoxRemarkCharacter.TabIndex = 51
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(66, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "默认分类："
        '
        'LabelFirstCharacter
        '
        Me.LabelFirstCharacter.AutoSize = True
        Me.LabelFirstCharacter.ForeColor = System.Drawing.Color.Red
        Me.LabelFirstCharacter.Location = New System.Drawing.Point(286, 52)
        Me.LabelFirstCharacter.Name = "LabelFirstCharacter"
        Me.LabelFirstCharacter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFirstCharacter.Size = New System.Drawing.Size(77, 12)
        Me.LabelFirstCharacter.TabIndex = 52
        Me.LabelFirstCharacter.Text = "第一特征项："
        Me.LabelFirstCharacter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(67, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "分类标识："
        '
        'TextBoxTypeName
        '
        Me.TextBoxTypeName.Location = New System.Drawing.Point(137, 19)
        Me.TextBoxTypeName.Name = "TextBoxTypeName"
        Me.TextBoxTypeName.Size = New System.Drawing.Size(143, 21)
        Me.TextBoxTypeName.TabIndex = 48
        '
        'TabPageClassAttr
        '
        Me.TabPageClassAttr.BackColor = System.Drawing.Color.Transparent
        Me.TabPageClassAttr.Controls.Add(Me.CustomListViewClassAttribute)
        Me.TabPageClassAttr.Location = New System.Drawing.Point(4, 22)
        Me.TabPageClassAttr.Name = "TabPageClassAttr"
        Me.TabPageClassAttr.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageClassAttr.Size = New System.Drawing.Size(855, 620)
        Me.TabPageClassAttr.TabIndex = 17
        Me.TabPageClassAttr.Text = "类属性"
        Me.TabPageClassAttr.UseVisualStyleBackColor = True
        '
        'CustomListViewClassAttribute
        '
        Me.CustomListViewClassAttribute.AllowColumnReorder = True
        Me.CustomListViewClassAttribute.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomListViewClassAttribute.FullRowSelect = True
        Me.CustomListViewClassAttribute.GridLines = True
        Me.CustomListViewClassAttribute.HideSelection = False
        Me.CustomListViewClassAttribute.Location = New System.Drawing.Point(3, 3)
        Me.CustomListViewClassAttribute.Name = "CustomListViewClassAttribute"
        Me.CustomListViewClassAttribute.Size = New System.Drawing.Size(849, 614)
        Me.CustomListViewClassAttribute.SmallImageList = Me.ImageList1
        Me.CustomListViewClassAttribute.Sorted = True
        Me.CustomListViewClassAttribute.TabIndex = 1
        Me.CustomListViewClassAttribute.UseCompatibleStateImageBehavior = False
        Me.CustomListViewClassAttribute.View = System.Windows.Forms.View.Details
        Me.CustomListViewClassAttribute.VirtualFillListSize = 0
        '
        'TabPageChildClassAttr
        '
        Me.TabPageChildClassAttr.Controls.Add(Me.SplitContainer1)
        Me.TabPageChildClassAttr.Location = New System.Drawing.Point(4, 22)
        Me.TabPageChildClassAttr.Name = "TabPageChildClassAttr"
        Me.TabPageChildClassAttr.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChildClassAttr.Size = New System.Drawing.Size(855, 620)
        Me.TabPageChildClassAttr.TabIndex = 18
        Me.TabPageChildClassAttr.Text = "分类属性"
        Me.TabPageChildClassAttr.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CustomListViewChildClassAttr)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(849, 614)
        Me.SplitContainer1.SplitterDistance = 565
        Me.SplitContainer1.TabIndex = 1
        '
        'CustomListViewChildClassAttr
        '
        Me.CustomListViewChildClassAttr.AllowColumnReorder = True
        Me.CustomListViewChildClassAttr.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.subPropId, Me.subPropName, Me.subSelectedProp, Me.subOnlyProp})
        Me.CustomListViewChildClassAttr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomListViewChildClassAttr.FullRowSelect = True
        Me.CustomListViewChildClassAttr.GridLines = True
        Me.CustomListViewChildClassAttr.Location = New System.Drawing.Point(0, 0)
        Me.CustomListViewChildClassAttr.Name = "CustomListViewChildClassAttr"
        Me.CustomListViewChildClassAttr.Size = New System.Drawing.Size(849, 565)
        Me.CustomListViewChildClassAttr.SmallImageList = Me.ImageList1
        Me.CustomListViewChildClassAttr.Sorted = True
        Me.CustomListViewChildClassAttr.TabIndex = 0
        Me.CustomListViewChildClassAttr.UseCompatibleStateImageBehavior = False
        Me.CustomListViewChildClassAttr.View = System.Windows.Forms.View.Details
        Me.CustomListViewChildClassAttr.VirtualFillListSize = 0
        '
        'subPropId
        '
        Me.subPropId.Text = "代号"
        Me.subPropId.Width = 141
        '
        'subPropName
        '
        Me.subPropName.Text = "名称"
        Me.subPropName.Width = 130
        '
        'subSelectedProp
        '
        Me.subSelectedProp.Text = "选择属性"
        Me.subSelectedProp.Width = 149
        '
        'subOnlyProp
        '
        Me.subOnlyProp.Text = "选择敏感属性"
        Me.subOnlyProp.Width = 121
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label8)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ButtonSelectAttr)
        Me.SplitContainer2.Size = New System.Drawing.Size(849, 45)
        Me.SplitContainer2.SplitterDistance = 724
        Me.SplitContainer2.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(3, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(317, 12)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "说明：双击行可以改变属性是否选择（系统属性不能修改）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ButtonSelectAttr
        '
        Me.ButtonSelectAttr.Location = New System.Drawing.Point(39, 12)
        Me.ButtonSelectAttr.Name = "ButtonSelectAttr"
        Me.ButtonSelectAttr.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSelectAttr.TabIndex = 2
        Me.ButtonSelectAttr.Text = "应用"
        Me.ButtonSelectAttr.UseVisualStyleBackColor = True
        '
        'TabPageParaSet
        '
        Me.TabPageParaSet.Controls.Add(Me.GroupBox1)
        Me.TabPageParaSet.Location = New System.Drawing.Point(4, 22)
        Me.TabPageParaSet.Name = "TabPageParaSet"
        Me.TabPageParaSet.Size = New System.Drawing.Size(855, 620)
        Me.TabPageParaSet.TabIndex = 19
        Me.TabPageParaSet.Text = "参数设置"
        Me.TabPageParaSet.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonSubClassCharacterApply)
        Me.GroupBox1.Controls.Add(Me.ComboBoxSecondCharacter)
        Me.GroupBox1.Controls.Add(Me.ComboBoxFirstCharacter)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(525, 182)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "分类特征项对应"
        '
        'ButtonSubClassCharacterApply
        '
        Me.ButtonSubClassCharacterApply.Location = New System.Drawing.Point(213, 133)
        Me.ButtonSubClassCharacterApply.Name = "ButtonSubClassCharacterApply"
        Me.ButtonSubClassCharacterApply.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSubClassCharacterApply.TabIndex = 4
        Me.ButtonSubClassCharacterApply.Text = "应用"
        Me.ButtonSubClassCharacterApply.UseVisualStyleBackColor = True
        '
        'ComboBoxSecondCharacter
        '
        Me.ComboBoxSecondCharacter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSecondCharacter.FormattingEnabled = True
        Me.ComboBoxSecondCharacter.Location = New System.Drawing.Point(118, 69)
        Me.ComboBoxSecondCharacter.Name = "ComboBoxSecondCharacter"
        Me.ComboBoxSecondCharacter.Size = New System.Drawing.Size(170, 20)
        Me.ComboBoxSecondCharacter.TabIndex = 3
        '
        'ComboBoxFirstCharacter
        '
        Me.ComboBoxFirstCharacter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFirstCharacter.FormattingEnabled = True
        Me.ComboBoxFirstCharacter.Location = New System.Drawing.Point(118, 34)
        Me.ComboBoxFirstCharacter.Name = "ComboBoxFirstCharacter"
        Me.ComboBoxFirstCharacter.Size = New System.Drawing.Size(170, 20)
        Me.ComboBoxFirstCharacter.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(35, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 12)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "第二特征项："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(35, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "第一特征项："
        '
        'ContextMenuStripEdit
        '
        Me.ContextMenuStripEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.AddToolStripMenuItem, Me.ModifyToolStripMenuItem, Me.DelToolStripMenuItem})
        Me.ContextMenuStripEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuStripEdit.Size = New System.Drawing.Size(95, 98)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.OpenToolStripMenuItem.Text = "查看"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(91, 6)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.AddToolStripMenuItem.Text = "增加"
        '
        'ModifyToolStripMenuItem
        '
        Me.ModifyToolStripMenuItem.Name = "ModifyToolStripMenuItem"
        Me.ModifyToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.ModifyToolStripMenuItem.Text = "修改"
        '
        'DelToolStripMenuItem
        '
        Me.DelToolStripMenuItem.Name = "DelToolStripMenuItem"
        Me.DelToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.DelToolStripMenuItem.Text = "删除"
        '
        'ContextMenuAttributeEdit
        '
        Me.ContextMenuAttributeEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemAttrOpen, Me.ToolStripSeparator5, Me.ToolStripMenuItemAttrAdd, Me.ToolStripMenuItemAttrModify, Me.ToolStripMenuItemAttrDel})
        Me.ContextMenuAttributeEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuAttributeEdit.Size = New System.Drawing.Size(153, 120)
        '
        'ToolStripMenuItemAttrOpen
        '
        Me.ToolStripMenuItemAttrOpen.Name = "ToolStripMenuItemAttrOpen"
        Me.ToolStripMenuItemAttrOpen.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemAttrOpen.Text = "查看"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        'ToolStripMenuItemAttrAdd
        '
        Me.ToolStripMenuItemAttrAdd.Name = "ToolStripMenuItemAttrAdd"
        Me.ToolStripMenuItemAttrAdd.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemAttrAdd.Text = "增加"
        '
        'ToolStripMenuItemAttrModify
        '
        Me.ToolStripMenuItemAttrModify.Name = "ToolStripMenuItemAttrModify"
        Me.ToolStripMenuItemAttrModify.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemAttrModify.Text = "修改"
        '
        'ToolStripMenuItemAttrDel
        '
        Me.ToolStripMenuItemAttrDel.Name = "ToolStripMenuItemAttrDel"
        Me.ToolStripMenuItemAttrDel.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItemAttrDel.Text = "删除"
        '
        'ContextMenuStripPartClass
        '
        Me.ContextMenuStripPartClass.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNewPartClass, Me.ToolStripMenuItemDelPartClass})
        Me.ContextMenuStripPartClass.Name = "cms"
        Me.ContextMenuStripPartClass.Size = New System.Drawing.Size(143, 48)
        '
        'ToolStripMenuItemNewPartClass
        '
        Me.ToolStripMenuItemNewPartClass.Name = "ToolStripMenuItemNewPartClass"
        Me.ToolStripMenuItemNewPartClass.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemNewPartClass.Text = "新建零件分类"
        '
        'ToolStripMenuItemDelPartClass
        '
        Me.ToolStripMenuItemDelPartClass.Name = "ToolStripMenuItemDelPartClass"
        Me.ToolStripMenuItemDelPartClass.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripMenuItemDelPartClass.Text = "删除零件分类"
        '
        'propId
        '
        Me.propId.DisplayIndex = 0
        Me.propId.Text = "代号"
        Me.propId.Width = 141
        '
        'propName
        '
        Me.propName.DisplayIndex = 1
        Me.propName.Text = "名称"
        Me.propName.Width = 130
        '
        'isSelect
        '
        Me.isSelect.DisplayIndex = 2
        Me.isSelect.Text = "是否显示"
        Me.isSelect.Width = 149
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(26, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(136, 72)
        Me.Label12.TabIndex = 91
        '
        'chkDefault
        '
        Me.chkDefault.Location = New System.Drawing.Point(0, 0)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(104, 24)
        Me.chkDefault.TabIndex = 0
        '
        'txtRemark
        '
        Me.txtRemark.AcceptsReturn = True
        Me.txtRemark.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemark.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRemark.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRemark.Location = New System.Drawing.Point(109, 100)
        Me.txtRemark.MaxLength = 0
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRemark.Size = New System.Drawing.Size(229, 21)
        Me.txtRemark.TabIndex = 187
        '
        'lbId
        '
        Me.lbId.AutoSize = True
        Me.lbId.BackColor = System.Drawing.SystemColors.Control
        Me.lbId.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbId.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbId.Location = New System.Drawing.Point(15, 39)
        Me.lbId.Name = "lbId"
        Me.lbId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbId.Size = New System.Drawing.Size(77, 12)
        Me.lbId.TabIndex = 58
        '
        'lbName
        '
        Me.lbName.AutoSize = True
        Me.lbName.BackColor = System.Drawing.SystemColors.Control
        Me.lbName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbName.Location = New System.Drawing.Point(15, 71)
        Me.lbName.Name = "lbName"
        Me.lbName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbName.Size = New System.Drawing.Size(77, 12)
        Me.lbName.TabIndex = 59
        '
        'lbRemark
        '
        Me.lbRemark.AutoSize = True
        Me.lbRemark.BackColor = System.Drawing.SystemColors.Control
        Me.lbRemark.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbRemark.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbRemark.Location = New System.Drawing.Point(15, 105)
        Me.lbRemark.Name = "lbRemark"
        Me.lbRemark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbRemark.Size = New System.Drawing.Size(77, 12)
        Me.lbRemark.TabIndex = 60
        '
        'txtId
        '
        Me.txtId.AcceptsReturn = True
        Me.txtId.BackColor = System.Drawing.SystemColors.Window
        Me.txtId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtId.Location = New System.Drawing.Point(109, 35)
        Me.txtId.MaxLength = 0
        Me.txtId.Name = "txtId"
        Me.txtId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtId.Size = New System.Drawing.Size(229, 21)
        Me.txtId.TabIndex = 61
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.Location = New System.Drawing.Point(109, 68)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(229, 21)
        Me.txtName.TabIndex = 62
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 188
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(27, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 190
        '
        'CboFtp
        '
        Me.CboFtp.Location = New System.Drawing.Point(0, 0)
        Me.CboFtp.Name = "CboFtp"
        Me.CboFtp.Size = New System.Drawing.Size(121, 20)
        Me.CboFtp.TabIndex = 0
        '
        'FrmPartConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 671)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.tvModel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmPartConfig"
        Me.Text = "零件类定义"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.TabPagePartClassList.ResumeLayout(False)
        Me.TabPagePartChildClass.ResumeLayout(False)
        Me.TabPagePartChildClass.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPageClassAttr.ResumeLayout(False)
        Me.TabPageChildClassAttr.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabPageParaSet.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStripEdit.ResumeLayout(False)
        Me.ContextMenuAttributeEdit.ResumeLayout(False)
        Me.ContextMenuStripPartClass.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tvModel As System.Windows.Forms.TreeView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Public WithEvents TabControl As System.Windows.Forms.TabControl
    Public WithEvents TabPagePartChildClass As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabPagePartClassList As System.Windows.Forms.TabPage
    Friend WithEvents ListViewPartType As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ContextMenuStripEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPageClassAttr As System.Windows.Forms.TabPage
    Friend WithEvents CustomListViewClassAttribute As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ContextMenuAttributeEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemAttrOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemAttrAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAttrModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAttrDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBoxOrder As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelSecondCharacter As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents CheckBoxIsDefault As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxIdCharacter As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRemarkCharacter As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelFirstCharacter As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTypeName As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStripPartClass As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemNewPartClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelPartClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents propId As System.Windows.Forms.ColumnHeader
    Friend WithEvents propName As System.Windows.Forms.ColumnHeader
    Friend WithEvents isSelect As System.Windows.Forms.ColumnHeader
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents chkDefault As System.Windows.Forms.CheckBox
    Public WithEvents txtRemark As System.Windows.Forms.TextBox
    Public WithEvents lbId As System.Windows.Forms.Label
    Public WithEvents lbName As System.Windows.Forms.Label
    Public WithEvents lbRemark As System.Windows.Forms.Label
    Public WithEvents txtId As System.Windows.Forms.TextBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboFtp As System.Windows.Forms.ComboBox
    Friend WithEvents TabPageChildClassAttr As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CustomListViewChildClassAttr As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents subPropId As System.Windows.Forms.ColumnHeader
    Friend WithEvents subPropName As System.Windows.Forms.ColumnHeader
    Friend WithEvents subSelectedProp As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectAttr As System.Windows.Forms.Button
    Friend WithEvents subOnlyProp As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPageParaSet As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSecondCharacter As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFirstCharacter As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSubClassCharacterApply As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class

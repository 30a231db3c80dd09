<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmComponentAccessRight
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
        Me.cmdCancelRight = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.FraObj = New System.Windows.Forms.GroupBox()
        Me.cmdType = New System.Windows.Forms.Button()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TvPs = New Evvovo.FenmeNo.UIL.Common.CustomProductTreeView()
        Me.LvPs = New System.Windows.Forms.ListView()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.CobViewtype = New System.Windows.Forms.ComboBox()
        Me.LblViewtype = New System.Windows.Forms.Label()
        Me.FraActor = New System.Windows.Forms.GroupBox()
        Me.lvActors = New System.Windows.Forms.ListView()
        Me._lvActors_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._lvActors_ColumnHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.FraSelActor = New System.Windows.Forms.GroupBox()
        Me.cmdPerson = New System.Windows.Forms.Button()
        Me.txtPerson = New System.Windows.Forms.TextBox()
        Me.FraSetRight = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.optDocRetractAll = New System.Windows.Forms.RadioButton()
        Me.optDocGrantAll = New System.Windows.Forms.RadioButton()
        Me.LvDoc = New System.Windows.Forms.ListView()
        Me.DTRight = New System.Windows.Forms.DateTimePicker()
        Me.chkDate = New System.Windows.Forms.CheckBox()
        Me.lvPart = New System.Windows.Forms.ListView()
        Me.optRetractAll = New System.Windows.Forms.RadioButton()
        Me.optGrantAll = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.FraObj.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.FraActor.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.FraSelActor.SuspendLayout()
        Me.FraSetRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancelRight
        '
        Me.cmdCancelRight.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelRight.Location = New System.Drawing.Point(458, 462)
        Me.cmdCancelRight.Name = "cmdCancelRight"
        Me.cmdCancelRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelRight.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancelRight.TabIndex = 28
        Me.cmdCancelRight.Text = "取消授权"
        Me.cmdCancelRight.UseVisualStyleBackColor = False
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(542, 462)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 27
        Me.cmdApply.Text = "授权生效"
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(626, 462)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = "退出(&X)"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Size = New System.Drawing.Size(700, 453)
        Me.SplitContainer2.SplitterDistance = 349
        Me.SplitContainer2.TabIndex = 30
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.FraObj)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.FraActor)
        Me.SplitContainer3.Size = New System.Drawing.Size(349, 453)
        Me.SplitContainer3.SplitterDistance = 224
        Me.SplitContainer3.TabIndex = 0
        '
        'FraObj
        '
        Me.FraObj.BackColor = System.Drawing.SystemColors.Control
        Me.FraObj.Controls.Add(Me.cmdType)
        Me.FraObj.Controls.Add(Me.txtType)
        Me.FraObj.Controls.Add(Me.Label2)
        Me.FraObj.Controls.Add(Me.SplitContainer1)
        Me.FraObj.Controls.Add(Me.chkAll)
        Me.FraObj.Controls.Add(Me.CobViewtype)
        Me.FraObj.Controls.Add(Me.LblViewtype)
        Me.FraObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FraObj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraObj.Location = New System.Drawing.Point(0, 0)
        Me.FraObj.Name = "FraObj"
        Me.FraObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraObj.Size = New System.Drawing.Size(349, 224)
        Me.FraObj.TabIndex = 10
        Me.FraObj.TabStop = False
        Me.FraObj.Text = "构造"
        '
        'cmdType
        '
        Me.cmdType.Location = New System.Drawing.Point(309, 195)
        Me.cmdType.Name = "cmdType"
        Me.cmdType.Size = New System.Drawing.Size(38, 20)
        Me.cmdType.TabIndex = 6
        Me.cmdType.Text = "..."
        Me.cmdType.UseVisualStyleBackColor = True
        '
        'txtType
        '
        Me.txtType.Enabled = False
        Me.txtType.Location = New System.Drawing.Point(78, 194)
        Me.txtType.Name = "txtType"
        Me.txtType.Size = New System.Drawing.Size(225, 21)
        Me.txtType.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 199)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "过滤类型"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 42)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TvPs)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LvPs)
        Me.SplitContainer1.Size = New System.Drawing.Size(341, 146)
        Me.SplitContainer1.SplitterDistance = 139
        Me.SplitContainer1.TabIndex = 3
        '
        'TvPs
        '
        Me.TvPs.AllowExpand = False
        Me.TvPs.AttrSet = Nothing
        Me.TvPs.AttrSortSet = Nothing
        Me.TvPs.CheckStructure = False
        Me.TvPs.DocId = Nothing
        Me.TvPs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvPs.DocType = 0
        Me.TvPs.EffectiveDate = Nothing
        Me.TvPs.ImageIndex = 0
        Me.TvPs.IsCfg = False
        Me.TvPs.IsCheckbox = False
        Me.TvPs.IsDate = False
        Me.TvPs.IsProduct = False
        Me.TvPs.Location = New System.Drawing.Point(0, 0)
        Me.TvPs.Name = "TvPs"
        Me.TvPs.ObjCfg = Nothing
        Me.TvPs.ProductCode = Nothing
        Me.TvPs.ProductId = Nothing
        Me.TvPs.RootPart = Nothing
        Me.TvPs.SelectedImageIndex = 0
        Me.TvPs.Size = New System.Drawing.Size(139, 146)
        Me.TvPs.TabIndex = 0
        Me.TvPs.ViewType = 0
        '
        'LvPs
        '
        Me.LvPs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvPs.FullRowSelect = True
        Me.LvPs.Location = New System.Drawing.Point(0, 0)
        Me.LvPs.Name = "LvPs"
        Me.LvPs.Size = New System.Drawing.Size(198, 146)
        Me.LvPs.TabIndex = 0
        Me.LvPs.UseCompatibleStateImageBehavior = False
        Me.LvPs.View = System.Windows.Forms.View.Details
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(275, 20)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(72, 16)
        Me.chkAll.TabIndex = 2
        Me.chkAll.Text = "全部选择"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'CobViewtype
        '
        Me.CobViewtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CobViewtype.FormattingEnabled = True
        Me.CobViewtype.Location = New System.Drawing.Point(78, 16)
        Me.CobViewtype.Name = "CobViewtype"
        Me.CobViewtype.Size = New System.Drawing.Size(116, 20)
        Me.CobViewtype.TabIndex = 1
        '
        'LblViewtype
        '
        Me.LblViewtype.AutoSize = True
        Me.LblViewtype.Location = New System.Drawing.Point(7, 19)
        Me.LblViewtype.Name = "LblViewtype"
        Me.LblViewtype.Size = New System.Drawing.Size(65, 12)
        Me.LblViewtype.TabIndex = 0
        Me.LblViewtype.Text = "视图类型："
        '
        'FraActor
        '
        Me.FraActor.BackColor = System.Drawing.SystemColors.Control
        Me.FraActor.Controls.Add(Me.lvActors)
        Me.FraActor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FraActor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraActor.Location = New System.Drawing.Point(0, 0)
        Me.FraActor.Name = "FraActor"
        Me.FraActor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraActor.Size = New System.Drawing.Size(349, 225)
        Me.FraActor.TabIndex = 11
        Me.FraActor.TabStop = False
        Me.FraActor.Text = "已授权用户"
        '
        'lvActors
        '
        Me.lvActors.BackColor = System.Drawing.SystemColors.Window
        Me.lvActors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvActors_ColumnHeader_1, Me._lvActors_ColumnHeader_2})
        Me.lvActors.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvActors.FullRowSelect = True
        Me.lvActors.HideSelection = False
        Me.lvActors.Location = New System.Drawing.Point(6, 20)
        Me.lvActors.Name = "lvActors"
        Me.lvActors.Size = New System.Drawing.Size(341, 199)
        Me.lvActors.TabIndex = 0
        Me.lvActors.UseCompatibleStateImageBehavior = False
        Me.lvActors.View = System.Windows.Forms.View.Details
        '
        '_lvActors_ColumnHeader_1
        '
        Me._lvActors_ColumnHeader_1.Text = "用户代码"
        Me._lvActors_ColumnHeader_1.Width = 162
        '
        '_lvActors_ColumnHeader_2
        '
        Me._lvActors_ColumnHeader_2.Text = "用户名称"
        Me._lvActors_ColumnHeader_2.Width = 170
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.FraSelActor)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.FraSetRight)
        Me.SplitContainer4.Size = New System.Drawing.Size(347, 453)
        Me.SplitContainer4.SplitterDistance = 57
        Me.SplitContainer4.TabIndex = 0
        '
        'FraSelActor
        '
        Me.FraSelActor.BackColor = System.Drawing.SystemColors.Control
        Me.FraSelActor.Controls.Add(Me.cmdPerson)
        Me.FraSelActor.Controls.Add(Me.txtPerson)
        Me.FraSelActor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FraSelActor.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraSelActor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraSelActor.Location = New System.Drawing.Point(0, 0)
        Me.FraSelActor.Name = "FraSelActor"
        Me.FraSelActor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraSelActor.Size = New System.Drawing.Size(347, 57)
        Me.FraSelActor.TabIndex = 30
        Me.FraSelActor.TabStop = False
        Me.FraSelActor.Text = "选择设置权限的用户/组"
        '
        'cmdPerson
        '
        Me.cmdPerson.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPerson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPerson.Location = New System.Drawing.Point(296, 18)
        Me.cmdPerson.Name = "cmdPerson"
        Me.cmdPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPerson.Size = New System.Drawing.Size(33, 20)
        Me.cmdPerson.TabIndex = 11
        Me.cmdPerson.Text = "..."
        Me.cmdPerson.UseVisualStyleBackColor = False
        '
        'txtPerson
        '
        Me.txtPerson.AcceptsReturn = True
        Me.txtPerson.BackColor = System.Drawing.SystemColors.Window
        Me.txtPerson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPerson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPerson.Location = New System.Drawing.Point(10, 20)
        Me.txtPerson.MaxLength = 0
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.ReadOnly = True
        Me.txtPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPerson.Size = New System.Drawing.Size(280, 21)
        Me.txtPerson.TabIndex = 10
        '
        'FraSetRight
        '
        Me.FraSetRight.BackColor = System.Drawing.SystemColors.Control
        Me.FraSetRight.Controls.Add(Me.Label4)
        Me.FraSetRight.Controls.Add(Me.Label3)
        Me.FraSetRight.Controls.Add(Me.optDocRetractAll)
        Me.FraSetRight.Controls.Add(Me.optDocGrantAll)
        Me.FraSetRight.Controls.Add(Me.LvDoc)
        Me.FraSetRight.Controls.Add(Me.DTRight)
        Me.FraSetRight.Controls.Add(Me.chkDate)
        Me.FraSetRight.Controls.Add(Me.lvPart)
        Me.FraSetRight.Controls.Add(Me.optRetractAll)
        Me.FraSetRight.Controls.Add(Me.optGrantAll)
        Me.FraSetRight.Controls.Add(Me.Label1)
        Me.FraSetRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FraSetRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraSetRight.Location = New System.Drawing.Point(0, 0)
        Me.FraSetRight.Name = "FraSetRight"
        Me.FraSetRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraSetRight.Size = New System.Drawing.Size(347, 392)
        Me.FraSetRight.TabIndex = 12
        Me.FraSetRight.TabStop = False
        Me.FraSetRight.Text = "权限设置"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(173, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "文档访问权限："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "部件访问权限："
        '
        'optDocRetractAll
        '
        Me.optDocRetractAll.AutoSize = True
        Me.optDocRetractAll.BackColor = System.Drawing.SystemColors.Control
        Me.optDocRetractAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDocRetractAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDocRetractAll.Location = New System.Drawing.Point(250, 38)
        Me.optDocRetractAll.Name = "optDocRetractAll"
        Me.optDocRetractAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDocRetractAll.Size = New System.Drawing.Size(71, 16)
        Me.optDocRetractAll.TabIndex = 28
        Me.optDocRetractAll.TabStop = True
        Me.optDocRetractAll.Text = "全部取消"
        Me.optDocRetractAll.UseVisualStyleBackColor = False
        '
        'optDocGrantAll
        '
        Me.optDocGrantAll.AutoSize = True
        Me.optDocGrantAll.BackColor = System.Drawing.SystemColors.Control
        Me.optDocGrantAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDocGrantAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDocGrantAll.Location = New System.Drawing.Point(173, 38)
        Me.optDocGrantAll.Name = "optDocGrantAll"
        Me.optDocGrantAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDocGrantAll.Size = New System.Drawing.Size(71, 16)
        Me.optDocGrantAll.TabIndex = 27
        Me.optDocGrantAll.TabStop = True
        Me.optDocGrantAll.Text = "全部设置"
        Me.optDocGrantAll.UseVisualStyleBackColor = False
        '
        'LvDoc
        '
        Me.LvDoc.BackColor = System.Drawing.SystemColors.Window
        Me.LvDoc.CheckBoxes = True
        Me.LvDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LvDoc.Location = New System.Drawing.Point(173, 60)
        Me.LvDoc.Name = "LvDoc"
        Me.LvDoc.Size = New System.Drawing.Size(160, 299)
        Me.LvDoc.TabIndex = 26
        Me.LvDoc.UseCompatibleStateImageBehavior = False
        Me.LvDoc.View = System.Windows.Forms.View.List
        '
        'DTRight
        '
        Me.DTRight.Location = New System.Drawing.Point(205, 366)
        Me.DTRight.Name = "DTRight"
        Me.DTRight.Size = New System.Drawing.Size(124, 21)
        Me.DTRight.TabIndex = 25
        Me.DTRight.Visible = False
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.BackColor = System.Drawing.SystemColors.Control
        Me.chkDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDate.Location = New System.Drawing.Point(8, 369)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDate.Size = New System.Drawing.Size(72, 16)
        Me.chkDate.TabIndex = 22
        Me.chkDate.Text = "有效期至"
        Me.chkDate.UseVisualStyleBackColor = False
        '
        'lvPart
        '
        Me.lvPart.BackColor = System.Drawing.SystemColors.Window
        Me.lvPart.CheckBoxes = True
        Me.lvPart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvPart.Location = New System.Drawing.Point(7, 60)
        Me.lvPart.Name = "lvPart"
        Me.lvPart.Size = New System.Drawing.Size(160, 299)
        Me.lvPart.TabIndex = 6
        Me.lvPart.UseCompatibleStateImageBehavior = False
        Me.lvPart.View = System.Windows.Forms.View.List
        '
        'optRetractAll
        '
        Me.optRetractAll.AutoSize = True
        Me.optRetractAll.BackColor = System.Drawing.SystemColors.Control
        Me.optRetractAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRetractAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRetractAll.Location = New System.Drawing.Point(85, 38)
        Me.optRetractAll.Name = "optRetractAll"
        Me.optRetractAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRetractAll.Size = New System.Drawing.Size(71, 16)
        Me.optRetractAll.TabIndex = 2
        Me.optRetractAll.TabStop = True
        Me.optRetractAll.Text = "全部取消"
        Me.optRetractAll.UseVisualStyleBackColor = False
        '
        'optGrantAll
        '
        Me.optGrantAll.AutoSize = True
        Me.optGrantAll.BackColor = System.Drawing.SystemColors.Control
        Me.optGrantAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGrantAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGrantAll.Location = New System.Drawing.Point(7, 38)
        Me.optGrantAll.Name = "optGrantAll"
        Me.optGrantAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGrantAll.Size = New System.Drawing.Size(71, 16)
        Me.optGrantAll.TabIndex = 1
        Me.optGrantAll.TabStop = True
        Me.optGrantAll.Text = "全部设置"
        Me.optGrantAll.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(110, 370)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "完全有效期至："
        Me.Label1.Visible = False
        '
        'FrmComponentAccessRight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(711, 499)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.cmdCancelRight)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmComponentAccessRight"
        Me.Text = "部件授权"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.FraObj.ResumeLayout(False)
        Me.FraObj.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.FraActor.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.FraSelActor.ResumeLayout(False)
        Me.FraSelActor.PerformLayout()
        Me.FraSetRight.ResumeLayout(False)
        Me.FraSetRight.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancelRight As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Public WithEvents FraActor As System.Windows.Forms.GroupBox
    Public WithEvents lvActors As System.Windows.Forms.ListView
    Public WithEvents _lvActors_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lvActors_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents FraObj As System.Windows.Forms.GroupBox
    Friend WithEvents cmdType As System.Windows.Forms.Button
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TvPs As Evvovo.FenmeNo.UIL.Common.CustomProductTreeView
    Friend WithEvents LvPs As System.Windows.Forms.ListView
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents CobViewtype As System.Windows.Forms.ComboBox
    Friend WithEvents LblViewtype As System.Windows.Forms.Label
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Public WithEvents FraSelActor As System.Windows.Forms.GroupBox
    Public WithEvents cmdPerson As System.Windows.Forms.Button
    Public WithEvents txtPerson As System.Windows.Forms.TextBox
    Public WithEvents FraSetRight As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents optDocRetractAll As System.Windows.Forms.RadioButton
    Public WithEvents optDocGrantAll As System.Windows.Forms.RadioButton
    Public WithEvents LvDoc As System.Windows.Forms.ListView
    Friend WithEvents DTRight As System.Windows.Forms.DateTimePicker
    Public WithEvents chkDate As System.Windows.Forms.CheckBox
    Public WithEvents lvPart As System.Windows.Forms.ListView
    Public WithEvents optRetractAll As System.Windows.Forms.RadioButton
    Public WithEvents optGrantAll As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRoleAssign
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents imlToolbarIcons As System.Windows.Forms.ImageList
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    '注意: 以下过程是 Windows 窗体设计器所必需的
    'Windows 窗体设计器可以修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRoleAssign))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imlToolbarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.lvUser = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.fraRoleSelect = New System.Windows.Forms.GroupBox
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.lvDes = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.lvSou = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraRoleSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlToolbarIcons
        '
        Me.imlToolbarIcons.ImageStream = CType(resources.GetObject("imlToolbarIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolbarIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imlToolbarIcons.Images.SetKeyName(0, "Cut")
        Me.imlToolbarIcons.Images.SetKeyName(1, "Copy")
        Me.imlToolbarIcons.Images.SetKeyName(2, "Paste")
        Me.imlToolbarIcons.Images.SetKeyName(3, "Delete")
        Me.imlToolbarIcons.Images.SetKeyName(4, "Properties")
        Me.imlToolbarIcons.Images.SetKeyName(5, "")
        Me.imlToolbarIcons.Images.SetKeyName(6, "")
        Me.imlToolbarIcons.Images.SetKeyName(7, "View Large Icons")
        Me.imlToolbarIcons.Images.SetKeyName(8, "View Small Icons")
        Me.imlToolbarIcons.Images.SetKeyName(9, "View List")
        Me.imlToolbarIcons.Images.SetKeyName(10, "View Details")
        Me.imlToolbarIcons.Images.SetKeyName(11, "vicemanager")
        Me.imlToolbarIcons.Images.SetKeyName(12, "manager")
        Me.imlToolbarIcons.Images.SetKeyName(13, "org")
        Me.imlToolbarIcons.Images.SetKeyName(14, "neworg")
        Me.imlToolbarIcons.Images.SetKeyName(15, "delorg")
        Me.imlToolbarIcons.Images.SetKeyName(16, "enterprise")
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(604, 449)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 6
        Me.cmdApply.Text = ""
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(521, 449)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(438, 449)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = ""
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 5)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Frame1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.fraRoleSelect)
        Me.SplitContainer1.Size = New System.Drawing.Size(671, 438)
        Me.SplitContainer1.SplitterDistance = 223
        Me.SplitContainer1.TabIndex = 11
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lvUser)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(671, 223)
        Me.Frame1.TabIndex = 12
        Me.Frame1.TabStop = False
        Me.Frame1.Text = ""
        '
        'lvUser
        '
        Me.lvUser.AllowColumnReorder = True
        Me.lvUser.BackColor = System.Drawing.SystemColors.Window
        Me.lvUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvUser.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvUser.FullRowSelect = True
        Me.lvUser.HideSelection = False
        Me.lvUser.Location = New System.Drawing.Point(3, 17)
        Me.lvUser.Name = "lvUser"
        Me.lvUser.Size = New System.Drawing.Size(665, 203)
        Me.lvUser.Sorted = True
        Me.lvUser.TabIndex = 11
        Me.lvUser.UseCompatibleStateImageBehavior = False
        Me.lvUser.View = System.Windows.Forms.View.Details
        Me.lvUser.VirtualFillListSize = 0
        '
        'fraRoleSelect
        '
        Me.fraRoleSelect.BackColor = System.Drawing.SystemColors.Control
        Me.fraRoleSelect.Controls.Add(Me.cmdRemove)
        Me.fraRoleSelect.Controls.Add(Me.cmdAdd)
        Me.fraRoleSelect.Controls.Add(Me.lvDes)
        Me.fraRoleSelect.Controls.Add(Me.lvSou)
        Me.fraRoleSelect.Controls.Add(Me.Label2)
        Me.fraRoleSelect.Controls.Add(Me.Label1)
        Me.fraRoleSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraRoleSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRoleSelect.Location = New System.Drawing.Point(0, 0)
        Me.fraRoleSelect.Name = "fraRoleSelect"
        Me.fraRoleSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRoleSelect.Size = New System.Drawing.Size(671, 211)
        Me.fraRoleSelect.TabIndex = 8
        Me.fraRoleSelect.TabStop = False
        Me.fraRoleSelect.Text = ""
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemove.Location = New System.Drawing.Point(315, 121)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(44, 25)
        Me.cmdRemove.TabIndex = 2
        Me.cmdRemove.Text = "<<"
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(315, 65)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(44, 25)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = ">>"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'lvDes
        '
        Me.lvDes.AllowColumnReorder = True
        Me.lvDes.BackColor = System.Drawing.SystemColors.Window
        Me.lvDes.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvDes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvDes.FullRowSelect = True
        Me.lvDes.HideSelection = False
        Me.lvDes.Location = New System.Drawing.Point(379, 33)
        Me.lvDes.Name = "lvDes"
        Me.lvDes.Size = New System.Drawing.Size(286, 164)
        Me.lvDes.Sorted = True
        Me.lvDes.TabIndex = 3
        Me.lvDes.UseCompatibleStateImageBehavior = False
        Me.lvDes.View = System.Windows.Forms.View.Details
        Me.lvDes.VirtualFillListSize = 0
        '
        'lvSou
        '
        Me.lvSou.AllowColumnReorder = True
        Me.lvSou.BackColor = System.Drawing.SystemColors.Window
        Me.lvSou.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvSou.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvSou.FullRowSelect = True
        Me.lvSou.HideSelection = False
        Me.lvSou.Location = New System.Drawing.Point(3, 33)
        Me.lvSou.Name = "lvSou"
        Me.lvSou.Size = New System.Drawing.Size(286, 164)
        Me.lvSou.Sorted = True
        Me.lvSou.TabIndex = 0
        Me.lvSou.UseCompatibleStateImageBehavior = False
        Me.lvSou.View = System.Windows.Forms.View.Details
        Me.lvSou.VirtualFillListSize = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(377, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 19)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = ""
        '
        'FrmRoleAssign
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(185, 251)
        Me.Name = "FrmRoleAssign"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraRoleSelect.ResumeLayout(False)
        Me.fraRoleSelect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents fraRoleSelect As System.Windows.Forms.GroupBox
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lvUser As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents lvDes As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents lvSou As Evvovo.FenmeNo.BRL.UserControl.CustomListView
End Class

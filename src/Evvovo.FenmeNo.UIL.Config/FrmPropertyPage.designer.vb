<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPropertyPage
    Inherits System.Windows.Forms.Form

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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdDel = New System.Windows.Forms.Button
        Me.cmdPageUp = New System.Windows.Forms.Button
        Me.cmdPageDown = New System.Windows.Forms.Button
        Me.LvPropertyPage = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdTeamUp = New System.Windows.Forms.Button
        Me.cmdTeamDown = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.LvPropertyTeam = New System.Windows.Forms.ListView
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdAdd)
        Me.GroupBox1.Controls.Add(Me.cmdDel)
        Me.GroupBox1.Controls.Add(Me.cmdPageUp)
        Me.GroupBox1.Controls.Add(Me.cmdPageDown)
        Me.GroupBox1.Controls.Add(Me.LvPropertyPage)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(203, 257)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ""
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(6, 226)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(73, 25)
        Me.cmdAdd.TabIndex = 167
        Me.cmdAdd.Text = ""
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdDel
        '
        Me.cmdDel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDel.Location = New System.Drawing.Point(88, 226)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDel.Size = New System.Drawing.Size(73, 25)
        Me.cmdDel.TabIndex = 166
        Me.cmdDel.Text = ""
        Me.cmdDel.UseVisualStyleBackColor = False
        '
        'cmdPageUp
        '
        Me.cmdPageUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPageUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPageUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPageUp.Location = New System.Drawing.Point(163, 95)
        Me.cmdPageUp.Name = "cmdPageUp"
        Me.cmdPageUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPageUp.Size = New System.Drawing.Size(37, 22)
        Me.cmdPageUp.TabIndex = 165
        Me.cmdPageUp.Text = ""
        Me.cmdPageUp.UseVisualStyleBackColor = False
        '
        'cmdPageDown
        '
        Me.cmdPageDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPageDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPageDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPageDown.Location = New System.Drawing.Point(163, 136)
        Me.cmdPageDown.Name = "cmdPageDown"
        Me.cmdPageDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPageDown.Size = New System.Drawing.Size(37, 24)
        Me.cmdPageDown.TabIndex = 164
        Me.cmdPageDown.Text = ""
        Me.cmdPageDown.UseVisualStyleBackColor = False
        '
        'LvPropertyPage
        '
        Me.LvPropertyPage.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LvPropertyPage.FullRowSelect = True
        Me.LvPropertyPage.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LvPropertyPage.HideSelection = False
        Me.LvPropertyPage.Location = New System.Drawing.Point(6, 20)
        Me.LvPropertyPage.MultiSelect = False
        Me.LvPropertyPage.Name = "LvPropertyPage"
        Me.LvPropertyPage.Size = New System.Drawing.Size(155, 200)
        Me.LvPropertyPage.TabIndex = 0
        Me.LvPropertyPage.UseCompatibleStateImageBehavior = False
        Me.LvPropertyPage.View = System.Windows.Forms.View.Details
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdTeamUp)
        Me.GroupBox2.Controls.Add(Me.cmdTeamDown)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.LvPropertyTeam)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(215, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(204, 257)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = ""
        '
        'cmdTeamUp
        '
        Me.cmdTeamUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTeamUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTeamUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTeamUp.Location = New System.Drawing.Point(163, 95)
        Me.cmdTeamUp.Name = "cmdTeamUp"
        Me.cmdTeamUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTeamUp.Size = New System.Drawing.Size(37, 22)
        Me.cmdTeamUp.TabIndex = 167
        Me.cmdTeamUp.Text = ""
        Me.cmdTeamUp.UseVisualStyleBackColor = False
        '
        'cmdTeamDown
        '
        Me.cmdTeamDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTeamDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTeamDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTeamDown.Location = New System.Drawing.Point(163, 136)
        Me.cmdTeamDown.Name = "cmdTeamDown"
        Me.cmdTeamDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTeamDown.Size = New System.Drawing.Size(37, 24)
        Me.cmdTeamDown.TabIndex = 166
        Me.cmdTeamDown.Text = ""
        Me.cmdTeamDown.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = ""
        '
        'LvPropertyTeam
        '
        Me.LvPropertyTeam.CheckBoxes = True
        Me.LvPropertyTeam.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.LvPropertyTeam.FullRowSelect = True
        Me.LvPropertyTeam.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LvPropertyTeam.Location = New System.Drawing.Point(6, 80)
        Me.LvPropertyTeam.MultiSelect = False
        Me.LvPropertyTeam.Name = "LvPropertyTeam"
        Me.LvPropertyTeam.Size = New System.Drawing.Size(155, 172)
        Me.LvPropertyTeam.TabIndex = 2
        Me.LvPropertyTeam.UseCompatibleStateImageBehavior = False
        Me.LvPropertyTeam.View = System.Windows.Forms.View.Details
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(6, 35)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(155, 21)
        Me.txtName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = ""
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(267, 281)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 116
        Me.cmdApply.Text = ""
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(346, 281)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 117
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 150
        '
        'FrmPropertyPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 318)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPropertyPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LvPropertyPage As System.Windows.Forms.ListView
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LvPropertyTeam As System.Windows.Forms.ListView
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdPageUp As System.Windows.Forms.Button
    Public WithEvents cmdPageDown As System.Windows.Forms.Button
    Public WithEvents cmdTeamUp As System.Windows.Forms.Button
    Public WithEvents cmdTeamDown As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class

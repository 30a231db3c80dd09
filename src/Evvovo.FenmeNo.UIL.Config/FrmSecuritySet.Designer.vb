<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSecuritySet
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonAdd = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonDelete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.TabControlSecurityDisk = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ButtonNewVirtualDisk = New System.Windows.Forms.Button
        Me.TextBoxDiskPath = New System.Windows.Forms.TextBox
        Me.CheckBoxDiskStart = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ButtonDelVirtualDisk = New System.Windows.Forms.Button
        Me.ButtonApply = New System.Windows.Forms.Button
        Me.TextBoxDiskSize = New System.Windows.Forms.TextBox
        Me.ButtonOpenFile = New System.Windows.Forms.Button
        Me.TabPageProcessSet = New System.Windows.Forms.TabPage
        Me.DataGridViewProcess = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ButtonBackup = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboBoxBackupTotal = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ComboBoxBackupWay = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBoxDiskBackup = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ButtonUnloadDisk = New System.Windows.Forms.Button
        Me.ButtonLoadDisk = New System.Windows.Forms.Button
        Me.ButtonBrowser = New System.Windows.Forms.Button
        Me.TextBoxDisk = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.TabControlSecurityDisk.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPageProcessSet.SuspendLayout()
        CType(Me.DataGridViewProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonAdd, Me.ToolStripButtonDelete, Me.ToolStripButtonSave, Me.ToolStripSeparator1, Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(649, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonAdd
        '
        Me.ToolStripButtonAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAdd.Name = "ToolStripButtonAdd"
        Me.ToolStripButtonAdd.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAdd.Visible = False
        '
        'ToolStripButtonDelete
        '
        Me.ToolStripButtonDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDelete.Name = "ToolStripButtonDelete"
        Me.ToolStripButtonDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonDelete.Visible = False
        '
        'ToolStripButtonSave
        '
        Me.ToolStripButtonSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSave.Name = "ToolStripButtonSave"
        Me.ToolStripButtonSave.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSave.Visible = False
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
        '
        'TabControlSecurityDisk
        '
        Me.TabControlSecurityDisk.Controls.Add(Me.TabPage1)
        Me.TabControlSecurityDisk.Controls.Add(Me.TabPageProcessSet)
        Me.TabControlSecurityDisk.Controls.Add(Me.TabPage2)
        Me.TabControlSecurityDisk.Controls.Add(Me.TabPage3)
        Me.TabControlSecurityDisk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlSecurityDisk.Location = New System.Drawing.Point(0, 25)
        Me.TabControlSecurityDisk.Name = "TabControlSecurityDisk"
        Me.TabControlSecurityDisk.SelectedIndex = 0
        Me.TabControlSecurityDisk.Size = New System.Drawing.Size(649, 367)
        Me.TabControlSecurityDisk.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ButtonNewVirtualDisk)
        Me.TabPage1.Controls.Add(Me.TextBoxDiskPath)
        Me.TabPage1.Controls.Add(Me.CheckBoxDiskStart)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.ButtonDelVirtualDisk)
        Me.TabPage1.Controls.Add(Me.ButtonApply)
        Me.TabPage1.Controls.Add(Me.TextBoxDiskSize)
        Me.TabPage1.Controls.Add(Me.ButtonOpenFile)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(641, 342)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ButtonNewVirtualDisk
        '
        Me.ButtonNewVirtualDisk.AutoSize = True
        Me.ButtonNewVirtualDisk.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonNewVirtualDisk.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonNewVirtualDisk.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNewVirtualDisk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonNewVirtualDisk.Location = New System.Drawing.Point(102, 175)
        Me.ButtonNewVirtualDisk.Name = "ButtonNewVirtualDisk"
        Me.ButtonNewVirtualDisk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonNewVirtualDisk.Size = New System.Drawing.Size(77, 25)
        Me.ButtonNewVirtualDisk.TabIndex = 103
        Me.ButtonNewVirtualDisk.UseVisualStyleBackColor = False
        Me.ButtonNewVirtualDisk.Visible = False
        '
        'TextBoxDiskPath
        '
        Me.TextBoxDiskPath.AcceptsReturn = True
        Me.TextBoxDiskPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDiskPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxDiskPath.Enabled = False
        Me.TextBoxDiskPath.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDiskPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxDiskPath.Location = New System.Drawing.Point(127, 70)
        Me.TextBoxDiskPath.MaxLength = 0
        Me.TextBoxDiskPath.Name = "TextBoxDiskPath"
        Me.TextBoxDiskPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxDiskPath.Size = New System.Drawing.Size(316, 21)
        Me.TextBoxDiskPath.TabIndex = 101
        Me.TextBoxDiskPath.Visible = False
        '
        'CheckBoxDiskStart
        '
        Me.CheckBoxDiskStart.AutoSize = True
        Me.CheckBoxDiskStart.Location = New System.Drawing.Point(30, 15)
        Me.CheckBoxDiskStart.Name = "CheckBoxDiskStart"
        Me.CheckBoxDiskStart.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxDiskStart.TabIndex = 98
        Me.CheckBoxDiskStart.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(5, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 102
        Me.Label4.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(29, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 96
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(253, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(11, 12)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "M"
        '
        'ButtonDelVirtualDisk
        '
        Me.ButtonDelVirtualDisk.AutoSize = True
        Me.ButtonDelVirtualDisk.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDelVirtualDisk.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonDelVirtualDisk.Enabled = False
        Me.ButtonDelVirtualDisk.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonDelVirtualDisk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonDelVirtualDisk.Location = New System.Drawing.Point(19, 175)
        Me.ButtonDelVirtualDisk.Name = "ButtonDelVirtualDisk"
        Me.ButtonDelVirtualDisk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonDelVirtualDisk.Size = New System.Drawing.Size(77, 25)
        Me.ButtonDelVirtualDisk.TabIndex = 94
        Me.ButtonDelVirtualDisk.UseVisualStyleBackColor = False
        Me.ButtonDelVirtualDisk.Visible = False
        '
        'ButtonApply
        '
        Me.ButtonApply.AutoSize = True
        Me.ButtonApply.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonApply.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonApply.Location = New System.Drawing.Point(170, 97)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonApply.Size = New System.Drawing.Size(77, 25)
        Me.ButtonApply.TabIndex = 99
        Me.ButtonApply.UseVisualStyleBackColor = False
        '
        'TextBoxDiskSize
        '
        Me.TextBoxDiskSize.AcceptsReturn = True
        Me.TextBoxDiskSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDiskSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxDiskSize.Enabled = False
        Me.TextBoxDiskSize.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDiskSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxDiskSize.Location = New System.Drawing.Point(127, 42)
        Me.TextBoxDiskSize.MaxLength = 0
        Me.TextBoxDiskSize.Name = "TextBoxDiskSize"
        Me.TextBoxDiskSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxDiskSize.Size = New System.Drawing.Size(120, 21)
        Me.TextBoxDiskSize.TabIndex = 95
        '
        'ButtonOpenFile
        '
        Me.ButtonOpenFile.AutoSize = True
        Me.ButtonOpenFile.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOpenFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonOpenFile.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOpenFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonOpenFile.Location = New System.Drawing.Point(449, 68)
        Me.ButtonOpenFile.Name = "ButtonOpenFile"
        Me.ButtonOpenFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonOpenFile.Size = New System.Drawing.Size(77, 25)
        Me.ButtonOpenFile.TabIndex = 97
        Me.ButtonOpenFile.UseVisualStyleBackColor = False
        Me.ButtonOpenFile.Visible = False
        '
        'TabPageProcessSet
        '
        Me.TabPageProcessSet.Controls.Add(Me.DataGridViewProcess)
        Me.TabPageProcessSet.Location = New System.Drawing.Point(4, 21)
        Me.TabPageProcessSet.Name = "TabPageProcessSet"
        Me.TabPageProcessSet.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageProcessSet.Size = New System.Drawing.Size(641, 342)
        Me.TabPageProcessSet.TabIndex = 3
        Me.TabPageProcessSet.UseVisualStyleBackColor = True
        '
        'DataGridViewProcess
        '
        Me.DataGridViewProcess.AllowUserToAddRows = False
        Me.DataGridViewProcess.AllowUserToDeleteRows = False
        Me.DataGridViewProcess.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DataGridViewProcess.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProcess.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridViewProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewProcess.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewProcess.Location = New System.Drawing.Point(3, 3)
        Me.DataGridViewProcess.Name = "DataGridViewProcess"
        Me.DataGridViewProcess.RowHeadersVisible = False
        Me.DataGridViewProcess.RowHeadersWidth = 40
        Me.DataGridViewProcess.RowTemplate.Height = 23
        Me.DataGridViewProcess.Size = New System.Drawing.Size(635, 336)
        Me.DataGridViewProcess.TabIndex = 11
        '
        'Column1
        '
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 300
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ButtonBackup)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.CheckBoxDiskBackup)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(641, 342)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ButtonBackup
        '
        Me.ButtonBackup.Location = New System.Drawing.Point(309, 230)
        Me.ButtonBackup.Name = "ButtonBackup"
        Me.ButtonBackup.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBackup.TabIndex = 102
        Me.ButtonBackup.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBoxBackupTotal)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(30, 130)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(354, 70)
        Me.GroupBox2.TabIndex = 101
        Me.GroupBox2.TabStop = False
        '
        'ComboBoxBackupTotal
        '
        Me.ComboBoxBackupTotal.FormattingEnabled = True
        Me.ComboBoxBackupTotal.Location = New System.Drawing.Point(138, 30)
        Me.ComboBoxBackupTotal.Name = "ComboBoxBackupTotal"
        Me.ComboBoxBackupTotal.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxBackupTotal.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 12)
        Me.Label5.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxBackupWay)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(30, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 70)
        Me.GroupBox1.TabIndex = 100
        Me.GroupBox1.TabStop = False
        '
        'ComboBoxBackupWay
        '
        Me.ComboBoxBackupWay.FormattingEnabled = True
        Me.ComboBoxBackupWay.Location = New System.Drawing.Point(157, 28)
        Me.ComboBoxBackupWay.Name = "ComboBoxBackupWay"
        Me.ComboBoxBackupWay.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxBackupWay.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 12)
        Me.Label3.TabIndex = 0
        '
        'CheckBoxDiskBackup
        '
        Me.CheckBoxDiskBackup.AutoSize = True
        Me.CheckBoxDiskBackup.Location = New System.Drawing.Point(30, 15)
        Me.CheckBoxDiskBackup.Name = "CheckBoxDiskBackup"
        Me.CheckBoxDiskBackup.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxDiskBackup.TabIndex = 99
        Me.CheckBoxDiskBackup.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ButtonUnloadDisk)
        Me.TabPage3.Controls.Add(Me.ButtonLoadDisk)
        Me.TabPage3.Controls.Add(Me.ButtonBrowser)
        Me.TabPage3.Controls.Add(Me.TextBoxDisk)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(641, 342)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ButtonUnloadDisk
        '
        Me.ButtonUnloadDisk.Location = New System.Drawing.Point(454, 116)
        Me.ButtonUnloadDisk.Name = "ButtonUnloadDisk"
        Me.ButtonUnloadDisk.Size = New System.Drawing.Size(65, 23)
        Me.ButtonUnloadDisk.TabIndex = 109
        Me.ButtonUnloadDisk.UseVisualStyleBackColor = True
        Me.ButtonUnloadDisk.Visible = False
        '
        'ButtonLoadDisk
        '
        Me.ButtonLoadDisk.Location = New System.Drawing.Point(454, 68)
        Me.ButtonLoadDisk.Name = "ButtonLoadDisk"
        Me.ButtonLoadDisk.Size = New System.Drawing.Size(65, 23)
        Me.ButtonLoadDisk.TabIndex = 108
        Me.ButtonLoadDisk.UseVisualStyleBackColor = True
        '
        'ButtonBrowser
        '
        Me.ButtonBrowser.Location = New System.Drawing.Point(454, 25)
        Me.ButtonBrowser.Name = "ButtonBrowser"
        Me.ButtonBrowser.Size = New System.Drawing.Size(65, 23)
        Me.ButtonBrowser.TabIndex = 107
        Me.ButtonBrowser.UseVisualStyleBackColor = True
        '
        'TextBoxDisk
        '
        Me.TextBoxDisk.AcceptsReturn = True
        Me.TextBoxDisk.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDisk.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxDisk.Enabled = False
        Me.TextBoxDisk.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxDisk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxDisk.Location = New System.Drawing.Point(132, 25)
        Me.TextBoxDisk.MaxLength = 0
        Me.TextBoxDisk.Name = "TextBoxDisk"
        Me.TextBoxDisk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxDisk.Size = New System.Drawing.Size(316, 21)
        Me.TextBoxDisk.TabIndex = 104
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(10, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(0, 12)
        Me.Label6.TabIndex = 105
        '
        'FrmSecuritySet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 392)
        Me.Controls.Add(Me.TabControlSecurityDisk)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmSecuritySet"
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControlSecurityDisk.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPageProcessSet.ResumeLayout(False)
        CType(Me.DataGridViewProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TabControlSecurityDisk As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents ButtonNewVirtualDisk As System.Windows.Forms.Button
    Public WithEvents TextBoxDiskPath As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxDiskStart As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ButtonDelVirtualDisk As System.Windows.Forms.Button
    Public WithEvents ButtonApply As System.Windows.Forms.Button
    Public WithEvents TextBoxDiskSize As System.Windows.Forms.TextBox
    Public WithEvents ButtonOpenFile As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonBackup As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxBackupTotal As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxBackupWay As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxDiskBackup As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonUnloadDisk As System.Windows.Forms.Button
    Friend WithEvents ButtonLoadDisk As System.Windows.Forms.Button
    Friend WithEvents ButtonBrowser As System.Windows.Forms.Button
    Public WithEvents TextBoxDisk As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPageProcessSet As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewProcess As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripButtonSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class

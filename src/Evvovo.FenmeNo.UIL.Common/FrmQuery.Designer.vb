<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FrmQuery
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的。
    Private components As System.ComponentModel.IContainer

    'Windows 窗体设计器需要下面的过程。
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GbMain = New System.Windows.Forms.GroupBox()
        Me.TabCondition = New System.Windows.Forms.TabControl()
        Me.TabQueryAttribute = New System.Windows.Forms.TabPage()
        Me.TxtManualInput = New System.Windows.Forms.TextBox()
        Me.LvProps = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabSetQuery = New System.Windows.Forms.TabPage()
        Me.PnlContainer = New System.Windows.Forms.Panel()
        Me.CtrlResource = New Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl()
        Me.CmdCode = New System.Windows.Forms.Button()
        Me.DtpValue = New System.Windows.Forms.DateTimePicker()
        Me.TxtValue = New System.Windows.Forms.TextBox()
        Me.LbRemark = New System.Windows.Forms.Label()
        Me.CmbValue = New System.Windows.Forms.ComboBox()
        Me.CmbCompare = New System.Windows.Forms.ComboBox()
        Me.CmbLogic = New System.Windows.Forms.ComboBox()
        Me.LBoxCondition = New System.Windows.Forms.ListBox()
        Me.CmdQuery = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.GbVerSelect = New System.Windows.Forms.GroupBox()
        Me.ChkAbandon = New System.Windows.Forms.CheckBox()
        Me.OptAllVer = New System.Windows.Forms.RadioButton()
        Me.OptLatestVer = New System.Windows.Forms.RadioButton()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GbMain.SuspendLayout()
        Me.TabCondition.SuspendLayout()
        Me.TabQueryAttribute.SuspendLayout()
        Me.TabSetQuery.SuspendLayout()
        Me.PnlContainer.SuspendLayout()
        Me.GbVerSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GbMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdQuery)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdDelete)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdExit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GbVerSelect)
        Me.SplitContainer1.Size = New System.Drawing.Size(675, 399)
        Me.SplitContainer1.SplitterDistance = 347
        Me.SplitContainer1.TabIndex = 0
        '
        'GbMain
        '
        Me.GbMain.Controls.Add(Me.TabCondition)
        Me.GbMain.Location = New System.Drawing.Point(7, -1)
        Me.GbMain.Name = "GbMain"
        Me.GbMain.Size = New System.Drawing.Size(660, 345)
        Me.GbMain.TabIndex = 0
        Me.GbMain.TabStop = False
        '
        'TabCondition
        '
        Me.TabCondition.Controls.Add(Me.TabQueryAttribute)
        Me.TabCondition.Controls.Add(Me.TabSetQuery)
        Me.TabCondition.Location = New System.Drawing.Point(6, 12)
        Me.TabCondition.Name = "TabCondition"
        Me.TabCondition.SelectedIndex = 0
        Me.TabCondition.Size = New System.Drawing.Size(648, 328)
        Me.TabCondition.TabIndex = 1
        '
        'TabQueryAttribute
        '
        Me.TabQueryAttribute.Controls.Add(Me.TxtManualInput)
        Me.TabQueryAttribute.Controls.Add(Me.LvProps)
        Me.TabQueryAttribute.Location = New System.Drawing.Point(4, 21)
        Me.TabQueryAttribute.Name = "TabQueryAttribute"
        Me.TabQueryAttribute.Padding = New System.Windows.Forms.Padding(3)
        Me.TabQueryAttribute.Size = New System.Drawing.Size(640, 303)
        Me.TabQueryAttribute.TabIndex = 0
        Me.TabQueryAttribute.Text = ""
        Me.TabQueryAttribute.UseVisualStyleBackColor = True
        '
        'TxtManualInput
        '
        Me.TxtManualInput.BackColor = System.Drawing.SystemColors.Control
        Me.TxtManualInput.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtManualInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtManualInput.Location = New System.Drawing.Point(313, 190)
        Me.TxtManualInput.Name = "TxtManualInput"
        Me.TxtManualInput.Size = New System.Drawing.Size(73, 14)
        Me.TxtManualInput.TabIndex = 3
        Me.TxtManualInput.Visible = False
        '
        'LvProps
        '
        Me.LvProps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.LvProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvProps.FullRowSelect = True
        Me.LvProps.GridLines = True
        Me.LvProps.Location = New System.Drawing.Point(3, 3)
        Me.LvProps.Name = "LvProps"
        Me.LvProps.Size = New System.Drawing.Size(634, 297)
        Me.LvProps.TabIndex = 2
        Me.LvProps.UseCompatibleStateImageBehavior = False
        Me.LvProps.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = ""
        Me.ColumnHeader4.Width = 200
        '
        'TabSetQuery
        '
        Me.TabSetQuery.Controls.Add(Me.PnlContainer)
        Me.TabSetQuery.Location = New System.Drawing.Point(4, 21)
        Me.TabSetQuery.Name = "TabSetQuery"
        Me.TabSetQuery.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSetQuery.Size = New System.Drawing.Size(640, 303)
        Me.TabSetQuery.TabIndex = 1
        Me.TabSetQuery.Text = ""
        Me.TabSetQuery.UseVisualStyleBackColor = True
        '
        'PnlContainer
        '
        Me.PnlContainer.Controls.Add(Me.CtrlResource)
        Me.PnlContainer.Controls.Add(Me.CmdCode)
        Me.PnlContainer.Controls.Add(Me.DtpValue)
        Me.PnlContainer.Controls.Add(Me.TxtValue)
        Me.PnlContainer.Controls.Add(Me.LbRemark)
        Me.PnlContainer.Controls.Add(Me.CmbValue)
        Me.PnlContainer.Controls.Add(Me.CmbCompare)
        Me.PnlContainer.Controls.Add(Me.CmbLogic)
        Me.PnlContainer.Controls.Add(Me.LBoxCondition)
        Me.PnlContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlContainer.Location = New System.Drawing.Point(3, 3)
        Me.PnlContainer.Name = "PnlContainer"
        Me.PnlContainer.Size = New System.Drawing.Size(634, 297)
        Me.PnlContainer.TabIndex = 0
        '
        'CtrlResource
        '
        Me.CtrlResource.Location = New System.Drawing.Point(435, 186)
        Me.CtrlResource.Name = "CtrlResource"
        Me.CtrlResource.Size = New System.Drawing.Size(163, 21)
        Me.CtrlResource.TabIndex = 17
        '
        'CmdCode
        '
        Me.CmdCode.Location = New System.Drawing.Point(598, 186)
        Me.CmdCode.Name = "CmdCode"
        Me.CmdCode.Size = New System.Drawing.Size(34, 21)
        Me.CmdCode.TabIndex = 16
        Me.CmdCode.Text = "..."
        Me.CmdCode.UseVisualStyleBackColor = True
        '
        'DtpValue
        '
        Me.DtpValue.CustomFormat = "yyyy年MM月dd日HH时mm分ss秒"
        Me.DtpValue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpValue.Location = New System.Drawing.Point(435, 185)
        Me.DtpValue.Name = "DtpValue"
        Me.DtpValue.Size = New System.Drawing.Size(163, 21)
        Me.DtpValue.TabIndex = 15
        '
        'TxtValue
        '
        Me.TxtValue.Location = New System.Drawing.Point(435, 186)
        Me.TxtValue.Name = "TxtValue"
        Me.TxtValue.Size = New System.Drawing.Size(163, 21)
        Me.TxtValue.TabIndex = 14
        '
        'LbRemark
        '
        Me.LbRemark.Location = New System.Drawing.Point(433, 12)
        Me.LbRemark.Name = "LbRemark"
        Me.LbRemark.Size = New System.Drawing.Size(184, 48)
        Me.LbRemark.TabIndex = 13
        Me.LbRemark.Text = ""
        '
        'CmbValue
        '
        Me.CmbValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbValue.FormattingEnabled = True
        Me.CmbValue.Location = New System.Drawing.Point(435, 185)
        Me.CmbValue.Name = "CmbValue"
        Me.CmbValue.Size = New System.Drawing.Size(163, 20)
        Me.CmbValue.TabIndex = 12
        '
        'CmbCompare
        '
        Me.CmbCompare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCompare.FormattingEnabled = True
        Me.CmbCompare.Location = New System.Drawing.Point(435, 145)
        Me.CmbCompare.Name = "CmbCompare"
        Me.CmbCompare.Size = New System.Drawing.Size(163, 20)
        Me.CmbCompare.TabIndex = 11
        '
        'CmbLogic
        '
        Me.CmbLogic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLogic.Enabled = False
        Me.CmbLogic.FormattingEnabled = True
        Me.CmbLogic.Location = New System.Drawing.Point(435, 104)
        Me.CmbLogic.Name = "CmbLogic"
        Me.CmbLogic.Size = New System.Drawing.Size(163, 20)
        Me.CmbLogic.TabIndex = 10
        '
        'LBoxCondition
        '
        Me.LBoxCondition.FormattingEnabled = True
        Me.LBoxCondition.ItemHeight = 12
        Me.LBoxCondition.Location = New System.Drawing.Point(2, 9)
        Me.LBoxCondition.Name = "LBoxCondition"
        Me.LBoxCondition.Size = New System.Drawing.Size(425, 292)
        Me.LBoxCondition.TabIndex = 9
        '
        'CmdQuery
        '
        Me.CmdQuery.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CmdQuery.Location = New System.Drawing.Point(511, 11)
        Me.CmdQuery.Name = "CmdQuery"
        Me.CmdQuery.Size = New System.Drawing.Size(73, 25)
        Me.CmdQuery.TabIndex = 4
        Me.CmdQuery.Text = ""
        Me.CmdQuery.UseVisualStyleBackColor = True
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(428, 11)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(83, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = ""
        Me.CmdDelete.UseVisualStyleBackColor = True
        Me.CmdDelete.Visible = False
        '
        'CmdExit
        '
        Me.CmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdExit.Location = New System.Drawing.Point(587, 11)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(73, 25)
        Me.CmdExit.TabIndex = 2
        Me.CmdExit.Text = ""
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'GbVerSelect
        '
        Me.GbVerSelect.Controls.Add(Me.ChkAbandon)
        Me.GbVerSelect.Controls.Add(Me.OptAllVer)
        Me.GbVerSelect.Controls.Add(Me.OptLatestVer)
        Me.GbVerSelect.Location = New System.Drawing.Point(8, 2)
        Me.GbVerSelect.Name = "GbVerSelect"
        Me.GbVerSelect.Size = New System.Drawing.Size(186, 37)
        Me.GbVerSelect.TabIndex = 0
        Me.GbVerSelect.TabStop = False
        Me.GbVerSelect.Text = ""
        '
        'ChkAbandon
        '
        Me.ChkAbandon.AutoSize = True
        Me.ChkAbandon.Location = New System.Drawing.Point(188, 20)
        Me.ChkAbandon.Name = "ChkAbandon"
        Me.ChkAbandon.Size = New System.Drawing.Size(72, 16)
        Me.ChkAbandon.TabIndex = 2
        Me.ChkAbandon.Text = ""
        Me.ChkAbandon.UseVisualStyleBackColor = True
        '
        'OptAllVer
        '
        Me.OptAllVer.AutoSize = True
        Me.OptAllVer.Location = New System.Drawing.Point(97, 15)
        Me.OptAllVer.Name = "OptAllVer"
        Me.OptAllVer.Size = New System.Drawing.Size(71, 16)
        Me.OptAllVer.TabIndex = 1
        Me.OptAllVer.Text = ""
        Me.OptAllVer.UseVisualStyleBackColor = True
        '
        'OptLatestVer
        '
        Me.OptLatestVer.AutoSize = True
        Me.OptLatestVer.Checked = True
        Me.OptLatestVer.Location = New System.Drawing.Point(17, 15)
        Me.OptLatestVer.Name = "OptLatestVer"
        Me.OptLatestVer.Size = New System.Drawing.Size(71, 16)
        Me.OptLatestVer.TabIndex = 0
        Me.OptLatestVer.TabStop = True
        Me.OptLatestVer.Text = ""
        Me.OptLatestVer.UseVisualStyleBackColor = True
        '
        'FrmQuery
        '
        Me.AcceptButton = Me.CmdQuery
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdExit
        Me.ClientSize = New System.Drawing.Size(675, 399)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmQuery"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmQuery"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GbMain.ResumeLayout(False)
        Me.TabCondition.ResumeLayout(False)
        Me.TabQueryAttribute.ResumeLayout(False)
        Me.TabQueryAttribute.PerformLayout()
        Me.TabSetQuery.ResumeLayout(False)
        Me.PnlContainer.ResumeLayout(False)
        Me.PnlContainer.PerformLayout()
        Me.GbVerSelect.ResumeLayout(False)
        Me.GbVerSelect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GbVerSelect As System.Windows.Forms.GroupBox
    Friend WithEvents ChkAbandon As System.Windows.Forms.CheckBox
    Friend WithEvents OptAllVer As System.Windows.Forms.RadioButton
    Friend WithEvents OptLatestVer As System.Windows.Forms.RadioButton
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents GbMain As System.Windows.Forms.GroupBox
    Friend WithEvents TabCondition As System.Windows.Forms.TabControl
    Friend WithEvents TabQueryAttribute As System.Windows.Forms.TabPage
    Friend WithEvents TabSetQuery As System.Windows.Forms.TabPage
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents PnlContainer As System.Windows.Forms.Panel
    Friend WithEvents CmbCompare As System.Windows.Forms.ComboBox
    Friend WithEvents CmbLogic As System.Windows.Forms.ComboBox
    Friend WithEvents LBoxCondition As System.Windows.Forms.ListBox
    Friend WithEvents LvProps As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TxtManualInput As System.Windows.Forms.TextBox
    Friend WithEvents CmdCode As System.Windows.Forms.Button
    Friend WithEvents DtpValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    Friend WithEvents LbRemark As System.Windows.Forms.Label
    Friend WithEvents CmbValue As System.Windows.Forms.ComboBox
    Friend WithEvents CtrlResource As Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
    Friend WithEvents CmdQuery As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTaskEdit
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ButtonId = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.LabelRemark1 = New System.Windows.Forms.Label
        Me.LabelRemark2 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ComboBox = New System.Windows.Forms.ComboBox
        Me.ChkCombobox = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.ButtonSelect = New System.Windows.Forms.Button
        Me.DateTimePickerCtrl = New DevExpress.XtraEditors.DateEdit
        Me.ComboBoxSelect = New System.Windows.Forms.ComboBox
        Me.DataGridViewAttr = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.txtReceive = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtBeforeDays = New System.Windows.Forms.MaskedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DataObjectControlBase = New Evvovo.FenmeNo.UIL.DataObject.DataObjectControl
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.ChkCombobox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateTimePickerCtrl.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateTimePickerCtrl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonId
        '
        Me.ButtonId.Location = New System.Drawing.Point(323, 24)
        Me.ButtonId.Name = "ButtonId"
        Me.ButtonId.Size = New System.Drawing.Size(33, 23)
        Me.ButtonId.TabIndex = 15
        Me.ButtonId.Text = "..."
        Me.ButtonId.UseVisualStyleBackColor = True
        Me.ButtonId.Visible = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(289, 428)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 17
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(205, 428)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOk.TabIndex = 16
        Me.ButtonOk.Text = "确定"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'LabelRemark1
        '
        Me.LabelRemark1.AutoSize = True
        Me.LabelRemark1.ForeColor = System.Drawing.Color.Red
        Me.LabelRemark1.Location = New System.Drawing.Point(8, 305)
        Me.LabelRemark1.Name = "LabelRemark1"
        Me.LabelRemark1.Size = New System.Drawing.Size(0, 12)
        Me.LabelRemark1.TabIndex = 18
        '
        'LabelRemark2
        '
        Me.LabelRemark2.AutoSize = True
        Me.LabelRemark2.ForeColor = System.Drawing.Color.Red
        Me.LabelRemark2.Location = New System.Drawing.Point(8, 326)
        Me.LabelRemark2.Name = "LabelRemark2"
        Me.LabelRemark2.Size = New System.Drawing.Size(0, 12)
        Me.LabelRemark2.TabIndex = 19
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(-3, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(378, 422)
        Me.TabControl1.TabIndex = 22
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.DataObjectControlBase)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(370, 397)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "项目信息"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ComboBox)
        Me.TabPage1.Controls.Add(Me.ChkCombobox)
        Me.TabPage1.Controls.Add(Me.ButtonSelect)
        Me.TabPage1.Controls.Add(Me.DateTimePickerCtrl)
        Me.TabPage1.Controls.Add(Me.ComboBoxSelect)
        Me.TabPage1.Controls.Add(Me.ButtonId)
        Me.TabPage1.Controls.Add(Me.DataGridViewAttr)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(370, 397)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "任务"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ComboBox
        '
        Me.ComboBox.FormattingEnabled = True
        Me.ComboBox.Location = New System.Drawing.Point(204, 147)
        Me.ComboBox.Name = "ComboBox"
        Me.ComboBox.Size = New System.Drawing.Size(121, 20)
        Me.ComboBox.TabIndex = 47
        Me.ComboBox.Visible = False
        '
        'ChkCombobox
        '
        Me.ChkCombobox.EditValue = ""
        Me.ChkCombobox.Location = New System.Drawing.Point(173, 53)
        Me.ChkCombobox.Name = "ChkCombobox"
        Me.ChkCombobox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ChkCombobox.Size = New System.Drawing.Size(152, 21)
        Me.ChkCombobox.TabIndex = 42
        Me.ChkCombobox.Visible = False
        '
        'ButtonSelect
        '
        Me.ButtonSelect.Location = New System.Drawing.Point(183, 188)
        Me.ButtonSelect.Name = "ButtonSelect"
        Me.ButtonSelect.Size = New System.Drawing.Size(33, 23)
        Me.ButtonSelect.TabIndex = 21
        Me.ButtonSelect.Text = "..."
        Me.ButtonSelect.UseVisualStyleBackColor = True
        Me.ButtonSelect.Visible = False
        '
        'DateTimePickerCtrl
        '
        Me.DateTimePickerCtrl.EditValue = Nothing
        Me.DateTimePickerCtrl.Location = New System.Drawing.Point(64, 190)
        Me.DateTimePickerCtrl.Name = "DateTimePickerCtrl"
        Me.DateTimePickerCtrl.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateTimePickerCtrl.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.DateTimePickerCtrl.Size = New System.Drawing.Size(113, 21)
        Me.DateTimePickerCtrl.TabIndex = 23
        Me.DateTimePickerCtrl.Visible = False
        '
        'ComboBoxSelect
        '
        Me.ComboBoxSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSelect.FormattingEnabled = True
        Me.ComboBoxSelect.Location = New System.Drawing.Point(204, 112)
        Me.ComboBoxSelect.Name = "ComboBoxSelect"
        Me.ComboBoxSelect.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxSelect.TabIndex = 22
        Me.ComboBoxSelect.Visible = False
        '
        'DataGridViewAttr
        '
        Me.DataGridViewAttr.AllowUserToAddRows = False
        Me.DataGridViewAttr.AllowUserToDeleteRows = False
        Me.DataGridViewAttr.AllowUserToResizeColumns = False
        Me.DataGridViewAttr.AllowUserToResizeRows = False
        Me.DataGridViewAttr.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DataGridViewAttr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridViewAttr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAttr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridViewAttr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewAttr.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewAttr.Location = New System.Drawing.Point(3, 3)
        Me.DataGridViewAttr.Name = "DataGridViewAttr"
        Me.DataGridViewAttr.RowHeadersVisible = False
        Me.DataGridViewAttr.RowHeadersWidth = 40
        Me.DataGridViewAttr.RowTemplate.Height = 23
        Me.DataGridViewAttr.Size = New System.Drawing.Size(364, 391)
        Me.DataGridViewAttr.TabIndex = 16
        '
        'Column1
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "属性名称"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.Width = 120
        '
        'Column2
        '
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column2.HeaderText = "属性值"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(370, 397)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "超期提醒"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSelect)
        Me.GroupBox2.Controls.Add(Me.txtReceive)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 83)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(349, 100)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "超期提示"
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(311, 46)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(35, 18)
        Me.btnSelect.TabIndex = 11
        Me.btnSelect.Text = "..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'txtReceive
        '
        Me.txtReceive.Location = New System.Drawing.Point(74, 44)
        Me.txtReceive.Name = "txtReceive"
        Me.txtReceive.Size = New System.Drawing.Size(231, 21)
        Me.txtReceive.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "超期接收人："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtBeforeDays)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 74)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "预警提示"
        '
        'txtBeforeDays
        '
        Me.txtBeforeDays.Location = New System.Drawing.Point(74, 29)
        Me.txtBeforeDays.Mask = "99999"
        Me.txtBeforeDays.Name = "txtBeforeDays"
        Me.txtBeforeDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBeforeDays.Size = New System.Drawing.Size(140, 21)
        Me.txtBeforeDays.TabIndex = 38
        Me.txtBeforeDays.ValidatingType = GetType(Integer)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(219, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "天开始提示"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "提前"
        '
        'DataObjectControlBase
        '
        Me.DataObjectControlBase.AutoSize = True
        Me.DataObjectControlBase.BackColor = System.Drawing.Color.Transparent
        Me.DataObjectControlBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataObjectControlBase.Location = New System.Drawing.Point(3, 3)
        Me.DataObjectControlBase.Name = "DataObjectControlBase"
        Me.DataObjectControlBase.Size = New System.Drawing.Size(364, 391)
        Me.DataObjectControlBase.TabIndex = 1
        '
        'FrmTaskEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(379, 454)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LabelRemark2)
        Me.Controls.Add(Me.LabelRemark1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmTaskEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmTaskEdit"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.ChkCombobox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateTimePickerCtrl.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateTimePickerCtrl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonId As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents LabelRemark1 As System.Windows.Forms.Label
    Friend WithEvents LabelRemark2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewAttr As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents DateTimePickerCtrl As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ComboBoxSelect As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents txtReceive As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBeforeDays As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ChkCombobox As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DataObjectControlBase As Evvovo.FenmeNo.UIL.DataObject.DataObjectControl
End Class

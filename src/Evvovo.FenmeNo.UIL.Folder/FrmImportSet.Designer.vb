<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportSet
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Flow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LblClass As System.Windows.Forms.Label
    Friend WithEvents CboClass As System.Windows.Forms.ComboBox
    Friend WithEvents GrpSource As System.Windows.Forms.GroupBox
    Friend WithEvents RdoFile As System.Windows.Forms.RadioButton
    Friend WithEvents RdoFolder As System.Windows.Forms.RadioButton
    Friend WithEvents LblIDMode As System.Windows.Forms.Label
    Friend WithEvents CboIDMode As System.Windows.Forms.ComboBox
    Friend WithEvents ChkCreateFolder As System.Windows.Forms.CheckBox
    Friend WithEvents ChkUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents GrpCatch As System.Windows.Forms.GroupBox
    Friend WithEvents FlowCatch As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ChkCreatePart As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCreateDoc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCreatePartStr As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCreatePartToDoc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTitleReplaceBom As System.Windows.Forms.CheckBox
    Friend WithEvents CboGBSet As System.Windows.Forms.ComboBox
    Friend WithEvents TxtGBId As System.Windows.Forms.TextBox
    Friend WithEvents TxtGBSeperator As System.Windows.Forms.TextBox
    Friend WithEvents TxtGBUniteItem As System.Windows.Forms.TextBox
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Flow = New System.Windows.Forms.FlowLayoutPanel With {.Name = "Flow"}
        Me.LblClass = New System.Windows.Forms.Label With {.Name = "LblClass", .Text = "导入类别", .AutoSize = True}
        Me.CboClass = New System.Windows.Forms.ComboBox With {.Name = "CboClass", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300, .FormattingEnabled = True}
        Me.GrpSource = New System.Windows.Forms.GroupBox With {.Name = "GrpSource", .Text = "导入来源", .Size = New System.Drawing.Size(300, 45)}
        Me.RdoFile = New System.Windows.Forms.RadioButton With {.Name = "RdoFile", .Text = "选择文件", .Checked = True, .Location = New System.Drawing.Point(10, 18), .AutoSize = True}
        Me.RdoFolder = New System.Windows.Forms.RadioButton With {.Name = "RdoFolder", .Text = "选择目录", .Location = New System.Drawing.Point(150, 18), .AutoSize = True}
        Me.LblIDMode = New System.Windows.Forms.Label With {.Name = "LblIDMode", .Text = "编号方式", .AutoSize = True}
        Me.CboIDMode = New System.Windows.Forms.ComboBox With {.Name = "CboIDMode", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
        Me.ChkCreateFolder = New System.Windows.Forms.CheckBox With {.Name = "ChkCreateFolder", .Text = "按目录结构建立目录", .AutoSize = True}
        Me.ChkUpdate = New System.Windows.Forms.CheckBox With {.Name = "ChkUpdate", .Text = "更新已有对象", .AutoSize = True}
        Me.GrpCatch = New System.Windows.Forms.GroupBox With {.Name = "GrpCatch", .Text = "采集选项", .Size = New System.Drawing.Size(300, 250)}
        Me.FlowCatch = New System.Windows.Forms.FlowLayoutPanel With {.Name = "FlowCatch", .Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown}
        Me.ChkCreatePart = New System.Windows.Forms.CheckBox With {.Name = "ChkCreatePart", .Text = "生成零件", .Checked = True, .AutoSize = True}
        Me.ChkCreateDoc = New System.Windows.Forms.CheckBox With {.Name = "ChkCreateDoc", .Text = "生成文档", .Checked = True, .AutoSize = True}
        Me.ChkCreatePartStr = New System.Windows.Forms.CheckBox With {.Name = "ChkCreatePartStr", .Text = "生成零件结构", .Checked = True, .AutoSize = True}
        Me.ChkCreatePartToDoc = New System.Windows.Forms.CheckBox With {.Name = "ChkCreatePartToDoc", .Text = "生成零件图档关联", .Checked = True, .AutoSize = True}
        Me.ChkTitleReplaceBom = New System.Windows.Forms.CheckBox With {.Name = "ChkTitleReplaceBom", .Text = "标题栏替换明细表", .AutoSize = True}
        Me.CboGBSet = New System.Windows.Forms.ComboBox With {.Name = "CboGBSet", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 280}
        Me.TxtGBId = New System.Windows.Forms.TextBox With {.Name = "TxtGBId", .Width = 280}
        Me.TxtGBSeperator = New System.Windows.Forms.TextBox With {.Name = "TxtGBSeperator", .Width = 280, .Text = "-"}
        Me.TxtGBUniteItem = New System.Windows.Forms.TextBox With {.Name = "TxtGBUniteItem", .Width = 280}
        Me.BtnOK = New System.Windows.Forms.Button With {.Name = "BtnOK", .Text = "确定"}
        Me.BtnCancel = New System.Windows.Forms.Button With {.Name = "BtnCancel", .Text = "取消", .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CboIDMode.Items.AddRange(New Object() {"1 按编码规则", "2 文件名(无扩展名)", "0 文件名"})
        '归并：不归并、参照编号、非参照编号；组件标识、分隔符、组件项（逗号分隔）
        Me.CboGBSet.Items.AddRange(New Object() {"不归并", "参照编号归并", "非参照编号归并"})
        Me.GrpSource.Controls.AddRange(New Control() {Me.RdoFile, Me.RdoFolder})
        Me.FlowCatch.Controls.AddRange(New Control() {Me.ChkCreatePart, Me.ChkCreateDoc, Me.ChkCreatePartStr, Me.ChkCreatePartToDoc, Me.ChkTitleReplaceBom, Me.CboGBSet, Me.TxtGBId, Me.TxtGBSeperator, Me.TxtGBUniteItem})
        Me.GrpCatch.Controls.Add(Me.FlowCatch)
        Me.Flow.Dock = DockStyle.Fill
        Me.Flow.FlowDirection = FlowDirection.TopDown
        Me.Flow.Padding = New Padding(8)
        Me.Flow.Controls.AddRange(New Control() {Me.LblClass, Me.CboClass, Me.GrpSource, Me.LblIDMode, Me.CboIDMode, Me.ChkCreateFolder, Me.ChkUpdate, Me.GrpCatch, Me.BtnOK, Me.BtnCancel})
        Me.AcceptButton = Me.BtnOK
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(330, 520)
        Me.Controls.Add(Me.Flow)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImportSet"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "导入设置"
        Me.ResumeLayout(False)
    End Sub
End Class

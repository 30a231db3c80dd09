<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEnvironmentSet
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.CmdKmPath = New System.Windows.Forms.Button
        Me.CmdPath = New System.Windows.Forms.Button
        Me.TxtKMPath = New System.Windows.Forms.TextBox
        Me.TxtPath = New System.Windows.Forms.TextBox
        Me.CmbViewType = New System.Windows.Forms.ComboBox
        Me.ChkPrior2D = New System.Windows.Forms.CheckBox
        Me.TxtDate = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.DgvSoftPath = New System.Windows.Forms.DataGridView
        Me.col1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdApply = New System.Windows.Forms.Button
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DgvSoftPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(500, 425)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CmdKmPath)
        Me.TabPage1.Controls.Add(Me.CmdPath)
        Me.TabPage1.Controls.Add(Me.TxtKMPath)
        Me.TabPage1.Controls.Add(Me.TxtPath)
        Me.TabPage1.Controls.Add(Me.CmbViewType)
        Me.TabPage1.Controls.Add(Me.ChkPrior2D)
        Me.TabPage1.Controls.Add(Me.TxtDate)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(492, 400)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "基本设置"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CmdKmPath
        '
        Me.CmdKmPath.Location = New System.Drawing.Point(384, 209)
        Me.CmdKmPath.Name = "CmdKmPath"
        Me.CmdKmPath.Size = New System.Drawing.Size(35, 20)
        Me.CmdKmPath.TabIndex = 12
        Me.CmdKmPath.Text = "..."
        Me.CmdKmPath.UseVisualStyleBackColor = True
        Me.CmdKmPath.Visible = False
        '
        'CmdPath
        '
        Me.CmdPath.Location = New System.Drawing.Point(384, 138)
        Me.CmdPath.Name = "CmdPath"
        Me.CmdPath.Size = New System.Drawing.Size(35, 20)
        Me.CmdPath.TabIndex = 11
        Me.CmdPath.Text = "..."
        Me.CmdPath.UseVisualStyleBackColor = True
        '
        'TxtKMPath
        '
        Me.TxtKMPath.Location = New System.Drawing.Point(186, 210)
        Me.TxtKMPath.Name = "TxtKMPath"
        Me.TxtKMPath.Size = New System.Drawing.Size(190, 21)
        Me.TxtKMPath.TabIndex = 10
        Me.TxtKMPath.Visible = False
        '
        'TxtPath
        '
        Me.TxtPath.Location = New System.Drawing.Point(186, 138)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.Size = New System.Drawing.Size(190, 21)
        Me.TxtPath.TabIndex = 9
        '
        'CmbViewType
        '
        Me.CmbViewType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbViewType.FormattingEnabled = True
        Me.CmbViewType.Location = New System.Drawing.Point(186, 174)
        Me.CmbViewType.Name = "CmbViewType"
        Me.CmbViewType.Size = New System.Drawing.Size(190, 20)
        Me.CmbViewType.TabIndex = 8
        '
        'ChkPrior2D
        '
        Me.ChkPrior2D.AutoSize = True
        Me.ChkPrior2D.Location = New System.Drawing.Point(186, 104)
        Me.ChkPrior2D.Name = "ChkPrior2D"
        Me.ChkPrior2D.Size = New System.Drawing.Size(120, 16)
        Me.ChkPrior2D.TabIndex = 7
        Me.ChkPrior2D.Text = "名称查看形式"
        Me.ChkPrior2D.UseVisualStyleBackColor = True
        '
        'TxtDate
        '
        Me.TxtDate.Location = New System.Drawing.Point(186, 65)
        Me.TxtDate.Name = "TxtDate"
        Me.TxtDate.Size = New System.Drawing.Size(47, 21)
        Me.TxtDate.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(241, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "天系统提醒"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(42, 213)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(131, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "6、设置快模安装路径"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(42, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "4、设置工作路径"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 177)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "3、选择视图"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "2、3D视图设置"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "1、计划提醒天数"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(492, 400)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "软件启动设置"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DgvSoftPath)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 388)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "软件启动路径"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 369)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(203, 12)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "提示:双击选择本地软件的安装路径"
        '
        'DgvSoftPath
        '
        Me.DgvSoftPath.AllowUserToResizeRows = False
        Me.DgvSoftPath.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DgvSoftPath.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col1})
        Me.DgvSoftPath.Location = New System.Drawing.Point(6, 20)
        Me.DgvSoftPath.Name = "DgvSoftPath"
        Me.DgvSoftPath.RowHeadersWidth = 150
        Me.DgvSoftPath.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DgvSoftPath.RowTemplate.Height = 23
        Me.DgvSoftPath.Size = New System.Drawing.Size(468, 343)
        Me.DgvSoftPath.TabIndex = 0
        '
        'col1
        '
        Me.col1.HeaderText = "本地路径"
        Me.col1.Name = "col1"
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(285, 445)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 1
        Me.CmdOk.Text = "确定(&O)"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(362, 445)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "取消(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdApply
        '
        Me.CmdApply.Location = New System.Drawing.Point(439, 445)
        Me.CmdApply.Name = "CmdApply"
        Me.CmdApply.Size = New System.Drawing.Size(73, 25)
        Me.CmdApply.TabIndex = 3
        Me.CmdApply.Text = "应用(&A)"
        Me.CmdApply.UseVisualStyleBackColor = True
        '
        'OpenFile
        '
        Me.OpenFile.FileName = "OpenFileDialog1"
        '
        'FrmEnvironmentSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 479)
        Me.Controls.Add(Me.CmdApply)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEnvironmentSet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "环境设置"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DgvSoftPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtKMPath As System.Windows.Forms.TextBox
    Friend WithEvents TxtPath As System.Windows.Forms.TextBox
    Friend WithEvents CmbViewType As System.Windows.Forms.ComboBox
    Friend WithEvents ChkPrior2D As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDate As System.Windows.Forms.TextBox
    Friend WithEvents CmdPath As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DgvSoftPath As System.Windows.Forms.DataGridView
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdApply As System.Windows.Forms.Button
    Friend WithEvents CmdKmPath As System.Windows.Forms.Button
    Friend WithEvents col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class

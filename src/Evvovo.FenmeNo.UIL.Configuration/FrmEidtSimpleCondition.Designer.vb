<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEidtSimpleCondition
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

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
        Me.CmbSpec = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbGrp = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdReset = New System.Windows.Forms.Button
        Me.GridCFG = New System.Windows.Forms.DataGridView
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ColSpec = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColRelation = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.ColCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridCFG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbSpec)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmbGrp)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(548, 57)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " "
        '
        'CmbSpec
        '
        Me.CmbSpec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSpec.FormattingEnabled = True
        Me.CmbSpec.Location = New System.Drawing.Point(307, 25)
        Me.CmbSpec.Name = "CmbSpec"
        Me.CmbSpec.Size = New System.Drawing.Size(141, 20)
        Me.CmbSpec.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(233, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "："
        '
        'CmbGrp
        '
        Me.CmbGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGrp.FormattingEnabled = True
        Me.CmbGrp.Location = New System.Drawing.Point(84, 24)
        Me.CmbGrp.Name = "CmbGrp"
        Me.CmbGrp.Size = New System.Drawing.Size(132, 20)
        Me.CmbGrp.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "："
        '
        'CmdOK
        '
        Me.CmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CmdOK.Location = New System.Drawing.Point(403, 325)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(73, 25)
        Me.CmdOK.TabIndex = 2
        Me.CmdOK.Text = "(&O)"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(482, 325)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 3
        Me.CmdCancel.Text = "(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdReset
        '
        Me.CmdReset.Location = New System.Drawing.Point(324, 325)
        Me.CmdReset.Name = "CmdReset"
        Me.CmdReset.Size = New System.Drawing.Size(73, 25)
        Me.CmdReset.TabIndex = 5
        Me.CmdReset.Text = ""
        Me.CmdReset.UseVisualStyleBackColor = True
        '
        'GridCFG
        '
        Me.GridCFG.AllowUserToAddRows = False
        Me.GridCFG.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridCFG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCFG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColSpec, Me.ColRelation, Me.ColCode, Me.ColNum})
        Me.GridCFG.Location = New System.Drawing.Point(8, 67)
        Me.GridCFG.Name = "GridCFG"
        Me.GridCFG.RowTemplate.Height = 23
        Me.GridCFG.Size = New System.Drawing.Size(547, 252)
        Me.GridCFG.TabIndex = 6
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(408, 122)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(85, 20)
        Me.ComboBox1.TabIndex = 7
        Me.ComboBox1.Visible = False
        '
        'ColSpec
        '
        Me.ColSpec.HeaderText = ""
        Me.ColSpec.Name = "ColSpec"
        Me.ColSpec.ReadOnly = True
        Me.ColSpec.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColSpec.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColSpec.Width = 130
        '
        'ColRelation
        '
        Me.ColRelation.HeaderText = ""
        Me.ColRelation.MaxDropDownItems = 10
        Me.ColRelation.Name = "ColRelation"
        Me.ColRelation.Width = 130
        '
        'ColCode
        '
        Me.ColCode.HeaderText = ""
        Me.ColCode.Name = "ColCode"
        Me.ColCode.ReadOnly = True
        Me.ColCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColCode.Width = 130
        '
        'ColNum
        '
        Me.ColNum.HeaderText = ""
        Me.ColNum.Name = "ColNum"
        Me.ColNum.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColNum.Width = 115
        '
        'FrmEidtSimpleCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(562, 357)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.GridCFG)
        Me.Controls.Add(Me.CmdReset)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEidtSimpleCondition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridCFG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbSpec As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbGrp As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdReset As System.Windows.Forms.Button
    Friend WithEvents GridCFG As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ColSpec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRelation As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNum As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

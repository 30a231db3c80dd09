<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAttrEdit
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdEcmsDoc = New System.Windows.Forms.Button
        Me.cmdEcms = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.DataGridViewAttr = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdEcms)
        Me.GroupBox1.Controls.Add(Me.cmdEcmsDoc)
        Me.GroupBox1.Controls.Add(Me.DataGridViewAttr)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(4, 10)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(397, 357)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cmdEcmsDoc
        '
        Me.cmdEcmsDoc.Location = New System.Drawing.Point(355, 77)
        Me.cmdEcmsDoc.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdEcmsDoc.Name = "cmdEcmsDoc"
        Me.cmdEcmsDoc.Size = New System.Drawing.Size(38, 22)
        Me.cmdEcmsDoc.TabIndex = 2
        Me.cmdEcmsDoc.Text = "..."
        Me.cmdEcmsDoc.UseVisualStyleBackColor = True
        Me.cmdEcmsDoc.Visible = False
        '
        'cmdEcms
        '
        Me.cmdEcms.Location = New System.Drawing.Point(355, 35)
        Me.cmdEcms.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdEcms.Name = "cmdEcms"
        Me.cmdEcms.Size = New System.Drawing.Size(38, 22)
        Me.cmdEcms.TabIndex = 6
        Me.cmdEcms.Text = "..."
        Me.cmdEcms.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(328, 371)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(241, 371)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 25)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.UseVisualStyleBackColor = True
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
        Me.DataGridViewAttr.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewAttr.Location = New System.Drawing.Point(1, 19)
        Me.DataGridViewAttr.Name = "DataGridViewAttr"
        Me.DataGridViewAttr.RowHeadersVisible = False
        Me.DataGridViewAttr.RowHeadersWidth = 40
        Me.DataGridViewAttr.RowTemplate.Height = 23
        Me.DataGridViewAttr.Size = New System.Drawing.Size(391, 333)
        Me.DataGridViewAttr.TabIndex = 11
        '
        'Column1
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "属性名称"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.Width = 120
        '
        'Column2
        '
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "属性值"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 230
        '
        'FrmAttrEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(410, 405)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAttrEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridViewAttr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEcmsDoc As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdEcms As System.Windows.Forms.Button
    Friend WithEvents DataGridViewAttr As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class

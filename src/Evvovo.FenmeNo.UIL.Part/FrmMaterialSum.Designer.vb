<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMaterialSum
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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblWeight As System.Windows.Forms.Label
    Friend WithEvents lblPart As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblPartSumPrice As System.Windows.Forms.Label
    Friend WithEvents lblPartSumWeight As System.Windows.Forms.Label
    Friend WithEvents lblPartInfo As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents listPro As System.Windows.Forms.ListBox
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblWeight = New System.Windows.Forms.Label
        Me.lblPart = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.lblPartSumPrice = New System.Windows.Forms.Label
        Me.lblPartSumWeight = New System.Windows.Forms.Label
        Me.lblPartInfo = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.listPro = New System.Windows.Forms.ListBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblWeight)
        Me.GroupBox1.Controls.Add(Me.lblPart)
        Me.GroupBox1.Controls.Add(Me.lblPrice)
        Me.GroupBox1.Controls.Add(Me.lblPartSumPrice)
        Me.GroupBox1.Controls.Add(Me.lblPartSumWeight)
        Me.GroupBox1.Controls.Add(Me.lblPartInfo)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 87)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'lblWeight
        '
        Me.lblWeight.AutoSize = True
        Me.lblWeight.Font = New System.Drawing.Font("黑体", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblWeight.ForeColor = System.Drawing.Color.Blue
        Me.lblWeight.Location = New System.Drawing.Point(308, 41)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(62, 16)
        Me.lblWeight.TabIndex = 15
        Me.lblWeight.Text = "Label2"
        '
        'lblPart
        '
        Me.lblPart.AutoSize = True
        Me.lblPart.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPart.ForeColor = System.Drawing.Color.DimGray
        Me.lblPart.Location = New System.Drawing.Point(188, 13)
        Me.lblPart.Name = "lblPart"
        Me.lblPart.Size = New System.Drawing.Size(62, 16)
        Me.lblPart.TabIndex = 14
        Me.lblPart.Text = "Label2"
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.Font = New System.Drawing.Font("黑体", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblPrice.ForeColor = System.Drawing.Color.Chocolate
        Me.lblPrice.Location = New System.Drawing.Point(90, 41)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(62, 16)
        Me.lblPrice.TabIndex = 12
        Me.lblPrice.Text = "Label2"
        '
        'lblPartSumPrice
        '
        Me.lblPartSumPrice.AutoSize = True
        Me.lblPartSumPrice.Location = New System.Drawing.Point(21, 45)
        Me.lblPartSumPrice.Name = "lblPartSumPrice"
        Me.lblPartSumPrice.Size = New System.Drawing.Size(65, 12)
        Me.lblPartSumPrice.TabIndex = 11
        Me.lblPartSumPrice.Text = "材料成本："
        '
        'lblPartSumWeight
        '
        Me.lblPartSumWeight.AutoSize = True
        Me.lblPartSumWeight.Location = New System.Drawing.Point(264, 45)
        Me.lblPartSumWeight.Name = "lblPartSumWeight"
        Me.lblPartSumWeight.Size = New System.Drawing.Size(41, 12)
        Me.lblPartSumWeight.TabIndex = 10
        Me.lblPartSumWeight.Text = "总重："
        '
        'lblPartInfo
        '
        Me.lblPartInfo.AutoSize = True
        Me.lblPartInfo.Location = New System.Drawing.Point(141, 17)
        Me.lblPartInfo.Name = "lblPartInfo"
        Me.lblPartInfo.Size = New System.Drawing.Size(41, 12)
        Me.lblPartInfo.TabIndex = 9
        Me.lblPartInfo.Text = "零件："
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(355, 305)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(92, 28)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "退出"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "未参与计算零件展示："
        '
        'listPro
        '
        Me.listPro.FormattingEnabled = True
        Me.listPro.ItemHeight = 12
        Me.listPro.Items.AddRange(New Object() {"编号是:1000000756的子件的<<数量>>是零,未参与<<总重>>及<<总价>>的计算!"})
        Me.listPro.Location = New System.Drawing.Point(6, 127)
        Me.listPro.Name = "listPro"
        Me.listPro.Size = New System.Drawing.Size(438, 172)
        Me.listPro.TabIndex = 7
        '
        'FrmMaterialSum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 340)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.listPro)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMaterialSum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "材料成本"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

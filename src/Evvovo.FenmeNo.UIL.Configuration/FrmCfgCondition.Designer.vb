<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCfgCondition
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCfgCondition))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdDown = New System.Windows.Forms.Button
        Me.CmdUP = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        Me.CmdModify = New System.Windows.Forms.Button
        Me.CmdAddComplex = New System.Windows.Forms.Button
        Me.CmdAddsimple = New System.Windows.Forms.Button
        Me.LboxCondition = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmdOk = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.Tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmdDown)
        Me.GroupBox1.Controls.Add(Me.CmdUP)
        Me.GroupBox1.Controls.Add(Me.CmdDel)
        Me.GroupBox1.Controls.Add(Me.CmdModify)
        Me.GroupBox1.Controls.Add(Me.CmdAddComplex)
        Me.GroupBox1.Controls.Add(Me.CmdAddsimple)
        Me.GroupBox1.Controls.Add(Me.LboxCondition)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(554, 298)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'CmdDown
        '
        Me.CmdDown.Image = CType(resources.GetObject("CmdDown.Image"), System.Drawing.Image)
        Me.CmdDown.Location = New System.Drawing.Point(510, 142)
        Me.CmdDown.Name = "CmdDown"
        Me.CmdDown.Size = New System.Drawing.Size(31, 39)
        Me.CmdDown.TabIndex = 9
        Me.CmdDown.UseVisualStyleBackColor = True
        '
        'CmdUP
        '
        Me.CmdUP.Image = CType(resources.GetObject("CmdUP.Image"), System.Drawing.Image)
        Me.CmdUP.Location = New System.Drawing.Point(510, 66)
        Me.CmdUP.Name = "CmdUP"
        Me.CmdUP.Size = New System.Drawing.Size(31, 39)
        Me.CmdUP.TabIndex = 8
        Me.CmdUP.UseVisualStyleBackColor = True
        '
        'CmdDel
        '
        Me.CmdDel.Location = New System.Drawing.Point(461, 267)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(89, 25)
        Me.CmdDel.TabIndex = 7
        Me.CmdDel.Text = ""
        Me.CmdDel.UseVisualStyleBackColor = True
        '
        'CmdModify
        '
        Me.CmdModify.Location = New System.Drawing.Point(370, 267)
        Me.CmdModify.Name = "CmdModify"
        Me.CmdModify.Size = New System.Drawing.Size(89, 25)
        Me.CmdModify.TabIndex = 6
        Me.CmdModify.Text = ""
        Me.CmdModify.UseVisualStyleBackColor = True
        '
        'CmdAddComplex
        '
        Me.CmdAddComplex.Location = New System.Drawing.Point(277, 267)
        Me.CmdAddComplex.Name = "CmdAddComplex"
        Me.CmdAddComplex.Size = New System.Drawing.Size(89, 25)
        Me.CmdAddComplex.TabIndex = 5
        Me.CmdAddComplex.Text = ""
        Me.CmdAddComplex.UseVisualStyleBackColor = True
        '
        'CmdAddsimple
        '
        Me.CmdAddsimple.Location = New System.Drawing.Point(185, 267)
        Me.CmdAddsimple.Name = "CmdAddsimple"
        Me.CmdAddsimple.Size = New System.Drawing.Size(89, 25)
        Me.CmdAddsimple.TabIndex = 4
        Me.CmdAddsimple.Text = ""
        Me.CmdAddsimple.UseVisualStyleBackColor = True
        '
        'LboxCondition
        '
        Me.LboxCondition.FormattingEnabled = True
        Me.LboxCondition.ItemHeight = 12
        Me.LboxCondition.Location = New System.Drawing.Point(7, 16)
        Me.LboxCondition.Name = "LboxCondition"
        Me.LboxCondition.Size = New System.Drawing.Size(486, 244)
        Me.LboxCondition.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 315)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(239, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 338)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(287, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = ""
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(406, 322)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 3
        Me.CmdOk.Text = "(&O)"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(483, 322)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 4
        Me.CmdCancel.Text = "(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'FrmCfgCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 359)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCfgCondition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdModify As System.Windows.Forms.Button
    Friend WithEvents CmdAddComplex As System.Windows.Forms.Button
    Friend WithEvents CmdAddsimple As System.Windows.Forms.Button
    Friend WithEvents LboxCondition As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdDown As System.Windows.Forms.Button
    Friend WithEvents CmdUP As System.Windows.Forms.Button
    Friend WithEvents Tip As System.Windows.Forms.ToolTip

End Class

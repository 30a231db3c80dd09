<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCFGStatus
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtRemark = New System.Windows.Forms.TextBox
        Me.TxtStatusName = New System.Windows.Forms.TextBox
        Me.TxtStatusID = New System.Windows.Forms.TextBox
        Me.CmdCode = New System.Windows.Forms.Button
        Me.ChkRecord = New System.Windows.Forms.CheckBox
        Me.TlCfgStatus = New DevExpress.XtraTreeList.TreeList
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOK = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TlCfgStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ChkRecord)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TlCfgStatus)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdOK)
        Me.SplitContainer1.Size = New System.Drawing.Size(682, 486)
        Me.SplitContainer1.SplitterDistance = 89
        Me.SplitContainer1.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(521, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(185, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "："
        Me.Label4.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtRemark)
        Me.GroupBox1.Controls.Add(Me.TxtStatusName)
        Me.GroupBox1.Controls.Add(Me.TxtStatusID)
        Me.GroupBox1.Controls.Add(Me.CmdCode)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(491, 83)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(256, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "："
        '
        'TxtRemark
        '
        Me.TxtRemark.Location = New System.Drawing.Point(103, 55)
        Me.TxtRemark.Name = "TxtRemark"
        Me.TxtRemark.Size = New System.Drawing.Size(382, 21)
        Me.TxtRemark.TabIndex = 3
        '
        'TxtStatusName
        '
        Me.TxtStatusName.Location = New System.Drawing.Point(347, 19)
        Me.TxtStatusName.Name = "TxtStatusName"
        Me.TxtStatusName.Size = New System.Drawing.Size(138, 21)
        Me.TxtStatusName.TabIndex = 2
        '
        'TxtStatusID
        '
        Me.TxtStatusID.Location = New System.Drawing.Point(103, 19)
        Me.TxtStatusID.Name = "TxtStatusID"
        Me.TxtStatusID.Size = New System.Drawing.Size(109, 21)
        Me.TxtStatusID.TabIndex = 1
        '
        'CmdCode
        '
        Me.CmdCode.Location = New System.Drawing.Point(218, 18)
        Me.CmdCode.Name = "CmdCode"
        Me.CmdCode.Size = New System.Drawing.Size(33, 23)
        Me.CmdCode.TabIndex = 0
        Me.CmdCode.Text = "..."
        Me.CmdCode.UseVisualStyleBackColor = True
        '
        'ChkRecord
        '
        Me.ChkRecord.AutoSize = True
        Me.ChkRecord.Location = New System.Drawing.Point(14, 366)
        Me.ChkRecord.Name = "ChkRecord"
        Me.ChkRecord.Size = New System.Drawing.Size(180, 16)
        Me.ChkRecord.TabIndex = 4
        Me.ChkRecord.Text = ""
        Me.ChkRecord.UseVisualStyleBackColor = True
        Me.ChkRecord.Visible = False
        '
        'TlCfgStatus
        '
        Me.TlCfgStatus.Location = New System.Drawing.Point(1, -2)
        Me.TlCfgStatus.Name = "TlCfgStatus"
        Me.TlCfgStatus.Size = New System.Drawing.Size(682, 356)
        Me.TlCfgStatus.TabIndex = 3
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(606, 360)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "(&C)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(527, 360)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(73, 25)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Text = "&O)"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'FrmCFGStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 486)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmCFGStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TlCfgStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtRemark As System.Windows.Forms.TextBox
    Friend WithEvents TxtStatusName As System.Windows.Forms.TextBox
    Friend WithEvents TxtStatusID As System.Windows.Forms.TextBox
    Friend WithEvents CmdCode As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents ChkRecord As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents TlCfgStatus As DevExpress.XtraTreeList.TreeList
End Class

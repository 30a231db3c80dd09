<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPartmasterUsed
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    Public WithEvents CmdExcel As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmbViewtype As System.Windows.Forms.ComboBox
    Public WithEvents LblViewtype As System.Windows.Forms.Label
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents LblQueryInfo As System.Windows.Forms.Label
    Public WithEvents FraQueryInfo As System.Windows.Forms.GroupBox
    Public WithEvents optOne As System.Windows.Forms.RadioButton
    Public WithEvents optMore As System.Windows.Forms.RadioButton
    Public WithEvents optNewOne As System.Windows.Forms.RadioButton
    Public WithEvents optNewMore As System.Windows.Forms.RadioButton
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents FraQueryType As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtSuperID As System.Windows.Forms.TextBox
    Public WithEvents txtSubID As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FraQuery As System.Windows.Forms.GroupBox
    Public WithEvents lv As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public cdlFindFileOpen As System.Windows.Forms.OpenFileDialog
    Public cdlFindFileSave As System.Windows.Forms.SaveFileDialog
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdExcel = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.FraQueryInfo = New System.Windows.Forms.GroupBox()
        Me.CmbViewtype = New System.Windows.Forms.ComboBox()
        Me.LblViewtype = New System.Windows.Forms.Label()
        Me.LblQueryInfo = New System.Windows.Forms.Label()
        Me.FraQueryType = New System.Windows.Forms.GroupBox()
        Me.optOne = New System.Windows.Forms.RadioButton()
        Me.optMore = New System.Windows.Forms.RadioButton()
        Me.optNewOne = New System.Windows.Forms.RadioButton()
        Me.optNewMore = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FraQuery = New System.Windows.Forms.GroupBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtSuperID = New System.Windows.Forms.TextBox()
        Me.txtSubID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lv = New Evvovo.FenmeNo.BRL.UserControl.CustomListView()
        Me.cdlFindFileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.cdlFindFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.FraQueryInfo.SuspendLayout()
        Me.FraQueryType.SuspendLayout()
        Me.FraQuery.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdExcel
        '
        Me.CmdExcel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdExcel.Location = New System.Drawing.Point(594, 524)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExcel.Size = New System.Drawing.Size(73, 25)
        Me.CmdExcel.TabIndex = 18
        Me.CmdExcel.Text = ""
        Me.CmdExcel.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdExit.Location = New System.Drawing.Point(675, 524)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(73, 25)
        Me.CmdExit.TabIndex = 17
        Me.CmdExit.Text = ""
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'FraQueryInfo
        '
        Me.FraQueryInfo.BackColor = System.Drawing.SystemColors.Control
        Me.FraQueryInfo.Controls.Add(Me.CmbViewtype)
        Me.FraQueryInfo.Controls.Add(Me.LblViewtype)
        Me.FraQueryInfo.Controls.Add(Me.LblQueryInfo)
        Me.FraQueryInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraQueryInfo.Location = New System.Drawing.Point(244, 41)
        Me.FraQueryInfo.Name = "FraQueryInfo"
        Me.FraQueryInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraQueryInfo.Size = New System.Drawing.Size(504, 36)
        Me.FraQueryInfo.TabIndex = 12
        Me.FraQueryInfo.TabStop = False
        '
        'CmbViewtype
        '
        Me.CmbViewtype.BackColor = System.Drawing.SystemColors.Window
        Me.CmbViewtype.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbViewtype.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbViewtype.Location = New System.Drawing.Point(395, 12)
        Me.CmbViewtype.Name = "CmbViewtype"
        Me.CmbViewtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbViewtype.Size = New System.Drawing.Size(105, 20)
        Me.CmbViewtype.TabIndex = 15
        '
        'LblViewtype
        '
        Me.LblViewtype.BackColor = System.Drawing.SystemColors.Control
        Me.LblViewtype.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblViewtype.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblViewtype.Location = New System.Drawing.Point(338, 14)
        Me.LblViewtype.Name = "LblViewtype"
        Me.LblViewtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblViewtype.Size = New System.Drawing.Size(60, 17)
        Me.LblViewtype.TabIndex = 16
        Me.LblViewtype.Text = ""
        '
        'LblQueryInfo
        '
        Me.LblQueryInfo.BackColor = System.Drawing.SystemColors.Control
        Me.LblQueryInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblQueryInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblQueryInfo.Location = New System.Drawing.Point(7, 14)
        Me.LblQueryInfo.Name = "LblQueryInfo"
        Me.LblQueryInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblQueryInfo.Size = New System.Drawing.Size(338, 16)
        Me.LblQueryInfo.TabIndex = 13
        Me.LblQueryInfo.Text = ""
        '
        'FraQueryType
        '
        Me.FraQueryType.BackColor = System.Drawing.SystemColors.Control
        Me.FraQueryType.Controls.Add(Me.optOne)
        Me.FraQueryType.Controls.Add(Me.optMore)
        Me.FraQueryType.Controls.Add(Me.optNewOne)
        Me.FraQueryType.Controls.Add(Me.optNewMore)
        Me.FraQueryType.Controls.Add(Me.Label3)
        Me.FraQueryType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraQueryType.Location = New System.Drawing.Point(244, 5)
        Me.FraQueryType.Name = "FraQueryType"
        Me.FraQueryType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraQueryType.Size = New System.Drawing.Size(504, 36)
        Me.FraQueryType.TabIndex = 11
        Me.FraQueryType.TabStop = False
        '
        'optOne
        '
        Me.optOne.BackColor = System.Drawing.SystemColors.Control
        Me.optOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOne.Location = New System.Drawing.Point(319, 9)
        Me.optOne.Name = "optOne"
        Me.optOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOne.Size = New System.Drawing.Size(73, 25)
        Me.optOne.TabIndex = 5
        Me.optOne.TabStop = True
        Me.optOne.Text = ""
        Me.optOne.UseVisualStyleBackColor = False
        '
        'optMore
        '
        Me.optMore.BackColor = System.Drawing.SystemColors.Control
        Me.optMore.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMore.Location = New System.Drawing.Point(427, 9)
        Me.optMore.Name = "optMore"
        Me.optMore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMore.Size = New System.Drawing.Size(73, 25)
        Me.optMore.TabIndex = 6
        Me.optMore.TabStop = True
        Me.optMore.Text = ""
        Me.optMore.UseVisualStyleBackColor = False
        '
        'optNewOne
        '
        Me.optNewOne.BackColor = System.Drawing.SystemColors.Control
        Me.optNewOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNewOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNewOne.Location = New System.Drawing.Point(101, 9)
        Me.optNewOne.Name = "optNewOne"
        Me.optNewOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNewOne.Size = New System.Drawing.Size(73, 25)
        Me.optNewOne.TabIndex = 3
        Me.optNewOne.TabStop = True
        Me.optNewOne.Text = ""
        Me.optNewOne.UseVisualStyleBackColor = False
        '
        'optNewMore
        '
        Me.optNewMore.BackColor = System.Drawing.SystemColors.Control
        Me.optNewMore.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNewMore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNewMore.Location = New System.Drawing.Point(210, 9)
        Me.optNewMore.Name = "optNewMore"
        Me.optNewMore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNewMore.Size = New System.Drawing.Size(73, 25)
        Me.optNewMore.TabIndex = 4
        Me.optNewMore.TabStop = True
        Me.optNewMore.Text = ""
        Me.optNewMore.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = ""
        '
        'FraQuery
        '
        Me.FraQuery.BackColor = System.Drawing.SystemColors.Control
        Me.FraQuery.Controls.Add(Me.cmdOK)
        Me.FraQuery.Controls.Add(Me.txtSuperID)
        Me.FraQuery.Controls.Add(Me.txtSubID)
        Me.FraQuery.Controls.Add(Me.Label1)
        Me.FraQuery.Controls.Add(Me.Label2)
        Me.FraQuery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraQuery.Location = New System.Drawing.Point(7, 5)
        Me.FraQuery.Name = "FraQuery"
        Me.FraQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraQuery.Size = New System.Drawing.Size(234, 72)
        Me.FraQuery.TabIndex = 8
        Me.FraQuery.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(174, 45)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(53, 22)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = ""
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtSuperID
        '
        Me.txtSuperID.AcceptsReturn = True
        Me.txtSuperID.BackColor = System.Drawing.SystemColors.Window
        Me.txtSuperID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSuperID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSuperID.Location = New System.Drawing.Point(47, 15)
        Me.txtSuperID.MaxLength = 0
        Me.txtSuperID.Name = "txtSuperID"
        Me.txtSuperID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSuperID.Size = New System.Drawing.Size(121, 21)
        Me.txtSuperID.TabIndex = 2
        '
        'txtSubID
        '
        Me.txtSubID.AcceptsReturn = True
        Me.txtSubID.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubID.Location = New System.Drawing.Point(47, 44)
        Me.txtSubID.MaxLength = 0
        Me.txtSubID.Name = "txtSubID"
        Me.txtSubID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubID.Size = New System.Drawing.Size(121, 21)
        Me.txtSubID.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = ""
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = ""
        '
        'lv
        '
        Me.lv.BackColor = System.Drawing.SystemColors.Window
        Me.lv.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lv.FullRowSelect = True
        Me.lv.GridLines = True
        Me.lv.HideSelection = False
        Me.lv.Location = New System.Drawing.Point(8, 80)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(743, 434)
        Me.lv.Sorted = True
        Me.lv.TabIndex = 7
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'frmPartmasterUsed
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(751, 556)
        Me.Controls.Add(Me.CmdExcel)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.FraQueryInfo)
        Me.Controls.Add(Me.FraQueryType)
        Me.Controls.Add(Me.FraQuery)
        Me.Controls.Add(Me.lv)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmPartmasterUsed"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.FraQueryInfo.ResumeLayout(False)
        Me.FraQueryType.ResumeLayout(False)
        Me.FraQueryType.PerformLayout()
        Me.FraQuery.ResumeLayout(False)
        Me.FraQuery.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFolderRightShow
#Region "Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public cdlFindFileOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdExcel As System.Windows.Forms.Button
    Public cdlFindFileSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents lvRightReport As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cdlFindFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.cdlFindFileSave = New System.Windows.Forms.SaveFileDialog
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdExcel = New System.Windows.Forms.Button
        Me.lvRightReport = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdExit.Location = New System.Drawing.Point(410, 344)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(73, 25)
        Me.CmdExit.TabIndex = 2
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdExcel
        '
        Me.CmdExcel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdExcel.Location = New System.Drawing.Point(328, 344)
        Me.CmdExcel.Name = "CmdExcel"
        Me.CmdExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExcel.Size = New System.Drawing.Size(73, 25)
        Me.CmdExcel.TabIndex = 1
        Me.CmdExcel.UseVisualStyleBackColor = False
        '
        'lvRightReport
        '
        Me.lvRightReport.AllowColumnReorder = True
        Me.lvRightReport.BackColor = System.Drawing.SystemColors.Window
        Me.lvRightReport.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvRightReport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvRightReport.FullRowSelect = True
        Me.lvRightReport.GridLines = True
        Me.lvRightReport.Location = New System.Drawing.Point(4, 7)
        Me.lvRightReport.Name = "lvRightReport"
        Me.lvRightReport.Size = New System.Drawing.Size(481, 321)
        Me.lvRightReport.Sorted = True
        Me.lvRightReport.TabIndex = 0
        Me.lvRightReport.UseCompatibleStateImageBehavior = False
        Me.lvRightReport.View = System.Windows.Forms.View.Details
        Me.lvRightReport.VirtualFillListSize = 0
        '
        'FrmFolderRightShow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CmdExit
        Me.ClientSize = New System.Drawing.Size(490, 393)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdExcel)
        Me.Controls.Add(Me.lvRightReport)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmFolderRightShow"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

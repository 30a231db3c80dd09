<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits CustomMsgForm
#Region "Windows 窗体设计器生成的代码 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
	End Sub
	'窗体重写 Dispose，以清理组件列表。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cmdIncept As System.Windows.Forms.Button
    Public WithEvents cmdSend As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents ToolStripButtonNewMessage As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonSplit2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripButtonRefresh As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonMessageManage As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonSplit1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripButtonMySet As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.cmdIncept = New System.Windows.Forms.Button
        Me.LstSend = New DevExpress.XtraTreeList.TreeList
        Me.ilStateIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.LstIncept = New DevExpress.XtraTreeList.TreeList
        Me.cmdSend = New System.Windows.Forms.Button
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripButtonNewMessage = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonSplit2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonRefresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonMessageManage = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonSplit1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonMySet = New System.Windows.Forms.ToolStripButton
        Me.StatusInfo = New System.Windows.Forms.StatusStrip
        Me.user = New System.Windows.Forms.ToolStripStatusLabel
        Me.status = New System.Windows.Forms.ToolStripStatusLabel
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemMsgManage = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemPsnSet = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemLogout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemClose = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemNew = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemSave = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialogMsg = New System.Windows.Forms.SaveFileDialog
        Me.Picture1.SuspendLayout()
        CType(Me.LstSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LstIncept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Toolbar1.SuspendLayout()
        Me.StatusInfo.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.cmdIncept)
        Me.Picture1.Controls.Add(Me.LstSend)
        Me.Picture1.Controls.Add(Me.LstIncept)
        Me.Picture1.Controls.Add(Me.cmdSend)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 29)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(289, 329)
        Me.Picture1.TabIndex = 2
        Me.Picture1.TabStop = True
        '
        'cmdIncept
        '
        Me.cmdIncept.BackColor = System.Drawing.SystemColors.Control
        Me.cmdIncept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdIncept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdIncept.Location = New System.Drawing.Point(0, 32)
        Me.cmdIncept.Name = "cmdIncept"
        Me.cmdIncept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdIncept.Size = New System.Drawing.Size(289, 27)
        Me.cmdIncept.TabIndex = 4
        Me.cmdIncept.Text = ""
        Me.cmdIncept.UseVisualStyleBackColor = False
        '
        'LstSend
        '
        Me.LstSend.Location = New System.Drawing.Point(0, 172)
        Me.LstSend.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.LstSend.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LstSend.Name = "LstSend"
        Me.LstSend.OptionsBehavior.AutoChangeParent = False
        Me.LstSend.OptionsBehavior.AutoSelectAllInEditor = False
        Me.LstSend.OptionsBehavior.Editable = False
        Me.LstSend.OptionsBehavior.ExpandNodeOnDrag = False
        Me.LstSend.OptionsBehavior.ImmediateEditor = False
        Me.LstSend.OptionsPrint.AutoWidth = False
        Me.LstSend.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.LstSend.OptionsSelection.MultiSelect = True
        Me.LstSend.OptionsView.AutoWidth = False
        Me.LstSend.OptionsView.ShowFocusedFrame = False
        Me.LstSend.OptionsView.ShowHorzLines = False
        Me.LstSend.OptionsView.ShowIndicator = False
        Me.LstSend.OptionsView.ShowRoot = False
        Me.LstSend.OptionsView.ShowVertLines = False
        Me.LstSend.SelectImageList = Me.ilStateIcons
        Me.LstSend.Size = New System.Drawing.Size(182, 89)
        Me.LstSend.TabIndex = 53
        Me.LstSend.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.Solid
        Me.LstSend.Visible = False
        '
        'ilStateIcons
        '
        Me.ilStateIcons.ImageStream = CType(resources.GetObject("ilStateIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilStateIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ilStateIcons.Images.SetKeyName(0, "Expanded")
        Me.ilStateIcons.Images.SetKeyName(1, "Collapsed")
        Me.ilStateIcons.Images.SetKeyName(2, "ReadMail")
        Me.ilStateIcons.Images.SetKeyName(3, "SendMes")
        Me.ilStateIcons.Images.SetKeyName(4, "NoReadMes")
        Me.ilStateIcons.Images.SetKeyName(5, "MsgManager")
        Me.ilStateIcons.Images.SetKeyName(6, "msgGroupmail")
        '
        'LstIncept
        '
        Me.LstIncept.Location = New System.Drawing.Point(0, 65)
        Me.LstIncept.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.LstIncept.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LstIncept.Name = "LstIncept"
        Me.LstIncept.OptionsBehavior.AutoChangeParent = False
        Me.LstIncept.OptionsBehavior.AutoSelectAllInEditor = False
        Me.LstIncept.OptionsBehavior.Editable = False
        Me.LstIncept.OptionsBehavior.ExpandNodeOnDrag = False
        Me.LstIncept.OptionsBehavior.ImmediateEditor = False
        Me.LstIncept.OptionsPrint.AutoWidth = False
        Me.LstIncept.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.LstIncept.OptionsSelection.MultiSelect = True
        Me.LstIncept.OptionsView.AutoWidth = False
        Me.LstIncept.OptionsView.ShowFocusedFrame = False
        Me.LstIncept.OptionsView.ShowHorzLines = False
        Me.LstIncept.OptionsView.ShowIndicator = False
        Me.LstIncept.OptionsView.ShowVertLines = False
        Me.LstIncept.SelectImageList = Me.ilStateIcons
        Me.LstIncept.Size = New System.Drawing.Size(182, 89)
        Me.LstIncept.TabIndex = 52
        '
        'cmdSend
        '
        Me.cmdSend.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSend.Location = New System.Drawing.Point(0, 0)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSend.Size = New System.Drawing.Size(289, 27)
        Me.cmdSend.TabIndex = 3
        Me.cmdSend.Text = ""
        Me.cmdSend.UseVisualStyleBackColor = False
        '
        'Toolbar1
        '
        Me.Toolbar1.ImageList = Me.ImageList1
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonNewMessage, Me.ToolStripButtonSplit2, Me.ToolStripButtonRefresh, Me.ToolStripButtonMessageManage, Me.ToolStripButtonSplit1, Me.ToolStripButtonMySet})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(293, 25)
        Me.Toolbar1.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "mes")
        Me.ImageList1.Images.SetKeyName(1, "refresh")
        Me.ImageList1.Images.SetKeyName(2, "psn")
        Me.ImageList1.Images.SetKeyName(3, "mesmanager")
        '
        'ToolStripButtonNewMessage
        '
        Me.ToolStripButtonNewMessage.AutoSize = False
        Me.ToolStripButtonNewMessage.ImageKey = "mes"
        Me.ToolStripButtonNewMessage.Name = "ToolStripButtonNewMessage"
        Me.ToolStripButtonNewMessage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonNewMessage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonNewMessage.ToolTipText = ""
        '
        'ToolStripButtonSplit2
        '
        Me.ToolStripButtonSplit2.AutoSize = False
        Me.ToolStripButtonSplit2.Name = "ToolStripButtonSplit2"
        Me.ToolStripButtonSplit2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonRefresh
        '
        Me.ToolStripButtonRefresh.AutoSize = False
        Me.ToolStripButtonRefresh.ImageKey = "refresh"
        Me.ToolStripButtonRefresh.Name = "ToolStripButtonRefresh"
        Me.ToolStripButtonRefresh.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonRefresh.ToolTipText = ""
        '
        'ToolStripButtonMessageManage
        '
        Me.ToolStripButtonMessageManage.AutoSize = False
        Me.ToolStripButtonMessageManage.ImageKey = "mesmanager"
        Me.ToolStripButtonMessageManage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonMessageManage.Name = "ToolStripButtonMessageManage"
        Me.ToolStripButtonMessageManage.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonMessageManage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonMessageManage.ToolTipText = ""
        '
        'ToolStripButtonSplit1
        '
        Me.ToolStripButtonSplit1.AutoSize = False
        Me.ToolStripButtonSplit1.Name = "ToolStripButtonSplit1"
        Me.ToolStripButtonSplit1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonMySet
        '
        Me.ToolStripButtonMySet.AutoSize = False
        Me.ToolStripButtonMySet.ImageKey = "psn"
        Me.ToolStripButtonMySet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonMySet.Name = "ToolStripButtonMySet"
        Me.ToolStripButtonMySet.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonMySet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonMySet.ToolTipText = ""
        '
        'StatusInfo
        '
        Me.StatusInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.user, Me.status})
        Me.StatusInfo.Location = New System.Drawing.Point(0, 381)
        Me.StatusInfo.Name = "StatusInfo"
        Me.StatusInfo.Size = New System.Drawing.Size(293, 22)
        Me.StatusInfo.TabIndex = 3
        Me.StatusInfo.Text = "StatusStrip1"
        '
        'user
        '
        Me.user.AutoSize = False
        Me.user.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.user.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.user.Margin = New System.Windows.Forms.Padding(0)
        Me.user.Name = "user"
        Me.user.Size = New System.Drawing.Size(100, 22)
        Me.user.Text = "ToolStripStatusLabel1"
        '
        'status
        '
        Me.status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.status.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.status.Margin = New System.Windows.Forms.Padding(0)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(178, 22)
        Me.status.Spring = True
        Me.status.Text = "ToolStripStatusLabel1"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = ""
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemMsgManage, Me.ToolStripMenuItemPsnSet, Me.ToolStripSeparator1, Me.ToolStripMenuItemLogout, Me.ToolStripMenuItemClose})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(119, 120)
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemOpen.Text = ""
        '
        'ToolStripMenuItemMsgManage
        '
        Me.ToolStripMenuItemMsgManage.Name = "ToolStripMenuItemMsgManage"
        Me.ToolStripMenuItemMsgManage.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemMsgManage.Text = ""
        '
        'ToolStripMenuItemPsnSet
        '
        Me.ToolStripMenuItemPsnSet.Name = "ToolStripMenuItemPsnSet"
        Me.ToolStripMenuItemPsnSet.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemPsnSet.Text = ""
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(115, 6)
        '
        'ToolStripMenuItemLogout
        '
        Me.ToolStripMenuItemLogout.Name = "ToolStripMenuItemLogout"
        Me.ToolStripMenuItemLogout.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemLogout.Text = ""
        '
        'ToolStripMenuItemClose
        '
        Me.ToolStripMenuItemClose.Name = "ToolStripMenuItemClose"
        Me.ToolStripMenuItemClose.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemClose.Text = ""
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNew, Me.ToolStripMenuItemView, Me.ToolStripMenuItemDel, Me.ToolStripMenuItemSave})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(95, 92)
        '
        'ToolStripMenuItemNew
        '
        Me.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew"
        Me.ToolStripMenuItemNew.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemNew.Text = ""
        '
        'ToolStripMenuItemView
        '
        Me.ToolStripMenuItemView.Name = "ToolStripMenuItemView"
        Me.ToolStripMenuItemView.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemView.Text = ""
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemDel.Text = ""
        '
        'ToolStripMenuItemSave
        '
        Me.ToolStripMenuItemSave.Name = "ToolStripMenuItemSave"
        Me.ToolStripMenuItemSave.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemSave.Text = ""
        '
        'SaveFileDialogMsg
        '
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(293, 403)
        Me.Controls.Add(Me.StatusInfo)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Toolbar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(364, 163)
        Me.Name = "FrmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = ""
        Me.Picture1.ResumeLayout(False)
        CType(Me.LstSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LstIncept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.StatusInfo.ResumeLayout(False)
        Me.StatusInfo.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents StatusInfo As System.Windows.Forms.StatusStrip
    Friend WithEvents user As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ilStateIcons As System.Windows.Forms.ImageList
    Friend WithEvents LstIncept As DevExpress.XtraTreeList.TreeList
    Friend WithEvents LstSend As DevExpress.XtraTreeList.TreeList
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialogMsg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItemLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMsgManage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPsnSet As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class

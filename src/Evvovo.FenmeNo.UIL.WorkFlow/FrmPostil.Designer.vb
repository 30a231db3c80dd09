<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPostil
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
    Public WithEvents write As System.Windows.Forms.ToolStripButton
    Public WithEvents save As System.Windows.Forms.ToolStripButton
    Public WithEvents tuichu As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public AddFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPostil))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.write = New System.Windows.Forms.ToolStripButton
        Me.save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButtonFile = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItemAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDownload = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemView = New System.Windows.Forms.ToolStripMenuItem
        Me.tuichu = New System.Windows.Forms.ToolStripButton
        Me.cmbpos = New System.Windows.Forms.ToolStripComboBox
        Me.AddFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.txtPos = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbDate = New System.Windows.Forms.Label
        Me.lbPsn = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbObj = New System.Windows.Forms.Label
        Me.Toolbar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Toolbar1
        '
        Me.Toolbar1.ImageList = Me.ImageList1
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.write, Me.save, Me.ToolStripDropDownButtonFile, Me.tuichu, Me.cmbpos})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(478, 25)
        Me.Toolbar1.TabIndex = 9
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "postil")
        Me.ImageList1.Images.SetKeyName(1, "write")
        Me.ImageList1.Images.SetKeyName(2, "save")
        Me.ImageList1.Images.SetKeyName(3, "exit")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "download")
        '
        'write
        '
        Me.write.AutoSize = False
        Me.write.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.write.ImageIndex = 0
        Me.write.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.write.Name = "write"
        Me.write.Size = New System.Drawing.Size(23, 22)
        '
        'save
        '
        Me.save.AutoSize = False
        Me.save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.save.ImageIndex = 5
        Me.save.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.save.Name = "save"
        Me.save.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripDropDownButtonFile
        '
        Me.ToolStripDropDownButtonFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButtonFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemAdd, Me.ToolStripMenuItemDel, Me.ToolStripMenuItemDownload, Me.ToolStripMenuItemView})
        Me.ToolStripDropDownButtonFile.ImageIndex = 6
        Me.ToolStripDropDownButtonFile.Name = "ToolStripDropDownButtonFile"
        Me.ToolStripDropDownButtonFile.Size = New System.Drawing.Size(29, 22)
        '
        'ToolStripMenuItemAdd
        '
        Me.ToolStripMenuItemAdd.Name = "ToolStripMenuItemAdd"
        Me.ToolStripMenuItemAdd.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemDownload
        '
        Me.ToolStripMenuItemDownload.Name = "ToolStripMenuItemDownload"
        Me.ToolStripMenuItemDownload.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemView
        '
        Me.ToolStripMenuItemView.Name = "ToolStripMenuItemView"
        Me.ToolStripMenuItemView.Size = New System.Drawing.Size(65, 22)
        '
        'tuichu
        '
        Me.tuichu.AutoSize = False
        Me.tuichu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tuichu.ImageIndex = 7
        Me.tuichu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tuichu.Name = "tuichu"
        Me.tuichu.Size = New System.Drawing.Size(23, 22)
        '
        'cmbpos
        '
        Me.cmbpos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbpos.Margin = New System.Windows.Forms.Padding(50, 0, 1, 0)
        Me.cmbpos.Name = "cmbpos"
        Me.cmbpos.Size = New System.Drawing.Size(200, 25)
        '
        'txtPos
        '
        Me.txtPos.AcceptsReturn = True
        Me.txtPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPos.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPos.Location = New System.Drawing.Point(8, 98)
        Me.txtPos.MaxLength = 0
        Me.txtPos.Multiline = True
        Me.txtPos.Name = "txtPos"
        Me.txtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPos.Size = New System.Drawing.Size(463, 175)
        Me.txtPos.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(0, 12)
        Me.Label5.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(0, 12)
        Me.Label3.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(18, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(11, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = ":"
        '
        'lbDate
        '
        Me.lbDate.AutoSize = True
        Me.lbDate.BackColor = System.Drawing.SystemColors.Control
        Me.lbDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbDate.Location = New System.Drawing.Point(52, 78)
        Me.lbDate.Name = "lbDate"
        Me.lbDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbDate.Size = New System.Drawing.Size(0, 12)
        Me.lbDate.TabIndex = 4
        '
        'lbPsn
        '
        Me.lbPsn.AutoSize = True
        Me.lbPsn.BackColor = System.Drawing.SystemColors.Control
        Me.lbPsn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbPsn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPsn.Location = New System.Drawing.Point(52, 56)
        Me.lbPsn.Name = "lbPsn"
        Me.lbPsn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbPsn.Size = New System.Drawing.Size(0, 12)
        Me.lbPsn.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 280)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 2
        '
        'lbObj
        '
        Me.lbObj.AutoSize = True
        Me.lbObj.BackColor = System.Drawing.SystemColors.Control
        Me.lbObj.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbObj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbObj.Location = New System.Drawing.Point(52, 35)
        Me.lbObj.Name = "lbObj"
        Me.lbObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbObj.Size = New System.Drawing.Size(0, 12)
        Me.lbObj.TabIndex = 0
        '
        'FrmPostil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(478, 296)
        Me.Controls.Add(Me.txtPos)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbDate)
        Me.Controls.Add(Me.lbPsn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbObj)
        Me.Controls.Add(Me.Toolbar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.Name = "FrmPostil"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Public WithEvents txtPos As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lbDate As System.Windows.Forms.Label
    Public WithEvents lbPsn As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lbObj As System.Windows.Forms.Label
    Friend WithEvents cmbpos As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripDropDownButtonFile As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItemAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDownload As System.Windows.Forms.ToolStripMenuItem
End Class

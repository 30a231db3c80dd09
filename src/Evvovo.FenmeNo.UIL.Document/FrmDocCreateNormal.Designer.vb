<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocCreateNormal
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonAddFile = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonSoftEdit = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonUpload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonOk = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonCancel = New System.Windows.Forms.ToolStripButton
        Me.ColorDlg = New System.Windows.Forms.ColorDialog
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.ContextMenuStripDoc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemRelate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDelRelate = New System.Windows.Forms.ToolStripMenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.DocumentControl1 = New Evvovo.FenmeNo.UIL.Document.DocumentControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.LvFile = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.fileName = New System.Windows.Forms.ColumnHeader
        Me.fileSize = New System.Windows.Forms.ColumnHeader
        Me.fileDir = New System.Windows.Forms.ColumnHeader
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.LvDoc = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.oid = New System.Windows.Forms.ColumnHeader
        Me.version = New System.Windows.Forms.ColumnHeader
        Me.docName = New System.Windows.Forms.ColumnHeader
        Me.type = New System.Windows.Forms.ColumnHeader
        Me.creator = New System.Windows.Forms.ColumnHeader
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.LvUsedDoc = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStripDoc.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonAddFile, Me.ToolStripButtonSoftEdit, Me.ToolStripButtonUpload, Me.ToolStripSeparator2, Me.ToolStripButtonOk, Me.ToolStripButtonCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(672, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonAddFile
        '
        Me.ToolStripButtonAddFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAddFile.Name = "ToolStripButtonAddFile"
        Me.ToolStripButtonAddFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAddFile.Text = "ToolStripButton2"
        Me.ToolStripButtonAddFile.ToolTipText = "添加源文件"
        '
        'ToolStripButtonSoftEdit
        '
        Me.ToolStripButtonSoftEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSoftEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSoftEdit.Name = "ToolStripButtonSoftEdit"
        Me.ToolStripButtonSoftEdit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSoftEdit.Text = "ToolStripButton3"
        Me.ToolStripButtonSoftEdit.ToolTipText = "软件编辑"
        '
        'ToolStripButtonUpload
        '
        Me.ToolStripButtonUpload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonUpload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonUpload.Name = "ToolStripButtonUpload"
        Me.ToolStripButtonUpload.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonUpload.Text = "ToolStripButton2"
        Me.ToolStripButtonUpload.ToolTipText = "重新上传文件"
        Me.ToolStripButtonUpload.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonOk
        '
        Me.ToolStripButtonOk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOk.Name = "ToolStripButtonOk"
        Me.ToolStripButtonOk.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonOk.Text = "确定"
        '
        'ToolStripButtonCancel
        '
        Me.ToolStripButtonCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCancel.Name = "ToolStripButtonCancel"
        Me.ToolStripButtonCancel.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonCancel.Text = "ToolStripButton2"
        Me.ToolStripButtonCancel.ToolTipText = "取消"
        '
        'OpenFileDlg
        '
        Me.OpenFileDlg.FileName = "OpenFileDialog1"
        '
        'ContextMenuStripDoc
        '
        Me.ContextMenuStripDoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemRelate, Me.ToolStripMenuItemDelRelate})
        Me.ContextMenuStripDoc.Name = "ContextMenuStripDoc"
        Me.ContextMenuStripDoc.Size = New System.Drawing.Size(119, 48)
        '
        'ToolStripMenuItemRelate
        '
        Me.ToolStripMenuItemRelate.Name = "ToolStripMenuItemRelate"
        Me.ToolStripMenuItemRelate.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemRelate.Text = "关联图档"
        '
        'ToolStripMenuItemDelRelate
        '
        Me.ToolStripMenuItemDelRelate.Name = "ToolStripMenuItemDelRelate"
        Me.ToolStripMenuItemDelRelate.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItemDelRelate.Text = "移除关联"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(672, 458)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DocumentControl1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(664, 433)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "属性"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DocumentControl1
        '
        Me.DocumentControl1.AutoSize = True
        Me.DocumentControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentControl1.Location = New System.Drawing.Point(3, 3)
        Me.DocumentControl1.Name = "DocumentControl1"
        Me.DocumentControl1.Size = New System.Drawing.Size(658, 427)
        Me.DocumentControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(664, 433)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "源文件"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.LvFile)
        Me.SplitContainer2.Size = New System.Drawing.Size(658, 427)
        Me.SplitContainer2.SplitterDistance = 91
        Me.SplitContainer2.TabIndex = 0
        '
        'LvFile
        '
        Me.LvFile.AllowColumnReorder = True
        Me.LvFile.BackColor = System.Drawing.SystemColors.Window
        Me.LvFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.fileName, Me.fileSize, Me.fileDir})
        Me.LvFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvFile.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LvFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LvFile.FullRowSelect = True
        Me.LvFile.GridLines = True
        Me.LvFile.Location = New System.Drawing.Point(0, 0)
        Me.LvFile.Name = "LvFile"
        Me.LvFile.Size = New System.Drawing.Size(658, 91)
        Me.LvFile.Sorted = True
        Me.LvFile.TabIndex = 1
        Me.LvFile.UseCompatibleStateImageBehavior = False
        Me.LvFile.View = System.Windows.Forms.View.Details
        Me.LvFile.VirtualFillListSize = 0
        '
        'fileName
        '
        Me.fileName.Text = "文件名"
        Me.fileName.Width = 160
        '
        'fileSize
        '
        Me.fileSize.Text = "文件大小（KB）"
        Me.fileSize.Width = 101
        '
        'fileDir
        '
        Me.fileDir.Text = "本地路径"
        Me.fileDir.Width = 171
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(664, 433)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "关联"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.LvDoc)
        Me.SplitContainer3.Size = New System.Drawing.Size(658, 427)
        Me.SplitContainer3.SplitterDistance = 91
        Me.SplitContainer3.TabIndex = 0
        '
        'LvDoc
        '
        Me.LvDoc.AllowColumnReorder = True
        Me.LvDoc.BackColor = System.Drawing.SystemColors.Window
        Me.LvDoc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.oid, Me.version, Me.docName, Me.type, Me.creator})
        Me.LvDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvDoc.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LvDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LvDoc.FullRowSelect = True
        Me.LvDoc.GridLines = True
        Me.LvDoc.Location = New System.Drawing.Point(0, 0)
        Me.LvDoc.Name = "LvDoc"
        Me.LvDoc.Size = New System.Drawing.Size(658, 91)
        Me.LvDoc.Sorted = True
        Me.LvDoc.TabIndex = 2
        Me.LvDoc.UseCompatibleStateImageBehavior = False
        Me.LvDoc.View = System.Windows.Forms.View.Details
        Me.LvDoc.VirtualFillListSize = 0
        '
        'oid
        '
        Me.oid.Text = "图档代号"
        Me.oid.Width = 113
        '
        'version
        '
        Me.version.Text = "版本"
        Me.version.Width = 47
        '
        'docName
        '
        Me.docName.Text = "图档名称"
        Me.docName.Width = 102
        '
        'type
        '
        Me.type.Text = "图档类型"
        Me.type.Width = 111
        '
        'creator
        '
        Me.creator.Text = "创建人"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.SplitContainer4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(664, 433)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "被关联"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.LvUsedDoc)
        Me.SplitContainer4.Size = New System.Drawing.Size(658, 427)
        Me.SplitContainer4.SplitterDistance = 91
        Me.SplitContainer4.TabIndex = 1
        '
        'LvUsedDoc
        '
        Me.LvUsedDoc.AllowColumnReorder = True
        Me.LvUsedDoc.BackColor = System.Drawing.SystemColors.Window
        Me.LvUsedDoc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.LvUsedDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvUsedDoc.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LvUsedDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LvUsedDoc.FullRowSelect = True
        Me.LvUsedDoc.GridLines = True
        Me.LvUsedDoc.Location = New System.Drawing.Point(0, 0)
        Me.LvUsedDoc.Name = "LvUsedDoc"
        Me.LvUsedDoc.Size = New System.Drawing.Size(658, 91)
        Me.LvUsedDoc.Sorted = True
        Me.LvUsedDoc.TabIndex = 2
        Me.LvUsedDoc.UseCompatibleStateImageBehavior = False
        Me.LvUsedDoc.View = System.Windows.Forms.View.Details
        Me.LvUsedDoc.VirtualFillListSize = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "图档代号"
        Me.ColumnHeader1.Width = 113
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "版本"
        Me.ColumnHeader2.Width = 47
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "图档名称"
        Me.ColumnHeader3.Width = 102
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "图档类型"
        Me.ColumnHeader4.Width = 111
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "创建人"
        '
        'FrmDocCreateNormal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 483)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmDocCreateNormal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "新建图档"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStripDoc.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonOk As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonAddFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonSoftEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonUpload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColorDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ContextMenuStripDoc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemRelate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelRelate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents DocumentControl1 As Evvovo.FenmeNo.UIL.Document.DocumentControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Public WithEvents LvFile As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents fileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents fileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents fileDir As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Public WithEvents LvDoc As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents oid As System.Windows.Forms.ColumnHeader
    Friend WithEvents version As System.Windows.Forms.ColumnHeader
    Friend WithEvents docName As System.Windows.Forms.ColumnHeader
    Friend WithEvents type As System.Windows.Forms.ColumnHeader
    Friend WithEvents creator As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Public WithEvents LvUsedDoc As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelRole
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelRole))
        Me.Tab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.LvPsn = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TvOrg = New System.Windows.Forms.TreeView
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TvRole = New System.Windows.Forms.TreeView
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdOk = New System.Windows.Forms.Button
        Me.Tab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab
        '
        Me.Tab.Controls.Add(Me.TabPage1)
        Me.Tab.Controls.Add(Me.TabPage2)
        Me.Tab.Controls.Add(Me.TabPage3)
        Me.Tab.Location = New System.Drawing.Point(0, 0)
        Me.Tab.Name = "Tab"
        Me.Tab.SelectedIndex = 0
        Me.Tab.Size = New System.Drawing.Size(456, 412)
        Me.Tab.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LvPsn)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(448, 387)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LvPsn
        '
        Me.LvPsn.AllowColumnReorder = True
        Me.LvPsn.CheckBoxes = True
        Me.LvPsn.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LvPsn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvPsn.FullRowSelect = True
        Me.LvPsn.Location = New System.Drawing.Point(3, 3)
        Me.LvPsn.Name = "LvPsn"
        Me.LvPsn.Size = New System.Drawing.Size(442, 381)
        Me.LvPsn.SmallImageList = Me.ImageList1
        Me.LvPsn.Sorted = True
        Me.LvPsn.TabIndex = 0
        Me.LvPsn.UseCompatibleStateImageBehavior = False
        Me.LvPsn.View = System.Windows.Forms.View.Details
        Me.LvPsn.VirtualFillListSize = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Tag = "id"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Tag = "name"
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 200
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, ".ico")
        Me.ImageList1.Images.SetKeyName(1, ".ico")
        Me.ImageList1.Images.SetKeyName(2, ".ico")
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TvOrg)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(448, 387)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TvOrg
        '
        Me.TvOrg.CheckBoxes = True
        Me.TvOrg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvOrg.ImageIndex = 0
        Me.TvOrg.ImageList = Me.ImageList1
        Me.TvOrg.Location = New System.Drawing.Point(3, 3)
        Me.TvOrg.Name = "TvOrg"
        Me.TvOrg.SelectedImageIndex = 0
        Me.TvOrg.Size = New System.Drawing.Size(442, 381)
        Me.TvOrg.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TvRole)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(448, 387)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TvRole
        '
        Me.TvRole.CheckBoxes = True
        Me.TvRole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvRole.ImageIndex = 0
        Me.TvRole.ImageList = Me.ImageList1
        Me.TvRole.Location = New System.Drawing.Point(3, 3)
        Me.TvRole.Name = "TvRole"
        Me.TvRole.SelectedImageIndex = 0
        Me.TvRole.Size = New System.Drawing.Size(442, 381)
        Me.TvRole.TabIndex = 0
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(380, 415)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.CmdCancel.TabIndex = 6
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'CmdOk
        '
        Me.CmdOk.Location = New System.Drawing.Point(301, 415)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(73, 25)
        Me.CmdOk.TabIndex = 5
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'FrmSelRole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 444)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.Tab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelRole"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.Tab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents LvPsn As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TvOrg As System.Windows.Forms.TreeView
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TvRole As System.Windows.Forms.TreeView
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPartDocRelationDefine
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPartDocRelationDefine))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonExit = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage7 = New System.Windows.Forms.TabPage
        Me.LvPartToDoc = New System.Windows.Forms.ListView
        Me.cboDocProp = New System.Windows.Forms.ComboBox
        Me.cboPartProp = New System.Windows.Forms.ComboBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdRelApply = New System.Windows.Forms.Button
        Me.frmPutin = New System.Windows.Forms.GroupBox
        Me.optRelAll = New System.Windows.Forms.RadioButton
        Me.optRel = New System.Windows.Forms.RadioButton
        Me.ContextMenuRelationEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemModify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage7.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.frmPutin.SuspendLayout()
        Me.ContextMenuRelationEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(786, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonExit
        '
        Me.ToolStripButtonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExit.Name = "ToolStripButtonExit"
        Me.ToolStripButtonExit.Size = New System.Drawing.Size(23, 22)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "guanxi.ico")
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage7)
        Me.SSTab1.Controls.Add(Me.TabPage1)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 25)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 4
        Me.SSTab1.Size = New System.Drawing.Size(786, 487)
        Me.SSTab1.TabIndex = 12
        '
        '_SSTab1_TabPage7
        '
        Me._SSTab1_TabPage7.Controls.Add(Me.LvPartToDoc)
        Me._SSTab1_TabPage7.Controls.Add(Me.cboDocProp)
        Me._SSTab1_TabPage7.Controls.Add(Me.cboPartProp)
        Me._SSTab1_TabPage7.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage7.Name = "_SSTab1_TabPage7"
        Me._SSTab1_TabPage7.Size = New System.Drawing.Size(778, 461)
        Me._SSTab1_TabPage7.TabIndex = 7
        '
        'LvPartToDoc
        '
        Me.LvPartToDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvPartToDoc.FullRowSelect = True
        Me.LvPartToDoc.GridLines = True
        Me.LvPartToDoc.Location = New System.Drawing.Point(0, 0)
        Me.LvPartToDoc.Name = "LvPartToDoc"
        Me.LvPartToDoc.Size = New System.Drawing.Size(778, 461)
        Me.LvPartToDoc.SmallImageList = Me.ImageList1
        Me.LvPartToDoc.TabIndex = 1
        Me.LvPartToDoc.UseCompatibleStateImageBehavior = False
        Me.LvPartToDoc.View = System.Windows.Forms.View.Details
        '
        'cboDocProp
        '
        Me.cboDocProp.BackColor = System.Drawing.SystemColors.Window
        Me.cboDocProp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDocProp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDocProp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDocProp.Location = New System.Drawing.Point(396, 220)
        Me.cboDocProp.Name = "cboDocProp"
        Me.cboDocProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDocProp.Size = New System.Drawing.Size(28, 20)
        Me.cboDocProp.TabIndex = 117
        Me.cboDocProp.Visible = False
        '
        'cboPartProp
        '
        Me.cboPartProp.BackColor = System.Drawing.SystemColors.Window
        Me.cboPartProp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboPartProp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPartProp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPartProp.Location = New System.Drawing.Point(354, 220)
        Me.cboPartProp.Name = "cboPartProp"
        Me.cboPartProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboPartProp.Size = New System.Drawing.Size(26, 20)
        Me.cboPartProp.TabIndex = 116
        Me.cboPartProp.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.cmdRelApply)
        Me.TabPage1.Controls.Add(Me.frmPutin)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(778, 461)
        Me.TabPage1.TabIndex = 8
        '
        'cmdRelApply
        '
        Me.cmdRelApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRelApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRelApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRelApply.Location = New System.Drawing.Point(486, 135)
        Me.cmdRelApply.Name = "cmdRelApply"
        Me.cmdRelApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRelApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdRelApply.TabIndex = 106
        Me.cmdRelApply.UseVisualStyleBackColor = False
        '
        'frmPutin
        '
        Me.frmPutin.BackColor = System.Drawing.SystemColors.Control
        Me.frmPutin.Controls.Add(Me.optRelAll)
        Me.frmPutin.Controls.Add(Me.optRel)
        Me.frmPutin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPutin.Location = New System.Drawing.Point(6, 9)
        Me.frmPutin.Name = "frmPutin"
        Me.frmPutin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPutin.Size = New System.Drawing.Size(563, 99)
        Me.frmPutin.TabIndex = 101
        Me.frmPutin.TabStop = False
        '
        'optRelAll
        '
        Me.optRelAll.BackColor = System.Drawing.SystemColors.Control
        Me.optRelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRelAll.Location = New System.Drawing.Point(7, 55)
        Me.optRelAll.Name = "optRelAll"
        Me.optRelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRelAll.Size = New System.Drawing.Size(454, 23)
        Me.optRelAll.TabIndex = 114
        Me.optRelAll.TabStop = True
        Me.optRelAll.UseVisualStyleBackColor = False
        '
        'optRel
        '
        Me.optRel.BackColor = System.Drawing.SystemColors.Control
        Me.optRel.Checked = True
        Me.optRel.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRel.Location = New System.Drawing.Point(7, 20)
        Me.optRel.Name = "optRel"
        Me.optRel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRel.Size = New System.Drawing.Size(429, 25)
        Me.optRel.TabIndex = 113
        Me.optRel.TabStop = True
        Me.optRel.UseVisualStyleBackColor = False
        '
        'ContextMenuRelationEdit
        '
        Me.ContextMenuRelationEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOpen, Me.ToolStripSeparator5, Me.ToolStripMenuItemAdd, Me.ToolStripMenuItemModify, Me.ToolStripMenuItemDel})
        Me.ContextMenuRelationEdit.Name = "ContextMenuStripDB"
        Me.ContextMenuRelationEdit.Size = New System.Drawing.Size(66, 98)
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(62, 6)
        '
        'ToolStripMenuItemAdd
        '
        Me.ToolStripMenuItemAdd.Name = "ToolStripMenuItemAdd"
        Me.ToolStripMenuItemAdd.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemModify
        '
        Me.ToolStripMenuItemModify.Name = "ToolStripMenuItemModify"
        Me.ToolStripMenuItemModify.Size = New System.Drawing.Size(65, 22)
        '
        'ToolStripMenuItemDel
        '
        Me.ToolStripMenuItemDel.Name = "ToolStripMenuItemDel"
        Me.ToolStripMenuItemDel.Size = New System.Drawing.Size(65, 22)
        '
        'FrmPartDocRelationDefine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 512)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmPartDocRelationDefine"
        Me.ShowInTaskbar = False
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage7.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.frmPutin.ResumeLayout(False)
        Me.ContextMenuRelationEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _SSTab1_TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdRelApply As System.Windows.Forms.Button
    Public WithEvents frmPutin As System.Windows.Forms.GroupBox
    Public WithEvents optRelAll As System.Windows.Forms.RadioButton
    Public WithEvents optRel As System.Windows.Forms.RadioButton
    Friend WithEvents LvPartToDoc As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuRelationEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cboDocProp As System.Windows.Forms.ComboBox
    Public WithEvents cboPartProp As System.Windows.Forms.ComboBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlSelectObjectType
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.TabControlRight = New System.Windows.Forms.TabControl
        Me.TabPageDocType = New System.Windows.Forms.TabPage
        Me.RadioButtonDocDelAll = New System.Windows.Forms.RadioButton
        Me.RadioButtonDocALL = New System.Windows.Forms.RadioButton
        Me.TreeViewDocType = New System.Windows.Forms.TreeView
        Me.TabPagePartType = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.RadioButtonPartALL = New System.Windows.Forms.RadioButton
        Me.RadioButtonPartDelAll = New System.Windows.Forms.RadioButton
        Me.TreeViewPartType = New System.Windows.Forms.TreeView
        Me.TabControlRight.SuspendLayout()
        Me.TabPageDocType.SuspendLayout()
        Me.TabPagePartType.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlRight
        '
        Me.TabControlRight.Controls.Add(Me.TabPageDocType)
        Me.TabControlRight.Controls.Add(Me.TabPagePartType)
        Me.TabControlRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlRight.Location = New System.Drawing.Point(0, 0)
        Me.TabControlRight.Name = "TabControlRight"
        Me.TabControlRight.SelectedIndex = 0
        Me.TabControlRight.Size = New System.Drawing.Size(359, 393)
        Me.TabControlRight.TabIndex = 1
        '
        'TabPageDocType
        '
        Me.TabPageDocType.BackColor = System.Drawing.SystemColors.Control
        Me.TabPageDocType.Controls.Add(Me.SplitContainer1)
        Me.TabPageDocType.Location = New System.Drawing.Point(4, 21)
        Me.TabPageDocType.Name = "TabPageDocType"
        Me.TabPageDocType.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDocType.Size = New System.Drawing.Size(351, 368)
        Me.TabPageDocType.TabIndex = 1
        Me.TabPageDocType.Text = "图档类型"
        '
        'RadioButtonDocDelAll
        '
        Me.RadioButtonDocDelAll.AutoSize = True
        Me.RadioButtonDocDelAll.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButtonDocDelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButtonDocDelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButtonDocDelAll.Location = New System.Drawing.Point(255, 4)
        Me.RadioButtonDocDelAll.Name = "RadioButtonDocDelAll"
        Me.RadioButtonDocDelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButtonDocDelAll.Size = New System.Drawing.Size(89, 16)
        Me.RadioButtonDocDelAll.TabIndex = 22
        Me.RadioButtonDocDelAll.TabStop = True
        Me.RadioButtonDocDelAll.Text = "全部剥夺(F)"
        Me.RadioButtonDocDelAll.UseVisualStyleBackColor = False
        '
        'RadioButtonDocALL
        '
        Me.RadioButtonDocALL.AutoSize = True
        Me.RadioButtonDocALL.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButtonDocALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButtonDocALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButtonDocALL.Location = New System.Drawing.Point(160, 4)
        Me.RadioButtonDocALL.Name = "RadioButtonDocALL"
        Me.RadioButtonDocALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButtonDocALL.Size = New System.Drawing.Size(89, 16)
        Me.RadioButtonDocALL.TabIndex = 21
        Me.RadioButtonDocALL.TabStop = True
        Me.RadioButtonDocALL.Text = "全部赋予(B)"
        Me.RadioButtonDocALL.UseVisualStyleBackColor = False
        '
        'TreeViewDocType
        '
        Me.TreeViewDocType.CheckBoxes = True
        Me.TreeViewDocType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewDocType.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewDocType.Name = "TreeViewDocType"
        Me.TreeViewDocType.Size = New System.Drawing.Size(345, 331)
        Me.TreeViewDocType.TabIndex = 0
        '
        'TabPagePartType
        '
        Me.TabPagePartType.BackColor = System.Drawing.SystemColors.Control
        Me.TabPagePartType.Controls.Add(Me.SplitContainer2)
        Me.TabPagePartType.Location = New System.Drawing.Point(4, 21)
        Me.TabPagePartType.Name = "TabPagePartType"
        Me.TabPagePartType.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPagePartType.Size = New System.Drawing.Size(351, 368)
        Me.TabPagePartType.TabIndex = 2
        Me.TabPagePartType.Text = "零件类型"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButtonDocALL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadioButtonDocDelAll)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TreeViewDocType)
        Me.SplitContainer1.Size = New System.Drawing.Size(345, 362)
        Me.SplitContainer1.SplitterDistance = 27
        Me.SplitContainer1.TabIndex = 23
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.RadioButtonPartALL)
        Me.SplitContainer2.Panel1.Controls.Add(Me.RadioButtonPartDelAll)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TreeViewPartType)
        Me.SplitContainer2.Size = New System.Drawing.Size(345, 362)
        Me.SplitContainer2.SplitterDistance = 27
        Me.SplitContainer2.TabIndex = 24
        '
        'RadioButtonPartALL
        '
        Me.RadioButtonPartALL.AutoSize = True
        Me.RadioButtonPartALL.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButtonPartALL.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButtonPartALL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButtonPartALL.Location = New System.Drawing.Point(160, 4)
        Me.RadioButtonPartALL.Name = "RadioButtonPartALL"
        Me.RadioButtonPartALL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButtonPartALL.Size = New System.Drawing.Size(89, 16)
        Me.RadioButtonPartALL.TabIndex = 21
        Me.RadioButtonPartALL.TabStop = True
        Me.RadioButtonPartALL.Text = "全部赋予(B)"
        Me.RadioButtonPartALL.UseVisualStyleBackColor = False
        '
        'RadioButtonPartDelAll
        '
        Me.RadioButtonPartDelAll.AutoSize = True
        Me.RadioButtonPartDelAll.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButtonPartDelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioButtonPartDelAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButtonPartDelAll.Location = New System.Drawing.Point(255, 4)
        Me.RadioButtonPartDelAll.Name = "RadioButtonPartDelAll"
        Me.RadioButtonPartDelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioButtonPartDelAll.Size = New System.Drawing.Size(89, 16)
        Me.RadioButtonPartDelAll.TabIndex = 22
        Me.RadioButtonPartDelAll.TabStop = True
        Me.RadioButtonPartDelAll.Text = "全部剥夺(F)"
        Me.RadioButtonPartDelAll.UseVisualStyleBackColor = False
        '
        'TreeViewPartType
        '
        Me.TreeViewPartType.CheckBoxes = True
        Me.TreeViewPartType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewPartType.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewPartType.Name = "TreeViewPartType"
        Me.TreeViewPartType.Size = New System.Drawing.Size(345, 331)
        Me.TreeViewPartType.TabIndex = 0
        '
        'UserControlSelectObjectType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControlRight)
        Me.Name = "UserControlSelectObjectType"
        Me.Size = New System.Drawing.Size(359, 393)
        Me.TabControlRight.ResumeLayout(False)
        Me.TabPageDocType.ResumeLayout(False)
        Me.TabPagePartType.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlRight As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDocType As System.Windows.Forms.TabPage
    Public WithEvents RadioButtonDocDelAll As System.Windows.Forms.RadioButton
    Public WithEvents RadioButtonDocALL As System.Windows.Forms.RadioButton
    Friend WithEvents TreeViewDocType As System.Windows.Forms.TreeView
    Friend WithEvents TabPagePartType As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Public WithEvents RadioButtonPartALL As System.Windows.Forms.RadioButton
    Public WithEvents RadioButtonPartDelAll As System.Windows.Forms.RadioButton
    Friend WithEvents TreeViewPartType As System.Windows.Forms.TreeView

End Class

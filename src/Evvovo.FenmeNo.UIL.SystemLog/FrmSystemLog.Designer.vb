<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSystemLog
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.TsbQuery = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbToExcel = New System.Windows.Forms.ToolStripButton
        Me.TsbToTxt = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbClear = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TsbExit = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.LbLocate = New System.Windows.Forms.ToolStripLabel
        Me.TxtLocate = New System.Windows.Forms.ToolStripTextBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LvLog = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.who = New System.Windows.Forms.ColumnHeader
        Me.atwhere = New System.Windows.Forms.ColumnHeader
        Me.atWhen = New System.Windows.Forms.ColumnHeader
        Me.OpName = New System.Windows.Forms.ColumnHeader
        Me.OpObjType = New System.Windows.Forms.ColumnHeader
        Me.OpObjId = New System.Windows.Forms.ColumnHeader
        Me.OpObjName = New System.Windows.Forms.ColumnHeader
        Me.result = New System.Windows.Forms.ColumnHeader
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.labelCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip_End = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip_NextPage = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip_PrePage = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip_Top = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip_Whole = New System.Windows.Forms.ToolStripButton
        Me.CmsCopy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.CmsCopy.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbQuery, Me.ToolStripSeparator3, Me.TsbToExcel, Me.TsbToTxt, Me.ToolStripSeparator1, Me.TsbClear, Me.ToolStripSeparator2, Me.TsbExit, Me.ToolStripLabel1, Me.LbLocate, Me.TxtLocate})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbQuery
        '
        Me.TsbQuery.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbQuery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbQuery.Name = "TsbQuery"
        Me.TsbQuery.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'TsbToExcel
        '
        Me.TsbToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbToExcel.Name = "TsbToExcel"
        Me.TsbToExcel.Size = New System.Drawing.Size(23, 22)
        '
        'TsbToTxt
        '
        Me.TsbToTxt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbToTxt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbToTxt.Name = "TsbToTxt"
        Me.TsbToTxt.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'TsbClear
        '
        Me.TsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbClear.Enabled = False
        Me.TsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbClear.Name = "TsbClear"
        Me.TsbClear.Size = New System.Drawing.Size(23, 22)
        Me.TsbClear.Text = " "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'TsbExit
        '
        Me.TsbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExit.Name = "TsbExit"
        Me.TsbExit.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(311, 22)
        Me.ToolStripLabel1.Text = "                                                   "
        '
        'LbLocate
        '
        Me.LbLocate.Name = "LbLocate"
        Me.LbLocate.Size = New System.Drawing.Size(0, 22)
        '
        'TxtLocate
        '
        Me.TxtLocate.BackColor = System.Drawing.Color.LightGray
        Me.TxtLocate.Name = "TxtLocate"
        Me.TxtLocate.Size = New System.Drawing.Size(100, 25)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LvLog)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(682, 468)
        Me.SplitContainer1.SplitterDistance = 438
        Me.SplitContainer1.TabIndex = 1
        '
        'LvLog
        '
        Me.LvLog.AllowColumnReorder = True
        Me.LvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.who, Me.atwhere, Me.atWhen, Me.OpName, Me.OpObjType, Me.OpObjId, Me.OpObjName, Me.result})
        Me.LvLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvLog.FullRowSelect = True
        Me.LvLog.GridLines = True
        Me.LvLog.HideSelection = False
        Me.LvLog.Location = New System.Drawing.Point(0, 0)
        Me.LvLog.MultiSelect = False
        Me.LvLog.Name = "LvLog"
        Me.LvLog.Size = New System.Drawing.Size(682, 438)
        Me.LvLog.Sorted = True
        Me.LvLog.TabIndex = 0
        Me.LvLog.UseCompatibleStateImageBehavior = False
        Me.LvLog.View = System.Windows.Forms.View.Details
        Me.LvLog.VirtualFillListSize = 0
        '
        'who
        '
        Me.who.Tag = "who"
        Me.who.Text = ""
        Me.who.Width = 100
        '
        'atwhere
        '
        Me.atwhere.Tag = "atwhere"
        Me.atwhere.Text = ""
        Me.atwhere.Width = 100
        '
        'atWhen
        '
        Me.atWhen.Tag = "atWhen"
        Me.atWhen.Text = ""
        Me.atWhen.Width = 100
        '
        'OpName
        '
        Me.OpName.Tag = "OpName"
        Me.OpName.Text = ""
        Me.OpName.Width = 100
        '
        'OpObjType
        '
        Me.OpObjType.Tag = "OpObjType"
        Me.OpObjType.Text = ""
        Me.OpObjType.Width = 122
        '
        'OpObjId
        '
        Me.OpObjId.Tag = "OpObjId"
        Me.OpObjId.Text = ""
        Me.OpObjId.Width = 137
        '
        'OpObjName
        '
        Me.OpObjName.Tag = "OpObjName"
        Me.OpObjName.Text = ""
        Me.OpObjName.Width = 150
        '
        'result
        '
        Me.result.Tag = "result"
        Me.result.Text = ""
        Me.result.Width = 150
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelCount, Me.ToolStrip_End, Me.ToolStrip_NextPage, Me.ToolStrip_PrePage, Me.ToolStrip_Top, Me.ToolStrip_Whole})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(682, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'labelCount
        '
        Me.labelCount.Name = "labelCount"
        Me.labelCount.Size = New System.Drawing.Size(0, 20)
        '
        'ToolStrip_End
        '
        Me.ToolStrip_End.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_End.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_End.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_End.Name = "ToolStrip_End"
        Me.ToolStrip_End.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStrip_NextPage
        '
        Me.ToolStrip_NextPage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_NextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_NextPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_NextPage.Name = "ToolStrip_NextPage"
        Me.ToolStrip_NextPage.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStrip_PrePage
        '
        Me.ToolStrip_PrePage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_PrePage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_PrePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_PrePage.Name = "ToolStrip_PrePage"
        Me.ToolStrip_PrePage.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStrip_Top
        '
        Me.ToolStrip_Top.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_Top.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_Top.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_Top.Name = "ToolStrip_Top"
        Me.ToolStrip_Top.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStrip_Whole
        '
        Me.ToolStrip_Whole.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStrip_Whole.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStrip_Whole.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStrip_Whole.Name = "ToolStrip_Whole"
        Me.ToolStrip_Whole.Size = New System.Drawing.Size(23, 22)
        '
        'CmsCopy
        '
        Me.CmsCopy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiCopy})
        Me.CmsCopy.Name = "ContextMenuStrip1"
        Me.CmsCopy.Size = New System.Drawing.Size(66, 26)
        '
        'TsmiCopy
        '
        Me.TsmiCopy.Name = "TsmiCopy"
        Me.TsmiCopy.Size = New System.Drawing.Size(65, 22)
        '
        'FrmSystemLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 493)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmSystemLog"
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.CmsCopy.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbQuery As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbToTxt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LvLog As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents who As System.Windows.Forms.ColumnHeader
    Friend WithEvents atwhere As System.Windows.Forms.ColumnHeader
    Friend WithEvents atWhen As System.Windows.Forms.ColumnHeader
    Friend WithEvents OpName As System.Windows.Forms.ColumnHeader
    Friend WithEvents OpObjType As System.Windows.Forms.ColumnHeader
    Friend WithEvents OpObjId As System.Windows.Forms.ColumnHeader
    Friend WithEvents OpObjName As System.Windows.Forms.ColumnHeader
    Friend WithEvents result As System.Windows.Forms.ColumnHeader
    Friend WithEvents CmsCopy As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LbLocate As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TxtLocate As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents labelCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip_End As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_NextPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_PrePage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_Top As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_Whole As System.Windows.Forms.ToolStripButton
End Class

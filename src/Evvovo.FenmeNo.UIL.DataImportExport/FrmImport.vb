' Holds the designer half of the data import form and its working fields. The public fields are
' settings a caller fills in before showing the form: the source files, import type, target class,
' folder, creation switches and the grouping options for importing part structures as sets. The
' private fields keep the counter, folder, property and cached-data state used while an import
' runs. InitializeComponent stacks three panes and a button strip: the document grid above the
' part grid, a message list below them, and the buttons at the bottom. RegisterDelegateForCallback
' stores the single user-refresh callback.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource

Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Protel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmImport
    Inherits CustomForm

#Region "Fields"
    ''' <summary>
    ''' The array stays Nothing until a caller assigns it, so it has no length to read before then.
    ''' </summary>
    Public ImportFile() As String
    Public ImportType As Integer
    Public ClsId As String
    Public ClsName As String
    Public ClsType As String
    Public FolderId As Integer
    ''' <summary>
    ''' These Boolean switches all start False, so each creation or update mode is off unless the
    ''' caller turns it on.
    ''' </summary>
    Public IsUpdate As Boolean
    Public IDCreateMode As String
    Public IsCreateFolder As Boolean
    Public IsCreatePart As Boolean
    Public IsCreateDoc As Boolean
    Public IsCreatePartStr As Boolean
    Public IsCreatePartToDoc As Boolean

    Public IsTitleReplaceBom As Boolean

    '零件结构成套导入，套组件标识，文件集组件标识，组件分隔符，组件项
    Public GBSet As Integer = 0
    ''' <summary>
    ''' GBSet starts at 0, but GBId, GBSeperator and GBUniteItem stay Nothing until they are set.
    ''' </summary>
    Public GBId As String
    Public GBSeperator As String
    Public GBUniteItem() As String


    '刷新用户的委托
    Private delegateRefreshUser As RefreshUser
    Private pdmFolder As New PDMFolder
    Private counterPrefix As String
    ''' <summary>
    ''' The counter length and maximum stay 0 until assigned.
    ''' </summary>
    Private counterLength As Integer
    Private counterMax As Integer
    ''' <summary>
    ''' These are Visual Basic Collections, so their items are indexed from 1, not 0.
    ''' </summary>
    Private colFolder As New Collection()
    Private colFolderId As New Collection()
    Private hasRemark As Boolean    ' 是否存在该属性
    Private textBoxCell As DataGridViewTextBoxCell
    ''' <summary>
    ''' These collections are declared without New, so they stay Nothing until assigned;
    ''' allCatchData, colFolder and colFolderId are created with the form.
    ''' </summary>
    Private partIdCollection As Collection
    Private rowIndex As Integer
    Private matchObjectId As Collection
    Private partTypeSet As String
    Private partIdSet As String
    Private partPropSet As String
    Private partTypeUpdateSet As String
    Private firstCharacter As String
    Private secondCharacter As String

    Private allPartOnlyProp As Collection
    Private allDocOnlyProp As Collection
    Private allCatchData As New Collection()

    ''' <summary>
    ''' The array has no bounds until it is assigned or ReDim'd, so reading its length before then
    ''' fails.
    ''' </summary>
    Private arrPDMdict() As PDMGlobal.pdmDict
    Private isPartAttachment As Boolean

#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, since every control is
    ''' Nothing until it is created there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose, not from the finalizer, and
        ' only if InitializeComponent created the container.
        If disposing AndAlso components IsNot Nothing Then
            ' ContextMenuStrip1 was built with Me.components as its container, so it is disposed
            ' here. Controls placed in the form's control tree are disposed by the base form.
            components.Dispose()
        End If
        ' The base form is disposed on both paths, even when there was no components container
        ' to clean up.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewDoc = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewPart = New System.Windows.Forms.DataGridView()
        Me.LvInfo = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.cmdStructure = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonExportExcelSeparate = New System.Windows.Forms.Button()
        Me.ButtonExportExcelFix = New System.Windows.Forms.Button()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridViewPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ButtonExportExcelFix)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ButtonExportExcelSeparate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdStructure)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdExport)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdExit)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmdImport)
        Me.SplitContainer1.Size = New System.Drawing.Size(609, 479)
        Me.SplitContainer1.SplitterDistance = 427
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.LvInfo)
        Me.SplitContainer2.Size = New System.Drawing.Size(609, 427)
        Me.SplitContainer2.SplitterDistance = 262
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer3.Panel2MinSize = 0
        Me.SplitContainer3.Size = New System.Drawing.Size(609, 262)
        Me.SplitContainer3.SplitterDistance = 127
        Me.SplitContainer3.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DataGridViewDoc)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(609, 127)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "图档导入列表"
        '
        'DataGridViewDoc
        '
        Me.DataGridViewDoc.AllowUserToAddRows = False
        Me.DataGridViewDoc.AllowUserToDeleteRows = False
        Me.DataGridViewDoc.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DataGridViewDoc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewDoc.Location = New System.Drawing.Point(3, 17)
        Me.DataGridViewDoc.Name = "DataGridViewDoc"
        Me.DataGridViewDoc.RowTemplate.Height = 23
        Me.DataGridViewDoc.Size = New System.Drawing.Size(603, 107)
        Me.DataGridViewDoc.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridViewPart)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(609, 131)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "零件导入列表"
        '
        'DataGridViewPart
        '
        Me.DataGridViewPart.AllowUserToAddRows = False
        Me.DataGridViewPart.AllowUserToDeleteRows = False
        Me.DataGridViewPart.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.DataGridViewPart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewPart.Location = New System.Drawing.Point(3, 17)
        Me.DataGridViewPart.Name = "DataGridViewPart"
        Me.DataGridViewPart.RowTemplate.Height = 23
        Me.DataGridViewPart.Size = New System.Drawing.Size(603, 111)
        Me.DataGridViewPart.TabIndex = 0
        '
        'LvInfo
        '
        Me.LvInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvInfo.Location = New System.Drawing.Point(0, 0)
        Me.LvInfo.Name = "LvInfo"
        Me.LvInfo.Size = New System.Drawing.Size(609, 161)
        Me.LvInfo.TabIndex = 1
        Me.LvInfo.UseCompatibleStateImageBehavior = False
        Me.LvInfo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "提示信息"
        Me.ColumnHeader1.Width = 1000
        '
        'cmdStructure
        '
        Me.cmdStructure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdStructure.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdStructure.Location = New System.Drawing.Point(12, 11)
        Me.cmdStructure.Name = "cmdStructure"
        Me.cmdStructure.Size = New System.Drawing.Size(73, 25)
        Me.cmdStructure.TabIndex = 8
        Me.cmdStructure.Text = "查看结构"
        Me.cmdStructure.UseVisualStyleBackColor = False
        Me.cmdStructure.Visible = False
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExport.Location = New System.Drawing.Point(348, 11)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExport.Size = New System.Drawing.Size(87, 25)
        Me.cmdExport.TabIndex = 7
        Me.cmdExport.Text = "导出提示信息"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(524, 11)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(73, 25)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = "关闭"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Location = New System.Drawing.Point(443, 11)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(73, 25)
        Me.cmdImport.TabIndex = 5
        Me.cmdImport.Text = "导入数据"
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCode})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(95, 26)
        '
        'ToolStripMenuItemCode
        '
        Me.ToolStripMenuItemCode.Name = "ToolStripMenuItemCode"
        Me.ToolStripMenuItemCode.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripMenuItemCode.Text = "编码"
        '
        'ButtonExportExcelSeparate
        '
        Me.ButtonExportExcelSeparate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonExportExcelSeparate.AutoSize = True
        Me.ButtonExportExcelSeparate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonExportExcelSeparate.Location = New System.Drawing.Point(91, 11)
        Me.ButtonExportExcelSeparate.Name = "ButtonExportExcelSeparate"
        Me.ButtonExportExcelSeparate.Size = New System.Drawing.Size(111, 25)
        Me.ButtonExportExcelSeparate.TabIndex = 9
        Me.ButtonExportExcelSeparate.Text = "导出结果（独立）"
        Me.ButtonExportExcelSeparate.UseVisualStyleBackColor = False
        Me.ButtonExportExcelSeparate.Visible = False
        '
        'ButtonExportExcelFix
        '
        Me.ButtonExportExcelFix.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonExportExcelFix.AutoSize = True
        Me.ButtonExportExcelFix.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonExportExcelFix.Location = New System.Drawing.Point(208, 11)
        Me.ButtonExportExcelFix.Name = "ButtonExportExcelFix"
        Me.ButtonExportExcelFix.Size = New System.Drawing.Size(111, 25)
        Me.ButtonExportExcelFix.TabIndex = 10
        Me.ButtonExportExcelFix.Text = "导出结果（混合）"
        Me.ButtonExportExcelFix.UseVisualStyleBackColor = False
        Me.ButtonExportExcelFix.Visible = False
        '
        'FrmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(609, 479)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据导入"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridViewDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridViewPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Assigning a new control to a WithEvents field moves its Handles-bound event handlers to
    ''' the new control.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' cmdExit, cmdImport and cmdExport are Public, so code outside the assembly can reach
    ''' them; the other controls are Friend.
    ''' </summary>
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' The list is in Details view with a single 1000-pixel column, so each message fills one row.
    ''' </summary>
    Friend WithEvents LvInfo As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Both grids have AllowUserToAddRows set to False, so Rows.Count counts only rows added by
    ''' code. For example, three added rows give 3, with no trailing placeholder row.
    ''' </summary>
    Friend WithEvents DataGridViewDoc As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridViewPart As System.Windows.Forms.DataGridView
    Public WithEvents cmdExport As System.Windows.Forms.Button
    ''' <summary>
    ''' cmdStructure starts hidden.
    ''' </summary>
    Friend WithEvents cmdStructure As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemCode As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Both export-result buttons start hidden and AutoSize, so their widths can grow past 111 to
    ''' fit their text.
    ''' </summary>
    Friend WithEvents ButtonExportExcelSeparate As System.Windows.Forms.Button
    Friend WithEvents ButtonExportExcelFix As System.Windows.Forms.Button

    ''' <summary>
    ''' Only one callback is held; a later call replaces the earlier one, and passing Nothing
    ''' clears it.
    ''' </summary>
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As RefreshUser)
        ' The last call wins. Storing Nothing leaves the form with no callback.
        delegateRefreshUser = delegateInstance
    End Sub

End Class

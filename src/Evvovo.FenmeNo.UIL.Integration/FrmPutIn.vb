' Declares the state and the designer layout of a form with a folder picker above a split area.
' The split area holds the TvPSM tree, the lvDoc document list above the LvPart part list, and a
' group of four check boxes. Fields here are shared with the class's other methods:
' GetAllPartProps fills allClassAttrs and GetIsPartDefProp reads it, while docTypeSelName and
' FolderTree1.Tag feed IsHaveRightCreateSelDoc. The constructor must run InitializeComponent
' before any control is touched, and Dispose releases the component container.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.SystemParameter
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "Variable Declare Section"



    '创建文档标志
    Private Const createdoc As Integer = &H1
    '创建零件标志
    Private Const createpart As Integer = &H2
    '创建零件文档标志
    Private Const createpartdoc As Integer = &H4
    '创建子零件标志
    Private Const createsubpart As Integer = &H8

    Public strDocfilename As String
    Public strBomFileName As String
    Public strItemFilename As String
    Public strSchFilename As String
    Public strDocBom As String
    Public strSchPartId As String '用于判断同一零件生成不同的零件Id。

    Private schBomFilename As String
    Private schItemFilename As String


    Public CheckInSuccess As Boolean '判断是否成功签入。

    ''' <summary>
    ''' IsHaveRightCreateSelDoc trims this name and turns it into a type id with
    ''' Define.g_DocType.GetTypeId, so it must be set before that check runs.
    ''' </summary>
    Public docTypeSelName As String '由于选择文档类型，文档类型互检传递文档类型名称。
    ''' <summary>
    ''' This stays Nothing until GetAllPartProps replaces it with one collection per part type id.
    ''' GetIsPartDefProp indexes it by type, so calling that first fails.
    ''' </summary>
    Public allClassAttrs As Collection

    '----以下代码将SolidWorks程序零件文件添加到PDM
    Dim TitleInfo() As String, TitleNum As Integer
    Dim bomInfo() As String, BomProp() As String
    ''' <summary>
    ''' ParaName holds 101 names, indexed 0 to 100. paraNum must stay at or below 101.
    ''' </summary>
    Dim ColName() As String, ParaName(100) As String, paraNum As Integer
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 1069 rows by 3 columns, indexed 0 to 1068 and 0
    ''' to 2. Any fill loop must stop at partArrayTemp's upper bound, or it overflows.
    ''' </summary>
    Dim partArrayTemp(1068, 2) As String, partArray(,) As String, partArrayNum As Integer
    Dim partSets As Collection
    Dim cfgCols As Collection
    Dim intKey As Long '零件配置Key
    Dim DocDictAttr() As pdmDict, PartDictAttr() As pdmDict, PartDictTitle() As pdmDict, arrPDMdict() As pdmDict
    Dim modFile As String, oidItem As String, nameItem As String, idItem As String
    ''' <summary>
    ''' Only this collection is created with the form. The other Collection fields stay Nothing
    ''' until assigned, so check them before use.
    ''' </summary>
    Dim NameToPindex As New Collection
    Dim cfgTemp As Collection
    Dim processedDoc As Collection
    Dim filetype As String
    Dim fType As pdmfileType
    Dim IsUseDefaultModal As Boolean

    Dim lastRow As Integer
    ''' <summary>
    ''' This folder object is created together with the form, unlike the Collection fields declared
    ''' above.
    ''' </summary>
    Private m_pdmFolder As New PDMFolder
    Private docTypeName As String, docTypeId As String
    Private isPartAttachment As Boolean

    '记录空文档
    Dim strNullDoc(100) As String, nNullDocNum As Integer
    ''' <summary>
    ''' This is 101 rows by 3 columns, indexed 0 to 100 and 0 to 2. The counter beside it must stay
    ''' at or below 101.
    ''' </summary>
    Dim partTypeArray(100, 2) As String, partTypeArrayNum As Integer

#End Region

    ''' <summary>
    ''' Every WithEvents control stays Nothing until InitializeComponent runs, so no code may touch
    ''' the controls before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose. They are never released on the
        ' finalizer path, where disposing is False.
        If disposing AndAlso components IsNot Nothing Then
            ' Of everything InitializeComponent creates, only ImgCheckIn is built with this
            ' container, so this call frees the image list. The other controls are freed through
            ' the form's Controls.
            components.Dispose()
        End If
        ' This runs on both paths so the base form still frees its own resources.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPutIn))
        Me.ImgCheckIn = New System.Windows.Forms.ImageList(Me.components)
        Me.comDlg = New System.Windows.Forms.OpenFileDialog
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonCancel = New System.Windows.Forms.ToolStripButton
        Me.cmdCatch = New System.Windows.Forms.Button
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.TvPSM = New System.Windows.Forms.TreeView
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.CboFileType = New System.Windows.Forms.ComboBox
        Me.txtEdit = New System.Windows.Forms.TextBox
        Me.lvDoc = New System.Windows.Forms.ListView
        Me.LvPart = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkSubPart = New System.Windows.Forms.CheckBox
        Me.ChkPartDoc = New System.Windows.Forms.CheckBox
        Me.ChkPart = New System.Windows.Forms.CheckBox
        Me.ChkDoc = New System.Windows.Forms.CheckBox
        Me.FolderTree1 = New Evvovo.FenmeNo.UIL.Common.FolderTree
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.FolderTree1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImgCheckIn
        '
        Me.ImgCheckIn.ImageStream = CType(resources.GetObject("ImgCheckIn.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgCheckIn.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgCheckIn.Images.SetKeyName(0, "OPENFOLD")
        '
        'comDlg
        '
        Me.comDlg.FileName = "OpenFileDialog1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(642, 25)
        Me.ToolStrip1.TabIndex = 46
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonCancel
        '
        Me.ToolStripButtonCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCancel.Name = "ToolStripButtonCancel"
        Me.ToolStripButtonCancel.Size = New System.Drawing.Size(23, 22)
        '
        'cmdCatch
        '
        Me.cmdCatch.Location = New System.Drawing.Point(549, 41)
        Me.cmdCatch.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCatch.Name = "cmdCatch"
        Me.cmdCatch.Size = New System.Drawing.Size(83, 22)
        Me.cmdCatch.TabIndex = 53
        Me.cmdCatch.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(4, 75)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer2.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer2.Panel2MinSize = 0
        Me.SplitContainer2.Size = New System.Drawing.Size(628, 418)
        Me.SplitContainer2.SplitterDistance = 516
        Me.SplitContainer2.TabIndex = 55
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.TvPSM)
        Me.SplitContainer3.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer3.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer3.Size = New System.Drawing.Size(516, 418)
        Me.SplitContainer3.SplitterDistance = 162
        Me.SplitContainer3.TabIndex = 0
        '
        'TvPSM
        '
        Me.TvPSM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvPSM.Location = New System.Drawing.Point(0, 0)
        Me.TvPSM.Margin = New System.Windows.Forms.Padding(2)
        Me.TvPSM.Name = "TvPSM"
        Me.TvPSM.Size = New System.Drawing.Size(162, 418)
        Me.TvPSM.TabIndex = 21
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.CboFileType)
        Me.SplitContainer4.Panel1.Controls.Add(Me.txtEdit)
        Me.SplitContainer4.Panel1.Controls.Add(Me.lvDoc)
        Me.SplitContainer4.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.LvPart)
        Me.SplitContainer4.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer4.Panel2MinSize = 0
        Me.SplitContainer4.Size = New System.Drawing.Size(350, 418)
        Me.SplitContainer4.SplitterDistance = 163
        Me.SplitContainer4.TabIndex = 0
        '
        'CboFileType
        '
        Me.CboFileType.FormattingEnabled = True
        Me.CboFileType.Location = New System.Drawing.Point(110, 32)
        Me.CboFileType.Margin = New System.Windows.Forms.Padding(2)
        Me.CboFileType.Name = "CboFileType"
        Me.CboFileType.Size = New System.Drawing.Size(102, 20)
        Me.CboFileType.TabIndex = 44
        Me.CboFileType.Visible = False
        '
        'txtEdit
        '
        Me.txtEdit.Location = New System.Drawing.Point(2, 32)
        Me.txtEdit.Margin = New System.Windows.Forms.Padding(2)
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(76, 21)
        Me.txtEdit.TabIndex = 43
        Me.txtEdit.Visible = False
        '
        'lvDoc
        '
        Me.lvDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDoc.FullRowSelect = True
        Me.lvDoc.GridLines = True
        Me.lvDoc.Location = New System.Drawing.Point(0, 0)
        Me.lvDoc.Margin = New System.Windows.Forms.Padding(2)
        Me.lvDoc.Name = "lvDoc"
        Me.lvDoc.Size = New System.Drawing.Size(350, 163)
        Me.lvDoc.TabIndex = 23
        Me.lvDoc.UseCompatibleStateImageBehavior = False
        Me.lvDoc.View = System.Windows.Forms.View.Details
        '
        'LvPart
        '
        Me.LvPart.AllowColumnReorder = True
        Me.LvPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvPart.FullRowSelect = True
        Me.LvPart.GridLines = True
        Me.LvPart.Location = New System.Drawing.Point(0, 0)
        Me.LvPart.Margin = New System.Windows.Forms.Padding(2)
        Me.LvPart.Name = "LvPart"
        Me.LvPart.Size = New System.Drawing.Size(350, 251)
        Me.LvPart.Sorted = True
        Me.LvPart.TabIndex = 22
        Me.LvPart.UseCompatibleStateImageBehavior = False
        Me.LvPart.View = System.Windows.Forms.View.Details
        Me.LvPart.VirtualFillListSize = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkSubPart)
        Me.GroupBox1.Controls.Add(Me.ChkPartDoc)
        Me.GroupBox1.Controls.Add(Me.ChkPart)
        Me.GroupBox1.Controls.Add(Me.ChkDoc)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(89, 145)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'ChkSubPart
        '
        Me.ChkSubPart.AutoSize = True
        Me.ChkSubPart.Location = New System.Drawing.Point(6, 119)
        Me.ChkSubPart.Name = "ChkSubPart"
        Me.ChkSubPart.Size = New System.Drawing.Size(15, 14)
        Me.ChkSubPart.TabIndex = 3
        Me.ChkSubPart.UseVisualStyleBackColor = True
        '
        'ChkPartDoc
        '
        Me.ChkPartDoc.AutoSize = True
        Me.ChkPartDoc.Location = New System.Drawing.Point(6, 86)
        Me.ChkPartDoc.Name = "ChkPartDoc"
        Me.ChkPartDoc.Size = New System.Drawing.Size(15, 14)
        Me.ChkPartDoc.TabIndex = 2
        Me.ChkPartDoc.UseVisualStyleBackColor = True
        '
        'ChkPart
        '
        Me.ChkPart.AutoSize = True
        Me.ChkPart.Location = New System.Drawing.Point(6, 53)
        Me.ChkPart.Name = "ChkPart"
        Me.ChkPart.Size = New System.Drawing.Size(15, 14)
        Me.ChkPart.TabIndex = 1
        Me.ChkPart.UseVisualStyleBackColor = True
        '
        'ChkDoc
        '
        Me.ChkDoc.AutoSize = True
        Me.ChkDoc.Location = New System.Drawing.Point(6, 20)
        Me.ChkDoc.Name = "ChkDoc"
        Me.ChkDoc.Size = New System.Drawing.Size(15, 14)
        Me.ChkDoc.TabIndex = 0
        Me.ChkDoc.UseVisualStyleBackColor = True
        '
        'FolderTree1
        '
        Me.FolderTree1.FolderType = 0
        Me.FolderTree1.Location = New System.Drawing.Point(166, 41)
        Me.FolderTree1.Name = "FolderTree1"
        Me.FolderTree1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FolderTree1.Size = New System.Drawing.Size(352, 21)
        Me.FolderTree1.TabIndex = 56
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 41)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 51
        '
        'FrmPutIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 514)
        Me.Controls.Add(Me.FolderTree1)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.cmdCatch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmPutIn"
        Me.Text = ""
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.FolderTree1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImgCheckIn As System.Windows.Forms.ImageList
    Friend WithEvents comDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdCatch As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents TvPSM As System.Windows.Forms.TreeView
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' CboFileType and txtEdit start hidden and share SplitContainer4's upper panel with lvDoc,
    ''' which fills that panel.
    ''' </summary>
    Friend WithEvents CboFileType As System.Windows.Forms.ComboBox
    Friend WithEvents txtEdit As System.Windows.Forms.TextBox
    Friend WithEvents lvDoc As System.Windows.Forms.ListView
    ''' <summary>
    ''' When the PartPropSet option is "2", GetAllPartProps keeps a property only if LvPart has a
    ''' column whose key equals the property name. The columns must therefore exist before that
    ''' call.
    ''' </summary>
    Friend WithEvents LvPart As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkSubPart As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPartDoc As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPart As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDoc As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' IsHaveRightCreateSelDoc passes this control's Tag as the folder id, so Tag must hold the id
    ''' of the chosen folder.
    ''' </summary>
    Friend WithEvents FolderTree1 As Evvovo.FenmeNo.UIL.Common.FolderTree
    ''' <summary>
    ''' Size (0, 12) with AutoSize and no text set here leaves the label empty until its text is
    ''' assigned.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class

' Declares part of the FrmPSM form class: its construction and disposal, a few fields holding
' per-form state, and the controls it uses. The constructor runs InitializeComponent, which must
' assign the WithEvents control fields before anything uses them. Dispose releases the components
' container only on an explicit dispose, then hands off to the CustomForm base.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string methods called on it do not throw a
    ''' null reference before it is first assigned.
    ''' </summary>
    Dim strICode As String = ""
    ''' <summary>
    ''' A single instance is created with the form and lives as long as the form does.
    ''' </summary>
    Dim objCfg As New Evvovo.FenmeNo.BRL.Configuration.ConfigurationCondition

    '定义了一个字典，用于存取查询用的窗体
    Dim searchObject As New Collection

    ''' <summary>
    ''' The bound 1 gives two slots, indices 0 and 1, and both start as Nothing.
    ''' </summary>
    Dim CfgCol(1) As System.Windows.Forms.TreeNode

    ''' <summary>
    ''' The attribute makes the debugger step over this constructor and treat it as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when the call comes from the finalizer, and then managed objects must
        ' not be touched, so the component cleanup runs only on an explicit Dispose.
        If Disposing Then
            ' The container may never have been created, so it is tested before Dispose to avoid a
            ' null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call comes last so that the contained components are released before the form's
        ' own resources.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Every WithEvents field stays Nothing until InitializeComponent assigns it. Assigning a new
    ''' control to one moves any Handles-bound handlers from the old instance to the new one.
    ''' </summary>
    Public WithEvents CmbViewType As System.Windows.Forms.ComboBox
    Public WithEvents chkDate As System.Windows.Forms.CheckBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel                   '图的容器
    Public WithEvents ImageList3 As System.Windows.Forms.ImageList            ' 通用用品图标库
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList            'iconlib
    Public WithEvents Toolbar2Refresh As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolBar2Color As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar2_Button3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar2FindPrd As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2FindPart As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2FindChange As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2FindDoc As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2ViewDoc As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2Print As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2Output As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2Cost As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2OutputErp As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2OutputCapp As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2SumProcess As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar2_Button16 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar2Exit As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar2 As System.Windows.Forms.ToolStrip
    Public WithEvents Toolbar1Refresh As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Color As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Sep1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1Add As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Edit As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Del As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Cfgrole As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Relatedoc As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Viewdoc As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Sep2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1Bom As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Km As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Sep3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1Cost As System.Windows.Forms.ToolStripButton
    Public WithEvents CommonReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DocList As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Toolbar1_Button15_ButtonMenu3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents DocCheck As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Toolbar1Print As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents Toolbar1Cfghz As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Cfgcheck As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Sep4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1Prdphoto As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1Sep5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Toolbar1Exit As System.Windows.Forms.ToolStripButton
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents OLESRC As System.Windows.Forms.Label
    Public WithEvents mnupopset As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep1 As System.Windows.Forms.ToolStripSeparator

End Class

' Declares the designer-generated half of a CustomForm-derived form. It holds the buttons, tab
' pages, radio buttons, list views, tree list and context menu, plus public role identity fields
' and private working state for access rights. The constructor builds the controls while
' IsInitializing is True. Dispose releases the designer's component container and then hands off
' to the base form.
Option Strict Off
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Project
Imports DevExpress.XtraTreeList
Imports Evvovo.FenmeNo.BRL.UserControl

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSetRight
    Inherits CustomForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Windows 窗体设计器生成的代码"
    ''' <summary>
    ''' WithEvents lets handlers declared with Handles in the form's other partial part attach to
    ''' these controls, and assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents cmdRightOk As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents doc As System.Windows.Forms.TabPage
    Public WithEvents sysdoc As System.Windows.Forms.TabPage
    Public WithEvents lvDocForm As CustomListView
    Public WithEvents OptionFormDel As System.Windows.Forms.RadioButton
    Public WithEvents OptionFormAll As System.Windows.Forms.RadioButton
    Public WithEvents lvDocFormRight As System.Windows.Forms.ListView
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents OptionFormAttrDel As System.Windows.Forms.RadioButton
    Public WithEvents OptionFormAttrAll As System.Windows.Forms.RadioButton
    Public WithEvents lvFormAttr As System.Windows.Forms.ListView
    Public WithEvents _SSTab4_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents OptionFormFlowDel As System.Windows.Forms.RadioButton
    Public WithEvents OptionFormFlowAll As System.Windows.Forms.RadioButton
    Public WithEvents lvFormFlow As System.Windows.Forms.ListView
    Public WithEvents _SSTab4_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab4 As System.Windows.Forms.TabControl
    Public WithEvents formdoc As System.Windows.Forms.TabPage
    Public WithEvents OptionPartdel As System.Windows.Forms.RadioButton
    Public WithEvents OptionPartall As System.Windows.Forms.RadioButton
    Public WithEvents lvPartRight As System.Windows.Forms.ListView
    Public WithEvents lvPEdit As System.Windows.Forms.ListView
    Public WithEvents Optionedit As System.Windows.Forms.RadioButton
    Public WithEvents Optiondeledit As System.Windows.Forms.RadioButton
    Public WithEvents _SSTab2_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lvPPEdit As System.Windows.Forms.ListView
    Friend WithEvents imageList2 As System.Windows.Forms.ImageList
    Friend WithEvents lvPChild As TreeList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeletePropRightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region

    ''' <summary>
    ''' Public fields, so the code that creates the form can set the role's id and name before using
    ''' it.
    ''' </summary>
    Public m_roleId As String
    Public m_roleName As String

    '权限相关变量

    Dim objRight() As AccessRepower
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection is 1-based and supports string-key lookup, unlike generic
    ''' .NET lists.
    ''' </summary>
    Dim colAttr As Microsoft.VisualBasic.Collection
    Private isRepower As Boolean
    Private partProEdit As Collection
    Private docCollection As Microsoft.VisualBasic.Collection
    Dim power As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The flag is raised before InitializeComponent and lowered after it, so any code that
        ' reads IsInitializing while the controls are being created and configured sees True.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from the finalizer, and then other managed objects such
        ' as the component container are left alone.
        If Disposing Then
            ' components stays Nothing unless it is assigned, so it is checked before Dispose is
            ' called.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of Disposing.
        MyBase.Dispose(Disposing)
    End Sub

End Class

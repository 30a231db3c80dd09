' Partial class for a project manager form built on CustomForm. It declares the form's controls,
' node-name and prefix constants, and the working fields, and it also registers as an
' IMessageFilter. The constructor builds the controls through InitializeComponent, and Dispose
' releases the designer's component container before handing off to the base form.
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.ComponentModel
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.Common


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmProjectManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Implements IMessageFilter

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clause bound to them is
    ''' re-attached automatically whenever the field is assigned a new control instance.
    ''' </summary>
    Friend WithEvents ComboBoxInput As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabControlListView As System.Windows.Forms.TabControl
    Friend WithEvents TabPageObjectList As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSearchResult As System.Windows.Forms.TabPage
    Friend WithEvents ListViewSeachResult As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStripSearchListView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOpenTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemSearchExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialogSearchList As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripMenuItemTaskReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorTreeNode As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemTreeNodeModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTreeNodeDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemTreeNodeGunter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTreeNodeReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonSelect As System.Windows.Forms.Button
    ''' <summary>
    ''' The date picker and the checked combo box come from DevExpress rather than WinForms, so
    ''' their events and value properties follow the DevExpress editor API.
    ''' </summary>
    Friend WithEvents DateTimePickerCtrl As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ToolStripMenuItemObjectView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjectOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjectStru As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTreeNodeTaskPercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemViewSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChkCombobox As DevExpress.XtraEditors.CheckedComboBoxEdit

#Region "类定义部分"
    ''' <summary>
    ''' These three public flags all default to False, and the caller sets them to choose the form's
    ''' mode.
    ''' </summary>
    Public IsMyTask As Boolean
    Public IsMyProject As Boolean
    Public IsProjectManage As Boolean

    ''' <summary>
    ''' The part and document icons come in plain and checked pairs, and each constant is a fixed
    ''' index that must match the position of its image.
    ''' </summary>
    Private Const imageIndexPartNoDoc As Integer = 22
    Private Const imageIndexPartWithDoc As Integer = 20
    Private Const imageIndexPartNoDocCheck As Integer = 23
    Private Const imageIndexPartWithDocCheck As Integer = 21
    Private Const imageIndexDoc As Integer = 24
    Private Const imageIndexDocCheck As Integer = 25

    ''' <summary>
    ''' Every root name and prefix is wrapped in @ characters, which keeps each marker distinct from
    ''' the others.
    ''' </summary>
    Private Const ConstProjectManageRootNodeName As String = "@ProjectManage@"
    Private Const ConstMyTaskRootNodeName As String = "@MyTask@"
    Private Const ConstMyProjectRootNodeName As String = "@MyProject@"
    Private Const ConstProjectPreStr As String = "@prj@"
    Private Const ConstTaskPreStr As String = "@task@"
    Private Const ConstSubmitObjectPreStr As String = "@submit@"
    Private Const ConstObjectPreStr As String = "@object@"

    ''' <summary>
    ''' This is the standard Win32 message number for a left-button double-click, which an
    ''' IMessageFilter can match against incoming messages.
    ''' </summary>
    Private Const WM_LBUTTONDBLCLK As Integer = &H203
#End Region

#Region "定义变量"
    Dim queryCondition As String
    Dim rootNode As TreeNode
    ''' <summary>
    ''' The id, name and type fields are kept together as one remembered item.
    ''' </summary>
    Dim copyId As String
    Dim copyName As String
    Dim copyType As String
    Dim isExpandAll As Boolean
    ''' <summary>
    ''' prjView and tskView start as Nothing, while tskEditViewPrj and ColProp are created with each
    ''' form instance.
    ''' </summary>
    Private prjView As Collection
    Private tskView As Collection
    Private tskEditViewPrj As New Collection
    Private dataGridViewAttrAddRow As Boolean
    Private ColProp As New ColProperties
    Dim rightClickTreeNode As TreeNode

#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control stays Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing, and when disposing is False the call comes from
        ' finalization, so managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on both paths, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class

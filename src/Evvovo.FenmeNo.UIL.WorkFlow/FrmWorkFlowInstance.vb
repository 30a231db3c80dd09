' Declares the fields and setup code of a Windows form that works with workflow instances. Integer
' constants name the field identifiers from 0 to 11. Private fields hold the workflow definition,
' its steps and a class identifier, and public flags let a caller pick the editing mode. The
' constructor builds the controls through InitializeComponent, with IsInitializing set to True for
' that call. Dispose releases the designer's component container. The WithEvents control fields
' let event handlers bind to each control through Handles clauses.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmWorkFlowInstance
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region " 模块定义 "

#Region " 模块内常数 "
    Private Const moduleName As String = "Form.WorkflowInstance" '模块名
    ''' <summary>
    ''' Initial value for the class identifier kept in m_ClsID, marking that no class identifier has
    ''' been assigned yet.
    ''' </summary>
    Private Const clsidNone As String = "_None" '"类标识"的初值

    '字段标识号如下
    Private Const keyId As Integer = 0 '主键
    ''' <summary>
    ''' The field identifiers run from 0 to 11 with no gaps, so each one can serve directly as a
    ''' consecutive index.
    ''' </summary>
    Private Const KeyName As Integer = 1 '名称标识
    Private Const keyProcess As Integer = 2 '工作流程
    Private Const keyActor As Integer = 3 '当前操作者
    Private Const keyActorName As Integer = 4 '操作者姓名
    Private Const keyDesp As Integer = 5 '描述
    ''' <summary>
    ''' From 6 to 11 the identifiers come in pairs: each entry ending in Process sits directly
    ''' before the entry of the same name without that suffix, for example 8 and 9.
    ''' </summary>
    Private Const keyOverTimeProcess As Integer = 6 '是否可以设置超时时间
    Private Const keyOverTime As Integer = 7 '超时时间
    Private Const keyMsgForWksOverTimeProcess As Integer = 8 '超时接收的消息用户
    Private Const keyMsgForWksOverTime As Integer = 9  '超时接收的消息用户
    Private Const keyMsgForWksFinishProcess As Integer = 10 '完成后接收的消息用户
    Private Const keyMsgForWksFinish As Integer = 11 '完成后接收的消息用户

#End Region
#Region " 本窗体使用的 模块级变量 "
    ''' <summary>
    ''' Holds the workflow definition, while m_steps below holds the collection of steps that belong
    ''' to it.
    ''' </summary>
    Private m_wkf As Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows	'工作流程 定义
    Private m_steps As Evvovo.FenmeNo.BRL.WorkFlow.Steps	'工作流程步骤 集
    Private m_ClsID As String 'ClassID 类标识
    ''' <summary>
    ''' Internal switch that records whether something should not be displayed.
    ''' </summary>
    Private m_bNotShow As Boolean '内部变量 是否不显示

    ''' <summary>
    ''' Public fields that a caller can set after construction to pick how the form behaves.
    ''' </summary>
    Public IsPropEditWindows As Boolean '是否是编辑对象属性窗体（属性窗口或属性组窗口）
    Public IsEditObj As Boolean '是否是修改对象信息
    Public IsDownReferenceDoc As Boolean '下载引用文档
    ''' <summary>
    ''' Unlike the Boolean flags above, this is a String that holds the ID of the step instance
    ''' currently being edited.
    ''' </summary>
    Public IsEditingStepInstanceId As String '当前正在修改的步骤实例的ID
#End Region

#End Region

    ''' <summary>
    ''' Makes the debugger step over this designer-style constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' IsInitializing is True only while InitializeComponent runs, so code that reads the flag
        ' can tell control setup apart from later changes.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, so managed components are released
        ' only then and not during finalization.
        If Disposing Then
            ' The container can be Nothing if no components were registered with it, so the check
            ' avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whatever the value of Disposing.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Shared tooltip provider for the controls on this form.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declaring controls WithEvents lets handler methods attach to their events through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtWkfInsId As System.Windows.Forms.TextBox
    Public WithEvents txtActor As System.Windows.Forms.TextBox
    Public WithEvents txtWkfId As System.Windows.Forms.TextBox
    Public WithEvents btnSelectWorkflow As System.Windows.Forms.Button
    Public WithEvents txtWkfInsName As System.Windows.Forms.TextBox
    Public WithEvents OptSel As System.Windows.Forms.RadioButton
    Public WithEvents OptModule As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents chkStepSel As System.Windows.Forms.CheckBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtWkfOverTimeHour As System.Windows.Forms.TextBox
    Public WithEvents txtWkfOverTimeDay As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents frmOverTime As System.Windows.Forms.GroupBox
    Public WithEvents CmdChangeWksOverTimeMsgInceptor As System.Windows.Forms.Button
    Public WithEvents TxtWksOverTimeMsgInceptor As System.Windows.Forms.TextBox
    Public WithEvents TabPageWorkFlowInstance As System.Windows.Forms.TabPage
    Public WithEvents lbname As System.Windows.Forms.Label
    Public WithEvents lbDes As System.Windows.Forms.Label
    Public WithEvents lbOvertime As System.Windows.Forms.Label
    Public WithEvents lbOverTimeHour As System.Windows.Forms.Label
    Public WithEvents lbOverTimeDay As System.Windows.Forms.Label
    Public WithEvents lbMsgForOverTime As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Uses the project's CustomListView control rather than the standard ListView.
    ''' </summary>
    Public WithEvents lvStepIns As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents btnSelectStepActor As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend members are visible only within this assembly, unlike the Public controls declared
    ''' above.
    ''' </summary>
    Friend WithEvents dtpWkfInsEstStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabPageObj As System.Windows.Forms.TabPage
    Friend WithEvents objId As System.Windows.Forms.ColumnHeader
    Friend WithEvents objName As System.Windows.Forms.ColumnHeader
    Friend WithEvents objVer As System.Windows.Forms.ColumnHeader
    Friend WithEvents objType As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPageReferencedDoc As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents stepInstanceId As System.Windows.Forms.ColumnHeader
    Friend WithEvents creator As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Each of the two context menus has its own Add and Delete items. The referenced-object menu
    ''' adds View and Down items after a separator.
    ''' </summary>
    Friend WithEvents ContextMenuStripWorkFlowObject As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripReferencedObject As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemReferencedObjectAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemReferencedObjectDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemReferencedObjectView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemReferencedObjectDown As System.Windows.Forms.ToolStripMenuItem

End Class

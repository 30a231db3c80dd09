' Declares the controls, per-form state and tree icon indexes of a designer-marked form class that
' derives from CustomForm. Option Strict Off permits late binding and implicit narrowing
' conversions, such as between the Short, Int16, Integer and String fields here. Code holding a
' form instance can set the public fields, such as PartID, PartVer, objRootPart and the b-prefixed
' flags. The private fields keep the current and clicked part, copied values, counters, search and
' cell positions, and delegates.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These four dialog and tooltip fields are Public, not Friend WithEvents like the controls
    ''' below, so Handles clauses cannot bind to their events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' WithEvents lets methods attach to these grids and menu items through Handles clauses, and
    ''' assigning a new control to one of these fields moves those handlers onto it.
    ''' </summary>
    Friend WithEvents dgvPart As System.Windows.Forms.DataGridView
    Friend WithEvents dgvDoc As System.Windows.Forms.DataGridView
    Friend WithEvents mnuSum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvSub As System.Windows.Forms.DataGridView
    Friend WithEvents mnuPartReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GbProcess As System.Windows.Forms.GroupBox
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LbProcess As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "窗体基础级类"
	''' <summary>
	''' Reference fields such as PartID and objRootPart start as Nothing, and Boolean flags start as
	''' False, until something assigns them.
	''' </summary>
	Public PartID As String
	Public PartVer As Short
	Public bProduct As Boolean
	Public bEditPrd As Boolean
	Public bEdit As Boolean
    Public bPS As Boolean
    Public objRootPart As Evvovo.FenmeNo.BRL.Part.PDMPart
	Public OldViewTypeName As String
	Public bExcel As Boolean
	Public bModal As Boolean
	Private objCurPart As Evvovo.FenmeNo.BRL.Part.PDMPart   '当前操作的部件，有可能是所点击的
    Private objCurPartClick As Evvovo.FenmeNo.BRL.Part.PDMPart  '当前点击的节点
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection, used here and for userAttr, colPartProperty, curSub and
    ''' the others, is indexed from 1 and stays Nothing until created with New.
    ''' </summary>
    Private newSubPart As Collection                        '新建的下级零、部件集合
	Private bCfg As Boolean                                '是否配置
    Private bDate As Boolean
    Private strDate As String
    Private superFolderId As String '点击的tv_ps节点所在的父文件夹的ID。
	Private oldRow As Integer
	Private oldCol As Integer
	''' <summary>
	''' Declared without bounds, this array is Nothing until sized with ReDim or assigned, so
	''' indexing it before then throws a NullReferenceException.
	''' </summary>
	Private columnPointFiled() As String

	Private userAttr As Collection      '部件的用户自定义属性集合
	Private userBOMAttr As Collection      '部件的用户自定义属性集合
	Private strCopy As String           '用于赋值复制的部件属性
	Private intCopyNum As Integer       '用于方便赋值复制的部件属性的复制行号

	Private bCan As Boolean             '窗体卸载时需要用到的变量
    Private bViewinfo As Boolean
	Private intKey As Integer
    Private colPartProperty As Collection     '部件的属性值集合,包括用户自定义属性和预定义属性

    Private bDocDate As Boolean
	Private forbitExp As Boolean       '=true禁止界面刷新
	Private setDate As String
	Private rootVer As String
	Private isHistoryVer As Boolean
	Private isChangeSize As Boolean                '是否可以改变大小

	Private bViewPic As Boolean
	Private intPicPos As Short
	Private colTmp As Collection
	Private b_isDirty As Boolean

    ''' <summary>
    ''' Both delegate fields are Nothing until assigned, and invoking one while it is still Nothing
    ''' throws a NullReferenceException.
    ''' </summary>
    Private delegateQueryPrd As FrmPartProAllEdit.QueryProductDelegate '查找产品的委托

    Private delegateAddSubPart As UilPartCommFunc.AddSubPartEventHandle '委托


	Private bSelect As Boolean                  '是否可以查看工程图开关

	Private bSelPrd As Boolean

	Private nodeA As TreeNode
	Private maxStrDeep As Integer       '记录最大层次号
	Private strDeep As Integer          '记录现在层次号
	Private checkStruct As Boolean      '记录是否检测完结构树
    Private chkOutBomPrt As Boolean     '检测出虚拟的Bom分解父件
    Private iFileNo As Integer         '记录文件个数
	Private chkSubNum As Integer        '记录子零、部件数
	Private chkMultiNum As Integer      '记录成组零、部件数
	Private chkFunNum As Integer        '记录功能单元数
    Private chkDocNum As Integer        '记录文档单元数

	Private searchPos As Integer        '记录现在搜索到第几个节点

    Private strCurId As String               '记录当前工程图中部件的方法。
    Private intCurVer As Short

    Private strA As String

    Private viewType As Integer
    Private viewtypeAuto As Integer         '自动切视图
    Private viewtypeAutoCols As Collection  '自动切视图时的属性集合
    Private selectedNode As TreeNode        '选中的节点
    Private tvORLv As String                '当前查询右键菜单事件的对象是tv或lv
    Private strCopyLV As String             '复制listview的某属性值
    Private curSub As Collection            '当前选中子件
    Private bExpand As Boolean              '节点是否展开，用来搜索节点

    Private colBomValue As Collection  '保存BOM座表属性名称和属性值
    Private attrSet As Collection      '视图的属性集，用于计算成组件的各属性值
    Private bLv As Boolean

    '为了按ESC键关闭窗体
    Private doubleSelectNodeTag As String

    '属性排序，用来保存表格头的属性集合
    Private attrSortSet As Collection

    ''' <summary>
    ''' Int16 is the same type as Short, so these two positions hold the same range as PartVer and
    ''' intCurVer, from -32768 to 32767.
    ''' </summary>
    Private curRowPos As Int16
    Private curColPos As Int16


    ''配置条件
	Private intType As Integer
	Private frmCfgConditionbCan As Boolean
#End Region

#Region "窗体内嵌窗体"

	'内嵌查找相关文档窗体
	'内嵌新建件的窗体
	'内嵌属性窗体
	'内嵌创建现有格式文档窗体
	'内嵌根据模板创建文档窗体
    '内嵌关联外购件的窗体

#End Region

#Region "图标枚举"

    '部件图标索引（重新设计图标，优化Tree视图）
    Private Const imageIndexPartNoDoc As Integer = 14               '无图纸，无版本，未检出；
    ''' <summary>
    ''' Part and document icons interleave in one index range. The part icons without checkout use
    ''' 14 and 12, the checked-out part icons use 15 and 16, and the document pair uses 13 and 17.
    ''' No two of the six constants share an index.
    ''' </summary>
    Private Const imageIndexPartWithDoc As Integer = 12             '有图纸，无版本，未检出；
    Private Const imageIndexPartNoDocCheck As Integer = 15          '无图纸，无版本，已检出；
    Private Const imageIndexPartWithDocCheck As Integer = 16        '有图纸，无版本，已检出；

    '文档图标索引(10 - 18)，服务器现在和部件保持一致，故部件和DOC图标设计相同
    Private Const imageIndexDoc As Integer = 13                     '未检出
    Private Const imageIndexDocCheck As Integer = 17                '检出

#End Region

End Class

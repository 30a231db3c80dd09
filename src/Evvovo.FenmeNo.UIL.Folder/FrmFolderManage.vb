' Declares the fields and setup of a designer-generated form that derives from a custom base form
' and manages folder contents. The fields hold tag keys for grid columns, image-list indices for
' icons, folder and search state, clipboard strings, and node-drag state. The constructor wires up
' the controls, and the Dispose override releases the designer's component container.
#Region " 引用 "

Imports System.ComponentModel
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common.BusinessCommand
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Evvovo.FenmeNo.UIL.DataImportExport
Imports Evvovo.FenmeNo.DEL.Part
Imports System.Windows.Forms


#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the managed container is released, and only on an explicit Dispose. It can be
        ' Nothing when the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the base form's cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItemPublicDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjPrint As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' This is resolved by name when each instance is constructed. GetEncoding throws if the
    ''' runtime does not support that code page.
    ''' </summary>
    Private myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("gb2312")

#Region "常量"
    '列属性Tag常量
    Private Const keyAllCustomProp As Integer = 8  '自定义属性
    ''' <summary>
    ''' The integer tag keys use each value from 0 to 8 exactly once, so no two columns share a tag.
    ''' keyClsId and keyId are strings instead.
    ''' </summary>
    Private Const keyHolder As Integer = 7    '签出者
    Private Const keyStatus As Integer = 6    '对象状态
    Private Const keyCreator As Integer = 4   '创建者
    Private Const keyCreateTime As Integer = 5  '创建时间
    Private Const keyClsId As String = "goodsclsid" '商品物料小类
    Private Const keyClsName As Integer = 2   '商品物料小类名称
    Private Const keyId As String = "id"
    Private Const keyVer As Integer = 1       '版本
    Private Const keyObjectId As Integer = 0       '对象Id
    Private Const keyObjectName As Integer = 3    '对象名称



    '普通资料
    '无图档
    Private Const imageIndexPartNoDoc As Integer = 14
    '有图档
    Private Const imageIndexPartWithDoc As Integer = 12
    '有签出者
    Private Const imageIndexPartNoDocCheck As Integer = 15
    Private Const imageIndexPartWithDocCheck As Integer = 16
    Private Const imageIndexDoc As Integer = 13
    Private Const imageIndexDocCheck As Integer = 17

    '标准资料
    Private Const imageIndexPartNoDocST As Integer = 19
    ''' <summary>
    ''' The standard-part icons do not map from the normal ones by a fixed offset. For example,
    ''' no-document maps 14 to 19 (+5), but with-document maps 12 to 18 (+6), so each index must be
    ''' chosen by its own constant.
    ''' </summary>
    Private Const imageIndexPartWithDocST As Integer = 18
    Private Const imageIndexPartNoDocCheckST As Integer = 21
    Private Const imageIndexPartWithDocCheckST As Integer = 20
    Private Const imageIndexDocST As Integer = 22
    Private Const imageIndexDocCheckST As Integer = 23

    '不分类
    Private Const imageIndexOpenFolder As Integer = 7
    Private Const imageIndexCloseFolder As Integer = 8

    '商品文件夹
    Private Const imageIndexProductFolder As Integer = 11
    Private Const AttachmentTag As String = "adjunct"

    Private Const imageIndexPartDoc As Integer = 24

    ''' <summary>
    ''' This is a VB Collection, so its indices start at 1. It stays Nothing until something assigns
    ''' it.
    ''' </summary>
    Public SelectObject As Collection        '当前选中List控件内的对象列表

    Private searchType As Integer
    Private searchString As String

    Private clsId As String                  '产品分类Id
    Private folderPath As String             '文件夹路径

    ''' <summary>
    ''' An unset Integer is 0, which is none of the documented folder types 1 to 4.
    ''' </summary>
    Private m_FolderType As Integer          '文件夹类型，为1、2 、3、4分别代表：产品文件夹、标准件库、工艺库、资料夹-
    Private m_IsManager As Boolean           '是否管理员
    Private m_IsMnuPrjObjVisible As Boolean   '项目对象菜单是否可见，用于系统预留
    Private m_FolderName As String           '文件夹名称，用于标题等处
    Private m_isQueryFolder As Boolean       '是否为查询文件夹，即系统中的“商品”、“配置”文件夹
    Private m_queryObjectType As String = ""      '查询文件夹中需要显示的对象类型，如：商品、商品配置


    Private m_showModel As Boolean '是否显示2D图标
    Private m_isCalledByIntegration As Boolean '是否外部调用

#End Region


#Region "ITnvMgr 成员"

    Private pdmFolder As PDMFolder
    Private curFolderId As Integer
    Private xNode As TreeNode
    Private strCopyLV As String
    Private strCopyFolder As String
    Private fType As pdmfileType

#End Region


    Private currentTreeList As TreeList

    ''' <summary>
    ''' 数据网格中列名属性
    ''' </summary>
    ''' <remarks></remarks>
    Private colProperties As Evvovo.FenmeNo.DEL.ClassProp.ColProperties

    Private worker As Evvovo.FenmeNo.UIL.Common.TaskProgress

    Private frmPsmCompare As Evvovo.FenmeNo.UIL.Order.FrmProductStructureCompare

    ''' <summary>
    ''' Handlers must match the ObjPutInEventHandler delegate signature.
    ''' </summary>
    Public Event ObjPutIn As ObjPutInEventHandler


    ''' <summary>
    ''' 需要处理listview上菜单的结点列表
    ''' </summary>
    ''' <remarks></remarks>
    Private needDealListView As Collection

#Region "節點拖動"
    Private isMouseDown As Boolean
    ''' <summary>
    ''' Drag state mixes two tree types: a DevExpress TreeListNode and a Windows Forms TreeNode.
    ''' </summary>
    Private BeforeNode As TreeListNode
    Private SourceNode As TreeNode
#End Region

    ''' <summary>
    ''' Field initializers such as myEncoding run before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

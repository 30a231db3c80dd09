' Declares the controls and state of a form derived from CustomForm: tab pages, grids and list
' views for associated and class attributes, public fields naming the class, its parent concept
' and the operation mode, and private fields holding properties, a browser and an attribute
' operation. Option Strict Off lets late binding and implicit narrowing conversions compile in
' this file. Dispose releases the designer's component container before the base form does its own
' cleanup.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Global
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Associate
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Common.Utility
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Browser
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.OfficeSign.SignatureExecute
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call; on the finalizer path
        ' disposing is False, and managed components are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in every case, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new control to one
    ''' of these fields moves the attached handlers to it.
    ''' </summary>
    Friend WithEvents TabPageAssociateAttr As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DGAss As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnUserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSystemName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents TabPageClassProp As System.Windows.Forms.TabPage
    Friend WithEvents CustomListViewClassAttribute As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents DGDoc As System.Windows.Forms.DataGridView
    Friend WithEvents DGPart As System.Windows.Forms.DataGridView
    Friend WithEvents lvInfo As System.Windows.Forms.ListView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewComboBoxColumn

    '类别 文档或部件
    Public classType As String
    '类别ID
    Public classId As String
    '类别名称
    Public className As String

    '打开时所属父概念
    Public superDocId As String

    '操作类型   增加 修改 浏览
    Public Operate As OpType

    Public prdSubRemark As String '产品分类打开时,带入备注

    Private props As ColProperties

    Private PDMView As PDMBrowser

    Private catchOper As AttrOper

End Class

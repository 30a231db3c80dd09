' Declares a form class derived from a custom form base class, with its constructor, its disposal,
' its dialog and control fields, and the state fields it carries. The constructor builds the
' controls before it sets their text. Public fields can be set and read by any code holding the
' form instance, while private fields stay inside the class.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Folder
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.WorkFlow

Imports System.Data.OleDb
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.DEL.Report

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCreatePart
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm


#Region " Windows 窗体设计器生成的代码 "
	''' <summary>
	''' Keeps the order of the calls: InitializeComponent must create the controls before InitText
	''' runs, since InitText may touch them.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
		InitText()
	End Sub

	''' <summary>
	''' Disposes the component container only on an explicit dispose, not when called from
	''' finalization, and only if it exists; base disposal always runs last.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub

	''' <summary>
	''' Holds the container of designer components; it can be Nothing, which is why Dispose checks
	''' it first.
	''' </summary>
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' WithEvents lets event handlers in the class be bound to this progress bar with Handles
	''' clauses.
	''' </summary>
	Public WithEvents pgbImport As System.Windows.Forms.ProgressBar
	Public cdlFindFileOpen As System.Windows.Forms.OpenFileDialog
	Public cdlFindFileSave As System.Windows.Forms.SaveFileDialog
	Public cdlFindFileFont As System.Windows.Forms.FontDialog
	Public cdlFindFileColor As System.Windows.Forms.ColorDialog
	Public cdlFindFilePrint As System.Windows.Forms.PrintDialog
#End Region

#Region "新增的控件和函数"
	Friend WithEvents stbDocInfo As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents tbIn As System.Windows.Forms.TextBox
    Friend WithEvents CustomResourceControl1 As Evvovo.FenmeNo.BRL.UserControl.CustomResourceControl
    Friend WithEvents IsCopyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents fraFolder As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
#End Region

	''' <summary>
	''' Public flags and identifiers that any holder of the form can set; they keep their type
	''' defaults (False, Nothing, 0) until assigned.
	''' </summary>
	Public bNew As Boolean
	Public partId As String
	Public partVersion As Integer
	Public bEdit As Boolean
	Public newPartId As String
	Public IsRelate As Boolean
	Public bIsCallbyPSM As Boolean
	Public bIsCallbyPro As Boolean
	Public bIsflowedit As Boolean
	Public IsCopyPart As Boolean
	Public CopyPartCatalog As String
	Public ViewType As Integer
	Public FolderId As Integer
	Public PartClass As String
	''' <summary>
	''' Created with the form, so it is never Nothing when the form is first used, unlike the
	''' collections declared further down.
	''' </summary>
	Private Propcol As New Microsoft.VisualBasic.Collection
	Private DocTypeID As String = ""
	Private strFileName As String
	Private bUserDefine As Boolean
	Private bHasBom As Boolean
	Private bCan As Boolean
	Private intPartType As Integer
	Private oldRow As Integer
	Private oldrow1 As Integer
	Private intCurTab As Integer
	''' <summary>
	''' Already holds one empty slot at index 0; astrClass below has no bounds and starts as
	''' Nothing.
	''' </summary>
	Private astrType(0) As String
	Private astrClass() As String
	''' <summary>
	''' Two-dimensional and unsized, so it must be allocated with ReDim before any element is read.
	''' </summary>
	Private colName(,) As String
	Private strxmb As String
	Private oldRowForCon As Integer
	Private oldColForCon As Integer
	Private intIdPos As Integer
	Private intNamePos As Integer
	Private intMaterial As Integer
	Private intNumPos As Integer
	Private intVerPos As Integer
	Private intTypePos As Integer
	Private intClassPos As Integer
	Private intRemarkPos As Integer
	Private objCurPart As Evvovo.FenmeNo.BRL.Part.PDMPart
	Private frmDoc As Evvovo.FenmeNo.UIL.Document.FrmDocCreateNormal
	Private bisSave As Boolean
	''' <summary>
	''' These three collections start as Nothing and must be created before Add or Count is used on
	''' them.
	''' </summary>
	Private colAttr As Microsoft.VisualBasic.Collection
	Private colNewpart As Microsoft.VisualBasic.Collection
	Private colModifyPart As Microsoft.VisualBasic.Collection
	''' <summary>
	''' Each form instance creates its own folder object when the form is constructed.
	''' </summary>
	Private pdmFolder As New Evvovo.FenmeNo.BRL.Folder.PDMFolder
	''' <summary>
	''' Unsized array of dictionary entries; it stays Nothing until it is ReDim-ed or assigned.
	''' </summary>
	Private arrPDMDict() As Evvovo.FenmeNo.Common.Declare.PDMGlobal.pdmDict
	Private evvovoObjectIdIsOnly As Boolean
	Private nameIsOnly As Boolean
	Private partIdSet As String

End Class

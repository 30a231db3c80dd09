' Holds the state of an Excel import form built on CustomForm, and builds the form through the
' designer's InitializeComponent. All fields start unset except the folder and property collection
' objects, which are created along with the form.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.UIL.Document

Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL

Partial Public Class FrmExcelImport
    Inherits CustomForm

    Private filename As String
    ''' <summary>
    ''' Two-dimensional string tables; they start as Nothing, so they must be assigned before any
    ''' element is read.
    ''' </summary>
    Private propId(,) As String
    Private propRel(,) As String
    Private bType As Boolean
    Private bPartType As Boolean
    Private curOBJ As PdmDocFactories
    Private objType As String
    Private model() As PDMGlobal.pdmDict
    Private g_pdmFolder As New PDMFolder
    Private colProp As New ColProperties
    Private isChangeFileName As Boolean

#Region "Constructor"

    ''' <summary>
    ''' Calls the base constructor first, then keeps IsInitializing true only while
    ''' InitializeComponent runs, so the flag is false again once the constructor returns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        '该调用是 Windows 窗体设计器所必需的。
        IsInitializing = True
        InitializeComponent()
        '在 InitializeComponent() 调用之后添加任何初始化。
        IsInitializing = False
    End Sub

#End Region

End Class

' Holds report settings in shared storage, so every caller in the process works from one set of
' values; it also has a helper that reads a class's attribute definitions and values. Each
' property is a plain get/set over a Shared field. That means there is one value per application
' domain, the last write wins, and nothing resets the values between reports. A value that was
' never set reads as Nothing, False or 0. GetAttribute loads a property list through
' ColProperties, optionally narrows it to one object, and reshapes it into nested collections.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Microsoft.VisualBasic

Public Class ReportParameter
    ''' <summary>
    ''' A single BRLReport is created when the class is first used and is shared by all callers.
    ''' Because it is a public field, any code can replace it for everyone.
    ''' </summary>
    Public Shared ReportBrl As New BRLReport
    Private Shared m_Viewtype As Integer
    Private Shared m_PrdOrPart As String
    Private Shared m_strId As String
    Private Shared m_PrdInnercode As String
    Private Shared m_strDate As String
    Private Shared m_IsDate As Boolean
    Private Shared m_StatusId As String
    Private Shared m_IsOutputDoc As Boolean
    Private Shared m_IsSign As Boolean
    Private Shared m_IsProduct As Boolean
    Private Shared m_OrderID As String
    Private Shared m_changeId As String
    Private Shared m_bParaCad As Boolean
    Private Shared m_ReportId As String

    Public Shared Property Viewtype() As Integer
        Get
            Return m_Viewtype
        End Get
        Set(ByVal Value As Integer)
            m_Viewtype = Value
        End Set
    End Property

    Public Shared Property PrdOrPart() As String
        Get
            Return m_PrdOrPart
        End Get
        Set(ByVal Value As String)
            m_PrdOrPart = Value
        End Set
    End Property

    Public Shared Property StrId() As String
        Get
            Return m_strId
        End Get
        Set(ByVal Value As String)
            m_strId = Value
        End Set
    End Property

    Public Shared Property PrdInnercode() As String
        Get
            Return m_PrdInnercode
        End Get
        Set(ByVal Value As String)
            m_PrdInnercode = Value
        End Set
    End Property

    Public Shared Property IsProduct() As Boolean
        Get
            Return m_IsProduct
        End Get
        Set(ByVal Value As Boolean)
            m_IsProduct = Value
        End Set
    End Property
    Public Shared Property StatusId() As String
        Get
            Return m_StatusId
        End Get
        Set(ByVal Value As String)
            m_StatusId = Value
        End Set
    End Property
    Public Shared Property StrDate() As String
        Get
            Return m_strDate
        End Get
        Set(ByVal Value As String)
            m_strDate = Value
        End Set
    End Property
    Public Shared Property IsDate() As Boolean
        Get
            Return m_IsDate
        End Get
        Set(ByVal Value As Boolean)
            m_IsDate = Value
        End Set
    End Property
    Public Shared Property IsOutputDoc() As Boolean
        Get
            Return m_IsOutputDoc
        End Get
        Set(ByVal Value As Boolean)
            m_IsOutputDoc = Value
        End Set
    End Property
    Public Shared Property IsSign() As Boolean
        Get
            Return m_IsSign
        End Get
        Set(ByVal Value As Boolean)
            m_IsSign = Value
        End Set
    End Property

    Public Shared Property OrderID() As String
        Get
            Return m_OrderID
        End Get
        Set(ByVal Value As String)
            m_OrderID = Value
        End Set
    End Property

    Public Shared Property bParaCad() As Boolean
        Get
            Return m_bParaCad
        End Get
        Set(ByVal Value As Boolean)
            m_bParaCad = Value
        End Set
    End Property
    Public Shared Property ChangeId() As String
        Get
            Return m_changeId
        End Get
        Set(ByVal Value As String)
            m_changeId = Value
        End Set
    End Property
    ''' <summary>报表向导打开时选中的报表标识（快速报表）</summary>
    Public Shared Property ReportId() As String
        Get
            Return m_ReportId
        End Get
        Set(ByVal Value As String)
            m_ReportId = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns one inner Collection per property of class CategoryID, each holding six values in a
    ''' fixed 1-based order: Name, PdmAlias, DataType, DefaultValue, Value, Attrib. With an empty
    ''' parameter no object filter is applied, and the list is whatever ClassprosInitialize loaded.
    ''' An empty property set yields an empty outer collection.
    ''' </summary>
    Public Shared Function GetAttribute(ByVal CategoryID As String, Optional ByVal parameter As String = "", Optional ByVal VerID As Integer = 0) As Collection
        Dim item As Collection
        Dim prop As New ColProperties
        Dim col As New Collection
        Dim i As Integer
        prop.ClsId = CategoryID
        prop.ClassprosInitialize()
        If parameter <> "" Then
            ' Doubling each single quote keeps the value inside the quoted SQL literal; for
            ' example, ab'c becomes ab''c.
            Dim safeParameter As String = parameter.Replace("'", "''")
            ' The partrevision class is matched on the id column, and every other class on oid.
            If CategoryID = "partrevision" Then
                ' A VerID of 0, the default, adds no version filter. Any other value is appended
                ' as a quoted version condition; for example, parameter x with VerID 3 gives id =
                ' 'x' and version='3'.
                If VerID = 0 Then
                    prop.GetObjWhere("id ='" & safeParameter & "'")
                Else
                    prop.GetObjWhere("id = '" & safeParameter & "' and version='" & VerID & "'")
                End If
            Else
                If VerID = 0 Then
                    prop.GetObjWhere("oid ='" & safeParameter & "'")
                Else
                    prop.GetObjWhere("oid = '" & safeParameter & "' and version='" & VerID & "'")
                End If
            End If
        End If
        ' prop is indexed from 1 through Count, the same base as the VB Collections it fills.
        For i = 1 To prop.Count
            item = New Collection
            item.Add(prop.Item(i).Name)
            item.Add(prop.Item(i).PdmAlias)
            item.Add(prop.Item(i).DataType)
            item.Add(prop.Item(i).DefaultValue)
            item.Add(prop.Item(i).Value)
            item.Add(prop.Item(i).Attrib)
            col.Add(item)
        Next
        Return col
    End Function
End Class

' Typed access to rows of the MsgServer table, one per recipient of a message. Each row records
' the sender, recipient, topic, type, status, send and read times, and two delete markers.
' MessageCustom.SendMsg writes one row per recipient. Getters translate stored values: null or
' 1900 read times become empty, and send times are formatted to text.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Public Class MessageServer
    Inherits BaseDataSet
    ''' <summary>
    ''' Passed to the base constructor and used as the Tables key.
    ''' </summary>
    Private Const DefDB As String = "MsgServer"
    Public Sub New()
        MyBase.New(DefDB)
    End Sub
    Public Property MsgTopic() As String
        Get
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("MsgTopic"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgTopic") = Value
        End Set
    End Property
    Public Property MsgType() As String
        Get
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("MsgType"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgType") = Value
        End Set
    End Property
    Public Property Inceptor() As String
        Get
            ' Implicit conversion inside Trim needs a non-null column.
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("Inceptor"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("Inceptor") = Value
        End Set
    End Property
    Public Property ReadTime() As String
        Get
            ' A null read time becomes an empty string before the 1900 check.
            Dim dtTmp As String = IIf(IsDBNull(Tables(DefDB).Rows(Me.CurrentRow).Item("ReadTime")), "", Tables(DefDB).Rows(Me.CurrentRow).Item("ReadTime"))
            ' A read time of 1900-1-1 (the "unread" value, in any text form) is returned as empty,
            ' the same as null.
            Return IIf(dtTmp = "1900-1-1" Or _
                       dtTmp = "1900-01-01" OrElse (IsDate(dtTmp) AndAlso CDate(dtTmp) = #1/1/1900#), "", dtTmp)
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("ReadTime") = Value
        End Set
    End Property
    Public Property MsgStatus() As String
        Get
            ' The property name differs from its column, which is Status; ToString maps null to
            ' empty.
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("Status").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("Status") = Value
        End Set
    End Property
    Public Property Sendor() As String
        Get
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("Sendor"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("Sendor") = Value
        End Set
    End Property
    Public Property SendHost() As String
        Get
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("SendHost"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("SendHost") = Value
        End Set
    End Property
    Public Property SendTime(ByVal isIncludeMicrosecond As Boolean) As String
        Get
            Dim sTmp As String
            If isIncludeMicrosecond Then
                ' Milliseconds follow a colon here, so a value with 45 seconds and 123
                ' milliseconds ends in 45:123.
                sTmp = Format(Tables(DefDB).Rows(Me.CurrentRow).Item("SendTime"), "yyyy-MM-dd HH:mm:ss:fff")
            Else
                ' Without the flag the fractional part is dropped, leaving second precision.
                sTmp = Format(Tables(DefDB).Rows(Me.CurrentRow).Item("SendTime"), "yyyy-MM-dd HH:mm:ss")
            End If
            Return sTmp
        End Get
        Set(ByVal Value As String)
            ' The flag is ignored; the text is assigned as is and the row converts it to the
            ' column's type.
            Tables(DefDB).Rows(Me.CurrentRow).Item("SendTime") = Value
        End Set
    End Property
    Public Property DelSend() As Integer
        Get
            ' Implicit conversion to Integer requires a non-null numeric column.
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("DelSend")
        End Get
        Set(ByVal Value As Integer)
            Tables(DefDB).Rows(Me.CurrentRow).Item("DelSend") = Value
        End Set
    End Property
    Public Property DelInceptor() As Integer
        Get
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("DelInceptor")
        End Get
        Set(ByVal Value As Integer)
            Tables(DefDB).Rows(Me.CurrentRow).Item("DelInceptor") = Value
        End Set
    End Property
End Class

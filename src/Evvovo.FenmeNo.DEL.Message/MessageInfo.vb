' Typed access to rows of the MsgInfo table, holding one message's topic, type, body, attachment,
' sender and time. MessageCustom.SendMsg fills one new row through these setters. Every property
' works on the row at the inherited CurrentRow.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Public Class MessageInfo
    Inherits BaseDataSet
    ''' <summary>
    ''' Passed to the base constructor and used as the Tables key.
    ''' </summary>
    Private Const DefDB As String = "MsgInfo"
    Public Sub New()
        MyBase.New(DefDB)
    End Sub
    Public Property MsgTopic() As String
        Get
            ' Trim implicitly converts the column to text, so the column must hold a non-null
            ' value for this getter and the other trimmed ones.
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
    Public Property MsgInfo() As String
        Get
            ' The body column has the same name as the table, so DefDB doubles as the column key.
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item(DefDB))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item(DefDB) = Value
        End Set
    End Property
    Public Property MsgAttch() As String
        Get
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("MsgAttch"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgAttch") = Value
        End Set
    End Property
    Public Property MsgSendor() As String
        Get
            Return Trim(Tables(DefDB).Rows(Me.CurrentRow).Item("MsgSendor"))
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgSendor") = Value
        End Set
    End Property
    Public Property MsgTime() As DateTime
        Get
            ' The column value is converted implicitly to DateTime, so it must hold a date.
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgTime")
        End Get
        Set(ByVal Value As DateTime)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgTime") = Value
        End Set
    End Property
End Class

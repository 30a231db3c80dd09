' Maps rows of the FenmeNoMsgCustom table and sends the message a row defines to each of its
' recipients. SendMsg selects the row matching source, id and type, then stores one MessageInfo
' record built from its content. It then stores one MessageServer record for each non-blank name
' in MsgInceptor. The inherited table, cursor and EOF state from the select are what the
' properties read afterwards.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
''' <summary>
''' Typed access to the "FenmeNoMsgCustom" table. Every property reads or writes the row at
''' CurrentRow, so a row must be loaded and CurrentRow must be in range first.
''' </summary>
Public Class MessageCustom
    Inherits BaseDataSet
    ''' <summary>
    ''' Used both as the table name given to the base constructor and as the key into Tables, so the
    ''' two always agree.
    ''' </summary>
    Private Const DefDB As String = "FenmeNoMsgCustom"
    Public Property MsgSource() As String
        Get
            ' ToString turns a DBNull column into an empty string rather than throwing; the same
            ' holds for every getter here.
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgSource").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgSource") = Value
        End Set
    End Property
    Public Property MsgId() As String
        Get
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgId").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgId") = Value
        End Set
    End Property
    Public Property MsgType() As String
        Get
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgType").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgType") = Value
        End Set
    End Property
    Public Property MsgProcess() As String
        Get
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgProcess").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgProcess") = Value
        End Set
    End Property
    Public Property MsgInceptor() As String
        Get
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgInceptor").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgInceptor") = Value
        End Set
    End Property
    Public Property MsgContent() As String
        Get
            Return Tables(DefDB).Rows(Me.CurrentRow).Item("MsgContent").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(Me.CurrentRow).Item("MsgContent") = Value
        End Set
    End Property
    Public Sub SendMsg(ByVal sMsgSource As String, ByVal sMsgId As String, ByVal sMsgType As String, _
                  ByVal sWorkFlow As String, ByVal sWorkFlowStepName As String)
        ' Each argument has its quotes doubled before being embedded in the filter, so O'Neil
        ' becomes O''Neil inside the literal.
        DbSelect("where msgSource = '" & Replace(sMsgSource, "'", "''") & "' and msgId = '" & Replace(sMsgId, "'", "''") & "' and msgType = '" & Replace(sMsgType, "'", "''") & "'", BaseDataSet.SelectType.Reader)
        Dim sArrInceptor() As String
        Dim i As Integer
        ' When no row matches, nothing is written and the call simply returns.
        If (EOF = False) Then
            ' MsgInceptor holds comma-separated recipients. For example, "a,b,c" splits into three
            ' entries, with UBound 2. Each gets a system message (type 2) from the workflow about the step.
            sArrInceptor = Split(MsgInceptor, ",")
            ' The time is fixed once as text, so the info record and every server record carry the
            ' same second.
            Dim sTime As String = Now.ToString("yyyy-MM-dd HH:mm:ss")
            Dim info As New MessageInfo()
            ' A filter that can never be true loads an empty table, which AddNew can then append a
            ' single new row to.
            info.DbSelect("WHERE 1=2")
            info.AddNew()
            info.MsgSendor = sWorkFlow
            info.MsgTime = CDate(sTime)
            info.MsgTopic = sWorkFlowStepName
            info.MsgType = "2"
            info.MsgInfo = MsgContent
            info.MsgAttch = ""
            ' The info record is saved before any recipient is handled, so it exists even when
            ' every recipient entry is blank.
            info.Update()
            For i = 0 To UBound(sArrInceptor)
                If Trim(sArrInceptor(i)) <> "" Then
                    ' Each recipient gets its own MessageServer instance, empty table and Update
                    ' call.
                    Dim srv As New MessageServer()
                    srv.DbSelect("WHERE 1=2")
                    srv.AddNew()
                    srv.Sendor = sWorkFlow
                    ' The flag only matters to the getter; the setter stores the text as given.
                    srv.SendTime(True) = sTime
                    srv.MsgTopic = sWorkFlowStepName
                    srv.Inceptor = Trim(sArrInceptor(i))
                    srv.MsgType = "2"
                    srv.MsgStatus = "0"
                    ' 1900-1-1 is the value that MessageServer.ReadTime reports back as empty.
                    srv.ReadTime = "1900-1-1"
                    srv.SendHost = ""
                    srv.DelSend = 0
                    srv.DelInceptor = 0
                    srv.Update()
                End If
            Next
        End If
    End Sub

    Public Sub New()
        MyBase.New(DefDB)
    End Sub

End Class

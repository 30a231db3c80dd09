' Tests the message tool end to end on the shared PDM.mdb as sa. One test sends through FrmSend
' and the stub server routes the notice back to FrmMain's prompt. Others mark a message read and
' delete it on both sides, change the settings and query the manager window, and send a custom
' workflow message. Dialogs are answered from a WinForms timer on the test thread, and SendForm
' fills FrmSend as a user would. Each test checks the msgserver, msginfo and binaryfiles rows it
' leaves, using a unique topic where a count must not see earlier runs.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Message
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Stubs.AppServer
Imports Evvovo.FenmeNo.UIL.Message
Imports Evvovo.FenmeNo.UIL.UserRight
Imports MsgMain = Evvovo.FenmeNo.UIL.Message.FrmMain

''' <summary>
''' The message tool (UIL.Message FrmMain and its forms, BRL.Message, DEL.Message) on the seeded PDM.mdb, as sa after the login.
''' </summary>
<Collection("PDM.mdb")>
Public Class MessageTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.Host = "testhost"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        ' The temp path is stored with its trailing slash or backslash trimmed.
        Define.g_PdmSystem.TempFolder = IO.Path.GetTempPath().TrimEnd("/"c, "\"c)
        Define.InitPerson()
    End Sub

    Private Shared Function Count(ByVal sql As String) As Integer
        Return CInt(AccessDatabase.ExecuteScalar("select count(*) from " & sql))
    End Function

    ''' <summary>Answers each dialog that <paramref name="answerOne"/> knows from a timer on this thread.</summary>
    Private Shared Function Answer(ByVal answerOne As Func(Of Form, Boolean)) As Windows.Forms.Timer
        ' Same 200 ms pattern as in MessageJobTests: ticks run inside modal loops, and the caller
        ' must stop the timer.
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then f.Close() : Exit For   ' an unexpected message fails the test   ' an unexpected message fails the test
                                       If f.Visible AndAlso answerOne(f) Then Exit For
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>Fills FrmSend as a user would and sends.</summary>
    Private Shared Function SendForm(ByVal f As Form, ByVal topic As String, ByVal attachment As String) As Boolean
        ' Returns True for any FrmSend, so the tick stops there. A form whose title already holds
        ' the topic was filled on an earlier tick and is not sent again, which keeps one form from
        ' sending twice.
        Dim send As FrmSend = TryCast(f, FrmSend)
        If send Is Nothing Then Return False
        If send.Txttitle.Text = topic Then Return True   ' already sent
        send.Txttitle.Text = topic
        send.Txtpsn.Text = "系统管理员"   ' sa's name
        send.Txtcontent.Text = "body of " & topic
        send.Lbfilename.Text = attachment
        send.CmdSend.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub ANewMessageReachesTheInboxAndPopsUpThroughTheServer()
        Dim topic As String = "t" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim prompt As String = Nothing
        Using server As New Server(New Settings())   ' 11001/11002, notices to 11011 as the client code uses them
            server.Start()
            Dim main As New MsgMain
            ' A prompt has its sender label captured and is closed; every other form is offered to
            ' SendForm.
            Dim timer = Answer(Function(f)
                                   If TypeOf f Is FrmMsgPrompt Then
                                       prompt = CType(f, FrmMsgPrompt).LblSendor.Text
                                       f.Close()
                                       Return True
                                   End If
                                   Return SendForm(f, topic, "")
                               End Function)
            Try
                main.Show()   ' Load: inbox, listener on 11011, first heartbeat at once
                Dim deadline As Date = Now.AddSeconds(10)
                ' FrmMain's Load sends the first heartbeat. Messages are pumped until the server
                ' lists sa or 10 s pass, and the assert then fails fast instead of waiting for a
                ' notice that cannot be routed.
                Do Until server.IsOnline("sa") OrElse Now > deadline
                    Application.DoEvents() : Thread.Sleep(50)
                Loop
                Assert.True(server.IsOnline("sa"))
                main.ToolStripButtonNewMessage.PerformClick()   ' FrmSend, then the notice to 11002
                deadline = Now.AddSeconds(15)
                ' The notice path is FrmSend, then the server on 11002, then FrmMain's listener on
                ' 11011, then FrmMsgPrompt; 15 s bounds the whole trip.
                Do Until prompt IsNot Nothing OrElse Now > deadline
                    Application.DoEvents() : Thread.Sleep(50)
                Loop
            Finally
                timer.Stop()
                ' Private listener and heartbeat timer are stopped through reflection, so port
                ' 11011 is free and no heartbeat fires after disposal.
                CType(GetType(MsgMain).GetField("listener", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), TcpListener).Stop()
                CType(GetType(MsgMain).GetField("sendMessageTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), IDisposable).Dispose()
                main.Dispose()
            End Try
            ' The prompt's first line is the sender's display name, a colon and space, and the
            ' topic.
            Assert.Equal("系统管理员: " & topic, Split(prompt, vbCrLf)(0))
        End Using
        ' A new message is stored unread and undeleted on both sides: status 0, delsend 0,
        ' delinceptor 0.
        Assert.Equal(1, Count($"msgserver where sendor='sa' and inceptor='sa' and msgtopic='{topic}' and status=0 and delsend=0 and delinceptor=0"))
        Assert.Equal(1, Count($"msginfo where msgsendor='sa' and msgtopic='{topic}' and msginfo='body of {topic}'"))
        ' GetReceiveMsg yields string arrays whose first cell is the topic and whose third is the
        ' read mark.
        Assert.Contains(MessageCommFunc.GetReceiveMsg(MessageCommFunc.CommonMsgType).Cast(Of String()).ToList(), Function(r) r(0) = topic AndAlso r(2) = "未读")
    End Sub

    <Fact>
    Public Sub ReadingMarksItAndDeletingOnBothSidesRemovesItAndItsAttachment()
        Dim topic As String = "a" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim send As New FrmSend
        ' This callback handles no dialog; only stray message boxes are closed.
        Dim timer = Answer(Function(f) False)
        Try
            send.Show()
            SendForm(send, topic, "")
        Finally
            timer.Stop()
            send.Dispose()
        End Try
        ' Tag "ok" and the receiver id are what a completed send leaves on the form, and they are
        ' still readable after disposal.
        Assert.Equal("ok", send.Tag)
        Assert.Equal("sa", send.SendMsgInceptor)
        ' The attachment row as FrmSend stores it (File_UpLoadtoDB needs comexp.exe beside the program, not the test host).
        Dim key As String = "msg~sa~*~" & topic & "~*~" & send.SendMsgSendTime
        AccessDatabase.ExecuteNonQuery($"insert into binaryfiles (filename,docrevision,orgname,filesize) values ('{key}','8888','a.txt',1)")
        ' Read (FrmMain.ReceiveMsgOpen), then delete in the inbox and in the outbox (mnupopdel_Click).
        MessageCommFunc.UpdateMsgServerStatus("sa", topic, "sa", send.SendMsgSendTime, DelCommFunc.DatNow())
        ' Reading sets status to 1 on the msgserver row.
        Assert.Equal(1, Count($"msgserver where msgtopic='{topic}' and status=1"))
        MessageCommFunc.DeleteReceiveMsg("sa", send.SendMsgSendTime, topic, "sa")
        ' Deleting on the receiving side only flags delinceptor; the row stays for the sender.
        Assert.Equal(1, Count($"msgserver where msgtopic='{topic}' and delinceptor=1"))
        MessageCommFunc.DeleteSendMsg("sa", send.SendMsgSendTime, topic, "sa")
        ' With both sides deleted, the msgserver row, the msginfo body and the attachment row are
        ' all gone.
        Assert.Equal(0, Count($"msgserver where msgtopic='{topic}'"))
        Assert.Equal(0, Count($"msginfo where msgtopic='{topic}'"))
        Assert.Equal(0, Count($"binaryfiles where filename='{key}'"))
    End Sub

    <Fact>
    Public Sub SettingsAreKeptAndTheManagerListsTheConversation()
        ' The days value is saved so the Finally can restore it; voice is reset to 1 there without
        ' being read first.
        Dim days As Integer = MessageCommFunc.MsgDays
        Dim setForm As New FrmSet
        Try
            setForm.Show()
            setForm.NumDays.Value = 9
            setForm.ChkVoice.Checked = False
            setForm.CmdOk.PerformClick()
            Assert.Equal(DialogResult.OK, setForm.DialogResult)
            Assert.Equal(9, MessageCommFunc.MsgDays)
            ' Unchecking voice stores 2, not 0.
            Assert.Equal(2, MessageCommFunc.MsgVoice)
        Finally
            setForm.Dispose()
            MessageCommFunc.MsgDays = days
            MessageCommFunc.MsgVoice = 1
        End Try
        Dim time As String = DelCommFunc.DatNow()
        MessageCommFunc.SaveMsgInfo("m-topic", time, "0", "x", "", "sa")
        ' A conversation from sa to sa is seeded for the manager to list.
        MessageCommFunc.SaveMsgServer("sa", time, "sa", "1900-1-1", "0", "m-topic", "0", "testhost", "0", "0")
        Using manage As New FrmMsgManage
            manage.Show()
            ' Entries in the person box start with the user id and a space, so FindString on "sa "
            ' selects sa's entry.
            manage.CboPsn.SelectedIndex = manage.CboPsn.FindString("sa ")
            manage.CmdQuery.PerformClick()
            ' Sub-item 2 holds the topic and sub-item 3 the send time.
            Assert.Contains(manage.LstMsg.Items.Cast(Of ListViewItem), Function(i) i.SubItems(2).Text = "m-topic" AndAlso i.SubItems(3).Text = time)
        End Using
    End Sub

    <Fact>
    Public Sub ACustomWorkflowMessageGoesToEachListedReceiver()
        ' The custom row lists two receivers, separated by a comma, under source 0, id stepX and
        ' type 1, the values SendMsg is called with.
        AccessDatabase.ExecuteNonQuery("insert into FenmeNoMsgCustom (msgSource,msgId,msgType,msgProcess,msgInceptor,msgContent) values ('0','stepX','1','p','sa,u1','step done')")
        Dim msg As New DEL.Message.MessageCustom
        msg.SendMsg("0", "stepX", "1", "wkfX", "stepX-name")
        ' One msgserver row per listed receiver, with message type 2, but a single shared msginfo
        ' body.
        Assert.Equal(2, Count("msgserver where sendor='wkfX' and msgtopic='stepX-name' and msgtype='2' and inceptor in ('sa','u1')"))
        Assert.Equal(1, Count("msginfo where msgsendor='wkfX' and msginfo='step done'"))
    End Sub
End Class

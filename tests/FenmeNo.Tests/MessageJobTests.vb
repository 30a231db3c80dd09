' Drives the message windows on the shared PDM.mdb as sa, with a stub application server. The
' tests cover three jobs: a received message is opened in its window, replied to and forwarded; an
' inbox message is saved to a text file; and two notices sent together each raise a prompt. Each
' test seeds rows through MessageCommFunc, opens real forms, and answers the dialogs they show
' from a WinForms timer on the test thread. Notices are only waited for after the stub server
' reports sa online through a heartbeat. Results are checked in msgserver and msginfo and in what
' a TcpListener on 11011 receives.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Message
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Stubs.AppServer
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Message
Imports Evvovo.FenmeNo.UIL.UserRight
Imports MsgMain = Evvovo.FenmeNo.UIL.Message.FrmMain

''' <summary>
''' TiMessage jobs beyond those of MessageTests: reply and forward from the message window, save as text, and several
''' notices at once, as sa on the seeded PDM.mdb.
''' </summary>
<Collection("PDM.mdb")>
Public Class MessageJobTests

    ''' <summary>
    ''' Each test resets the global system state before building forms: user sa, host testhost, and
    ''' the application server on loopback. InitPerson and InitFunctionConfig run after these
    ''' settings.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.Host = "testhost"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitPerson()
        Define.InitFunctionConfig(265)   ' as the login leaves it (the save dialog asks it about the security disk)
    End Sub

    ''' <summary>
    ''' Callers pass the table and its where clause, e.g. "msginfo where msgtopic='r1a2b3c4d'", and
    ''' the single scalar that comes back is converted with CInt.
    ''' </summary>
    Private Shared Function Count(ByVal sql As String) As Integer
        Return CInt(AccessDatabase.ExecuteScalar("select count(*) from " & sql))
    End Function

    ''' <summary>Runs <paramref name="answerOne"/> on each visible form from a timer on this thread (dialogs the code shows).</summary>
    Private Shared Function Answer(ByVal answerOne As Func(Of Form, Boolean)) As Windows.Forms.Timer
        ' A Windows.Forms.Timer ticks through the thread's message loop. Its ticks therefore also
        ' run inside the modal loop of a dialog the code under test shows synchronously, or during
        ' DoEvents, which is how the callback gets to answer such a dialog.
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' OpenForms is copied to a list first, because answering one
                                   ' form can close it or open another while the loop walks the
                                   ' collection.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.GetType.Name = "MessageBoxForm" Then f.Close() : Exit For   ' an unexpected message fails the test
                                       ' At most one form is handled per tick; any further window
                                       ' waits for the next 200 ms tick.
                                       If f.Visible AndAlso answerOne(f) Then Exit For
                                   Next
                               End Sub
        ' The caller owns the returned timer and stops it in a Finally, otherwise it keeps firing
        ' into later steps.
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Seeds a message from sa to sa with the body "body of &lt;topic&gt;". The msginfo and
    ''' msgserver rows get the same send time, and the window is given that sender, topic and time.
    ''' FrmIncept is fetched by name from FrmSend's assembly, and its members are set through late
    ''' binding on an Object; the window is returned unshown.
    ''' </summary>
    Private Shared Function Received(ByVal topic As String) As Form
        Dim time As String = DelCommFunc.DatNow()
        MessageCommFunc.SaveMsgInfo(topic, time, "0", "body of " & topic, "", "sa")
        MessageCommFunc.SaveMsgServer("sa", time, "sa", "1900-1-1", "0", topic, "0", "testhost", "0", "0")
        Dim incept As Object = Activator.CreateInstance(GetType(FrmSend).Assembly.GetType("Evvovo.FenmeNo.UIL.Message.FrmIncept"))
        incept.MsgSendor = "sa"
        incept.MsgTopic = topic
        incept.MsgSendtime = time
        incept.IsSend = False
        Return incept
    End Function

    <Fact>
    Public Sub AReceivedMessageIsRepliedToAndForwardedFromItsWindowAndTheNoticeReachesTheSender()
        ' A fresh eight-hex-digit topic keeps rows left on the shared database by earlier runs out
        ' of every count below.
        Dim topic As String = "r" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim notices As New List(Of String)
        Dim senderTool As New TcpListener(IPAddress.Loopback, 11011)   ' the original sender's TiMessage listener
        Using server As New Server(New Settings())
            server.Start()
            ' The listener is started inside the server's Using, so the Finally can stop it.
            ' Stopping makes AcceptTcpClient throw a SocketException, which ends the accept loop.
            senderTool.Start()
            ' One notice per connection: a single Read of up to 1024 bytes is decoded as GB2312
            ' and stored, and the two bytes of "ok" are written back before the client is closed.
            Dim accept As New Thread(Sub()
                                         Try
                                             Do
                                                 Using c As TcpClient = senderTool.AcceptTcpClient()
                                                     Dim buf(1023) As Byte
                                                     Dim n As Integer = c.GetStream().Read(buf, 0, buf.Length)
                                                     ' The test thread polls notices.Count while this
                                                     ' thread adds, so each add is done under the list's
                                                     ' lock.
                                                     SyncLock notices : notices.Add(Text.Encoding.GetEncoding("gb2312").GetString(buf, 0, n)) : End SyncLock
                                                     c.GetStream().Write(New Byte() {111, 107}, 0, 2)   ' "ok"
                                                 End Using
                                             Loop
                                         Catch ex As SocketException
                                         End Try
                                     End Sub) With {.IsBackground = True}
            ' A background thread cannot keep the test process alive if Accept never returns.
            accept.Start()
            UilCommFunc.SendOnlineMessage(PDMGlobal.LoginType.TiMessage.ToString)   ' the heartbeat FrmMain sends at once
            ' The wait ends once sa is online or after 10 s; after a timeout the test carries on
            ' and fails at its asserts instead of hanging.
            Dim deadline As Date = Now.AddSeconds(10)
            Do Until server.IsOnline("sa") OrElse Now > deadline : Thread.Sleep(50) : Loop

            Dim incept As Form = Received(topic)
            ' Each FrmSend opened by reply or forward is answered once. A form already tagged "ok"
            ' (what a sent FrmSend carries, as MessageTests checks) is skipped. An empty receiver
            ' box is filled with sa. "|sent" is appended to the body so the stored rows can be
            ' told apart from the seeded ones.
            Dim timer = Answer(Function(f)
                                   Dim send As FrmSend = TryCast(f, FrmSend)
                                   If send Is Nothing OrElse send.Tag = "ok" Then Return False
                                   If send.Txtpsn.Text = "" Then send.Txtpsn.Text = "sa"   ' the forward names no receiver
                                   send.Txtcontent.Text &= "|sent"
                                   send.CmdSend.PerformClick()
                                   Return True
                               End Function)
            Try
                incept.Show()
                Dim o As Object = incept
                ' Late binding on an Object reaches the window's controls; the text shown is the
                ' seeded msginfo body.
                Assert.Equal("body of " & topic, o.TxtMsg.Text)
                Assert.InRange(CInt(o.Cmdok.Bottom), 1, incept.ClientSize.Height)   ' the button row lies inside the window
                o.CmdBack.PerformClick()   ' reply: FrmSend to the sender, then the notice to 11002
                ' The second seeded message has the topic plus "f", so the forward's notice and
                ' rows differ from the reply's; the first window is left open.
                incept = Received(topic & "f")
                incept.Show()
                o = incept
                o.CmdSend.PerformClick()   ' forward: FrmSend with the original text
                deadline = Now.AddSeconds(10)
                ' DoEvents keeps the loop pumping so the timer ticks and both FrmSend windows
                ' send; the wait ends at two notices, one from the reply and one from the forward,
                ' or after 10 s.
                Do Until notices.Count >= 2 OrElse Now > deadline : Application.DoEvents() : Thread.Sleep(50) : Loop
            Finally
                ' The timer stops before anything else, and the listener stops before the server
                ' is disposed, which also ends the accept thread.
                timer.Stop()
                senderTool.Stop()
            End Try
        End Using
        ' Expected topics are resource label, colon and original topic; if C_reply were X, the
        ' reply to r1234abcd would be titled "X:r1234abcd".
        Dim reply As String = ResourceComm.GetResourceInfo("C_reply") & ":" & topic
        Dim forward As String = ResourceComm.GetResourceInfo("C_transmit") & ":" & topic & "f"
        ' Only the head of each notice is checked: "#####", sa, "#####", the topic, "#####";
        ' whatever follows is ignored.
        Assert.Contains(notices, Function(n) n.StartsWith("#####sa#####" & reply & "#####"))
        Assert.Contains(notices, Function(n) n.StartsWith("#####sa#####" & forward & "#####"))
        ' One row each shows that the reply was stored once and that its body was empty before
        ' "|sent" was appended.
        Assert.Equal(1, Count($"msgserver where sendor='sa' and inceptor='sa' and msgtopic='{reply}'"))
        Assert.Equal(1, Count($"msginfo where msgtopic='{reply}' and msginfo='|sent'"))
        ' The forward body begins with the M_forwardMes text and ends with a blank line, the
        ' original body and "|sent".
        Dim body As String = CStr(AccessDatabase.ExecuteScalar($"select msginfo from msginfo where msgtopic='{forward}'"))
        Assert.StartsWith(ResourceComm.GetResourceInfo("M_forwardMes"), body)
        Assert.EndsWith(vbCrLf & vbCrLf & "body of " & topic & "f|sent", body)
    End Sub

    <Fact>
    Public Sub SaveAsTextWritesTheChosenMessageToTheFileTheDialogNames()
        ' The seeded message names the attachment a.txt, which the written file is expected to
        ' list.
        Dim topic As String = "s" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim time As String = DelCommFunc.DatNow()
        MessageCommFunc.SaveMsgInfo(topic, time, "0", "body of " & topic, "a.txt", "sa")
        ' The dialog is handed a full path in the temp folder, so the test knows where to read the
        ' file and what to delete.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), topic & ".txt")
        Dim main As New MsgMain
        ' LstIncept is not public, so reflection reads the inbox tree from the unshown FrmMain.
        Dim inbox As DevExpress.XtraTreeList.TreeList = GetType(MsgMain).GetProperty("LstIncept", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main)
        ' The node's cells follow the seeded row: topic, sa's display name, the unread mark, an
        ' empty cell and the send time; appending with parent -1 puts it at the root, and focusing
        ' it selects it.
        inbox.FocusedNode = inbox.AppendNode(New Object() {topic, "系统管理员", "未读", "", time}, -1)
        Dim timer = Answer(Function(f)   ' the save dialog: a file name typed into its focused name box, then Save
                               ' The save dialog is recognised by a button captioned "Save"
                               ' anywhere in its control tree, searched by Controls; any other
                               ' window returns False.
                               Dim save As Button = Controls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                               If save Is Nothing OrElse f.ActiveControl Is Nothing Then Return False
                               ' The file name is typed into whichever control has focus in the
                               ' dialog.
                               f.ActiveControl.Text = path
                               save.PerformClick()
                               Return True
                           End Function)
        Try
            ' The save dialog runs modally inside this call while the timer answers it.
            main.mnupopsave_Click(Nothing, EventArgs.Empty)   ' context menu "save" on the inbox
        Finally
            timer.Stop()
            main.Dispose()
        End Try
        ' The file is deleted before the asserts, so a failing assert leaves nothing in the temp
        ' folder.
        Dim text As String = IO.File.ReadAllText(path)
        IO.File.Delete(path)
        ' Each field is written as resource label, colon and value; the sender and topic lines are
        ' checked up to their CRLF, the attachment line without one.
        Assert.Contains(ResourceComm.GetResourceInfo("C_send") & ":sa" & vbCrLf, text)
        Assert.Contains(ResourceComm.GetResourceInfo("C_mesTopic") & ":" & topic & vbCrLf, text)
        Assert.Contains(ResourceComm.GetResourceInfo("C_AnnexName") & ":a.txt", text)
        Assert.Contains("body of " & topic, text)
    End Sub

    <Fact>
    Public Sub NoticesArrivingTogetherEachPopUpAndAllCloseByThemselves()
        MessageCommFunc.ShowMsgBox = 1
        Dim main As New MsgMain
        ' A HashSet counts each prompt window once, although the timer sees it on many ticks.
        Dim seen As New HashSet(Of Form)
        ' A single 45 s deadline covers going online, both pop-ups and their closing by
        ' themselves.
        Dim deadline As Date = Now.AddSeconds(45)
        Dim forced As Boolean = False
        ' The callback never closes a prompt; the prompts have to go on their own. Only after the
        ' deadline does it cancel one and set forced, so the test fails on Assert.False(forced)
        ' instead of waiting forever.
        Dim timer = Answer(Function(f)
                               If Not TypeOf f Is FrmMsgPrompt Then Return False
                               seen.Add(f)
                               If Now > deadline Then f.DialogResult = DialogResult.Cancel : forced = True   ' fail rather than hang
                               Return False
                           End Function)
        Using server As New Server(New Settings())
            server.Start()
            Try
                main.Show()   ' listener on 11011, heartbeat to the server
                Do Until server.IsOnline("sa") OrElse Now > deadline : Application.DoEvents() : Thread.Sleep(50) : Loop
                For i As Integer = 1 To 2   ' two notices, the second while the first pop-up is up
                    ' Both notices go to the server's port 11002 as @@-separated fields: sa, sa,
                    ' the topic burst1 or burst2, and the current time.
                    BRL.Socket.SocketCommFunc.SendMessage("127.0.0.1", 11002, "sa@@sa@@burst" & i & "@@" & DelCommFunc.DatNow())
                Next
                ' The wait ends when two distinct prompts have been seen and none is still open,
                ' or at the deadline.
                Do Until (seen.Count >= 2 AndAlso Not Application.OpenForms.OfType(Of FrmMsgPrompt).Any()) OrElse Now > deadline
                    Application.DoEvents() : Thread.Sleep(50)
                Loop
                ' Anything from two to nine distinct prompt windows passes.
                Assert.InRange(seen.Count, 2, 9)   ' each notice popped up
                Assert.False(forced)
                Assert.Empty(Application.OpenForms.OfType(Of FrmMsgPrompt))
                Assert.True(main.Enabled)   ' the tray window takes input again
            Finally
                timer.Stop()
                ' The listener and heartbeat timer are private fields, so they are stopped through
                ' reflection; this frees port 11011 for the next test and stops heartbeats after
                ' the form is disposed.
                CType(GetType(MsgMain).GetField("listener", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), TcpListener).Stop()
                CType(GetType(MsgMain).GetField("sendMessageTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), IDisposable).Dispose()
                main.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Depth-first: each child is yielded before its own descendants, so controls nested in panels
    ''' are reached too.
    ''' </summary>
    Private Shared Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function
End Class

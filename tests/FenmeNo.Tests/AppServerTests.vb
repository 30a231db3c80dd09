Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.Stubs.AppServer

' The application server stand-in (stubs/AppServer), run in-process on free ports, driven with the strings the client
' code builds and the 013 socket helpers it sends them with.
Public Class AppServerTests

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Private Shared Function NewSettings() As Settings
        Return New Settings With {.ListenAddress = "127.0.0.1", .LoginPort = FreePort(), .MessagePort = FreePort(), .ClientPort = FreePort()}
    End Function

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until condition()
            If Now > deadline Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub NoticeSentTo11002ReachesTheReceiversListenerInTheFormFrmMainParses()
        Dim settings As Settings = NewSettings()
        ' The receiver's TiMessage listener (035 FrmMain.DoListen), here on the alternate ClientPort.
        Dim tiMessage As New TcpListener(IPAddress.Loopback, settings.ClientPort)
        tiMessage.Start()
        Try
            Using server As New Server(settings)
                server.Start()
                ' bob's TiMessage heartbeat, as UilCommFunc.SendOnlineMessage builds and sends it.
                Assert.True(SocketCommFunc.SendMessageNoWait("127.0.0.1", settings.LoginPort,
                    StringCryptography.EncryptString("****bob$hostB|!@#$MessageRecy")))
                Assert.True(WaitFor(Function() server.IsOnline("bob")))

                ' sa's notice, as BrlCommFunc.SaveAndSendMessageToServer builds and sends it.
                Dim reply As String = SocketCommFunc.SendMessage("127.0.0.1", settings.MessagePort, "sa@@bob@@任务 [装配] 已经启动@@2024-05-06 10:11:12")
                Assert.Equal("ok", reply)

                ' The listener side as FrmMain does it: UserConnection, answer "ok", split at "#####".
                Assert.True(WaitFor(Function() tiMessage.Pending()))
                Dim received As String = Nothing
                Dim got As New ManualResetEvent(False)
                Dim conn As New UserConnection(tiMessage.AcceptTcpClient())
                AddHandler conn.LineReceived, Sub(sender As UserConnection, data As String)
                                                  sender.SendData("ok")
                                                  received = data
                                                  got.Set()
                                              End Sub
                Assert.True(got.WaitOne(10000))
                Assert.Equal("#####", Mid(received, 1, 5))
                Dim parts() As String = Split(received, "#####")
                Assert.Equal("sa", parts(1))
                Assert.Equal("任务 [装配] 已经启动", parts(2))
                Assert.Equal("2024-05-06 10:11:12", parts(3))

                ' After bob's logout (UilCommFunc.UnLogin) the notice is not pushed.
                Assert.True(SocketCommFunc.SendMessageNoWait("127.0.0.1", settings.LoginPort,
                    StringCryptography.EncryptString("@@##bob$hostB!@#$MessageRecy")))
                Assert.True(WaitFor(Function() Not server.IsOnline("bob")))
                Assert.Equal("offline", SocketCommFunc.SendMessage("127.0.0.1", settings.MessagePort, "sa@@bob@@again@@2024-05-06 10:12:00"))
            End Using
        Finally
            tiMessage.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LoginIsAnsweredWithTheServerListFrmLoginSplits()
        Dim settings As Settings = NewSettings()
        Using server As New Server(settings)
            server.Start()
            ' FrmLogin.TxtServerLeave sends the ASCII bytes of the encrypted "$$$$!@#$<tool>" and reads one answer.
            Dim answer As String = SocketCommFunc.SendMessage("127.0.0.1", settings.LoginPort, StringCryptography.EncryptString("$$$$!@#$TiMessage"))
            Dim units() As String = Split(answer, "||")
            Assert.Equal(2, units.Length)
            Dim db() As String = Split(Split(units(0), ",")(0), "@")
            Assert.Equal(5, db.Length)
            Assert.Equal(settings.Databases, units(0))
        End Using
    End Sub
End Class

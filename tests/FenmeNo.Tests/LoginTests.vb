' Drives the login dialog's OK path against the PDM.mdb collection database without showing the
' form, and runs the whole program once through a log-out. A shared helper sets the user and
' password and presses OK. It counts any message boxes, which a timer on the test thread closes,
' and restores the test program's .config afterwards. The log-out test instead lets Program.Main
' run its own message loop and steers each newly visible window from a timer tick.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.PDMLogin

''' <summary>
''' The real FrmLogin path (UIL.PDMLogin) on a fresh PDM.mdb, without showing the form: what cmdOK_Click does.
''' </summary>
<Collection("PDM.mdb")>
Public Class LoginTests

    ''' <summary>
    ''' Returns the form after CmdOkClick so callers can check its DialogResult; boxes gets how many
    ''' message boxes appeared, e.g. 0 for sa with an empty password, 1 for a wrong one.
    ''' </summary>
    Private Shared Function Login(ByVal user As String, ByVal password As String, ByRef boxes As Integer) As FrmLogin
        Dim form As New FrmLogin
        form.LoginType = PDMGlobal.LoginType.FenmeNo
        form.userId = user
        form.userPassword = password
        ' A refusal shows a MsgBox: close each one from a timer on this thread, so the test never hangs.
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           count += 1
                                           ' Only the count matters here, so the box is closed
                                           ' without choosing a button.
                                           f.Close()
                                           ' One box per tick, since closing it changes
                                           ' Application.OpenForms while it is being enumerated.
                                           Exit For
                                       End If
                                   Next
                               End Sub
        ' ValidateLogin rewrites the running program's .config (here the tests'): put it back afterwards.
        Dim config As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim saved As Byte() = IO.File.ReadAllBytes(config)
        timer.Start()
        Try
            form.CmdOkClick()
        Finally
            timer.Stop()
            timer.Dispose()
            ' In Finally, so a login that throws still leaves the config bytes as they were read.
            IO.File.WriteAllBytes(config, saved)
        End Try
        boxes = count
        Return form
    End Function

    <Fact>
    Public Sub SaLogsInWithAnEmptyPasswordAndGetsTheMainWindowWithItsMenu()
        Dim boxes As Integer
        Dim form As FrmLogin = Login("sa", "", boxes)
        Assert.Equal(0, boxes)
        Assert.Equal(DialogResult.Yes, form.DialogResult)
        Assert.Equal("sa", Define.g_PdmSystem.CurUser)
        ' 应用服务器是主机(设置AppServer, 缺省127.0.0.1), 公司名另存.
        Assert.Equal("127.0.0.1", Define.g_PdmSystem.AppServer)
        Assert.Equal("示例科创集团", Define.g_PdmSystem.CompanyName)
        form.Dispose()
        ' StartUp runs with sa as the current user set by the login above, before the main window
        ' is built.
        Evvovo.FenmeNo.Program.StartUp()
        Using main As New Evvovo.FenmeNo.FrmMain
            Assert.True(main.IsMdiContainer)
            Assert.True(CType(main.MainMenuStrip.Items("mnuTools"), ToolStripMenuItem).DropDownItems.ContainsKey("mnuAbout"))
        End Using
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim boxes As Integer
        Dim form As FrmLogin = Login("sa", "wrong", boxes)
        Assert.Equal(1, boxes)
        Assert.NotEqual(DialogResult.Yes, form.DialogResult)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub LogOutAsksClosesAsAfterTheCadWindowAndStartsUpAsTheNextUser()
        ' INSERT OR IGNORE keeps a rerun on the same database from failing on the existing id.
        AccessDatabase.ExecuteNonQuery("INSERT OR IGNORE INTO persons (id,name,status,securitylevel) VALUES ('lo1','注销',0,3)")
        ' Both users are marked as in use on host H; the last assertion checks that signing off
        ' cleared usedhost for each.
        AccessDatabase.ExecuteNonQuery("UPDATE persons SET usedhost='H' WHERE id IN ('sa','lo1')")
        ' 程序自身：登录 sa，注销(答是)，登录 lo1，关闭；seen 记下各主窗口的用户和问题
        Dim logins As Integer = 0
        Dim seen As New List(Of String)
        ' done makes each visible form be acted on once; Add returns False for a form already
        ' seen, and the tick skips it.
        Dim done As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           ' The question's text is read from the box's non-public
                                           ' msgbox_text field, then the box is answered Yes.
                                           seen.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                                           f.DialogResult = DialogResult.Yes
                                       ElseIf Not f.Visible OrElse Not done.Add(f) Then
                                           Continue For
                                       ElseIf TypeOf f Is FrmLogin Then
                                           logins += 1
                                           Dim login As FrmLogin = CType(f, FrmLogin)
                                           login.userId = If(logins = 1, "sa", "lo1")
                                           ' BeginInvoke queues the click so it runs after this
                                           ' tick handler returns, not inside it.
                                           login.BeginInvoke(New Action(AddressOf login.CmdOkClick))
                                       ElseIf TypeOf f Is Evvovo.FenmeNo.FrmMain Then
                                           seen.Add(Define.g_PdmSystem.CurUser)
                                           Dim item As ToolStripItem = f.MainMenuStrip.Items("mnuLogout")
                                           ' seen holds one entry only at the first main window
                                           ' (sa's), so that one logs out; the second, lo1's, is
                                           ' closed, which ends Program.Main. This gives seen as
                                           ' sa, the log-out question, lo1.
                                           f.BeginInvoke(If(seen.Count = 1 AndAlso item IsNot Nothing, New Action(AddressOf item.PerformClick), New Action(AddressOf f.Close)))
                                       End If
                                       Exit For
                                   Next
                               End Sub
        Dim config As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim saved As Byte() = IO.File.ReadAllBytes(config)
        timer.Start()
        Try
            Evvovo.FenmeNo.Program.Main()
        Finally
            timer.Dispose()
            IO.File.WriteAllBytes(config, saved)
            ' This leaves the shared state as sa, so later tests in the PDM.mdb collection find sa
            ' logged in and started up.
            Define.g_PdmSystem.CurUser = "sa"
            Evvovo.FenmeNo.Program.StartUp()
        End Try
        Assert.Equal({"sa", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfirmLogoutCurrentUserToOtherUserLogin"), "lo1"}, seen)
        Assert.Equal(2, logins)
        ' Zero means the log-out and the final close emptied usedhost for both users.
        Assert.Equal(0L, AccessDatabase.ExecuteScalar("SELECT count(*) FROM persons WHERE id IN ('sa','lo1') AND usedhost<>''"))
    End Sub
End Class

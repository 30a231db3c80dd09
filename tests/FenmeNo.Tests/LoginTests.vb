Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.PDMLogin

''' <summary>
''' The real FrmLogin path (067) on a fresh PDM.mdb, without showing the form: what cmdOK_Click does.
''' </summary>
<Collection("PDM.mdb")>
Public Class LoginTests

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
                                           f.Close()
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
End Class

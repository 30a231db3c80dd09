''' <summary>
''' 消息工具启动：登录，打开托盘窗口（UIL.Message FrmMain，它自己载入人员并开始监听与在线报告）
''' </summary>
Module Program

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        ' Unlike the other two programs, no StartUp runs before the form is shown.
        If Not UIL.PDMLogin.PDMLoginCommFunc.LoginOn(PDMGlobal.LoginType.TiMessage, False) Then Return
        Application.Run(New UIL.Message.FrmMain)
    End Sub
End Module

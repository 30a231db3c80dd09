''' <summary>
''' 客户端启动：登录，初始化全局定义，打开主窗口
''' </summary>
Public Module Program

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Dim main As FrmMain
        ' The loop repeats only when the main window was closed through Logout. A cancelled or
        ' failed login returns and ends the program.
        Do ' 注销后再登录
            If Not UIL.PDMLogin.PDMLoginCommFunc.LoginOn(PDMGlobal.LoginType.FenmeNo, False) Then Return
            ' This runs again after each login, so global definitions are reloaded for the new
            ' user.
            StartUp()
            main = New FrmMain
            Application.Run(main)
        Loop While main.LoggedOut
    End Sub

    ''' <summary>
    ''' 登录留给调用者的初始化，与 IntegrationCommFunc.PDMSystemInit 相同
    ''' </summary>
    Public Sub StartUp()
        Define.InitPartType()
        Define.InitFileType()
        Define.InitPerson()
        Define.InitRightClass()
        Define.InitViewType()
        Define.InitPartProp()
        Define.InitDocType()
        Define.InitDictionary()
    End Sub
End Module

''' <summary>
''' 管理工具启动：以管理员登录(角色 sa)，初始化全局定义，打开主窗口
''' </summary>
Public Module Program

    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        ' If login fails or is cancelled, the program returns before any initialization runs.
        If Not UIL.PDMLogin.PDMLoginCommFunc.LoginOn(PDMGlobal.LoginType.TiConfig, False) Then Return
        ' This runs once, after login and before the main window is built.
        StartUp()
        Application.Run(New FrmMain)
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

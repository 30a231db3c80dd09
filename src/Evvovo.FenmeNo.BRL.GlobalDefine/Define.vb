''' <summary>
''' Keeps client-wide state in shared fields, so every caller in the process sees the same objects.
''' Each Init method builds a fresh object from the DEL layer, runs its loading call and stores it,
''' replacing whatever the field held before. Two call orders matter. InitPdmSystem must run before
''' InitRightClass, which reads the current user from g_PdmSystem. InitFunctionConfig must run
''' before InitViewType, which reads its HasView flag. Otherwise those methods hit a null reference.
''' </summary>
Public Class Define
    '全局变量
    Public Shared g_Person As DEL.User.Person                        'user
    Public Shared g_DocType As DEL.Document.DocType
    Public Shared g_RightClass As DEL.RightClass.RightGet          '权限
    Public Shared g_PdmSystem As DEL.SystemParameter.DELSystem        '参数
    Public Shared g_GetPartProp As Collection                '零件所有的属性
    Public Shared g_View As DEL.Viewtype.PDMViewtype       '视图
    ''' <summary>
    ''' Unlike the other globals this is a compile-time constant, fixed to the objview member of
    ''' objAccessEnum.
    ''' </summary>
    Public Const g_objSelect As Integer = Common.Declare.PDMGlobal.objAccessEnum.objview   '查询权限
    Public Shared g_PartTypeProcess As DEL.Part.PDMPartType
    Public Shared g_Dictionary As DEL.Dictionary.DELDictionary
    Public Shared g_FileType As DEL.Document.FileType    '文件类型的
    Public Shared g_FtpServers() As Common.Declare.PDMGlobal.FtpServer
    Public Shared g_AutoUpdateFTP As Common.Declare.PDMGlobal.FtpServer
    Public Shared g_FunctionConfig As DEL.SystemParameter.FunctionConfig
    Public Shared g_ClientConfig As DEL.SystemParameter.ClientConfig

    Public Shared FolderObjectShowSetting As String
    Public Shared IntegrateType As String
    Public Shared DocDownloadSecurityCheck As String
    Public Shared LocalDocDownloadSecurityCheck As String

    Public Shared Sub InitPdmSystem()
        '初始化 定义一些全局的变量
        g_PdmSystem = New DEL.SystemParameter.DELSystem      '一开始的pdmSystem

    End Sub
    Public Shared Sub InitPerson()
        g_Person = New DEL.User.Person
        g_Person.LoadAllIdAndName()
    End Sub

    Public Shared Sub InitPartType()
        g_PartTypeProcess = New DEL.Part.PDMPartType
        g_PartTypeProcess.GetPartTypeArray()
    End Sub
    Public Shared Sub InitPartProp()
        ' Loaded through a shared call, so no object is constructed first; the field receives the
        ' property collection for "partrevision".
        g_GetPartProp = DEL.Part.PartProperty.GetPartProperty("partrevision")

    End Sub
    Public Shared Sub InitRightClass()
        g_RightClass = New DEL.RightClass.RightGet
        ' Depends on g_PdmSystem already existing, because the rights are loaded for its CurUser.
        g_RightClass.LoadMain(g_PdmSystem.CurUser)

    End Sub
    Public Shared Sub InitDocType()
        g_DocType = New DEL.Document.DocType()
        g_DocType.InitDoctype()
    End Sub
    Public Shared Sub InitViewType()
        '获取当期默认视图，存放于全局变量g_View中
        g_View = New DEL.Viewtype.PDMViewtype
        g_View.GetAutoChangeViewtype()
        If g_FunctionConfig.HasView Then
            ' Registry.GetValue returns Nothing when the key itself is missing, and the empty
            ' default when only the value name is missing, so the next two lines fold both cases
            ' into an empty string.
            Dim viewName As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\pdmsviewtype", "viewtype", ""))
            If viewName Is Nothing Then viewName = ""
            ' An empty name means no saved preference, so the designer view with value 1 is used,
            ' the same fallback as the other two branches below.
            If viewName = "" Then
                g_View.CurViewName = Common.Resource.ResourceComm.GetResourceInfo("M_Disigner")
                g_View.CurViewValue = 1
            Else
                ' A saved name the system does not recognise is reported to the user and replaced
                ' by the designer default rather than kept.
                If g_View.IsExistViewtype(viewName) Then
                    g_View.CurViewName = Trim(viewName)
                    g_View.CurViewValue = g_View.GetValueFromName(viewName)
                Else
                    MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_NoticeCurrentDefaultView") & viewName & Common.Resource.ResourceComm.GetResourceInfo("M_NotInSystemHadDesignViewSetToDefaultView"), MsgBoxStyle.Information)
                    g_View.CurViewName = Common.Resource.ResourceComm.GetResourceInfo("M_Disigner")
                    g_View.CurViewValue = 1
                End If
            End If
        Else
            g_View.CurViewName = Common.Resource.ResourceComm.GetResourceInfo("M_Disigner")
            g_View.CurViewValue = 1
        End If

    End Sub
    Public Shared Sub InitDictionary()
        '初始化单号生成规则
        g_Dictionary = New DEL.Dictionary.DELDictionary("pdm127004")
        g_Dictionary.GetPdmDictionaryRule()
    End Sub

    Public Shared Sub InitFileType()
        '文件类型的
        g_FileType = New DEL.Document.FileType
        g_FileType.InitFileType()
    End Sub

    Public Shared Sub InitFunctionConfig(ByVal functionConfig As Integer)
        '初始化各个功能的配置信息
        g_FunctionConfig = New DEL.SystemParameter.FunctionConfig
        g_FunctionConfig.Init(functionConfig)
    End Sub

    Public Shared Sub InitClientConfig(ByVal clientConfig As Integer)
        g_ClientConfig = New DEL.SystemParameter.ClientConfig
        g_ClientConfig.Init(clientConfig)
    End Sub
End Class

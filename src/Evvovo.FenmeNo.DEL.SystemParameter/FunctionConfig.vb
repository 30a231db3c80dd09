''' <summary>
''' Unpacks a nine-bit integer into read-only Boolean feature switches, which the rest of the
''' program reads through the Has* properties. Init assigns bit 1 to WorkFlow, 2 to Form, 4 to
''' Technics, 8 to Project, 16 to Photo, 32 to Configure, 64 to View, 128 to Security and 256 to
''' Part. Every flag is False until Init runs, and each call recomputes all nine fields from the new
''' value. Bits above 256 have no effect.
''' </summary>
Public Class FunctionConfig

    ''' <summary>
    ''' 工作流
    ''' </summary>
    Private m_hasWorkFlow As Boolean

    ''' <summary>
    ''' 表单
    ''' </summary>
    Private m_hasForm As Boolean

    ''' <summary>
    ''' 工艺
    ''' </summary>
    Private m_hasTechnics As Boolean

    ''' <summary>
    ''' 项目
    ''' </summary>
    Private m_hasProject As Boolean

    ''' <summary>
    ''' 扫描
    ''' </summary>
    Private m_hasPhoto As Boolean

    ''' <summary>
    ''' 配置
    ''' </summary>
    Private m_hasConfigure As Boolean

    ''' <summary>
    ''' 查询
    ''' </summary>
    Private m_hasView As Boolean

    ''' <summary>
    ''' 安全
    ''' </summary>
    Private m_hasSecurity As Boolean
    Private m_hasPart As Boolean

    ReadOnly Property HasView() As Boolean
        Get
            Return m_hasView
        End Get
    End Property

    ReadOnly Property HasConfigure() As Boolean
        Get
            Return m_hasConfigure
        End Get
    End Property

    ReadOnly Property HasWorkFlow() As Boolean
        Get
            Return m_hasWorkFlow
        End Get
    End Property


    ReadOnly Property HasForm() As Boolean
        Get
            Return m_hasForm
        End Get
    End Property

    ReadOnly Property HasProject() As Boolean
        Get
            Return m_hasProject
        End Get
    End Property
    ReadOnly Property HasTechnics() As Boolean
        Get
            Return m_hasTechnics
        End Get
    End Property

    ReadOnly Property HasPhoto() As Boolean
        Get
            Return m_hasPhoto
        End Get
    End Property

    ReadOnly Property HasSecurity() As Boolean
        Get
            Return m_hasSecurity
        End Get
    End Property

    ReadOnly Property HasPart() As Boolean
        Get
            Return m_hasPart
        End Get
    End Property

    ''' <summary>
    ''' The tests are independent of each other. For example, functionValue 321 (256 + 64 + 1) makes
    ''' HasPart, HasView and HasWorkFlow True and the rest False. The value 511 sets all nine flags,
    ''' and 0 clears them all.
    ''' </summary>
    Sub Init(ByVal functionValue As Integer)
        Dim value As Integer = functionValue
        If (value And 1) = 1 Then
            m_hasWorkFlow = True
        Else
            m_hasWorkFlow = False
        End If
        If (value And 2) = 2 Then
            m_hasForm = True
        Else
            m_hasForm = False
        End If
        If (value And 4) = 4 Then
            m_hasTechnics = True
        Else
            m_hasTechnics = False
        End If
        If (value And 8) = 8 Then
            m_hasProject = True
        Else
            m_hasProject = False
        End If
        If (value And 16) = 16 Then
            m_hasPhoto = True
        Else
            m_hasPhoto = False
        End If
        If (value And 32) = 32 Then
            m_hasConfigure = True
        Else
            m_hasConfigure = False
        End If
        If (value And 64) = 64 Then
            m_hasView = True
        Else
            m_hasView = False
        End If
        If (value And 128) = 128 Then
            m_hasSecurity = True
        Else
            m_hasSecurity = False
        End If
        ' Part uses bit 256, the ninth bit. That is one bit beyond the highest value tested by
        ' ClientConfig.Init, so this mask needs at least nine bits.
        If (value And 256) = 256 Then
            m_hasPart = True
        Else
            m_hasPart = False
        End If
    End Sub

End Class

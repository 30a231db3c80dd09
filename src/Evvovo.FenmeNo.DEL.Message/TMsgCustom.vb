' Holds the same six message fields as a MessageCustom row, plus an edit mode, purely in memory
' with no database access. Each property is a plain read and write of its backing field, with no
' checks or conversion.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Public Class TMsgCustom
    ''' <summary>
    ''' All string fields are Nothing until set.
    ''' </summary>
    Private m_msgSource As String
    Private m_msgId As String
    Private m_msgType As String
    Private m_msgProcess As String
    Private m_msgInceptor As String
    Private m_msgContent As String
    ''' <summary>
    ''' Starts at the enum's zero value until assigned.
    ''' </summary>
    Private m_editMode As EditModeEnum
    Public Property MsgSource() As String
        Get
            Return m_msgSource
        End Get
        Set(ByVal Value As String)
            m_msgSource = Value
        End Set
    End Property
    Public Property MsgId() As String
        Get
            Return m_msgId
        End Get
        Set(ByVal Value As String)
            m_msgId = Value
        End Set
    End Property
    Public Property MsgType() As String
        Get
            Return m_msgType
        End Get
        Set(ByVal Value As String)
            m_msgType = Value
        End Set
    End Property
    Public Property MsgProcess() As String
        Get
            Return m_msgProcess
        End Get
        Set(ByVal Value As String)
            m_msgProcess = Value
        End Set
    End Property
    Public Property MsgInceptor() As String
        Get
            Return m_msgInceptor
        End Get
        Set(ByVal Value As String)
            m_msgInceptor = Value
        End Set
    End Property
    Public Property MsgContent() As String
        Get
            Return m_msgContent
        End Get
        Set(ByVal Value As String)
            m_msgContent = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing here acts on the mode; callers set and read it themselves.
    ''' </summary>
    Public Property EditMode() As EditModeEnum
        Get
            Return m_editMode
        End Get
        Set(ByVal Value As EditModeEnum)
            m_editMode = Value
        End Set
    End Property
End Class

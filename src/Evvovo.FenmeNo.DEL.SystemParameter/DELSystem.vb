''' <summary>
''' 系统设置
''' </summary>
Public Class DELSystem
    ''' <summary>
    ''' These are plain backing fields with no validation or defaults of their own. Each string
    ''' stays Nothing, and m_curUserLevel stays 0, until a caller assigns it through its property.
    ''' </summary>
    Private m_host As String
    Private m_curUser As String
    Private m_curUserName As String
    Private m_curUserLevel As Integer

    Private m_workFolder As String
    Private m_tempFolder As String

    Private m_dbPassword As String
    Private m_dbServer As String
    Private m_dbName As String
    Private m_dbUser As String
    Private m_companyName As String

    Private m_appServer As String
    ''' <summary>
    ''' m_viewIs3D holds the "0"/"1" text most recently read or written by PdmViewIs3D. The getter
    ''' reads the registry again on every call rather than relying on this field.
    ''' </summary>
    Private m_viewIs3D As String
    Private m_fingerprintCheckTime As String

    Public Property Host() As String
        Get
            Return m_host
        End Get
        Set(ByVal Value As String)
            m_host = Value
        End Set
    End Property

    Public Property CurUser() As String
        Get
            Return m_curUser
        End Get
        Set(ByVal Value As String)
            m_curUser = Value
        End Set
    End Property

    Public Property CurUserName() As String
        Get
            Return m_curUserName
        End Get
        Set(ByVal Value As String)
            m_curUserName = Value
        End Set
    End Property

    Public Property CurUserLevel() As Integer
        Get
            Return m_curUserLevel
        End Get
        Set(ByVal Value As Integer)
            m_curUserLevel = Value
        End Set
    End Property

    Public Property WorkFolder() As String
        Get
            Return m_workFolder
        End Get
        Set(ByVal Value As String)
            m_workFolder = Value
        End Set
    End Property

    Public Property TempFolder() As String
        Get
            Return m_tempFolder
        End Get
        Set(ByVal Value As String)
            m_tempFolder = Value
        End Set
    End Property

    Public Property DbPassword() As String
        Get
            Return m_dbPassword
        End Get
        Set(ByVal Value As String)
            m_dbPassword = Value
        End Set
    End Property

    Public Property DbServer() As String
        Get
            Return m_dbServer
        End Get
        Set(ByVal Value As String)
            m_dbServer = Value
        End Set
    End Property

    Public Property DbName() As String
        Get
            Return m_dbName
        End Get
        Set(ByVal Value As String)
            m_dbName = Value
        End Set
    End Property

    Public Property DbUser() As String
        Get
            Return m_dbUser
        End Get
        Set(ByVal Value As String)
            m_dbUser = Value
        End Set
    End Property

    Public Property AppServer() As String
        Get
            Return m_appServer
        End Get
        Set(ByVal Value As String)
            m_appServer = Value
        End Set
    End Property

    ''' <summary>
    ''' The setting lives in the registry under HKEY_CURRENT_USER, not in this object, so every
    ''' instance run by the same Windows user sees the same value, and it survives restarts.
    ''' </summary>
    Public Property PdmViewIs3D() As Boolean

        Get
            ' Registry.GetValue returns the "1" default when the value name is missing, but
            ' returns Nothing when the key itself is absent. The If(..., "1") covers that second
            ' case. Only the exact string "0" yields False, so "2", "" or "true" all read as True.
            m_viewIs3D = If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "PdmView3D", "1"), "1").ToString()
            If m_viewIs3D = "0" Then
                Return False
            Else
                Return True
            End If
        End Get

        Set(ByVal value As Boolean)
            ' The Boolean is stored as the text "1" or "0" so that the getter's comparison against
            ' "0" round-trips. Registry.SetValue creates the key if it does not exist yet.
            If value Then
                m_viewIs3D = "1"
            Else
                m_viewIs3D = "0"
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "PdmView3D", m_viewIs3D)
        End Set

    End Property

    Public Property CompanyName() As String
        Get
            Return m_companyName
        End Get
        Set(ByVal Value As String)
            m_companyName = Value
        End Set
    End Property

    ''' <summary>
    ''' Like PdmViewIs3D, this reads from and writes to the same per-user registry key, falling back
    ''' to "90" when the key or value is missing. The text is returned unparsed, so callers must
    ''' convert it and handle non-numeric content themselves.
    ''' </summary>
    Public Property FingerpintCheckTime() As String
        Get
            Return If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "FingerpintCheckTime", "90"), "90").ToString()
        End Get
        Set(ByVal Value As String)
            ' Any string is written as given, with no range or format check. Passing Nothing makes
            ' Registry.SetValue throw an ArgumentNullException.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "FingerpintCheckTime", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the registry-backed properties above, the FTP synchronization settings exist only in
    ''' this instance's memory. They reset to False and Nothing for every new DELSystem.
    ''' </summary>
    Private m_isFTPAutomaticSynchronization As Boolean
    Public Property IsFTPAutomaticSynchronization() As Boolean
        Get
            Return m_isFTPAutomaticSynchronization
        End Get
        Set(ByVal value As Boolean)
            m_isFTPAutomaticSynchronization = value
        End Set
    End Property

    Private m_synchronizationFTPServerName As String
    Public Property SynchronizationFTPServerName() As String
        Get
            Return m_synchronizationFTPServerName
        End Get
        Set(ByVal value As String)
            m_synchronizationFTPServerName = value
        End Set
    End Property
End Class

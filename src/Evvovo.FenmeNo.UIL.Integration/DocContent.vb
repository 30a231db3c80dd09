''' <summary>
''' Holds one document record as plain fields: an id, a revision, a file, a file type, and a
''' DocContentProperties list that each new instance creates empty. Every property only reads or
''' replaces its backing field, so setting DocContentProperties swaps the whole list for another
''' object rather than merging into it. dbAddNew has an empty body and changes no state.
''' </summary>
Public Class DocContent
    Private m_ID As String
    Private m_revision As String
    Private m_file As String
    Private m_fileType As String
    Private m_docContentProperties As New DocContentProperties

    Public Property Id() As String
        Get
            Id = m_ID
        End Get
        Set(ByVal Value As String)
            m_ID = Value
        End Set
    End Property
    Public Property Revision() As String
        Get
            Revision = m_revision
        End Get
        Set(ByVal Value As String)
            m_revision = Value
        End Set
    End Property

    Public Property file() As String
        Get
            file = m_file
        End Get
        Set(ByVal Value As String)
            m_file = Value
        End Set
    End Property
    Public Property filetype() As String
        Get
            filetype = m_fileType
        End Get
        Set(ByVal Value As String)
            m_fileType = Value
        End Set
    End Property
    Public Property DocContentProperties() As DocContentProperties
        Get
            DocContentProperties = m_docContentProperties
        End Get
        Set(ByVal objValue As DocContentProperties)
            m_docContentProperties = objValue
        End Set
    End Property

#Region "方法"
    Public Sub dbAddNew()
    End Sub

#End Region


End Class

''' <summary>
''' Holds a string Item and an integer Tag through plain read/write properties and has no other
''' behaviour.
''' </summary>
Public Class OrgSele
    Private m_Item As String
    Private m_Tag As Integer
    Public Property Item() As String
        Get
            Return m_Item
        End Get
        Set(ByVal Value As String)
            m_Item = Value
        End Set
    End Property
    Public Property Tag() As Integer
        Get
            Return m_Tag
        End Get
        Set(ByVal Value As Integer)
            m_Tag = Value
        End Set
    End Property
End Class

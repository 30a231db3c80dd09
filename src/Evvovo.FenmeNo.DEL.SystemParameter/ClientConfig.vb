''' <summary>
''' Turns one integer of bit flags into read-only Boolean switches, so the rest of the program can
''' ask about each edition by property instead of masking bits itself. Init tests the bit values 1,
''' 2, 4, 8, 16, 32, 64 and 128 and assigns each one to its own field. The getters only return those
''' fields. Every flag reads False until Init runs, and each later call overwrites all eight of
''' them. Bits above 128 have no effect on any property.
''' </summary>
Public Class ClientConfig
    Private m_sjVer As Boolean
    Private m_bsVer As Boolean
    Private m_zfjVer As Boolean
    Private m_nyVer As Boolean
    Private m_pgVer As Boolean
    Private m_cdfjVer As Boolean
    Private m_eqVer As Boolean
    Private m_nfljVer As Boolean

    ''' <summary>
    ''' Customer editions with no bit in the client value: they read False.
    ''' </summary>
    Private m_jalnemexVer As Boolean
    Private m_pelravelVer As Boolean
    Private m_galdanixVer As Boolean

    Public ReadOnly Property JalnemexVer() As Boolean
        Get
            Return m_jalnemexVer
        End Get
    End Property

    Public ReadOnly Property PelravelVer() As Boolean
        Get
            Return m_pelravelVer
        End Get
    End Property

    Public ReadOnly Property GaldanixVer() As Boolean
        Get
            Return m_galdanixVer
        End Get
    End Property

    Public ReadOnly Property SjVer() As Boolean
        Get
            Return m_sjVer
        End Get
    End Property

    Public ReadOnly Property BsVer() As Boolean
        Get
            Return m_bsVer
        End Get
    End Property

    Public ReadOnly Property NyVer() As Boolean
        Get
            Return m_nyVer
        End Get
    End Property

    Public ReadOnly Property PgVer() As Boolean
        Get
            Return m_pgVer
        End Get
    End Property

    Public ReadOnly Property CdfjVer() As Boolean
        Get
            Return m_cdfjVer
        End Get
    End Property

    Public ReadOnly Property EqVer() As Boolean
        Get
            Return m_eqVer
        End Get
    End Property

    Public ReadOnly Property NfljVer() As Boolean
        Get
            Return m_nfljVer
        End Get
    End Property

    Public ReadOnly Property ZfjVer() As Boolean
        Get
            Return m_zfjVer
        End Get
    End Property

    ''' <summary>
    ''' Each bit is checked on its own, so any combination is valid. For example, clientValue 37 (32
    ''' + 4 + 1) makes SjVer, ZfjVer and CdfjVer True and the other five False. A negative value
    ''' such as -1 has all low bits set, so it turns on all eight flags.
    ''' </summary>
    Sub Init(ByVal clientValue As Integer)
        Dim value As Integer = clientValue
        If (value And 1) = 1 Then
            m_sjVer = True
        Else
            m_sjVer = False
        End If
        If (value And 2) = 2 Then
            m_bsVer = True
        Else
            m_bsVer = False
        End If

        If (value And 4) = 4 Then
            m_zfjVer = True
        Else
            m_zfjVer = False
        End If

        ' The tests run in the order 32, 64, 128 and then 8, 16 rather than in numeric order. Each
        ' test writes a different field, so the order does not change the result.
        If (value And 32) = 32 Then
            m_cdfjVer = True
        Else
            m_cdfjVer = False
        End If
        If (value And 64) = 64 Then
            m_eqVer = True
        Else
            m_eqVer = False
        End If
        If (value And 128) = 128 Then
            m_nfljVer = True
        Else
            m_nfljVer = False
        End If

        If (value And 8) = 8 Then
            m_nyVer = True
        Else
            m_nyVer = False
        End If
        If (value And 16) = 16 Then
            m_pgVer = True
        Else
            m_pgVer = False
        End If
    End Sub
End Class

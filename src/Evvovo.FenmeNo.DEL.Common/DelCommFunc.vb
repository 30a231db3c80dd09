''' <summary>
''' Time helpers of the data entities.
''' </summary>
Public Module DelCommFunc
    ''' <summary>
    ''' The current time as text "yyyy-MM-dd HH:mm:ss", the form that the SQL literals and CDate read.
    ''' </summary>
    Public Function DatNow() As String
        Return Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The time of the database server. PDM.mdb is a local file, so this is the time of this machine.
    ''' </summary>
    Public Function GetServerTime() As Date
        Return Now
    End Function
End Module

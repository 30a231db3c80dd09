''' <summary>
''' Base class giving derived classes a protected Boolean flag that starts False.
''' </summary>
Public Class CustomForm

    Protected IsInitializing As Boolean

End Class

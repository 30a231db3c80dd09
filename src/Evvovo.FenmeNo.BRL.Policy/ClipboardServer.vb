''' <summary>
''' Wraps the native clipboard library: Start installs it, passes it the shared ProcessPolicy and
''' enables it, Pause disables it, and Close uninstalls it.
''' </summary>
Public Class ClipboardServer
    Public Shared ProcessPolicy As String = ""

    Public Function Start() As Integer
        Install()
        ' Only Enable's return code reaches the caller; the results of Install and SetParam are
        ' discarded.
        SetParam(ProcessPolicy)
        Return Enable()
    End Function

    Public Function Close() As Integer
        Return Uninstall()
    End Function

    Public Function Pause() As Integer
        Return Disable()
    End Function
    Private Declare Function Install Lib "TiFGClip.dll" () As Integer
    Private Declare Function Uninstall Lib "TiFGClip.dll" () As Integer
    Private Declare Function Enable Lib "TiFGClip.dll" () As Integer
    Private Declare Function Disable Lib "TiFGClip.dll" () As Integer
    Private Declare Function SetParam Lib "TiFGClip.dll" (ByVal process As String) As Integer
End Class

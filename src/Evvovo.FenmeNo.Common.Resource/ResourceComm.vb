' Looks up strings, icons and bitmaps by name in the project's resource manager; any exception is
' shown in a message box, and an empty string or Nothing is returned instead.
Imports System.Drawing

Public Module ResourceComm
    Public Function GetResourceInfo(ByVal id As String) As String
        Try
            Return My.Resources.Resources.ResourceManager.GetString(id)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function
    Public Function GetResourceInfoReplace(ByVal id As String) As String
        Try
            Dim rm_value As String
            Dim strArr As String()
            rm_value = My.Resources.Resources.ResourceManager.GetString(id)
            strArr = Split(rm_value, "$$$$")
            ' Each piece but the last ends in a one-character key, e.g. "Go A$$$$ now" splits into
            ' "Go A" and " now", so "A$$$$" is replaced by resource "A".
            For i As Integer = 0 To strArr.Length - 2
                Dim key As String
                Dim value As String
                key = Right(strArr(i), 1)
                value = My.Resources.Resources.ResourceManager.GetString(key)
                rm_value = rm_value.Replace(key & "$$$$", value)
            Next
            Return rm_value
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    Public Function GetResourceICO(ByVal id As String) As Icon
        Try
            ' A stored object of another type makes CType throw, which leads to the message box
            ' and Nothing.
            Return CType(My.Resources.Resources.ResourceManager.GetObject(id), Icon)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function
    Public Function GetResourceImage(ByVal id As String) As Bitmap
        Try
            Return CType(My.Resources.Resources.ResourceManager.GetObject(id), Bitmap)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function
End Module

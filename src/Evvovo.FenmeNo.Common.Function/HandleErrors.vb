' Turns numbered messages from the resource table into user prompts and raised VB errors, and
' formats the current Err state for display. MsgPrompt and RaiseErr both look up text by message
' number, and ReRaiseErr feeds the live Err object back through RaiseErr. ReportErr reads the
' global Err object, so it must be called while that error is still current.
Imports Evvovo.FenmeNo.Common.[Declare]
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class HandleErrors
    Public Const MyObjectError1 As Integer = 1000
    Public Const MyObjectError2 As Integer = 1010
    Public Const MyObjectErrorN As Integer = 1234
    Public Const MyUnhandledError As Integer = 9999
    Public Shared Function MsgPrompt(ByVal msgNumber As Resources.MsgNumberEnum, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal Source As String = "") As MsgBoxResult
        ' When a source is given, it appears on its own line ahead of the resource text, as
        ' "Source:" followed by a carriage return.
        If Source <> "" Then Source = Source & ":" & Chr(13)
        MsgPrompt = MsgBox(Source & LoadResString(msgNumber), style)
    End Function
    ' 产生一个具有特定于任务的错误代码。
    Public Shared Sub RaiseErr(ByVal Number As Resources.MsgNumberEnum, Optional ByVal Source As String = "", Optional ByVal description As String = "", Optional ByVal HelpFile As String = "", Optional ByVal HelpContext As Integer = 0)
        ' The raised description is the resource text for the number, then a carriage return, then
        ' any extra description.
        Err.Raise(Number, Source, LoadResString(Number) & Chr(13) & description, HelpFile, HelpContext)
    End Sub
    ' 重新产生当前的错误。
    Public Shared Sub ReRaiseErr()
        ' The current description already holds resource text, so it is passed through RaiseErr
        ' and gets the resource text for the same number added in front again.
        RaiseErr(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
    End Sub
    ' 报告应用程序错误。
    Public Shared Function ReportErr(Optional ByVal title As String = "PDM", Optional ByVal style As MsgBoxStyle = MsgBoxStyle.Exclamation) As MsgBoxResult
        Dim message As String
        message = "Error#: " & Err.Number & Chr(13) _
        & "Source: " & Err.Source & Chr(13) _
        & "Description: " & Err.Description
        ' Adds a Help button to the message box only when the error names a help file.
        If Err.HelpFile <> "" Then
            style = style Or MsgBoxStyle.MsgBoxHelp
        End If
        ReportErr = MsgBox(message, style, title)
    End Function
    ' 报告数据库错误。
    Public Shared Sub ReportDBErr()
    End Sub
    Private Shared Function GetErrorTextFromResource(ByVal ErrorNum As Integer) As String
        GetErrorTextFromResource = LoadResString(ErrorNum)
    End Function

    Public Shared Sub RaiseError(ByVal ErrorNumber As Integer, ByVal Source As String)
        Dim ResourceMessage As String
        ResourceMessage = GetErrorTextFromResource(ErrorNumber)
    End Sub
End Class

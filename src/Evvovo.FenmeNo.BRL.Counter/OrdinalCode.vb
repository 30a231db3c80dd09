' Hands out sequential codes by reading a counter option stored under the system user and saving
' the next value back.
Imports Evvovo.FenmeNo.DEL.Rule
Public Class OrdinalCode
    Public Shared Function GetCode(ByVal type As String) As String
        Dim userOpt As New UserOption
        userOpt.UserId = "system"
        userOpt.OptType = "system"
        Dim result, optionname As String

        If type = "1" Then
            optionname = "PartID"
        ElseIf type = "2" Then
            optionname = "DocID"
        ElseIf type = "3" Then
            optionname = "PartObjectId"
        End If
        result = userOpt.GetSingleValue(optionname)
        ' The caller gets the value read before the increment, so a stored "41" returns "41" and
        ' leaves "42" for the next call.
        userOpt.SetSingleValue(optionname, CStr(CDec(result) + 1))
        Return result
    End Function
End Class

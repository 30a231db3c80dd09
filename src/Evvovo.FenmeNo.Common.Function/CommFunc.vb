' Shared helpers for a document-management client: building a per-user image ID, normalising
' dates, screening and rewriting text, turning wildcard patterns into SQL LIKE syntax, detecting a
' second running copy and reading the machine's first active network adapter address. The methods
' keep no state between calls and need no particular call order, apart from sharing the "@"
' separator constant. Several helpers report bad input through a message box rather than an
' exception, so callers get an empty result back.
Imports System
Imports System.Management
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class CommFunc
    ''' <summary>
    ''' CheckSpecCode flags "@", so any string that passes that check cannot contain this separator.
    ''' </summary>
    Public Const oidSeperator As String = "@" '用于文档主键OID的分隔符


    ''' <summary>
    ''' 获取绘制OLE对象时的图片ID
    ''' </summary>
    Public Shared Function FreeSignImgID(ByVal User As String) As String
        ' A blank or all-space user shows a modal message and returns an empty string, so callers
        ' must handle "" rather than an exception.
        If Trim(User) = "" Then
            MsgBox("非法调用格式!", vbInformation)
            Return ""
        End If
        Return "p^d^m^^^" & User
    End Function

    ''' <summary>
    ''' 格式化日期
    ''' </summary>
    Public Shared Function FormatDate(ByVal dDate As Object) As Date
        ' Both branches round-trip through a whole-second string pattern, so any fractional
        ' seconds are dropped; CDate parses the text with the current culture.
        If CInt(Format(dDate, "yyyy")) = 1899 Then
            Return FormatTime(dDate)
        Else
            Return CDate(Format(dDate, "yyyy/MM/dd HH:mm:ss"))
        End If
    End Function
    ''' <summary>
    ''' 格式化时间
    ''' </summary>
    Public Shared Function FormatTime(ByVal dTime As Object) As Date
        Return CDate(Format(dTime, "yyyy-MM-dd HH:mm:ss"))
    End Function
    ''' <summary>
    ''' 检擦字串中是否包含以下特殊字符：~ ! 　@　 $　 % 　 ^ 　&　 * 　\　　/　
    ''' </summary>
    Public Shared Function CheckSpecCode(ByVal str As String) As Boolean
        CheckSpecCode = False
        ' Each InStr scans the whole string, and Or evaluates every test, so the result is True if
        ' any one of the ten characters appears anywhere.
        If InStr(1, str, "~") > 0 Or InStr(1, str, "!") > 0 Or InStr(1, str, "@") > 0 Or InStr(1, str, "$") > 0 Or InStr(1, str, "%") > 0 Or InStr(1, str, "^") > 0 Or InStr(1, str, "&") > 0 Or InStr(1, str, "*") > 0 Or InStr(1, str, "\") > 0 Or InStr(1, str, "/") > 0 Then
            CheckSpecCode = True
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' 替换字符串中的一些特殊字符
    ''' </summary>
    Public Shared Function ReplaceApp(ByVal outString As String) As String
        Dim iCount As Integer
        ' Each loop searches again from the start after every splice, so every occurrence is
        ' replaced before the next code is handled.
        iCount = InStr(outString, "%%C")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "φ" & Mid(outString, iCount + Len("%%C"))
            iCount = InStr(outString, "%%C")
        Loop

        iCount = InStr(outString, "%%007")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "[A]" & Mid(outString, iCount + Len("%%007"))
            iCount = InStr(outString, "%%007")
        Loop

        iCount = InStr(outString, "%%008")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "[B]" & Mid(outString, iCount + Len("%%008"))
            iCount = InStr(outString, "%%008")
        Loop

        iCount = InStr(outString, "%%009")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "δ" & Mid(outString, iCount + Len("%%009"))
            iCount = InStr(outString, "%%009")
        Loop

        iCount = InStr(outString, "%%c")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "φ" & Mid(outString, iCount + Len("%%c"))
            iCount = InStr(outString, "%%c")
        Loop

        iCount = InStr(outString, "%%D")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "°" & Mid(outString, iCount + Len("%%D"))
            iCount = InStr(outString, "%%D")
        Loop

        iCount = InStr(outString, "%%d")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "°" & Mid(outString, iCount + Len("%%d"))
            iCount = InStr(outString, "%%d")
        Loop

        iCount = InStr(outString, "%%P")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "±" & Mid(outString, iCount + Len("%%P"))
            iCount = InStr(outString, "%%P")
        Loop

        iCount = InStr(outString, "%%p")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "±" & Mid(outString, iCount + Len("%%p"))
            iCount = InStr(outString, "%%p")
        Loop

        ' The triple-percent pass runs last, so "%%%C" first has its trailing "%%C" turned into φ
        ' and ends as "%φ", not "%C".
        iCount = InStr(outString, "%%%")
        Do While iCount <> 0
            outString = Mid(outString, 1, iCount - 1) & "%" & Mid(outString, iCount + Len("%%%"))
            iCount = InStr(outString, "%%%")
        Loop

        ' Line feeds, carriage returns and tabs are deleted outright rather than turned into
        ' spaces, so "A" LF "B" becomes "AB".
        outString = Replace(outString, Chr(10), "")
        outString = Replace(outString, Chr(13), "")
        outString = Replace(outString, Chr(9), "")

        Return Trim(outString)
    End Function

    Public Shared Function ConversionSQL(ByVal sqlCommand As String) As String
        ' Every "*" and "?" becomes the LIKE wildcard "%" or "_", for example "AB*?" gives "AB%_",
        ' including any that appear inside quoted literals.
        If sqlCommand.Contains("*") Then
            sqlCommand = sqlCommand.Replace("*", "%")
        End If
        If sqlCommand.Contains("?") Then
            sqlCommand = sqlCommand.Replace("?", "_")
        End If
        Return sqlCommand
    End Function
    ''' <summary>
    ''' 检测先前实例
    ''' </summary>
    Public Shared Function PrevInstance() As Boolean '检测先前实例
        ' Blocks the calling thread for two seconds before counting processes.
        System.Threading.Thread.Sleep(2000)
        ' The array of same-name processes includes the current one, so its upper bound exceeds
        ' zero only when at least two such processes exist.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            PrevInstance = True
        Else
            PrevInstance = False
        End If
    End Function


    ''' <summary>
    ''' 获取本机的Mac地址
    ''' </summary>
    Public Shared Function GetFirstMacAddress() As String
        Dim mc As ManagementObject
        GetFirstMacAddress = ""
        Using mgmt As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Using moc As ManagementObjectCollection = mgmt.GetInstances
                For Each mc In moc
                    ' Only adapters with IP enabled count, and the loop stops at the first one in
                    ' the order WMI returns them; if none qualifies, the result stays empty.
                    If CBool(mc("IPEnabled")) Then
                        GetFirstMacAddress = mc("MacAddress").ToString
                        Exit For
                    End If
                    mc.Dispose()
                Next
            End Using
        End Using
        mc.Dispose()
        ' Colons are removed, leaving the address as one run of hexadecimal digits.
        GetFirstMacAddress = GetFirstMacAddress.Replace(":", "")
        Return GetFirstMacAddress
    End Function

    ''' <summary>
    ''' 过滤null值
    ''' </summary>
    Public Shared Function FilterStr(ByVal str As String) As String
        Dim strTemp As String
        str = Trim(str)
        ' Trim removes only spaces and runs before the line breaks are deleted, so "a " followed
        ' by a carriage return comes out as "a " with its space kept.
        strTemp = Replace(str, Chr(10), "")
        strTemp = Replace(strTemp, Chr(13), "")
        Return If(strTemp, "")
    End Function

End Class

''' <summary>
''' Native functions the screens call. Each stays a declare of its DLL: shell32 and kernel32 are
''' Windows-only, and CATCHLIB.DLL (title-block and BOM capture, drawing print) and GWDCATCH.DLL
''' (capture from .gwd drawings) are the capture libraries that ship beside the program.
''' </summary>
Public Module PDMDeclare

    Public Const SW_SHOWNORMAL As Integer = 1

    '字符串只传入 (LPStr), Mono 不再读回, vbNullString 和中文文件名保持原样
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    '返回值写入 lpReturnedString 的缓冲区, 以 Chr(0) 结束; 其余字符串只传入 (LPStr), Mono 不再读回, 中文名称保持原样
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' 读取ini文件中的值, size 为缓冲区长度
    ''' </summary>
    Public Function ReadIniFile(ByVal section As String, ByVal key As String, ByVal fileName As String, ByVal size As Integer) As String
        Dim result As String = New String(" "c, size)
        GetPrivateProfileString(section, key, "", result, size, fileName)
        Return Left$(result, InStr(result, Chr(0)) - 1)
    End Function

    '选择目录, 成功返回非0, 目录写入 buffer 并以 Chr(0) 结束
    Public Declare Function BrowseForDir Lib "CATCHLIB.DLL" (ByVal hWnd As Integer, ByVal title As String, ByVal buffer As String) As Integer

    '提取标题栏和明细表, 返回1成功
    Public Declare Function CatchProc Lib "CATCHLIB.DLL" (ByVal initFile As String, ByVal modFile As String, ByVal fileName As String) As Integer
    Public Declare Sub GetCatchErrorInfo Lib "CATCHLIB.DLL" (ByVal errorCode As Integer, ByVal errorInfo As String)
    '打印图纸
    Public Declare Function StartApp Lib "CATCHLIB.DLL" (ByVal param As String, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function OutputFileDirect Lib "CATCHLIB.DLL" (ByVal prnFile As String, ByVal souFile As String, ByVal param As String, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Sub CloseQueue Lib "CATCHLIB.DLL" ()

    '高华 gwd 图纸的标题栏和明细表
    Public Declare Function LoadFile Lib "GWDCATCH.DLL" (ByVal fileName As String) As Boolean
    Public Declare Sub SetDEFPath Lib "GWDCATCH.DLL" (ByVal path As String)
    Public Declare Sub SetOutput Lib "GWDCATCH.DLL" (ByVal titleFile As String, ByVal bomFile As String)
    Public Declare Sub OutPut Lib "GWDCATCH.DLL" (ByRef bomRowCount As Integer, ByRef titleRowCount As Integer)

    Public Enum ShowWindowStyle
        Normal = SW_SHOWNORMAL
    End Enum

End Module

' Starts and stops a native file-protection driver and asks it whether a file is encrypted. The
' process and filter strings reach the driver as raw addresses of pinned UTF-16 buffers. The key
' comes from the shared KeyPolicy field.
Imports System.text

Public Class PolicyServer

    Public Shared ProcessPolicy As String = ""
    Public Shared FilterPolicy As String = ""
    Public Shared KeyPolicy As String = ""

    Public Function StartPolicyServer() As Integer
        ' Uses the shared fields, so ProcessPolicy, FilterPolicy and KeyPolicy must be set before
        ' calling.
        Return StartPolicyServer(ProcessPolicy, FilterPolicy)
    End Function

    Public Function StartPolicyServer(ByVal process As String, ByVal filterPostfix As String) As Integer
        Try
            Dim piProcess As Integer
            Dim piFilter As Integer
            Dim processStr() As Byte
            Dim filterStr() As Byte
            ' Unicode here means UTF-16 little-endian, two bytes per character.
            processStr = System.Text.Encoding.Unicode.GetBytes(process)
            filterStr = System.Text.Encoding.Unicode.GetBytes(filterPostfix)
            Dim hProcess As System.Runtime.InteropServices.GCHandle
            Dim hFilter As System.Runtime.InteropServices.GCHandle
            Try
                ' Pinning stops the garbage collector from moving the arrays while the driver
                ' reads them by address.
                hProcess = System.Runtime.InteropServices.GCHandle.Alloc(processStr, System.Runtime.InteropServices.GCHandleType.Pinned)
                hFilter = System.Runtime.InteropServices.GCHandle.Alloc(filterStr, System.Runtime.InteropServices.GCHandleType.Pinned)
                piProcess = hProcess.AddrOfPinnedObject().ToInt32
                piFilter = hFilter.AddrOfPinnedObject().ToInt32
                ' The Finally frees both handles right after startDriver returns, so the driver
                ' may use the addresses only during this call.
                Return startDriver(KeyPolicy, piProcess, piFilter)
            Finally
                ' IsAllocated skips a handle whose Alloc never ran because an earlier step threw.
                If hFilter.IsAllocated Then hFilter.Free()
                If hProcess.IsAllocated Then hProcess.Free()
            End Try
        Catch exp As Exception
            Throw exp
        End Try
    End Function

    Public Function StopPolicyServer() As Integer
        Try
            Return stopDriver()
        Catch exp As Exception
            Throw exp
        End Try
    End Function


    ''' <summary>
    ''' Passes the driver's integer status through unchanged; its meaning is set by the native
    ''' library.
    ''' </summary>
    Public Function FileIsEncrypt(ByVal fileName As String) As Integer
        Try
            Return IsFileEncrypt(fileName)
        Catch exp As Exception
            Throw exp
        End Try
    End Function

    Private Declare Function EncrytFile Lib "TiFGUse.dll" (ByVal key As String, ByVal SouceFile As String) As Integer
    Private Declare Function DecrytFile Lib "TiFGUse.dll" (ByVal key As String, ByVal SouceFile As String) As Integer
    Private Declare Function IsFileEncrypt Lib "TiFGUse.dll" (ByVal SouceFile As String) As Integer
    Private Declare Function startDriver Lib "TiFGUse.dll" (ByVal key As String, ByVal processname As Integer, ByVal Filter As Integer) As Integer
    Private Declare Function stopDriver Lib "TiFGUse.dll" () As Integer
    Private Declare Function ProtectProcess Lib "TiFGUse.dll" (ByVal SouceFile As String) As Integer
End Class

' Runs an external compressor, comexp.exe, from the application's own directory to pack or unpack
' files. DoInternal builds the command line and runs it hidden, waiting for the process to exit.
' CompressTo asks it for mode 0 and ExpandTo for mode 1. A true result from DoInternal only means
' the launch did not throw, so both public methods confirm success by checking that the expected
' output file exists.
Option Explicit On 

Public Class Compress

    ' 定义常量

    ' for compress
    Const compressProg As String = "n "
    ' for decompress
    Const expandProg As String = "-o x "

    ''' <summary>
    ''' doWhat 0 compresses and any other value expands. lpResult is the output archive when
    ''' compressing and the target directory when expanding. For a directory C:\App the executable
    ''' path becomes "C:\App\comexp.exe ".
    ''' </summary>
    Private Shared Function DoInternal(ByVal doWhat As Short, ByVal lpFile As String, ByVal lpResult As String, ByVal lpFilesToExpand As String) As Boolean
        Dim comexp_exe As String = ""
        Dim ret As Boolean
        Dim s As String
        comexp_exe = Trim(My.Application.Info.DirectoryPath)
        If Right(comexp_exe, 1) <> "\" Then
            comexp_exe = comexp_exe + "\comexp.exe "
        Else
            comexp_exe = comexp_exe + "comexp.exe "
        End If

        If doWhat = 0 Then
            s = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_Compression")
            comexp_exe = comexp_exe & compressProg & Chr(34) & lpResult & Chr(34) & " " & Chr(34) & lpFile & Chr(34)

        Else
            s = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_Decompression")
            ' A target directory containing a space gets a quote mark in front of it. Either way a
            ' missing trailing backslash is appended, so C:\out becomes C:\out\.
            If InStr(Trim(lpResult), " ") > 0 Then
                comexp_exe = comexp_exe & expandProg & Chr(34) & lpFile & Chr(34) & " " & Chr(34) & lpFilesToExpand & Chr(34) & " " & Chr(34) & lpResult & _
                IIf(Right(lpResult, 1) = "\", "", "\")
            Else
                comexp_exe = comexp_exe & expandProg & Chr(34) & lpFile & Chr(34) & " " & Chr(34) & lpFilesToExpand & Chr(34) & " " & lpResult & _
                 IIf(Right(lpResult, 1) = "\", "", "\")
            End If

        End If
        Try

            ' Wait=True with timeout -1 blocks until the tool exits. The tool's outcome is not
            ' inspected here.
            Dim retid As Integer = Shell(comexp_exe, AppWinStyle.Hide, True, -1)
            ret = True
        Catch ex As Exception
            MsgBox(ex.Message)
            ret = False
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 使用外部压缩程序压缩文件
    ''' </summary>
    ''' <param name="lpFileToCompress">压缩文件</param>
    ''' <param name="lpFileResult">压缩之后的文件</param>
    Public Shared Function CompressTo(ByVal lpFileToCompress As String, ByVal lpFileResult As String) As Boolean
        Dim ret As Boolean

        ret = DoInternal(0, lpFileToCompress, lpFileResult, "")
        If ret = True Then
            Return My.Computer.FileSystem.FileExists(lpFileResult)
        Else
            Return ret
        End If
    End Function

    Public Shared Function ExpandTo(ByVal lpFileToExpand As String, ByVal lpFileName As String, ByVal lpDir As String) As Boolean
        Dim ret As Boolean

        ret = DoInternal(1, lpFileToExpand, lpDir, lpFileName)
        If ret = True Then
            ' Success means the named file now exists in lpDir, with a separator inserted if lpDir
            ' lacks one.
            Return My.Computer.FileSystem.FileExists(lpDir & IIf(Right(lpDir, 1) = "\", "", "\") & lpFileName)
        Else
            Return ret
        End If
    End Function

End Class

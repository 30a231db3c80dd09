' Provides two shared helpers that are independent of each other. GetIcon asks the Windows shell
' for a file's icon through SHGetFileInfo, copies it into a managed Icon and then frees the native
' handle. GetPicByName downloads a document through DocCommFunc.DownLoadDoc into the temp folder
' under the given name with ".jpg" appended. It then loads that file into an in-memory bitmap and
' closes and deletes the temp file before returning.
Imports System.Runtime.InteropServices
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class ImageProcessing
    Private Structure SHFILEINFO

        Public hIcon As IntPtr
        Public iIcon As Int32
        Public dwAttributes As Int32
        <System.Runtime.InteropServices.MarshalAs( _
            System.Runtime.InteropServices.UnmanagedType.LPStr)> _
        Public szDisplayName As [String]
        <System.Runtime.InteropServices.MarshalAs( _
            System.Runtime.InteropServices.UnmanagedType.LPStr)> _
        Public szTypeName As [String]
    End Structure

    Private Declare Function SHGetFileInfo Lib "Shell32.dll " ( _
            ByVal pszPath As String, _
            ByVal dwFileAttributes As Int32, _
            ByRef psfi As SHFILEINFO, _
            ByVal cbfileInfo As Int32, _
            ByVal uFlags As SHGFI) As Int32

    Private Declare Function DestroyIcon Lib "User32.dll" ( _
            ByVal hIcon As IntPtr) As Boolean

    Private Enum SHGFI As Integer

        SmallIcon = 1
        LargeIcon = 0
        Icon = &H100
        DisplayName = &H200
        Typename = &H400
        SysIconIndex = 4000
        UseFileAttributes = &H10
    End Enum

    Public Shared Function GetIcon(ByVal strPath As String, ByVal bSmall As Boolean) As Icon

        Dim info As New SHFILEINFO()
        ' The shell needs the marshaled size of the structure so it knows how much it may write
        ' into info.
        Dim cbFileInfo As Integer = Marshal.SizeOf(info)
        Dim flags As SHGFI
        If bSmall Then
            flags = SHGFI.Icon Or SHGFI.UseFileAttributes Or SHGFI.SmallIcon
        Else
            flags = SHGFI.Icon Or SHGFI.UseFileAttributes Or SHGFI.LargeIcon
        End If

        SHGetFileInfo(strPath, &H100, info, cbFileInfo, flags)

        ' The icon is cloned first so the returned Icon stays valid after the native handle is
        ' destroyed on the next line.
        Dim result As Icon = CType(Icon.FromHandle(info.hIcon).Clone(), Icon)
        DestroyIcon(info.hIcon)
        Return result
    End Function

    '风格由FileName给出，目标文件名称由DesFileName给出
    Public Shared Function GetPicByName(ByVal fileName As String) As System.Drawing.Image
        Dim strFileName As String
        Dim strDesFileName As String
        Dim strComputerID As String
        Dim strPassword As String
        Dim flag As Boolean

        strFileName = fileName
        ' For example, fileName "A" gives the target "A.jpg", which is the same name read back and
        ' deleted below.
        strDesFileName = fileName & ".jpg"

        strComputerID = "4545"

        strPassword = ""

        Dim msg As String = ""
        ' The message written into msg is not used; a failed download makes the function return
        ' Nothing.
        flag = Evvovo.FenmeNo.BRL.Document.DocCommFunc.DownLoadDoc(strFileName, strDesFileName, strComputerID, strPassword, msg, Define.g_PdmSystem.TempFolder, "")
        If flag = False Then
            GetPicByName = Nothing
            Exit Function
        End If
        Dim objfile As System.IO.FileStream
        '打开图片
        objfile = New System.IO.FileStream(Define.g_PdmSystem.TempFolder & "\" & fileName & ".jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
        Dim image As System.Drawing.Image
        Try
            Using source As New Bitmap(objfile)
                ' A GDI+ bitmap built from a stream needs that stream to stay open, so copying it
                ' here lets the Finally block close and delete the file.
                image = New Bitmap(source)
            End Using
        Finally
            objfile.Close()
            objfile.Dispose()
            ' The file is deleted in Finally, so the temp file is removed even when decoding the
            ' image throws.
            My.Computer.FileSystem.DeleteFile(Define.g_PdmSystem.TempFolder & "\" & fileName & ".jpg")
        End Try
        Return image
    End Function

End Class

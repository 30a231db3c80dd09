' Maps folder and file operations onto one FtpWebRequest per call, against a URI built from the
' host, the port and an absolute path. Each public method passes its name through Resolve, which
' joins it to curDir and normalizes it. curDir takes its value from RemotePath the first time a
' name is resolved. DirIsExist, Run and ChangeDirectory turn a WebException into False, while
' listings, uploads, downloads and renames let it propagate. Set the Remote* properties before the
' first call, because Request reads them on every call and curDir copies RemotePath only once.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' FTP client used by FtpCommfunc, over FtpWebRequest. Each call opens its own request, so there
''' is no explicit connect; the current folder is kept here and CloseConnection sets it back to
''' the login folder, as a new connection would.
''' </summary>
Public Class FTPAccess

    Public Property RemoteHostFTPServer As String = ""
    Public Property RemotePort As Integer = 21
    Public Property RemotePath As String = "."
    Public Property RemoteUser As String = ""
    Public Property RemotePassword As String = ""

    ''' <summary>
    ''' Nothing means not yet set. Resolve fills it from RemotePath, and CloseConnection clears it
    ''' again.
    ''' </summary>
    Private curDir As String = Nothing

    ''' <summary>Resolves an absolute ("/a/b", "\") or relative ("a/b") folder or file name against the current folder.</summary>
    Private Function Resolve(ByVal name As String) As String
        If curDir Is Nothing Then curDir = Normalize(RemotePath)
        name = name.Replace("\", "/")
        If name.StartsWith("/") Then Return Normalize(name)
        Return Normalize(curDir & "/" & name)
    End Function

    Private Shared Function Normalize(ByVal p As String) As String
        Dim parts As New List(Of String)
        For Each s As String In p.Replace("\", "/").Split("/"c)
            ' Empty and "." segments are skipped and ".." drops the previous one, so "/a/./b/../c"
            ' gives "/a/c". A ".." at the root is ignored, so "/.." and an empty string both give
            ' "/".
            If s = "" OrElse s = "." Then Continue For
            If s = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            Else
                parts.Add(s)
            End If
        Next
        Return "/" & String.Join("/", parts)
    End Function

    Private Function Request(ByVal path As String, ByVal method As String) As FtpWebRequest
        Dim uri As String = "ftp://" & RemoteHostFTPServer & ":" & RemotePort & path
        Dim req As FtpWebRequest = CType(WebRequest.Create(uri), FtpWebRequest)
        req.Method = method
        req.Credentials = New NetworkCredential(RemoteUser, RemotePassword)
        req.UseBinary = True
        req.KeepAlive = False
        Return req
    End Function

    Private Function Run(ByVal path As String, ByVal method As String) As Boolean
        Try
            ' The response is only disposed. Getting it sends the command and raises a
            ' WebException if the server replies with an error.
            Using resp As FtpWebResponse = CType(Request(path, method).GetResponse(), FtpWebResponse)
            End Using
            Return True
        Catch ex As WebException
            Return False
        End Try
    End Function

    Private Function ListNames(ByVal dirPath As String) As List(Of String)
        Dim names As New List(Of String)
        ' A trailing slash is forced so the listing targets the folder, e.g. "/in" becomes "/in/"
        ' and "/" stays "/".
        Using resp As WebResponse = Request(dirPath.TrimEnd("/"c) & "/", WebRequestMethods.Ftp.ListDirectory).GetResponse()
            Using rd As New StreamReader(resp.GetResponseStream())
                Dim line As String = rd.ReadLine()
                While line IsNot Nothing
                    line = line.Trim()
                    ' Only the text after the last slash is kept, so an entry "in/a.txt" becomes
                    ' "a.txt".
                    If line <> "" Then names.Add(line.Substring(line.LastIndexOf("/"c) + 1))
                    line = rd.ReadLine()
                End While
            End Using
        End Using
        Return names
    End Function

    Public Function DirIsExist(ByVal name As String) As Boolean
        Try
            ' The folder counts as existing when its listing succeeds.
            ListNames(Resolve(name))
            Return True
        Catch ex As WebException
            Return False
        End Try
    End Function

    ''' <summary>Enters the folder when it exists; otherwise the current folder stays.</summary>
    Public Function ChangeDirectory(ByVal path As String) As Boolean
        Dim target As String = Resolve(path)
        ' The root is accepted without a listing check.
        If target <> "/" AndAlso Not DirIsExist(target) Then Return False
        curDir = target
        Return True
    End Function

    Public Sub CreateDirectory(ByVal name As String)
        Run(Resolve(name), WebRequestMethods.Ftp.MakeDirectory)
    End Sub

    ''' <summary>Names in the current folder that fit mask (* and ?), followed by one empty entry, which callers skip.</summary>
    Public Function GetFileList(ByVal mask As String) As String()
        ' The mask is escaped and then its wildcards are restored, so "*.TXT" becomes ^.*\.TXT$
        ' and matches "a.txt" because case is ignored.
        Dim rx As New Regex("^" & Regex.Escape(mask).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
        Dim result As New List(Of String)
        For Each n As String In ListNames(Resolve("."))
            If rx.IsMatch(n) Then result.Add(n)
        Next
        result.Add("")
        Return result.ToArray()
    End Function

    Public Function DeleteFile(ByVal name As String) As Boolean
        Return Run(Resolve(name), WebRequestMethods.Ftp.DeleteFile)
    End Function

    ''' <summary>Stores the local file under its own name in the current folder.</summary>
    Public Sub UploadFile(ByVal localPath As String)
        ' Backslashes are turned into slashes first so GetFileName splits either form, e.g.
        ' "C:\in\a.txt" gives "a.txt" in the current folder.
        Dim req As FtpWebRequest = Request(Resolve(System.IO.Path.GetFileName(localPath.Replace("\", "/"))), WebRequestMethods.Ftp.UploadFile)
        Using src As FileStream = File.OpenRead(localPath), dst As Stream = req.GetRequestStream()
            src.CopyTo(dst)
        End Using
        ' The upload is finished by reading the response after the request stream has been closed.
        req.GetResponse().Close()
    End Sub

    Public Sub DownloadFile(ByVal remoteName As String, ByVal localPath As String)
        Using resp As WebResponse = Request(Resolve(remoteName), WebRequestMethods.Ftp.DownloadFile).GetResponse()
            ' File.Create overwrites an existing local file.
            Using src As Stream = resp.GetResponseStream(), dst As FileStream = File.Create(localPath)
                src.CopyTo(dst)
            End Using
        End Using
    End Sub

    Public Sub RenameFile(ByVal oldName As String, ByVal newName As String)
        Dim req As FtpWebRequest = Request(Resolve(oldName), WebRequestMethods.Ftp.Rename)
        ' newName is sent as given and is not resolved against the current folder.
        req.RenameTo = newName
        req.GetResponse().Close()
    End Sub

    Public Sub CloseConnection()
        curDir = Nothing
    End Sub

End Class

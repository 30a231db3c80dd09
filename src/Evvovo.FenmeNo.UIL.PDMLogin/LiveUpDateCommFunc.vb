' Keeps local copies of the auto-upgrade program up to date and decides at startup whether an
' upgrade has to run. AutoCopyLiveUpdateFiles reads a source folder from a registry value and
' copies TiAutoUpgrade.dll and .exe into each folder that GetNeedUpgradePath lists from the same
' TiLiveUpdate key. It then copies files from the source's config\system32 folder into the install
' path's system32 folder. AutoLiveUpdate uses the FTP settings in Define.g_AutoUpdateFTP to ask
' PLLiveUpdate whether an update is needed, and if so starts TiAutoUpgrade.exe from the startup
' folder; its Boolean tells the caller whether to carry on.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Selleno.DraveLio.PLL.AutoUpgrade
Imports Evvovo.FenmeNo.Common
Imports System.IO

Public Class LiveUpDateCommFunc
    ''' <summary>
    ''' Registry subpath under HKEY_LOCAL_MACHINE that every lookup in this class builds on; its
    ''' middle segment comes from the C_evvovo resource string.
    ''' </summary>
    Shared REG_Path As String = "SOFTWARE" & "\" & Common.Resource.ResourceComm.GetResourceInfo("C_evvovo") & "\FenmeNo"
    Public Shared Sub AutoCopyLiveUpdateFiles()
        Try
            Dim installedInfo As FileInfo
            Dim liveDllInfo As FileInfo
            Dim liveExeInfo As FileInfo

            Dim liveDLL As String
            Dim liveEXE As String
            Dim InstallPath As String

            ' If the value is absent, Trim yields an empty string and Path.Combine returns bare
            ' file names, which are then resolved against the current directory.
            Dim LiveUpPath As String = Trim(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & REG_Path & "\TiLiveUpdate\", "LiveUpdatePath", ""))
            liveDLL = IO.Path.Combine(LiveUpPath, "TiAutoUpgrade.dll")
            liveEXE = IO.Path.Combine(LiveUpPath, "TiAutoUpgrade.exe")

            ' No copies are made unless at least one source file exists, but the system32 step
            ' below runs either way.
            If IO.File.Exists(liveDLL) Or IO.File.Exists(liveEXE) Then

                Dim paths() As String = GetNeedUpgradePath()
                ' The list holds every value under TiLiveUpdate, LiveUpdatePath among them; an
                ' empty list, which also comes from a missing key or a read error, only shows a
                ' warning.
                If (paths.Length > 0) Then
                    For Each path As String In paths
                        If IO.File.Exists(liveDLL) Then
                            InstallPath = path + "\TiAutoUpgrade.dll"
                            If (IO.File.Exists(InstallPath)) Then
                                installedInfo = New FileInfo(InstallPath)
                                liveDllInfo = New FileInfo(liveDLL)
                                ' Copies when size or last-write time differ; times are compared
                                ' as CStr text, so differences under a second are ignored; for the
                                ' source folder itself both match, so nothing is copied.
                                If (Not installedInfo.Length = liveDllInfo.Length) Or (Not CStr(installedInfo.LastWriteTime) = CStr(liveDllInfo.LastWriteTime)) Then
                                    File.Copy(liveDLL, InstallPath, True)
                                End If
                            Else
                                ' A missing target file is copied unconditionally; if the folder
                                ' itself is missing, File.Copy throws to the outer Catch, which
                                ' also skips the system32 step.
                                File.Copy(liveDLL, InstallPath, True)
                            End If

                        End If

                        ' The same size-and-time check is applied to the executable, after the
                        ' DLL, in each folder.
                        If IO.File.Exists(liveEXE) Then
                            InstallPath = path + "\TiAutoUpgrade.exe"
                            If (IO.File.Exists(InstallPath)) Then
                                installedInfo = New FileInfo(InstallPath)
                                liveExeInfo = New FileInfo(liveEXE)
                                If (Not installedInfo.Length = liveExeInfo.Length) Or (Not CStr(installedInfo.LastWriteTime) = CStr(liveExeInfo.LastWriteTime)) Then
                                    File.Copy(liveEXE, InstallPath, True)
                                End If
                            Else
                                File.Copy(liveEXE, InstallPath, True)
                            End If
                        End If
                    Next
                Else
                    MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_NoSetAutoUpgradePath"), MsgBoxStyle.Exclamation)
                End If

            End If
            ' The nested Try gives this step its own message and leaves the copies above in place
            ' if it fails.
            Try
                '将Config.xml所需要的plmparam.dll plmparam.xss文件拷贝到system32文件夹

                Dim sys32Path As String = (Trim(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & REG_Path & "\Windows\", "InstallPath", ""))) & "\system32"
                ' Only top-level files of LiveUpPath\config\system32 are copied; subfolders are
                ' ignored.
                Dim liveUpdateSys32Path As String = LiveUpPath & "\config\system32"
                Dim isExistSys32 As Boolean = Directory.Exists(liveUpdateSys32Path)
                If (isExistSys32) Then
                    Dim fileNames() As String = Directory.GetFiles(liveUpdateSys32Path)
                    Dim systemFileNames(fileNames.Length) As String
                    Dim i As Integer
                    Dim k As Integer
                    For i = 0 To fileNames.Length - 1
                        ' The text after the last backslash is the bare name, e.g.
                        ' ...\config\system32\plmparam.dll gives plmparam.dll, which overwrites
                        ' that name in sys32Path.
                        k = fileNames(i).ToString.LastIndexOf("\")
                        systemFileNames(i) = fileNames(i).ToString.Substring(k + 1)
                        System.IO.File.Copy(fileNames(i), sys32Path + "\" + systemFileNames(i), True)
                    Next
                End If
            Catch ex As Exception
                MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_Systems32FileCopyTip") + "：" + ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Catch ex As Exception
            MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_AutoCopyUpgradeTip") + "：" + ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the trimmed data of each value under TiLiveUpdate, in GetValueNames order; on an
    ''' error it shows a message and returns whatever was gathered, possibly nothing.
    ''' </summary>
    Private Shared Function GetNeedUpgradePath() As String()
        Dim pathList As New ArrayList()
        Try
            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(REG_Path & "\TiLiveUpdate")
            If reg IsNot Nothing Then
                Dim values As ArrayList = New ArrayList(reg.GetValueNames())

                Dim i As Integer
                For i = 0 To values.Count - 1
                    pathList.Add(Trim(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & REG_Path & "\TiLiveUpdate\", CType(values(i), String), "")))
                Next
                reg.Close()
            End If
        Catch ex As Exception
            MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_ObtainUpgrInstallPathListErr") + "：" + ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' Passing the String type makes ToArray return a String() that the caller can test by
        ' Length.
        Return pathList.ToArray(GetType(String))
    End Function

    '升级检查

    Public Shared Function AutoLiveUpdate() As Boolean
        ' The default overload passes True, so the upgrader also receives this program's
        ' executable name.
        Return AutoLiveUpdate(True)
    End Function

    ''' <summary>
    ''' Returns True when the caller may go on (no update needed, or incomplete FTP settings) and
    ''' False when an upgrader was launched, could not be found, or an error occurred.
    ''' </summary>
    Public Shared Function AutoLiveUpdate(ByVal needCallBack As Boolean) As Boolean
        Try
            ' A host whose name resolves to no addresses is treated as having no network card.
            Dim hostAddresses As System.Net.IPAddress() = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList
            ' This fixed path is handed to IsNeedLiveUpdate and the upgrader, and is deleted when
            ' no update is needed.
            Dim cmdFileName As String = "C:\loc_Scanfile.xml"
            If hostAddresses.Length = 0 Then
                MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_NotInstallNetWorkcard"), MsgBoxStyle.Information)
                Return False
            ElseIf Define.g_AutoUpdateFTP.ftpAddress <> "" And Define.g_AutoUpdateFTP.ftpUser <> "" And Define.g_AutoUpdateFTP.ftpUserPassword <> "" Then
                Dim tempPath As String = System.IO.Path.GetTempPath()
                Dim needUpdate As Boolean = False
                Try
                    ' If this throws, needUpdate stays False, so after the message the code
                    ' deletes cmdFileName and returns True, and login proceeds.
                    needUpdate = PLLiveUpdate.IsNeedLiveUpdate(Define.g_AutoUpdateFTP.ftpAddress, Define.g_AutoUpdateFTP.ftpPort, _
                             Define.g_AutoUpdateFTP.ftpUser, Define.g_AutoUpdateFTP.ftpUserPassword, cmdFileName)
                Catch ex As Exception
                    MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_DeteWheUpdateErr") + "：" + ex.Message, MsgBoxStyle.Exclamation)

                End Try
                If (needUpdate) Then
                    If (Not File.Exists(System.Windows.Forms.Application.StartupPath + "\\TiAutoUpgrade.exe")) Then
                        MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_ClientLoginUpg"), MsgBoxStyle.Information)
                        Return False
                    Else
                        Try
                            ' Stops the TiMemOptimizer service through net.exe without waiting for
                            ' it; any failure to start net.exe is ignored.
                            Dim startInfo As New ProcessStartInfo("NET", "STOP TiMemOptimizer")
                            startInfo.WindowStyle = ProcessWindowStyle.Hidden
                            System.Diagnostics.Process.Start(startInfo)
                        Catch
                        End Try

                        ' 每个参数加引号，含空格的密码或路径仍是一个参数
                        Dim upgradeArgs As String = """" & String.Join(""" """, New String() {Define.g_AutoUpdateFTP.ftpAddress, Define.g_AutoUpdateFTP.ftpPort, _
                                               Define.g_AutoUpdateFTP.ftpUser, Define.g_AutoUpdateFTP.ftpUserPassword, cmdFileName}) & """"
                        ' With a callback, this program's quoted executable file name is appended
                        ' as a sixth argument after the five quoted values.
                        If (needCallBack) Then
                            System.Diagnostics.Process.Start(System.Windows.Forms.Application.StartupPath + "\TiAutoUpgrade.exe", _
                                               upgradeArgs & " """ & IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath) & """")
                        Else
                            System.Diagnostics.Process.Start(System.Windows.Forms.Application.StartupPath + "\TiAutoUpgrade.exe", upgradeArgs)
                        End If
                        ' False tells the caller to stop, since the upgrader now runs as a
                        ' separate process.
                        Return False
                    End If
                Else
                    ' File.Delete does not throw when the file is already absent.
                    File.Delete(cmdFileName)
                    Return True
                End If
            End If
            ' Reached only when the FTP settings are incomplete, so the update check is skipped.
            Return True
        Catch ex As Exception
            ' Any other failure, such as the host lookup, is reported and blocks continuing.
            MsgBox(Common.Resource.ResourceComm.GetResourceInfo("M_AutoUpgradeService") + "：" + ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function
End Class

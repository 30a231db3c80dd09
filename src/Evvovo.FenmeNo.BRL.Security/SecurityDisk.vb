' Creates, loads and unloads an encrypted disk through SecurityLib and records its state through
' CheckLib, using options read from UserOption. SecurityDiskDeal is the entry point. When no
' TiCFSetting.ini exists in the system directory, it creates the disk file, then loads it. On any
' failure it resets the active flag and removes the setup. Shared fields hold the disk's name,
' size, path and key, so every instance sees the same values. Whatever Key holds at that moment is
' what creation and loading use.
Imports System
Imports System.Text



Imports System.Environment
Imports SecurityLib
Imports CheckLib
Imports Evvovo.FenmeNo.DEL.Rule
Public Class SecurityDisk
    Public Shared SecurityDiskName As String '获得安全磁盘名称
    Public Shared SecurityDiskSize As UInteger
    Public Shared SecurityDiskPath As String
    ''' <summary>
    ''' Bound 32 gives 33 bytes by default. Key is an instance property over this shared field, so
    ''' setting it on any instance replaces it for all.
    ''' </summary>
    Private Shared m_key(32) As Byte  '获得秘密钥
    Public Property [Key]() As Byte()
        Get
            Return m_key
        End Get
        Set(ByVal Value As Byte())
            m_key = Value
        End Set
    End Property

    '打开和卸载安全磁盘
    Public Function SecurityDiskDeal() As Integer
        Dim systemPath As String
        systemPath = Environment.SystemDirectory
        Dim res As UInteger
        Dim check As New CheckComClass()
        Dim flag As Integer = 1
        Try
            '获得指定的安全磁盘的属性
            Dim uo As New UserOption("system", "system")
            ' CUInt throws if the option is not a number in range, and the Catch below turns that
            ' into a return of 1.
            SecurityDiskSize = CUInt(uo.GetSingleValue("SecurityDiskSize"))
            SecurityDiskPath = uo.GetSingleValue("SecurityDiskPath")
            If uo.GetSingleValue("StartSecurityDisk") = "1" Then  ''启用加密
                '判断第一次安装
                If System.IO.File.Exists(systemPath & "\TiCFSetting.ini") = False Then
                    res = CreateSecurityDisk(SecurityDiskSize, SecurityDiskPath)  '创建安全磁盘
                    If res = 1 Then
                        check.ActiveSetIni(0)
                        UninstallSecurityDisk(SecurityDiskPath)
                        Return flag
                    End If
                End If
                res = CUInt(LoadDisk())
                If res = 1 Then
                    check.ActiveSetIni(0)  '加载错误，终止录入
                    UninstallSecurityDisk(SecurityDiskPath)  '卸载安全磁盘
                    Return flag
                End If
            ElseIf uo.GetSingleValue("StartSecurityDisk") = "0" And SecurityDiskPath <> "" Then '不启用加密
            End If
            ' Reached when loading succeeded or when encryption is not enabled, so both count as
            ' success.
            flag = 0
        Catch e As Exception
            flag = 1
            check.ActiveSetIni(0)
        End Try
        Return flag
    End Function

    '加载安全磁盘,函数返回加载结果
    '0 表示成功，1 表示加载不成功
    Public Function LoadDisk() As Integer
        Dim res As UInteger
        Dim strName As String = ""
        Dim securityObject As New SecuritiesClass()
        Dim check As New CheckComClass()
        Dim Mess As String()
        Dim flag As Integer = 1
        ' Closes any loaded disk before initialising and loading with the shared key.
        securityObject.CloseDisk()
        securityObject.InitCondition("", "W")
        res = securityObject.LoadDisk(m_key, "")
        securityObject.GetWDiskInfo(strName)
        If strName = "" Then
            Return 1
        End If
        check.ActiveSetIni(1)
        ' The drive name is the first |-separated field plus a colon, e.g. "E|x" gives "E:".
        ' Because the colon is always appended, the check below passes whenever strName was
        ' non-empty.
        Mess = Split(strName, "|", 10)
        SecurityDiskName = Mess(0) & ":"
        check.ActiveSetIni(1)
        If SecurityDiskName <> "" Then
            flag = 0
        End If

        Return flag
    End Function
    '加载安全磁盘,函数返回加载结果
    Public Function LoadDisk(ByVal diskPath As String) As Integer
        Dim res As Integer
        Dim securityObject As New SecuritiesClass()
        securityObject.InitCondition("", "W")
        res = CInt(securityObject.LoadDisk(m_key, diskPath))
        Return res
    End Function
    '卸载磁盘
    Public Sub CloseDisk()
        Dim securityObject As New SecuritiesClass()
        Dim check As New CheckComClass()
        securityObject.CloseDisk()
        check.ActiveSetIni(0)
    End Sub
    Private Function CreateSecurityDisk(ByVal diskSize As UInteger, ByVal diskPath As String) As UInteger
        Dim securityObject As New SecuritiesClass()

        Dim res As UInteger
        Dim check As New CheckComClass()
        ''添加卸载
        securityObject.CloseDisk()
        check.CreateIniFile("", "")
        securityObject.InitCondition("", "W")
        ' Creation uses the shared key and drive letter W, and the caller treats a result of 1 as
        ' failure.
        res = securityObject.CreateSafeDiskFile("W", diskSize, diskPath, m_key)
        Return res


    End Function
    Private Sub UninstallSecurityDisk(ByVal diskPath As String)
        Dim systemPath As String = Environment.SystemDirectory
        If System.IO.File.Exists(systemPath & "\TiCFSetting.ini") = True Then
            System.IO.File.Delete(systemPath & "\TiCFSetting.ini")
        End If
        Dim file As System.IO.FileInfo
        Dim dir As New System.IO.DirectoryInfo(diskPath)
        Dim files As System.IO.FileInfo()
        ' GetFiles throws if diskPath does not exist. Only the first file whose extension is
        ' exactly ".dis" (case-sensitive) is deleted.
        files = dir.GetFiles
        For Each file In files
            If file.Extension = ".dis" Then
                file.Delete()
                Exit For
            End If
        Next
    End Sub
    '设置指纹标识信息
    '设定指纹特征，便于安全库对指纹的验证
    Public Function SetFingerFeature(ByVal feature As Byte()) As Integer
        Dim check As New CheckComClass()
        Dim flag As Integer = CInt(check.SetPfinFfin(feature))
        Return flag
    End Function


    '设置Ini文件内容
    Public Function SetIniFile(ByVal user As String, ByVal name As String, ByVal flag As Integer) As Integer
        Dim check As New CheckComClass()
        Dim flag1 As Integer
        flag1 = CInt(check.SetIni(user, name, flag))
        Return flag1
    End Function

    '设置读取UKey的 id
    Public Function SetUKeyID(ByVal uKeyID As String) As Integer
        Dim check As New CheckComClass()
        Dim flag As Integer
        Dim ukeyMess(259) As Byte
        ' GetBytes replaces the 260-byte array, so the buffer sent has one byte per character of
        ' uKeyID, with non-ASCII characters turned into '?'.
        ukeyMess = System.Text.Encoding.ASCII.GetBytes(uKeyID)
        flag = CInt(check.SetUsbUUID(ukeyMess))
        Return flag
    End Function
End Class

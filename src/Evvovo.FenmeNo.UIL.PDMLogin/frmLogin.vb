' Runs the login dialog for the PDM client and its tools. Before showing the form, the caller sets
' LoginType. The OK button copies the typed name and password into userId and userPassword, then
' calls CmdOkClick. CmdOkClick maps the login type to a server port and tag, and lets
' ValidateLogin point the app config at a local Jet database and fill the global PdmSystem
' settings and folders. It then checks the user record, frozen state, password and, for TiConfig,
' the admin role, and closes with DialogResult.Yes only when every check passes. TxtServerLeave
' separately asks a server on port 11001 for its database and FTP lists, using the tag last set by
' GetRemoteServerPort.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.DEL
Imports TiAutoUpgrade

Public Class FrmLogin
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Private Const DemoObjectNumber As Integer = 1000

    ''' <summary>
    ''' Decodes the server reply in TxtServerLeave and encodes the payload in SocketSendMessge; the
    ''' request in TxtServerLeave is encoded as ASCII instead.
    ''' </summary>
    Private myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("gb2312")

    '登陆用户名
    Public userId As String
    '登陆密码
    Public userPassword As String
    '登陆的服务器域名
    Public serverHost As String
    Public selectDataServer As String

    Private dBServerChange As Boolean
    Private clickCount As Integer
    Private m_messageToolSelect As Boolean
    ''' <summary>
    ''' LoginType must be set before the form loads: None makes Load close the form, and
    ''' GetRemoteServerPort uses this value to choose both the port and the request tag.
    ''' </summary>
    Private m_loginType As PDMGlobal.LoginType
    ''' <summary>
    ''' Rebuilt by TxtServerLeave with one entry per database server in the reply, added in the same
    ''' order as the combo box items, so combo index i matches dbServers(i).
    ''' </summary>
    Private dbServers() As PDMGlobal.DatabaseServer
    Private lastServerName As String = ""
    ''' <summary>
    ''' Both are set in ValidateLogin and only handed to the global Define after every login check
    ''' passes, function config first, client config last.
    ''' </summary>
    Private clientConfig As Integer
    Private functionConfig As Integer
    Private hostIP As String
    ''' <summary>
    ''' ValidateLogin always sets this to "1", so a TiConfig administrator is always asked to
    ''' confirm the login.
    ''' </summary>
    Private pdmLogin As String
    ''' <summary>
    ''' Stays Nothing until ValidateLogin first runs and sets it to "0"; the AllCatchSet property
    ''' exposes it.
    ''' </summary>
    Private m_allCatchSet As String
    Private demoVersion As String
    ''' <summary>
    ''' Cleared at the start of each server query and set only when a received FTP record has "True"
    ''' in its ninth field.
    ''' </summary>
    Private m_isNeedAutoUpdate As Boolean = False
    Private loginInfomationString As String = ""
    ''' <summary>
    ''' Type name of the current login, written only by GetRemoteServerPort and appended to every
    ''' request sent to the server.
    ''' </summary>
    Private encryptString As String = ""


    Public Property LoginType() As PDMGlobal.LoginType
        Get
            LoginType = m_loginType
        End Get
        Set(ByVal Value As PDMGlobal.LoginType)
            m_loginType = Value
        End Set
    End Property

    Public ReadOnly Property AllCatchSet() As String
        Get
            AllCatchSet = m_allCatchSet
        End Get
    End Property

    Public Property MessageToolSelect() As Boolean
        Get
            MessageToolSelect = m_messageToolSelect
        End Get
        Set(ByVal Value As Boolean)
            m_messageToolSelect = Value
        End Set
    End Property

    Public Property IsNeedAutoUpdate() As Boolean
        Get
            IsNeedAutoUpdate = m_isNeedAutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            m_isNeedAutoUpdate = Value
        End Set
    End Property
    ''' <summary>
    ''' Public so a caller can preset userId and userPassword and log in without the button. Checks
    ''' run in this order: port, empty id, environment setup, user record, frozen state, password,
    ''' admin role. The first check that fails stops the rest.
    ''' </summary>
    Public Sub CmdOkClick()
        Me.Cursor = Cursors.WaitCursor

        Dim tmpPort As Integer


        '生成TiPDMDB连接字符串前一定要设置LoginType属性
        tmpPort = GetRemoteServerPort()
        ' A zero port means the login type has no mapping, so the dialog closes without the Yes
        ' result.
        If (tmpPort = 0) Then
            MsgBox(ResourceComm.GetResourceInfo("M_severContactsa"), MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If

        If userId = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_inputID"), MsgBoxStyle.Information)
            txtUserName.Focus()
            Exit Sub
        End If
        ' True marks a failed attempt. Each Exit Try path sets it, so the steps after the Try are
        ' skipped while Finally still restores the button and the cursor.
        Dim user As Boolean

        Try
            If (ValidateLogin()) Then

                ' Loads the "psn" class definition; GetObj returns Nothing when no record exists
                ' for the typed id.
                Dim classProp As New DEL.ClassProp.ColProperties
                classProp.ClsId = "psn"
                classProp.ClassprosInitialize()
                If classProp.GetObj(userId) Is Nothing Then
                    MsgBox(ResourceComm.GetResourceInfo("M_useridError"), MsgBoxStyle.Information)
                    user = True
                    txtUserName.Focus()
                    clickCount = 0
                    Exit Try
                End If

                ' Replaces the typed id with the first property of the loaded record, so the
                ' stored id is what becomes CurUser and is later written to the registry.
                userId = classProp(1).Value
                ' ValidateLogin already set CurUser to the typed text; this overwrites it with the
                ' stored id.
                BRL.GlobalDefine.Define.g_PdmSystem.CurUser = userId

                If BRL.User.UserCommFunc.IsFrozen(userId) Then
                    MsgBox(ResourceComm.GetResourceInfo("C_user") & "[" & userId & "]" & ResourceComm.GetResourceInfo("M_comIPsetIPun"), MsgBoxStyle.Information)
                    user = True
                    Exit Try
                End If

                ' The stored password is kept in JaMi form, so the typed password is run through
                ' JaMi before the string comparison; a DBNull stored value is compared as "".
                If (StringCryptography.JaMi(userPassword) <> IIf(IsDBNull(classProp("password").Value), "", classProp("password").Value.ToString).ToString) Then '数据库中密码保存是策略算法加密后的字符串
                    MsgBox(ResourceComm.GetResourceInfo("M_passworderroe"), MsgBoxStyle.Information)
                    user = True
                    txtPassword.Focus()
                    Exit Try
                Else
                    clickCount = 0
                End If

                ' The configuration tool also requires the admin role. Since pdmLogin is always
                ' "1", an admin who answers No is treated as a failed login.
                If LoginType = PDMGlobal.LoginType.TiConfig Then
                    If Not BRL.User.UserCommFunc.IsAdminRole(userId) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_useridnotsa"), MsgBoxStyle.Information)
                        user = True
                        txtUserName.Focus()
                        Exit Try
                    Else
                        If (pdmLogin = "1") Then
                            If MsgBox(ResourceComm.GetResourceInfo("M_cliLogin"), vbYesNo + vbQuestion) = MsgBoxResult.No Then
                                user = True
                                Exit Try
                            End If
                        End If

                    End If
                End If

            Else
                user = True
                Exit Try
            End If
            ' Runs inside the Try, so an exception here is reported like the other failures and
            ' marks the attempt as failed.
            BRL.GlobalDefine.Define.InitFunctionConfig(functionConfig)
        Catch ex As Exception
            ' Dispatches on the exception's type name. Socket errors get the app-server prefix and
            ' SQL errors the database prefix; any other exception shows only its message.
            Select Case ex.GetType.Name
                Case "SocketException"
                    MsgBox(ResourceComm.GetResourceInfo("M_connectApp") & ex.Message, MsgBoxStyle.Information)
                Case "SqlException"
                    MsgBox(ResourceComm.GetResourceInfo("M_connectDb") & ex.Message, MsgBoxStyle.Information)
                Case Else
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Select
            user = True
        Finally
            cmdOk.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        If user Then Exit Sub
        ' Only a successful login saves the account name.
        SaveSetting()

        BRL.GlobalDefine.Define.InitClientConfig(clientConfig)
        '使用用户设置初始化BRL.Define
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        ' Yes is the only result that signals success; every other exit closes or leaves the form
        ' without it.
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        userId = txtUserName.Text.Trim
        ' Trims the password as well as the name, so leading and trailing spaces are never part of
        ' what gets checked.
        userPassword = IIf(IsNothing(Me.txtPassword.Text), "", Me.txtPassword.Text.Trim)
        Me.CmdOkClick()
    End Sub

    ''' <summary>
    ''' Checks no credentials itself. It rewrites the stored connection string, fills the global
    ''' PdmSystem settings and prepares the temp and work folders. Any exception is shown in a
    ''' message box and the function returns False.
    ''' </summary>
    Private Function ValidateLogin() As Boolean
        Dim DBname As String

        Try



            DBname = selectDataServer
            ' Fixed values for this local-database setup; functionConfig and clientConfig are
            ' applied in CmdOkClick after a successful login.
            functionConfig = 265
            clientConfig = 0
            m_allCatchSet = "0"
            pdmLogin = "1"
            Dim appServer As String = "示例科创集团"
            demoVersion = "0"
            ' The Jet database file is expected next to the executable.
            Dim dbserver As String = My.Application.Info.DirectoryPath & "\" & "PDM.mdb"
            ''=============================改变App.config文件中的配置有关connectionstring项
            Dim currentConfig As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)

            ' Only the "FenmeNoTrial" entry is rewritten; if the config has no such entry, the
            ' section is still protected and saved unchanged.
            Dim sections As System.Configuration.ConnectionStringsSection = CType(currentConfig.ConnectionStrings, System.Configuration.ConnectionStringsSection)

            ''改变connectionstring，tipdm为与config中对应的
            If Not (sections.ConnectionStrings("FenmeNoTrial") Is Nothing) Then
                ''设置pwd的密码
                sections.ConnectionStrings("FenmeNoTrial").ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbserver & ";Jet OLEDB:Database Password=<db-password>"
            End If


            ' Encrypts the connectionStrings section in the saved file with the DPAPI provider.
            ' ForceSave writes it even when nothing changed, and RefreshSection drops the cached
            ' copy so later reads see the new string.
            sections.SectionInformation.ProtectSection("DataProtectionConfigurationProvider")
            sections.SectionInformation.ForceSave = True
            currentConfig.Save(System.Configuration.ConfigurationSaveMode.Modified)
            System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")

            ''============================================================
            BRL.GlobalDefine.Define.InitPdmSystem()

            BRL.GlobalDefine.Define.g_PdmSystem.CurUser = userId
            ' Falls back to the loopback address when App.config has no AppServer setting.
            BRL.GlobalDefine.Define.g_PdmSystem.AppServer = If(System.Configuration.ConfigurationManager.AppSettings("AppServer"), "127.0.0.1") '应用服务器主机(App.config的AppServer)

            ' With a file-based Jet database, DbServer holds the file path and the name, user and
            ' password stay empty.
            BRL.GlobalDefine.Define.g_PdmSystem.DbPassword = ""
            BRL.GlobalDefine.Define.g_PdmSystem.DbServer = dbserver
            BRL.GlobalDefine.Define.g_PdmSystem.DbName = ""
            BRL.GlobalDefine.Define.g_PdmSystem.DbUser = ""
            BRL.GlobalDefine.Define.g_PdmSystem.CompanyName = appServer


            BRL.GlobalDefine.Define.g_PdmSystem.Host = My.Computer.Name

            Dim subDir As String = ""

            ' GetTempPath ends with a separator, so this yields a folder named tthmipt directly
            ' under the user's temp folder.
            subDir = IO.Path.GetTempPath & "tthmipt"

            ' The folder is created when missing. When it exists and the login type is FenmeNo,
            ' its subfolders are deleted with their contents; files at its top level and every
            ' other login type's content are kept.
            If Not My.Computer.FileSystem.DirectoryExists(subDir) Then
                My.Computer.FileSystem.CreateDirectory(subDir)
            ElseIf (LoginType = PDMGlobal.LoginType.FenmeNo) Then
                For Each strFoler As String In My.Computer.FileSystem.GetDirectories(subDir)
                    My.Computer.FileSystem.DeleteDirectory(strFoler, FileIO.DeleteDirectoryOption.DeleteAllContents)

                Next
            End If

            BRL.GlobalDefine.Define.g_PdmSystem.TempFolder = subDir
            ' Registry.GetValue returns Nothing when the key itself is missing and the default
            ' when only the value is missing, so both cases end in c:\tiwork.
            Dim workPath As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "workpath", "c:\tiwork")
            Dim workFolder As String
            If workPath Is Nothing Then
                workFolder = "c:\tiwork"
            Else
                workFolder = workPath.ToString
            End If

            If Not My.Computer.FileSystem.DirectoryExists(workFolder) Then
                My.Computer.FileSystem.CreateDirectory(workFolder)
            End If

            BRL.GlobalDefine.Define.g_PdmSystem.WorkFolder = workFolder

            ValidateLogin = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            ValidateLogin = False
        End Try

    End Function


    Private Sub frmLogin_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated


        ' Focuses the password box when Load has already filled in a user name.
        If Trim(txtUserName.Text) = "" Then
            txtUserName.Focus()
        Else
            txtPassword.Focus()
        End If
    End Sub


    Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitText()

        CenterToScreen()

        ' Close is only requested here; the rest of this handler still runs before the form
        ' closes.
        If Me.LoginType = (PDMGlobal.LoginType.None) Then
            MsgBox(ResourceComm.GetResourceInfo("M_notsetlt"), MsgBoxStyle.Information)
            Me.Close()
        End If
        If Me.LoginType = PDMGlobal.LoginType.TiAllCatch Then
            Picture1.Image = ResourceComm.GetResourceImage("IMA_AllCatch")
        Else
            Picture1.Image = ResourceComm.GetResourceImage("IMA_FENMENO")
        End If

        ' The message-tool checkbox appears only when MessageToolSelect is set, and it starts
        ' checked only when the registry value StartMsg is exactly "1".
        If MessageToolSelect Then
            Me.ChkMsg.Visible = True
            If CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "StartMsg", "")) = "1" Then
                Me.ChkMsg.Checked = True
            Else
                Me.ChkMsg.Checked = False
            End If
        Else
            Me.ChkMsg.Visible = False
        End If

        Dim lastAccount As String
        ' Reads the account written by SaveSetting. On a first run it is empty, so the form offers
        ' "sa" and shows the password remark label.
        lastAccount = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "LoginAccount", "")
        If lastAccount = "" Then
            lastAccount = "sa"
            LabelPwdRemark.Visible = True
        End If
        txtUserName.Text = lastAccount
        txtUserName.Select()
    End Sub
    ''' <summary>
    ''' Every caption comes from the resource table, so the dialog follows the loaded language
    ''' resources.
    ''' </summary>
    Private Sub InitText()
        ChkMsg.Text = ResourceComm.GetResourceInfo("C_newstoolstart")

        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        cmdOk.Text = ResourceComm.GetResourceInfo("C_confirm")


        Label1.Text = ResourceComm.GetResourceInfo("C_appServer") & ":"

        LblUserName.Text = ResourceComm.GetResourceInfo("C_username") & ":"

        LblPassWord.Text = ResourceComm.GetResourceInfo("C_password") & ":"
        Label3.Text = ResourceComm.GetResourceInfo("C_dataServer") & ":"
        Me.Text = ResourceComm.GetResourceInfo("T_login")

    End Sub
    ''' <summary>
    ''' 保存UI显示设置
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSetting()

        ' The account name is the only setting persisted; the password is never written.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "LoginAccount", userId)
    End Sub

    Private Sub txtServer_Leave(ByVal s As Object, ByVal e As System.EventArgs) Handles txtServer.Leave
        Dim serverName As String
        serverName = Trim(txtServer.Text)

    End Sub
    ''' <summary>
    ''' Queries the named server for its database and FTP lists. A single Receive reads at most
    ''' 10241 bytes, and only what arrives in that one call is parsed.
    ''' </summary>
    Public Sub TxtServerLeave(ByVal serverName As String)
        Dim bytes(10240) As Byte
        Dim socket As Net.Sockets.Socket
        Dim bytesReceived As Integer
        Dim bytesSentNumber As Integer
        Dim i As Integer
        Try
            Dim ipAddress As Net.IPAddress
            ' Keeps the last IPv4 address the name resolves to; hostIP is left unchanged when none
            ' is found.
            For Each ipAddress In Net.Dns.GetHostAddresses(serverName)
                If ipAddress.AddressFamily.ToString = Net.Sockets.ProtocolFamily.InterNetwork.ToString() Then

                    hostIP = ipAddress.ToString()
                End If
            Next

            socket = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
            ' Uses the same port that GetRemoteServerPort returns for every known login type.
            socket.Connect(serverName, 11001)

            Dim bytesSend() As Byte
            ' For a FenmeNo login the plaintext is "$$$$!@#$FenmeNo", encrypted and then sent as
            ' ASCII bytes.
            bytesSend = System.Text.Encoding.ASCII.GetBytes(StringCryptography.EncryptString("$$$$!@#$" & encryptString))
            bytesSentNumber = socket.Send(bytesSend)

            bytesReceived = socket.Receive(bytes)

            Dim accouterInfo As String
            accouterInfo = myEncoding.GetString(bytes, 0, bytesReceived)
            socket.Shutdown(Net.Sockets.SocketShutdown.Both)
            socket.Close()

            ''三个管理单元信息之间，分隔符是<$@$>
            ''三个管理单元单元的分隔符为||

            Dim nAccoutInfoLen() As String
            Dim allKindInfoLen() As String

            ' The reply is "databases||ftpRecords". Databases are comma-separated with five "@"
            ' fields each (name, host, database, user, password); FTP records are separated by
            ' "<$@$>" with nine "@" fields each. A reply without "||" throws here and ends in the
            ' Catch.
            nAccoutInfoLen = Split(accouterInfo, "||", Compare:=CompareMethod.Binary)
            Dim nAllServerLen() As String
            Dim accounterInfoLen() As String
            ' Example: "A@h@d@u@p||F@addr@21@u@p@False@0@k@True" yields one database server A and
            ' one FTP record whose ninth field is True, so F becomes the auto-update FTP and is
            ' not added to g_FtpServers.
            nAllServerLen = Split(nAccoutInfoLen(0), ",", Compare:=CompareMethod.Binary)
            allKindInfoLen = Split(nAccoutInfoLen(1), "<$@$>", Compare:=CompareMethod.Binary)

            Dim tmpFtpIndex As Integer = 0
            m_isNeedAutoUpdate = False

            For i = 0 To UBound(allKindInfoLen)

                ' Empty records, such as one after a trailing separator, are skipped.
                If (allKindInfoLen(i).Length > 0) Then
                    accounterInfoLen = Split(allKindInfoLen(i), "@", Compare:=CompareMethod.Binary)

                    ' Exact, case-sensitive comparison with "True"; if several records match, the
                    ' last one wins.
                    If (accounterInfoLen(8) = "True") Then
                        m_isNeedAutoUpdate = True
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.name = accounterInfoLen(0)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.ftpAddress = accounterInfoLen(1)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.ftpPort = accounterInfoLen(2)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.ftpUser = accounterInfoLen(3)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.ftpUserPassword = accounterInfoLen(4)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.isEncrypt = CBool(accounterInfoLen(5))
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.ftpEncryptType = CType(accounterInfoLen(6), PDMGlobal.EncryptType)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.encryptKey = accounterInfoLen(7)
                        BRL.GlobalDefine.Define.g_AutoUpdateFTP.isAutoUpdate = CBool(accounterInfoLen(8))

                    Else
                        ' Grows the array one slot at a time from index 0, so it ends up holding
                        ' exactly this reply's non-update records. If none arrive, the array from
                        ' an earlier call is left unchanged.
                        ReDim Preserve BRL.GlobalDefine.Define.g_FtpServers((tmpFtpIndex))
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).name = accounterInfoLen(0)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).ftpAddress = accounterInfoLen(1)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).ftpPort = accounterInfoLen(2)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).ftpUser = accounterInfoLen(3)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).ftpUserPassword = accounterInfoLen(4)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).isEncrypt = CBool(accounterInfoLen(5))
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).ftpEncryptType = CType(accounterInfoLen(6), PDMGlobal.EncryptType)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).encryptKey = accounterInfoLen(7)
                        BRL.GlobalDefine.Define.g_FtpServers(tmpFtpIndex).isAutoUpdate = CBool(accounterInfoLen(8))
                        tmpFtpIndex = tmpFtpIndex + 1

                    End If
                End If

            Next

            Me.ComboBoxDatabase.Items.Clear()

            For i = 0 To UBound(nAllServerLen)
                Dim datasourceInfo() As String
                datasourceInfo = Split(nAllServerLen(i), "@")
                ' ReDim Preserve to index i trims any longer array left from a previous reply, so
                ' dbServers matches this reply's server count.
                ReDim Preserve dbServers(i)
                dbServers(i).name = datasourceInfo(0)
                dbServers(i).dbHost = datasourceInfo(1)
                dbServers(i).dbName = datasourceInfo(2)
                dbServers(i).dbUser = datasourceInfo(3)
                dbServers(i).dbUserPassword = datasourceInfo(4)
                Me.ComboBoxDatabase.Items.Add(dbServers(i).name)

            Next

            If (Me.ComboBoxDatabase.Items.Count > 0) Then
                Me.ComboBoxDatabase.SelectedIndex = 0
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_noUseSerCsa"), MsgBoxStyle.Information)
            End If
        Catch e As Exception

            ' Closes the socket only if it is still connected, and clears the combo box so no
            ' servers from an earlier reply remain selectable after a failure.
            If socket IsNot Nothing AndAlso socket.Connected Then
                socket.Shutdown(Net.Sockets.SocketShutdown.Both)
                socket.Close()
            End If

            Me.ComboBoxDatabase.Items.Clear()

            MsgBox(ResourceComm.GetResourceInfo("M_nolinkAppSer") & e.Message, MsgBoxStyle.Information)
            Return
        End Try

    End Sub

    Private Sub txtServer_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtServer.TextChanged
        ' Editing the server name marks the database server as changed and resets clickCount.
        dBServerChange = True
        clickCount = 0
    End Sub

    Private Sub txtUserName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUserName.TextChanged
        clickCount = 0
    End Sub
    ''' <summary>
    ''' 获取连接服务器的端口
    ''' </summary>
    ''' <returns>端口号</returns>
    ''' <remarks></remarks>
    Private Function GetRemoteServerPort() As Integer
        ' Every recognized login type uses port 11001 and its own name as the tag. None or any
        ' unlisted type gets an empty tag and port 0, which CmdOkClick treats as fatal.
        Dim remotePort As Integer
        remotePort = 11001
        If (LoginType = PDMGlobal.LoginType.FenmeNo) Then
            encryptString = "FenmeNo"
        ElseIf (LoginType = PDMGlobal.LoginType.TiConfig) Then
            encryptString = "TiConfig"
        ElseIf (LoginType = PDMGlobal.LoginType.TiAllCatch) Then
            encryptString = "TiAllCatch"
        ElseIf (LoginType = PDMGlobal.LoginType.TiMessage) Then
            encryptString = "TiMessage"
        ElseIf (LoginType = PDMGlobal.LoginType.AUTOCAD) Then
            encryptString = "AUTOCAD"
        ElseIf (LoginType = PDMGlobal.LoginType.MDS) Then
            encryptString = "MDS"
        ElseIf (LoginType = PDMGlobal.LoginType.MECHANICAL) Then
            encryptString = "MECHANICAL"
        ElseIf (LoginType = PDMGlobal.LoginType.MSWORD) Then
            encryptString = "MSWORD"
        ElseIf (LoginType = PDMGlobal.LoginType.MSEXCEL) Then
            encryptString = "MSEXCEL"
        ElseIf (LoginType = PDMGlobal.LoginType.PROENGINEER) Then
            encryptString = "PROENGINEER"
        ElseIf (LoginType = PDMGlobal.LoginType.UNIGRAPHICS) Then
            encryptString = "UNIGRAPHICS"
        ElseIf (LoginType = PDMGlobal.LoginType.SOLIDWORKS) Then
            encryptString = "SOLIDWORKS"
        ElseIf (LoginType = PDMGlobal.LoginType.CAXA) Then
            encryptString = "CAXA"
        ElseIf (LoginType = PDMGlobal.LoginType.SOLIDEDGE) Then
            encryptString = "SOLIDEDGE"
        ElseIf (LoginType = PDMGlobal.LoginType.IDEAS) Then
            encryptString = "IDEAS"
        ElseIf (LoginType = PDMGlobal.LoginType.PROTEL) Then
            encryptString = "PROTEL"
        ElseIf (LoginType = PDMGlobal.LoginType.INVENTOR) Then
            encryptString = "INVENTOR"
        ElseIf (LoginType = PDMGlobal.LoginType.CATIA) Then
            encryptString = "CATIA"
        ElseIf (LoginType = PDMGlobal.LoginType.CAPPERP) Then
            encryptString = "CAPPERP"
        Else
            encryptString = ""
            remotePort = 0
        End If
        Return remotePort
    End Function

    ''' <summary>
    ''' 向app_server，db_server发送消息
    ''' </summary>
    ''' <param name="socketSender"></param>
    ''' <param name="msg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SocketSendMessge(ByVal socketSender As Net.Sockets.Socket, ByVal msg As String) As Integer
        ' Sends msg with "!@#$" and the login tag appended, encrypted and encoded in gb2312, and
        ' returns the number of bytes sent. On a disconnected socket nothing is sent and the
        ' function returns Integer's default of 0.
        If socketSender.Connected Then
            Dim tmp As String = StringCryptography.EncryptString(msg & "!@#$" & encryptString)
            Return socketSender.Send(myEncoding.GetBytes(tmp))
        End If
    End Function

End Class

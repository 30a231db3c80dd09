' A tray-resident messaging window. At load it fills two DevExpress tree lists from
' MessageCommFunc, a flat outbox and an inbox grouped under two root nodes. It then starts a
' thread that accepts TCP connections and a thread-pool timer that reports presence every five
' minutes. Lines that arrive on a connection can sound an alert, show a modal prompt through
' Invoke on the UI thread, or end the application. Shared flags tie the handlers together: isSend
' picks which list delete, save and view act on, isMessage alternates the icon, and trueClose
' decides whether closing also logs out.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Message
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.Common.[Declare].PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmMain
#Region "Windows API"

    ''' <summary>
    ''' Called only from MusicPlay with a file path, a zero module handle and one flag value; the
    ''' Long return value is not read.
    ''' </summary>
    Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySoundA" (ByVal lpszName As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Long

#End Region
#Region "私有变量"
    ''' <summary>
    ''' isSend is copied from LstSend.Visible after either header button toggles the view, so True
    ''' means the outbox is showing. isMessage is flipped on each Timer1 tick that finds unread
    ''' mail, so successive SetFormIcon calls alternate between the two icons.
    ''' </summary>
    Dim isSend, isMessage As Boolean
    ''' <summary>
    ''' Only the Close and Logout menu items set this to True, and OpenMain sets it back to False.
    ''' FormClosing logs out and disposes the presence timer only while it is True.
    ''' </summary>
    Dim trueClose As Boolean = False '是否完全关闭窗体
    Dim exitClose As Boolean = False '是否从登出调用退出
    ''' <summary>
    ''' Created and started inside DoListen on the listener thread, but stopped from FormClosing on
    ''' the UI thread. Stopping it makes the blocked AcceptTcpClient throw a SocketException, which
    ''' ends the accept loop.
    ''' </summary>
    Private listener As System.Net.Sockets.TcpListener
    Private listenerThread As System.Threading.Thread
    ''' <summary>
    ''' Kept in a field so the periodic callback stays referenced for the window's lifetime; it is
    ''' disposed only on a real close or logout.
    ''' </summary>
    Private sendMessageTimer As System.Threading.Timer
#End Region

#Region "窗体事件"
    ''' <summary>
    ''' InitLV creates the columns before RefreshShow appends rows, because each row's value array
    ''' is laid out in the order of those columns. The listener starts only after both lists are
    ''' filled.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()
        SetFormIcon()

        Call Define.InitPerson()

        Call InitLV()

        Call RefreshShow()

        ' AcceptTcpClient blocks indefinitely, so the accept loop runs on its own thread to keep
        ' the UI responsive.
        listenerThread = New Threading.Thread(AddressOf DoListen)
        listenerThread.Start()
        '开始发送在线信息
        StartSendMessageTimer()
    End Sub
    ''' <summary>
    ''' Every caption comes from ResourceComm by key. The window title and the tray tooltip share
    ''' the key T_NotifyIcon.
    ''' </summary>
    Private Sub InitText()

        cmdIncept.Text = ResourceComm.GetResourceInfo("C_revSMes") '"接收小纸条" 
        cmdSend.Text = ResourceComm.GetResourceInfo("M_sendSMes") '"发送小纸条"
        ToolStripButtonNewMessage.ToolTipText = ResourceComm.GetResourceInfo("C_NewMessage") '"新建信息"
        ToolStripButtonRefresh.ToolTipText = ResourceComm.GetResourceInfo("C_refresh") '"刷新"
        ToolStripButtonMessageManage.ToolTipText = ResourceComm.GetResourceInfo("T_mesManage") '消息管理
        ToolStripButtonMySet.ToolTipText = ResourceComm.GetResourceInfo("T_perSetting") '个人设置
        NotifyIcon1.Text = ResourceComm.GetResourceInfo("T_NotifyIcon") '消息图标
        ToolStripMenuItemOpen.Text = ResourceComm.GetResourceInfo("C_open")
        ToolStripMenuItemMsgManage.Text = ResourceComm.GetResourceInfo("T_mesManage") '消息管理
        ToolStripMenuItemPsnSet.Text = ResourceComm.GetResourceInfo("T_perSetting") '个人设置
        ToolStripMenuItemLogout.Text = ResourceComm.GetResourceInfo("C_logout")
        ToolStripMenuItemClose.Text = ResourceComm.GetResourceInfo("C_close")
        ToolStripMenuItemNew.Text = ResourceComm.GetResourceInfo("C_New")
        ToolStripMenuItemView.Text = ResourceComm.GetResourceInfo("C_view")
        ToolStripMenuItemDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemSave.Text = ResourceComm.GetResourceInfo("C_save")
        Me.Text = ResourceComm.GetResourceInfo("T_NotifyIcon")
    End Sub
    ''' <summary>
    ''' 监听客户端信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DoListen()
        Dim connection As UserConnection
        Try
            ' The port number is the numeric value of LoginType.TiMessage. StartSendMessageTimer
            ' passes the same member's name, as text, to the presence callback.
            listener = New Net.Sockets.TcpListener(Net.IPAddress.Any, LoginType.TiMessage)
            listener.Start()
            Do While True
                ' Each accepted client is wrapped in a new UserConnection, and its LineReceived
                ' event is wired to OnLineReceived. The loop never exits normally; only a
                ' SocketException, such as the one Stop causes, leaves it.
                connection = New UserConnection(listener.AcceptTcpClient())
                AddHandler connection.LineReceived, AddressOf OnLineReceived
            Loop
        Catch ex As Net.Sockets.SocketException
        End Try
    End Sub

    ''' <summary>
    ''' 实时接收到客户端消息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Private Sub OnLineReceived(ByVal sender As UserConnection, _
                               ByVal data As String)

        ' Every received line is answered with "ok" before it is parsed, including Ping and
        ' unknown text. Anything thrown while handling the line is shown in a message box instead
        ' of reaching the connection.
        Try
            Dim type As String = data
            sender.SendData("ok")    '发送回复消息
            If Mid(type, 1, 5) = "#####" Then
                ' Because the line starts with the separator, Split puts an empty string at index
                ' 0. For example, "#####u1#####Hello#####t1" gives {"", "u1", "Hello", "t1"}, so
                ' sender, topic and time are at indexes 1 to 3. A line with fewer fields throws
                ' and goes to the Catch.
                Dim msgFields() As String = Split(type, "#####")
                Dim msgSendor As String = msgFields(1)
                Dim msgTopic As String = msgFields(2)
                Dim msgSendTime As String = msgFields(3)
                ' Only a value of 1 plays the wave file; any other value, including 0, just beeps.
                If MessageCommFunc.MsgVoice = 1 Then
                    MusicPlay()  '打开语音提示
                Else
                    Beep()       '打开提示音
                End If
                ' The prompt counter is raised before the dialog opens and only when prompts are
                ' enabled. With prompts disabled, the line is acknowledged and signalled by sound
                ' only.
                If MessageCommFunc.ShowMsgBox = 1 Then
                    MessageCommFunc.MsgPromptNumber = MessageCommFunc.MsgPromptNumber + 1
                    Dim showMsg As New ShowMsgPropmtDelegate(AddressOf Me.ShowMsgPrompt)

                    ' This handler can run off the UI thread, so the dialog is marshalled with
                    ' Invoke. Invoke is synchronous, so this handler waits until the user closes
                    ' the modal prompt.
                    Invoke(showMsg, msgSendor, msgTopic, msgSendTime)
                End If
            Else
                ' Ping only needs the "ok" reply already sent. Text that is neither Ping nor Exit
                ' is acknowledged and otherwise ignored.
                If type = "Ping" Then
                    Return
                ElseIf type = "Exit" Then
                    ' Application.Exit raises FormClosing with a reason other than UserClosing, so
                    ' the listener is stopped. Logout and timer disposal still depend on
                    ' trueClose.
                    exitClose = True
                    Application.Exit()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub StartSendMessageTimer()
        Dim info As New System.Threading.TimerCallback(AddressOf UilCommFunc.SendOnlineMessage)
        ' A due time of 0 runs SendOnlineMessage at once on a thread-pool thread. The period is 5
        ' * 60 * 1000 = 300000 ms, so it repeats every five minutes until it is disposed.
        sendMessageTimer = New System.Threading.Timer(info, LoginType.TiMessage.ToString, 0, 5 * 60 * 1000) '登录后即报在线，服务器只向在线用户推送
    End Sub
#Region "显示消息提示"
    ''' <summary>
    ''' The signature matches ShowMsgPrompt so Invoke can pass the three parsed fields across
    ''' threads.
    ''' </summary>
    Private Delegate Sub ShowMsgPropmtDelegate(ByVal msgSendor As String, ByVal msgTopic As String, ByVal msgSendTime As String)
    ''' <summary>
    ''' After the modal prompt closes, the inbox is rebuilt from the server and the counts are
    ''' redrawn, so the new message shows up without a manual refresh. The rebuild clears every
    ''' node, so focus and selection in LstIncept are lost.
    ''' </summary>
    Private Sub ShowMsgPrompt(ByVal msgSendor As String, ByVal msgTopic As String, ByVal msgSendTime As String)
        Dim oMPrompt As New FrmMsgPrompt
        oMPrompt.MsgSendor = msgSendor
        oMPrompt.MsgSendtime = msgSendTime
        oMPrompt.MsgTopic = msgTopic
        Dim dlgReturn As DialogResult

        dlgReturn = oMPrompt.ShowDialog(Me)
        RefreshReceiveMsg()
        RefreshStatus()
    End Sub
#End Region
#Region "设置图标"
    ''' <summary>
    ''' 设置图标
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetFormIcon()
        ' Timer1_Tick calls this and then inverts isMessage, so each tick shows the other icon on
        ' both the window and the tray.
        If isMessage Then
            Me.Icon = ResourceComm.GetResourceICO("ICO_MESSAGELeft")
            NotifyIcon1.Icon = ResourceComm.GetResourceICO("ICO_MESSAGELeft")
        Else
            Me.Icon = ResourceComm.GetResourceICO("ICO_MESSAGE")
            NotifyIcon1.Icon = ResourceComm.GetResourceICO("ICO_MESSAGE")
        End If
    End Sub

#End Region
    ''' <summary>
    ''' When the user closes the window, it is only hidden to the tray and the close is cancelled.
    ''' Any other reason, such as Application.Exit from the menus or an Exit line, hides the tray
    ''' icon, stops the listener and, if trueClose is set, logs out and stops the presence timer.
    ''' </summary>
    Private Sub FrmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                Me.Hide()
                eventArgs.Cancel = True
            Else
                NotifyIcon1.Visible = False
                listener.Stop()
                If trueClose Then
                    Call UilCommFunc.UnLogin(LoginType.TiMessage)
                    '结束发送超时循环
                    sendMessageTimer.Dispose()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes are converted from pixels to twips so the fixed margins of 100, 50, 30 and 500 can be
    ''' subtracted in twips and then converted back. On Error Resume Next lets the remaining
    ''' assignments run if one of them fails.
    ''' </summary>
    Private Sub FrmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        On Error Resume Next
        With Me.Picture1
            .Top = Me.Toolbar1.Height
            .Left = 0
            .Width = TwipsToPixelsX(PixelsToTwipsX(Me.Width) - 100)
            .Height = TwipsToPixelsY(PixelsToTwipsY(Me.Height) - PixelsToTwipsY(.Top) - PixelsToTwipsY(Me.StatusInfo.Height) - 500)
        End With

        With Me.cmdSend
            .Top = 0
            .Left = 0
            .Width = TwipsToPixelsX(PixelsToTwipsX(Me.Picture1.Width) - 50)
        End With

        ' Two layouts. With the outbox showing, cmdIncept sits at the bottom of Picture1. With the
        ' inbox showing, it sits just under cmdSend. In both layouts the two lists get the same
        ' bounds, so toggling their visibility needs no resize.
        If LstSend.Visible Then
            With Me.cmdIncept
                .Top = TwipsToPixelsY(PixelsToTwipsY(Me.Picture1.Height) - PixelsToTwipsY(.Height) - 50)
                .Width = TwipsToPixelsX(PixelsToTwipsX(Me.Picture1.Width) - 50)
            End With
            With LstSend
                .Top = cmdSend.Height
                ' The height leaves room for two button heights plus 30 twips, and LstIncept's Top
                ' of twice cmdSend's height places it below both stacked buttons.
                .Height = TwipsToPixelsY(PixelsToTwipsY(Me.Picture1.Height) - PixelsToTwipsY(cmdSend.Height) * 2 - 30)
                .Width = TwipsToPixelsX(PixelsToTwipsX(Picture1.Width) - 30)
            End With
            With LstIncept
                .Top = TwipsToPixelsY(PixelsToTwipsY(cmdSend.Height) * 2)
                .Height = LstSend.Height
                .Width = LstSend.Width
            End With
        Else
            Me.cmdIncept.Top = cmdSend.Height
            Me.cmdIncept.Width = TwipsToPixelsX(PixelsToTwipsX(Me.Picture1.Width) - 50)

            With LstSend
                .Top = Me.cmdSend.Height
                .Height = TwipsToPixelsY(PixelsToTwipsY(Me.Picture1.Height) - PixelsToTwipsY(Me.cmdSend.Height) * 2 - 30)
                .Width = TwipsToPixelsX(PixelsToTwipsX(Me.Picture1.Width) - 30)
            End With

            With LstIncept
                .Top = TwipsToPixelsY(PixelsToTwipsY(cmdSend.Height) * 2)
                .Height = LstSend.Height
                .Width = LstSend.Width
            End With
        End If


    End Sub
#End Region
#Region "初始化列表"
    ''' <summary>
    ''' 初始化列表
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitLV()
        ' Both lists get five columns in the same order: topic, person, status, read time and send
        ' time. Delete, save and open read cells by index 0, 1, 2, 3 and 4 in that order, and
        ' AllowMove is set to False on most of the columns.
        Dim oColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
        LstIncept.Columns.Clear()
        oColumn = LstIncept.Columns.AddField(ResourceComm.GetResourceInfo("C_mesTopic")) ' "主题"
        oColumn.Name = "topic"
        oColumn.VisibleIndex = 1
        oColumn.OptionsColumn.AllowMove = False

        oColumn = LstIncept.Columns.AddField(ResourceComm.GetResourceInfo("C_send")) '"发送者"
        oColumn.Name = "sendor"
        oColumn.VisibleIndex = 2
        oColumn.OptionsColumn.AllowMove = False

        oColumn = LstIncept.Columns.AddField(ResourceComm.GetResourceInfo("C_mesStatus")) '"消息状态"
        oColumn.Name = "status"
        oColumn.VisibleIndex = 3
        oColumn.OptionsColumn.AllowMove = False

        oColumn = LstIncept.Columns.AddField(ResourceComm.GetResourceInfo("C_ReadTime")) '"阅读时间"
        oColumn.Name = "readtime"
        oColumn.VisibleIndex = 4
        oColumn.OptionsColumn.AllowMove = False

        oColumn = LstIncept.Columns.AddField(ResourceComm.GetResourceInfo("C_sendtime")) '"发送时间"
        oColumn.Name = "sendtime"
        oColumn.VisibleIndex = 5
        oColumn.OptionsColumn.AllowMove = False
        oColumn = LstSend.Columns.AddField(ResourceComm.GetResourceInfo("C_mesTopic")) ' "主题"
        oColumn.Name = "topic"
        oColumn.VisibleIndex = 1
        oColumn.OptionsColumn.AllowMove = False

        ' In the outbox this column holds the receiver's display name. SendMsgOpen and delete turn
        ' it back into an id with GetPsnId.
        oColumn = LstSend.Columns.AddField(ResourceComm.GetResourceInfo("C_receiver")) '"接收者"
        oColumn.Name = "sendor"
        oColumn.VisibleIndex = 2

        oColumn = LstSend.Columns.AddField(ResourceComm.GetResourceInfo("C_mesStatus")) '"消息状态"
        oColumn.Name = "status"
        oColumn.VisibleIndex = 3
        oColumn.OptionsColumn.AllowMove = False

        oColumn = LstSend.Columns.AddField(ResourceComm.GetResourceInfo("C_ReadTime"))  '"阅读时间"
        oColumn.Name = "readtime"
        oColumn.VisibleIndex = 4
        oColumn.OptionsColumn.AllowMove = False

        oColumn = LstSend.Columns.AddField(ResourceComm.GetResourceInfo("C_sendtime"))  '    "发送时间"
        oColumn.Name = "sendtime"
        oColumn.VisibleIndex = 5
        oColumn.OptionsColumn.AllowMove = False


    End Sub

    ''' <summary>
    ''' Only a double-click on a cell opens the message. Clicks on headers or empty space compute a
    ''' different hit type and do nothing.
    ''' </summary>
    Private Sub LstSend_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstSend.MouseDoubleClick
        Dim oHitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        oHitInfo = LstSend.CalcHitInfo(e.Location)
        If oHitInfo.HitInfoType = DevExpress.XtraTreeList.HitInfoType.Cell Then
            Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            oNode = LstSend.FocusedNode
            If oNode Is Nothing Then Exit Sub
            Call SendMsgOpen(oNode)
        End If
    End Sub
    ''' <summary>
    ''' The shared context menu is attached only when a node has focus. The outbox shows its New
    ''' item, while the inbox hides it.
    ''' </summary>
    Private Sub LstSend_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstSend.MouseUp
        Dim oNod As DevExpress.XtraTreeList.Nodes.TreeListNode

        oNod = Me.LstSend.FocusedNode
        If oNod Is Nothing Then
            Me.LstSend.ContextMenuStrip = Nothing
        Else
            Me.ToolStripMenuItemNew.Visible = True
            Me.LstSend.ContextMenuStrip = Me.ContextMenuStrip1

        End If
    End Sub

    Private Sub LstIncept_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstIncept.MouseDoubleClick
        Dim oHitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        oHitInfo = LstIncept.CalcHitInfo(e.Location)
        If oHitInfo.HitInfoType = DevExpress.XtraTreeList.HitInfoType.Cell Then
            Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            oNode = LstIncept.FocusedNode
            ' The two group root nodes are recognised by the Tag text set in RefreshReceiveMsg.
            ' They hold only a caption, so there is no message to open.
            If oNode Is Nothing OrElse oNode.Tag = "系统消息" OrElse oNode.Tag = "一般消息" Then Exit Sub
            Call ReceiveMsgOpen(oNode)
        End If
    End Sub
    Private Sub LstIncept_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstIncept.MouseUp
        Dim oNod As DevExpress.XtraTreeList.Nodes.TreeListNode

        oNod = Me.LstIncept.FocusedNode
        ' The group root nodes get no context menu, so delete, save and view are never offered for
        ' them.
        If oNod Is Nothing OrElse oNod.Tag = "系统消息" OrElse oNod.Tag = "一般消息" Then
            Me.LstIncept.ContextMenuStrip = Nothing
        Else
            Me.ToolStripMenuItemNew.Visible = False
            Me.LstIncept.ContextMenuStrip = Me.ContextMenuStrip1

        End If
    End Sub
#End Region
#Region "删除消息"
    ''' <summary>
    ''' After a confirmation, each selected row is deleted on the server through MessageCommFunc.
    ''' The rows are identified by topic (cell 0), the other party's id from the name in cell 1,
    ''' send time (cell 4) and the current user. No node is removed here; the lists are rebuilt
    ''' afterwards.
    ''' </summary>
    Public Sub mnupopdel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItemDel.Click
        If MsgBox(ResourceComm.GetResourceInfo("M_delete") & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Try
            With Me
                If isSend Then
                    If .LstSend.Nodes.Count > 0 Then
                        For i As Integer = .LstSend.Nodes.Count - 1 To 0 Step -1
                            If .LstSend.Nodes.Item(i).Selected Then
                                Dim topic As String = .LstSend.Nodes.Item(i).Item(0)
                                Dim receiver As String = Define.g_Person.GetPsnId(.LstSend.Nodes.Item(i).Item(1)) '接收者
                                Dim sendtime As String = .LstSend.Nodes.Item(i).Item(4)
                                Dim sender As String = Define.g_PdmSystem.CurUser

                                Call MessageCommFunc.DeleteSendMsg(sender, sendtime, topic, receiver)
                            End If
                        Next
                    End If
                    Call RefreshSendMsg()
                Else
                    Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    ' Index 1 is the general-messages root and index 0 is the system root,
                    ' following the append order in RefreshReceiveMsg. Only their children are
                    ' scanned, so a selected root is ignored. In this branch the current user is
                    ' the receiver, and the sender's id is looked up from cell 1.
                    oNode = LstIncept.Nodes.Item(1)

                    If oNode.Nodes.Count > 0 Then
                        For i As Integer = oNode.Nodes.Count - 1 To 0 Step -1
                            If oNode.Nodes.Item(i).Selected Then
                                Dim topic As String = oNode.Nodes.Item(i).Item(0)
                                Dim receiver As String = Define.g_PdmSystem.CurUser '接收者
                                Dim sendtime As String = oNode.Nodes.Item(i).Item(4)
                                Dim sender As String = Define.g_Person.GetPsnId(oNode.Nodes.Item(i).Item(1))

                                Call MessageCommFunc.DeleteReceiveMsg(sender, sendtime, topic, receiver)
                            End If
                        Next
                    End If
                    oNode = LstIncept.Nodes.Item(0)

                    If oNode.Nodes.Count > 0 Then
                        For i As Integer = oNode.Nodes.Count - 1 To 0 Step -1
                            If oNode.Nodes.Item(i).Selected Then
                                Dim topic As String = oNode.Nodes.Item(i).Item(0)
                                Dim receiver As String = Define.g_PdmSystem.CurUser '接收者
                                Dim sendtime As String = oNode.Nodes.Item(i).Item(4)
                                Dim sender As String = Define.g_Person.GetPsnId(oNode.Nodes.Item(i).Item(1))

                                Call MessageCommFunc.DeleteReceiveMsg(sender, sendtime, topic, receiver)
                            End If
                        Next
                    End If
                End If

                ' The inbox and status are always rebuilt. The outbox was already rebuilt in the
                ' sent-messages branch. If anything throws, the error is shown and all three are
                ' reloaded.
                Call RefreshReceiveMsg()
                Call RefreshStatus()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
            Call RefreshShow()
        End Try
    End Sub

#End Region
#Region "消息保存"
    ''' <summary>
    ''' Exports the focused message to a text file. In the outbox the sender is the current user,
    ''' and in the inbox it is the id looked up from cell 1. Sender, topic and send time then look
    ''' the message up again through GetMsgInfo.
    ''' </summary>
    Public Sub mnupopsave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolStripMenuItemSave.Click
        Dim sFilePath As String
        Dim msgInfo As Collection
        Dim sender As String
        Dim sendtime As String
        Dim topic As String
        Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        If isSend Then
            oNode = Me.LstSend.FocusedNode
            topic = oNode.Item(0)
            sendtime = oNode.Item(4)
            sender = Define.g_PdmSystem.CurUser
        Else
            oNode = Me.LstIncept.FocusedNode
            topic = oNode.Item(0)
            sendtime = oNode.Item(4)
            sender = Define.g_Person.GetPsnId(oNode.Item(1))
        End If

        sFilePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_saveMes"), "", ResourceComm.GetResourceInfo("M_sendCdlTxt"), Me.SaveFileDialogMsg, True)
        ' An empty or blank path, as returned when the dialog is cancelled, ends the export before
        ' the server is queried.
        If Trim(sFilePath) = "" Then Exit Sub

        msgInfo = MessageCommFunc.GetMsgInfo(sender, topic, sendtime) '得到附件名。

        ' The Collection is read by the keys msgAttch and msgInfo. If it comes back empty, no file
        ' is created.
        If msgInfo.Count > 0 Then

            ' Output mode creates or overwrites the file, using the fixed file number 1. Each
            ' block already ends with vbCrLf and PrintLine adds another newline, so a blank line
            ' separates the blocks.
            FileOpen(1, sFilePath, OpenMode.Output)

            Dim lines As String
            Dim str As String = ResourceComm.GetResourceInfo("M_mesInfor") & vbCrLf
            str = str & ResourceComm.GetResourceInfo("M_expDate") & DelCommFunc.DatNow & vbCrLf
            PrintLine(1, str)
            lines = ResourceComm.GetResourceInfo("C_send") & ":" & sender & vbCrLf
            lines = lines & ResourceComm.GetResourceInfo("C_sendtime") & ":" & sendtime & vbCrLf
            lines = lines & ResourceComm.GetResourceInfo("C_mesTopic") & ":" & topic & vbCrLf
            lines = lines & ResourceComm.GetResourceInfo("C_AnnexName") & ":" & msgInfo("msgAttch") & vbCrLf
            PrintLine(1, lines)
            PrintLine(1, "*********************************")
            lines = ResourceComm.GetResourceInfo("C_mesCont") & msgInfo("msgInfo") & vbCrLf
            PrintLine(1, lines)
            lines = vbCrLf & vbCrLf
            FileClose(1)
        End If
    End Sub
#End Region

#Region "MusicPlay"
    Private Sub MusicPlay()
        Dim wavFile As String
        ' The wave file is expected next to the executable, under the name notify.wav.
        wavFile = My.Application.Info.DirectoryPath() & "\notify.wav"
        Try
            PlaySound(wavFile, 0, &H20000)
        Catch ex As TypeLoadException
            Beep() '没有 winmm.dll 时（如 Mono）用提示音
        End Try
    End Sub
#End Region

#Region "New Info"
    ''' <summary>
    ''' FrmSend reports success by setting its Tag to "ok", and the receivers come back as
    ''' comma-separated ids. For example, "a,b," splits into {"a", "b", ""}, which gives three local
    ''' outbox rows marked unread with an empty read time. Only the second loop skips blank ids, so
    ''' just two notifications are sent.
    ''' </summary>
    Private Sub NewInfo()
        Dim sendmsg As New FrmSend
        Dim stopic As String
        Dim sinceptor As String
        Dim sendtime As String
        sendmsg.ShowDialog(Me)
        If sendmsg.Tag = "ok" Then
            stopic = sendmsg.SendMsgTopic
            sinceptor = sendmsg.SendMsgInceptor
            sendtime = sendmsg.SendMsgSendTime
            Dim inceptor() As String = Split(sinceptor, ",")
            For i As Integer = 0 To UBound(inceptor)
                Call AddSendMsgItem(New String() {stopic, Define.g_Person.GetPsnName(inceptor(i)), ResourceComm.GetResourceInfo("M_unRead"), "", sendtime})
            Next
            RefreshStatus()
            For i As Integer = 0 To UBound(inceptor)
                If Trim(inceptor(i)) <> "" Then
                    ' The notification joins current user, receiver, topic and send time with
                    ' "@@". It goes to the application server under LoginType.Message, not the
                    ' TiMessage port this window listens on.
                    Dim message As String = Define.g_PdmSystem.CurUser & "@@" & inceptor(i) & "@@" & stopic & "@@" & sendtime
                    Call SocketCommFunc.SendMessage(Define.g_PdmSystem.AppServer, LoginType.Message, message)
                End If
            Next
        End If
        ' The dialog was shown modally, so Close is called here once its values have been read.
        sendmsg.Close()

    End Sub
#End Region
#Region "设置状态提示"
    ''' <summary>
    ''' The status strip items are found by the names "user" and "status". The user part is
    ''' rewritten on every call, so it always shows the current user.
    ''' </summary>
    Private Sub SetStatuInfo(ByRef sContent As String)
        Me.StatusInfo.Items.Item("user").Text = ResourceComm.GetResourceInfo("M_current") & ResourceComm.GetResourceInfo("C_user") & "：" & Define.g_PdmSystem.CurUser
        Me.StatusInfo.Items.Item("status").Text = sContent
    End Sub
#End Region
    '接收框打开
    Private Sub cmdIncept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIncept.Click
        ' The test asks whether cmdIncept sits directly under cmdSend, which means the inbox is
        ' showing. If so, it moves to the bottom and the outbox is shown; otherwise the inbox
        ' comes back. This test compares twips, while CmdSend_Click compares pixels and leaves a
        ' 4-pixel gap.
        If PixelsToTwipsY(Me.cmdIncept.Top) = PixelsToTwipsY(Me.cmdSend.Height) Then
            Me.cmdIncept.Top = TwipsToPixelsY(PixelsToTwipsY(Me.Picture1.Height) - PixelsToTwipsY(Me.cmdSend.Height) - 50)
            Me.LstSend.Visible = True
            Me.LstIncept.Visible = False
        Else
            Me.cmdIncept.Top = Me.cmdSend.Height
            Me.LstSend.Visible = False
            Me.LstIncept.Visible = True
        End If
        isSend = Me.LstSend.Visible
        Call RefreshStatus()
    End Sub
    Private Sub CmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSend.Click
        If Me.cmdIncept.Top = Me.cmdSend.Height Then
            Me.cmdIncept.Top = Me.Picture1.Height - Me.cmdSend.Height - 4
            Me.LstSend.Visible = True
            Me.LstIncept.Visible = False
        Else
            Me.cmdIncept.Top = Me.cmdSend.Height
            Me.LstSend.Visible = False
            Me.LstIncept.Visible = True
        End If
        isSend = Me.LstSend.Visible
        Call RefreshStatus()
    End Sub
#Region "刷新发件箱"
    ''' <summary>
    ''' Every item in the Collection from GetSendMsg is used as a String() row in column order and
    ''' becomes a top-level node.
    ''' </summary>
    Private Sub RefreshSendMsg()
        LstSend.Nodes.Clear()
        Dim attr As Collection
        Dim oAttr() As String
        attr = MessageCommFunc.GetSendMsg()
        For Each oAttr In attr

            Call AddSendMsgItem(oAttr)

        Next
    End Sub
    ''' <summary>
    ''' The icon depends on whether cell 2 equals the localized unread text, so the status text must
    ''' match the resource M_unRead exactly.
    ''' </summary>
    Private Sub AddSendMsgItem(ByVal attr() As String)
        Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        oNode = Me.LstSend.AppendNode(attr, -1, 3, 3, 3)
        If attr(2) = ResourceComm.GetResourceInfo("M_unRead") Then
            oNode.ImageIndex = 3
        Else
            oNode.ImageIndex = 2
        End If
        oNode.SelectImageIndex = oNode.ImageIndex
    End Sub
#End Region
#Region "刷新收件箱"
    ''' <summary>
    ''' The roots are appended in a fixed order, system first (index 0) and general second (index
    ''' 1); delete relies on these positions. Each root's Tag is also the category passed to
    ''' GetReceiveMsg.
    ''' </summary>
    Private Sub RefreshReceiveMsg()
        LstIncept.Nodes.Clear()
        Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        oNode = LstIncept.AppendNode(New Object() {ResourceComm.GetResourceInfo("C_sysMessage")}, -1, 6, 6, 6)
        oNode.Tag = "系统消息"
        Call AddReceiveMsg(oNode)

        oNode = LstIncept.AppendNode(New Object() {ResourceComm.GetResourceInfo("C_genMessage")}, -1, 6, 6, 6)
        oNode.Tag = "一般消息"
        AddReceiveMsg(oNode)
    End Sub
    ''' <summary>
    ''' Rows returned for the category are appended as children of rootNode. The icon depends on
    ''' whether cell 2 equals the localized unread text.
    ''' </summary>
    Private Sub AddReceiveMsg(ByVal rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim attr As Collection
        Dim oAttr() As String
        attr = MessageCommFunc.GetReceiveMsg(rootNode.Tag)
        Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        For Each oAttr In attr
            oNode = LstIncept.AppendNode(oAttr, rootNode)
            If oAttr(2) = ResourceComm.GetResourceInfo("M_unRead") Then
                oNode.ImageIndex = 4
            Else
                oNode.ImageIndex = 2
            End If
            oNode.SelectImageIndex = oNode.ImageIndex
        Next
    End Sub
#End Region

#Region "还原主窗体"
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        OpenMain()
    End Sub
    ''' <summary>
    ''' Showing the window resets trueClose, so a later window close only hides it again.
    ''' </summary>
    Private Sub OpenMain()
        Me.Show()
        trueClose = False
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        Me.Activate()
    End Sub
#End Region
#Region "做消息闪烁"
    ''' <summary>
    ''' RefreshStatus enables this timer only when there is unread mail. The count is checked again
    ''' on each tick; at zero the icon stays as it is and the flag is not flipped.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim unreadCount As Integer = MessageCommFunc.GetDisReadReceiveMsgNumber()
        If unreadCount <= 0 Then
            Return
        End If
        SetFormIcon()
        isMessage = Not isMessage

    End Sub
#End Region
#Region "工具栏事件"
    Private Sub _Toolbar1_Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonNewMessage.Click, ToolStripMenuItemNew.Click
        Call NewInfo()
    End Sub
    Private Sub _Toolbar1_Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonRefresh.Click
        Call RefreshShow()
    End Sub
    ''' <summary>
    ''' Status is refreshed last because the outbox count it shows is read from LstSend's nodes,
    ''' which RefreshSendMsg has just rebuilt.
    ''' </summary>
    Private Sub RefreshShow()
        Call RefreshReceiveMsg()
        Call RefreshSendMsg()
        Call RefreshStatus()
    End Sub

    ''' <summary>
    ''' In the inbox view the status shows the server's total and unread counts; in the outbox view
    ''' it shows the number of top-level LstSend nodes. Timer1 runs exactly when the unread count is
    ''' at least 1. For example, 2 unread messages enable it, and 0 stops it.
    ''' </summary>
    Private Sub RefreshStatus()
        Dim recMessageNumber As Integer = MessageCommFunc.GetDisReadReceiveMsgNumber()
        If Me.LstIncept.Visible Then
            Call SetStatuInfo(ResourceComm.GetResourceInfo("M_recMesNum") & MessageCommFunc.GetReceiveMsgNumber() & " （" & recMessageNumber & ResourceComm.GetResourceInfo("M_tiao") & ResourceComm.GetResourceInfo("M_unRead") & "）") '"接收信息数:"
        Else
            Call SetStatuInfo(ResourceComm.GetResourceInfo("M_mesNum") & Me.LstSend.Nodes.Count) '"发送信息数:"
        End If
        If recMessageNumber < 1 Then
            Timer1.Enabled = False
        Else
            Timer1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Opens a sent message read-only. MsgSendor receives the receiver's id here, IsSend is True
    ''' and the label is relabelled as the receiver, and no read status is changed.
    ''' </summary>
    Private Sub SendMsgOpen(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)

        Dim stopic As String = node.Item(0) '主题
        Dim sinceptor As String = node.Item(1)
        Dim sendtime As String = node.Item(4)

        Dim oFrmincept As New FrmIncept
        oFrmincept.MsgSendor = Define.g_Person.GetPsnId(sinceptor)
        oFrmincept.MsgSendtime = sendtime
        oFrmincept.MsgTopic = stopic
        oFrmincept.IsSend = True
        oFrmincept.Label7.Text = ResourceComm.GetResourceInfo("C_receiver") & ":" '"收件人"
        oFrmincept.ShowDialog(Me)
        oFrmincept = Nothing
    End Sub
    ''' <summary>
    ''' After the dialog closes, a row still marked unread is reported as read to the server with
    ''' the current time. The node's status, read-time cell and icon are then updated in place
    ''' instead of rebuilding the list, and the counts are refreshed.
    ''' </summary>
    Private Sub ReceiveMsgOpen(ByRef node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim stopic As String = node.Item(0)
        Dim sinceptor As String = node.Item(1)
        Dim sendtime As String = node.Item(4)
        Dim sender As String = Define.g_Person.GetPsnId(sinceptor)


        Dim oFrmincept As New FrmIncept
        oFrmincept.MsgSendor = sender
        oFrmincept.MsgSendtime = sendtime
        oFrmincept.MsgTopic = stopic
        oFrmincept.IsSend = False
        oFrmincept.ShowDialog(Me)
        oFrmincept = Nothing
        If node.Item(2) = ResourceComm.GetResourceInfo("M_unRead") Then
            Dim readtime As String
            readtime = DelCommFunc.DatNow()
            MessageCommFunc.UpdateMsgServerStatus(Define.g_PdmSystem.CurUser, stopic, sender, sendtime, readtime)
            node.Item(2) = ResourceComm.GetResourceInfo("M_read")
            node.Item(3) = readtime
            node.ImageIndex = 2
            node.SelectImageIndex = node.ImageIndex
            Call RefreshStatus()
        End If
    End Sub

#Region "弹出菜单处理"
    ''' <summary>
    ''' trueClose is set before Application.Exit, so the FormClosing that follows logs out and
    ''' disposes the presence timer.
    ''' </summary>
    Private Sub ToolStripMenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemClose.Click
        If MsgBox(ResourceComm.GetResourceInfo("M_cloNotifyIcon"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            trueClose = True
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' View acts on the focused node of whichever list isSend names. The context menu is only
    ''' attached when that node exists.
    ''' </summary>
    Private Sub ToolStripMenuItemView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemView.Click
        If isSend Then
            SendMsgOpen(LstSend.FocusedNode)
        Else
            Call ReceiveMsgOpen(LstIncept.FocusedNode)
        End If
    End Sub

    ''' <summary>
    ''' The lists are reloaded only when the settings dialog returns OK.
    ''' </summary>
    Private Sub _Toolbar1_Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonMySet.Click, ToolStripMenuItemPsnSet.Click
        Dim oSet As New FrmSet
        Dim dlgR As DialogResult
        dlgR = oSet.ShowDialog(Me)
        If dlgR = DialogResult.OK Then
            RefreshShow()
        End If
    End Sub

    ''' <summary>
    ''' Shown without an owner and without waiting, so each click opens another management window.
    ''' </summary>
    Private Sub _Toolbar1_Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonMessageManage.Click, ToolStripMenuItemMsgManage.Click
        Dim oManager As New FrmMsgManage
        oManager.Show()
    End Sub

    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        OpenMain()
    End Sub

    ''' <summary>
    ''' Application.Exit runs FormClosing with trueClose set, which logs out. Application.Restart
    ''' then starts a new instance, and Kill ends the current process at once.
    ''' </summary>
    Private Sub ToolStripMenuItemLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemLogout.Click
        If MsgBox(ResourceComm.GetResourceInfo("M_Logout"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            trueClose = True
            Application.Exit()
            Application.Restart()

            Diagnostics.Process.GetCurrentProcess.Kill()

        End If
    End Sub
#End Region

#End Region

End Class

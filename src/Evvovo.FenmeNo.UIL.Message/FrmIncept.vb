Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports MSG = Evvovo.FenmeNo.BRL.Message

Friend Class FrmIncept
	Inherits CustomMsgForm
	''' <summary>
	''' These public fields must be set before the form is shown, because Load reads them to look up
	''' the message.
	''' </summary>
	Public MsgSendor As String 'the sendor of message
	Public MsgSendtime As String 'the sendtime of message
	Public MsgType As String 'the type of message
	Public MsgTopic As String 'the topic of message
	Public IsSend As Boolean 'whether the sendpsn is incept
	Private AttInfo As String '附件信息

	Private Sub CmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdBack.Click
		'when user click cmdback button,this procedure will be excuted
		'Purpose of this function is to reply to the MsgSend
		'=========================================================
		Dim strSendtime As String
		Dim strTopic As String
		Dim fSend As FrmSend

		Dim strMsg As String
		Dim strTmp As String
		Dim arrMsg() As String
		Dim intLoop As Integer
		fSend = New FrmSend
		'set form's caption
		fSend.Txttitle.Text = ResourceComm.GetResourceInfo("C_reply") & ":" & LbTopic.Text

		'set incept's name
		fSend.Txtpsn.Text = Define.g_Person.GetPsnName(Me.MsgSendor)
		'set incept's PsnNo
		fSend.SendMsgInceptor = Trim(Me.MsgSendor)

		' This window is closed after the dialog whether it was confirmed or cancelled.
		Me.Hide()

		fSend.ShowDialog(Me.Parent)
		'send message
		If fSend.Tag = "ok" Then
			strTopic = fSend.SendMsgTopic

			strMsg = fSend.SendMsgInceptor

			strTmp = Strings.Left(strMsg, Len(strMsg) - 1)

			' Together with the next replace this returns the original list, so "a,b" gives
			' "a','b", then "a,b", then {"a","b"}. Any apostrophe inside a recipient entry is also
			' removed.
			strTmp = Replace(strMsg, ",", "','")
			strSendtime = fSend.SendMsgSendTime

			strTmp = Replace(strTmp, "'", "")
			arrMsg = Split(strTmp, ",")

			' Each comma-separated element, including an empty one, gets its own message.
			For intLoop = 0 To UBound(arrMsg)

				' The format is CurUser@@recipient@@topic@@sendtime, and it is sent to the
				' application server with code LoginType.Message (11002). The sender is the current user, not the
				' original sender.
				strMsg = Define.g_PdmSystem.CurUser & "@@" & arrMsg(intLoop) & "@@" & strTopic & "@@" & strSendtime
				SocketCommFunc.SendMessage(Define.g_PdmSystem.AppServer, LoginType.Message, strMsg) 'send message
			Next intLoop
		End If
		fSend.Close()
		Me.Close()
	End Sub

	Private Sub CmdDownLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDownLoad.Click
		'when user click Cmdownload button, this procedure will be excuted
		'Purpose of this procedure is to download file to local disk
		'============================================================
		If IsSend Then
			MsgUilCommFunc.DownloadFile(Define.g_PdmSystem.CurUser, MsgTopic, MsgSendtime, Lbfilename.Text, CdlsrcSave)
		Else
			MsgUilCommFunc.DownloadFile(MsgSendor, MsgTopic, MsgSendtime, Lbfilename.Text, CdlsrcSave)
		End If
	End Sub

	Private Sub Cmdok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdok.Click
		'when user click Cmdok button,this procedure will be excuted
		'Purpose of this procedure is to close form 
		' ================================================
		Me.Close()
	End Sub

	Private Sub CmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSend.Click
		'when user click CmdSend button, this prodedure will be excuted
		'Purpose of this procedure is to transmit this message
		'==================================================
		Dim strSendtime As String
		Dim strTopic As String
		Dim strMsg As String
		Dim strTmp As String
		Dim arrMsg() As String
		Dim intLoop As Integer
		Dim fSend As FrmSend

		fSend = New FrmSend

		fSend.IsTransmit = False

		'set form's caption
		fSend.Txttitle.Text = ResourceComm.GetResourceInfo("C_transmit") & ":" & LbTopic.Text

		'set message Topic
		fSend.Txtcontent.Text = TxtMsg.Text
		' The forward body starts with the original sender and send time, then a blank line, then
		' the original text.
		fSend.Txtcontent.Text = ResourceComm.GetResourceInfo("M_forwardMes") & vbCrLf & ResourceComm.GetResourceInfo("M_omSender") & Trim(Lbsendpsn.Text) & vbCrLf & ResourceComm.GetResourceInfo("M_omsendTime") & Trim(Lbtime.Text) & vbCrLf & vbCrLf & TxtMsg.Text
		Me.Hide()
		fSend.ShowDialog(Me.Parent)


		If fSend.Tag = "ok" Then
			strTopic = fSend.SendMsgTopic

			strMsg = fSend.SendMsgInceptor

			strTmp = Strings.Left(strMsg, Len(strMsg) - 1)

			' This works the same way as in CmdBack_Click: "a,b" ends up as {"a","b"}.
			strTmp = Replace(strMsg, ",", "','")
			strSendtime = fSend.SendMsgSendTime

			strTmp = Replace(strTmp, "'", "")
			arrMsg = Split(strTmp, ",")

			For intLoop = 0 To UBound(arrMsg)
				strMsg = Define.g_PdmSystem.CurUser & "@@" & arrMsg(intLoop) & "@@" & strTopic & "@@" & strSendtime

				SocketCommFunc.SendMessage(Define.g_PdmSystem.AppServer, LoginType.Message, strMsg) 'send Message
			Next intLoop
		End If
		fSend.Close()
		Me.Close()

	End Sub


	Private Sub FrmIncept_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'when user load this form, this function will be excuted and make message values show Label
		'===============================================================
		Dim msgInfo As Collection

		InitText()

		'set incept
		Lbsendpsn.Text = Define.g_Person.GetPsnName(Me.MsgSendor)

		'set sendtime
		Lbtime.Text = Me.MsgSendtime

		'set msgtopic
		LbTopic.Text = Me.MsgTopic

		If IsSend Then
			msgInfo = MSG.MessageCommFunc.GetMsgInfo(Define.g_PdmSystem.CurUser, Me.MsgTopic, Me.MsgSendtime)
		Else
			msgInfo = MSG.MessageCommFunc.GetMsgInfo(Me.MsgSendor, Me.MsgTopic, Me.MsgSendtime)
		End If


		' With no record found, the labels keep their designer text, such as "msgtype".
		If msgInfo.Count > 0 Then
			'set msgInfo
			TxtMsg.Text = CStr(msgInfo.Item("msgInfo"))
			AttInfo = CStr(msgInfo.Item("msgAttch"))

			'set msgtype
			If msgInfo.Item("msgType") = "0" Then
				Lbtype.Text = ResourceComm.GetResourceInfo("C_generMessage")
				If AttInfo <> "" Then
					Lbfilename.Text = AttInfo
					CmdDownLoad.Enabled = True
				Else
					Lbfilename.Text = ""
					CmdDownLoad.Enabled = False
				End If
			ElseIf msgInfo.Item("msgType") = "2" Then
				Lbtype.Text = ResourceComm.GetResourceInfo("C_sysMessage")
				' System messages never offer a download, even when an attachment is recorded.
				CmdDownLoad.Enabled = False
			End If
		End If
		' A message the user sent cannot be replied to.
		If IsSend = False Then
			CmdBack.Visible = True
		Else
			CmdBack.Visible = False
		End If
		Call FrmIncept_Resize(Me, eventArgs) '字体缩放（Mono）在 Resize 之后又放大了各控件，按缩放后的大小再排一次
	End Sub

	Private Sub InitText()
		CmdBack.Text = ResourceComm.GetResourceInfo("C_reply") & "(&H)"
		CmdSend.Text = ResourceComm.GetResourceInfo("C_transmit") & "(&Z)"
		Cmdok.Text = ResourceComm.GetResourceInfo("C_Fix") & "(&O)"
		CmdDownLoad.Text = ResourceComm.GetResourceInfo("C_DownLoadAnnex")
		Label8.Text = ResourceComm.GetResourceInfo("C_sendtime") & ":"
		Label7.Text = ResourceComm.GetResourceInfo("C_send") & ":"
		Label2.Text = ResourceComm.GetResourceInfo("C_mesType") & ":"
		Label5.Text = ResourceComm.GetResourceInfo("C_mesAnnex") & ":"
		Label3.Text = ResourceComm.GetResourceInfo("C_mesCont") & ":"
		Label1.Text = ResourceComm.GetResourceInfo("C_mesTopic")

		Me.Text = ResourceComm.GetResourceInfo("T_broMes")
	End Sub

	Private Sub FrmIncept_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		'When Form is resized, then controls'size is changed according form's new size
		'===============================================================
		On Error Resume Next

		FraSend.Width = Me.Width - FraSend.Left - 10
		LbTopic.Width = FraSend.Left + FraSend.Width - LbTopic.Left
		TxtMsg.Width = FraSend.Width
		' The 66 leaves room below for the button row. For example, 444 - 124 - 66 gives 254.
		TxtMsg.Height = Me.Height - TxtMsg.Top - 66
		CmdSend.Left = TxtMsg.Left + TxtMsg.Width - CmdSend.Width
		CmdBack.Left = CmdSend.Left - CmdBack.Width - 7
		' The bottom row sits 7 px under the text box, and the buttons are right-aligned with 7 px
		' gaps.
		Label5.Top = TxtMsg.Top + TxtMsg.Height + 7
		Lbfilename.Top = Label5.Top
		Cmdok.Top = Label5.Top
		CmdDownLoad.Top = Label5.Top
		Cmdok.Left = TxtMsg.Left + TxtMsg.Width - Cmdok.Width
		CmdDownLoad.Left = Cmdok.Left - CmdDownLoad.Width - 7
	End Sub

End Class

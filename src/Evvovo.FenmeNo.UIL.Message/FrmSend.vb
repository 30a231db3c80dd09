' Composes a message and stores it: one info record with the topic, body and optional attachment
' name, then one server row for each receiver, all sharing one send time. Receivers come from
' SendMsgInceptor as preset by the caller. The receiver box is parsed for names or ids instead
' when the user has edited it or the preset is blank. On success the form fills SendMsgInceptor,
' SendMsgTopic and SendMsgSendTime, sets Tag to "ok" and returns OK.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Message
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' 新建、回复、转发消息：保存 MsgInfo、每个接收者一行 MsgServer 与附件；通知应用服务器由调用者做。
''' Tag 为 "ok" 时 SendMsgInceptor（以逗号分隔的用户代号）、SendMsgTopic、SendMsgSendTime 有效。
''' </summary>
Public Class FrmSend
    Inherits CustomMsgForm
    Public SendMsgInceptor As String = "" '接收者代号，回复时由调用者设置
    Public SendMsgTopic As String
    Public SendMsgSendTime As String
    Public IsTransmit As Boolean
    ''' <summary>
    ''' This holds the receiver text as shown at load. The send handler compares against it to
    ''' detect whether the user edited the box.
    ''' </summary>
    Private m_inceptorNames As String '调用者设置接收者时显示的名称

    Private Sub FrmSend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = ResourceComm.GetResourceInfo("C_mesTopic") & ":"
        Label2.Text = ResourceComm.GetResourceInfo("C_receiver") & ":"
        Label3.Text = ResourceComm.GetResourceInfo("C_mesCont") & ":"
        CmdAttach.Text = ResourceComm.GetResourceInfo("C_addAnnex")
        CmdSend.Text = ResourceComm.GetResourceInfo("M_sendSMes")
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfo("C_NewMessage")
        ' The caller must set Txtpsn and SendMsgInceptor before the form loads, because this line
        ' records the shown text at load time.
        m_inceptorNames = Txtpsn.Text
    End Sub

    Private Sub CmdAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAttach.Click
        If CdlsrcOpen.ShowDialog(Me) = DialogResult.OK Then Lbfilename.Text = CdlsrcOpen.FileName
    End Sub

    Private Sub CmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSend.Click
        Dim topic As String = Trim(Txttitle.Text)
        Dim inceptors As String = SendMsgInceptor
        If Txtpsn.Text <> m_inceptorNames Or Trim(inceptors) = "" Then
            '接收者按名称或代号输入，以逗号分隔
            inceptors = ""
            ' Full-width commas are turned into ASCII commas, so "a，b" splits the same way as
            ' "a,b". Blank entries are skipped.
            For Each entry As String In Split(Replace(Txtpsn.Text, "，", ","), ",")
                If Trim(entry) = "" Then Continue For
                ' An entry is looked up as a name first. If that fails, it is accepted as an id
                ' when GetPsnName finds a name for it.
                Dim psnId As String = Define.g_Person.GetPsnId(Trim(entry))
                If psnId = "" And Define.g_Person.GetPsnName(Trim(entry)) <> "" Then psnId = Trim(entry)
                ' The first unknown entry stops the send before anything is saved.
                If psnId = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("C_receiver") & ": " & entry & "?", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Ids are joined without spaces, so entries for a and b give "a,b". The loop below
                ' splits this string again.
                inceptors = inceptors & IIf(inceptors = "", "", ",") & psnId
            Next
        End If
        ' The topic is checked first, so the prompt names the topic when both the topic and the
        ' receivers are missing.
        If topic = "" Or inceptors = "" Then
            MsgBox(IIf(topic = "", ResourceComm.GetResourceInfo("C_mesTopic"), ResourceComm.GetResourceInfo("C_receiver")) & "?", MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            ' This one timestamp goes into the attachment key, the info record and every receiver
            ' row, which tie them together.
            Dim sendTime As String = DelCommFunc.DatNow()
            Dim attach As String = ""
            If Trim(Lbfilename.Text) <> "" Then
                '附件的键与 MsgUilCommFunc.DownloadFile、MessageCommFunc 删除时相同
                '上传按 Windows 路径取文件名（Mono 的对话框给出 "/" 路径，MONO_IOMAP 认 "\"）
                If Not BRL.FileService.FileLoadFromDB.File_UpLoadtoDB(Replace(Lbfilename.Text, "/", "\"), "msg~" & Define.g_PdmSystem.CurUser & "~*~" & topic & "~*~" & sendTime, "8888") Then
                    MsgBox(ResourceComm.GetResourceInfo("M_AnnexSendfail") & Lbfilename.Text, MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Only the file name is stored. Backslashes are turned into "/" so GetFileName
                ' finds the name under either separator, e.g. "C:\docs\a.txt" gives "a.txt".
                attach = IO.Path.GetFileName(Replace(Lbfilename.Text, "\", "/"))
            End If
            MessageCommFunc.SaveMsgInfo(topic, sendTime, "0", Txtcontent.Text, attach, Define.g_PdmSystem.CurUser)
            For Each psnId As String In Split(inceptors, ",")
                ' Each receiver gets its own row with the same sender, send time and topic.
                MessageCommFunc.SaveMsgServer(Define.g_PdmSystem.CurUser, sendTime, psnId, "1900-1-1", "0", topic, "0", Define.g_PdmSystem.Host, "0", "0")
            Next
            SendMsgInceptor = inceptors
            SendMsgTopic = topic
            SendMsgSendTime = sendTime
            ' The outputs and Tag are set only after every save has returned. An exception shows
            ' its message and leaves the form open.
            Me.Tag = "ok"
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

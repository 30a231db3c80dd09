' Static helpers for a user-to-user messaging feature. They read and write per-user display
' settings in the current-user registry and count and list the current user's received and sent
' messages, limited to the last MsgDays days. They also save new messages and mark messages read
' or deleted. Each message has one msgserver row per recipient, plus one msginfo row shared by all
' of them and keyed by sender, topic and time. Each side of a msgserver row sets its own deletion
' flag (delsend, delinceptor). A row is physically removed only once the other side has already
' flagged it. All SQL conditions are built by string concatenation, with SqlStr doubling single
' quotes in text values.
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class MessageCommFunc

    ''' <summary>
    ''' 消息类型
    ''' </summary>
    Public Const CommonMsgType As String = "一般消息"        '消息类型
    ''' <summary>
    ''' GetReceiveMsg treats every value other than CommonMsgType as a request for msgtype '2', so
    ''' SystemMsgType is not the only value that selects system messages.
    ''' </summary>
    Public Const SystemMsgType As String = "系统消息"        '消息类型
    ''' <summary>
    ''' 设置消息内容天数
    ''' </summary>
    Public Shared Property MsgDays() As Integer
        Get
            Try
                ''设置msgdays值在注册表里 HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM\ msgDays
                Return If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM", "msgDays", 3), 3)
            Catch ex As Exception
                Return 3
            End Try

        End Get
        Set(ByVal value As Integer)
            ' The value is saved as a registry string, not a DWORD, and the getter relies on
            ' implicit conversion to read it back as a number.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM", "msgDays", CStr(value), Microsoft.Win32.RegistryValueKind.String)
        End Set
    End Property


    ''' <summary>
    ''' 是否显示消息框
    ''' </summary>
    Public Shared Property ShowMsgBox() As Integer
        Get
            '设置msgBox值在注册表里 HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM\ msgBox   1表示显示,2表示不显示
            Try
                ' Same fallback pattern as MsgDays: a missing key, a missing value or a
                ' non-numeric value all give 1.
                Return If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM", "msgBox", 1), 1)
            Catch ex As Exception
                Return 1
            End Try
        End Get
        Set(ByVal value As Integer)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM", "msgBox", CStr(value), Microsoft.Win32.RegistryValueKind.String)
        End Set
    End Property

    ''' <summary>
    ''' 设置是否有消息声音提示,为1表示声音提示,2表示没有声音提示
    ''' </summary>
    Public Shared Property MsgVoice() As Integer
        Get
            Try
                ''通过注册表获取设置msgVoice值
                ''save in register \HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM\msgVoice 1表示有声音,2表示没有声音
                Return If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM", "msgVoice", 1), 1)
            Catch ex As Exception
                Return 1
            End Try

        End Get
        Set(ByVal value As Integer)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDMS\PDM", "msgVoice", CStr(value), Microsoft.Win32.RegistryValueKind.String)
        End Set
    End Property

    ''' <summary>
    ''' Held only in memory for the process and shared by all callers. Unlike the three
    ''' registry-backed settings, it is not persisted.
    ''' </summary>
    Private Shared m_msgPromptNumber As Integer

    Public Shared Property MsgPromptNumber() As Integer
        Get
            Return m_msgPromptNumber
        End Get
        Set(ByVal value As Integer)
            m_msgPromptNumber = value
        End Set
    End Property

    ''SQL文本中的单引号转义
    Private Shared Function SqlStr(ByVal value As String) As String
        ' Doubles each quote so a value can sit inside a quoted SQL literal. For example, O'Neil
        ' becomes O''Neil. Callers still add the surrounding quotes themselves.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' 取得收件人收件箱中未删除的消息个数
    ''' </summary>
    Public Shared Function GetReceiveMsgNumber() As Integer
        Dim msgSrv As New MessageServer()
        ' The cutoff date is Now minus MsgDays days, so with the default 3 only messages sent in
        ' the last 72 hours are counted. The date goes into the SQL text using its default string
        ' form.
        msgSrv.DbSelect("where inceptor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and delinceptor=0 and sendtime>'" & DateAdd("d", -MsgDays, Now) & "'")
        Return msgSrv.RecordCount
    End Function

    ''' <summary>
    ''' 取得收件人收件箱中未删除的未读消息个数
    ''' </summary>
    Public Shared Function GetDisReadReceiveMsgNumber() As Integer
        Dim msgSrv As New MessageServer()
        ' Identical to the previous query except for status = 0, the code StatusTranslate maps to
        ' unread.
        msgSrv.DbSelect("where inceptor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and status = 0 and delinceptor=0 and sendtime>'" & DateAdd("d", -MsgDays, Now) & "'")
        Return msgSrv.RecordCount
    End Function

    ''取得收件信息
    ''返回消息数组
    Public Shared Function GetReceiveMsg(ByVal msgType As String) As Collection
        Dim msgSrv As New MessageServer(), parmList() As String, i As Integer
        ' Common messages are msgtype '0' or '1' and everything else is '2'. Both branches exclude
        ' rows the recipient has flagged deleted and sort newest first.
        If msgType = CommonMsgType Then
            msgSrv.DbSelect("where inceptor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and (msgtype = '0' or msgtype = '1') and delinceptor=0 and sendtime>'" & DateAdd("d", -MsgDays, Now) & "' order by sendtime desc")
        Else
            msgSrv.DbSelect("where inceptor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and msgtype = '2'  and delinceptor=0 and sendtime>'" & DateAdd("d", -MsgDays, Now) & "' order by sendtime desc")
        End If
        GetReceiveMsg = New Collection
        If msgSrv.RecordCount > 0 Then
            ' Walks the selected rows with MoveNext. ReDim without Preserve allocates a fresh
            ' five-element array each pass, so every item added to the collection is a separate
            ' array.
            For i = 0 To msgSrv.RecordCount - 1
                ReDim parmList(4)
                parmList(0) = msgSrv.MsgTopic
                ' Slot 1 holds the sender's display name rather than the stored sender ID.
                parmList(1) = Define.g_Person.GetPsnName(msgSrv.Sendor)
                ' MsgStatus is converted with CInt, so a non-numeric stored status throws here.
                ' Codes other than 0, 1, 3 and 4 show as an empty string.
                parmList(2) = StatusTranslate(CInt(msgSrv.MsgStatus))
                parmList(3) = msgSrv.ReadTime
                If msgType = CommonMsgType Then
                    ' Common messages read SendTime(False) and system messages read
                    ' SendTime(True), so the fifth slot is taken differently per type.
                    parmList(4) = msgSrv.SendTime(False)
                Else
                    parmList(4) = msgSrv.SendTime(True)
                End If
                GetReceiveMsg.Add(parmList)
                msgSrv.MoveNext()
            Next
        End If
    End Function

    ''取得消息信息
    Public Shared Function GetMsgInfo(ByVal msgSendor As String, ByVal msgTopic As String, ByVal msgTime As String) As Collection
        Dim msgInfo As New MessageInfo()
        ' Sender, topic and time together identify the shared message body. If nothing matches,
        ' the caller gets an empty collection and must check its count before reading the keyed
        ' items.
        msgInfo.DbSelect("where MsgSendor='" & SqlStr(msgSendor) & "' and msgtopic='" & SqlStr(msgTopic) & "' and msgtime='" & SqlStr(msgTime) & "'")
        GetMsgInfo = New Collection()
        If msgInfo.RecordCount > 0 Then
            ' Only the current (first) matching record is read, under the keys msgInfo, msgAttch
            ' and msgType.
            GetMsgInfo.Add(msgInfo.MsgInfo, "msgInfo")
            GetMsgInfo.Add(msgInfo.MsgAttch, "msgAttch")
            GetMsgInfo.Add(msgInfo.MsgType, "msgType")
        End If
    End Function

    ''' <summary>
    ''' Lists the current user's outbox: only message types '0' and '1', skipping rows the sender
    ''' has flagged deleted. The slots match GetReceiveMsg except that slot 1 holds the recipient's
    ''' name.
    ''' </summary>
    Public Shared Function GetSendMsg() As Collection
        Dim msgSrv As New MessageServer(), parmList() As String, i As Integer
        msgSrv.DbSelect("where sendor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and (msgtype = '0' or msgtype = '1') and delsend=0 and sendtime>'" & DateAdd("d", -MsgDays, Now) & "' order by sendtime desc")
        GetSendMsg = New Collection
        If msgSrv.RecordCount > 0 Then
            For i = 0 To msgSrv.RecordCount - 1
                ReDim parmList(4)
                parmList(0) = msgSrv.MsgTopic
                parmList(1) = Define.g_Person.GetPsnName(msgSrv.Inceptor)
                parmList(2) = StatusTranslate(CInt(msgSrv.MsgStatus))
                parmList(3) = msgSrv.ReadTime
                parmList(4) = msgSrv.SendTime(False)
                GetSendMsg.Add(parmList)
                msgSrv.MoveNext()
            Next
        End If
    End Function

    ''将状态0,1,3,4转化为相应的含义,或相反
    Public Shared Function StatusTranslate(ByVal status As Integer) As String
        ' Code 2 has no mapping and yields an empty string, like any unknown code.
        Select Case status
            Case 0 : StatusTranslate = "未读"
            Case 1 : StatusTranslate = "已读"
            Case 3 : StatusTranslate = "未发"
            Case 4 : StatusTranslate = "已发"
            Case Else : StatusTranslate = ""
        End Select
    End Function

    ''' <summary>
    ''' Inverse of the Integer overload. For example, "已读" gives 1 and StatusTranslate(1) gives "已读"
    ''' back. Unrecognised text gives -1.
    ''' </summary>
    Public Shared Function StatusTranslate(ByVal status As String) As Integer
        Select Case status
            Case "未读" : StatusTranslate = 0
            Case "已读" : StatusTranslate = 1
            Case "未发" : StatusTranslate = 3
            Case "已发" : StatusTranslate = 4
            Case Else : StatusTranslate = -1
        End Select
    End Function

    ''保存消息信息
    Public Shared Sub SaveMsgInfo(ByVal msgTopic As String, ByVal msgTime As String, ByVal msgType As String, ByVal msgInfo As String, ByVal msgAttch As String, ByVal msgSendor As String)
        Try
            Dim msgInfoOb As New MessageInfo()
            ' The condition 1=2 matches no rows, giving an empty record set with the table's
            ' columns. AddNew appends one new record to it, and Update writes it.
            msgInfoOb.DbSelect("WHERE 1=2")
            msgInfoOb.AddNew()
            msgInfoOb.MsgTopic = msgTopic
            msgInfoOb.MsgType = msgType
            ' CDate throws on text it cannot parse as a date, and the exception reaches the caller
            ' through the Catch.
            msgInfoOb.MsgTime = CDate(msgTime)
            msgInfoOb.MsgInfo = msgInfo
            msgInfoOb.MsgAttch = msgAttch
            msgInfoOb.MsgSendor = msgSendor
            msgInfoOb.Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''保存消息服务信息
    Public Shared Sub SaveMsgServer(ByVal sendor As String, ByVal sendTime As String, ByVal inceptor As String, ByVal readTime As String, ByVal status As String, ByVal msgTopic As String, ByVal msgType As String, ByVal sendHost As String, ByVal delSend As String, ByVal delInceptor As String)
        Try
            Dim msgServerOb As New MessageServer()
            ' Same empty-select, AddNew and Update pattern as SaveMsgInfo, creating one msgserver
            ' row for a single recipient.
            msgServerOb.DbSelect("WHERE 1=2")
            msgServerOb.AddNew()
            msgServerOb.Sendor = sendor
            msgServerOb.SendTime(True) = sendTime
            msgServerOb.SendHost = sendHost
            msgServerOb.MsgStatus = status
            msgServerOb.MsgTopic = msgTopic
            msgServerOb.MsgType = msgType
            msgServerOb.ReadTime = readTime
            ' The deletion flags arrive as text and CInt throws if either is not numeric. 0 means
            ' not deleted, as the listing queries filter on delsend=0 and delinceptor=0.
            msgServerOb.DelInceptor = CInt(delInceptor)
            msgServerOb.DelSend = CInt(delSend)
            msgServerOb.Inceptor = inceptor
            msgServerOb.Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''由于得到某条消息，所以此函数用于更改消息状态
    Public Shared Sub UpdateMsgServerStatus(ByVal inceptor As String, ByVal msgTopic As String, ByVal sendor As String, ByVal sendTime As String, ByVal readTime As String)
        Try
            Dim msgSrv As New MessageServer()
            ' Recipient, topic, sender and send time locate that recipient's row. Its status is
            ' then set to "1", which StatusTranslate reads as read.
            msgSrv.DbSelect("where inceptor ='" & SqlStr(inceptor) & "' and MsgTopic='" & SqlStr(msgTopic) & "' and sendor='" & SqlStr(sendor) & "' and sendTime ='" & SqlStr(sendTime) & "'")
            If msgSrv.RecordCount > 0 Then
                msgSrv.ReadTime = readTime
                msgSrv.MsgStatus = "1"
            End If
            msgSrv.Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''删除己发消息
    Public Shared Sub DeleteSendMsg(ByVal sendor As String, ByVal sendTime As String, ByVal msgTopic As String, ByVal inceptor As String)
        Dim sql As String
        Dim msgSrv As New MessageServer(), msgRec As MessageServer
        ' Counts this message's rows across all recipients to decide how much can be removed.
        msgSrv.DbSelect("where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "'")
        ' With several recipients, only this recipient's row is touched. It is deleted outright if
        ' the recipient already flagged it, otherwise only its sender flag is set. The shared
        ' msginfo row and attachment are kept for the other rows.
        If msgSrv.RecordCount > 1 Then
            msgRec = New MessageServer()
            msgRec.DbSelect("where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "' and inceptor = '" & SqlStr(inceptor) & "'")
            If msgRec.DelInceptor = 1 Then
                sql = "delete from msgserver where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "' and inceptor = '" & SqlStr(inceptor) & "'"
                AccessDatabase.ExecuteNonQuery(sql)
            Else
                msgRec.DelSend = 1
                msgRec.Update()
            End If
        Else
            ' With a single row, a row the recipient has already deleted is removed along with its
            ' attachment and msginfo body. Otherwise it is only flagged as deleted by the sender.
            If msgSrv.DelInceptor = 1 Then
                ' The three deletes are placed between StartTransTasks and ExecuteTransTasks so
                ' they are handled together as one task.
                AccessDatabase.StartTransTasks()
                sql = "delete from msgserver where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "'"
                AccessDatabase.ExecuteNonQuery(sql)
                ' The attachment's file name joins sender, topic and send time with "~*~". For
                ' example, sender li, topic hi and time T give msg~li~*~hi~*~T.
                sql = "delete from binaryfiles where filename='msg~" & SqlStr(sendor) & "~*~" & SqlStr(msgTopic) & "~*~" & SqlStr(sendTime) & "' and docrevision='8888'"
                AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from msginfo where msgsendor='" & SqlStr(sendor) & "' and msgtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "'"
                AccessDatabase.ExecuteNonQuery(sql)
                AccessDatabase.ExecuteTransTasks()
            Else
                msgSrv.DelSend = 1
                msgSrv.Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of DeleteSendMsg for the recipient side: the roles of delsend and delinceptor are
    ''' swapped. A row is removed only if the sender already flagged it, and otherwise its recipient
    ''' flag is set.
    ''' </summary>
    Public Shared Sub DeleteReceiveMsg(ByVal sendor As String, ByVal sendTime As String, ByVal msgTopic As String, ByVal inceptor As String)
        Dim sql As String
        Dim msgSrv As New MessageServer(), msgRec As MessageServer
        msgSrv.DbSelect("where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "'")
        If msgSrv.RecordCount > 1 Then
            msgRec = New MessageServer()
            msgRec.DbSelect("where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "' and inceptor = '" & SqlStr(inceptor) & "'")
            If msgRec.DelSend = 1 Then
                sql = "delete from msgserver where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "' and inceptor = '" & SqlStr(inceptor) & "'"
                AccessDatabase.ExecuteNonQuery(sql)
            Else
                msgRec.DelInceptor = 1
                msgRec.Update()
            End If
        Else
            ' Last remaining row: if the sender already deleted it, the row, attachment and
            ' msginfo body go together. Otherwise only the recipient flag is set.
            If msgSrv.DelSend = 1 Then
                AccessDatabase.StartTransTasks()
                sql = "delete from msgserver where sendor='" & SqlStr(sendor) & "' and sendtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "'"
                AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from binaryfiles where filename='msg~" & SqlStr(sendor) & "~*~" & SqlStr(msgTopic) & "~*~" & SqlStr(sendTime) & "' and docrevision='8888'"
                AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from msginfo where msgsendor='" & SqlStr(sendor) & "' and msgtime='" & SqlStr(sendTime) & "' and  msgtopic='" & SqlStr(msgTopic) & "'"
                AccessDatabase.ExecuteNonQuery(sql)
                AccessDatabase.ExecuteTransTasks()
            Else
                msgSrv.DelInceptor = 1
                msgSrv.Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns both directions of the conversation between the current user and psn, sent after
    ''' sendTime and newest first. It ignores deletion flags and MsgDays. Each item is a Collection
    ''' keyed sendor, inceptor, msgTopic and sendTime.
    ''' </summary>
    Public Shared Function GetMyMsg(ByVal psn As String, ByVal sendTime As String) As Collection
        GetMyMsg = New Collection()
        Dim msgSrv As New MessageServer()
        ' The sendTime parameter is compared as quoted text in the SQL, unlike the computed cutoff
        ' dates used by the listing methods.
        msgSrv.DbSelect("where ((inceptor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and sendor='" & SqlStr(psn) & "') or " & _
               "(sendor ='" & SqlStr(Define.g_PdmSystem.CurUser) & "' and inceptor ='" & SqlStr(psn) & "'))  and sendtime>'" & SqlStr(sendTime) & "' order by sendtime desc")
        If msgSrv.RecordCount > 0 Then
            For i As Integer = 0 To msgSrv.RecordCount - 1
                Dim parmList As New Collection
                parmList.Add(msgSrv.Sendor, "sendor")
                parmList.Add(msgSrv.Inceptor, "inceptor")
                parmList.Add(msgSrv.MsgTopic, "msgTopic")
                parmList.Add(msgSrv.SendTime(False), "sendTime")
                GetMyMsg.Add(parmList)
                msgSrv.MoveNext()
            Next
        End If
    End Function
End Class

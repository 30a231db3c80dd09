' Lists the messages exchanged with one chosen person since a chosen date, and opens a message in
' a reading dialog on double-click. Load fills the person list from the global person table and
' sets the default start date from the configured number of message days. Query reloads the list
' from MessageCommFunc.GetMyMsg and keeps each message Collection in its item's Tag. The
' double-click handler reads that Tag back to fill FrmIncept, so a message can only be opened
' after a query has filled the list.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Message

''' <summary>
''' 消息管理：与一个人员往来的消息（MessageCommFunc.GetMyMsg，某时间之后），双击打开（FrmIncept）。
''' </summary>
Public Class FrmMsgManage
    Inherits CustomMsgForm
    Public WithEvents CboPsn As New ComboBox With {.Location = New Point(8, 8), .Width = 160, .DropDownStyle = ComboBoxStyle.DropDownList}
    Public WithEvents DtpSince As New DateTimePicker With {.Location = New Point(176, 8), .Width = 140}
    Public WithEvents CmdQuery As New Button With {.Location = New Point(324, 7), .Size = New Size(75, 23)}
    Public WithEvents LstMsg As New ListView With {.Location = New Point(8, 38), .Size = New Size(520, 300), .View = System.Windows.Forms.View.Details, .FullRowSelect = True, .MultiSelect = False, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}

    Public Sub New()
        ClientSize = New Size(536, 346)
        StartPosition = FormStartPosition.CenterScreen
        Controls.AddRange(New Control() {CboPsn, DtpSince, CmdQuery, LstMsg})
    End Sub

    Private Sub FrmMsgManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("T_mesManage")
        CmdQuery.Text = ResourceComm.GetResourceInfo("C_Query")
        LstMsg.Columns.Add(ResourceComm.GetResourceInfo("C_send"), 90)
        LstMsg.Columns.Add(ResourceComm.GetResourceInfo("C_receiver"), 90)
        LstMsg.Columns.Add(ResourceComm.GetResourceInfo("C_mesTopic"), 190)
        LstMsg.Columns.Add(ResourceComm.GetResourceInfo("C_sendtime"), 140)
        Dim psn(,) As String = Define.g_Person.ColPerson
        ' The loop starts at index 1 of the second dimension, so entry 0 is never listed. Row 0
        ' holds the id and row 1 the name, and entries with an empty id are skipped. Each item
        ' reads "id name", which the Query handler splits at the first space.
        For k As Integer = 1 To UBound(psn, 2)
            If psn(0, k) <> "" Then CboPsn.Items.Add(psn(0, k) & " " & psn(1, k))
        Next
        If CboPsn.Items.Count > 0 Then CboPsn.SelectedIndex = 0
        ' Today has no time part, so with MsgDays = 7 the start is midnight seven days ago.
        DtpSince.Value = Today.AddDays(-MessageCommFunc.MsgDays)
    End Sub

    Private Sub CmdQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdQuery.Click
        If CboPsn.SelectedItem Is Nothing Then Exit Sub
        ' The id is the text before the first space of the list item.
        Dim psnId As String = Split(CboPsn.SelectedItem.ToString, " ")(0)
        LstMsg.Items.Clear()
        ' The start date is passed as text with a 24-hour time, e.g. "2000-01-02 00:00:00".
        For Each msg As Collection In MessageCommFunc.GetMyMsg(psnId, DtpSince.Value.ToString("yyyy-MM-dd HH:mm:ss"))
            Dim item As ListViewItem = LstMsg.Items.Add(Define.g_Person.GetPsnName(msg("sendor")))
            item.SubItems.Add(Define.g_Person.GetPsnName(msg("inceptor")))
            item.SubItems.Add(msg("msgTopic"))
            item.SubItems.Add(msg("sendTime"))
            ' The whole Collection is kept so that the double-click handler needs no second query.
            item.Tag = msg
        Next
    End Sub

    Private Sub LstMsg_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstMsg.DoubleClick
        If LstMsg.SelectedItems.Count = 0 Then Exit Sub
        Dim msg As Collection = LstMsg.SelectedItems(0).Tag
        Dim oFrmincept As New FrmIncept
        ' The sender is compared with the current user regardless of case. If the user sent the
        ' message, the other party shown is the receiver; otherwise it is the sender.
        oFrmincept.IsSend = (LCase(msg("sendor")) = LCase(Define.g_PdmSystem.CurUser))
        oFrmincept.MsgSendor = IIf(oFrmincept.IsSend, msg("inceptor"), msg("sendor"))
        oFrmincept.MsgTopic = msg("msgTopic")
        oFrmincept.MsgSendtime = msg("sendTime")
        oFrmincept.ShowDialog(Me)
    End Sub
End Class

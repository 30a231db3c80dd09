' Sends a full-text search request to the application server over TCP and, based on a short
' numeric reply, fills or clears the result list. Button1 passes the search box text to
' SendFulSearch, which joins a fixed marker to it, encrypts the result and sends it as ASCII, then
' reads a single reply decoded as GB2312. The result rows themselves are not read from the socket:
' FillLv fetches them through a separate call and lists each one. Button2 closes the form.
Imports System.Text
Imports System.Net.Sockets
Imports System.IO
Imports Evvovo.FenmeNo.BRL.FullTxtSearch
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class FrmFulTxtSearch

    ''' <summary>
    ''' Only replies are decoded with this encoding; requests go out as the ASCII bytes of the
    ''' encrypted string.
    ''' </summary>
    Dim myEncoding As Encoding = Encoding.GetEncoding("gb2312")

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SendFulSearch(txtSearch.Text)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Function SendFulSearch(ByVal encryptString As String)
        Dim tempSocket As Socket = Nothing
        ' A VB upper bound of 10240 makes this 10241 bytes, and a single Receive reads at most
        ' that much.
        Dim recBuffer(10240) As Byte
        Dim retCount As Integer
        Dim sendCount As Integer
        Try
            tempSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            tempSocket.Connect(Define.g_PdmSystem.AppServer, 11030)
            ' The marker is joined to the search text before encryption, so it travels inside the
            ' encrypted payload.
            Dim sendBuffer() As Byte = Encoding.ASCII.GetBytes(StringCryptography.EncryptString("##**!@#$" & encryptString))
            sendCount = tempSocket.Send(sendBuffer)
            retCount = tempSocket.Receive(recBuffer)

            ' Only the retCount bytes actually received are decoded, so the buffer's unused zero
            ' bytes are ignored.
            Dim ret As String = myEncoding.GetString(recBuffer, 0, retCount)

            ' A reply of 1 means results are fetched separately and listed, and 0 clears the list.
            ' Any other number leaves the list unchanged, and non-numeric text throws into the
            ' Catch, which shows the error message.
            If ret = 1 Then
                FillLv()
            ElseIf ret = 0 Then
                lvSearch.Items.Clear()
            End If

            tempSocket.Shutdown(SocketShutdown.Both)
            tempSocket.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on both paths; on failure Shutdown was skipped, so this is the only Close the
            ' socket gets.
            If tempSocket IsNot Nothing Then
                tempSocket.Close()
            End If
        End Try
    End Function

    Private Sub FillLv()
        Dim tempRecord As New Collection
        Dim tempField As Collection
        Dim I As Integer
        tempRecord = FullTxtSearchCommFunc.GetSearchResult()
        lvSearch.Items.Clear()
        If tempRecord.Count > 0 Then
            For I = 1 To tempRecord.Count
                ' Collections are 1-based; each record is itself a collection whose first two
                ' fields are shown as number and file name.
                tempField = tempRecord(I)
                lvSearch.Items.Add("编号是:" & tempField(1).ToString + "       文件名是:" & tempField(2).ToString)
            Next
        End If
    End Sub

End Class

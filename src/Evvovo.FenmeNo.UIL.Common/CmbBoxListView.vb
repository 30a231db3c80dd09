' Fills a list with counter rows through BindDataTable, shows it under the control on cmdDrop, and
' copies the clicked row's CounterID into txtCounter.
Imports Evvovo.FenmeNo.DEL.Common.Data

''' <summary>
''' 计数器选择框: 文本框txtCounter显示所选计数器ID, 下拉列表列出FenmeNoCounter中的计数器.
''' </summary>
Public Class CmbBoxListView
    ''' <summary>
    ''' Built on the first drop click and reused afterwards; it is Nothing until then.
    ''' </summary>
    Private dropDown As ToolStripDropDown

    '从计数器表填充下拉列表
    Public Sub BindDataTable()
        lvCounter.Items.Clear()
        ' The list is cleared first, so repeated calls never duplicate rows.
        Dim reader As New BaseDataReader("select CounterID, CounterPrefix, Remark from FenmeNoCounter order by CounterID")
        While reader.Read()
            Dim item As ListViewItem = lvCounter.Items.Add(Trim(reader("CounterID").ToString))
            item.SubItems.Add(Trim(reader("CounterPrefix").ToString))
            item.SubItems.Add(Trim(reader("Remark").ToString))
        End While
        reader.Close()
    End Sub

    Private Sub cmdDrop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDrop.Click
        If dropDown Is Nothing Then
            dropDown = New ToolStripDropDown
            dropDown.Padding = Padding.Empty
            dropDown.Items.Add(New ToolStripControlHost(lvCounter) With {.Padding = Padding.Empty, .AutoSize = False, .Size = lvCounter.Size})
        End If
        ' Offsetting by Me.Height places the list just below the control.
        dropDown.Show(Me, 0, Me.Height)
    End Sub

    '选中的计数器ID写入文本框
    Private Sub lvCounter_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCounter.ItemActivate, lvCounter.Click
        ' Click is handled as well as ItemActivate, so one click selects and closes.
        If lvCounter.SelectedItems.Count > 0 Then
            txtCounter.Text = lvCounter.SelectedItems(0).Text
        End If
        If dropDown IsNot Nothing Then dropDown.Close()
    End Sub
End Class

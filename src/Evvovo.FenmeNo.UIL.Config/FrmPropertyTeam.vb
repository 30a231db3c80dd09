''' <summary>
''' Lets the user edit an ordered list of property teams in a ListView and write the whole list back
''' in one transaction. On load the list is filled from BrlPropertyTeam.GetAllTeam, each item
''' keeping its team id in Name behind an "ID" prefix and a second value in Tag, and the next id for
''' new items is read from GetTeamId. Add, delete and move buttons change only the on-screen list,
''' while txtName and CobNum edit the focused item's Text and Tag. Nothing is stored until Apply
''' deletes every team and recreates one per item in list order.
''' </summary>
Public Class FrmPropertyTeam

    ''' <summary>
    ''' Next id handed to an added item; it is incremented after each add, so items added in one
    ''' session get consecutive ids.
    ''' </summary>
    Private propertyTeamID As Long

    Private Sub InitPropertyTeam()
        Dim teamCol As Collection
        Dim teamInfo As String()
        teamCol = Evvovo.FenmeNo.BRL.Document.BrlPropertyTeam.GetAllTeam()
        Dim lvi As ListViewItem
        ' Each entry is a string array: element 0 is the id, element 1 the displayed name and
        ' element 2 the value kept in Tag.
        For Each teamInfo In teamCol
            lvi = LvPropertyTeam.Items.Add(teamInfo(1))
            lvi.Name = "ID" + teamInfo(0)
            lvi.Tag = teamInfo(2)
        Next
        ' Focusing an item does not select it, so the selection handler is called directly to fill
        ' txtName and CobNum for the first item.
        LvPropertyTeam.FocusedItem = LvPropertyTeam.Items(0)
        LvPropertyTeam_SelectedIndexChanged(LvPropertyTeam, New System.EventArgs)
    End Sub

    Private Sub FrmPropertyTeam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        Call InitPropertyTeam()
        propertyTeamID = Evvovo.FenmeNo.BRL.Document.BrlPropertyTeam.GetTeamId
    End Sub

    Private Sub InitText()
        cmdAdd.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_add")
        cmdDel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete")
        cmdUp.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_topmove")
        cmdDown.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_downmove")
        cmdCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel")
        cmdApply.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_application")
        GroupBox2.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_progroInfor")
        Label3.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_itemviewinfor")
        Label2.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_progrodev")
        Label1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_progroname") + ":"
        GroupBox1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_add")

        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("T_formprogrodef")
        Me.Icon = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceICO("ICO_SYSTEM")
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        If LvPropertyTeam.FocusedItem Is Nothing Then Return
        Dim lvi As ListViewItem
        Dim index As Integer
        ' The top item cannot move up. Otherwise, for example, the item at index 3 is removed and
        ' reinserted at 2, swapping places with the item above it.
        If LvPropertyTeam.FocusedItem.Index <> 0 Then
            index = LvPropertyTeam.FocusedItem.Index
            lvi = LvPropertyTeam.FocusedItem
            lvi.Remove()
            lvi = LvPropertyTeam.Items.Insert(index - 1, lvi)
            ' Refocusing the moved item lets repeated clicks keep moving the same item, and the
            ' handler call refreshes the edit fields.
            LvPropertyTeam.FocusedItem = lvi
            LvPropertyTeam_SelectedIndexChanged(LvPropertyTeam, New System.EventArgs)
        End If
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        If LvPropertyTeam.FocusedItem Is Nothing Then Return
        Dim lvi As ListViewItem
        Dim index As Integer
        ' Mirror of cmdUp: the last item cannot move down, and any other item is reinserted one
        ' position lower.
        If LvPropertyTeam.FocusedItem.Index <> LvPropertyTeam.Items.Count - 1 Then
            index = LvPropertyTeam.FocusedItem.Index
            lvi = LvPropertyTeam.FocusedItem
            lvi.Remove()
            lvi = LvPropertyTeam.Items.Insert(index + 1, lvi)
            LvPropertyTeam.FocusedItem = lvi
            LvPropertyTeam_SelectedIndexChanged(LvPropertyTeam, New System.EventArgs)
        End If
    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        If LvPropertyTeam.FocusedItem Is Nothing Then Return
        ' The item named "ID1000000001" is refused deletion and a message is shown instead.
        If LvPropertyTeam.FocusedItem.Name = "ID1000000001" Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_basepronotdel"), MsgBoxStyle.Information)
            Return
        End If
        Dim index As Integer
        index = LvPropertyTeam.FocusedItem.Index
        LvPropertyTeam.FocusedItem.Remove()
        ' After removal, the item now at index 0 is selected if the first item was deleted;
        ' otherwise the item that was above the deleted one is selected.
        If index = 0 Then
            LvPropertyTeam.Items(index).Selected = True
        Else
            LvPropertyTeam.Items(index - 1).Selected = True
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim lvi As ListViewItem
        ' The default name is a resource text plus the count plus one, so with 4 items the new
        ' item ends in 5. Its Tag starts as "1".
        lvi = LvPropertyTeam.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_propergroup") + CType(LvPropertyTeam.Items.Count + 1, String))
        lvi.Name = "ID" & propertyTeamID
        lvi.Tag = "1"
        lvi.Focused = True
        lvi.Selected = True
        propertyTeamID += 1
    End Sub

    Private Sub LvPropertyTeam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvPropertyTeam.SelectedIndexChanged
        If LvPropertyTeam.FocusedItem Is Nothing Then Return
        txtName.Text = LvPropertyTeam.FocusedItem.Text
        ' Tag.ToString relies on a Tag being set, which both loading and cmdAdd do.
        CobNum.Text = LvPropertyTeam.FocusedItem.Tag.ToString
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If LvPropertyTeam.FocusedItem Is Nothing Then Return
        ' Typing renames the focused item immediately. Filling txtName from the selection handler
        ' also lands here, writing back the same text.
        LvPropertyTeam.FocusedItem.Text = txtName.Text
    End Sub

    Private Sub CobNum_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CobNum.Leave
        If LvPropertyTeam.FocusedItem Is Nothing Then Return
        ' The Tag is updated only when focus leaves CobNum, not on every keystroke.
        LvPropertyTeam.FocusedItem.Tag = CobNum.Text
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Try
            ' DeleteAllTeam and every CreateTeam run inside one global transaction, so they commit
            ' or roll back together.
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.StartGlobalTransaction()
            Evvovo.FenmeNo.BRL.Document.BrlPropertyTeam.DeleteAllTeam()
            Dim j As Integer
            For j = 0 To LvPropertyTeam.Items.Count - 1
                ' Mid(Name, 3) strips the "ID" prefix, turning "ID1000000001" into "1000000001".
                ' The item's Index is passed as its position, so the order set with the move
                ' buttons is what gets saved.
                Evvovo.FenmeNo.BRL.Document.BrlPropertyTeam.CreateTeam(Mid(LvPropertyTeam.Items(j).Name, 3), LvPropertyTeam.Items(j).Text, LvPropertyTeam.Items(j).Index, LvPropertyTeam.Items(j).Tag.ToString)
            Next
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.CommitGlobalTransaction()
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_progroupdsucc"), MsgBoxStyle.Information)
        Catch ex As Exception
            ' Any exception rolls the transaction back and shows the exception message after the
            ' resource text.
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.RollbackGlobalTransaction()
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_progroupderror") + ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
End Class

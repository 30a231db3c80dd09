' Lets the user edit a list of property pages and, for each page, choose which property teams it
' shows and in what order. Load fills the team list, then the page list, whose item Name is "ID"
' plus the stored id and whose Tag holds a comma-separated list of team ids. Selecting a page
' checks its teams and moves them to the top, and leaving the team list writes the checked teams
' back into the focused page's Tag. Nothing is stored until Apply, which replaces all saved pages
' with the list contents inside one transaction.
Imports Evvovo.FenmeNo.Common.Resource

Public Class FrmPropertyPage
    ''' <summary>
    ''' Id given to the next page created by Add; it starts from GetPageId after loading and goes up
    ''' by one for each added page.
    ''' </summary>
    Private propertyPageID As Long

    Private Sub FrmPropertyPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitText()
        ' Teams must be loaded before pages, because InitPropertyPage runs the selection handler,
        ' which checks and reorders team items.
        InitPropertyTeam()
        InitPropertyPage()
        propertyPageID = BRL.Document.BrlPropertyPage.GetPageId
    End Sub

    Private Sub InitText()
        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("C_propageList")
        Me.cmdAdd.Text = ResourceComm.GetResourceInfo("C_add")
        Me.cmdDel.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.cmdPageUp.Text = ResourceComm.GetResourceInfo("C_topmove")
        Me.cmdPageDown.Text = ResourceComm.GetResourceInfo("C_downmove")
        Me.GroupBox2.Text = ResourceComm.GetResourceInfo("C_propageinfor")
        Me.cmdTeamUp.Text = ResourceComm.GetResourceInfo("C_topmove")
        Me.cmdTeamDown.Text = ResourceComm.GetResourceInfo("C_downmove")
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_progrolist")
        Me.Label1.Text = ResourceComm.GetResourceInfo("C_propagename")
        Me.cmdApply.Text = ResourceComm.GetResourceInfo("C_application")
        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfo("T_formpropagedef")
        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
    End Sub

    Private Sub InitPropertyPage()
        Dim col As Collection = BRL.Document.BrlPropertyPage.GetAllPage
        Dim pageinfo() As String
        Dim lvi As ListViewItem
        ' Each element is a string array: index 0 is the id, 1 the display name and 2 the
        ' comma-separated team ids.
        For Each pageinfo In col
            lvi = Me.LvPropertyPage.Items.Add(pageinfo(1))
            lvi.Name = "ID" & pageinfo(0)
            lvi.Tag = pageinfo(2)
        Next
        ' Needs at least one page from GetAllPage; it calls the handler directly so the name box
        ' and team checks match the first page.
        Me.LvPropertyPage.FocusedItem = LvPropertyPage.Items(0)
        Me.LvPropertyPage_SelectedIndexChanged(Me.LvPropertyPage, New EventArgs)
    End Sub

    Private Sub InitPropertyTeam()
        Dim col As Collection = BRL.Document.BrlPropertyTeam.GetAllTeam
        Dim teaminfo() As String
        Dim lvi As ListViewItem
        For Each teaminfo In col
            lvi = Me.LvPropertyTeam.Items.Add(teaminfo(1))
            ' Team items carry only a name and text, with no Tag.
            lvi.Name = "ID" & teaminfo(0)
        Next
    End Sub

    Private Sub LvPropertyPage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvPropertyPage.SelectedIndexChanged
        If Me.LvPropertyPage.FocusedItem Is Nothing Then Exit Sub

        Me.txtName.Text = Me.LvPropertyPage.FocusedItem.Text
        ' For example, a Tag of "3,7" selects the teams named ID3 and ID7.
        Dim teamids() As String = Split(Trim(Me.LvPropertyPage.FocusedItem.Tag.ToString), ",")

        Dim i, j, insertIndex As Integer
        Dim itemName, itemText As String

        For i = 0 To Me.LvPropertyTeam.Items.Count - 1
            ' Clear every check first so checks left over from the previously selected page do not
            ' remain.
            Me.LvPropertyTeam.Items(i).Checked = False
        Next

        For i = 0 To UBound(teamids)
            For j = 0 To Me.LvPropertyTeam.Items.Count - 1
                If Me.LvPropertyTeam.Items(j).Name = "ID" & teamids(i) Then
                    itemName = Me.LvPropertyTeam.Items(j).Name
                    itemText = Me.LvPropertyTeam.Items(j).Text
                    ' Re-inserting by text creates a new item, so its Name and check must be
                    ' restored. Because insertIndex advances, the page's teams end up at positions
                    ' 0, 1, … in Tag order, and the other teams follow unchecked in their previous
                    ' relative order.
                    Me.LvPropertyTeam.Items.RemoveAt(j)
                    Me.LvPropertyTeam.Items.Insert(insertIndex, itemText)
                    Me.LvPropertyTeam.Items(insertIndex).Name = itemName
                    Me.LvPropertyTeam.Items(insertIndex).Checked = True
                    insertIndex += 1
                End If
            Next
        Next
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' In VB, + binds tighter than &, so with three pages already listed the default name is
        ' the resource text followed by 4.
        Dim lvi As ListViewItem = Me.LvPropertyPage.Items.Add(ResourceComm.GetResourceInfo("M_Page") & Me.LvPropertyPage.Items.Count + 1)
        lvi.Name = "ID" & propertyPageID
        lvi.Tag = ""
        ' Focusing the new item makes the name box and the team Leave handler act on it.
        lvi.Focused = True
        lvi.Selected = True
        propertyPageID += 1
    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        If Me.LvPropertyPage.FocusedItem Is Nothing Then Exit Sub
        ' The item with this Name cannot be deleted.
        If Me.LvPropertyPage.FocusedItem.Name = "ID1000000001" Then
            MsgBox(ResourceComm.GetResourceInfo("M_basepropagenotdel"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim index As Integer = Me.LvPropertyPage.FocusedItem.Index
        Me.LvPropertyPage.FocusedItem.Remove()
        ' After removal, the item now at the same position is selected if the first item was
        ' removed; otherwise the one just above is selected.
        If index = 0 Then
            LvPropertyPage.Items(index).Selected = True
        Else
            LvPropertyPage.Items(index - 1).Selected = True
        End If
    End Sub

    Private Sub cmdPageUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPageUp.Click
        If Me.LvPropertyPage.FocusedItem Is Nothing Then Exit Sub

        Dim lvi As ListViewItem
        If Me.LvPropertyPage.FocusedItem.Index <> 0 Then
            Dim index As Integer = Me.LvPropertyPage.FocusedItem.Index
            lvi = Me.LvPropertyPage.FocusedItem
            lvi.Remove()
            lvi = Me.LvPropertyPage.Items.Insert(index - 1, lvi)
            ' Insert returns the moved item; focus is restored, and the handler refreshes the name
            ' box and team checks.
            Me.LvPropertyPage.FocusedItem = lvi
            Me.LvPropertyPage_SelectedIndexChanged(Me.LvPropertyPage, New EventArgs)
        End If
    End Sub

    Private Sub cmdPageDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPageDown.Click
        If Me.LvPropertyPage.FocusedItem Is Nothing Then Exit Sub

        Dim lvi As ListViewItem
        If Me.LvPropertyPage.FocusedItem.Index <> Me.LvPropertyPage.Items.Count - 1 Then
            Dim index As Integer = Me.LvPropertyPage.FocusedItem.Index
            lvi = Me.LvPropertyPage.FocusedItem
            lvi.Remove()
            lvi = Me.LvPropertyPage.Items.Insert(index + 1, lvi)
            Me.LvPropertyPage.FocusedItem = lvi
            Me.LvPropertyPage_SelectedIndexChanged(Me.LvPropertyPage, New EventArgs)
        End If
    End Sub

    Private Sub cmdTeamUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeamUp.Click
        If Me.LvPropertyTeam.FocusedItem Is Nothing Then Exit Sub

        Dim lvi As ListViewItem
        If Me.LvPropertyTeam.FocusedItem.Index <> 0 Then
            Dim index As Integer = Me.LvPropertyTeam.FocusedItem.Index
            lvi = Me.LvPropertyTeam.FocusedItem
            lvi.Remove()
            lvi = Me.LvPropertyTeam.Items.Insert(index - 1, lvi)
            ' Moving a team keeps its check, and the new order reaches the page Tag only when the
            ' team list loses focus.
            lvi.Focused = True
        End If
    End Sub

    Private Sub cmdTeamDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTeamDown.Click
        If Me.LvPropertyTeam.FocusedItem Is Nothing Then Exit Sub

        Dim lvi As ListViewItem
        If Me.LvPropertyTeam.FocusedItem.Index <> Me.LvPropertyTeam.Items.Count - 1 Then
            Dim index As Integer = Me.LvPropertyTeam.FocusedItem.Index
            lvi = Me.LvPropertyTeam.FocusedItem
            lvi.Remove()
            lvi = Me.LvPropertyTeam.Items.Insert(index + 1, lvi)
            lvi.Focused = True
        End If
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If Me.LvPropertyPage.FocusedItem Is Nothing Then Exit Sub
        ' Typing renames the focused page immediately; this also runs when the selection handler
        ' fills the box, writing the same text back.
        Me.LvPropertyPage.FocusedItem.Text = txtName.Text
    End Sub

    Private Sub LvPropertyTeam_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LvPropertyTeam.Leave
        Dim i As Integer
        Dim teamIds As String = ""
        For i = 0 To Me.LvPropertyTeam.Items.Count - 1
            If Me.LvPropertyTeam.Items(i).Checked = True Then
                ' Mid(..., 3) drops the "ID" prefix, and ids are added in the current list order,
                ' for example checked ID3 then ID7 gives "3,7,".
                teamIds = teamIds & Mid(Me.LvPropertyTeam.Items(i).Name, 3) & ","
            End If
        Next
        ' Removes the trailing comma; if nothing is checked, the Tag is set to an empty string.
        If teamIds <> "" Then teamIds = Microsoft.VisualBasic.Left(teamIds, Len(teamIds) - 1)
        ' Leaving the team list is the only point where team choices are stored on a page.
        Me.LvPropertyPage.FocusedItem.Tag = teamIds
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing without Apply discards every edit, since nothing is written to storage before
        ' then.
        Me.Close()
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim i As Integer
        Try
            ' Deleting all pages and recreating them in one global transaction means any exception
            ' rolls back to the previously stored pages.
            DEL.Common.AccessDatabase.StartGlobalTransaction()
            BRL.Document.BrlPropertyPage.DeleteAllPage()
            For i = 0 To Me.LvPropertyPage.Items.Count - 1
                ' Each page is saved with its id taken from the Name, its display text, its list
                ' position as order, and its Tag as the team ids.
                BRL.Document.BrlPropertyPage.CreatePage(Mid(Me.LvPropertyPage.Items(i).Name, 3), Me.LvPropertyPage.Items(i).Text, Me.LvPropertyPage.Items(i).Index, Me.LvPropertyPage.Items(i).Tag.ToString)
            Next
            DEL.Common.AccessDatabase.CommitGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_propageupdsucc"), MsgBoxStyle.Information)
        Catch ex As Exception
            DEL.Common.AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_propageupdfail") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

End Class

' Lets the user edit which people belong to one role by moving entries between two list boxes and
' then saving the result. On load, every person not flagged "-1" is listed in lstSou, and the
' role's current members are moved into lstDes. The buttons and double-clicks only shift rows
' between the lists and do not touch the database. Each row is a user serial padded with spaces to
' a fixed column, followed by the name, and saving parses the serial back out of that text. OK
' replaces the role's membership inside one transaction, writes a log entry and closes the form.
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.Common.Resource ' 资源语言引用
Imports Evvovo.FenmeNo.Common.Declare  ' C++ DLL声明
Imports Evvovo.FenmeNo.BRL.GlobalDefine ' 全局数据定义 
Imports Evvovo.FenmeNo.DEL.User  ' User 描述层
Imports Evvovo.FenmeNo.BRL.User  ' User 业务逻辑层
Imports Evvovo.FenmeNo.BRL.Common ' 公共函数
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmAddUserToRole
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it to fetch the current members and
    ''' OK uses it as the role whose membership is replaced; roleName only goes into the log entry.
    ''' </summary>
    Public roleId As String
    Public roleName As String

    ''' <summary>
    ''' Walks from the last row down so that RemoveAt never shifts a row that has not yet been
    ''' visited; each selected row with text is moved to lstDes.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        For i As Integer = lstSou.Items.Count - 1 To 0 Step -1
            If lstSou.GetSelected(i) = True Then
                Dim PsnInfo As String = VB6.GetItemString(lstSou, i)
                If Len(PsnInfo) > 0 Then
                    lstDes.Items.Add(PsnInfo)
                    lstSou.Items.RemoveAt(i)
                End If
            End If
        Next
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mirror of cmdAdd_Click that moves selected rows back to lstSou, again walking backwards so
    ''' that removals keep the remaining indices valid.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        For i As Integer = lstDes.Items.Count - 1 To 0 Step -1
            If lstDes.GetSelected(i) = True Then
                Dim PsnInfo As String = VB6.GetItemString(lstDes, i)
                If Len(PsnInfo) > 0 Then
                    lstSou.Items.Add(PsnInfo)
                    lstDes.Items.RemoveAt(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Commits lstDes as the role's full membership: the existing relations for roleId are deleted
    ''' and one relation is created per listed serial, all queued between StartTransTasks and
    ''' ExecuteTransTasks so they run as one batch.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim coluser As Collection
        coluser = UserCommFunc.GetRoleUser(roleId)

        Dim i, k, j As Integer

        Dim funRole As FunRole
        Dim newUser As String = ""
        Dim usersn As String
        For i = 0 To lstDes.Items.Count - 1
            k = InStr(1, VB6.GetItemString(lstDes, i), "    ", CompareMethod.Binary)
            usersn = Mid(VB6.GetItemString(lstDes, i), 1, k - 1)
            For j = 1 To coluser.Count
                If LCase(Trim(coluser.Item(j).ToString())) = LCase(Trim(usersn)) Then
                    '已存在
                End If
            Next j
            newUser = newUser & "&&&&&" & usersn
        Next i

        For i = 1 To coluser.Count
            For j = 0 To lstDes.Items.Count - 1
                k = InStr(1, VB6.GetItemString(lstDes, j), "    ", CompareMethod.Binary)
                usersn = Mid(VB6.GetItemString(lstDes, j), 1, k - 1)
                If LCase(Trim(coluser.Item(i).ToString())) = LCase(Trim(usersn)) Then
                End If
            Next j
            newUser = newUser & "&&&&&" & coluser.Item(i).ToString()
        Next
        newUser = Mid(newUser, 6)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        AccessDatabase.StartTransTasks()

        ' Deleting first means users moved back to lstSou lose the role, and the loop below then
        ' leaves exactly the listed users attached.
        funRole = New FunRole
        funRole.ObjectTwo = roleId
        funRole.DeleteRoleUser()

        For i = 0 To lstDes.Items.Count
            If VB6.GetItemString(lstDes, i) <> "" Then
                ' Padding guarantees at least four spaces after the serial, so the first
                ' four-space run marks its end; for example "ab12" gets twelve spaces, InStr
                ' returns 5, and Mid takes the four characters "ab12".
                k = InStr(1, VB6.GetItemString(lstDes, i), "    ", CompareMethod.Binary)
                usersn = Mid(VB6.GetItemString(lstDes, i), 1, k - 1)

                funRole.ObjectOne = usersn
                funRole.CreateRelation()
            End If
        Next

        AccessDatabase.ExecuteTransTasks()

        ' Runs only after ExecuteTransTasks returns, recording the role, the current user and the
        ' host.
        BrlCommFunc.SaveToLog(roleId, roleName, ResourceComm.GetResourceInfo("M_role"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_eraddUser"), True, Define.g_PdmSystem.Host)

        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Close()
    End Sub

    ''' <summary>
    ''' InitPsn clears both lists, so it must run before InitRolePsn, which fills lstDes and prunes
    ''' lstSou.
    ''' </summary>
    Private Sub FrmAddUserToRole_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()

        InitPsn()
        InitRolePsn(roleId)
        InitText()
    End Sub

    Private Sub InitText()
        cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        sou.Text = ResourceComm.GetResourceInfo("C_sou") + ":"
        des.Text = ResourceComm.GetResourceInfo("C_des") + ":"
        Me.Text = ResourceComm.GetResourceInfo("C_editrole")
        Me.Icon = ResourceComm.GetResourceICO("ICO_PDMUser")
    End Sub

    ''' <summary>
    ''' Reads the person table column by column: row 0 is the serial, row 1 the name, and row 2 a
    ''' status where "-1" excludes the person; index 0 of the second dimension is skipped.
    ''' </summary>
    Private Sub InitPsn()
        Dim PsnInfo As String
        Dim lenPsn As Integer
        Dim i As Integer

        lstSou.Items.Clear()
        lstDes.Items.Clear()

        Dim tmPerson(,) As String = Define.g_Person.ColPerson
        PsnInfo = ""
        For i = 1 To UBound(tmPerson, 2)
            If tmPerson(2, i) = "-1" Then  '过滤停训者
            Else
                lenPsn = Len(tmPerson(0, i))
                ' Serials up to 12 characters are padded to a 16-character column (a 5-character
                ' serial gets 11 spaces), while longer ones get just four spaces, which keeps the
                ' separator that cmdOk_Click searches for.
                If lenPsn > 12 Then
                    PsnInfo = tmPerson(0, i) & Space(4) & tmPerson(1, i)
                Else
                    PsnInfo = tmPerson(0, i) & Space(16 - lenPsn) & tmPerson(1, i)
                End If
                lstSou.Items.Add(PsnInfo)
            End If
        Next

        lstSou.Refresh()
    End Sub

    ''' <summary>
    ''' Removes a member's row from lstSou only when its text matches exactly; when no row matches,
    ''' for example for a person filtered out by InitPsn, the member shows only in lstDes.
    ''' </summary>
    Private Sub InitRolePsn(ByRef roleId As String)
        Dim coluser As Collection
        ' 取初始值
        coluser = UserCommFunc.GetRoleUser(roleId)
        If coluser.Count > 0 Then
            Dim strUserSn As String
            Dim lenUserSN As Integer
            Dim PsnInfo As String
            Dim i As Integer
            Dim j As Integer
            For i = 1 To coluser.Count
                strUserSn = coluser.Item(i).ToString()
                lenUserSN = Len(strUserSn)
                If lenUserSN > 12 Then
                    PsnInfo = strUserSn & Space(4) & Define.g_Person.GetPsnName(strUserSn)
                Else
                    PsnInfo = strUserSn & Space(16 - lenUserSN) & Define.g_Person.GetPsnName(strUserSn)
                End If
                lstDes.Items.Add(PsnInfo)

                ' Exit For stops at the first match, so at most one lstSou row is removed per
                ' member.
                For j = 0 To lstSou.Items.Count - 1
                    If lstSou.Items.Item(j).ToString() = PsnInfo Then
                        lstSou.Items.RemoveAt(j)
                        Exit For
                    End If
                Next
            Next i
        End If

        lstSou.Refresh()
        lstDes.Refresh()
    End Sub


    ''' <summary>
    ''' Moves the row at SelectedIndex, the first selected one, to lstSou; a blank row is left in
    ''' place.
    ''' </summary>
    Private Sub lstDes_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDes.DoubleClick
        If lstDes.SelectedItems.Count > 0 Then
            Dim index As Integer = lstDes.SelectedIndex
            Dim psnInfo As String = VB6.GetItemString(lstDes, index)
            If psnInfo = "" Then Exit Sub

            lstSou.Items.Add(psnInfo)
            lstDes.Items.RemoveAt(index)
        End If
    End Sub

    ''' <summary>
    ''' Same as lstDes_DoubleClick, but in the other direction.
    ''' </summary>
    Private Sub lstSou_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSou.DoubleClick
        If lstSou.SelectedItems.Count > 0 Then
            Dim index As Integer = lstSou.SelectedIndex
            Dim psnInfo As String = VB6.GetItemString(lstSou, index)
            If psnInfo = "" Then Exit Sub

            lstDes.Items.Add(psnInfo)
            lstSou.Items.RemoveAt(index)
        End If
    End Sub
End Class

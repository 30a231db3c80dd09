' A form for defining roles and which menu entries each role may use. On load it lists the roles,
' loads every main menu into mainMenus and every sub-menu into menuX, then marks the menus stored
' for the focused role. The two checked lists edit these shared flags: mainMenus row 3 holds each
' main menu's flag, and MenuItem.Checked holds each sub-menu's flag. Saving deletes the role's
' stored relations and writes one "mainId,subId" relation for each checked sub-menu under a
' flagged main menu. Toolbar buttons and context-menu items open the dialogs that add, edit and
' delete roles, change a role's staff, and set advanced rights.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmRoleDef
	Inherits CustomForm
    ''' <summary>
    ''' Class id passed to ColProperties and FrmProperty; it selects the role property set used for
    ''' the list columns and the role dialogs.
    ''' </summary>
    Const clsidFRL As String = "frl"
    ''' <summary>
    ''' Holds every sub-menu item. Its indexes start at 1, as InitSubMenu's loop shows, and subIndex
    ''' stores positions in this collection.
    ''' </summary>
    Dim menuX As New Menu                   '菜单类
    ''' <summary>
    ''' Columns start at 1. Row 1 is the main menu id, row 2 its display text, and row 3 its
    ''' selected flag. The flag is stored as the string form of a Boolean and read back with CBool.
    ''' </summary>
    Dim mainMenus(,) As String                
    ''' <summary>
    ''' Maps a sub-menu list position plus one to its position in menuX; slot 0 is not used.
    ''' </summary>
    Dim subIndex() As Integer               '下标
    ''' <summary>
    ''' Declared WithEvents so the dialog's ProOkClick updates the role list through
    ''' frmProperty_proOkClick.
    ''' </summary>
    Private WithEvents frmProperty As FrmProperty

#Region "Windows 窗体函数 "
    Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        Dim mainMenuId As String, rMenuId As String
        Dim isSysAdmin As Boolean           '设置权限的角色是否是系统管理员角色

        ' First pass: look for the checked mnuSecurityRoleDefine item under a flagged main menu
        ' whose id is "mnuresponsibility" (compared in lower case). If it is found, the role keeps
        ' that right and the RoleDefineRight check below is skipped.
        For i As Integer = 1 To UBound(mainMenus, 2)
            If CBool(mainMenus(3, i)) Then
                mainMenuId = mainMenus(1, i)
                If LCase(mainMenuId) = "mnuresponsibility" Then
                    For Each item As MenuItem In menuX
                        If item.MenuParID = mainMenuId And item.Checked AndAlso item.MenuID = "mnuSecurityRoleDefine" Then
                            isSysAdmin = True
                            Exit For
                        End If
                    Next
                End If
            End If
            ' This leaves the outer loop once the right is found; the inner Exit For only leaves
            ' the menu scan.
            If isSysAdmin Then Exit For
        Next
        If Not isSysAdmin Then
            ' RoleDefineRight gets the focused role's id. A result of -1 or -2 shows the matching
            ' message and stops before any stored relation is touched.
            Dim count As Integer = UserCommFunc.RoleDefineRight(lvFunRole.FocusedItem.Text)

            If count = -1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_roleAuthori") + "，" + vbCrLf + ResourceComm.GetResourceInfo("M_sysRunmustdef") + "！", MsgBoxStyle.Information, Nothing)
                Exit Sub
            ElseIf count = -2 Then
                MsgBox(ResourceComm.GetResourceInfo("M_desiroleAuthori") + "，" + vbCrLf + ResourceComm.GetResourceInfo("M_sysRunnotCancel") + "！", MsgBoxStyle.Information, Nothing)
                Exit Sub
            End If
        End If
        Dim obj As FunRoleRel = New FunRoleRel
        obj.ObjectOne = lvFunRole.FocusedItem.Text
        ' All existing relations for the role are deleted first, so after the loop below the
        ' stored set is exactly what is checked now.
        obj.DelFunRoleIdMainSubId()

        ' Only main menus whose flag is set are scanned. A checked sub-menu under an unflagged
        ' main menu is not written.
        For i As Integer = 1 To UBound(mainMenus, 2)
            If CBool(mainMenus(3, i)) Then
                mainMenuId = mainMenus(1, i)
                For Each item As MenuItem In menuX
                    If item.MenuParID = mainMenuId And item.Checked Then
                        rMenuId = item.MenuID
                        ' The stored relation has the form "mainId,subId", which is the format
                        ' InitSelectedFun matches with MenuParID & "," & MenuID.
                        obj.ObjectTwo = Trim(mainMenuId) + "," + Trim(rMenuId)
                        obj.CreateRelation()
                    End If
                Next
            End If
        Next
        ' Disabled after saving; any later check change or main-menu click enables it again.
        cmdApply.Enabled = False
    End Sub

    ''' <summary>
    ''' Order matters here. InitAllMenu fills mainMenus and menuX, and FillLvFunRole sets the focused
    ''' role; InitSelectedFun needs both before the menu lists are built.
    ''' </summary>
    Private Sub frmRoleDef_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        '居中显示
        Me.CenterToScreen()
        InitText()
        InilvFunRole()
        FillLvFunRole()
        InitAllMenu()
        InitSelectedFun()
        InitMainMenu()
        ' Expects mainMenus to hold at least one main menu.
        InitSubMenu(mainMenus(1, 1))
        EnabledButton()
        ' GetRepower fills this array for the current user. Unless the user is "sa", an upper
        ' bound other than 0 locks the menu frame and the save button.
        Dim mAccessRepower() As PDMGlobal.AccessRepower
        g_RightClass.GetRepower(mAccessRepower, "all", g_PdmSystem.CurUser, "")
        If g_PdmSystem.CurUser <> "sa" And UBound(mAccessRepower) <> 0 Then
            Frame2.Enabled = False
            cmdApply.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Sets toolbar, frame, button and context-menu captions and toolbar icons from resource
    ''' strings. The role menu items reuse the toolbar caption keys.
    ''' </summary>
    Private Sub InitText()
        AddToolStripButton.Text = ResourceComm.GetResourceInfo("C_New")
        EditToolStripButton.Text = ResourceComm.GetResourceInfo("C_update")
        DeleteToolStripButton.Text = ResourceComm.GetResourceInfo("C_delete")
        ChangePSNToolStripButton.Text = ResourceComm.GetResourceInfo("C_adj") + ResourceComm.GetResourceInfo("M_staff")           '调整人员
        ToolStripButton1.Text = ResourceComm.GetResourceInfo("C_Senior") '高级
        ExitToolStripButton.Text = ResourceComm.GetResourceInfo("C_exit")       '退出

        Frame1.Text = ResourceComm.GetResourceInfo("M_role") + ResourceComm.GetResourceInfo("C_list") '角色列表
        Frame2.Text = ResourceComm.GetResourceInfo("C_menuSet")
        cmdApply.Text = ResourceComm.GetResourceInfo("C_save") + "(&S)"
        TextBox2.Text = ResourceComm.GetResourceInfo("C_sysSubMenu")
        TextBox1.Text = ResourceComm.GetResourceInfo("C_sysMainMenu") '系统主菜单
        AddRoleToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_New")
        EditRoleDefToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_update")
        DelRoleToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_delete")
        ChangePSNToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_adj") + ResourceComm.GetResourceInfo("M_staff")
        Me.Text = ResourceComm.GetResourceInfo("M_role") + ResourceComm.GetResourceInfo("C_define") '角色定义

        AddToolStripButton.Image = ResourceComm.GetResourceImage("ICO_RoleAdd")
        EditToolStripButton.Image = ResourceComm.GetResourceImage("ICO_OrganizationUpdate")
        DeleteToolStripButton.Image = ResourceComm.GetResourceImage("ICO_Delete")
        ChangePSNToolStripButton.Image = ResourceComm.GetResourceImage("ICO_OrganizationChange")
        ToolStripButton1.Image = ResourceComm.GetResourceImage("ICO_Setup")
        ExitToolStripButton.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
    ''' <summary>
    ''' Builds one column per property of the role class, each 1800 twips wide, and then applies the
    ''' column widths saved under this form's name. Column order follows the property order, and
    ''' FillLvFunRole fills the cells by column Name.
    ''' </summary>
    Private Sub InilvFunRole()
        Dim obj As New ColProperties
        Dim objClsProperty As ClassProperty
        obj.ClsId = clsidFRL
        obj.ClassprosInitialize()
        lvFunRole.Columns.Clear()

        For Each objClsProperty In obj
            '列表隐藏密码字段以及“状态”字段
            If (Not objClsProperty.IsPassword() AndAlso LCase(Trim(objClsProperty.Name)) <> "status") Then
                lvFunRole.Columns.Add(objClsProperty.Name, objClsProperty.PdmAlias, CInt(TwipsToPixelsX(1800)), HorizontalAlignment.Left, "")
            End If
        Next
        ' 设 置 控 件 的 列 宽
        UilCommFunc.LvGetColumnWidth(lvFunRole, Me.Name)
    End Sub
    Private Sub InitAllMenu()
        ' GetMainMenuItem fills mainMenus. Only when it returns True is menuX replaced by a new
        ' Menu that loads the sub-menu items.
        If (menuX.GetMainMenuItem(mainMenus) = True) Then
            menuX = New Menu
            menuX.GetSubMenuItem()
        End If
    End Sub
    ''' <summary>
    ''' Lists the sub-menus of one main menu in menuX order. It rebuilds subIndex as it goes and
    ''' copies each item's Checked flag into the list.
    ''' </summary>
    Private Sub InitSubMenu(ByVal mainMenuId As String)
        Dim anItem As MenuItem
        Dim menuIndex As Integer
        Dim firstIndex As Integer
        lstSubMenu.Items.Clear()

        firstIndex = 1
        For menuIndex = firstIndex To menuX.Count
            anItem = menuX.Item(menuIndex)
            If anItem.MenuParID = mainMenuId Then
                ' When security is not configured, the mnuSecuritySet entry is left out of the
                ' list, so it gets no subIndex slot and cannot be checked here.
                If Not g_FunctionConfig.HasSecurity And anItem.MenuID = "mnuSecuritySet" Then
                    Continue For
                End If
                lstSubMenu.Items.Add(anItem.MenuName)
                ' The array grows by one slot for each added entry, so the slot number equals the
                ' list count. Example: if menuX items 3 and 7 belong to this main menu,
                ' subIndex(1)=3 and subIndex(2)=7.
                ReDim Preserve subIndex(lstSubMenu.Items.Count)		  '动态数组下标
                subIndex(lstSubMenu.Items.Count) = menuIndex				  '记录索引
                If anItem.Checked Then
                    lstSubMenu.SetItemChecked(lstSubMenu.Items.Count - 1, True) '选中
                End If
            End If
        Next
        ' Selecting index 0 needs at least one listed sub-menu.
        lstSubMenu.SelectedIndex = 0
    End Sub
    
    Private Sub frmRoleDef_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' 保 存 控 件 的 列 宽
        UilCommFunc.LvSaveColumnWidth(lvFunRole, Me.Name)
    End Sub

    Private Sub frmRoleDef_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' With On Error Resume Next, a line that raises an error while sizing is skipped and the
        ' next line still runs.
        On Error Resume Next
        TextBox1.Width = Frame2.Width - 10
        lstMainMenu.Width = TextBox1.Width
        ' The two lists share the frame height minus 100, half each, stacked as header, main list,
        ' header, sub list, then the save button 10 pixels below.
        lstMainMenu.Height = CInt((Frame2.Height - 100) / 2)
        TextBox2.Top = lstMainMenu.Top + lstMainMenu.Height
        TextBox2.Width = TextBox1.Width
        lstSubMenu.Top = TextBox2.Top + TextBox2.Height
        lstSubMenu.Width = TextBox1.Width
        lstSubMenu.Height = lstMainMenu.Height
        cmdApply.Left = Frame2.Width - 80
        cmdApply.Top = lstSubMenu.Top + lstSubMenu.Height + 10
    End Sub

#Region "刷新FunRole列表"
    Private Sub FillLvFunRole()
        Dim obj As New FunRole
        Dim i As Integer
        Dim item As System.Windows.Forms.ListViewItem
        Dim prop As New ColProperties
        Dim objClsProperty As ClassProperty
        Dim roleId As Object
        prop.ClsId = clsidFRL
        prop.ClassprosInitialize()

        ' LoadAllId loads the role ids. Each id is then read into prop, and its values fill one
        ' row.
        obj.LoadAllId()
        For Each roleId In obj
            prop.GetObj(roleId.ToString())
            ' Column 0 shows the "id" value as the item text. The loop fills columns 1 to Count-1
            ' by column Name; with 3 columns, i runs 0 and 1 and fills columns 1 and 2.
            item = lvFunRole.Items.Add(prop.Item("id").Value.ToString, 0)
            For i = 0 To (lvFunRole.Columns.Count - 2)
                objClsProperty = prop.Item(lvFunRole.Columns(i + 1).Name)
                ' Properties whose DataType contains "datetime" are formatted as yyyy-MM-dd
                ' HH:mm:ss. Database nulls become an empty string before formatting.
                If InStr(1, objClsProperty.DataType, "datetime") > 0 Then
                    item.SubItems.Add(Format(IIf(IsDBNull(objClsProperty.Value), "", objClsProperty.Value), "yyyy-MM-dd HH:mm:ss"))
                Else
                    item.SubItems.Add(CStr(IIf(IsDBNull(objClsProperty.Value), "", objClsProperty.Value)))
                End If

            Next
        Next
        ' The first role is focused and selected, so InitSelectedFun and the toolbar actions have
        ' a role to work on.
        If (lvFunRole.Items.Count > 0) Then
            lvFunRole.FocusedItem = lvFunRole.Items.Item(0)
            lvFunRole.FocusedItem.Selected = True
        End If

    End Sub
    ''' <summary>
    ''' Runs when the property dialog confirms. An edit rewrites the cells of the focused row; an
    ''' add appends a row built the same way as in FillLvFunRole, then selects and focuses it.
    ''' </summary>
    Private Sub frmProperty_proOkClick() Handles frmProperty.ProOkClick
        Dim i As Integer
        Dim item As System.Windows.Forms.ListViewItem
        If (frmProperty.Operation = PDMGlobal.OpType.Edit) Then
            ' 更 新
            If (lvFunRole.FocusedItem IsNot Nothing) Then
                For i = 0 To lvFunRole.Columns.Count - 2
                    lvFunRole.FocusedItem.SubItems(1 + i).Text = IIf(IsDBNull(frmProperty.InObj.Item(lvFunRole.Columns(1 + i).Name).Value), "", frmProperty.InObj.Item(lvFunRole.Columns(1 + i).Name).Value).ToString()
                Next i
            End If

        ElseIf (frmProperty.Operation = PDMGlobal.OpType.Add) Then
            ' 追 加
            item = lvFunRole.Items.Add((frmProperty.InObj.Item("id").Value).ToString, 0)
            For i = 0 To lvFunRole.Columns.Count - 2
                item.SubItems.Add((IIf(IsDBNull(frmProperty.InObj.Item(lvFunRole.Columns(1 + i).Name).Value), "", frmProperty.InObj.Item(lvFunRole.Columns(1 + i).Name).Value)).ToString)
            Next i

            item.Selected = True
            item.Focused = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds all check flags from the relations stored for the focused role. mainMenus flags and
    ''' menuX checks are cleared first, so an empty role list or no stored relations leaves nothing
    ''' checked.
    ''' </summary>
    Private Sub InitSelectedFun()
        Dim role As FunRoleRel
        Dim rstList() As String
        Dim i As Integer
        Dim j As Integer
        Dim anItem As MenuItem

        ' All main-menu flags are cleared before the stored relations are applied, so a role with
        ' no relations ends with nothing flagged.
        For i = 1 To UBound(mainMenus, 2)
            mainMenus(3, i) = False
        Next i

        InitSubMenu(mainMenus(1, 1))

        For Each anItem In menuX
            anItem.Checked = False
        Next

        role = New FunRoleRel
        If lvFunRole.Items.Count > 0 Then
            role.ObjectOne = lvFunRole.FocusedItem.Text

            ' GetTwoObject returns the role's stored "mainId,subId" strings, read here from index
            ' 1 upward. Each match checks the sub-menu and flags its parent main menu.
            If (role.GetTwoObject(rstList) = True) Then
                For i = 1 To UBound(rstList)
                    For Each anItem In menuX
                        If (anItem.MenuParID & "," & anItem.MenuID) = rstList(i) Then
                            anItem.Checked = True


                            For j = 1 To UBound(mainMenus, 2)
                                If mainMenus(1, j) = anItem.MenuParID Then
                                    ' The scan stops at the first matching main menu that is
                                    ' already flagged; otherwise it sets the flag and keeps
                                    ' scanning.
                                    If CBool(mainMenus(3, j)) Then
                                        Exit For
                                    Else
                                        mainMenus(3, j) = True
                                    End If
                                End If
                            Next j
                        End If

                    Next

                Next

            End If

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the main-menu list from mainMenus row 2 and checks the entries flagged in row 3.
    ''' List position i-1 matches column i.
    ''' </summary>
    Private Sub InitMainMenu()
        lstMainMenu.Items.Clear()
        For i As Integer = 1 To UBound(mainMenus, 2)
            lstMainMenu.Items.Add(mainMenus(2, i))
            If CBool(mainMenus(3, i)) Then
                ' Setting a check raises lstMainmenu_ItemCheck, which writes the same True back to
                ' mainMenus.
                lstMainMenu.SetItemChecked(i - 1, True)
            End If
        Next
        lstMainMenu.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' All five role actions, including save, are enabled only while at least one role is listed.
    ''' </summary>
    Private Sub EnabledButton()
        If lvFunRole.Items.Count > 0 Then
            AddToolStripButton.Enabled = True
            DeleteToolStripButton.Enabled = True
            EditToolStripButton.Enabled = True
            ChangePSNToolStripButton.Enabled = True
            cmdApply.Enabled = True
        Else
            AddToolStripButton.Enabled = False
            DeleteToolStripButton.Enabled = False
            EditToolStripButton.Enabled = False
            ' With no roles, the staff button is disabled too. It is re-enabled here when
            ' roles exist.
            ChangePSNToolStripButton.Enabled = False
            cmdApply.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Switching roles reloads the flags from storage, so unsaved check changes for the previous
    ''' role are dropped. The sub list then shows the first main menu.
    ''' </summary>
    Private Sub lvFunRole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFunRole.Click
        InitSelectedFun()
        InitMainMenu()
        InitSubMenu(mainMenus(1, 1))
    End Sub

    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the property dialog in Add mode with the empty role property set. The new row is added
    ''' by frmProperty_proOkClick while the dialog is open, and the field is cleared after it
    ''' closes.
    ''' </summary>
    Private Sub AddToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripButton.Click
        Me.Cursor = Cursors.WaitCursor
        frmProperty = New FrmProperty
        frmProperty.InObj.ClsId = clsidFRL
        frmProperty.InObj.ClassprosInitialize()
        frmProperty.Operation = PDMGlobal.OpType.Add
        frmProperty.Text = ResourceComm.GetResourceInfo("M_role") + ResourceComm.GetResourceInfo("C_property")
        Me.Cursor = Cursors.Default
        frmProperty.ShowDialog()
        frmProperty = Nothing
        EnabledButton()
    End Sub

    ''' <summary>
    ''' Passes the trimmed id and the column 1 text of the focused role to the staff dialog.
    ''' </summary>
    Private Sub ChangePSNToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePSNToolStripButton.Click
        Dim frmNew As New FrmAddUserToRole
        With frmNew
            .roleId = Trim(lvFunRole.FocusedItem.Text)
            .roleName = Trim(lvFunRole.FocusedItem.SubItems(1).Text)
            .ShowDialog()
        End With
    End Sub

    Private Sub DeleteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click
        Dim i As Integer
        Dim ans As MsgBoxResult
        Dim roleObj As FunRole
        Dim col As Collection
        Dim staffStr As String
        roleObj = New FunRole
        ' The "sa" role cannot be deleted; the check trims and lowercases the id.
        If LCase(Trim(lvFunRole.FocusedItem.Text)) = "sa" Then
            MsgBox(ResourceComm.GetResourceInfo("M_saRolenotDel") & "。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ans = MsgBox(ResourceComm.GetResourceInfo("M_roleDelOper") & "！" & vbCrLf & vbCr & ResourceComm.GetResourceInfo("M_confirmRdel") & ":" & lvFunRole.FocusedItem.Text, MsgBoxStyle.Question Or MsgBoxStyle.YesNo)

        If (ans = MsgBoxResult.Yes) Then
            col = UserCommFunc.GetRoleUser(lvFunRole.FocusedItem.Text)
            If col.Count > 0 Then
                staffStr = ""
                For i = 1 To col.Count
                    staffStr = staffStr & "&&&&&" & col.Item(i).ToString()
                Next i
                staffStr = Mid(staffStr, 6)
            End If
            ' After deletion the row is removed, and the flags, lists and buttons are rebuilt for
            ' whichever role is focused next.
            roleObj.Delete(lvFunRole.FocusedItem.Text)
            lvFunRole.Items.RemoveAt(lvFunRole.FocusedItem.Index)
            InitSelectedFun()
            InitMainMenu()
            InitSubMenu(mainMenus(1, 1))
            EnabledButton()
        End If
    End Sub

    ''' <summary>
    ''' Loads the focused role by trimmed id into the dialog in Edit mode. On confirm,
    ''' frmProperty_proOkClick copies the new values into the focused row.
    ''' </summary>
    Private Sub EditToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripButton.Click
        frmProperty = New FrmProperty
        frmProperty.InObj.ClsId = clsidFRL
        frmProperty.InObj.ClassprosInitialize()
        frmProperty.InObj.GetObj(Trim(lvFunRole.FocusedItem.Text))
        frmProperty.Operation = PDMGlobal.OpType.Edit
        frmProperty.Text = ResourceComm.GetResourceInfo("C_update") + ResourceComm.GetResourceInfo("M_role") + ResourceComm.GetResourceInfo("C_property")
        frmProperty.ShowDialog()
        EnabledButton()
    End Sub

    Private Sub lstSubMenu_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstSubMenu.ItemCheck

        Dim anItem As MenuItem
        Dim index As Integer = e.Index
        Dim menuIndex As Integer

        cmdApply.Enabled = True

        ' e.Index is 0-based and subIndex starts at 1, so list position 0 reads subIndex(1). In
        ' the example above, clicking position 1 reads subIndex(2)=7.
        menuIndex = subIndex(index + 1)

        anItem = menuX.Item(menuIndex)
        ' ItemCheck fires before the state changes, so e.CurrentValue is the old state: an item
        ' that was checked becomes unchecked in menuX, and the reverse.
        If e.CurrentValue = CheckState.Checked Then
            anItem.Checked = False
        Else
            anItem.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Shows the sub-menus of the clicked main menu; list position 0 reads column 1 of mainMenus.
    ''' </summary>
    Private Sub lstMainmenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMainMenu.Click

        cmdApply.Enabled = True
        Dim index As Integer = lstMainMenu.SelectedIndex
        lstSubMenu.Items.Clear()
        lstSubMenu.Refresh()
        If (lstMainMenu.Items.Count > 0) Then
            ' mainMenus columns start at 1, so list index 0 maps to column 1.
            InitSubMenu(mainMenus(1, index + 1))
        End If
    End Sub

    Private Sub lstMainmenu_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstMainMenu.ItemCheck
        Dim index As Integer

        index = e.Index

        ' CurrentValue is the state before the change. Unchecking a main menu clears its flag and
        ' unchecks every item in the sub list, which clears those items in menuX through
        ' lstSubMenu_ItemCheck.
        If e.CurrentValue = CheckState.Unchecked Then
            mainMenus(3, index + 1) = True
        Else
            mainMenus(3, index + 1) = False
            For i As Integer = 0 To lstSubMenu.Items.Count - 1
                lstSubMenu.SetItemChecked(i, False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' By mouse-up the clicked item's new state is applied, so the selected main menu is flagged
    ''' exactly when at least one of its listed sub-menus is checked.
    ''' </summary>
    Private Sub lstSubMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSubMenu.MouseUp
        If (lstSubMenu.CheckedItems.Count > 0) Then
            lstMainMenu.SetItemChecked(lstMainMenu.SelectedIndex, True)
            mainMenus(3, lstMainMenu.SelectedIndex + 1) = True
        Else
            lstMainMenu.SetItemChecked(lstMainMenu.SelectedIndex, False)
            mainMenus(3, lstMainMenu.SelectedIndex + 1) = False
        End If

        ' A right click here hides the role context menu that lvFunRole_MouseUp may have shown.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RoleDefContextMenuStrip.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the advanced rights dialog for the focused role, passing its id and its column 1 text;
    ''' nothing happens when no role is focused.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim roleSet As FrmSetRight

        If lvFunRole.FocusedItem Is Nothing Then Exit Sub
        roleSet = New FrmSetRight
        roleSet.m_roleId = lvFunRole.FocusedItem.Text
        roleSet.m_roleName = lvFunRole.FocusedItem.SubItems(1).Text
        roleSet.ShowDialog()
    End Sub

   
    ''' <summary>
    ''' On a right click the context menu is placed at the pointer, offset by the form position.
    ''' Only Add is shown over empty space; Edit, Delete and staff change are shown over a role.
    ''' </summary>
    Private Sub lvFunRole_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvFunRole.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim hitItem As System.Windows.Forms.ListViewItem = lvFunRole.GetItemAt(e.X, e.Y)
            RoleDefContextMenuStrip.Left = Me.Left + e.X        '菜单定位
            RoleDefContextMenuStrip.Top = Me.Top + e.Y
            Me.ContextMenuStrip = RoleDefContextMenuStrip       '指定菜单
            RoleDefContextMenuStrip.Visible = True
            If hitItem Is Nothing Then
                AddRoleToolStripMenuItem.Visible = True
                EditRoleDefToolStripMenuItem.Visible = False
                DelRoleToolStripMenuItem.Visible = False
                ChangePSNToolStripMenuItem.Visible = False
            Else
                AddRoleToolStripMenuItem.Visible = False
                EditRoleDefToolStripMenuItem.Visible = True
                DelRoleToolStripMenuItem.Visible = True
                ChangePSNToolStripMenuItem.Visible = True
            End If

        End If
    End Sub

  
    Private Sub lstMainMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMainMenu.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RoleDefContextMenuStrip.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The four context-menu handlers call the matching toolbar handlers, so both paths behave the
    ''' same.
    ''' </summary>
    Private Sub AddRoleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddRoleToolStripMenuItem.Click
        Call AddToolStripButton_Click(sender, e)
    End Sub

    Private Sub EditRoleDefToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRoleDefToolStripMenuItem.Click
        Call EditToolStripButton_Click(sender, e)
    End Sub

    Private Sub DelRoleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelRoleToolStripMenuItem.Click
        Call DeleteToolStripButton_Click(sender, e)
    End Sub

    Private Sub ChangePSNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePSNToolStripMenuItem.Click
        Call ChangePSNToolStripButton_Click(sender, e)
    End Sub

#End Region

End Class

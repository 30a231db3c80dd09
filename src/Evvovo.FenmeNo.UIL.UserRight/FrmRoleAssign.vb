''' <summary>
''' Lets an operator pick a person and choose which function roles that person holds, then saves the
''' choice in one database transaction. On load, InitLv builds the columns of the three lists from
''' class property definitions, and the user and role lists are filled. The selected person's
''' current roles are then moved from the available list (lvSou) into the assigned list (lvDes). Add
''' and Remove move items between those two lists only on screen. ResetPersonRole then replaces the
''' person's stored roles with whatever lvDes holds and logs the before and after role names. The
''' strOldRole field carries the before text, and blnSaved tells cmdOK whether to close.
''' </summary>
Public Class FrmRoleAssign
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '--------------------------------------------------------------------------------
    '函数名：cmdAdd_Click
    '函数功能：响应“添加”按钮单击事件，添加所选角色。 
    '--------------------------------------------------------------------------------

    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click, lvSou.DoubleClick
        Dim MyItem As ListViewItem

        ' The loop walks backwards so that removing item i does not shift the indexes of items not
        ' yet visited. A ListViewItem can belong to only one ListView, so it must be removed from
        ' lvSou before it is added to lvDes. It is deselected so it does not stay selected in its
        ' new list.
        For i As Integer = lvSou.Items.Count - 1 To 0 Step -1
            MyItem = lvSou.Items(i)

            If MyItem.Selected = True Then
                lvSou.Items.RemoveAt(MyItem.Index)
                lvDes.Items.Add(MyItem)
                MyItem.Selected = False
            End If
        Next

    End Sub

    Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        '修改角色分配信息

        Dim strStaffID As String
        Dim strStaffName As String

        ' The person being saved is lvUser's focused row, not its selection. SubItems(1) is the
        ' second column, which is passed on as the name for the log.
        strStaffID = Trim(lvUser.FocusedItem.Text)
        strStaffName = Trim(lvUser.FocusedItem.SubItems(1).Text)

        ResetPersonRole(strStaffID, strStaffName)


    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' ResetPersonRole catches its own exceptions and sets blnSaved only after the commit, so
        ' the form closes only when the save succeeded.
        cmdApply_Click(cmdApply, New System.EventArgs())
        If blnSaved Then
            Me.Close()
        End If

    End Sub

    '--------------------------------------------------------------------------------
    '函数名：cmdRemove_Click
    '函数功能：响应“移除”按钮单击事件，移除所选角色。 
    '--------------------------------------------------------------------------------

    Private Sub cmdRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemove.Click, lvDes.DoubleClick
        Dim MyItem As ListViewItem

        ' This mirrors cmdAdd_Click: the reverse walk and the remove-before-add order are needed
        ' for the same reasons.
        For i As Integer = lvDes.Items.Count - 1 To 0 Step -1
            MyItem = lvDes.Items(i)
            If MyItem.Selected = True Then
                lvDes.Items.RemoveAt(MyItem.Index)
                lvSou.Items.Add(MyItem)
                MyItem.Selected = False
            End If
        Next

    End Sub


    Private Sub frmRoleAssign_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitText()

        ' The columns must exist before the lists are filled, because InitLvUser and InitLvSou add
        ' one subitem per column, looked up by column name.
        InitLv(lvUser, "psn")
        InitLv(lvSou, "frl")
        InitLv(lvDes, "frl")

        '初始化人员列表
        InitLvUser()
        '初始化角色列表
        InitLvSou()

        If lvUser.Items.Count > 0 Then
            lvUser.Items(0).Selected = True
            lvUser.FocusedItem = lvUser.Items(0)
            InitLvDes(lvUser.Items(0).Text)
            ' The names join with a leading "、", which Mid(...,2) drops. For example, roles A and
            ' B give "、A、B", which becomes "A、B". With no roles the text stays empty.
            strOldRole = ""
            For t As Integer = 0 To lvDes.Items.Count - 1
                strOldRole = strOldRole + "、" + lvDes.Items(t).SubItems(1).Text
            Next
            strOldRole = Mid(strOldRole, 2)
        Else
            ' When there are no people, there is nothing to assign, so the form reports this and
            ' closes during Load.
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_sysnoperson") + "。", MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If

    End Sub

    '--------------------------------------------------------------------------------
    '函数名：InitText
    '函数功能：设置界面元素的文本。
    '--------------------------------------------------------------------------------
    Private Sub InitText()

        '应用
        cmdApply.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_application") + "(&A)"
        '取消
        cmdCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        '确定
        cmdOK.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confirm") + "(&O)"

        '用户列表
        Frame1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_user") + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_list")
        '角色分配
        fraRoleSelect.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_role") + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_distribution")
        '被分配角色
        Label2.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_beSpecRole") + ":"

        '为分配角色
        Label1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_forSpecRole") + ":"

        '角色分配
        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_role") + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_distribution")

    End Sub


    '--------------------------------------------------------------------------------
    '函数名：InitLvUser
    '函数功能：将用户信息填充到人员Listview
    '--------------------------------------------------------------------------------

    Private Sub InitLvUser()

        Dim PersonTemp As Evvovo.FenmeNo.DEL.User.Person
        Dim ClsProp As Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        Dim sID As String
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim item As ListViewItem
        Dim col As System.Windows.Forms.ColumnHeader
        '新建人员类
        PersonTemp = New Evvovo.FenmeNo.DEL.User.Person
        ClsProp = New Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        ClsProp.ClsId = "psn"
        ClsProp.ClassprosInitialize()
        '获取人员
        PersonTemp.LoadAllId()

        ' Each id reloads ClsProp through GetObj, so the property values read below belong to that
        ' person. The id becomes the item text, which fills the first column.
        For Each sID In PersonTemp
            ClsProp.GetObj(sID)

            item = lvUser.Items.Add(CType(ClsProp("id").Value, String))
            '将人员相关信息保存在ListView列表中
            For Each col In lvUser.Columns
                prop = ClsProp(col.Name)

                ' Column 0 is skipped because the item text already holds it. Password properties
                ' add no subitem, so the subitems stay aligned with the visible columns. Datetime
                ' values are shown as "yyyy-MM-dd HH:mm", and DBNull becomes Nothing.
                If prop.IsPassword() = False And col.Index <> 0 Then
                    If InStr(1, LCase(prop.DataType), "datetime") > 0 Then
                        item.SubItems.Add(Format(IIf(IsDBNull(prop.Value), Nothing, prop.Value), "yyyy-MM-dd HH:mm"))
                    Else
                        item.SubItems.Add(IIf(IsDBNull(prop.Value), Nothing, prop.Value))
                    End If
                End If
            Next


        Next
    End Sub


    '--------------------------------------------------------------------------------
    '函数名：InitLv
    '函数功能：对Listview列表标题和宽度进行初始化
    '入口参数：  LV       -   需要初始化的Listview
    '           clsid     -   Listview所对应类的id
    '--------------------------------------------------------------------------------
    Private Sub InitLv(ByVal LV As System.Windows.Forms.ListView, ByVal clsid As String)

        Dim ClsProp As Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim lvWidth As Integer
        Dim col As System.Windows.Forms.ColumnHeader
        ' Every column gets the same starting width of 160 pixels.
        lvWidth = 160

        ClsProp = New Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        ClsProp.ClsId = clsid
        ClsProp.ClassprosInitialize()
        ' Clearing first lets the method run again without duplicating columns.
        LV.Columns.Clear()
        For Each prop In ClsProp

            ' Password properties and a property named "status" (compared trimmed and
            ' case-insensitive) get no column. Each column's key is the property name, which the
            ' fill methods use to look the property up again.
            If prop.IsPassword() = False Then
                If LCase(Trim(prop.Name)) <> "status" Then
                    col = LV.Columns.Add(prop.Name, prop.PdmAlias, lvWidth)
                End If
            End If
        Next

    End Sub

    '--------------------------------------------------------------------------------
    '函数名：InitLvSou
    '函数功能：将角色信息填充到为分配角色Listview
    '--------------------------------------------------------------------------------

    Private Sub InitLvSou()

        Dim FunRoleTemp As Evvovo.FenmeNo.BRL.User.FunRole
        Dim ClsProp As Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        Dim sID As String
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim item As ListViewItem
        Dim col As System.Windows.Forms.ColumnHeader

        '新建角色类
        FunRoleTemp = New Evvovo.FenmeNo.BRL.User.FunRole

        '清除所有内容
        lvSou.Items.Clear()

        '添加角色

        ClsProp = New Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        ClsProp.ClsId = "frl"
        ClsProp.ClassprosInitialize()
        '获取角色
        FunRoleTemp.LoadAllId()

        For Each sID In FunRoleTemp
            ClsProp.GetObj(sID)

            item = lvSou.Items.Add(CType(ClsProp("id").Value, String))
            '将角色相关信息保存在ListView列表中
            For Each col In lvSou.Columns

                prop = ClsProp(col.Name)

                If prop.IsPassword() = False And col.Index <> 0 Then
                    If InStr(1, LCase(prop.DataType), "datetime") > 0 Then
                        item.SubItems.Add(Format(IIf(IsDBNull(prop.Value), Nothing, prop.Value), "yyyy-MM-dd HH:mm"))
                    Else
                        item.SubItems.Add(IIf(IsDBNull(prop.Value), Nothing, prop.Value))
                    End If
                End If

            Next
            ' Items start unselected, so the next InitLvDes selects only the person's own roles
            ' before calling cmdAdd_Click.
            item.Selected = False
        Next

    End Sub

    '--------------------------------------------------------------------------------
    '函数名：InitLvDes
    '函数功能：将用户角色信息填充到被分配角色Listview
    '入口参数：  UserID     -   用户ID
    '--------------------------------------------------------------------------------

    Private Sub InitLvDes(ByVal UserID As String)

        Dim FunRoleTemp As Evvovo.FenmeNo.BRL.User.FunRole
        Dim FunRole As String()
        Dim I As Integer

        Dim MyItem As System.Windows.Forms.ListViewItem

        '新建角色类
        FunRoleTemp = New Evvovo.FenmeNo.BRL.User.FunRole

        '清除所有内容
        lvDes.Items.Clear()

        '添加角色
        FunRoleTemp.ObjectOne = UserID

        If FunRoleTemp.GetTwoObject(FunRole) = True Then

            ' FunRole is read from index 1 to UBound, so element 0 is never used. Each id selects
            ' the first lvSou item whose text matches it. Ids with no matching role are skipped.
            For I = 1 To UBound(FunRole)
                For Each MyItem In lvSou.Items
                    If MyItem.Text = FunRole(I) Then
                        MyItem.Selected = True
                        Exit For
                    End If
                Next
            Next I
            ' Calling the Add handler directly moves every selected item, which reuses the same
            ' remove-then-add logic.
            cmdAdd_Click(cmdAdd, New System.EventArgs())
        End If

    End Sub

    Private Sub ResetPersonRole(ByVal UserID As String, Optional ByVal UserName As String = "")
        '修改人员角色信息


        Dim FunRoleTemp As Evvovo.FenmeNo.BRL.User.FunRole
        Dim MyItem As ListViewItem
        Dim strDescription As String = ""

        FunRoleTemp = New Evvovo.FenmeNo.BRL.User.FunRole
        ' The flag is cleared first, so a failure anywhere below leaves it False and cmdOK keeps
        ' the form open.
        blnSaved = False
        Try
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.StartGlobalTransaction()

            FunRoleTemp.ObjectOne = UserID
            '删除人员的原有权限定义
            FunRoleTemp.DelFunRoleOfPerson()

            '添加修改后的角色
            For Each MyItem In lvDes.Items
                ' ObjectTwo must be set before each CreateRelation, because one FunRole object
                ' creates every relation for ObjectOne.
                FunRoleTemp.ObjectTwo = MyItem.Text
                strDescription = strDescription + MyItem.SubItems(1).Text + "、"
                FunRoleTemp.CreateRelation()
            Next
            If strDescription <> "" Then
                ' This drops the trailing "、". For example, "A、B、" becomes "A、B". An empty list
                ' skips the trim, because Len - 1 would be -1.
                strDescription = Mid(strDescription, 1, Len(strDescription) - 1)
            End If
            ' The log entry records both strOldRole and the new list. It is written inside the
            ' transaction, so it is rolled back along with the role changes.
            Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(UserID, UserName, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff"), _
                                                        Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_adj") + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff") + "：" + _
                                                       Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff") + UserName + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_adjbefore") + "【" + strOldRole + "】，" + _
                                                       Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_adjafer") + " 【" + strDescription + "】", True, "")
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.CommitGlobalTransaction()
            ' The flag is set only after the commit, so cmdOK closes the form only on a stored
            ' change.
            blnSaved = True
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_user") + " 【" + UserID + "】 " + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_adjsucess") + "。", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Any exception, from the delete, the creates, the log or the commit, rolls back the
            ' global transaction and is shown as an error box instead of being raised.
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' This also handles KeyUp, so moving through lvUser with the keyboard reloads the role lists
    ''' as a click does. If no row has focus, nothing happens.
    ''' </summary>
    Private Sub lvUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvUser.Click, lvUser.KeyUp

        If Me.lvUser.FocusedItem Is Nothing Then
            Exit Sub
        End If
        '根据所选择的人员，初始化角色分配界面
        InitLvSou()
        InitLvDes(lvUser.FocusedItem.Text)

        ' This rebuilds the "before" text for the newly focused person, in the same way as in
        ' Load.
        strOldRole = ""
        For t As Integer = 0 To lvDes.Items.Count - 1
            strOldRole = strOldRole + "、" + lvDes.Items(t).SubItems(1).Text
        Next
        strOldRole = Mid(strOldRole, 2)

    End Sub

    ''' <summary>
    ''' 将原有角色信息保存--用于日志记录
    ''' </summary>
    ''' <remarks></remarks>
    Private strOldRole As String

    ''' <summary>
    ''' ResetPersonRole sets this flag, and cmdOK_Click reads it to decide whether to close the
    ''' form.
    ''' </summary>
    Private blnSaved As Boolean

    Private Sub FrmRoleAssign_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The split container fills the form, leaving 20 pixels across and 100 pixels down, which
        ' holds the button row placed 10 pixels below it.
        Me.SplitContainer1.Width = Me.Width - 20
        Me.SplitContainer1.Height = Me.Height - 100

        Me.cmdApply.Top = SplitContainer1.Top + SplitContainer1.Height + 10
        ' Apply is right-aligned with the split container. Cancel and OK are each placed 90 pixels
        ' further left in turn.
        Me.cmdApply.Left = SplitContainer1.Left + SplitContainer1.Width - cmdApply.Width

        Me.cmdCancel.Top = cmdApply.Top
        Me.cmdCancel.Left = Me.cmdApply.Left - 90

        Me.cmdOK.Top = cmdApply.Top
        Me.cmdOK.Left = Me.cmdCancel.Left - 90

        Me.lvSou.Height = Me.fraRoleSelect.Height - 35
        ' The two role lists share the frame width less 80 pixels for the buttons and gaps. For
        ' example, a frame 480 wide gives each list (480 - 80) / 2 = 200.
        lvSou.Width = CInt((fraRoleSelect.Width - 80) / 2)
        Me.cmdAdd.Left = lvSou.Left + lvSou.Width + 15
        Me.cmdRemove.Left = cmdAdd.Left

        ' lvDes begins 15 pixels to the right of the Add and Remove buttons and is given the same
        ' size as lvSou.
        Me.lvDes.Left = cmdAdd.Left + cmdAdd.Width + 15

        Me.lvDes.Height = lvSou.Height
        Me.lvDes.Width = lvSou.Width

        ' The label above lvDes follows its left edge.
        Me.Label2.Left = lvDes.Left
    End Sub
End Class

' Lets the user grant folder rights to roles or to individual people, picked from three tabs: a
' person list, a lazily loaded organisation tree and a lazily loaded role tree. Load fills the
' folder tree from the caller-supplied rootTreeNode, builds the fourteen rights rows of
' TreeListFolderType, selects the role tab and simulates a click on the root folder so its current
' rights appear at once. Clicking a folder, person, org member or role reads stored powers and
' decodes them into checkmarks through ShowRolePower. The OK button encodes checkmarks back into a
' bit mask with GetFolderRight and writes it, with the checked folders and the chosen roles or
' people, through PDMFolder.SetFolderRight. Row order in TreeListFolderType and the bit assigned
' to each row must agree across InitRight, ShowRolePower, GetFolderRight and the select-all and
' clear handlers.
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define

Public Class FrmFolderSetRight

#Region "Member variable Property Define"
    ''' <summary>
    ''' Must be assigned by the caller before the form loads; InitFolder adds it as the first folder
    ''' node, and the load routine reads it back as TreeViewFolder.Nodes(0).
    ''' </summary>
    Public rootTreeNode As TreeNode
    Public RootId As Integer
    Public RootName As String
    Public FolderType As Integer
    Public IsManager As Boolean
    ''' <summary>
    ''' Name of the enterprise root node in TvOrg, and also the id passed to GetChildOrgs to fetch
    ''' the top-level organisations.
    ''' </summary>
    Private Const VROOT As String = "rtEnterprise"
    ''' <summary>
    ''' Stays False while InitPerson fills the list, so ListViewPerson_ItemChecked does not select
    ''' items during loading; it becomes True only after the list loads without an exception.
    ''' </summary>
    Private initializePerson As Boolean
#End Region

#Region "FrmSetFolderRight_Load"
    ''' <summary>
    ''' Order matters: the folder tree must exist before the simulated click on Nodes(0), and the
    ''' fourteen rights rows must exist before anything clears or sets them by index.
    ''' </summary>
    Private Sub FrmSetFolderRight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Call InitFolder()
        Call InitPerson()
        Call InitOrg()
        Call InitRole()
        InitRight()
        ' When this changes the tab, SelectedIndexChanged runs SetUserColumnAllowEdit(False),
        ' whose ClearTreeListSelected indexes rows 0 to 13, so InitRight has to run before this
        ' line.
        TabControl1.SelectedIndex = 2
        ' Simulates a left click on the root folder so the rights of the currently selected role,
        ' if any, are shown without user action.
        Me.TreeViewFolder_NodeMouseClick(sender, New TreeNodeMouseClickEventArgs(TreeViewFolder.Nodes(0), Windows.Forms.MouseButtons.Left, 1, 0, 0))
        InitText()
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "InitText"
    ''' <summary>
    ''' Replaces design-time captions with resource strings; the three image key names are the
    ''' resource names for role, staff and organisation with ".ico" appended.
    ''' </summary>
    Private Sub InitText()
        '选中符合选中节点type的"子节点";
        CheckBoxSelectChildTreeNode.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfoReplace("C_cpdmsametimessdm")
        '员工
        TabPage1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff")
        'Person
        ColumnHeader4.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_LoginName")
        '员工账号
        ColumnHeader5.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_name")
        '名称
        ImageList1.Images.SetKeyName(0, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_role") & ".ico")
        'TvRole;
        ImageList1.Images.SetKeyName(1, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff") & ".ico")
        '员工
        ImageList1.Images.SetKeyName(2, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_org") & ".ico")
        '组织
        TabPage2.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_org")

        '组织 '角色 
        TabPage3.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_role")
        '角色
        OptionDelAll.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        '全部撤消;
        OptionALL.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        '全部授权 '权限列表 
        TreeListColumn1.Caption = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_autholist")
        TreeListColumn1.FieldName = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_autholist")
        '角色权限
        TreeListColumn2.Caption = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_roleautho")
        TreeListColumn2.FieldName = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_roleautho")
        '个人权限;
        TreeListColumn3.Caption = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_personautho")
        TreeListColumn3.FieldName = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_personautho")
        '权限显示
        ButtonRightShow.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_authoshow")
        '退出(&C) '权限生效(&O)
        ButtonExit.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_exit")
        ButtonOk.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_ermiseffect")

        '权限设置;
        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_authorityset")
    End Sub
#End Region

#Region "InitFolder"
    Private Sub InitFolder()
        TreeViewFolder.Nodes.Add(rootTreeNode)
        ' A root folder with no subfolders is pre-checked, so SetFolderRight and the rights
        ' display find at least one checked folder without user action.
        If rootTreeNode.Nodes.Count = 0 Then rootTreeNode.Checked = True
    End Sub
#End Region

#Region "InitRight"
    ''' <summary>
    ''' Appends the fourteen rights rows at indexes 0 to 13, each as {label, role-right flag,
    ''' personal-right flag}; every other method addresses rows by these fixed indexes, so new rows
    ''' must go at the end and use a matching bit in ShowRolePower and GetFolderRight.
    ''' </summary>
    Private Sub InitRight()
        '"视图对象\推荐零件\推荐工艺\推荐装备\新建权限";
        '新建;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_New") & UilFolderCommFunc.TiTleKeyword, False, False}, -1)
        '查看视图对象\查看权限;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & UilFolderCommFunc.TiTleKeyword, False, False}, -1)
        '删除"视图对象\推荐零件\推荐工艺\推荐装备\删除权限";

        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & UilFolderCommFunc.TiTleKeyword, False, False}, -1)
        '编辑'视图对象\编辑权限;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & UilFolderCommFunc.TiTleKeyword, False, False}, -1)

        '新建\对象 "视图对象\推荐零件\推荐工艺\推荐装备\新建对象";
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_New") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object"), False, False}, -1)
        '视图对象\推荐零件\推荐工艺\推荐装备\关联对象;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_relobj"), False, False}, -1)
        '视图对象\推荐零件\推荐工艺\推荐装备\查看对象;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object"), False, False}, -1)
        '视图对象\推荐零件\推荐工艺\推荐装备\删除对象;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delobject"), False, False}, -1)
        '视图对象\推荐零件\推荐工艺\推荐装备\下载对象权限
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_download") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object"), False, False}, -1)
        TreeListFolderType.AppendNode(New Object() {"打印" & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object"), False, False}, -1)
        '视图对象\推荐零件\推荐工艺\推荐装备\检出对象;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_checkout") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object"), False, False}, -1)
        '视图对象\推荐零件\推荐工艺\推荐装备\升级检出;
        If g_FunctionConfig.HasPart Then
            TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_upgradecheckout") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("l"), False, False}, -1)
        Else
            TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_upgradecheckout") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("l"), False, False}, -1).Visible = False
        End If
        '视图对象\推荐零件\推荐工艺\推荐装备\直接入库权限;
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_derictcheckin") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object"), False, False}, -1)
        TreeListFolderType.AppendNode(New Object() {Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_set"), False, False}, -1)
    End Sub
#End Region

#Region "SetUserColumnAllowEdit"
    ''' <summary>
    ''' allowEdit is False on the role tab, where only the role column can be edited and the
    ''' personal column is hidden. On the person and org tabs the role column turns read-only and
    ''' silver and the personal column becomes editable, so inherited role rights are shown beside a
    ''' person's own rights.
    ''' </summary>
    Private Sub SetUserColumnAllowEdit(ByVal allowEdit As Boolean)
        ' Clears both flag columns first so checkmarks left from the previous tab are not shown
        ' against the new kind of owner.
        Call ClearTreeListSelected()
        TreeListColumn3.OptionsColumn.AllowEdit = allowEdit
        TreeListColumn3.AppearanceCell.BackColor = IIf(allowEdit, Color.White, Color.Silver)
        TreeListColumn3.Visible = allowEdit
        TreeListColumn2.OptionsColumn.AllowEdit = Not allowEdit
        RepositoryItemCheckEdit3.AllowGrayed = allowEdit
        TreeListColumn2.AppearanceCell.BackColor = IIf(Not allowEdit, Color.White, Color.Silver)
    End Sub
#End Region

#Region "ClearTreeListSelected"
    ''' <summary>
    ''' Resets the role and personal flags of all fourteen rows (indexes 0 to 13); the label column
    ''' is left unchanged.
    ''' </summary>
    Private Sub ClearTreeListSelected()
        For intRown As Integer = 0 To 13
            TreeListFolderType.Nodes(intRown).Item(1) = False
            TreeListFolderType.Nodes(intRown).Item(2) = False
        Next
    End Sub
#End Region

#Region "RoleRight AfterCheck"
    ''' <summary>
    ''' Checking the role root cascades to its direct role children; each child assignment raises
    ''' this handler again, which then does nothing for a role node.
    ''' </summary>
    Private Sub TvRole_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvRole.AfterCheck
        Dim curNode As TreeNode = e.Node
        Dim childNode As TreeNode
        TvRole.SelectedNode = curNode
        ' Only the root is named "pdmrole"; role nodes are named "role__" plus the role, and
        ' person nodes under them "psn__" plus the user id.
        If curNode.Name = "pdmrole" Then
            '所有选中角色;
            For Each childNode In curNode.Nodes
                childNode.Checked = curNode.Checked
            Next
        Else
            ' Person nodes under a role cannot stay checked; clearing the box raises this handler
            ' once more with Checked False, which stops there, so no loop arises.
            If Strings.Left(curNode.Name.ToString, 5) = "psn__" Then
                If curNode.Checked Then
                    curNode.Checked = False '人,设置checked为False;
                End If
            End If
        End If
    End Sub
#End Region

#Region "Role AfterCollapse"
    Private Sub TvRole_AfterCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvRole.AfterCollapse
        TvRole.SelectedNode = CType(e.Node, TreeNode)
    End Sub
#End Region

#Region "Role AterExpand"
    Private Sub TvRole_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvRole.AfterExpand
        TvRoleExpanded(e.Node)
    End Sub
#End Region

#Region "Org After Check"
    ''' <summary>
    ''' Checking an organisation node checks every loaded member and sub-organisation under it, so
    ''' GetSelectObject can gather the people beneath it.
    ''' </summary>
    Private Sub TvOrg_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvOrg.AfterCheck
        Try
            ' Ignores checks made in code, so the assignments inside SetNodesChecked do not run
            ' this cascade again for every descendant.
            If e.Action <> TreeViewAction.ByMouse Then Exit Sub
            ' Loads the real children first, replacing the placeholder node; this also clears the
            ' node's existing children, so their earlier check states are lost.
            TvOrgExpanded(e.Node)
            If e.Node.Checked Then
                e.Node.ExpandAll()
                SetNodesChecked(CType(e.Node, TreeNode), True)
            Else
                SetNodesChecked(CType(e.Node, TreeNode), False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Org After Expand"
    Private Sub TvOrg_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvOrg.AfterExpand
        TvOrgExpanded(e.Node)
    End Sub
#End Region

#Region "GetSelectType"
    ''' <summary>
    ''' "1" means the role tab (index 2) and "2" any other tab; the value is used as the owner type
    ''' for SetFolderRight and FrmFolderRightShow, and as the flag column index for GetFolderRight.
    ''' </summary>
    Private Function GetSelectType() As String
        If TabControl1.SelectedIndex = 2 Then
            GetSelectType = "1"
        Else
            GetSelectType = "2"
        End If
    End Function
#End Region

#Region "GetSelectObject"
    ''' <summary>
    ''' Returns the ids of the chosen owners for the current tab as a comma-separated string without
    ''' the trailing comma, or "" when nothing is chosen. Example: checked people "a" and "b" build
    ''' "a,b,", which is cut to "a,b".
    ''' </summary>
    Private Function GetSelectObject() As String
        Dim strItem As String = ""
        Dim strRole As String = ""
        Dim strList As String = ""
        Dim result As String = ""
        Dim vcolObject As Collection
        Dim intCol As Integer
        Dim itmCheck As ListViewItem
        Select Case TabControl1.SelectedIndex
            Case 0
                ' On the person tab the id is the item text, which InitPerson fills from the first
                ' column of the person table.
                For Each itmCheck In ListViewPerson.CheckedItems
                    strItem = strItem & itmCheck.Text & ","
                Next
                strList = strItem
            Case 1 'Org
                vcolObject = CallRecursive(TvOrg)
                If vcolObject.Count > 0 Then
                    For intCol = 1 To vcolObject.Count
                        ' Only checked person nodes count; checked organisation nodes are skipped,
                        ' and Mid from position 6 drops the five-character "psn__" prefix.
                        If Strings.Left(vcolObject(intCol), 5) = "psn__" Then
                            strItem = strItem & Mid(vcolObject(intCol), 6) & ","
                        End If
                    Next
                End If
                strList = strItem
            Case 2 'Role
                vcolObject = CallRecursive(TvRole)
                If vcolObject.Count > 0 Then
                    For intCol = 1 To vcolObject.Count
                        ' Mid from position 7 drops the six-character "role__" prefix, leaving the
                        ' role that GetFolderRolePower and SetFolderRight receive.
                        If Strings.Left(vcolObject(intCol), 6) = "role__" Then
                            strRole = strRole & Mid(vcolObject(intCol), 7) & ","
                        End If
                    Next
                End If
                strList = strRole
        End Select
        ' Removes the trailing comma that each appended id leaves.
        If strList.Length > 0 Then
            result = Mid(strList, 1, strList.Length - 1)
        End If
        GetSelectObject = result
    End Function
#End Region

#Region "SetNodesChecked"
    ''' <summary>
    ''' Sets Checked on every descendant, depth first; each assignment raises the owning tree's
    ''' AfterCheck handler.
    ''' </summary>
    Private Sub SetNodesChecked(ByVal currentNode As TreeNode, ByVal checked As Boolean)
        Dim node As TreeNode
        Try
            For Each node In currentNode.Nodes
                node.Checked = checked
                SetNodesChecked(node, checked)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "TvPerson Expanded"
    ''' <summary>
    ''' Fills ListViewPerson from g_Person.ColPerson, whose first index is the field (0 login, 1
    ''' name, 2 status) and whose second index is the person.
    ''' </summary>
    Private Sub InitPerson()
        Dim intRow As Integer
        Dim arrUserList(,) As String '所有员工列表
        Dim itmAdd As ListViewItem
        Try
            ' Turns off the ItemChecked reaction while items are being added.
            initializePerson = False
            ListViewPerson.Items.Clear()
            arrUserList = g_Person.ColPerson
            'JUST get the first "Status" Person
            For intRow = 1 To UBound(arrUserList, 2) 'i start from 1 because ,i don't want the "Workflow Machine"person to be show
                ' People whose status field is -1 are left out of the list.
                If CInt(arrUserList(2, intRow)) <> -1 Then
                    itmAdd = ListViewPerson.Items.Add("", Trim(arrUserList(0, intRow)), 1)
                    itmAdd.SubItems.Add(arrUserList(1, intRow))
                End If
            Next
            initializePerson = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "TvOrg Expanded"
    Private Sub InitOrg()
        Dim ndeTemp As TreeNode
        Dim ndeRoot As TreeNode
        Dim vcolChildOrgs As Collection
        Dim vcolOrg As Collection
        Try
            ndeRoot = TvOrg.Nodes.Add(VROOT, g_PdmSystem.CompanyName, 2, 2) '企业图标
            '在此取子目录;
            '将取出的值循环写入Treeview目录
            vcolChildOrgs = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetChildOrgs(VROOT)
            ' Each entry of vcolChildOrgs is itself a collection with the organisation id at item
            ' 1 and its name at item 2.
            If vcolChildOrgs.Count > 0 Then
                For Each vcolOrg In vcolChildOrgs
                    '需求变更：将流程组织隐藏掉，名称为“项目组织机构”
                    '修改时间：2009-09-9
                    If Not g_FunctionConfig.HasProject And vcolOrg(2) = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ProjectOrg") Then
                        Continue For
                    End If
                    '=========================================================================================================================
                    ndeTemp = ndeRoot.Nodes.Add("org__" & vcolOrg.Item(1), vcolOrg.Item(2), 2, 2)
                    ' An empty placeholder child makes the expand arrow appear; TvOrgExpanded
                    ' clears it and loads the real children when the node first expands.
                    ndeTemp.Nodes.Add("")
                Next
                ndeRoot.Expand()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "TvRole Expanded"
    ''' <summary>
    ''' Builds the role tree: a "pdmrole" root with one "role__" node per role id from FunRole, each
    ''' with a placeholder child that TvRoleExpanded replaces with the role's members.
    ''' </summary>
    Private Sub InitRole()
        Dim intRow As Integer
        Dim ndeTemp As TreeNode
        Dim ndeRoot As TreeNode
        Dim fnrRole As New Evvovo.FenmeNo.BRL.User.FunRole

        Try
            fnrRole.LoadAllId()
            ndeRoot = TvRole.Nodes.Add("pdmrole", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_pdmsysrole"), 0, 0)
            For intRow = 1 To fnrRole.Count
                ' The role value serves as both the node text and the key suffix, which is why
                ' callers can pass either e.Node.Text or the stripped key as the role to
                ' PDMFolder.
                ndeTemp = ndeRoot.Nodes.Add("role__" + fnrRole.Item(intRow).ToString(), fnrRole.Item(intRow).ToString(), 0)
                ndeTemp.Nodes.Add("")
            Next
            fnrRole = Nothing
            ndeRoot.Expand()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "TvRoleExpand"
    ''' <summary>
    ''' Loads the members of an expanded role node as "psn__" children. For the node "role__X",
    ''' Split on "__" gives "role" here and "X" further down, and X is passed to GetRoleUser.
    ''' </summary>
    Private Sub TvRoleExpanded(ByVal Node As TreeNode)
        Dim intRow As Integer
        Dim intCol As Integer
        Dim tmpId As String
        Dim tmpNode As TreeNode
        Dim vcolId As Collection
        Dim vcolName As Collection
        Dim strPerson(,) As String
        Try
            ' Expanding the root returns here, because the root's role children were already built
            ' by InitRole.
            tmpId = Split(Node.Name.ToString(), "__")(0)
            If tmpId = "pdmrole" Or Strings.Left(tmpId, 5) = "psn__" Then Return

            TvRole.SelectedNode = Node

            tmpNode = Node
            ' Clears the placeholder and any earlier load, so every expansion reloads the role's
            ' members from the store.
            If tmpNode.Nodes.Count > 0 Then tmpNode.Nodes.Clear()
            tmpId = Split(Node.Name.ToString(), "__")(1)
            vcolId = New Collection
            vcolId = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetRoleUser(tmpId)
            strPerson = g_Person.ColPerson
            vcolName = New Collection
            ' Each user id is matched, trimmed and case-insensitively, against the login column of
            ' the person table to find the display name.
            For intCol = 1 To vcolId.Count
                For intRow = 1 To UBound(strPerson, 2)
                    If vcolId(intCol).ToString().Trim.ToLower() = strPerson(0, intRow).ToString().Trim.ToLower() Then
                        vcolName.Add(strPerson(1, intRow).ToString(), Nothing, Nothing, Nothing)
                        Exit For
                    End If
                Next
            Next
            ' Ids and names are paired by position, the i-th id with the i-th name collected
            ' above.
            For intRow = 1 To vcolId.Count
                Node.Nodes.Add("psn__" & vcolId(intRow), vcolName(intRow), 1, 1)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "TvOrgExpand"
    ''' <summary>
    ''' Expands an organisation node on demand: it clears the children, adds sub-organisations with
    ''' placeholders, then adds member people as "psn__" nodes. The enterprise root and person nodes
    ''' return at once, since the root's children come from InitOrg and people have no children.
    ''' </summary>
    Private Sub TvOrgExpanded(ByVal node As TreeNode)
        Dim ndeAdd As TreeNode
        Dim strOrgId As String

        Dim objOrgPerRel As New Evvovo.FenmeNo.BRL.User.OrgPerRel
        Dim objArr(,) As String
        Dim vcolMembers As Collection
        Dim vcolOrg As Collection
        Try
            ' For "org__12" Split on "__" yields "12"; for a person node it yields the user id,
            ' which the next test then stops.
            If node.Name <> VROOT Then '没有企业根节点再展开,它的下级就是0根
                strOrgId = Split(node.Name, "__")(1)
            Else
                strOrgId = VROOT
            End If
            ' The enterprise root is never reloaded here, which keeps the project-organisation
            ' filter applied in InitOrg.
            If strOrgId = VROOT Or Strings.Left(node.Name, 5) = "psn__" Then Exit Sub
            If node.Nodes.Count > 0 Then node.Nodes.Clear()
            vcolMembers = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetChildOrgs(strOrgId)
            If vcolMembers.Count > 0 Then
                For Each vcolOrg In vcolMembers
                    ndeAdd = node.Nodes.Add("org__" & vcolOrg(1), vcolOrg(2), 2, 2)
                    ndeAdd.Nodes.Add("")
                Next
            End If
            ' The organisation id is taken again from the node key and passed to OrgPerRel to look
            ' up its members.
            objOrgPerRel.ObjectOne = Split(node.Name, "__")(1)
            If objOrgPerRel.GetTwoObject(objArr) Then
                ' objArr holds the member id in field 1 and the name in field 2, with members
                ' starting at index 1.
                For intRow As Integer = 1 To UBound(objArr, 2)
                    ndeAdd = node.Nodes.Add("psn__" & objArr(1, intRow), objArr(2, intRow), 1, 1)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "Set SetUserColumnAllowEdit"
    ''' <summary>
    ''' Switching tabs swaps which flag column is editable and clears all flags; the next click on a
    ''' folder or owner shows their rights again.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 2 Then
            Call SetUserColumnAllowEdit(False)
        Else
            Call SetUserColumnAllowEdit(True)
        End If
    End Sub
#End Region

#Region "TvRoleNodeMouseClick"
    ''' <summary>
    ''' Shows the role rights of the selected folder for the clicked role; clicking a person under a
    ''' role shows that parent role's rights.
    ''' </summary>
    Private Sub TvRole_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvRole.NodeMouseClick
        If TreeViewFolder.SelectedNode Is Nothing Then Return
        Dim intCurrentFolder As Integer
        Dim fldPDMFolder As Evvovo.FenmeNo.BRL.Folder.PDMFolder

        Dim strCurrentRoleName As String = e.Node.Text
        If strCurrentRoleName = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_pdmsysrole") Or Strings.Left(strCurrentRoleName, 5) = "psn__" Then Exit Sub
        ' Person nodes carry the user id in their key, so the role is read from the parent node's
        ' text.
        If e.Node.Name.Substring(0, 5) = "psn__" Then strCurrentRoleName = e.Node.Parent.Text
        fldPDMFolder = New Evvovo.FenmeNo.BRL.Folder.PDMFolder
        '取当前Folder的ID值;
        intCurrentFolder = CInt(Mid(TreeViewFolder.SelectedNode.Name, 8))
        Dim intRolePower As Integer = fldPDMFolder.GetFolderRolePower(intCurrentFolder, strCurrentRoleName)

        ShowRolePower(1, intRolePower)
    End Sub
#End Region

#Region "ShowRightPower"
    ''' <summary>
    ''' Decodes a power bit mask into checkmarks in one column: ownerType 1 writes the role column
    ''' and 2 the personal column. Each row has its own bit; for example 194 = 128 + 64 + 2 checks
    ''' rows 1, 0 and 6, and every other row is cleared.
    ''' </summary>
    Private Sub ShowRolePower(ByVal ownerType As Integer, ByVal rolePower As Integer)
        ' When role rights are shown on a person or org tab, the role column is read-only and a
        ' set bit is written as "Grayed" rather than True, marking it as inherited; on the role
        ' tab it is written as True.
        Dim grayed As Object = IIf(ownerType = 1 And TreeListColumn2.OptionsColumn.AllowEdit = False, "Grayed", True)

        ' Bit table: row 0 = 64, 1 = 128, 2 = 32, 3 = 512, 4 = 1, 5 = 16, 6 = 2, 7 = 8, 8 = 256, 9
        ' = 8192, 10 = 4, 11 = 1024, 12 = 2048, 13 = 4096; GetFolderRight uses the same pairs in
        ' reverse.
        If (rolePower And 64) = 64 Then
            TreeListFolderType.Nodes(0).Item(ownerType) = grayed  '权限列表 角色列表 个体权限;
            '新建一个"视图对象\推荐零件\推荐工艺\推荐装备\新建
        Else
            TreeListFolderType.Nodes(0).Item(ownerType) = False
        End If
        If (rolePower And 128) = 128 Then
            TreeListFolderType.Nodes(1).Item(ownerType) = grayed
            '查看"视图对象\推荐零件\推荐工艺\推荐装备\查看权限";
        Else
            TreeListFolderType.Nodes(1).Item(ownerType) = False
        End If
        If (rolePower And 32) = 32 Then
            TreeListFolderType.Nodes(2).Item(ownerType) = grayed
            '删除"视图对象\推荐零件\推荐工艺\推荐装备\删除权限";
        Else
            TreeListFolderType.Nodes(2).Item(ownerType) = False
        End If
        If (rolePower And 512) = 512 Then
            TreeListFolderType.Nodes(3).Item(ownerType) = grayed
            '编辑'视图对象\推荐零件\推荐工艺\推荐装备\编辑权限";
        Else
            TreeListFolderType.Nodes(3).Item(ownerType) = False
        End If
        If (rolePower And 1) = 1 Then
            TreeListFolderType.Nodes(4).Item(ownerType) = grayed
            '新建"视图对象\推荐零件\推荐工艺\推荐装备\新建对象";
        Else
            TreeListFolderType.Nodes(4).Item(ownerType) = False
        End If
        If (rolePower And 16) = 16 Then
            TreeListFolderType.Nodes(5).Item(ownerType) = grayed
            '关联"视图对象\推荐零件\推荐工艺\推荐装备\关联对象";

        Else
            TreeListFolderType.Nodes(5).Item(ownerType) = False
        End If

        If (rolePower And 2) = 2 Then
            TreeListFolderType.Nodes(6).Item(ownerType) = grayed '查看"视图对象\推荐零件\推荐工艺\推荐装备\查看对象";
        Else
            TreeListFolderType.Nodes(6).Item(ownerType) = False
        End If
        If (rolePower And 8) = 8 Then
            TreeListFolderType.Nodes(7).Item(ownerType) = grayed '删除"视图对象\推荐零件\推荐工艺\推荐装备\删除对象";
        Else
            TreeListFolderType.Nodes(7).Item(ownerType) = False
        End If
        If (rolePower And 256) = 256 Then
            TreeListFolderType.Nodes(8).Item(ownerType) = grayed '下载"视图对象\推荐零件\推荐工艺\推荐装备\下载对象";
        Else
            TreeListFolderType.Nodes(8).Item(ownerType) = False
        End If

        If (rolePower And 8192) = 8192 Then
            TreeListFolderType.Nodes(9).Item(ownerType) = grayed '打印
        Else
            TreeListFolderType.Nodes(9).Item(ownerType) = False
        End If


        If (rolePower And 4) = 4 Then
            TreeListFolderType.Nodes(10).Item(ownerType) = grayed '检出"视图对象\推荐零件\推荐工艺\推荐装备\检出对象";
        Else
            TreeListFolderType.Nodes(10).Item(ownerType) = False
        End If
        If (rolePower And 1024) = 1024 Then
            TreeListFolderType.Nodes(11).Item(ownerType) = grayed '升级"视图对象\推荐零件\推荐工艺\推荐装备\升级检出;
        Else
            TreeListFolderType.Nodes(11).Item(ownerType) = False
        End If

        If (rolePower And 2048) = 2048 Then
            TreeListFolderType.Nodes(12).Item(ownerType) = grayed '入库"视图对象\推荐零件\推荐工艺\推荐装备\直接入库";
        Else
            TreeListFolderType.Nodes(12).Item(ownerType) = False
        End If

        If (rolePower And 4096) = 4096 Then
            TreeListFolderType.Nodes(13).Item(ownerType) = grayed '设置
        Else
            TreeListFolderType.Nodes(13).Item(ownerType) = False
        End If
    End Sub
#End Region

#Region "ButtonOk"
    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Call SetFolderRight()
    End Sub

#End Region

#Region "SetFolderRight"
    ''' <summary>
    ''' Writes the mask from the current tab's flag column for every checked folder and every chosen
    ''' role or person. If no folder is checked, or no owner is chosen, a message is shown and
    ''' nothing is written.
    ''' </summary>
    Private Sub SetFolderRight()
        Dim vcolObject As Collection
        Dim fldPDMFolder As New Evvovo.FenmeNo.BRL.Folder.PDMFolder
        Try
            ' Folder keys are passed with their prefix as collected; CallRecursive lists them in
            ' tree order.
            vcolObject = CallRecursive(TreeViewFolder)
            If vcolObject.Count > 0 Then
                ' On the role tab the role column (index 1) is encoded and sent with owner type
                ' "1"; otherwise the personal column (index 2) is encoded with owner type "2".
                If GetSelectType() = "1" Then
                    Dim strCurrentRole As String = GetSelectObject()
                    Dim arrCurrentRole() As String
                    If strCurrentRole.Length > 0 Then
                        arrCurrentRole = Split(strCurrentRole, ",")
                    Else
                        MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_selesetauthorole"), MsgBoxStyle.Information)
                        Return
                    End If
                    Dim intRoleRight As Integer
                    ' Only flags that equal True set a bit, so all unchecked rows contribute 0 to
                    ' the mask.
                    intRoleRight = GetFolderRight(1)
                    fldPDMFolder.SetFolderRight(vcolObject, arrCurrentRole, intRoleRight, "1")
                Else
                    Dim strCurrentPerson As String = GetSelectObject()
                    Dim arrCurrentPerson() As String
                    Dim intPersonRight As Integer

                    If strCurrentPerson.Length > 0 Then
                        arrCurrentPerson = Split(strCurrentPerson, ",")
                    Else
                        MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_selesetauthouser"), MsgBoxStyle.Information)
                        Return
                    End If
                    intPersonRight = GetFolderRight(2)
                    fldPDMFolder.SetFolderRight(vcolObject, arrCurrentPerson, intPersonRight, "2")
                End If
            Else
                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_selesetautho") & UilFolderCommFunc.TiTleKeyword & "。", MsgBoxStyle.Information)
                Return
            End If
            ' The completion message appears only if SetFolderRight returned without throwing; any
            ' exception is reported with the failure text and its message.
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_authosetcom"), MsgBoxStyle.Information) '权限设置完成
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_authosetfail") & ex.Message, MsgBoxStyle.Information) '权限设置失败
        End Try
    End Sub
#End Region

#Region "GetRightName"
    ''' <summary>
    ''' Builds a "、"-separated list of right names for a mask, in a different order from the rows,
    ''' then cuts at the last separator. Example: 64 + 2 builds "New…、View object、", which becomes
    ''' "New…、View object"; 0 gives "".
    ''' </summary>
    Private Function GetRightName(ByVal folderRight As Integer) As String
        Dim intPos As Integer
        Dim result As String
        result = ""
        If (folderRight And 64) = 64 Then
            result = result & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_New") & UilFolderCommFunc.TiTleKeyword & "、" '新建
        End If

        If (folderRight And 128) = 128 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & UilFolderCommFunc.TiTleKeyword & "、" '查看视图对象
        End If

        If (folderRight And 512) = 512 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & UilFolderCommFunc.TiTleKeyword & "、"  '更新视图对象
        End If
        If (folderRight And 32) = 32 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & UilFolderCommFunc.TiTleKeyword & "、"  '删除视图对象
        End If
        If (folderRight And 1) = 1 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_New") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object") & "、"   '新建 '对象
        End If
        If (folderRight And 16) = 16 Then '关联"视图对象\推荐零件\推荐工艺\推荐装备\关联对象";
            result = result + "、"
        End If
        If (folderRight And 2) = 2 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object") & "、"  '查看 '视图对象
        End If
        If (folderRight And 4) = 4 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_checkout") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object") & "、" '检出 '视图对象
        End If
        If (folderRight And 8) = 8 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delobject") & "、"
        End If
        If (folderRight And 256) = 256 Then '下载对象
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_download") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object") & "、"
        End If
        If (folderRight And 1024) = 1024 Then '升级"视图对象\推荐零件\推荐工艺\推荐装备\升级检出;
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_upgradecheckout") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object") & "、"
        End If
        If (folderRight And 2048) = 2048 Then
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_derictcheckin") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_object") & "、" '入库 '视图对象
        End If
        If (folderRight And 4096) = 4096 Then '设置
            result = result + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_set") & UilFolderCommFunc.TiTleKeyword & "、"
        End If
        ' InStrRev finds the trailing separator; removing everything from it onward drops only
        ' that final "、".
        intPos = InStrRev(result, "、")
        If intPos > 0 Then
            GetRightName = Mid(result, 1, intPos - 1)
        Else
            GetRightName = ""
        End If
    End Function
#End Region

#Region "ButtonOK"
    Private Sub ButtonExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub
#End Region

#Region "CallRecursive"
    ''' <summary>
    ''' Collects the keys of all checked nodes in a tree, each root followed by its descendants
    ''' depth first, into a 1-based Collection; it is empty when nothing is checked.
    ''' </summary>
    Private Function CallRecursive(ByVal treeView As TreeView) As Collection
        Dim objCol As Collection
        Dim treeNode As TreeNode
        objCol = New Collection
        For Each treeNode In treeView.Nodes
            RecordCheckNodes(treeNode, objCol)
        Next
        CallRecursive = objCol
    End Function
    ''' <summary>
    ''' A checked node is recorded before its children, and unchecked nodes are still searched, so
    ''' checked descendants of unchecked parents are included.
    ''' </summary>
    Private Sub RecordCheckNodes(ByVal treeNode As TreeNode, ByVal objCol As Collection)
        Dim treeChildNode As TreeNode
        If treeNode.Checked Then
            objCol.Add(treeNode.Name, Nothing, Nothing, Nothing)
        End If
        For Each treeChildNode In treeNode.Nodes
            RecordCheckNodes(treeChildNode, objCol)
        Next
    End Sub
#End Region

#Region "GetFolderRight"
    Private Function GetFolderRight(ByVal roleType As Integer) As Integer
        Dim intFolderRight As Integer

        ' Encodes one flag column into a mask by OR-ing the bit of every row whose flag is True.
        ' Example: rows 0, 1 and 6 checked give 64 | 128 | 2 = 194, which ShowRolePower decodes
        ' back to the same rows.
        intFolderRight = 0

        '新建一个"视图对象\推荐零件\推荐工艺\推荐装备\新建
        If TreeListFolderType.Nodes(0).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 64 '新建一个"视图对象\推荐零件\推荐工艺\推荐装备\新建
        End If

        '查看"视图对象\推荐零件\推荐工艺\推荐装备\查看权限";
        If TreeListFolderType.Nodes(1).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 128
        End If

        '删除"视图对象\推荐零件\推荐工艺\推荐装备\删除权限";
        If TreeListFolderType.Nodes(2).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 32
        End If

        '编辑'视图对象\推荐零件\推荐工艺\推荐装备\编辑权限";
        If TreeListFolderType.Nodes(3).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 512
        End If

        '新建"视图对象\推荐零件\推荐工艺\推荐装备\新建对象";
        If TreeListFolderType.Nodes(4).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 1
        End If

        '关联"视图对象\推荐零件\推荐工艺\推荐装备\关联对象";
        If TreeListFolderType.Nodes(5).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 16
        End If

        '查看"视图对象\推荐零件\推荐工艺\推荐装备\查看对象";
        If TreeListFolderType.Nodes(6).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 2
        End If

        '删除"视图对象\推荐零件\推荐工艺\推荐装备\删除对象";
        If TreeListFolderType.Nodes(7).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 8
        End If

        '下载"视图对象\推荐零件\推荐工艺\推荐装备\下载对象";
        If TreeListFolderType.Nodes(8).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 256
        End If
        '打印
        If TreeListFolderType.Nodes(9).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 8192
        End If
        '检出"视图对象\推荐零件\推荐工艺\推荐装备\检出对象";
        If TreeListFolderType.Nodes(10).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 4
        End If

        '升级"视图对象\推荐零件\推荐工艺\推荐装备\升级检出;
        If TreeListFolderType.Nodes(11).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 1024
        End If

        '入库"视图对象\推荐零件\推荐工艺\推荐装备\直接入库";
        If TreeListFolderType.Nodes(12).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 2048
        End If

        '设置"视图对象\推荐零件\推荐工艺\推荐装备\设置权限";
        If TreeListFolderType.Nodes(13).Item(roleType) = True Then
            intFolderRight = intFolderRight Or 4096
        End If

        GetFolderRight = intFolderRight
    End Function
#End Region

#Region "FolderTree Checked"
    ''' <summary>
    ''' Checking a folder also selects it and, while the select-children box is ticked, expands it
    ''' and applies the same check state to all of its subfolders.
    ''' </summary>
    Private Sub TreeViewFolder_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewFolder.AfterCheck
        TreeViewFolder.SelectedNode = e.Node
        ' Without this box only the clicked folder changes state, and CallRecursive later collects
        ' just the folders that are explicitly checked.
        If CheckBoxSelectChildTreeNode.Checked Then
            If e.Node.Checked Then
                e.Node.ExpandAll()
                SetNodesChecked(CType(e.Node, TreeNode), True)
            Else
                SetNodesChecked(CType(e.Node, TreeNode), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag column for the current tab to True for rows 0 to 12.
    ''' </summary>
    Private Sub OptionALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionALL.CheckedChanged
        Dim intRown As Integer
        If OptionALL.Checked Then
            If GetSelectType() = "1" Then
                ' Row 13, the set-right row, is outside this range and keeps its previous value.
                For intRown = 0 To 12
                    TreeListFolderType.Nodes(intRown).Item(1) = True
                Next
            Else
                For intRown = 0 To 12
                    TreeListFolderType.Nodes(intRown).Item(2) = True
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the current tab's flag column for all fourteen rows.
    ''' </summary>
    Private Sub OptionDelAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionDelAll.CheckedChanged
        Dim intRown As Integer
        If OptionDelAll.Checked Then
            If GetSelectType() = "1" Then
                For intRown = 0 To 13
                    TreeListFolderType.Nodes(intRown).Item(1) = False
                Next
            Else
                For intRown = 0 To 13
                    TreeListFolderType.Nodes(intRown).Item(2) = False
                Next
            End If
        End If
    End Sub

#End Region

#Region "TvPerson Changed"
    ''' <summary>
    ''' Checking a person also selects that item, which raises SelectedIndexChanged and shows that
    ''' person's rights for the selected folder.
    ''' </summary>
    Private Sub ListViewPerson_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListViewPerson.ItemChecked
        If initializePerson Then
            e.Item.Selected = True
        End If
    End Sub
#End Region

#Region "TvPerson_SelectedIndexChanged"
    ''' <summary>
    ''' Shows the rights of the first selected person for the selected folder; with no folder
    ''' selected it does nothing.
    ''' </summary>
    Private Sub ListViewPerson_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewPerson.SelectedIndexChanged
        If ListViewPerson.SelectedItems.Count > 0 Then
            If TreeViewFolder.SelectedNode Is Nothing Then Exit Sub
            Dim intFolderId As Integer
            Dim strSelCode As String

            ' The folder id starts at character 8 of the node key, as in the other folder
            ' handlers.
            intFolderId = CInt(Mid(TreeViewFolder.SelectedNode.Name, 8))
            strSelCode = ListViewPerson.SelectedItems(0).Text
            ShowUserFolderPower(strSelCode, CStr(intFolderId))

        End If


    End Sub
#End Region

#Region "TvOrg NodeMouseClick"
    ''' <summary>
    ''' Only person nodes show rights; the enterprise root and organisation nodes return without
    ''' changing the display.
    ''' </summary>
    Private Sub TvOrg_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvOrg.NodeMouseClick
        Dim node As TreeNode = CType(e.Node, TreeNode)
        Dim selectCode As String
        Dim intFolderId As Integer

        selectCode = node.Name
        ' Clicking an organisation or the root leaves the checkmarks of the previous person on
        ' screen.
        If selectCode = VROOT Or Strings.Left(selectCode, 5) = "org__" Then Exit Sub
        ' Drops the five-character "psn__" prefix, leaving the user id.
        selectCode = Mid(selectCode, 6)
        If TreeViewFolder.SelectedNode Is Nothing Then Exit Sub
        intFolderId = CInt(Mid(TreeViewFolder.SelectedNode.Name, 8))
        ShowUserFolderPower(selectCode, CStr(intFolderId))
    End Sub
#End Region

#Region "ShowUserFolderPower"
    ''' <summary>
    ''' Fills the role column with the OR of the folder powers of every role the user holds, and the
    ''' personal column with the power granted to the user directly.
    ''' </summary>
    Private Sub ShowUserFolderPower(ByVal userId As String, ByVal folderId As String)
        Dim psnPer As New Evvovo.FenmeNo.DEL.User.Person
        Dim arrPSNRolesOut(,) As String
        Dim intRight As Integer = 0
        Dim fldPDMFolder As New Evvovo.FenmeNo.BRL.Folder.PDMFolder
        Dim intIndex As Integer
        Me.Cursor = Cursors.WaitCursor
        ' arrPSNRolesOut holds the user's roles in field 1, starting at index 1; field 1 is passed
        ' on as the role to GetFolderRolePower.
        psnPer.GetPsnAllRoles(userId, arrPSNRolesOut)
        '显示该userId的所有roleID的权限 角色权限
        For intIndex = 1 To UBound(arrPSNRolesOut, 2)
            ' Powers combine by OR, so a right held through any one role shows; for example roles
            ' with 64 and 2 give 66.
            intRight = intRight Or fldPDMFolder.GetFolderRolePower(CInt(folderId), arrPSNRolesOut(1, intIndex))
        Next
        ShowRolePower(1, intRight)

        '显示该userId单独设置的权限;
        intRight = fldPDMFolder.GetFolderUserPower(CInt(folderId), userId)
        ' The personal column shows only the user's own grant, not the inherited role rights,
        ' which stay grayed in column 1.
        ShowRolePower(2, intRight)
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "TreeViewFolder NodeMouseClick"
    ''' <summary>
    ''' Refreshes the checkmarks for the clicked folder and the owner currently selected on the
    ''' active tab. The load routine also calls it directly for the root folder.
    ''' </summary>
    Private Sub TreeViewFolder_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewFolder.NodeMouseClick
        Dim intFolderId As Integer
        Dim strSelCode As String
        ' Parses the folder id from the key before the tab checks, so a key whose text from
        ' character 8 is not numeric throws here on every tab.
        intFolderId = CInt(Mid(e.Node.Name, 8))
        ' On the person tab the first selected list item is used; if no item is selected the
        ' display is left unchanged.
        If TabControl1.SelectedIndex = 0 Then
            If ListViewPerson.SelectedItems.Count > 0 Then 'userview
                strSelCode = ListViewPerson.SelectedItems(0).Text
                ShowUserFolderPower(strSelCode, CStr(intFolderId))
            End If
            Return
        ElseIf TabControl1.SelectedIndex = 1 Then 'org
            If Not TvOrg.SelectedNode Is Nothing Then
                strSelCode = TvOrg.SelectedNode.Name
                If strSelCode = VROOT Or Strings.Left(strSelCode, 5) = "org__" Then Exit Sub
                strSelCode = Mid(strSelCode, 6)
                ShowUserFolderPower(strSelCode, CStr(intFolderId))
            End If
            Return
        ElseIf TabControl1.SelectedIndex = 2 Then
            Dim strCurrentRoleName As String
            Dim intRolePower As Integer
            Dim myFolder As Evvovo.FenmeNo.BRL.Folder.PDMFolder
            If TvRole.SelectedNode Is Nothing Then Exit Sub
            strCurrentRoleName = TvRole.SelectedNode.Text
            ' Person nodes are tested by key prefix here; the simulated click on load reaches this
            ' branch.
            If TvRole.SelectedNode.Name = "pdmrole" Or Strings.Left(TvRole.SelectedNode.Name, 5) = "psn__" Then Exit Sub
            myFolder = New Evvovo.FenmeNo.BRL.Folder.PDMFolder
            intRolePower = myFolder.GetFolderRolePower(intFolderId, strCurrentRoleName)
            ShowRolePower(1, intRolePower)
        End If

    End Sub
#End Region

#Region "ButtonShow"
    ''' <summary>
    ''' Gathers the checked folders and the current tab's chosen roles or people, as SetFolderRight
    ''' does, and opens FrmFolderRightShow modally to list their rights.
    ''' </summary>
    Private Sub ButtonRightShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRightShow.Click
        Dim resStr(1) As String
        Dim vcoFolder As Collection
        Dim resArr() As String
        Dim fmtFolderRightShow As FrmFolderRightShow
        ' With no checked folder the form is not opened and a prompt is shown instead.
        vcoFolder = CallRecursive(TreeViewFolder)
        If vcoFolder.Count = 0 Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_pleasesele") & UilFolderCommFunc.TiTleKeyword & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_forpertoshow"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The same role or person split as in SetFolderRight; an empty selection shows the
        ' matching prompt and stops.
        If GetSelectType() = "1" Then
            Dim strCurrentRole As String
            strCurrentRole = GetSelectObject()
            If strCurrentRole.Length > 0 Then
                resArr = Split(strCurrentRole, ",")
            Else
                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_selesetauthorole"), MsgBoxStyle.Information)
                Exit Sub
            End If

        Else
            Dim strSig As String
            strSig = GetSelectObject()
            If strSig.Length > 0 Then
                resArr = Split(strSig, ",")
            Else
                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_selesetauthouser"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' The owner ids, the owner type from GetSelectType and the checked folder keys are passed
        ' in before ShowDialog.
        fmtFolderRightShow = New FrmFolderRightShow
        fmtFolderRightShow.colRole = resArr
        fmtFolderRightShow.ShowType = GetSelectType()
        fmtFolderRightShow.colFolder = vcoFolder
        fmtFolderRightShow.ShowDialog()
    End Sub
#End Region

End Class

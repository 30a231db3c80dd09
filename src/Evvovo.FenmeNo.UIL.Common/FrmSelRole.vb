' Shows a dialog for picking people, an organisation or a role from three tabs: a checkbox list of
' all persons, an organisation tree and a role tree, with both trees loaded one level at a time on
' expand. Tree node keys carry a prefix ("org__", "psn__", "role__"), and a child keyed "virtual"
' marks a node whose children are not loaded yet. The IsMessage, IsSelOrg, IsAllowSelectRole and
' IsRight flags must be set before the form loads, because Load and the check handlers read them.
' When the user confirms, CmdOk_Click walks the list and then both trees and fills SelSend and
' SelectionName. Outside message mode the first checked item wins and is returned as one tagged
' entry such as "@psn@id". In message mode every checked person is merged into one comma-separated
' list.
Option Explicit On

Public Class FrmSelRole
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Key of the organisation tree root. It is also passed to GetChildOrgs to fetch the top-level
    ''' organisations, and the expand handler treats a node with this key as already loaded.
    ''' </summary>
    Const VROOT As String = "rtEnterprise" '根节点
    Const clsidFRL As String = "frl" '角色类的标识
    ''' <summary>
    ''' When this and IsSelOrg are both true, cascading check changes leave organisation nodes
    ''' untouched. When IsSelOrg is true and this is false, mouse checks in the organisation tree do
    ''' no cascading at all.
    ''' </summary>
    Public IsSingleSelectOrg As Boolean '组织结构是否为单选
    ''' <summary>
    ''' Comma-terminated ids gathered by CmdOk_Click, e.g. "u1,u2,". The merge loops there depend on
    ''' every entry ending with a comma.
    ''' </summary>
    Private orgSel As String '发送消息时,选择的存储
    Private psnSel As String '发送消息时,选择的存储
    Private psnSelName As String '发送消息时,选择的存储
    Private roleSel As String '发送消息时角色选择的存储
    Private m_isAllowSelectRole As Boolean '是否允许选择角色
    Private m_selSend As String '选择返回的要发送消息的用户
    Private m_isMessage As Boolean '是否是发送消息用
    Private m_isRight As Boolean
    Private lastItem As ListViewItem '最后选择的节点
    ''' <summary>
    ''' Last node checked by mouse outside message mode. When a different node is checked, this node
    ''' and its descendants are cleared, so only one branch keeps its checks.
    ''' </summary>
    Private lastOrgNode As TreeNode
    Private lastRoleNode As TreeNode '记录最后检入角色的节点,调用InitRight时刷新用
    Private m_isSelOrg As Boolean '是否只是选择组织结构
    ''' <summary>
    ''' Parallel to m_selSend but built from node or item display text instead of ids.
    ''' </summary>
    Private m_selName As String '不包含标记(如@"org"),从中的上层函数取，通过他来判断函数的返回值
    Private orgUserName As String
    Private roleUserName As String
    ''' <summary>
    ''' Turns on multi-recipient mode, in which checks cascade to children and CmdOk_Click merges
    ''' every checked person instead of returning the first hit.
    ''' </summary>
    Public WriteOnly Property IsMessage() As Boolean
        Set(ByVal Value As Boolean)
            m_isMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Read in Load to drop the person and role tabs, so it must be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property IsSelOrg() As Boolean
        Set(ByVal Value As Boolean)
            m_isSelOrg = Value
        End Set
    End Property

    ''' <summary>
    ''' Valid only after CmdOk_Click has run; it is an empty string when nothing was checked.
    ''' </summary>
    Public ReadOnly Property SelSend() As String
        Get
            SelSend = m_selSend
        End Get
    End Property

    Public ReadOnly Property SelectionName() As String
        Get
            SelectionName = m_selName
        End Get
    End Property

    Public WriteOnly Property IsAllowSelectRole() As Boolean
        Set(ByVal Value As Boolean)
            m_isAllowSelectRole = Value
        End Set
    End Property

    ''' <summary>
    ''' When true, the organisation tree keeps checks only on person nodes, and checking a node does
    ''' not cascade to its children.
    ''' </summary>
    Public WriteOnly Property IsRight() As Boolean
        Set(ByVal Value As Boolean)
            m_isRight = Value
        End Set
    End Property

    '主窗体加载
    Private Sub FrmSelRole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set before any tab is removed, while TabPage1 to TabPage3 are all still in
        ' the control.
        InitText()
        If m_isSelOrg = False Then
            ShowAllPerson()
        Else
            ' The organisation tab is selected first, so it is the page shown once the
            ' selected person tab is gone.
            Me.Tab.SelectedTab = TabPage2
            Me.Tab.TabPages.RemoveAt(0)
        End If
        InitOrg() '初始化组织权限
        If m_isSelOrg = False Then
            InitRole() '初始化角色权限
        Else
            ' After the earlier RemoveAt(0), the role tab has moved from index 2 to index 1, so
            ' this leaves only the organisation tab.
            Me.Tab.TabPages.RemoveAt(1)
        End If
        ' Clears per-dialog selection state so a reused form starts with no remembered nodes.
        psnSelName = ""
        psnSel = ""
        orgSel = ""
        roleSel = ""
        lastItem = Nothing
        lastOrgNode = Nothing
        lastRoleNode = Nothing
    End Sub

    Private Sub InitText()
        '初始化窗体的文字

        '初始化所有选中人员
        TabPage1.TabIndex = 0 '显示第一页
        TabPage1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_selestaff")
        ColumnHeader1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_LoginName")
        ColumnHeader2.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_name")
        ' Keys for image indices 0, 1 and 2, which the trees and list use for roles, persons and
        ' organisations.
        ImageList1.Images.SetKeyName(0, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_role") & ".ico")
        ImageList1.Images.SetKeyName(1, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff") & ".ico")
        ImageList1.Images.SetKeyName(2, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_org") & ".ico")
        TabPage2.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_selectorg")
        TabPage3.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_selectrole")
        ' The "&" prefix makes C and O the Alt access keys of the buttons.
        CmdCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        CmdOk.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_selestaff")
    End Sub

    Private Sub ShowAllPerson()
        '添加所有人员到列表
        Try
            Dim iCol As Integer
            Dim curItem As ListViewItem
            Dim arrCols(,) As String
            Me.LvPsn.Items.Clear()
            ' ColPerson is read with row 0 as login name, row 1 as display name and row 2 as a
            ' flag where -1 marks a deleted person. The loop starts at column 1.
            arrCols = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_Person.ColPerson
            For iCol = 1 To UBound(arrCols, 2)
                If CInt(arrCols(2, iCol)) <> -1 Then '未删除
                    ' Item text is the trimmed login name, which CmdOk_Click returns as the person
                    ' id; the sub-item holds the display name.
                    curItem = Me.LvPsn.Items.Add("", Trim(arrCols(0, iCol)), 1)
                    curItem.SubItems.Add(arrCols(1, iCol))
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub InitOrg()
        '初始化组织权限
        Try
            Dim nodeCurrent As TreeNode
            Dim nodeTemp As TreeNode
            Dim colOrgs As Collection
            nodeCurrent = TvOrg.Nodes.Add(VROOT, Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CompanyName, 2, 2) ' 添加文件夹节点到TreeView中
            ' Each entry is itself a Collection read as item 1 = organisation id and item 2 =
            ' display name.
            colOrgs = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetChildOrgs(VROOT) '取根节点的子节点
            If colOrgs.Count > 0 Then
                Dim colTemp As Collection
                For Each colTemp In colOrgs
                    nodeTemp = nodeCurrent.Nodes.Add("org__" & colTemp(1), colTemp(2), 2, 2)
                    ' The placeholder gives the node an expand glyph. TvOrgExpanded clears it and
                    ' loads the real children on first expand or check.
                    nodeTemp.Nodes.Add("virtual", "")
                Next
                ' Expanding the root raises AfterExpand, but TvOrgExpanded exits for VROOT, so the
                ' children added here are kept.
                nodeCurrent.Expand()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the users of a role node the first time it is expanded or checked, turning login names
    ''' into display names from the global person array.
    ''' </summary>
    Private Sub TvRoleExpanded(ByVal node As TreeNode)
        Dim colRoles, colTemp As Collection
        Dim i, j As Integer
        Dim strTemp As String
        Dim nodeTemp As TreeNode
        Dim arrPsn(,) As String

        Try
            ' The root key "pdmrole" has no "__", so Split returns the whole key and the root is
            ' skipped here, as are person leaves.
            strTemp = Split(node.Name, "__")(0)
            '判断是否已展开过或为人员节点
            If strTemp = "pdmrole" Or Strings.Left(node.Name, 5) = "psn__" Then
                Exit Sub
            End If
            nodeTemp = node
            ' Children are fetched only while the "virtual" placeholder is present, so role
            ' users already loaded keep their check marks.
            If nodeTemp.Nodes.ContainsKey("virtual") Then
                nodeTemp.Nodes.Clear()
            Else
                Exit Sub
            End If
            ' For "role__Admin" this yields "Admin", the role name passed to GetRoleUser.
            strTemp = Split(node.Name, "__")(1)
            colRoles = New Collection
            colRoles = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetRoleUser(strTemp)
            arrPsn = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_Person.ColPerson
            colTemp = New Collection
            '获取人员名
            For i = 1 To colRoles.Count
                For j = 1 To UBound(arrPsn, 2)
                    If colRoles.Item(i).ToString.Trim.ToLower = arrPsn(0, j).ToString.Trim.ToLower Then
                        colTemp.Add(arrPsn(1, j).ToString)
                        Exit For
                    End If
                Next
                ' When no match was found the For loop ends with j = UBound + 1, so the raw login
                ' name is used. colTemp therefore always has one entry per role user.
                If j > UBound(arrPsn, 2) Then
                    colTemp.Add(colRoles.Item(i).ToString)
                End If
            Next

            '添加角色人员节点
            For j = 1 To colRoles.Count
                ' Key "psn__" plus login name, text is the display name, image 1 for persons.
                node.Nodes.Add("psn__" & colRoles.Item(j), colTemp.Item(j), 1, 1)
            Next
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_loadsubnodeerr") & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the role tree: one "pdmrole" root with a lazily loaded child per role from FunRole.
    ''' Each child uses the role name as both key suffix and text.
    ''' </summary>
    Private Sub InitRole()
        Dim funr As New Evvovo.FenmeNo.BRL.User.FunRole
        Dim iRole As Integer
        Dim nodeTemp, nodeParent As TreeNode
        Try
            funr.LoadAllId()
            nodeParent = TvRole.Nodes.Add("pdmrole", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_pdmsysrole"), 0, 0)
            For iRole = 1 To funr.Count
                ' Only the image index is given, so the default selected image is used when the
                ' node is selected.
                nodeTemp = nodeParent.Nodes.Add("role__" & funr.Item(iRole).ToString(), funr.Item(iRole).ToString(), 0)
                nodeTemp.Nodes.Add("virtual", "")
            Next
            funr = Nothing
            nodeParent.Expand()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively sets every descendant of node, but not node itself, to the given check state.
    ''' Checks set in code raise AfterCheck with TreeViewAction.Unknown, which both AfterCheck
    ''' handlers ignore, so this does not recurse through the events.
    ''' </summary>
    Private Sub AllNodesUnChecked(ByVal node As TreeNode, ByVal operation As Boolean)
        Dim nodeTemp As TreeNode
        Try
            For Each nodeTemp In node.Nodes
                '选择组织结构时,底下无论有多少层子节点(包括人员),都不选
                If m_isSelOrg = True And IsSingleSelectOrg = True And nodeTemp.Name.Substring(0, 5) = "org__" Then
                    '单选,节点为组织
                Else
                    nodeTemp.Checked = operation
                End If
                AllNodesUnChecked(nodeTemp, operation)
            Next
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_setnodestaerr") & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the "virtual" placeholder of an organisation node with its child organisations and,
    ''' unless only organisations are being picked, its member persons.
    ''' </summary>
    Private Sub TvOrgExpanded(ByVal node As TreeNode)
        'TvOrgExpanded添加节点和人员节点
        Dim nodeTemp As TreeNode
        Dim strFold As String
        Dim rels As New Evvovo.FenmeNo.BRL.User.OrgPerRel()
        Dim arrRels(,) As String
        Dim colChild As Collection
        Dim i As Integer

        Try
            '获取子节点
            If node.Name <> VROOT Then '子节点
                ' For "org__D01" this gives "D01", the organisation id passed to the data layer.
                strFold = Split(node.Name, "__")(1)
            Else '根节点
                strFold = VROOT
            End If
            '判断是否已展开过或为人员节点
            If strFold = VROOT Or Strings.Left(node.Name, 5) = "psn__" Then
                Exit Sub
            End If
            ' Children are fetched only while the "virtual" placeholder is present, so child
            ' nodes already loaded keep their check marks.
            If node.Nodes.ContainsKey("virtual") Then
                node.Nodes.Clear()
            Else
                Exit Sub
            End If
            colChild = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetChildOrgs(strFold) '取组织的子节点
            If colChild.Count > 0 Then
                Dim colTemp As Collection
                For Each colTemp In colChild
                    nodeTemp = node.Nodes.Add("org__" & colTemp(1), colTemp(2), 2, 2)
                    nodeTemp.Nodes.Add("virtual", "")
                Next
            End If
            ' Persons are added after the child organisations, so they are listed below them.
            If m_isSelOrg = False Then
                '检入时可只选择组织结构，不需单个人员
                rels.ObjectOne = Split(node.Name, "__")(1)
                If rels.GetTwoObject(arrRels) Then
                    '添加人员节点
                    For i = 1 To UBound(arrRels, 2)
                        nodeTemp = node.Nodes.Add("psn__" & arrRels(1, i), arrRels(2, i), 1, 1)
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_exporgerror") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to mouse checks, because the checks this handler and AllNodesUnChecked set in
    ''' code arrive with another action.
    ''' </summary>
    Private Sub TvOrg_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvOrg.AfterCheck
        Dim tempNode As TreeNode
        Try
            If e.Action = TreeViewAction.ByMouse Then
                ' When several organisations may be picked, a mouse check toggles only that node,
                ' with no cascading and no single-choice rule.
                If Me.m_isSelOrg = True And Me.IsSingleSelectOrg = False Then
                    Exit Sub
                End If
                '发送消息时，如果不同时选中两个组织结构，或选中的不同的一个节点，则不允许选择
                If m_isMessage = False And e.Node.Name <> VROOT Then
                    If lastOrgNode IsNot Nothing AndAlso lastOrgNode.Name <> e.Node.Name Then
                        lastOrgNode.Checked = False
                        AllNodesUnChecked(lastOrgNode, False)
                    End If
                    lastOrgNode = e.Node
                End If
                ' Loads children before cascading, so newly created person and organisation nodes
                ' also receive the check state.
                TvOrgExpanded(e.Node) '先检查有没有未展开的节点。
                If e.Node.Checked = True Then '选择
                    ' Expanding the whole branch loads every level through AfterExpand, so
                    ' the descendants exist for the node walk in CmdOk_Click.
                    e.Node.ExpandAll() '展开所有节点
                    ' The root cascades only in message mode. Outside it the root is unchecked
                    ' again below, so no children are touched.
                    If m_isMessage = True Or e.Node.Name <> VROOT Then
                        If m_isRight = False Then
                            AllNodesUnChecked(e.Node, True) '组织只能选择一个，所以不做这样的处理了，免得选择绑定时，将被选择的节点所处组织选择了
                        End If
                    End If
                Else
                    ' Unchecking always clears the whole branch, whatever mode is set.
                    AllNodesUnChecked(e.Node, False) '置取消子节点的选择
                End If

                '点击父节点，选择所有子节点，包括子节点的子节点，只能选择最上面的组织
                If m_isMessage = False Then
                    tempNode = e.Node
                    If tempNode Is Nothing Then
                        Exit Sub
                    Else
                        If tempNode.Name = VROOT Then
                            If tempNode.Checked = True Then
                                tempNode.Checked = False
                            End If
                        End If
                    End If

                End If
                ' Only person nodes keep a check; an organisation checked by mouse is unchecked
                ' again here.
                If m_isRight = True Then
                    If Not Strings.Left(tempNode.Name, 5) = "psn__" Then
                        If tempNode.Checked = True Then
                            tempNode.Checked = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_seleerror") & ex.Message)
        End Try
    End Sub

    Private Sub TvOrg_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvOrg.AfterExpand
        TvOrgExpanded(e.Node) '展开节点，添加节点和人员节点
    End Sub

    ''' <summary>
    ''' Double-click checks the selected node and confirms at once.
    ''' </summary>
    Private Sub TvOrg_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TvOrg.DoubleClick
        Try
            If Not Me.TvOrg.SelectedNode Is Nothing Then
                If Me.TvOrg.SelectedNode.Name <> VROOT Then
                    ' And binds tighter than Or, so this reads (not message and not IsRight) or
                    ' not an organisation. Persons are always accepted, and organisations only
                    ' outside message and IsRight modes.
                    If m_isMessage = False And m_isRight = False Or Not Strings.Left(Me.TvOrg.SelectedNode.Name, 5) = "org__" Then
                        '只能双击选择人员和角色
                        Me.TvOrg.SelectedNode.Checked = True
                        ' The check above is set in code, so AfterCheck does not cascade, and
                        ' CmdOk_Click closes the dialog.
                        CmdOk_Click(sender, e)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_orgdouseleerr") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '找到所有被选择的节点
    Private Sub LoopOrg(ByVal node As TreeNode, ByVal forMessage As Boolean)
        Dim nodeTemp As TreeNode

        '不能为空
        If node Is Nothing Then
            Exit Sub
        End If

        '遍历所有节点
        nodeTemp = node
        While Not (nodeTemp Is Nothing)
            '找到所有挂勾选的节点
            If nodeTemp.Checked Then
                If forMessage Then
                    If Strings.Left(nodeTemp.Name.Trim, 5) = "psn__" Then '人员(名称加前缀psn)
                        orgSel = orgSel & Mid$(nodeTemp.Name.ToString, 6) & ","
                        orgUserName = orgUserName & nodeTemp.Text.ToString.Trim & ","
                    End If
                Else
                    '将节点加到返回字符串上
                    If Strings.Left(nodeTemp.Name, 5) = "org__" Then
                        '如果只选择组织结构，将检入到那个组织，并只检入这个组织，不检入其下的子组织结构和人员
                        If m_isSelOrg = True Then  '如果只是选择组织结构，返回当前选择的组织结构
                            m_selSend = m_selSend + Mid$(nodeTemp.Name.Trim, 6) & ","
                            m_selName = m_selName + nodeTemp.Text.ToString.Trim & ","
                        Else
                            '因只能选择一个组织结构,所有的人员动作都权限都是针对当前组织结构的
                            m_selSend = "@org@" & Mid$(nodeTemp.Name.ToString, 6)
                            m_selName = "@org@" & nodeTemp.Text.ToString.Trim
                            Exit Sub
                        End If
                    ElseIf Strings.Left(nodeTemp.Name.Trim, 5) = "psn__" Then  '如果是操作人员,返回人员
                        m_selSend = "@psn@" & Mid$(nodeTemp.Name.Trim, 6)
                        m_selName = "@psn@" & nodeTemp.Text.ToString.Trim
                        Exit Sub
                    End If
                End If
            End If
            nodeTemp = nodeTemp.NextVisibleNode
        End While
    End Sub

    '找到所有被选择的节点
    Private Sub LoopRole(ByVal node As TreeNode, ByVal forMessage As Boolean)
        Dim nodeTemp As TreeNode

        '不能为空
        If node Is Nothing Then
            Exit Sub
        End If

        Try
            '遍历所有节点
            For Each nodeTemp In node.Nodes
                LoopRole(nodeTemp, forMessage)
                If nodeTemp.Checked Then
                    If forMessage Then
                        If Strings.Left(nodeTemp.Name, 5) = "psn__" Then
                            roleSel = roleSel & Mid$(nodeTemp.Name, 6, nodeTemp.Name.Length - 6) & ","
                            roleUserName = roleUserName & nodeTemp.Text.ToString.Trim & ","
                        ElseIf Strings.Left(nodeTemp.Name, 5) = "role__" Then
                            LoopRole(nodeTemp, forMessage)
                        End If
                    Else
                        '将节点加到返回字符串上
                        If Strings.Left(nodeTemp.Name, 5) = "psn__" Then
                            m_selSend = "@psn@" & Mid$(nodeTemp.Name, 6, nodeTemp.Name.Length - 6)
                            m_selName = "@psn@" & nodeTemp.Text.ToString.Trim
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the next node in pre-order: the first child, else the next sibling, else the next
    ''' sibling of the nearest ancestor that has one. For root R with children A (child A1) and B,
    ''' the order is R, A, A1, B, and then Nothing.
    ''' </summary>
    Private Function NextTreeNode(ByVal node As TreeNode) As TreeNode
        If node.Nodes.Count > 0 Then
            Return node.Nodes(0)
        End If
        While Not (node Is Nothing)
            If Not (node.NextNode Is Nothing) Then
                Return node.NextNode
            End If
            node = node.Parent
        End While
        Return Nothing
    End Function

    '选择"确定"
    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim nodeSelRole, nodeSelOrg As TreeNode '找选择节点
        Dim strPos As Integer '临时变量
        Dim userTemp As String '临时变量
        Dim item As ListViewItem
        '初始化
        m_selSend = ""
        m_selName = ""
        '选择所有人员
        psnSel = ""
        psnSelName = ""

        ' Outside message mode the first checked list item is the result, ahead of anything
        ' checked in the trees.
        For Each item In LvPsn.CheckedItems
            If m_isMessage = True Then
                psnSel = psnSel & item.Text & ","
                psnSelName = psnSelName & item.SubItems(1).Text & ","
            Else
                m_selSend = "@psn@" & item.Text
                m_selName = "@psn@" & item.SubItems(1).Text
                GoTo Done
            End If
        Next

        '循环组织结构
        orgSel = ""
        orgUserName = ""
        nodeSelOrg = If(Me.TvOrg.Nodes.Count > 0, Me.TvOrg.Nodes(0), Nothing)
        ' The walk starts at the first root node and visits every loaded node, including
        ' those scrolled out of view or inside collapsed branches.
        While Not (nodeSelOrg Is Nothing)
            '找到所有挂勾选的节点
            If nodeSelOrg.Checked Then
                If m_isMessage Then
                    If Strings.Left(nodeSelOrg.Name, 5) = "psn__" Then '人员(名称加前缀psn)
                        ' Mid from position 6 drops the five-character "psn__" prefix: "psn__bob"
                        ' becomes "bob".
                        orgSel = orgSel & Mid$(nodeSelOrg.Name, 6) & ","
                        orgUserName = orgUserName & nodeSelOrg.Text & ","
                    End If
                Else
                    '将节点加到返回字符串上
                    If Strings.Left(nodeSelOrg.Name, 5) = "org__" Then
                        '如果只选择组织结构，将检入到那个组织，并只检入这个组织，不检入其下的子组织结构和人员
                        If m_isSelOrg = True Then  '如果只是选择组织结构，返回当前选择的组织结构
                            ' In organisation-only mode every checked organisation is collected,
                            ' e.g. "D01,D02,". The trailing comma stays, because the trimming and
                            ' overwrite below apply to the person lists.
                            m_selSend = m_selSend + Mid$(nodeSelOrg.Name, 6) & ","
                            m_selName = m_selName + nodeSelOrg.Text & ","
                        Else  '因只能选择一个组织结构,所有的人员动作都权限都是针对当前组织结构的
                            ' Because the walk is pre-order, a checked organisation is returned
                            ' ahead of any checked persons beneath it.
                            m_selSend = "@org@" & Mid$(nodeSelOrg.Name, 6)
                            m_selName = "@org@" & nodeSelOrg.Text
                            GoTo Done
                        End If

                    ElseIf Strings.Left(nodeSelOrg.Name, 5) = "psn__" Then  '如果是操作人员,返回人员
                        m_selSend = "@psn@" & Mid$(nodeSelOrg.Name, 6)
                        m_selName = "@psn@" & nodeSelOrg.Text
                        GoTo Done
                    End If
                End If
            End If
            ' NextTreeNode visits only nodes already created, so branches never expanded or
            ' checked contribute nothing.
            nodeSelOrg = NextTreeNode(nodeSelOrg)
        End While

        '循环角色，如果从角色中选出用户，先将人员名称记录下来
        roleSel = ""
        roleUserName = ""
        nodeSelRole = If(TvRole.Nodes.Count > 0, TvRole.Nodes(0), Nothing)
        While Not (nodeSelRole Is Nothing)
            '找到所有挂勾选的节点
            If nodeSelRole.Checked Then

                If m_isMessage Then
                    If Strings.Left(nodeSelRole.Name, 5) = "psn__" Then
                        roleSel = roleSel & Mid$(nodeSelRole.Name, 6) & ","
                        roleUserName = roleUserName & nodeSelRole.Text & ","
                    End If
                Else
                    '将节点加到返回字符串上
                    If Strings.Left(nodeSelRole.Name, 6) = "role__" Then
                        m_selSend = "@role@" & Mid$(nodeSelRole.Name, 7)
                        m_selName = "@role@" & nodeSelRole.Text
                        GoTo Done
                    ElseIf Strings.Left(nodeSelRole.Name, 5) = "psn__" Then
                        m_selSend = "@psn@" & Mid$(nodeSelRole.Name, 6)
                        m_selName = "@psn@" & nodeSelRole.Text
                        GoTo Done
                    End If
                End If
            End If
            nodeSelRole = NextTreeNode(nodeSelRole)
        End While

        '合并消息接收者
        Dim user As String
        '把选择的角色下的用户加入
        While Not (roleSel = "")
            strPos = InStr(1, roleSel, ",")
            user = Mid(roleSel, 1, strPos - 1)

            ' A role user is skipped when its id is already in psnSel.
            If InStr(1, "," & psnSel, "," & user & ",") = 0 Then
                psnSel = psnSel & user & ","
            End If
            roleSel = Mid(roleSel, strPos + 1)
        End While


        While Not (roleUserName = "")
            strPos = InStr(1, roleUserName, ",")
            userTemp = Mid(roleUserName, 1, strPos - 1)

            If InStr(1, psnSelName, userTemp) = 0 Then
                psnSelName = psnSelName & userTemp & ","
            End If
            roleUserName = Mid(roleUserName, strPos + 1)
        End While

        '收件人检入到组织结构时，选择组织结构下的所有用户
        While Not (orgSel = "")
            strPos = InStr(1, orgSel, ",")
            user = Mid(orgSel, 1, strPos - 1)
            If InStr(1, psnSel, user + ",") = 0 Then
                psnSel = psnSel & user & ","
            End If
            orgSel = Mid(orgSel, strPos + 1)
        End While

        While Not (orgUserName = "")
            strPos = InStr(1, orgUserName, ",")
            userTemp = Mid(orgUserName, 1, strPos - 1)

            If InStr(1, psnSelName, userTemp) = 0 Then
                psnSelName = psnSelName & userTemp & ","
            End If
            orgUserName = Mid(orgUserName, strPos + 1)
        End While

        ' Removes the final separator: "a,b," becomes "a,b".
        If psnSelName.EndsWith(",") = True Then
            psnSelName = psnSelName.Substring(0, psnSelName.Length - 1)
            psnSel = psnSel.Substring(0, psnSel.Length - 1)
        End If
        ' Outside organisation-only mode the merged person lists are the result. If nothing was
        ' checked at all, both stay empty strings.
        If Not m_isSelOrg Then
            m_selSend = psnSel
            m_selName = psnSelName
        End If

Done:
        ' Confirms even when the result is empty, so callers should check SelSend as well as the
        ' dialog result.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the same single-choice, cascading and root rules as the organisation tree, but for
    ''' roles. Role nodes cascade only when roles may be selected.
    ''' </summary>
    Private Sub TvRole_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvRole.AfterCheck
        If e.Action = TreeViewAction.ByMouse Then
            ' Outside message mode the previously checked role branch is cleared before the new
            ' node is remembered.
            If m_isMessage = False And e.Node.Name <> "pdmrole" Then
                If lastRoleNode IsNot Nothing AndAlso lastRoleNode.Name <> e.Node.Name Then
                    lastRoleNode.Checked = False
                    AllNodesUnChecked(lastRoleNode, False)
                End If
                lastRoleNode = e.Node
            End If
            TvRoleExpanded(e.Node) '先检查有没有未展开的节点。
            If e.Node.Checked = True Then '选择
                e.Node.ExpandAll() '展开所有节点
                ' Checking a role also checks its users only in message mode or when roles may be
                ' selected; the root never cascades outside message mode.
                If m_isMessage = True Or (m_isAllowSelectRole = True And e.Node.Name <> "pdmrole") Then
                    AllNodesUnChecked(e.Node, True) '子节点的状态与父节点的状态一样:用于发送消息，允许选择角色进行绑定时
                End If
            Else
                If m_isMessage = True Or m_isAllowSelectRole = True Then
                    AllNodesUnChecked(e.Node, False) '置取消子节点的选择
                End If
            End If

            '如果恰在此时双机ok按钮，那么先退出者调用ok后才e.Node才有值;把pdmrole节点置为为选择状态
            If m_isMessage = False Then
                Dim tempNode As TreeNode
                tempNode = e.Node
                If tempNode Is Nothing Then
                    Exit Sub
                Else
                    If tempNode.Name = "pdmrole" Then
                        '如果是根节点，目前不允许选中状态
                        If tempNode.Checked = True Then
                            tempNode.Checked = False
                        End If
                    End If
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' If no item has focus, the exception is swallowed and the dialog stays open.
    ''' </summary>
    Private Sub LvPsn_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvPsn.DoubleClick
        '双击列表中的一项进行绑定
        Try
            LvPsn.FocusedItem.Checked = True
            CmdOk_Click(sender, e)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub LvPsn_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LvPsn.ItemCheck
        ' Focus follows the item being checked, so a double-click after a check acts on the same
        ' item.
        LvPsn.FocusedItem = LvPsn.Items.Item(e.Index)
    End Sub
    Private Sub LvPsn_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LvPsn.ItemChecked
        Me.LvPsn.FocusedItem = e.Item
    End Sub

    ''' <summary>
    ''' Uses HitTest to find the node under the mouse and removes checks that the current mode does
    ''' not allow.
    ''' </summary>
    Private Sub TvOrg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TvOrg.MouseUp
        Dim node As TreeNode '找选择节点

        Try
            '发送消息时，如果不同时选中两个组织结构或人员，或选中的不同的一个节点，则不允许选择
            If m_isMessage = False Then
                node = Me.TvOrg.HitTest(e.X, e.Y).Node
                If node Is Nothing Then
                    Exit Sub
                Else
                    ' Outside message mode the root can be clicked but never stays checked.
                    If node.Name = VROOT Then
                        '如果是根节点，目前不允许选中状态
                        If node.Checked = True Then
                            node.Checked = False
                        End If
                    End If
                End If
            End If
            ' In IsRight mode only person nodes keep a check.
            If m_isRight = True Then

                If Strings.Left(node.Name, 5) <> "psn__" Then

                    If node.Checked = True Then
                        node.Checked = False
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_mouseupclickerr") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub


    Private Sub TvRole_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvRole.AfterExpand
        TvRoleExpanded(e.Node) '展开节点，添加节点和人员节点
    End Sub

    Private Sub TvRole_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TvRole.DoubleClick
        Try
            If Not Me.TvRole.SelectedNode Is Nothing Then
                If Me.TvRole.SelectedNode.Name <> "pdmrole" Then
                    ' Role nodes confirm on double-click only when role selection is allowed;
                    ' person nodes under a role always do.
                    If Strings.Left(Me.TvRole.SelectedNode.Name, 6) = "role__" And m_isAllowSelectRole = False Then
                        Exit Sub
                    End If
                    '只能双击选择人员和角色
                    Me.TvRole.SelectedNode.Checked = True
                    CmdOk_Click(sender, e)
                End If
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_roledouseleerr") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub TvRole_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TvRole.MouseUp
        Dim node As TreeNode '找选择节点
        '发送消息时，如果不同时选中两个组织结构或人员，或选中的不同的一个节点，则不允许选择
        If m_isMessage = False Then
            node = Me.TvRole.HitTest(e.X, e.Y).Node
            If node Is Nothing Then
                Exit Sub
            Else
                ' And binds tighter than Or: a role node is unchecked when role selection is not
                ' allowed, and the root is always unchecked.
                If Strings.Left(node.Name, 6) = "role__" And m_isAllowSelectRole = False Or node.Name = "pdmrole" Then
                    '如果是根节点，目前不允许选中状态
                    If node.Checked = True Then
                        node.Checked = False
                    End If
                End If
            End If
        End If
    End Sub

End Class

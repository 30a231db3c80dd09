' Lets a user maintain configuration variable groups, the variables in each group and each
' variable's option values. They appear as a three-level tree (root, group, variable) beside a
' list whose columns change with the level being shown. InitTree and InitLV read through
' PDMConfiguration and ConfigurationUserCode and, as they load, refill the form's name arrays and
' counters, which the add and delete paths then consult and adjust. Clicks on the tree or the list
' set the shared state field, and the add, modify and delete handlers, reached from the context
' menu or the toolbar, branch on it and check object-class rights on "cfgvar". Edits go through
' the FrmEditConfig dialog; deletes stop when CheckSpecUsed or CheckSpeccodeUsed finds a
' reference, group and variable writes run inside AccessDatabase transaction tasks, and each
' completed modify or delete is logged.
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmDefineConfig
    ''' <summary>
    ''' Group names as InitTree read them, untrimmed, in load order; cGroupNumber counts them.
    ''' ModGroupName renames entries and DelGroup removes one through DelItem.
    ''' </summary>
    Dim astrGroup() As String   '变量组
    ''' <summary>
    ''' Keys of every variable under every group, filled by InitTree and shrunk by DelItem on
    ''' delete; cSpecNumber tracks the count and is passed to the edit dialog as ConfigNum.
    ''' </summary>
    Dim astrSpec() As String    '变量
    ''' <summary>
    ''' Option ids of the variable InitLV last listed, rebuilt from index 0 each time; cCodeNumber
    ''' is the count, and AddCode compares fresh data against the first cCodeNumber entries.
    ''' </summary>
    Dim astrCode() As String    '变量选项
    Dim cGroupNumber As Integer '变量组数
    ''' <summary>
    ''' Node whose contents the list shows now. InitTree resets it to the root; NodeMouseClick
    ''' reloads the list only when the clicked node's Tag differs from this one's.
    ''' </summary>
    Dim nodCur As TreeNode      '当前结点
    Dim isNew As Boolean        '添加标志
    ''' <summary>
    ''' Which level was last clicked and where: 2 root, 3 group, 4 variable for tree clicks; 5, 6, 7
    ''' for a list click while the root, a group or a variable is selected in the tree. The add,
    ''' modify and delete handlers branch on it.
    ''' </summary>
    Dim state As Integer        '状态变量 'cfg_set20000806 存放当前操作按钮
    Dim cSpecNumber As Integer  '变量号数
    Dim cCodeNumber As Integer
    ''' <summary>
    ''' Counter appended to "ll" to key list items; it only grows, so keys stay distinct across
    ''' reloads.
    ''' </summary>
    Dim intKey As Integer
    Dim strCopyLV As String

    ''' <summary>
    ''' InitTree must run before InitLV because it sets nodCur to the root node, which InitLV then
    ''' lists as the group names.
    ''' </summary>
    Private Sub FrmDefineConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        InitTree()
        InitLV(nodCur)
        
        isNew = False
        state = 2 'cfg_set20000806 将状态变量设为点树根节点
    End Sub

    ''' <summary>
    ''' Captions come from the resource table, and each menu item shares its key with the matching
    ''' toolbar button.
    ''' </summary>
    Private Sub InitText()
        Me.TsmAdd.Text = ResourceComm.GetResourceInfo("C_add")
        Me.TsmModify.Text = ResourceComm.GetResourceInfo("C_update")
        Me.TsmDel.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.TsbAdd.Text = ResourceComm.GetResourceInfo("C_add")
        Me.TsbModify.Text = ResourceComm.GetResourceInfo("C_update")
        Me.TsbDel.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.TsbExit.Text = ResourceComm.GetResourceInfo("C_exit")
        Me.Text = ResourceComm.GetResourceInfo("M_ConfigurationVarDefine")
    End Sub


#Region "初始化列表和树"

    ''' <summary>
    ''' Clears the list and rebuilds its columns and rows for one tree level: group names at the
    ''' root, the variables of a group, or the option values of a variable. The level is chosen by
    ''' node Name: only the root was added with the key "TreeRoot", and group nodes have an empty
    ''' Name, so node.Parent.Name picks out groups. Column widths are then restored under the key
    ''' LvLayoutKey gives for the same layout.
    ''' </summary>
    Private Sub InitLV(ByVal node As TreeNode)
        Dim alCfg As ArrayList
        Dim blnReadOnly As Boolean
        Dim alCfgGrp As ArrayList
        Dim alCfgCode As ArrayList
        Dim pdmConfig As New PDMConfiguration
        Dim pdmConfigCode As New ConfigurationUserCode
        ' Any exception is shown in a message box here. An Exit Sub on a missing result leaves
        ' the new columns over an empty list.
        Try
            '开始初始化
            Me.LvValue.Items.Clear()
            Me.LvValue.Columns.Clear()
            ' Root: one column of group names, each item's Tag holding the trimmed name that
            ' DelGroup reads in state 5.
            If node.Name = "TreeRoot" Then
                Me.LvValue.Columns.Add("col1", ResourceComm.GetResourceInfo("M_ConfigurationVarGroupName"))
                pdmConfig.GetConfigGroup(alCfgGrp, "")
                If alCfgGrp Is Nothing Then Exit Sub
                Dim ltm As ListViewItem
                Dim str As String
                For Each str In alCfgGrp
                    ltm = Me.LvValue.Items.Add("ll" & intKey, str.ToString.Trim, "")
                    intKey += 1
                    ltm.Tag = str.ToString.Trim
                Next
                UilCommFunc.LvGetColumnWidth(Me.LvValue, Me.Name & "_1")
            ElseIf node.Parent.Name = "TreeRoot" Then
                Me.LvValue.Columns.Add("col1", ResourceComm.GetResourceInfo("M_ConfigurationVarLogo"), 150)
                Me.LvValue.Columns.Add("col2", ResourceComm.GetResourceInfo("M_ConfigurationVarName"), 150)
                Me.LvValue.Columns.Add("col3", ResourceComm.GetResourceInfo("M_ConfigurationVarType"), 150)
                Me.LvValue.Columns.Add("col4", ResourceComm.GetResourceInfo("C_note"), 150)
                'cfg_set20000814 去掉终止装配标志的显示
                pdmConfig.GetGroupConfig(alCfg, node.Tag.ToString, "")
                If alCfg Is Nothing Then Exit Sub
                Dim lt As ListViewItem
                Dim gp As ArrayList
                For Each gp In alCfg
                    lt = Me.LvValue.Items.Add("ll" & intKey, gp(0).ToString, "")
                    intKey += 1
                    lt.Tag = gp(0).ToString
                    lt.SubItems.Add(gp(1).ToString.Trim)
                    lt.SubItems.Add(gp(3).ToString.Trim)
                    If gp(2) Is Nothing Then
                        lt.SubItems.Add("")
                    Else
                        lt.SubItems.Add(gp(2).ToString.Trim)
                    End If
                Next
                UilCommFunc.LvGetColumnWidth(Me.LvValue, Me.Name & "_2")
            Else
                Me.LvValue.Columns.Add("col1", ResourceComm.GetResourceInfo("M_OptionalValueId"))
                Me.LvValue.Columns.Add("col2", ResourceComm.GetResourceInfo("M_OptionalValueValue"))
                Me.LvValue.Columns.Add("col3", ResourceComm.GetResourceInfo("C_note"))
                Dim alCfgcode2 As ArrayList
                Dim lt2 As ListViewItem
                Dim gp2 As ArrayList
                Dim strcodename As String  'cfg_set20000620 增加选项值名称
                ' astrCode is refilled from index 0 to match the rows listed here; when no values
                ' come back, the count stays 0 and AddCode ignores the older entries.
                cCodeNumber = 0
                pdmConfigCode.GetConfigValue(alCfgcode2, node.Tag.ToString, "")

                If alCfgcode2 Is Nothing Then Exit Sub

                For Each gp2 In alCfgcode2
                    ' The Tag joins the value and the id with "__": gp2(1) = "Blue" and gp2(0) =
                    ' "B" give "Blue__B". ModCode and DelCode split it at the first "__" to get
                    ' both parts back.
                    strcodename = gp2(1).ToString.Trim & "__" & gp2(0).ToString.Trim
                    ReDim Preserve astrCode(cCodeNumber)
                    astrCode(cCodeNumber) = gp2(0).ToString.Trim
                    cCodeNumber = cCodeNumber + 1
                    lt2 = Me.LvValue.Items.Add("ll" & intKey, gp2(0).ToString.Trim, "")
                    intKey += 1
                    lt2.Tag = strcodename
                    lt2.SubItems.Add(gp2(1).ToString.Trim) 'cfg_set20000705
                    If gp2(2) Is Nothing Then
                        lt2.SubItems.Add("")
                    Else
                        lt2.SubItems.Add(gp2(2).ToString.Trim)
                    End If

                Next
                UilCommFunc.LvGetColumnWidth(Me.LvValue, Me.Name & "_3")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from the data source: a root, one node per group and under each
    ''' group one node per variable key. It resets cGroupNumber and cSpecNumber to zero and refills
    ''' astrGroup and astrSpec while adding nodes, then selects the root and sets state 2. Callers
    ''' that use nodCur afterwards get the root.
    ''' </summary>
    Private Sub InitTree()
        Dim alCfgGrp As ArrayList
        Dim alCfg As ArrayList
        Dim node As TreeNode = Nothing
        Dim pdmConfig As New PDMConfiguration
        Dim i, j As Integer
        cGroupNumber = 0
        j = 0
        Try
            Me.TvType.Nodes.Clear()
            Me.TvType.Nodes.Add("TreeRoot", ResourceComm.GetResourceInfo("C_confdimgrou"), "")
            Me.TvType.Nodes.Item(0).Tag = "TreeRoot"
            '添加第一层
            Me.nodCur = Me.TvType.Nodes.Item(0)
            pdmConfig.GetConfigGroup(alCfgGrp, "")
            If alCfgGrp Is Nothing Then Exit Sub
            cSpecNumber = 0         '变量号清零
            ReDim astrSpec(0)       '变量号清零
            Dim str As String
            For Each str In alCfgGrp '添加树结点并保存接点数组
                cGroupNumber = cGroupNumber + 1
                ' The array keeps the name untrimmed while the node Tag and Text are trimmed.
                ReDim Preserve astrGroup(cGroupNumber - 1)
                astrGroup(cGroupNumber - 1) = str.ToString
                node = New TreeNode(str.Trim.ToString)
                j = j + 1
                node.Tag = str.Trim.ToString
                '填充每个tvtype节点下的子节点
                pdmConfig.GetGroupConfig(alCfg, str.ToString, "")
                If alCfg IsNot Nothing Then
                    For i = 0 To alCfg.Count - 1
                        ReDim Preserve astrSpec(cSpecNumber)
                        ' astrSpec collects variable keys across all groups in one sequence, so
                        ' cSpecNumber ends as the total over every group.
                        astrSpec(cSpecNumber) = CType(alCfg.Item(i), ArrayList)(0).ToString.Trim
                        cSpecNumber = cSpecNumber + 1
                        '第一列是变量的主键
                        Dim NewNode As TreeNode = node.Nodes.Add("tt" & j, CType(alCfg.Item(i), ArrayList)(0).ToString.Trim)
                        NewNode.Tag = CType(alCfg.Item(i), ArrayList)(0).ToString.Trim
                        j = j + 1
                    Next
                End If
                Me.TvType.Nodes(0).Nodes.Add(node)
            Next
            ' node is the last group added, so that group is scrolled into view while the root
            ' stays selected.
            node.EnsureVisible()
            Me.TvType.SelectedNode = nodCur
            state = 2 'cfg_set20000806 将状态变量设为点树根节点
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On a right click, selects the node under the pointer (or keeps the current one when the
    ''' click missed a node), shows only the menu items that apply to its level and records that
    ''' level in state before opening the context menu.
    ''' </summary>
    Private Sub TvType_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TvType.MouseClick
        Try
            If e.Button = MouseButtons.Right Then
                Dim curnod As TreeNode = Me.TvType.GetNodeAt(e.X, e.Y)
                If curnod IsNot Nothing Then Me.TvType.SelectedNode = curnod
                curnod = Me.TvType.SelectedNode
                If curnod Is Nothing Then Exit Sub
                'cfg_set20000526 恢复成有选中结点的时候显示
                Me.TsmAdd.Visible = True
                Me.TsbAdd.Enabled = True


                ' The root only allows adding a group; groups and variables allow add, modify and
                ' delete. Levels are told apart by Tag here, while InitLV uses Name.
                If curnod.Tag.ToString = "TreeRoot" Then
                    Me.TsmDel.Visible = False
                    Me.TsmModify.Visible = False


                    Me.TsbDel.Enabled = False
                    Me.TsbModify.Enabled = False
                    state = 2 'cfg_set20000806 将状态变量设为点树根节点
                ElseIf curnod.Parent.Tag.ToString = "TreeRoot" Then
                    Me.TsmDel.Visible = True
                    Me.TsbDel.Enabled = True
                    Me.TsmModify.Visible = True
                    Me.TsbModify.Enabled = True
                    state = 3 'cfg_set20000806 将状态变量设为点变量分组
                Else
                    Me.TsmDel.Visible = True
                    Me.TsmModify.Visible = True
                    Me.TsbDel.Enabled = True
                    Me.TsbModify.Enabled = True
                    state = 4 'cfg_set20000806 将状态变量设为点变量
                End If
                Me.CmsShortCut.ResumeLayout(False)
                Me.CmsShortCut.Show(Me.TvType, e.X, e.Y)

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A node click refreshes the list only when it lands on a different node, then sets the
    ''' toolbar buttons and state for the node's level.
    ''' </summary>
    Private Sub TvType_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvType.NodeMouseClick
        Try
            ' Nodes are compared by trimmed Tag text. Widths are saved under the key of the layout
            ' being left, before InitLV replaces the columns, so each of the three layouts keeps
            ' its own widths.
            If Not Me.nodCur.Tag.ToString.Trim = e.Node.Tag.ToString.Trim Then
                If e.Node.Tag.ToString = "TreeRoot" Then
                    UilCommFunc.LvSaveColumnWidth(Me.LvValue, LvLayoutKey())
                    InitLV(e.Node)
                ElseIf e.Node.Parent.Name = "TreeRoot" Then
                    UilCommFunc.LvSaveColumnWidth(Me.LvValue, LvLayoutKey())
                    InitLV(e.Node)
                Else
                    UilCommFunc.LvSaveColumnWidth(Me.LvValue, LvLayoutKey())
                    InitLV(e.Node)
                End If
                Me.nodCur = e.Node
            End If

            Dim curnod As TreeNode = e.Node
            If curnod Is Nothing Then Exit Sub
            Me.TsbAdd.Enabled = True
            If curnod.Tag.ToString = "TreeRoot" Then

                Me.TsbDel.Enabled = False
                Me.TsbModify.Enabled = False
                state = 2 'cfg_set20000806 将状态变量设为点树根节点
            ElseIf curnod.Parent.Tag.ToString = "TreeRoot" Then

                Me.TsbDel.Enabled = True
                Me.TsbModify.Enabled = True
                state = 3 'cfg_set20000806 将状态变量设为点变量分组
            Else

                Me.TsbDel.Enabled = True
                Me.TsbModify.Enabled = True
                state = 4 'cfg_set20000806 将状态变量设为点变量
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the width key of the layout the list shows now, told apart by its column count.
    ''' </summary>
    Private Function LvLayoutKey() As String
        ' The three layouts InitLV builds have 1, 4 and 3 columns, for the root, a group and a
        ' variable, matching the keys _1, _2 and _3 it restores widths from. A list with no
        ' columns also maps to _1.
        Select Case Me.LvValue.Columns.Count
            Case 4
                Return Me.Name & "_2"
            Case 3
                Return Me.Name & "_3"
            Case Else
                Return Me.Name & "_1"
        End Select
    End Function

#End Region

#Region "添加"
    ''' <summary>
    ''' A left click on the list enables the toolbar for the focused item and moves state to 5, 6 or
    ''' 7, so the next add, modify or delete acts on the items the list shows under the selected
    ''' tree node.
    ''' </summary>
    Private Sub LvValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvValue.Click
        Dim lv As ListViewItem = Me.LvValue.FocusedItem
        'cfg_20001028 将菜单处理和工具栏处理分别处理
        Me.TsbDel.Enabled = True
        Me.TsbAdd.Enabled = True
        If lv Is Nothing Then
            Me.TsbModify.Enabled = False
            Me.TsbDel.Enabled = False
        Else
            Me.TsbDel.Enabled = True
            Me.TsbModify.Enabled = True
            ' With the root selected the list shows groups, and renaming a group from the list is
            ' not offered.
            If (Me.TvType.SelectedNode.Tag.ToString = "TreeRoot") Then
                Me.TsbModify.Enabled = False
            End If
        End If

        If Me.TvType.SelectedNode Is Nothing Then Exit Sub

        If Me.TvType.SelectedNode.Tag.ToString = "TreeRoot" Then
            state = 5
        ElseIf Me.TvType.SelectedNode.Parent.Tag.ToString = "TreeRoot" Then
            state = 6
            ' Only the context-menu delete item is hidden here; the toolbar delete stays enabled,
            ' and TsmDel_Click maps state 6 to DelSpec.
            Me.TsmDel.Visible = False
        Else
            state = 7
        End If


    End Sub
    ''' <summary>
    ''' Each tree state and the list state under it add the same kind of item: 2 and 5 add a group,
    ''' 3 and 6 a variable in the selected group, 4 and 7 an option value to the selected variable.
    ''' Group and variable adds need rights 1 and 4 on "cfgvar"; option values are added without a
    ''' rights check.
    ''' </summary>
    Private Sub TsmAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TsmAdd.Click
        'cfg_set20000818 修改添加菜单的权限判断语句 
        'cfg_set20000818 修改添加子菜单的要求，将二者分开
        Try
            Select Case state
                Case 2
                    If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 1) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NoRightToNewConfigurationVarGroup"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    AddGroup()
                Case 3 '转子菜单判断权限，添加子菜单的含义是创建一个零件变量
                    If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 4) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NoRightToNewConfigurationVar"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    AddSpec()
                Case 4 '主菜单不判断权限，添加子菜单的含义是创建一个代码
                    AddCode()
                Case 5
                    If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 1) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NoRightToNewConfigurationVarGroup"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    AddGroup()
                Case 6 '添加按钮的含义是创建一个零件变量
                    If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 4) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NoRightToNewConfigurationVar"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    AddSpec()
                Case 7
                    AddCode()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the edit dialog in group mode for a new group, passing the current group count; on
    ''' save it rebuilds the tree and the root's list, which moves the view back to the root.
    ''' </summary>
    Private Sub AddGroup()
        Try
            Dim fm As New FrmEditConfig
            fm.Style = 1 '变量组
            fm.IsNew = True
            fm.SuperID = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confdimgrou")
            fm.GroupNum = cGroupNumber
            fm.ShowDialog()
            ' The tree and the list are rebuilt only when the dialog reports saved content.
            If fm.HasContent Then
                InitTree()
                InitLV(nodCur)
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_RefreshFailed"), MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the edit dialog in variable mode under the selected group, passing the group and
    ''' variable counts.
    ''' </summary>
    Private Sub AddSpec()
        Dim fm As New FrmEditConfig
        Try
            fm.Style = 2 '变量号
            fm.IsNew = True
            ' In both state 3 and state 6 the selected tree node is the group, so its Tag is the
            ' parent group key.
            fm.SuperID = Me.TvType.SelectedNode.Tag.ToString 'cfg_set20000621 增加变量号的父组号
            fm.GroupNum = cGroupNumber
            fm.ConfigNum = cSpecNumber
            fm.ShowDialog()
            If fm.HasContent Then
                ' InitTree resets nodCur to the root, so after a save the list shows the group
                ' names rather than the group just edited.
                InitTree()
                InitLV(nodCur)
            End If
        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_RefreshConfigurationVarFailed"), MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the edit dialog for a new option value of the selected variable, then rereads that
    ''' variable's values and reloads the list once any value is missing from astrCode.
    ''' </summary>
    Private Sub AddCode()
        Dim pdmConfigCode As New ConfigurationUserCode 'cfg_set20000620 增加代码值存取
        Dim fm As New FrmEditConfig
        Try
            fm.Style = 3 '代码数组
            fm.IsNew = True
            fm.SuperID = Me.TvType.SelectedNode.Tag.ToString.Trim
            fm.ShowDialog()
            Dim alCfgcode As ArrayList
            Dim i As Integer        'cfg_set20000621 增加对重复代码处理
            Dim bString As Boolean  'cfg_set20000621 增加对重复代码处理
            Dim alist As ArrayList  'cfg_set20000621 增加对重复代码处理
            ' The reread runs whether or not the dialog saved anything; with nothing new every
            ' value matches and the list is left as is.
            pdmConfigCode.GetConfigValue(alCfgcode, Me.TvType.SelectedNode.Tag.ToString, "")
            If alCfgcode Is Nothing Then Exit Sub

            For Each alist In alCfgcode
                bString = False
                ' Linear search over the first cCodeNumber ids: with astrCode = {"A","B"} and
                ' fresh ids A, B, C, only C falls through.
                For i = 0 To cCodeNumber - 1
                    If astrCode(i) = alist(0).ToString.Trim Then
                        bString = True
                        Exit For
                    End If
                Next
                If Not bString Then
                    cCodeNumber = cCodeNumber + 1
                    ReDim Preserve astrCode(cCodeNumber - 1)
                    astrCode(cCodeNumber - 1) = alist(0).ToString.Trim
                    ' InitLV refills astrCode and cCodeNumber from the same query, so after the
                    ' first reload the later values are already in the array.
                    InitLV(Me.TvType.SelectedNode)
                End If
            Next

        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_RefreshConfigurationVarGetValueFailed"), MsgBoxStyle.Information)
        End Try

    End Sub
#End Region


#Region "修改"


    ''' <summary>
    ''' States 2 and 5 have no modify. A group is renamed only from the tree (state 3, right 32); a
    ''' variable from the tree or the list (states 4 and 6, right 16); option values (state 7) are
    ''' modified without a rights check.
    ''' </summary>
    Private Sub TsmModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TsmModify.Click
        Select Case state
            Case 2 '这时不允许修改
            Case 3
                '20040302 add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 32) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToModifyConfigurationVarGroup"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                'cfg_set20000816 将修改分组一个函数用于主菜单和子菜单
                ModGroupName(Me.TvType.SelectedNode.Text)
            Case 4
                '20040302 add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 16) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToModifyConfigurationVar"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ModSpec()
                'cfg_set20000816 修改变量提取公共的ModSpec函数
            Case 5
            Case 6 'cfg_set20000819 判断权限
                '20040302 add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 16) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToModifyConfigurationVar"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ModSpec()
            Case 7
                ModCode()
        End Select
    End Sub


    ''' <summary>
    ''' Renames a group: the dialog starts with the old name, and on save ModifyCFGGrp and
    ''' ModifyCFGArgument each get the new and old names inside one transaction, before the tree
    ''' node, astrGroup and the list are brought in line.
    ''' </summary>
    Private Sub ModGroupName(ByVal groupName As String)
        Dim fm As New FrmEditConfig
        Dim blnInTrans As Boolean
        Dim pdmConfig As New PDMConfiguration
        Try
            If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 32) Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoRightToModifyConfigurationVarGroup"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            fm.Style = 1
            fm.IsNew = False
            fm.textbox1.Text = Trim(groupName)           'cfg_set20000818
            fm.SuperID = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confdimgrou")      'cfg_set20000818
            fm.GroupNum = cGroupNumber
            fm.ShowDialog()
            If fm.HasContent Then
                ' blnInTrans is true only between start and execute, so the handler cancels only a
                ' transaction still open, never one already executed.
                AccessDatabase.StartTransTasks()
                blnInTrans = True
                pdmConfig.ModifyCFGGrp(Trim(fm.OutPut1), groupName)    'cfg_set20000818 增加组号的修改  
                '安全性设计
                pdmConfig.ModifyCFGArgument(Trim(fm.OutPut1), groupName)
                AccessDatabase.ExecuteTransTasks()
                blnInTrans = False
                Dim nodtemp As TreeNode = Me.TvType.SelectedNode
                nodtemp.Text = Trim(fm.OutPut1)
                nodtemp.Tag = Trim(fm.OutPut1)
                Dim j As Integer
                ' Every entry equal to the old name is replaced, so duplicates are renamed too.
                For j = 0 To cGroupNumber - 1
                    If astrGroup(j) = groupName Then
                        astrGroup(j) = Trim(fm.OutPut1)
                    End If
                Next
                ' The parent is the root, so the list shows the group names including the new one.
                InitLV(nodtemp.Parent)
                ' This log entry is written only when the dialog saved a change.
                Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(Me.TvType.SelectedNode.Tag.ToString, "", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confdimgrou"), Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_ModifyConfigurationVarGroup"), True, "")
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ModifyFailed"), MsgBoxStyle.Information)
            If blnInTrans Then AccessDatabase.CancelTransTasks()
        End Try

    End Sub

    ''' <summary>
    ''' Edits the name and note of one variable, taken from the tree node in state 4 or from the
    ''' focused list item in state 6. The transaction is started before the row is read and stays
    ''' open while the dialog is shown; it is executed whether or not the dialog saved, and a
    ''' missing row cancels it.
    ''' </summary>
    Private Sub ModSpec()
        Dim pdmConfig As New PDMConfiguration
        Dim algroup As New ArrayList
        Dim pdmConfig2 As New PDMConfiguration
        Dim fm As New FrmEditConfig
        Dim blnInTrans As Boolean
        Try
            AccessDatabase.StartTransTasks()
            blnInTrans = True
            If state = 4 Then
                ' Single quotes in the key are doubled for the SQL literal, so a key a'b becomes
                ' 'a''b'.
                pdmConfig2.GetGroupConfig(algroup, "", "CfgSpecificationsID='" & Replace(Me.TvType.SelectedNode.Tag.ToString, "'", "''") & "'")
            Else
                pdmConfig2.GetGroupConfig(algroup, "", "CfgSpecificationsID='" & Replace(Me.LvValue.FocusedItem.Tag.ToString, "'", "''") & "'")
            End If


            If algroup Is Nothing Then AccessDatabase.CancelTransTasks() : Exit Sub
            fm.Style = 4 '变量号，在菜单的操作一级得到
            fm.IsNew = True
            ' The dialog fields follow the row's columns: OutPut1 key, OutPut2 name, OutPut3 note,
            ' OutPut4 type, the same order InitLV reads for its cells. A DBNull name or note
            ' becomes "".
            fm.OutPut1 = CType(algroup.Item(0), ArrayList)(0).ToString.Trim
            fm.OutPut2 = IIf(IsDBNull(CType(algroup.Item(0), ArrayList)(1)), "", CType(algroup.Item(0), ArrayList)(1).ToString.Trim).ToString
            fm.OutPut3 = IIf(IsDBNull(CType(algroup.Item(0), ArrayList)(2)), "", CType(algroup.Item(0), ArrayList)(2).ToString.Trim).ToString 'cfg_set20000416
            fm.OutPut4 = CType(algroup.Item(0), ArrayList)(3).ToString.Trim
            fm.ShowDialog()
            If fm.HasContent Then
                If state = 4 Then
                    ' Only the dialog's OutPut2 and OutPut3 are passed on, together with the key
                    ' that chose the row.
                    pdmConfig.ModifyCFGArgument(fm.OutPut2, fm.OutPut3, Me.TvType.SelectedNode.Tag.ToString)
                Else
                    pdmConfig.ModifyCFGArgument(fm.OutPut2, fm.OutPut3, Me.LvValue.FocusedItem.Tag.ToString)
                End If

                InitLV(Me.TvType.SelectedNode)
            End If
            AccessDatabase.ExecuteTransTasks()
            blnInTrans = False
            If fm.HasContent Then Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(Me.TvType.SelectedNode.Tag.ToString, "", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confidim"), Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_update"), True, "")
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ModifyOccurError") & Err.Description, MsgBoxStyle.Information)
            If blnInTrans Then AccessDatabase.CancelTransTasks()
        End Try

    End Sub


    ''' <summary>
    ''' Edits one option value of the selected variable. The id comes from the focused item's Tag,
    ''' the row is reread by variable and id, and on save OutPut3 and OutPut1 go to ModifyCFGCode
    ''' outside any transaction.
    ''' </summary>
    Private Sub ModCode()
        Dim pdmConfigcode As New ConfigurationUserCode
        Dim fm As New FrmEditConfig
        Dim pdmConfig As New PDMConfiguration
        Try
            Dim codeID As String
            ' Text after the first "__": for the Tag "Blue__B", InStr gives 5 and Mid from 7
            ' returns "B".
            codeID = Mid(Me.LvValue.FocusedItem.Tag.ToString, InStr(Me.LvValue.FocusedItem.Tag.ToString, "__") + 2)
            Dim algroup As ArrayList
            pdmConfigcode.GetConfigValue(algroup, "", " CfgSpecificationID='" & Replace(Me.TvType.SelectedNode.Tag.ToString, "'", "''") & "' and Code='" & Replace(codeID, "'", "''") & "'")
            ' With no matching row the error text is shown and nothing is edited.
            If algroup Is Nothing Then MsgBox(ResourceComm.GetResourceInfo("M_ModifyOccurError") & Err.Description, MsgBoxStyle.Information) : Exit Sub
            fm.Style = 5 '代码值
            fm.IsNew = True
            fm.OutPut1 = CType(algroup.Item(0), ArrayList)(0).ToString
            fm.OutPut2 = CType(algroup.Item(0), ArrayList)(1).ToString
            ' Columns 0 to 2 are id, value and note as InitLV lists them; a missing note becomes
            ' "".
            If CType(algroup.Item(0), ArrayList)(2) IsNot Nothing Then
                fm.OutPut3 = CType(algroup.Item(0), ArrayList)(2).ToString.Trim
            Else
                fm.OutPut3 = ""
            End If
            fm.ShowDialog()
            If fm.HasContent Then
                pdmConfig.ModifyCFGCode(fm.OutPut3.ToString.Trim, fm.OutPut1.ToString)
                InitLV(Me.TvType.SelectedNode)
                ' This log entry is written only when the dialog saved a change.
                Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(codeID, "", ResourceComm.GetResourceInfo("M_ConfigurationVarOptional"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_ModifyConfigurationVarOptional"), True, "") 'cfg_set20072006
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ModifyOccurError") & Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub
#End Region

#Region "删除"

    ''' <summary>
    ''' Same pairs as adding: 3 and 5 delete a group with right 2, 4 and 6 a variable with right 8,
    ''' 7 an option value with no rights check; 2 does nothing.
    ''' </summary>
    Private Sub TsmDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TsmDel.Click
        Select Case state
            Case 2
            Case 3
                '20040302 Add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 2) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToDelConfigurationVarGroup") & "。", MsgBoxStyle.Information)
                    Exit Sub
                End If
                DelGroup()
            Case 4
                '20040302 Add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 8) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToDelConfigurationVar"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                DelSpec()
            Case 5 'cfg_set20000818 修改右键菜单的状态，用于删除主菜单
                '20040302 Add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 2) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToDelConfigurationVarGroup") & "。", MsgBoxStyle.Information)
                    Exit Sub
                End If
                DelGroup()
            Case 6 'cfg_set20000818 修改右键菜单的状态，用于删除主菜单
                '20040302 Add
                If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 8) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoRightToDelConfigurationVar"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                DelSpec()
            Case 7
                DelCode()
        End Select
    End Sub

    ''' <summary>
    ''' Deletes one group with all its variables and their option values, unless one of those
    ''' variables is still referenced.
    ''' </summary>
    Private Sub DelGroup()
        Dim removedIndex As Integer
        Dim gname As String
        Dim alnode As New ArrayList
        Dim alSpec As New ArrayList
        Dim pdmConfig2 As New PDMConfiguration
        Dim llitem As ListViewItem
        ' Confirmation comes first; DelGroup then repeats the right-2 check, so the user can
        ' confirm and still be refused.
        If MsgBox(ResourceComm.GetResourceInfo("M_TheOperationWillDelConfigurationVarGroupAndItsContainConfigurationVarIfContinue"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Dim pdmConfig As New PDMConfiguration
        Dim curnode As TreeNode
        Dim blnInTrans As Boolean
        Try
            '20040302 Add
            If Not Define.g_RightClass.IfHasObjClassRight("cfgvar", 2) Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoRightToDelConfigurationVarGroup") & "！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' In state 3 the group is the selected tree node; in state 5 it is the focused row of
            ' the root's list.
            If state = 3 Then
                gname = TvType.SelectedNode.Tag.ToString
            ElseIf state = 5 Then
                gname = LvValue.FocusedItem.Tag.ToString
            End If
            ' Every variable is checked before anything is removed, so a single referenced
            ' variable leaves the whole group untouched; CheckSpecUsed has already shown the
            ' reason.
            pdmConfig.GetGroupConfig(alSpec, gname, "")
            If alSpec IsNot Nothing Then
                For Each arr1 As ArrayList In alSpec
                    If CheckSpecUsed(Trim(arr1(0).ToString)) Then
                        Exit Sub
                    End If
                Next
            End If
            ' In state 3 this is the root; in state 5 the selected node is the root and curnode is
            ' Nothing, and that branch does not use it.
            curnode = Me.TvType.SelectedNode.Parent
            AccessDatabase.StartTransTasks()
            blnInTrans = True
            If alSpec IsNot Nothing Then
                ' Option values go per variable, then the variable rows by group, then the group
                ' row, all inside the transaction; astrSpec and cSpecNumber shrink as each
                ' variable is processed.
                For Each item As ArrayList In alSpec
                    pdmConfig2.DelCFGCode(item(0).ToString.Trim, "", "")
                    DelItem(astrSpec, item(0).ToString.Trim) 'cfg_set 20000515
                    cSpecNumber = cSpecNumber - 1
                Next
            End If
            pdmConfig2.DelCFGArgument("", gname)
            pdmConfig2.DelCFGGrp(gname)
            AccessDatabase.ExecuteTransTasks()
            blnInTrans = False

            ' The tree and list are changed only after the transaction has executed, so a failure
            ' before that leaves them as they were.
            If state = 3 Then
                gname = Me.TvType.SelectedNode.Tag.ToString
                Me.TvType.Nodes.Remove(Me.TvType.SelectedNode)
            ElseIf state = 5 Then
                removedIndex = Me.LvValue.FocusedItem.Index
                gname = Me.LvValue.FocusedItem.Tag.ToString
                Me.LvValue.Items.Remove(Me.LvValue.FocusedItem)
            End If
            DelItem(astrGroup, gname)  'cfg_set2000609 3个数组的删除       
            cGroupNumber = cGroupNumber - 1    'cfg_set20000609 增加组和变量数的减数
            If state = 3 Then
                InitLV(curnode)
            ElseIf state = 5 Then
                ' Removing a row from the root's list does not touch the tree, so the tree is
                ' rebuilt; InitTree also reselects the root and resets nodCur.
                InitTree()
            End If
            Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(gname, "", ResourceComm.GetResourceInfo("C_confdimgrou"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete"), True, "") 'cfg_set20072006
            ' With n rows left, index i keeps focus only while i < n-1; otherwise focus goes to
            ' i-1. Deleting index 2 of five rows leaves four and focuses index 2, while deleting
            ' index 3 or 4 focuses index 2 or 3. In state 3, removedIndex stays 0, so the first row gets
            ' focus.
            If Me.LvValue.Items.Count > 0 Then
                If Me.LvValue.Items.Count - 1 > removedIndex Then
                    Me.LvValue.FocusedItem = Me.LvValue.Items(removedIndex)
                Else
                    Me.LvValue.FocusedItem = Me.LvValue.Items(Math.Max(removedIndex - 1, 0))
                End If
            End If
            ' Keeps nodCur in step with whichever node the tree now selects, so the next node
            ' click compares against it.
            Me.nodCur = Me.TvType.SelectedNode
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_DelOccurError") & Err.Description, MsgBoxStyle.Information)
            If blnInTrans Then AccessDatabase.CancelTransTasks()
        End Try
    End Sub


    ''' <summary>
    ''' Deletes one variable and its option values after confirmation, unless CheckSpecUsed finds it
    ''' referenced. The key comes from the selected tree node in state 4 or the focused list row in
    ''' state 6.
    ''' </summary>
    Private Sub DelSpec()
        Dim pdmConfig As New PDMConfiguration
        If MsgBox(ResourceComm.GetResourceInfo("M_TheOperationWillDelConfigurationVarGroupAndItsContainConfigurationVarOptionalIfC"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Dim removedIndex As Integer
        'cfg_set20000404 增加条件下重复删除的报警
        Dim nodeCur As TreeNode
        Dim speName As String
        If state = 4 Then
            speName = Me.TvType.SelectedNode.Tag.ToString
        ElseIf state = 6 Then
            speName = Me.LvValue.FocusedItem.Tag.ToString
        End If
        If CheckSpecUsed(speName) Then Exit Sub
        'cfg_set20000404 增加结束        
        Try
            ' The variable's rows go first, then its option values, in one transaction;
            ' CancelTransTasks is called on any failure in this block.
            AccessDatabase.StartTransTasks()
            pdmConfig.DelCFGArgument(speName.ToString.Trim, "")
            pdmConfig.DelCFGCode(speName.ToString.Trim, "", "")
            AccessDatabase.ExecuteTransTasks()

            ' In state 4 the parent group is kept before the node is removed, so its variables can
            ' be relisted.
            If state = 4 Then
                nodeCur = Me.TvType.SelectedNode.Parent
                Me.TvType.Nodes.Remove(Me.TvType.SelectedNode)
            ElseIf state = 6 Then
                removedIndex = Me.LvValue.FocusedItem.Index
                Me.LvValue.Items.RemoveAt(removedIndex)
            End If
            DelItem(astrSpec, speName) 'cfg_set 20000515 添加删除的函数
            cSpecNumber = cSpecNumber - 1 'cfg_set 20000515 添加删除的函数
            If state = 4 Then
                InitLV(nodeCur)
            ElseIf state = 6 Then
                ' In state 6 the tree is rebuilt, which resets nodCur to the root, so the list
                ' switches to the group names.
                InitTree()
                InitLV(nodCur)
            End If
            Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(speName, "", ResourceComm.GetResourceInfo("C_confidim"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete"), True, "")   'cfg_set20072006
            ' Focus is restored with the same rule as in DelGroup; in state 4 removedIndex stays
            ' 0.
            If Me.LvValue.Items.Count > 0 Then
                If Me.LvValue.Items.Count - 1 > removedIndex Then
                    Me.LvValue.FocusedItem = Me.LvValue.Items(removedIndex)
                Else
                    Me.LvValue.FocusedItem = Me.LvValue.Items(Math.Max(removedIndex - 1, 0))
                End If
            End If
            Me.nodCur = Me.TvType.SelectedNode
        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            MsgBox(ResourceComm.GetResourceInfo("M_DelOccurError") & Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one option value of the selected variable after confirmation, unless
    ''' CheckSpeccodeUsed finds it referenced, then drops it from astrCode and reloads the list. The
    ''' delete is not wrapped in a transaction.
    ''' </summary>
    Private Sub DelCode()
        Dim pdmConfig As New PDMConfiguration
        Try
            if MsgBox(ResourceComm.GetResourceInfo("M_TheOperationWillDelConfigurationVarOptionalIfContinue"), MsgBoxStyle.YesNo) = MsgBoxResult.No then Exit Sub
            dim codegroupID As String
            dim codeID As String
            dim speid as string
            ' Both halves come from the Tag InitLV built: for "Blue__B", InStr gives 5, so Left
            ' takes 4 characters, "Blue", and Mid from 7 takes "B".
            codegroupID = Strings.Left(Me.LvValue.FocusedItem.Tag.ToString, InStr(Me.LvValue.FocusedItem.Tag.ToString, "__") - 1)
            codeID = Mid(Me.LvValue.FocusedItem.Tag.ToString, InStr(Me.LvValue.FocusedItem.Tag.ToString, "__") + 2)
            speid = Trim(Me.TvType.SelectedNode.Tag.ToString)
            If CheckSpeccodeUsed(speid, codeID) Then Exit Sub
            pdmConfig.DelCFGCode(Trim(Me.TvType.SelectedNode.Tag.ToString), codeID, codegroupID) 'cfg_set 20000601 删除选项组的调用
            DelItem(astrCode, codeID)
            cCodeNumber = cCodeNumber - 1
            InitLV(Me.TvType.SelectedNode)
            Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(codeID, "", ResourceComm.GetResourceInfo("M_ConfigurationVarOptional"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete"), True, "")  
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_DelOccurError") & Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first element equal to str and shrinks the array by one. For {"a","b","c"} and
    ''' "b": strNew keeps a copy, the array is resized to two, index 0 copies "a", index 1 hits "b"
    ''' and takes strNew(2), giving {"a","c"}. If str is absent the result is the first UbStr
    ''' elements, so the last one is dropped.
    ''' </summary>
    Private Sub DelItem(ByRef strarray() As String, ByVal str As String)
        Dim UbStr As Integer 'cfg_set 之前删除功能功能函数
        Dim strNew() As String
        Dim i As Integer
        Dim bo As Boolean
        UbStr = UBound(strarray)
        ' A one-element array is not shrunk; its element is blanked instead, whatever str is.
        If UbStr = 0 Then
            strarray(0) = ""
            Exit Sub
        End If
        ReDim strNew(UbStr)
        For i = 0 To UbStr
            strNew(i) = strarray(i)
        Next
        ReDim strarray(UbStr - 1)
        bo = False
        For i = 0 To UbStr - 1
            If bo = False Then
                If strNew(i) = str Then
                    bo = True
                    strarray(i) = strNew(i + 1)
                Else
                    strarray(i) = strNew(i)
                End If
            Else
                strarray(i) = strNew(i + 1)
            End If
        Next
    End Sub

    'cfg_set20000404 add the Check part of Spec using per part 'cfg_set20000505
    Private Function CheckSpecUsed(ByVal strSpec As String) As Boolean
        ' Reports whether a variable is still referenced, checking cfgcondition,
        ' cfggroupcondition, cfgprdcondition and usercfgcode in that order. Only the first hit is
        ' shown in a message, naming the referencing item from the first column of the first row,
        ' and True is returned.
        Dim strMsg As String
        Dim alTemp As New ArrayList
        Dim bCheckresult As Boolean = False
        '判断按零件
        If Not ConfigurationCommFunc.QueryCfgValue("cfgcondition ", alTemp, "superid", "where condition like '" & Replace(strSpec, "'", "''") & " %'") Then
            strMsg = ResourceComm.GetResourceInfo("C_confidim") & " [" & strSpec & "] " & ResourceComm.GetResourceInfoReplace("M_ByPart") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
            'cfg_set20000505 end
            'cfg_set20000707 sq
        ElseIf Not ConfigurationCommFunc.QueryCfgValue("cfggroupcondition", alTemp, "name", "where condition like '" & Replace(strSpec, "'", "''") & " %'") Then
            strMsg = ResourceComm.GetResourceInfo("C_confidim") & " [" & strSpec & "] " & ResourceComm.GetResourceInfo("M_ByOptionPartOrFunctionalPart") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
            'cfg_set20000707 eq
        ElseIf Not ConfigurationCommFunc.QueryCfgValue("cfgprdcondition ", alTemp, "prdid", "where condition like '" & Replace(strSpec, "'", "''") & " %'") Then
            strMsg = ResourceComm.GetResourceInfo("C_confidim") & " [" & strSpec & "] " & ResourceComm.GetResourceInfo("M_ByProduct") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
        ElseIf Not ConfigurationCommFunc.QueryCfgValue("usercfgcode", alTemp, "statusid", " where SpecificationID='" & Replace(strSpec, "'", "''") & "'") Then
            strMsg = ResourceComm.GetResourceInfo("C_confidim") & " [" & strSpec & "] " & ResourceComm.GetResourceInfo("M_ByConfigurationState") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
        End If
        Return bCheckresult
    End Function

    'cfg_set20000403 add the Check part of Code using per part 
    Private Function CheckSpeccodeUsed(ByVal strSpec As String, ByVal strCode As String) As Boolean
        ' Same four checks as CheckSpecUsed for one option value: a condition must both begin with
        ' the variable key and a space and end with a space and the code, and usercfgcode must
        ' match both columns exactly.
        Dim strMsg As String
        Dim alTemp As New ArrayList
        Dim bCheckresult As Boolean = False
        '判断按零件
        If Not ConfigurationCommFunc.QueryCfgValue("cfgcondition ", alTemp, "superid", "where condition like '" & Replace(strSpec, "'", "''") & " %' and condition like '% " & Replace(strCode, "'", "''") & "'") Then
            strMsg = ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue") & " [" & strCode & "] " & ResourceComm.GetResourceInfoReplace("M_ByPart") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True  'cfg_set20000505
            'cfg_set20000707 sq
        ElseIf Not ConfigurationCommFunc.QueryCfgValue("cfggroupcondition ", alTemp, "name", "where condition like '" & Replace(strSpec, "'", "''") & " %' and condition like '% " & Replace(strCode, "'", "''") & "'") Then
            strMsg = ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue") & " [" & strCode & "] " & ResourceComm.GetResourceInfo("M_ByOptionPartOrFunctionalPart") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
            'cfg_set20000707 eq
        ElseIf Not ConfigurationCommFunc.QueryCfgValue("cfgprdcondition", alTemp, "prdid", "where condition like '" & Replace(strSpec, "'", "''") & " %' and condition like '% " & Replace(strCode, "'", "''") & "'") Then
            strMsg = ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue") & " [" & strCode & "] " & ResourceComm.GetResourceInfo("M_ByProduct") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
        ElseIf Not ConfigurationCommFunc.QueryCfgValue("usercfgcode", alTemp, "statusid", " where SpecificationID='" & Replace(strSpec, "'", "''") & "' and specificationcode='" & Replace(strCode, "'", "''") & "'") Then
            strMsg = ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue") & " [" & strCode & "] " & ResourceComm.GetResourceInfo("M_ByConfigurationState") & " [" & CType(alTemp(0), ArrayList)(0).ToString & "] " & ResourceComm.GetResourceInfo("M_UsedCannotBeDel")
            MsgBox(strMsg, MsgBoxStyle.Information)
            bCheckresult = True
        End If
        Return bCheckresult
    End Function
#End Region

#Region "工具栏"
    ''' <summary>
    ''' Toolbar buttons call the menu handlers, so both share the state dispatch and rights checks.
    ''' </summary>
    Private Sub TsbAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbAdd.Click
        TsmAdd_Click(sender, e)
    End Sub

    Private Sub TsbModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbModify.Click
        TsmModify_Click(sender, e)
    End Sub

    Private Sub TsbDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbDel.Click
        TsmDel_Click(sender, e)
    End Sub

    Private Sub TsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExit.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' A right click on the list sets menu items and toolbar buttons for the focused item, moves
    ''' state to 5, 6 or 7 like LvValue_Click and opens the context menu at the pointer.
    ''' </summary>
    Private Sub LvValue_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvValue.MouseDown
        Dim lv As ListViewItem = Me.LvValue.FocusedItem
        Try
            If e.Button = MouseButtons.Right Then
                Me.CmsShortCut.ResumeLayout(False)
                Me.TsmDel.Visible = True
                Me.TsmAdd.Visible = True

                Me.TsbDel.Enabled = True
                Me.TsbAdd.Enabled = True
                ' With no focused item only adding is offered.
                If lv Is Nothing Then
                    Me.TsmDel.Visible = False
                    Me.TsmModify.Visible = False
                    Me.TsbModify.Enabled = False
                    Me.TsbDel.Enabled = False
                Else
                    Me.TsmDel.Visible = True
                    Me.TsmModify.Visible = True
                    Me.TsbDel.Enabled = True
                    Me.TsbModify.Enabled = True
                    If (Me.TvType.SelectedNode.Tag.ToString = "TreeRoot") Then
                        Me.TsmModify.Visible = False
                        Me.TsbModify.Enabled = False
                    End If
                End If

                If Me.TvType.SelectedNode Is Nothing Then Exit Sub

                If Me.TvType.SelectedNode.Tag.ToString = "TreeRoot" Then
                    state = 5
                ElseIf Me.TvType.SelectedNode.Parent.Tag.ToString = "TreeRoot" Then
                    state = 6
                    ' As in LvValue_Click, state 6 hides the menu delete item.
                    Me.TsmDel.Visible = False
                Else
                    state = 7
                End If
                Me.CmsShortCut.Show(Me.LvValue, e.X, e.Y)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


End Class

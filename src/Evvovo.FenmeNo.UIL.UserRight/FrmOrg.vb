' Manages the organisation tree and each organisation's members, backed by the Organization,
' OrgOrgRel and OrgPerRel objects. Tree node keys carry the organisation id behind a leading "A",
' and the root uses the fixed key in VROOT. Each node is given a placeholder child so it shows an
' expand glyph, and AfterExpand replaces that placeholder with the real children loaded from the
' parent-child relations. Clicking a node selects it, lists its members and sets the toolbar. The
' add, edit, member and delete commands open dialogs and write the results back through the
' relation objects, and the selected node decides which commands are available.
#Region " 导入 "

Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.User
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


#End Region

Public Class FrmOrg
    Inherits CustomForm


#Region " Windows 窗体设计器相关的变量和方法 "

    ''' <summary>
    ''' Most recently selected node; MyTvOrg_Expand compares its text with the expanded node's to
    ''' decide whether to clear the member list.
    ''' </summary>
    Public LastNode As TreeNode
    ''' <summary>
    ''' Shared, so every instance sees the same value; the click, expand and delete handlers store
    ''' the bare id (without the "A" prefix) of the organisation they act on.
    ''' </summary>
    Public Shared CurrentOrg As New Organization
    ''' <summary>
    ''' True in project mode; the tree then shows only the project organisation and its children,
    ''' and adding at the root is blocked.
    ''' </summary>
    Public IsProject As Boolean

#Region " 窗体类"
    ''' <summary>
    ''' Snapshot of colX taken before the member dialog opens, index-aligned with colX, so
    ''' AdjustPerson can see which memberships changed.
    ''' </summary>
    Private colOld As New Collection
    ''' <summary>
    ''' Shared candidate list for the member dialog: one entry per person, with Tag 1 meaning member
    ''' and 0 meaning not a member.
    ''' </summary>
    Public Shared colX As New Collection
    Private lvCopyContent As String
    Private Const VROOT As String = "rtEnterprise"
#End Region

    Private WithEvents frmDialog As FrmProperty

#End Region

    ''' <summary>
    ''' Builds the root node keyed by VROOT with the company name, adds a placeholder child, and
    ''' expands it so AfterExpand loads the top-level organisations. SelectedNode and LastNode are
    ''' set before Expand because MyTvOrg_Expand reads LastNode.
    ''' </summary>
    Private Sub myForm_Activate()
        '创建根结点
        Dim MyRootNode As TreeNode
        Dim Org As New Organization
        Dim OrgOrgRel As New OrgOrgRel
        '默认创建根组织
        Org.OrgId = VROOT
        OrgOrgRel.ObjectOne = Org.OrgId
        MyRootNode = tvOrg.Nodes.Add(VROOT, Define.g_PdmSystem.CompanyName, 0)
        '创建虚节点
        MyRootNode.Nodes.Add("AArtEnterprise", "", 2, 2)
        tvOrg.SelectedNode = MyRootNode
        LastNode = tvOrg.SelectedNode
        LastNode.Expand()
        SetToolbar(LastNode)

    End Sub

    ''' <summary>
    ''' Enables toolbar buttons by node kind: the root only allows Add (and not in project mode),
    ''' the project node allows Add and member changes, children of the project node allow all but
    ''' Add, and any other node allows everything. The root is tested first, so Node.Parent is only
    ''' read for non-root nodes.
    ''' </summary>
    Private Sub SetToolbar(ByRef Node As TreeNode)
        If Node.Name = VROOT Then
            EditToolStripButton.Enabled = False
            ChangePSNToolStripButton.Enabled = False
            DeleteToolStripButton.Enabled = False
            If IsProject Then
                AddToolStripButton.Enabled = False
            Else
                AddToolStripButton.Enabled = True
            End If
        ElseIf Node.Name = "A项目组织" Then
            AddToolStripButton.Enabled = True
            EditToolStripButton.Enabled = False
            ChangePSNToolStripButton.Enabled = True
            DeleteToolStripButton.Enabled = False
        ElseIf Node.Parent.Name = "A项目组织" Then
            AddToolStripButton.Enabled = False
            EditToolStripButton.Enabled = True
            ChangePSNToolStripButton.Enabled = True
            DeleteToolStripButton.Enabled = True
        Else
            AddToolStripButton.Enabled = True
            EditToolStripButton.Enabled = True
            ChangePSNToolStripButton.Enabled = True
            DeleteToolStripButton.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' InitLvPerson must run before the tree is built, so the member list has its columns before
    ''' the first node click fills it.
    ''' </summary>
    Private Sub frmOrg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '初始化人员list
        Call InitLvPerson()
        myForm_Activate()
        InitText()
    End Sub
    Private Sub InitText()
        ' 菜单中的文本
        Me.AddOrgToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_add")
        Me.EditOrgToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_update")
        Me.DelOrgToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.ChangePSNToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_adj") + ResourceComm.GetResourceInfo("M_staff")

        ' 工具栏的提示
        Me.AddToolStripButton.Text = ResourceComm.GetResourceInfo("C_New")
        Me.EditToolStripButton.Text = ResourceComm.GetResourceInfo("C_update")
        Me.DeleteToolStripButton.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.ChangePSNToolStripButton.Text = ResourceComm.GetResourceInfo("C_adj") + ResourceComm.GetResourceInfo("M_staff")

        Me.ToolStripButton4.Text = ResourceComm.GetResourceInfo("C_show")
        Me.TubiaoToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_icon")
        Me.ListToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_list")

        Me.ExitToolStripButton.Text = ResourceComm.GetResourceInfo("C_exit")

        ' 窗体名称
        Me.Text = ResourceComm.GetResourceInfo("T_orgManger")

        ' 设置图标
        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
        Me.AddToolStripButton.Image = ResourceComm.GetResourceImage("ICO_OrganizationAdd")
        Me.EditToolStripButton.Image = ResourceComm.GetResourceImage("ICO_OrganizationUpdate")
        Me.DeleteToolStripButton.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Me.ChangePSNToolStripButton.Image = ResourceComm.GetResourceImage("ICO_OrganizationChange")
        Me.ToolStripButton4.Image = ResourceComm.GetResourceImage("ICO_OrganizationShow")
        Me.ExitToolStripButton.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
    ''' <summary>
    ''' Replaces the clipboard with the stored row text, but only while the member list has a
    ''' focused item.
    ''' </summary>
    Private Sub Menucopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Me.lvperson.FocusedItem Is Nothing Then Exit Sub
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(lvCopyContent)
    End Sub
    ''' <summary>
    ''' 弹出菜单 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripButton.Click, AddOrgToolStripMenuItem.Click
        ' The dialog is held in a WithEvents field so its ProOkClick event reaches
        ' frmDialog_proOkClick while ShowDialog is still open; the field is cleared after
        ' disposal.
        Me.frmDialog = New FrmProperty
        Me.frmDialog.InObj.ClsId = "org"
        Me.frmDialog.InObj.ClassprosInitialize()
        Me.frmDialog.Operation = OpType.OP_ADD
        Me.frmDialog.Tag = Me.Name
        Me.frmDialog.Text = ResourceComm.GetResourceInfo("C_addorg")
        Me.Cursor = Cursors.Default
        Me.frmDialog.ShowDialog()
        Me.frmDialog.Dispose()
        Me.frmDialog = Nothing
    End Sub

    ''' <summary>
    ''' 删除某子树型组织节点
    ''' </summary>
    ''' <param name="NodeX"></param>
    ''' <remarks></remarks>
    Private Sub DelChildOrg(ByRef NodeX As Organization)
        Dim childOrg, siblingOrg As Organization
        Dim Org As New Organization
        Dim OrgOrgRel As New OrgOrgRel
        Dim OrgPerRel As New OrgPerRel
        childOrg = New Organization
        siblingOrg = New Organization
        ' Depth-first: every descendant is removed before this organisation's own person links,
        ' child links and record, so no relation is left pointing at a deleted organisation.
        ' Inside DeleteToolStripButton_Click these calls run within the pending transaction.
        If Not NodeX.FirstChild Is Nothing Then
            childOrg = NodeX.FirstChild
            siblingOrg = childOrg.FirstSilbing
            Do Until siblingOrg Is Nothing
                DelChildOrg(siblingOrg)
                siblingOrg = childOrg.NextOrg
            Loop
            DelChildOrg(childOrg)
        End If
        Org.OrgId = NodeX.OrgId
        OrgPerRel.ObjectOne = NodeX.OrgId
        OrgPerRel.DelOrgPerson()
        OrgOrgRel.ObjectOne = NodeX.OrgId
        OrgOrgRel.DelChildOrgRel()
        Org.Delete(Org.OrgId)
    End Sub

    ''' <summary>
    ''' 弹出菜单
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripButton.Click, EditOrgToolStripMenuItem.Click
        ' Node keys are "A" plus the id, so Mid from position 2 removes the prefix, for example
        ' "Adept01" gives "dept01".
        Me.frmDialog = New FrmProperty
        Me.frmDialog.InObj.ClsId = "org"
        Me.frmDialog.InObj.ClassprosInitialize()
        ' Edit is disabled on the root by SetToolbar, so the selected node here is expected to
        ' carry the "A" prefix.
        Dim orgId As String = Mid(tvOrg.SelectedNode.Name, 2, Len(tvOrg.SelectedNode.Name) - 1)
        Me.frmDialog.InObj.GetObj(orgId)
        Dim manager As Object = Me.frmDialog.InObj.Item("manager").Value
        Dim vicemanager As Object = Me.frmDialog.InObj.Item("vicemanager").Value
        vicemanager = IIf(IsDBNull(vicemanager), "", vicemanager)
        Me.frmDialog.Operation = OpType.OP_EDIT
        Me.frmDialog.Text = ResourceComm.GetResourceInfo("C_orgAttri") & ResourceComm.GetResourceInfo("C_update")
        Me.Cursor = Cursors.Default
        Me.frmDialog.ShowDialog()
        Me.frmDialog.Dispose()
        Me.frmDialog = Nothing
    End Sub


    Private Sub MnuPersons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePSNToolStripButton.Click, ChangePSNToolStripMenuItem.Click
        Dim Per As New Person
        Dim OrgPerRel As New OrgPerRel
        Dim i As Short
        '组织中人员
        Dim TempType(,) As String
        Dim Org As New Organization
        Dim selNode As TreeNode
        Dim OrgCls As ColProperties
        Dim OrgSele, OrgSeleOld As OrgSele
        Dim frmGrp As FrmGroupOrgMember
        Try
            ' Both lists are rebuilt from scratch on every call so that position i in colX and
            ' colOld refers to the same person.
            colX.Clear()
            colOld.Clear()
            selNode = tvOrg.SelectedNode
            Org.OrgId = Mid(selNode.Name, 2, Len(selNode.Name))
            Org.LoadOrgs(Org.OrgId)
            OrgPerRel.ObjectOne = Org.OrgId
            OrgCls = Org.Item(1)
            OrgPerRel.ObjectOne = Org.OrgId
            If selNode.Name <> VROOT Then
                ' The person array is read as row 0 = id and row 1 = name, with columns 1 to
                ' UBound as the people.
                TempType = VB6.CopyArray(Define.g_Person.ColPerson)
                For i = 1 To UBound(TempType, 2)
                    OrgSele = New OrgSele
                    OrgSeleOld = New OrgSele
                    ' Ids of 12 characters or fewer are padded to 16 columns so names line up, for
                    ' example "zhang" (5) gets 11 spaces. Longer ids get exactly four spaces.
                    ' Either way at least four spaces follow the id, and AdjustPerson relies on
                    ' that.
                    If Len(TempType(0, i)) > 12 Then
                        OrgSele.Item = TempType(0, i) & Space(4) & TempType(1, i)
                    Else
                        OrgSele.Item = TempType(0, i) & Space(16 - Len(TempType(0, i))) & TempType(1, i)
                    End If
                    OrgSele.Tag = 0
                    OrgPerRel.ObjectTwo = TempType(0, i)
                    ' Marks the entry as already a member when a link from this organisation to
                    ' the person exists.
                    If OrgPerRel.HasRelation() Then
                        OrgSele.Tag = 1
                    End If
                    colX.Add(OrgSele)
                    OrgSeleOld.Item = OrgSele.Item
                    OrgSeleOld.Tag = OrgSele.Tag
                    colOld.Add(OrgSeleOld)
                Next
                frmGrp = New FrmGroupOrgMember
                frmGrp.sou.Text = ResourceComm.GetResourceInfo("C_Non") & ResourceComm.GetResourceInfo("C_orgMember")
                frmGrp.des.Text = ResourceComm.GetResourceInfo("C_orgMember")
                frmGrp.Text = ResourceComm.GetResourceInfo("C_orgMember") & ResourceComm.GetResourceInfo("C_adj")
                frmGrp.IsWkf = False
                frmGrp.ShowDialog()
                ' Changes are only applied when the dialog leaves "OK" in its Tag; any other close
                ' discards edits to colX.
                If frmGrp.Tag = "OK" Then
                    Call AdjustPerson(Org)
                End If
                frmGrp.Close()
                frmGrp.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Compares each colX entry with its colOld twin: 1 to 0 removes the link and 0 to 1 creates
    ''' it, while unchanged entries cost no database call. The id is cut off before the first run of
    ''' four spaces, for example "zhang" plus 11 spaces plus the name gives "zhang".
    ''' </summary>
    Private Sub AdjustPerson(ByVal org As Organization)
        Dim OrgSele, OrgSeleOld As OrgSele
        Dim OrgPerRel As New OrgPerRel
        Dim i As Short
        OrgPerRel.ObjectOne = org.OrgId '父节点
        For i = 1 To colX.Count
            OrgSele = colX.Item(i)
            OrgSeleOld = colOld.Item(i)
            If OrgSele.Tag = 0 And OrgSeleOld.Tag = 1 Then
                OrgPerRel.ObjectTwo = Mid(OrgSele.Item, 1, InStr(1, OrgSele.Item, "    ") - 1)
                OrgPerRel.DeleteRelation()
            ElseIf OrgSele.Tag = 1 And OrgSeleOld.Tag = 0 Then
                OrgPerRel.ObjectTwo = Mid(OrgSele.Item, 1, InStr(1, OrgSele.Item, "    ") - 1)
                OrgPerRel.CreateRelation()
            End If
        Next
        ' Simulates a node click so the member list and toolbar are refreshed for the same
        ' selection.
        Call TvOrg_NodeClick(tvOrg, New System.Windows.Forms.TreeNodeMouseClickEventArgs(tvOrg.SelectedNode, Windows.Forms.MouseButtons.None, 0, 0, 0))
    End Sub

    ''' <summary>
    ''' Runs when the property dialog confirms. The root stays under its bare key, and other parent
    ''' ids come from the node key without "A".
    ''' </summary>
    Private Sub frmDialog_proOkClick() Handles frmDialog.ProOkClick

        Dim Node As TreeNode
        Dim rNode As TreeNode
        Dim OrgPer As New OrgPerRel
        Dim OrgOrgRel As New OrgOrgRel
        rNode = tvOrg.SelectedNode
        LastNode = rNode

        ' 确定选中节点的ID，并放入OrgOrgRel.ObjectOne
        If rNode.Name = VROOT Then
            OrgOrgRel.ObjectOne = rNode.Name
        Else
            OrgOrgRel.ObjectOne = Mid(rNode.Name, 2, Len(rNode.Name) - 1)
        End If
        ' The id of the new or edited organisation is the first object of the person links created
        ' below.
        OrgPer.ObjectOne = frmDialog.InObj.Item("id").Value

        If Me.frmDialog.Operation = OpType.OP_ADD Then  '新加组织

            ' A new organisation under the project node gets image 1, matching the project
            ' subtree, and any other gets image 2. Find searches the whole tree by key and takes
            ' the first match.
            If rNode.Text = ResourceComm.GetResourceInfo("C_projectOrg") Then
                Node = tvOrg.Nodes.Find(rNode.Name, True)(0).Nodes.Add("A" + frmDialog.InObj.Item("id").Value, frmDialog.InObj.Item("name").Value, 1, 1)
            Else
                Node = tvOrg.Nodes.Find(rNode.Name, True)(0).Nodes.Add("A" + frmDialog.InObj.Item("id").Value, frmDialog.InObj.Item("name").Value, 2, 2)
            End If
            ' Links parent to child in the relation store after adding the tree node, using the
            ' new node's key without "A".
            OrgOrgRel.ObjectTwo = Mid(Node.Name, 2, Len(Node.Name) - 1)
            OrgOrgRel.CreateRelation()
            ' The manager and deputy are only linked when non-blank; editing creates links for the
            ' current values without removing any earlier ones.
            If Trim(frmDialog.InObj.Item("vicemanager").Value) <> "" Then
                OrgPer.ObjectTwo = frmDialog.InObj.Item("vicemanager").Value
                OrgPer.CreateRelation()
            End If
            If Trim(frmDialog.InObj.Item("manager").Value) <> "" Then
                OrgPer.ObjectTwo = frmDialog.InObj.Item("manager").Value
                OrgPer.CreateRelation()
            End If
        Else    '修改组织属性
            rNode.Text = frmDialog.InObj.Item("name").Value
            If Trim(frmDialog.InObj.Item("manager").Value) <> "" Then
                OrgPer.ObjectTwo = frmDialog.InObj.Item("manager").Value
                OrgPer.CreateRelation()
            End If
            If Trim(frmDialog.InObj.Item("vicemanager").Value) <> "" Then
                OrgPer.ObjectTwo = frmDialog.InObj.Item("vicemanager").Value
                OrgPer.CreateRelation()
            End If
        End If
    End Sub

    ''' <summary>
    '''展开结点 
    ''' </summary>
    ''' <param name="Node"></param>
    ''' <remarks></remarks>
    Private Sub MyTvOrg_Expand(ByVal Node As TreeNode)
        ' Called on every expansion: clears the node's children, including the placeholder, and
        ' rebuilds them from the stored relations, so repeated expansion always reflects current
        ' data.
        Dim childOrgs() As String
        Dim i As Short
        Dim Org As New Organization
        Dim OrgOrgRel As New OrgOrgRel
        Dim OrgCls As ColProperties
        Dim newNode As TreeNode
        Dim orgId As String

        ' The root's id in the relation store is VROOT itself; other nodes drop the leading "A".
        If Node.Name <> VROOT Then
            orgId = Mid(Node.Name, 2, Len(Node.Name) - 1)
        Else
            orgId = Node.Name
        End If
        CurrentOrg.OrgId = orgId
        OrgOrgRel.ObjectOne = orgId
        Node.Nodes.Clear()
        ' Entries are read from index 1, so index 0 of the returned array is never used.
        If OrgOrgRel.GetTwoObject(childOrgs) Then
            For i = 1 To UBound(childOrgs, 1)
                Org.OrgId = childOrgs(i)
                Org.LoadOrgs(Org.OrgId)
                OrgCls = Org.Item(1)

                ' In project mode only the project organisation and children of it are added.
                ' Otherwise the project organisation and its children appear only when HasProject
                ' is set, and all other organisations are always added with image 2.
                If IsProject Then
                    If Org.OrgId = ResourceComm.GetResourceInfo("C_projectOrg") Or CurrentOrg.OrgId = ResourceComm.GetResourceInfo("C_projectOrg") Then
                        ' Each child gets a placeholder keyed "AA" plus its id, so it can be
                        ' expanded later and is then filled by this same method.
                        newNode = tvOrg.Nodes.Find(IIf(orgId = VROOT, VROOT, "A" & orgId), True)(0).Nodes.Add("A" & Org.OrgId, OrgCls.Item("name").Value, 1, 1)
                        '创建虚节点
                        newNode = tvOrg.Nodes.Find("A" & Org.OrgId, True)(0).Nodes.Add("AA" & Org.OrgId, OrgCls.Item("name").Value, 1, 1)
                    End If
                Else
                    If Org.OrgId = ResourceComm.GetResourceInfo("C_projectOrg") Or CurrentOrg.OrgId = ResourceComm.GetResourceInfo("C_projectOrg") Then
                        ' 工程组，只有设置nHasProject，才能见到
                        If Define.g_FunctionConfig.HasProject Then
                            newNode = tvOrg.Nodes.Find(IIf(orgId = VROOT, VROOT, "A" & orgId), True)(0).Nodes.Add("A" & Org.OrgId, OrgCls.Item("name").Value, 1, 1)
                            '创建虚节点
                            newNode = tvOrg.Nodes.Find("A" & Org.OrgId, True)(0).Nodes.Add("AA" & Org.OrgId, OrgCls.Item("name").Value, 1, 1)
                        End If

                    Else
                        newNode = tvOrg.Nodes.Find(IIf(orgId = VROOT, VROOT, "A" & orgId), True)(0).Nodes.Add("A" & Org.OrgId, OrgCls.Item("name").Value, 2, 2)
                        '创建虚节点
                        newNode = tvOrg.Nodes.Find("A" & Org.OrgId, True)(0).Nodes.Add("AA" & Org.OrgId, OrgCls.Item("name").Value, 2, 2)
                    End If
                End If

            Next
        End If
        ' LastNode can still be empty on the first expansion, so it falls back to the current
        ' selection.
        If LastNode Is Nothing Then
            LastNode = tvOrg.SelectedNode
        End If
        If LastNode.Text <> Node.Text Then
            lvperson.Items.Clear()
        End If
        OrgOrgRel = Nothing
        Org = Nothing


    End Sub

    ''' <summary>
    ''' Shows or hides the context menu items with the same node classification as SetToolbar, but
    ''' here the project node is matched through the resource text. In project mode the root shows
    ''' Add disabled and exits early. Every other branch ends by re-enabling Add, which undoes that
    ''' disable.
    ''' </summary>
    Private Sub tvOrg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvOrg.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If tvOrg.SelectedNode.Name = VROOT And Not IsProject Then
                AddOrgToolStripMenuItem.Visible = True
                DelOrgToolStripMenuItem.Visible = False
                EditOrgToolStripMenuItem.Visible = False
                ChangePSNToolStripMenuItem.Visible = False

            ElseIf tvOrg.SelectedNode.Name = VROOT And IsProject Then
                AddOrgToolStripMenuItem.Visible = True
                AddOrgToolStripMenuItem.Enabled = False
                DelOrgToolStripMenuItem.Visible = False
                EditOrgToolStripMenuItem.Visible = False
                ChangePSNToolStripMenuItem.Visible = False
                Exit Sub
            ElseIf tvOrg.SelectedNode.Name = "A" & ResourceComm.GetResourceInfo("C_projectOrg") Then
                AddOrgToolStripMenuItem.Visible = True
                AddOrgToolStripMenuItem.Enabled = True
                DelOrgToolStripMenuItem.Visible = False
                EditOrgToolStripMenuItem.Visible = False
                ChangePSNToolStripMenuItem.Visible = True
            ElseIf tvOrg.SelectedNode.Parent.Name = "A" & ResourceComm.GetResourceInfo("C_projectOrg") Then
                ChangePSNToolStripMenuItem.Visible = True
                AddOrgToolStripMenuItem.Visible = False
                DelOrgToolStripMenuItem.Visible = True
                EditOrgToolStripMenuItem.Visible = True
            Else
                AddOrgToolStripMenuItem.Visible = True
                DelOrgToolStripMenuItem.Visible = True
                EditOrgToolStripMenuItem.Visible = True
                ChangePSNToolStripMenuItem.Visible = True
            End If
            AddOrgToolStripMenuItem.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' The node is selected first because ShowPersons and later handlers read tvOrg.SelectedNode
    ''' rather than the event's node.
    ''' </summary>
    Private Sub TvOrg_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvOrg.NodeMouseClick
        Dim selNode As TreeNode
        Dim orgId As String
        selNode = eventArgs.Node
        tvOrg.SelectedNode = selNode
        Call ShowPersons()
        Call SetToolbar(selNode)
        LastNode = selNode
        If selNode.Name <> VROOT Then
            orgId = Mid(selNode.Name, 2, Len(selNode.Name) - 1)
        Else
            orgId = selNode.Name
        End If
        CurrentOrg.OrgId = orgId


    End Sub
    ''' <summary>
    ''' 列出所选组织的成员，每列取人员类(psn)的同名属性；根节点不列
    ''' </summary>
    Private Sub ShowPersons()
        ' Fills the list from the organisation's person links; row 1 of the returned array holds
        ' the person ids.
        Dim members(,) As String = Nothing
        Dim orgPerRel As New OrgPerRel
        Dim person As ColProperties
        Dim item As ListViewItem
        lvperson.Items.Clear()
        If tvOrg.SelectedNode Is Nothing OrElse tvOrg.SelectedNode.Name = VROOT Then Exit Sub
        orgPerRel.ObjectOne = Mid(tvOrg.SelectedNode.Name, 2)
        If Not orgPerRel.GetTwoObject(members) Then Exit Sub
        For i As Integer = 1 To UBound(members, 2)
            person = New ColProperties
            person.ClsId = "psn"
            person.ClassprosInitialize()
            ' People whose records cannot be loaded are skipped rather than shown as blank rows.
            person = person.GetObj(members(1, i))
            If person Is Nothing Then Continue For
            item = Nothing
            ' The column keys are property names set by InitLvPerson, so each column reads the
            ' matching person property. Appending "" turns an empty value into text, the first
            ' column creates the row and the rest become sub-items.
            For Each column As ColumnHeader In lvperson.Columns
                Dim text As String = person.Item(column.Name).Value & ""
                If item Is Nothing Then
                    item = lvperson.Items.Add(text)
                Else
                    item.SubItems.Add(text)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' One column per person property except password properties and "status", each 800 twips wide
    ''' converted to pixels, then passed to LvGetColumnWidth with the form name.
    ''' </summary>
    Private Sub InitLvPerson()
        Dim personProp As ClassProperty
        Dim personProps As New ColProperties
        personProps.ClsId = "psn"         ' //个人人员
        personProps.ClassprosInitialize()
        Me.lvperson.Columns.Clear()
        For Each personProp In personProps
            If personProp.IsPassword = False Then
                If LCase(Trim(personProp.Name)) <> "status" Then
                    Me.lvperson.Columns.Add(personProp.Name, personProp.PdmAlias, CInt(VB6.TwipsToPixelsX(800)))
                End If
            End If

        Next
        Call UilCommFunc.LvGetColumnWidth(Me.lvperson, Me.Name)
    End Sub

    Private Sub TubiaoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TubiaoToolStripMenuItem.Click
        lvperson.View = System.Windows.Forms.View.SmallIcon
    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem.Click
        lvperson.View = System.Windows.Forms.View.Details
    End Sub

    ''' <summary>
    ''' Every expansion, including the one started by myForm_Activate, reloads the expanded node's
    ''' children.
    ''' </summary>
    Private Sub tvOrg_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvOrg.AfterExpand
        MyTvOrg_Expand(e.Node)
    End Sub

    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Deletion is refused for the root, for the project organisation, for an organisation that a
    ''' project names in proorg, and for one with a workflow model of type "2". Only after all
    ''' checks pass is the user asked to confirm.
    ''' </summary>
    Private Sub DeleteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click, DelOrgToolStripMenuItem.Click
        Dim selNode As TreeNode
        Dim project As New PDMProject
        Dim strLog As String
        Dim FlowModel As String
        selNode = tvOrg.SelectedNode
        If selNode.Name = VROOT Then
            MsgBox(ResourceComm.GetResourceInfo("M_notDel") & ResourceComm.GetResourceInfo("M_theorg") & "。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' CurrentOrg is the shared field. Here it is given the selected id, and DelChildOrg then
        ' starts from it.
        CurrentOrg.OrgId = Mid(selNode.Name, 2, Len(selNode.Name) - 1)

        If Define.g_FunctionConfig.HasProject Then
            If Mid(selNode.Name, 2) = ResourceComm.GetResourceInfo("C_projectOrg") Then
                MsgBox(ResourceComm.GetResourceInfo("M_notDel") & ResourceComm.GetResourceInfo("M_ProjectOrg") & "。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Single quotes in the id are doubled so the value stays inside the SQL string
            ' literal.
            project.DbSelect("where proorg='" & Replace(CurrentOrg.OrgId, "'", "''") & "'", BaseDataSet.SelectType.SELECT_SIMPLE)
            If Not project.EOF Then
                MsgBox(ResourceComm.GetResourceInfo("M_theorg") & ResourceComm.GetResourceInfo("M_exProject") & " [ " & project.Id & " ] ，" & ResourceComm.GetResourceInfo("M_notbeDel") & "。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        If Define.g_FunctionConfig.HasWorkFlow Then
            ' 检查该组织是否设置了流程
            FlowModel = "@org@" & Trim(CurrentOrg.OrgId)
            If UserCommFunc.ExistWorkFlowModel(FlowModel, "2") Then
                MsgBox(ResourceComm.GetResourceInfo("M_orgTemDel"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        If MsgBox(ResourceComm.GetResourceInfo("M_delete") & ResourceComm.GetResourceInfo("M_org") & " [" & tvOrg.SelectedNode.Text & "] " & ResourceComm.GetResourceInfo("M_ma") & "？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The deletes from DelChildOrg are queued as one transaction. An empty string from
        ' ExecuteTransTasks means success, and then the log entry is written and the node removed.
        ' Any other result, or a runtime error that jumps to Bye, cancels the whole batch so no
        ' partial subtree is deleted.
        AccessDatabase.StartTransTasks()
        On Error GoTo Bye


        Call DelChildOrg(CurrentOrg)
        strLog = AccessDatabase.ExecuteTransTasks()
        If strLog = "" Then
            BrlCommFunc.SaveToLog(CurrentOrg.OrgId, "", ResourceComm.GetResourceInfo("M_org"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete"), True, "")
            tvOrg.Nodes.Remove(selNode)
        Else
Bye:
            AccessDatabase.CancelTransTasks()
            MsgBox(ResourceComm.GetResourceInfo("M_delOrgfail") & "。", MsgBoxStyle.Information)
        End If

    End Sub
    
End Class

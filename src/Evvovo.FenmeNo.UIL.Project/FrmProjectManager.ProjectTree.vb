' Builds and drives the form's project tree and its companion list view for three entry modes:
' project management, my tasks and my projects. Each Init routine adds a single root node with a
' placeholder child, and expanding any node clears that placeholder and calls TreeViewExpand,
' which loads the real children lazily from the database. Node names carry a type prefix followed
' by a record id, and GetNodeType, the Substring calls and GetProjectId all rely on those fixed
' prefix lengths. Unless isExpandAll is set, each loaded project or task also gets a row in
' ListViewProject, whose columns InitListView rebuilds for the node type. The shared fields
' rootNode, queryCondition, tskView and prjView carry state between these calls.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.ClassProp

Partial Public Class FrmProjectManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Implements System.Windows.Forms.IMessageFilter

#Region " 属性定义 "

#End Region

    ''' <summary>
    ''' 初始化项目树
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitProjectManage()
        ' The root node's "tmp" child only gives the node an expand glyph. AfterExpand clears it
        ' and loads the real project children on first expansion.
        Me.Text = ResourceComm.GetResourceInfo("C_Project") & ResourceComm.GetResourceInfo("C_userManger")
        Me.TreeViewProject.Nodes.Clear()
        rootNode = Me.TreeViewProject.Nodes.Add(ConstProjectManageRootNodeName, ResourceComm.GetResourceInfo("C_ProjectDir"))
        rootNode.Nodes.Add("tmp")
        rootNode.ImageKey = "close"
        rootNode.SelectedImageKey = "close"

        ' The system user's options decide which task and project properties make up node captions
        ' (see GetTskTreeView and GetPrjTreeView). A missing or empty collection falls back to
        ' "id,name".
        Dim m_uopt As New UserOption("system", "system")
        m_uopt.Init()
        Me.tskView = m_uopt.GetValueColl("tsk")
        Me.prjView = m_uopt.GetValueColl("prj")

        Dim col As New ColProperties()
        col.ClsId = "tskviewprj"
        col.ClassprosInitialize()
        Dim t As ClassProperty

        ' Fills tskEditViewPrj keyed by property name, with "name####alias" as the item. The
        ' Contains check on the key skips duplicate names, because adding a second item with the
        ' same key would raise an error.
        For Each t In col
            If Not tskEditViewPrj.Contains(t.Name) Then
                tskEditViewPrj.Add(t.Name & "####" & t.PdmAlias, t.Name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 初始化我的任务
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitMyTask()
        ' Same lazy root setup as InitProjectManage, but only the task caption option is loaded,
        ' because this root lists tasks.
        Me.Text = ResourceComm.GetResourceInfo("T_myprojtask")
        rootNode = Me.TreeViewProject.Nodes.Add(ConstMyTaskRootNodeName, ResourceComm.GetResourceInfo("T_myprojtask"))
        rootNode.Nodes.Add("tmp")
        rootNode.ImageKey = "close"
        rootNode.SelectedImageKey = "close"
        Dim m_uopt As New UserOption("system", "system")
        m_uopt.Init()
        Me.tskView = m_uopt.GetValueColl("tsk")
    End Sub

    ''' <summary>
    ''' 初始化我的项目
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitMyProject()
        ' Project-only variant: captions here need only the project view option.
        Me.Text = ResourceComm.GetResourceInfo("T_imangeproj")
        rootNode = Me.TreeViewProject.Nodes.Add(ConstMyProjectRootNodeName, ResourceComm.GetResourceInfo("T_imangeproj"))
        rootNode.Nodes.Add("tmp")
        rootNode.ImageKey = "close"
        rootNode.SelectedImageKey = "close"
        Dim m_uopt As New UserOption("system", "system")
        m_uopt.Init()
        Me.prjView = m_uopt.GetValueColl("prj")
    End Sub

    ''' <summary>
    ''' 查询Project
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProjectQuery()
        ' The returned SQL is cut to start at "where", so queryCondition always begins with that
        ' word. TreeViewExpand depends on this for the non-sa branch, where Substring(5) strips
        ' "where" to nest the condition inside an AND. An empty result from the query dialog
        ' leaves the current tree untouched.
        queryCondition = UilCommFunc.QueryString("prj", ResourceComm.GetResourceInfo("C_Project"), "")
        If queryCondition <> "" Then
            Me.ListViewProject.Items.Clear()
            queryCondition = queryCondition.Substring(queryCondition.IndexOf("where"))
            Me.rootNode.Nodes.Clear()
            Me.TreeViewProject.SelectedNode = rootNode
            TreeViewExpand(Me.rootNode)
        End If
    End Sub


    ''' <summary>
    ''' Builds a task caption by joining the configured property values with commas. For example,
    ''' with tskView {"id","name","state"} the result is "T01,Design,运行". Without a configured view
    ''' it uses the id and the name.
    ''' </summary>
    Private Function GetTskTreeView(ByVal tsk As PDMTask) As String
        If tskView Is Nothing Then
            GetTskTreeView = tsk.GetPropValue("id") & "," & _
                tsk.GetPropValue("name")
        Else
            If tskView.Count > 0 Then
                Dim prop As String
                Dim val As String

                For Each prop In tskView
                    If val = "" Then
                        val = tsk.GetPropValue(prop)
                    Else
                        val = val & "," & tsk.GetPropValue(prop)
                    End If
                Next
                GetTskTreeView = val
            Else
                GetTskTreeView = tsk.GetPropValue("id") & "," & _
                tsk.GetPropValue("name")
            End If
        End If

    End Function

    ''' <summary>
    ''' Project counterpart of GetTskTreeView, driven by prjView instead of tskView.
    ''' </summary>
    Private Function GetPrjTreeView(ByVal prj As PDMProject) As String

        If prjView Is Nothing Then
            GetPrjTreeView = prj.GetPropValue("id") & "," & _
        prj.GetPropValue("name")
        Else
            If prjView.Count > 0 Then
                Dim prop As String
                Dim val As String

                For Each prop In prjView
                    If val = "" Then
                        val = prj.GetPropValue(prop)
                    Else
                        val = val & "," & prj.GetPropValue(prop)
                    End If
                Next
                GetPrjTreeView = val
            Else
                GetPrjTreeView = prj.GetPropValue("id") & "," & _
                    prj.GetPropValue("name")
            End If
        End If
    End Function

    ''' <summary>
    ''' Walks the whole recordset from its first row. For each project it adds a node keyed by the
    ''' project prefix plus the id, with a "tmp" child so the node can be expanded lazily. When
    ''' isExpandAll is not set, it also adds a list row for each project.
    ''' </summary>
    Private Sub AddProjectTreeNode(ByVal prj As PDMProject)
        prj.MoveFirst()
        Dim tmpNode As TreeNode
        Dim tmpListViewItem As System.Windows.Forms.ListViewItem
        Dim tmpTextVal As String
        Dim treeViewInfo As String

        While Not prj.EOF
            treeViewInfo = GetPrjTreeView(prj)
            tmpNode = rootNode.Nodes.Add(ConstProjectPreStr & prj.Id, ResourceComm.GetResourceInfo("C_Project") & ":" & treeViewInfo)
            tmpNode.Nodes.Add("tmp")
            SetStateImage(prj.State, tmpNode)
            If Not isExpandAll Then
                tmpListViewItem = Me.ListViewProject.Items.Add(prj.Id, tmpNode.ImageKey)
                Dim i As Integer
                ' Column 0 holds the item text, which is the project id, so subitems start at
                ' column 1. Each value is looked up by the column's Name, which InitListView set
                ' to the property name.
                For i = 1 To Me.ListViewProject.Columns.Count - 1
                    tmpTextVal = ""
                    tmpTextVal = prj.GetPropValue(Me.ListViewProject.Columns(i).Name)
                    Select Case Me.ListViewProject.Columns(i).Name
                        ' Person ids are shown as "id(name)", for example "u01(Zhang)". Empty
                        ' values stay empty so no bare "()" appears.
                        Case "manager", "creator"
                            If tmpTextVal = "" Then
                                tmpListViewItem.SubItems.Add(tmpTextVal)
                            Else
                                tmpListViewItem.SubItems.Add(tmpTextVal & "(" & Define.g_Person.GetPsnName(tmpTextVal) & ")")
                            End If
                        Case "proorg"
                            If tmpTextVal = "" Then
                                tmpListViewItem.SubItems.Add(tmpTextVal)
                            Else
                                tmpListViewItem.SubItems.Add(tmpTextVal & "(" & PrjCommfunc.GetOrgNameById(tmpTextVal) & ")")
                            End If
                        Case Else
                            tmpListViewItem.SubItems.Add(tmpTextVal)
                    End Select
                Next
            End If
            prj.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Turns a node's prefix and its record state into an image key. For example, a project node in
    ''' state 完成 gets "prjComplete", and a task in 运行 gets "taskRunning". A node whose name matches
    ''' no known prefix only shows a message and keeps its image.
    ''' </summary>
    Private Sub SetStateImage(ByVal state As String, ByVal node As TreeNode)
        Dim nodeType As String
        nodeType = GetNodeType(node)
        If nodeType = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_nodetypeexcep"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If nodeType = ConstProjectPreStr Then
            nodeType = "prj"
        ElseIf nodeType = ConstTaskPreStr Then
            nodeType = "task"
        End If
        node.ImageKey = GetImageKey(nodeType, state)
        node.SelectedImageKey = node.ImageKey
    End Sub

    Private Function GetImageKey(ByVal nodeType As String, ByVal state As String) As String
        ' Any state not listed here leaves the result as Nothing, so the node gets no image key.
        Select Case state
            Case "运行"
                GetImageKey = nodeType & "Running"
            Case "就绪"
                GetImageKey = nodeType & "New"
            Case "暂停"
                GetImageKey = nodeType & "Pause"
            Case "完成"
                GetImageKey = nodeType & "Complete"
            Case "取消"
                GetImageKey = nodeType & "Cancel"
            Case "提交"
                GetImageKey = nodeType & "Submit"
        End Select
    End Function


    ''' <summary>
    ''' Root names are compared whole first. Other nodes are classified by fixed-length prefixes of
    ''' 5, 6 and 8 characters, and these lengths match the Substring offsets used to pull ids out of
    ''' node names elsewhere. The submit-object prefix is tested before the object prefix of the
    ''' same length.
    ''' </summary>
    Private Function GetNodeType(ByVal node As TreeNode) As String
        Dim tmpStr As String = ""
        If node.Name = ConstProjectManageRootNodeName Or node.Name = ConstMyTaskRootNodeName Or node.Name = ConstMyProjectRootNodeName Then
            tmpStr = node.Name
        ElseIf node.Name.Substring(0, 5) = ConstProjectPreStr Then
            tmpStr = ConstProjectPreStr
        ElseIf node.Name.Substring(0, 6) = ConstTaskPreStr Then
            tmpStr = ConstTaskPreStr
        ElseIf node.Name.Substring(0, 8) = ConstSubmitObjectPreStr Then
            tmpStr = ConstSubmitObjectPreStr
        ElseIf node.Name.Substring(0, 8) = ConstObjectPreStr Then
            tmpStr = ConstObjectPreStr
        Else
            tmpStr = ""
        End If
        GetNodeType = tmpStr
    End Function

    Private Sub TreeViewProject_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewProject.AfterSelect
        ' Only user selections are handled. Programmatic selection, such as the assignment in
        ' AfterExpand, reports another action, so it does not re-enter this handler.
        If e.Action = TreeViewAction.ByKeyboard Or e.Action = TreeViewAction.ByMouse Then
            Dim selNode As TreeNode
            selNode = e.Node
            TreeViewProject.SelectedNode = selNode
            If selNode Is Nothing Then Exit Sub

            Dim nodeType As String
            nodeType = GetNodeType(selNode)
            If nodeType = ConstSubmitObjectPreStr Then
                '当选择交付成果时
                InitListView(ListViewProject, nodeType)
                Dim taskID As String
                ' A deliverables node is named with the submit-object prefix plus the task id (see
                ' TreeViewExpand), so dropping 8 characters recovers the task id.
                taskID = selNode.Name.Substring(8)
                Dim docs As New Collection
                docs = PrjCommfunc.GetTaskObj(taskID)
                Dim doc As Collection
                For Each doc In docs
                    FillLvSubmitObject(ListViewProject, doc)
                Next
            Else
                ' Collapsing first makes Expand raise AfterExpand even on a node that is already
                ' open, so selecting a node always reloads its children and the list view.
                If selNode.IsExpanded Then
                    selNode.Collapse()
                End If
                selNode.Expand()
            End If
        End If
    End Sub

    Private Sub TreeViewProject_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewProject.AfterExpand

        Dim selNode As TreeNode
        selNode = e.Node
        ' Clearing removes the "tmp" placeholder or the previously loaded children before
        ' TreeViewExpand adds fresh ones, so repeated expansion never duplicates nodes.
        selNode.Nodes.Clear()
        TreeViewProject.SelectedNode = e.Node
        TreeViewExpand(e.Node)
    End Sub

    ''' <summary>
    ''' Loads the children of node according to its type. When isExpandAll is not set, it first
    ''' resets the list view layout to match the rows that will be added.
    ''' </summary>
    Private Sub TreeViewExpand(ByVal node As TreeNode)
        TreeViewProject.BeginUpdate()
        Dim branchIDs As Collection
        Dim branchOrgs As String
        Dim nodeType As String
        nodeType = GetNodeType(node)
        If Not isExpandAll Then
            InitListView(ListViewProject, nodeType)
        End If
        If nodeType = ConstProjectManageRootNodeName Then
            '项目管理
            Dim Prjs As New PDMProject
            branchIDs = New Collection
            ' The "sa" user sees every project. Other users see only projects whose proorg is one
            ' of the organisations of their branches.
            If LCase(Define.g_PdmSystem.CurUser).Trim() = "sa" Then
                If queryCondition <> "" Then
                    Prjs.DbSelect(" " & queryCondition & " order by createtime")
                Else
                    Prjs.DbSelect(" order by createtime")
                End If
                Call AddProjectTreeNode(Prjs)
            Else
                branchIDs = UserCommFunc.GetBranchIdByUser(Define.g_PdmSystem.CurUser)
                branchOrgs = UserCommFunc.GetBranchOrgByBranchID(branchIDs)
                ' With no organisations the user sees nothing. EndUpdate is still called here so
                ' the BeginUpdate above stays balanced.
                If branchOrgs = "" Then
                    TreeViewProject.EndUpdate()
                    Exit Sub
                End If
                If queryCondition <> "" Then
                    ' queryCondition starts with "where", so Substring(5) leaves just the
                    ' condition. For example, "where state='运行'" becomes " state='运行'" inside the
                    ' AND group.
                    Prjs.DbSelect(" where proorg in (" & branchOrgs & ") and (" & queryCondition.Substring(5) & ")  order by createtime")
                Else
                    Prjs.DbSelect(" where proorg in (" & branchOrgs & ")  order by createtime")
                End If
                Call AddProjectTreeNode(Prjs)
            End If
        ElseIf nodeType = ConstMyProjectRootNodeName Then
            '我的项目
            Dim prjs As New PDMProject
            ' My projects lists projects the current user manages that are not finished. The user
            ' name has its quotes doubled before it goes into the SQL literal.
            prjs.DbSelect("WHERE  manager='" & Replace(Define.g_PdmSystem.CurUser, "'", "''") & "' and (state<>'完成')")
            AddProjectTreeNode(prjs)
        ElseIf nodeType = ConstMyTaskRootNodeName Then
            '我的任务
            Dim m_tsk As New PDMTask
            Dim tsks As ArrayList
            ' GetMyTask fills tsks with one ArrayList per task, and the task id is read from the
            ' first item of each.
            If m_tsk.GetMyTask(Define.g_PdmSystem.CurUser, tsks) Then
                Dim i As Integer
                For i = 0 To tsks.Count - 1
                    AddTaskTreeNode(rootNode, CType(tsks(i), ArrayList)(0).ToString())
                Next
            End If
        ElseIf nodeType = ConstProjectPreStr Or nodeType = ConstTaskPreStr Then
            Dim superID As String
            Dim tmpNode As TreeNode
            If nodeType = ConstProjectPreStr Then
                ' The parent id comes from the node name after its prefix: 5 characters for
                ' projects and 6 for tasks.
                superID = node.Name.Substring(5)
            ElseIf nodeType = ConstTaskPreStr Then
                superID = node.Name.Substring(6)
                ' Each task node first gets a deliverables child named with the submit-object
                ' prefix plus the task id. AfterSelect reads that id back from the node name.
                tmpNode = node.Nodes.Add(ConstSubmitObjectPreStr & superID, ResourceComm.GetResourceInfo("C_deliverables"), "close", "open")
            End If

            Dim tbds As New PDMTaskBreakdown
            ' Task breakdown rows link the parent id in "task" to a child task id. Each child
            ' becomes a task node, so projects and tasks nest to any depth.
            tbds.DbSelect("where task = '" & Replace(superID, "'", "''") & "'")
            While Not tbds.EOF
                AddTaskTreeNode(node, tbds.TaskChild)
                tbds.MoveNext()
            End While

        End If
        TreeViewProject.EndUpdate()
    End Sub

    ''' <summary>
    ''' Loads one task by id and appends it under node as a lazily expandable task node. Unless
    ''' isExpandAll is set, it also appends a matching list row.
    ''' </summary>
    Private Sub AddTaskTreeNode(ByVal node As TreeNode, ByVal taskId As String)
        Dim tmpNode As TreeNode
        Dim tmpTextVal As String
        Dim tmpTaskViewVal As String

        Dim tsk As New PDMTask
        tsk.DbSelect("where id = '" & Replace(taskId, "'", "''") & "'")
        Dim tname As String
        tname = tsk.Name
        Dim taskState As String
        taskState = tsk.State
        Dim jobdetail As String
        jobdetail = tsk.JobDetail
        ' Under the my-tasks root the task's project is also loaded. The caption is built the same
        ' way in both branches.
        If node.Name = ConstMyTaskRootNodeName Then
            Dim prjName As String
            Dim prj As New PDMProject
            prj.DbSelect("where id ='" & Replace(tsk.Project, "'", "''") & "'")
            prjName = prj.Name
            tmpTaskViewVal = GetTskTreeView(tsk)
        Else
            tmpTaskViewVal = GetTskTreeView(tsk)
        End If
        tmpNode = node.Nodes.Add(ConstTaskPreStr & tsk.Id, tmpTaskViewVal)
        tmpNode.Nodes.Add("tmp")
        SetStateImage(taskState, tmpNode)
        If Not isExpandAll Then
            Dim tmpListViewItem As System.Windows.Forms.ListViewItem
            tmpListViewItem = Me.ListViewProject.Items.Add(tsk.Id, tmpNode.ImageKey)
            Dim i As Integer
            For i = 1 To Me.ListViewProject.Columns.Count - 1
                tmpTextVal = ""
                tmpTextVal = tsk.GetPropValue(Me.ListViewProject.Columns(i).Name)
                Select Case Me.ListViewProject.Columns(i).Name
                    ' Task people columns use the same "id(name)" format as project managers and
                    ' creators.
                    Case "actor", "creator"
                        If tmpTextVal = "" Then
                            tmpListViewItem.SubItems.Add(tmpTextVal)
                        Else
                            tmpListViewItem.SubItems.Add(tmpTextVal & "(" & Define.g_Person.GetPsnName(tmpTextVal) & ")")
                        End If
                    Case Else
                        tmpListViewItem.SubItems.Add(tmpTextVal)
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds one list row for a deliverable. The row's Name holds "taskId%%%%id" so both ids can be
    ''' split back out, and its Tag holds the object type.
    ''' </summary>
    Private Sub FillLvSubmitObject(ByVal listView As ListView, ByVal submitObject As Collection)
        Dim tmpListViewItem As System.Windows.Forms.ListViewItem
        tmpListViewItem = listView.Items.Add(CStr(submitObject("objId")))
        tmpListViewItem.Name = CStr(submitObject("taskId")) & "%%%%" & CStr(submitObject("id"))
        tmpListViewItem.Tag = CStr(submitObject("objType"))
        ' Part icons depend on two fields. Supplier "1" picks the with-document variant, and
        ' partstatus "2" picks the plain icon over the check icon. Any other object type is shown
        ' as a document, using docstatus "1" for the plain icon.
        If submitObject("objType").ToString = "PartMaster" Then
            If submitObject("supplier").ToString = "1" Then
                If submitObject("partstatus").ToString = "2" Then
                    tmpListViewItem.ImageKey = "partwithdoc"
                Else
                    tmpListViewItem.ImageKey = "checkpartwithdoc"
                End If
            Else
                If submitObject("partstatus").ToString = "2" Then
                    tmpListViewItem.ImageKey = "part"
                Else
                    tmpListViewItem.ImageKey = "checkpart"
                End If
            End If
        Else
            If submitObject("docstatus").ToString = "1" Then
                tmpListViewItem.ImageKey = "doc"
            Else
                tmpListViewItem.ImageKey = "checkdoc"
            End If
        End If
        tmpListViewItem.StateImageIndex = tmpListViewItem.ImageIndex
        Dim i As Integer
        ' Remaining cells are read from the collection by column name, so each column added in
        ' InitListView must match a key in submitObject.
        For i = 1 To listView.Columns.Count - 1
            tmpListViewItem.SubItems.Add(CStr(submitObject(listView.Columns(i).Name)))
        Next
    End Sub


    Private Sub InitListView(ByVal listView As ListView, ByVal nodeType As String)
        '根据节点类型初始化ListView项

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        listView.BeginUpdate()
        ' Tag records which layout the list currently shows. Widths are saved under form name,
        ' list name and the old Tag before Clear drops the columns, then restored under the new
        ' Tag, so each layout keeps its own widths.
        Dim str As String = CType(listView.Tag, String)
        If str <> "" Then
            UilCommFunc.LvSaveColumnWidth(listView, Me.Name & listView.Name & str)
        End If
        listView.Clear()

        If nodeType = ConstProjectManageRootNodeName Or nodeType = ConstMyProjectRootNodeName Then
            Dim m_col As New ColProperties()
            m_col.ClsId = "prj"
            m_col.ClassprosInitialize()

            Dim t As ClassProperty
            For Each t In m_col
                ' The status and securityLevel properties get no column. The name column gets a
                ' fixed heading instead of the property alias.
                If t.Name <> "status" And t.Name <> "securityLevel" Then
                    If t.Name = "name" Then
                        listView.Columns.Add(t.Name, "项目名称")
                    Else
                        listView.Columns.Add(t.Name, t.PdmAlias)
                    End If
                End If
            Next
            listView.Tag = ConstProjectPreStr
        ElseIf nodeType = ConstProjectPreStr Or nodeType = ConstTaskPreStr Or nodeType = ConstMyTaskRootNodeName Then
            Dim m_col As New ColProperties()
            m_col.ClsId = "tsk"
            m_col.ClassprosInitialize()
            Dim t As ClassProperty
            For Each t In m_col
                If t.Name <> "status" And t.Name <> "securityLevel" Then
                    If t.Name = "name" Then
                        listView.Columns.Add(t.Name, "任务名称")
                    Else
                        listView.Columns.Add(t.Name, t.PdmAlias)
                    End If
                End If
            Next
            listView.Tag = ConstTaskPreStr
        ElseIf nodeType = ConstSubmitObjectPreStr Then
            '交付成果
            With listView
                .Columns.Add("objId", ResourceComm.GetResourceInfo("C_objdaihao"), 140)
                .Columns.Add("objVer", ResourceComm.GetResourceInfo("C_rev"), 50)
                .Columns.Add("objTypeName", ResourceComm.GetResourceInfo("C_oidStyle"), 120)
                .Columns.Add("objName", ResourceComm.GetResourceInfo("C_oidName"), CType(.Width / 5, Integer))
                .Columns.Add("objCreator", ResourceComm.GetResourceInfo("C_founder"), CType(.Width / 5, Integer))
            End With
            ' Deliverable columns are fixed, and the last two take a fifth of the list width each.
            ' The layout is tagged with the object prefix, not the submit-object prefix.
            listView.Tag = ConstObjectPreStr
        End If
        UilCommFunc.LvGetColumnWidth(listView, Me.Name & listView.Name & CType(listView.Tag, String))
        listView.EndUpdate()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub RefreshWin()
        ' Reloads the root's children, reusing the current queryCondition, so an active query
        ' stays applied.
        rootNode.Nodes.Clear()
        TreeViewExpand(rootNode)
    End Sub


    Private Sub ToolStripButtonNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonNew.Click
        Dim node As TreeNode
        node = Me.TreeViewProject.SelectedNode
        If node Is Nothing Then Exit Sub
        Dim nodeType As String
        nodeType = GetNodeType(node)
        ' On the project-management root a new project is created, then loaded by its returned id
        ' and appended through AddProjectTreeNode, without reloading the other projects.
        If nodeType = ConstProjectManageRootNodeName Then
            Dim frm As New FrmProjectEdit
            frm.Operate = PDMGlobal.OpType.addnew
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim nid As String
                nid = frm.NewProjectId
                Dim prj As New PDMProject
                prj.DbSelect("where id ='" & Replace(nid, "'", "''") & "'")
                Call AddProjectTreeNode(prj)
            End If
        ElseIf nodeType = ConstProjectPreStr Or nodeType = ConstTaskPreStr Then
            Dim frm As New FrmTaskEdit
            frm.Operate = PDMGlobal.OpType.addnew
            ' A new task's parent and project come from the selected node. For a project node both
            ' are the project id. For a task node the parent is that task, and GetProjectId finds
            ' the project.
            If nodeType = ConstProjectPreStr Then
                frm.SuperIsProject = True
                frm.SuperId = node.Name.Substring(5)
                frm.ProjectId = node.Name.Substring(5)
            Else
                frm.SuperIsProject = False
                frm.SuperId = node.Name.Substring(6)
                frm.ProjectId = GetProjectId(node)
            End If
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' After a task is saved, the parent's children are rebuilt from the database so
                ' the new task appears in order.
                node.Nodes.Clear()
                TreeViewExpand(node)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Walks up the tree until it can name the task's project. A project node yields its own id. A
    ''' task directly under the my-tasks root has no project ancestor in the tree, so its project is
    ''' looked up from the task id. Otherwise the search recurses into the parent. For example, a
    ''' subtask under a task under project P returns P's id after two steps.
    ''' </summary>
    Private Function GetProjectId(ByVal taskNode As TreeNode) As String
        Dim tmp As String
        tmp = taskNode.Name
        If tmp.IndexOf(ConstProjectPreStr) >= 0 Then
            GetProjectId = tmp.Substring(5)
        ElseIf taskNode.Parent IsNot Nothing AndAlso taskNode.Parent.Name = ConstMyTaskRootNodeName Then
            GetProjectId = PrjCommfunc.GetProjectId(tmp.Substring(6))
        Else
            GetProjectId = GetProjectId(taskNode.Parent)
        End If
    End Function
End Class

' Handles the right-click menus, double-clicks and menu commands of the project manager form,
' where a tree of projects and tasks drives a list view of the selected node's children. The list
' view's Tag says which kind of row is shown (project, task or object), and tree node names carry
' a type prefix followed by the record id; most handlers derive ids by cutting that prefix off.
' Copy fills the shared copyId, copyName and copyType fields, which Paste and the list menu's
' paste visibility then read. rightClickTreeNode remembers the last clicked tree node for the tree
' menu's View command. After a change, handlers rebuild the list by calling
' TreeViewProject_AfterExpand with the affected node.
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.Project
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.UIL.View

Partial Public Class FrmProjectManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Implements IMessageFilter

    ' 菜单修改 
    Private Sub ToolStripMenuItemModify_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItemModify.Click

        ' The list row is the task or project being edited; its first column text is used as the
        ' record id. The right-click handler hides Modify when no row is under the pointer, but
        ' this reads the focused row, not the clicked one.
        Dim holdItem As ListViewItem
        holdItem = Me.ListViewProject.FocusedItem
        Dim projectId As String, holdSuperId As String, holdSuperIsProject As Boolean
        ' The selected tree node is the parent of the rows in the list, so its name gives the
        ' parent id for a task edit. It is also the node refreshed after the dialog closes.
        Dim holdCurSelectNode As TreeNode = Me.TreeViewProject.SelectedNode                 '  获取树形控件所选节点

        ' 进行菜单操作的项目、任务、文件对象标记赋空值
        holdSuperId = ""

        ' 任务修改
        If Me.ListViewProject.Tag.ToString = ConstTaskPreStr Then
            ' 获取其责任项目和上级任务（根节点的上级都为项目，不足之处！！！
            If holdCurSelectNode.Name.Substring(0, 5) = ConstProjectPreStr Then
                ' A node whose first five characters match the project prefix is a project. Its id
                ' is everything from index 5, and that id is both the task's parent and its
                ' project, because root tasks use the project id as their parent id.
                holdSuperIsProject = True
                holdSuperId = holdCurSelectNode.Name.Substring(5)
                projectId = holdSuperId
            Else
                holdSuperIsProject = False
                ' Task node names have a six-character prefix. The parent task's record is loaded
                ' to find the project it belongs to; quotes in the id are doubled so the value
                ' stays inside the SQL string literal.
                holdSuperId = holdCurSelectNode.Name.Substring(6)
                Dim curTask As New PDMTask
                curTask.DbSelect("where id ='" + Replace(holdSuperId, "'", "''") + "'", BaseDataSet.SelectType.Normal)
                projectId = curTask.Project
            End If

            ' 任务修改
            Dim frmTaskEdit As New FrmTaskEdit
            ' Modify mode loads the existing task given by ModifyTaskId. The form also needs
            ' SuperId, SuperIsProject and ProjectId set before ShowDialog.
            frmTaskEdit.Operate = OpType.Modify
            frmTaskEdit.SuperId = holdSuperId
            frmTaskEdit.SuperIsProject = holdSuperIsProject
            frmTaskEdit.ProjectId = projectId
            frmTaskEdit.ModifyTaskId = holdItem.Text
            If frmTaskEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' OK means the task was saved. Re-running the expand handler on the same node
                ' reloads the list so it shows the changes; Cancel leaves the list untouched.
                TreeViewProject_AfterExpand(Nothing, New TreeViewEventArgs(holdCurSelectNode))
            End If
        Else    ' 项目修改
            ' The Tag was not the task prefix here, so the list is treated as a project list and
            ' the row text as a project id.
            Dim frmProject As New FrmProjectEdit
            frmProject.Operate = OpType.Modify
            frmProject.ModifyProjectId = holdItem.Text
            If frmProject.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TreeViewProject_AfterExpand(Nothing, New TreeViewEventArgs(holdCurSelectNode))
            End If
        End If
    End Sub

    ' 菜单新建 
    Private Sub ToolStripMenuItemNew_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItemNew.Click

        ' Mirrors the Modify handler's parent lookup. The difference is that the new task goes
        ' under the selected tree node itself, so no row has to be focused.
        Dim holdSuperId As String, projectId As String, holdSuperIsProject As Boolean
        Dim holdCurSelectNode As TreeNode = Me.TreeViewProject.SelectedNode

        ' 进行菜单操作的项目、任务、文件对象标记赋空值
        holdSuperId = ""

        ' 任务新建
        If Me.ListViewProject.Tag.ToString = ConstTaskPreStr Then
            ' 获取其责任项目和上级任务（根节点的上级都为项目，不足之处！！！！
            If holdCurSelectNode.Name.Substring(0, 5) = ConstProjectPreStr Then
                holdSuperIsProject = True
                holdSuperId = holdCurSelectNode.Name.Substring(5)
                projectId = holdSuperId
            Else
                holdSuperIsProject = False
                holdSuperId = holdCurSelectNode.Name.Substring(6)
                Dim curTask As New PDMTask
                curTask.DbSelect("where id ='" + Replace(holdSuperId, "'", "''") + "'", BaseDataSet.SelectType.Normal)
                projectId = curTask.Project
            End If
            Dim frmTaskEdit As New FrmTaskEdit
            ' Add mode creates a record; after OK the form's TaskId property holds the new task's
            ' id.
            frmTaskEdit.Operate = OpType.Add
            frmTaskEdit.SuperId = holdSuperId
            frmTaskEdit.SuperIsProject = holdSuperIsProject
            frmTaskEdit.ProjectId = projectId
            If frmTaskEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Instead of reloading the whole list, the new task is appended as a child of the
                ' selected tree node.
                AddTaskTreeNode(holdCurSelectNode, frmTaskEdit.TaskId)
            End If
        Else
            ' 项目新建
            Dim frmProjectEdit As New FrmProjectEdit
            frmProjectEdit.Operate = OpType.Add
            If frmProjectEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The project dialog returns only the new id, so the full project row is read back
                ' to build its tree node.
                Dim curProject As New PDMProject
                curProject.DbSelect("where id = '" + Replace(frmProjectEdit.NewProjectId, "'", "''") + "'", BaseDataSet.SelectType.Normal)
                AddProjectTreeNode(curProject)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the focused list row and, when the user confirmed, re-expands the selected tree node
    ''' so the deleted row, and any tree children under it, disappear.
    ''' </summary>
    Private Sub ToolStripMenuItemDelete_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItemDelete.Click

        ' The list Tag tells CommonDelete whether the row is a project or a task. The call returns
        ' True only when a delete was carried out.
        If CommonDelete(Me.ListViewProject.Tag.ToString, Me.ListViewProject.FocusedItem.Text) Then
            ' 连带子节点一起删除
            TreeViewProject_AfterExpand(Nothing, New TreeViewEventArgs(TreeViewProject.SelectedNode))
        End If
    End Sub

    ' 项目、任务删除
    Private Function CommonDelete(ByVal deleteType As String, ByVal id As String) As Boolean

        ' 项目删除
        If deleteType = ConstProjectPreStr Then
            ' The project row is loaded before the user is asked, so its Delete call later works
            ' on a populated object.
            Dim curProject As New PDMProject
            curProject.DbSelect("where id='" + Replace(id, "'", "''") + "'", BaseDataSet.SelectType.Normal)
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelproj"), _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                ' Answering No returns False, so the caller skips the refresh.
                Return False
            End If

            ' 物理删除
            curProject.Delete()
        Else    ' 任务删除
            ' vbQuestion is the same value as MsgBoxStyle.Question, so both confirmation boxes
            ' show the same icon.
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelcurrseltask"), _
                MsgBoxStyle.YesNo + vbQuestion) = MsgBoxResult.No Then
                Return False
            End If

            ' Any deleteType other than the project prefix is treated as a task. Deletion is
            ' delegated by id to PrjCommfunc.DeleteTask.
            PrjCommfunc.DeleteTask(id)
        End If

        ' True tells the caller a delete was performed and the tree must be refreshed.
        Return True
    End Function

    Private Sub ListViewProject_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewProject.DoubleClick

        ' The wait cursor covers the dialog or folder opening started below. It is reset only if
        ' that call returns normally.
        Me.Cursor = Cursors.WaitCursor

        Dim holdItem As ListViewItem = Me.ListViewProject.FocusedItem    ' 获取当前选中的项目
        ' Double-clicking empty space leaves FocusedItem as Nothing, so nothing opens.
        If holdItem IsNot Nothing Then
            ' 文件夹打开
            If CType(Me.ListViewProject.Tag, String) = ConstObjectPreStr Then
                ' In an object list a double-click opens the containing folder; in project or task
                ' lists it opens the read-only view, by calling the menu handlers directly.
                ToolStripMenuItemOpenFolder_Click(Nothing, e)
            Else    ' 任务或项目打开
                ToolStripMenuItemView_Click(Nothing, e)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the list's context menu before showing it. Which entries are visible depends on the
    ''' list kind (Tag), whether a row lies under the pointer, the copy buffer, and the selected
    ''' tree node's name and status image.
    ''' </summary>
    Private Sub ListViewProject_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewProject.MouseUp
        ' 右键菜单
        If (e.Button = MouseButtons.Right) Then
            ' GetItemAt returns the row under the pointer or Nothing, which decides whether
            ' row-specific entries are offered.
            Dim thisItem As ListViewItem = Me.ListViewProject.GetItemAt(e.X, e.Y)
            ' 对象节目右键菜单项设置
            If CType(Me.ListViewProject.Tag, String) = ConstObjectPreStr Then
                If thisItem IsNot Nothing Then
                    ' Rows tagged "PartMaster" get Open; every other object row gets View instead.
                    If CType(thisItem.Tag, String) = "PartMaster" Then
                        ToolStripMenuItemObjectOpen.Visible = True
                        ToolStripMenuItemObjectStru.Visible = False
                        ToolStripMenuItemObjectView.Visible = False
                    Else
                        ToolStripMenuItemObjectOpen.Visible = False
                        ToolStripMenuItemObjectStru.Visible = False
                        ToolStripMenuItemObjectView.Visible = True
                    End If

                    ToolStripMenuItemDeleteObject.Visible = True
                    ToolStripMenuItemOpenFolder.Visible = True
                    ToolStripSeparator2.Visible = True
                Else
                    ToolStripMenuItemDeleteObject.Visible = False
                    ToolStripMenuItemObjectView.Visible = False
                    ToolStripMenuItemOpenFolder.Visible = False
                    ToolStripSeparator2.Visible = False
                    ToolStripMenuItemObjectOpen.Visible = False
                    ToolStripMenuItemObjectStru.Visible = False
                    ToolStripMenuItemObjectView.Visible = False
                End If
                ' Add Object is shown by default and then hidden, together with Delete Object,
                ' unless the selected node's parent has an ImageKey containing "Running". Objects
                ' can therefore be changed only under a running item. This line needs a selected
                ' node that has a parent.
                ToolStripMenuItemAddObject.Visible = True
                If TreeViewProject.SelectedNode.Parent.ImageKey Like "*Running*" = False Then
                    ToolStripMenuItemAddObject.Visible = False
                    ToolStripMenuItemDeleteObject.Visible = False
                    ToolStripSeparator2.Visible = False
                End If
                ' The menu opens at the mouse location in the list's client coordinates.
                Me.ContextMenuStripLv.Show(Me.ListViewProject, e.Location)
                ' 任务或项目列表右键菜单项设置
            ElseIf CType(Me.ListViewProject.Tag, String) = ConstTaskPreStr Or _
                    CType(Me.ListViewProject.Tag, String) = ConstProjectPreStr Then
                ' New is visible by default; its text is built from two resource strings, for
                ' example the "new" word plus the "task" word when the list shows tasks.
                ToolStripMenuItemNew.Visible = True
                If CType(Me.ListViewProject.Tag, String) = ConstTaskPreStr Then
                    ToolStripMenuItemNew.Text = ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("C_task")
                Else
                    ToolStripMenuItemNew.Text = ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("C_Project")
                End If
                ' Task Percent starts hidden and is turned on only for a task row under the
                ' pointer.
                ToolStripMenuItemTaskPercent.Visible = False

                ' 粘贴菜单逻辑判断
                If copyId <> "" Then
                    ' 黏贴菜单逻辑控制
                    ToolStripMenuItemPaste.Visible = True
                Else
                    ' Paste is offered only after a Copy has stored a non-empty copyId.
                    ToolStripMenuItemPaste.Visible = False
                End If

                ' Row-specific commands (Delete, View, Modify, Copy) appear only when a row is
                ' under the pointer.
                If thisItem IsNot Nothing Then
                    ToolStripMenuItemDelete.Visible = True
                    ToolStripMenuItemView.Visible = True
                    ToolStripMenuItemModify.Visible = True
                    ToolStripMenuItemCopy.Visible = True
                    ' 已完成的不能再修改
                    If Me.ListViewProject.FocusedItem.ImageKey Like "*Complete*" Then
                        ToolStripMenuItemModify.Visible = False
                    End If
                    ' Gantt chart and report entries belong to project rows. Task rows get Task
                    ' Percent instead.
                    If CType(Me.ListViewProject.Tag, String) = ConstProjectPreStr Then
                        ToolStripSeparator3.Visible = True
                        ToolStripMenuItemGunter.Visible = True
                        ToolStripMenuItemTaskReport.Visible = True
                    Else
                        ToolStripSeparator3.Visible = False
                        ToolStripMenuItemGunter.Visible = False
                        ToolStripMenuItemTaskReport.Visible = False
                        ToolStripMenuItemTaskPercent.Visible = True
                    End If
                Else
                    ToolStripMenuItemDelete.Visible = False
                    ToolStripMenuItemView.Visible = False
                    ToolStripMenuItemModify.Visible = False
                    ToolStripMenuItemCopy.Visible = False

                    ToolStripSeparator3.Visible = False
                    ToolStripMenuItemGunter.Visible = False
                    ToolStripMenuItemTaskReport.Visible = False
                End If

                ' The selected tree node decides where new or pasted items would go. InStr matches
                ' any node whose name contains the root name, not just the root itself.
                Dim seltvn As TreeNode = Me.TreeViewProject.SelectedNode
                If InStr(seltvn.Name, ConstMyTaskRootNodeName) > 0 Then   ' 为我的任务时，不可以有以下操作
                    ' The My Tasks and My Projects views are read-only for structure, so New,
                    ' Modify, Delete, Copy and Paste are all hidden there.
                    ToolStripMenuItemNew.Visible = False
                    ToolStripMenuItemModify.Visible = False
                    ToolStripMenuItemDelete.Visible = False
                    ToolStripMenuItemCopy.Visible = False
                    ToolStripMenuItemPaste.Visible = False
                ElseIf InStr(seltvn.Name, ConstMyProjectRootNodeName) > 0 Then ' 为我的项目时，不可以有以下操作
                    ToolStripMenuItemNew.Visible = False
                    ToolStripMenuItemModify.Visible = False
                    ToolStripMenuItemDelete.Visible = False
                    ToolStripMenuItemCopy.Visible = False
                    ToolStripMenuItemPaste.Visible = False
                Else
                    ' Under the project management root only a copied project can be pasted.
                    ' Elsewhere, that is under a project or task, only a copied task can be
                    ' pasted.
                    If InStr(seltvn.Name, ConstProjectManageRootNodeName) > 0 Then
                        If copyType = ConstTaskPreStr Then
                            ToolStripMenuItemPaste.Visible = False
                        End If
                    Else
                        If copyType = ConstProjectPreStr Then
                            ToolStripMenuItemPaste.Visible = False
                        End If
                    End If

                    ' 完成或提交了的任务，不能有新建和黏贴菜单
                    If seltvn.ImageKey Like "*Complete*" Or seltvn.ImageKey Like "*Submit*" Then
                        ' A selected node whose image key contains "Complete" or "Submit" cannot
                        ' receive new or pasted children.
                        ToolStripMenuItemNew.Visible = False
                        ToolStripMenuItemPaste.Visible = False
                    Else
                        ' Re-enables New for a node that is not closed. This is needed because the
                        ' My-root branches above hid it on an earlier menu opening.
                        ToolStripMenuItemNew.Visible = True
                    End If
                    ' Outside the My Tasks and My Projects views the percent entry is always
                    ' hidden. It can therefore appear only in those views, for a task row under
                    ' the pointer.
                    ToolStripMenuItemTaskPercent.Visible = False
                End If

                Me.ContextMenuStripTask.Show(Me.ListViewProject, e.Location)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Every mouse-up on a node, not just a right-click, moves the rightClickTreeNode marker.
    ''' First, the previous node's red highlight is reset.
    ''' </summary>
    Private Sub TreeViewProject_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeViewProject.MouseUp
        Dim thisItem As TreeNode = TreeViewProject.GetNodeAt(e.X, e.Y)  ' 获取鼠标点击处的项目节点
        If thisItem IsNot Nothing Then
            ' Red marks a node that was right-clicked but is not the selection. The next click on
            ' any node restores it to black.
            If rightClickTreeNode IsNot Nothing AndAlso rightClickTreeNode.ForeColor = Drawing.Color.Red Then
                rightClickTreeNode.ForeColor = Drawing.Color.Black
            End If
            rightClickTreeNode = thisItem
            ' 右键菜单
            If e.Button = MouseButtons.Right Then
                ' GetNodeType classifies the node so the menu can be tailored. Object and
                ' submitted-object nodes and the My Tasks and My Projects roots get no menu at
                ' all.
                Dim nodeType As String = GetNodeType(thisItem) ' 获取节点类型  P/T/O
                ' 排除项目的管理节点 及文件夹 
                If nodeType = ConstObjectPreStr Or _
                    nodeType = ConstSubmitObjectPreStr Or _
                    nodeType = ConstMyTaskRootNodeName Or _
                    nodeType = ConstMyProjectRootNodeName Then
                    Exit Sub
                ElseIf nodeType = ConstProjectManageRootNodeName Then
                    ' 项目的管理节点
                    ToolStripSeparator6.Visible = False
                    ToolStripMenuItemTreeNodeTaskPercent.Visible = False
                    ToolStripMenuItemTreeNodeGunter.Visible = False
                    ToolStripMenuItemTreeNodeReport.Visible = False
                    ToolStripMenuItemTreeNodeModify.Visible = False
                    ToolStripMenuItemTreeNodeDelete.Visible = False
                    ToolStripMenuItemTreeNodeStatus.Visible = False
                    ToolStripMenuItemTreeNodeView.Visible = False
                    ToolStripSeparatorTreeNode.Visible = False

                    ' 显示权限设置
                    ToolStripMenuItemViewSet.Visible = True

                    Me.ContextMenuStripChangeStatus.Show(Me.TreeViewProject, e.Location)
                    Exit Sub
                Else
                    ToolStripMenuItemViewSet.Visible = False
                    ToolStripMenuItemTreeNodeView.Visible = True
                End If

                ' When the right-clicked node differs from the selected one it turns red, so the
                ' user can see which node the menu acts on. View uses rightClickTreeNode, not
                ' SelectedNode.
                If rightClickTreeNode IsNot TreeViewProject.SelectedNode Then
                    rightClickTreeNode.ForeColor = Drawing.Color.Red
                End If

                ' 获取当前节点的状态 只有在运行中的任务才能开始进行操作
                Dim holdStatus As String = thisItem.ImageKey
                ' The patterns have no trailing wildcard, so only image keys that end in
                ' "Complete" or "Cancel" count as closed. Closed items skip the status-changing
                ' commands.
                If Not holdStatus Like "*Complete" And Not holdStatus Like "*Cancel" Then

                    ' 任务责任人相关的操作
                    Dim curStatus As String
                    ' The image key suffix is mapped to the status label that SetTaskMnuPop
                    ' expects. For example, a key ending in "Pause" yields the pause label, and an
                    ' unmatched suffix falls back to the running label.
                    If holdStatus Like "*New" Then
                        curStatus = "就绪"
                    ElseIf holdStatus Like "*Running" Then
                        curStatus = "运行"
                    ElseIf holdStatus Like "*Submit" Then
                        curStatus = "提交"
                    ElseIf holdStatus Like "*Pause" Then
                        curStatus = "暂停"
                    Else
                        curStatus = "运行"
                    End If

                    If nodeType = ConstProjectPreStr Then
                        ' 对于项目弹出菜单的设定
                        ' 任务状态改变菜单项控制
                        SetTaskMnuPop(curStatus, True, False)
                        ToolStripSeparator6.Visible = True
                        ToolStripMenuItemTreeNodeTaskPercent.Visible = False
                        ToolStripMenuItemTreeNodeGunter.Visible = True
                        ToolStripMenuItemTreeNodeReport.Visible = True
                    ElseIf nodeType = ConstTaskPreStr Then
                        ' Task nodes in the My Projects or project management views use the same
                        ' flags. If none of the three view flags is set, SetTaskMnuPop is not
                        ' called and the percent entry keeps its earlier visibility.
                        If IsMyProject Or IsProjectManage Then
                            SetTaskMnuPop(curStatus, False, True)
                        ElseIf IsMyTask Then
                            ' In My Tasks, a task whose parent name starts with the six-character
                            ' task prefix is a subtask and gets no percent entry. A task directly
                            ' under a non-task parent gets the percent entry and the other flag
                            ' combination.
                            If thisItem.Parent.Name.Substring(0, 6) = ConstTaskPreStr Then
                                SetTaskMnuPop(curStatus, False, True)
                                ToolStripMenuItemTreeNodeTaskPercent.Visible = False
                            Else
                                SetTaskMnuPop(curStatus, False, False)
                                ToolStripMenuItemTreeNodeTaskPercent.Visible = True
                            End If
                        End If

                        ToolStripSeparator6.Visible = False
                        ToolStripMenuItemTreeNodeGunter.Visible = False
                        ToolStripMenuItemTreeNodeReport.Visible = False

                    End If
                    ' Status change is available for every open project or task that reaches this
                    ' point.
                    ToolStripMenuItemTreeNodeStatus.Visible = True
                    ToolStripSeparatorTreeNode.Visible = True
                    ' 在“我的任务”,“我的项目下的节点”不可以修改和删除
                    If InStr(thisItem.Parent.Name, ConstMyTaskRootNodeName) > 0 Or _
                        InStr(thisItem.Parent.Name, ConstMyProjectRootNodeName) > 0 Then
                        ToolStripMenuItemTreeNodeModify.Visible = False
                        ToolStripMenuItemTreeNodeDelete.Visible = False
                    Else
                        ToolStripMenuItemTreeNodeModify.Visible = True
                        ToolStripMenuItemTreeNodeDelete.Visible = True
                    End If
                Else
                    ' 对于完成和取消的项目/任务弹出菜单的设定
                    If nodeType = ConstProjectPreStr Then
                        ' Closed projects still offer Gantt and report. Closed tasks offer
                        ' neither.
                        ToolStripSeparator6.Visible = True
                        ToolStripMenuItemTreeNodeGunter.Visible = True
                        ToolStripMenuItemTreeNodeReport.Visible = True
                    ElseIf nodeType = ConstTaskPreStr Then
                        ToolStripSeparator6.Visible = False
                        ToolStripMenuItemTreeNodeGunter.Visible = False
                        ToolStripMenuItemTreeNodeReport.Visible = False
                    End If
                    ' Closed items cannot change status, be modified or get a new percent. Delete
                    ' is offered only outside the My Tasks and My Projects roots.
                    ToolStripMenuItemTreeNodeStatus.Visible = False
                    ToolStripSeparatorTreeNode.Visible = False

                    ToolStripMenuItemTreeNodeModify.Visible = False
                    ToolStripMenuItemTreeNodeTaskPercent.Visible = False
                    ToolStripMenuItemTreeNodeDelete.Visible = Not (InStr(thisItem.Parent.Name, ConstMyTaskRootNodeName) > 0 Or _
                        InStr(thisItem.Parent.Name, ConstMyProjectRootNodeName) > 0)
                End If

                ' The same menu strip serves projects and tasks; only entry visibility differs.
                Me.ContextMenuStripChangeStatus.Show(Me.TreeViewProject, e.Location)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Returning True consumes the message before it is dispatched, so left double-clicks aimed at
    ''' the tree window never reach the TreeView. All other messages pass through (False).
    ''' </summary>
    Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
        ' After the tree is disposed, reading its Handle would not be valid. Exit Function returns
        ' the default False, so messages pass through.
        If TreeViewProject.IsDisposed Then
            Exit Function
        End If
        ' 鼠标双击
        If m.HWnd.Equals(TreeViewProject.Handle) = True _
            And m.Msg = WM_LBUTTONDBLCLK Then
            Return True
        End If
        Return False
    End Function

#Region "树形菜单、列表右键菜单的事件"
    ' 显示甘特图
    Private Sub ShowGunter(ByVal projectId As String)
        ' Both viewers are modal and need only the project id set before ShowDialog.
        Dim frmGunter As New FrmViewGunter
        frmGunter.ProjectId = projectId
        frmGunter.ShowDialog()
    End Sub

    ' 显示项目报表
    Private Sub ShowReport(ByVal projectId As String)
        Dim frmReport As New FrmProjectReport
        frmReport.ProjectId = projectId
        frmReport.ShowDialog()
    End Sub

    ' 查看甘特图
    Private Sub ToolStripMenuItemGunter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemGunter.Click
        Dim projectId As String
        ' The menu shows Gantt only for project rows under the pointer, so the focused row's text
        ' is read as a project id.
        projectId = Me.ListViewProject.FocusedItem.Text
        ShowGunter(projectId)
    End Sub
#End Region

    ' 复制
    Private Sub ToolStripMenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopy.Click, ToolStripButtonCopy.Click
        ' Copying stores only identifiers, not data. Paste later duplicates the records from the
        ' database, so the source must still exist then.
        Dim holdItem As ListViewItem
        holdItem = Me.ListViewProject.FocusedItem
        copyId = holdItem.Text
        ' The name comes from the column whose key is "name" and is used only for the log entry
        ' written on paste.
        copyName = holdItem.SubItems(Me.ListViewProject.Columns("name").Index).Text
        ' copyType records whether a project or a task was copied. It decides the paste branch and
        ' where the paste menu entry is shown.
        copyType = Me.ListViewProject.Tag.ToString

    End Sub

    ' 菜单查看
    Private Sub ToolStripMenuItemTreeNodeView_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItemTreeNodeView.Click

        Dim thisNode As TreeNode
        ' Acts on the node last clicked in the tree, which may differ from the selected node; see
        ' the red marking in the tree mouse-up handler.
        thisNode = Me.rightClickTreeNode
        If thisNode Is Nothing Then Exit Sub

        Dim nodeType As String
        nodeType = GetNodeType(thisNode)    ' 获取节点类型  P/T/O
        If nodeType = ConstProjectPreStr Then
            Dim holdProjectId As String
            ' Project ids follow a five-character prefix, task ids a six-character one, as in the
            ' list handlers.
            holdProjectId = thisNode.Name.Substring(5)
            Dim frmProject As New FrmProjectEdit
            frmProject.Operate = OpType.View
            frmProject.ModifyProjectId = holdProjectId
            frmProject.ShowDialog()
        ElseIf nodeType = ConstTaskPreStr Then
            Dim holdTaskId As String, holdProjectId As String
            holdTaskId = thisNode.Name.Substring(6)
            ' A task's project is resolved through PrjCommfunc.GetProjectId because the form needs
            ' it alongside the task id.
            holdProjectId = PrjCommfunc.GetProjectId(holdTaskId)

            Dim frmTaskEdit As New FrmTaskEdit
            frmTaskEdit.Operate = OpType.View
            frmTaskEdit.ProjectId = holdProjectId
            frmTaskEdit.ModifyTaskId = holdTaskId
            frmTaskEdit.ShowDialog()
        End If
    End Sub

    ' 菜单设置任务进度
    Private Sub ToolStripMenuItemTaskPercent_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ToolStripMenuItemTaskPercent.Click

        Dim holdItem As ListViewItem
        holdItem = Me.ListViewProject.FocusedItem

        Dim holdCompletePercent As String
        ' Reads the current percent from the "completePercent" column of the focused row.
        holdCompletePercent = holdItem.SubItems(Me.ListViewProject.Columns("completePercent").Index).Text
        ' An empty cell becomes "0" so CInt does not fail. For example "" opens the dialog at 0,
        ' and "40" opens it at 40.
        If holdCompletePercent = "" Then
            holdCompletePercent = "0"
        End If
        Dim frmModifyPercent As New FrmModifyPercent
        frmModifyPercent.TaskId = holdItem.Text
        frmModifyPercent.TaskCompletePercent = CInt(holdCompletePercent)
        If frmModifyPercent.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' On OK only the list cell is updated with the dialog's value. The list is not
            ' reloaded.
            holdItem.SubItems(Me.ListViewProject.Columns("completePercent").Index).Text = CStr(frmModifyPercent.TaskCompletePercent)
        End If
    End Sub

    ' 不同的项目、任务是否可以相互建立上下级关系
    Private Sub ToolStripMenuItemPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemPaste.Click, ToolStripButtonPaste.Click
        Dim holdCurSelectNode As TreeNode = Me.TreeViewProject.SelectedNode
        Dim holdClearActor As Boolean
        Dim holdClearPreStartTime As Boolean
        Dim holdClearPreEndTime As Boolean
        Dim holdClearRemark As Boolean
        ' Paste needs a selected tree node as the destination; without one nothing happens.
        If holdCurSelectNode IsNot Nothing Then
            Dim frmCopyConditionSelect As New FrmCopyConditionSelect

            ' The condition dialog chooses which fields (actor, planned start, planned end,
            ' remark) are cleared on the copies. Cancel aborts the paste.
            If frmCopyConditionSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                holdClearActor = frmCopyConditionSelect.ClearTaskActor
                holdClearPreEndTime = frmCopyConditionSelect.ClearTaskPreEndTime
                holdClearPreStartTime = frmCopyConditionSelect.ClearTaskPreStartTime
                holdClearRemark = frmCopyConditionSelect.ClearTaskRemark
                ' 复制任务
                If copyType = ConstTaskPreStr Then
                    Dim holdProjectId As String
                    Dim holdSuperId As String
                    Dim nodeType As String = GetNodeType(holdCurSelectNode)    ' 获取节点类型  P/T/O
                    ' 获取当前选中任务的上级任务或项目Id
                    If nodeType = ConstProjectPreStr Then
                        holdProjectId = holdCurSelectNode.Name.Substring(5)
                        holdSuperId = holdProjectId
                    ElseIf nodeType = ConstTaskPreStr Then
                        holdSuperId = holdCurSelectNode.Name.Substring(6)
                        Dim curTask As New PDMTask
                        curTask.DbSelect("where id ='" + Replace(holdSuperId, "'", "''") + "'", BaseDataSet.SelectType.Normal)
                        holdProjectId = curTask.Project
                    End If
                    ' The new top task id is "TASK" plus the server time to the millisecond. For
                    ' example 13:05:07.123 gives a 17-digit suffix of year, month, day, 130507 and
                    ' 123.
                    Dim holdTopTaskId As String = "TASK" + Format$(DelCommFunc.GetServerTime(), "yyyyMMddHHmmssfff")
                    ' The root copy, the subtree copy and the log entry share one global
                    ' transaction, so a failure in any of them rolls back all three.
                    AccessDatabase.StartGlobalTransaction()
                    Try
                        ' 复制任务本身
                        PrjCommfunc.CopyRootTask(holdProjectId, holdSuperId, copyId, holdTopTaskId, holdClearActor, holdClearPreStartTime, holdClearPreEndTime, holdClearRemark)
                        ' 复制该任务下的子任务
                        PrjCommfunc.CopyTask(holdProjectId, holdTopTaskId, copyId, holdClearActor, holdClearPreStartTime, holdClearPreEndTime, holdClearRemark)
                        ' 记录日志
                        BrlCommFunc.SaveToLog(copyId, copyName, ResourceComm.GetResourceInfo("C_task"), _
                            g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_copytask"), True, "")
                        AccessDatabase.CommitGlobalTransaction()
                        MsgBox(ResourceComm.GetResourceInfo("M_copytasksucc"), MsgBoxStyle.Information)
                        ' 刷新（先清空，再刷新）
                        holdCurSelectNode.Nodes.Clear()
                        TreeViewProject_AfterExpand(Nothing, New TreeViewEventArgs(holdCurSelectNode))
                    Catch ex As Exception
                        ' Any exception in the block, including one from the refresh after the
                        ' commit, runs the rollback and shows the failure text with the exception
                        ' message.
                        AccessDatabase.RollbackGlobalTransaction()
                        MsgBox(ResourceComm.GetResourceInfo("M_copytaskfail") + ex.Message, MsgBoxStyle.Information)
                    End Try

                    ' 复制项目
                ElseIf copyType = ConstProjectPreStr Then
                    ' 复制项目
                    Dim newProjectId As String = "PRJ" + Format$(DelCommFunc.GetServerTime(), "yyyyMMddHHmmssfff")
                    AccessDatabase.StartGlobalTransaction()
                    Try
                        ' The project is copied under a "PRJ"-plus-timestamp id. CopyTask gets the
                        ' new id as both project and parent, so the copied root tasks hang
                        ' directly under the new project.
                        PrjCommfunc.CopyProject(copyId, newProjectId, holdClearActor, holdClearPreStartTime, holdClearPreEndTime, holdClearRemark)
                        ' 复制项目下的任务
                        PrjCommfunc.CopyTask(newProjectId, newProjectId, copyId, holdClearActor, holdClearPreStartTime, holdClearPreEndTime, holdClearRemark)
                        ' 记录日志
                        BrlCommFunc.SaveToLog(copyId, copyName, ResourceComm.GetResourceInfo("C_Project"), _
                            g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_copyproject"), True, "")
                        ' copyId is not cleared after a paste, so the same copy can be pasted
                        ' again.
                        AccessDatabase.CommitGlobalTransaction()
                        MsgBox(ResourceComm.GetResourceInfo("M_copyprojsucc"), MsgBoxStyle.Information)
                        ' 刷新（先清空，再刷新）
                        holdCurSelectNode.Nodes.Clear()
                        TreeViewProject_AfterExpand(Nothing, New TreeViewEventArgs(holdCurSelectNode))
                    Catch ex As Exception
                        AccessDatabase.RollbackGlobalTransaction()
                        MsgBox(ResourceComm.GetResourceInfo("M_copyprojfail") + ex.Message, MsgBoxStyle.Information)
                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stretches the value column to fill the grid. For example a 300-pixel grid with a 100-pixel
    ''' first column gives the second column 195 pixels (5 pixels margin). Any cell edit in progress
    ''' is ended and ButtonSelect is hidden; at least two columns must exist once any exist.
    ''' </summary>
    Private Sub DataGridViewAttr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridViewAttr.Resize
        If DataGridViewAttr.ColumnCount > 0 Then
            DataGridViewAttr.Columns(1).Width = DataGridViewAttr.Width - DataGridViewAttr.Columns(0).Width - 5
            If ButtonSelect.Visible Then
                ButtonSelect.Visible = False
            End If
            DataGridViewAttr.EndEdit()
        End If
    End Sub

End Class

' Handles the project manager form's tree and list actions: deleting projects and tasks, moving
' them through states, editing and viewing them, and managing the deliverable objects attached to
' a task. Tree node names begin with a type prefix that GetNodeType reads, and the id follows it,
' so handlers strip the prefix with Substring before loading a PDMProject or PDMTask by id,
' doubling any single quotes in the id. State changes start in the context-menu handlers and go
' through ChangeStatus, which asks the user to confirm, calls TransProject or TransTask, writes a
' log entry with SaveToLog and refreshes the tree. Deliverable rows in ListViewProject keep
' "taskId%%%%objectId" in Name and a class value in Tag, and the add, delete, open and structure
' handlers all depend on that layout and on fixed sub-item columns.
Imports DevExpress.XtraEditors
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.RightClass

Partial Public Class FrmProjectManager
    Inherits CustomForm
    Implements IMessageFilter

#Region "定义变量"
#End Region

#Region "删除"

    ''' <summary>
    ''' Deletes the selected tree node's project or task. Only the responsible person, compared
    ''' case-insensitively, or the user "sa" may delete it. Nothing is deleted until the user
    ''' confirms.
    ''' </summary>
    Private Sub ToolStripButtonDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDel.Click
        Dim tDeleteNode As TreeNode
        Dim tNodeType As String
        tDeleteNode = TreeViewProject.SelectedNode
        If tDeleteNode Is Nothing Then Exit Sub

        tNodeType = GetNodeType(tDeleteNode)
        If tNodeType = ConstProjectPreStr Then
            Dim pdmPrj As New PDMProject
            ' Substring(5) removes the project prefix from the node name, so what remains is the
            ' project id.
            pdmPrj.DbSelect("where id='" & Replace(tDeleteNode.Name.Substring(5), "'", "''") & "'")
            ' The current user must be the project's Manager or "sa". For example, Manager "Li"
            ' and current user "LI" compare equal after LCase, so the check passes.
            If LCase(pdmPrj.Manager) <> LCase(g_PdmSystem.CurUser) And LCase(g_PdmSystem.CurUser) <> "sa" Then
                MsgBox(ResourceComm.GetResourceInfo("M_projleaderorsadelop"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelproj"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
            pdmPrj.Delete()
            tDeleteNode.Remove()
        ElseIf tNodeType = ConstTaskPreStr Then
            Dim tActor As String
            ' The permission to delete a task comes from its parent. When the parent is a project,
            ' the project's Manager is used; when the parent is another task, that task's Actor is
            ' used.
            If GetNodeType(tDeleteNode.Parent) = ConstProjectPreStr Then
                Dim tPrj As New PDMProject
                tPrj.DbSelect("where id = '" & Replace(tDeleteNode.Parent.Name.Substring(5), "'", "''") & "'")
                tActor = tPrj.Manager
            Else
                Dim tParentTask As PDMTask = New PDMTask
                ' Task node names have a prefix one character longer than project node names, so
                ' Substring(6) is used to get the task id.
                tParentTask.DbSelect(" where id='" & Replace(tDeleteNode.Parent.Name.Substring(6), "'", "''") & "'")
                tActor = tParentTask.Actor
            End If
            If LCase(tActor) <> LCase(g_PdmSystem.CurUser) And LCase(g_PdmSystem.CurUser) <> "sa" Then
                MsgBox(ResourceComm.GetResourceInfo("M_highleaderorsadelop"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelcurrtask"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
            Dim tTaskId As String = tDeleteNode.Name.Substring(6)
            Dim tPdmTask As PDMTask = New PDMTask
            tPdmTask.DbSelect(" where id='" & Replace(tTaskId, "'", "''") & "'")
            ' A task whose icon is anything other than "taskNew" needs a second confirmation
            ' before it is deleted.
            If tDeleteNode.ImageKey <> "taskNew" Then
                If MsgBox(ResourceComm.GetResourceInfo("M_taskrunconfdel"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
            End If
            ' PrjCommfunc.DeleteTask removes the task from the database. The node is removed from
            ' the tree only after that call returns.
            PrjCommfunc.DeleteTask(tTaskId)
            tDeleteNode.Remove()
        End If
    End Sub

#End Region

#Region "状态转换"

    '设置状态
    Private Sub SetTaskMnuPop(ByVal state As String, ByVal isPrj As Boolean, ByVal isManage As Boolean)
        ' A project node shows its actions based only on its state. A task node also depends on
        ' isManage: Submit is shown only to a user who is not the manager, and every other action
        ' only to the manager. For example, a task in state "运行" with isManage False shows only
        ' Submit.
        If isPrj Then
            Me.ToolStripMenuItemStart.Visible = (state = "就绪")
            Me.ToolStripMenuItemResume.Visible = (state = "暂停")
            Me.ToolStripMenuItemFinish.Visible = (state = "提交")
            Me.ToolStripMenuItemRollBack.Visible = (state = "提交")
            Me.ToolStripMenuItemSubmit.Visible = (state = "运行")
            Me.ToolStripMenuItemPause.Visible = (state = "运行")
            Me.ToolStripMenuItemCancel.Visible = (state = "运行")
        Else
            Me.ToolStripMenuItemStart.Visible = (state = "就绪") And isManage
            Me.ToolStripMenuItemResume.Visible = (state = "暂停") And isManage
            Me.ToolStripMenuItemFinish.Visible = (state = "提交") And isManage
            Me.ToolStripMenuItemRollBack.Visible = (state = "提交") And isManage
            Me.ToolStripMenuItemSubmit.Visible = (state = "运行") And (Not isManage)
            Me.ToolStripMenuItemPause.Visible = (state = "运行") And isManage
            Me.ToolStripMenuItemCancel.Visible = (state = "运行") And isManage
        End If
    End Sub

    '改变状态2008-01-18
    Private Function ChangeStatus(ByVal status As String) As Boolean
        ' The result is True only when the transition succeeds and the tree has been updated. A
        ' cancelled confirmation, a failed transition, an unknown node type or an exception all
        ' return False.
        Try
            Dim selectedTreeNode As TreeNode
            Dim nodeType As String
            Dim parentNode As TreeNode, nodeId As String


            ' Works on rightClickTreeNode, not on SelectedNode, so it acts on the node the context
            ' menu was opened for.
            selectedTreeNode = rightClickTreeNode
            parentNode = selectedTreeNode.Parent
            nodeType = GetNodeType(selectedTreeNode)

            '判断是项目还是任务或者交付物
            If nodeType = ConstProjectPreStr Then '项目状态转换
                nodeId = selectedTreeNode.Name.Substring(5)

                If (MsgBox(ResourceComm.GetResourceInfo("M_conftransprojsta") + "【" + status + "】" + ResourceComm.GetResourceInfo("M_ma") + "？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel) Then Return False

                '转换项目状态
                If TransProject(nodeId, status) Then

                    ' The log entry is written only after TransProject reports success.
                    SaveToLog(nodeId, status, "项目", g_PdmSystem.CurUser, "转换状态", True, "")

                    ' After a submit, the parent's children are cleared and rebuilt by
                    ' TreeViewExpand so that the sibling nodes show fresh data. This relies on the
                    ' project node having a parent.
                    If status = "提交" Then
                        parentNode.Nodes.Clear()
                        TreeViewExpand(parentNode)
                        Return True
                    Else
                        ' The menu passes action verbs, but the icon has to show the resulting
                        ' state. "开始", "恢复" and "退回" all lead to the running state "运行", so that
                        ' key is given to SetStateImage.
                        If status = "开始" Or status = "恢复" Or status = "退回" Then status = "运行"
                        SetStateImage(status, selectedTreeNode)
                        Return True
                    End If
                Else
                    Return False
                End If

            ElseIf nodeType = ConstTaskPreStr Then '任务或交付物状态转换
                nodeId = selectedTreeNode.Name.Substring(6)

                '任务提交时，最好能够自动将任务进度设置为100%，在修改任务时：将修改任务进度和转换状态放在一起，这样就能很完整有效处理此事
                '如果任务能提交，则该任务进度一定为100%
                Dim pdmTask As PDMTask = Nothing
                ' progress starts at 100 so that the later checks "progress < 100" can only be
                ' true in the submit path, which is the only path that loads pdmTask. This keeps
                ' the other paths from touching a pdmTask that is Nothing.
                Dim progress As Integer = 100
                If status = "提交" Then
                    pdmTask = New PDMTask
                    pdmTask.DbSelect("where id = '" & Replace(nodeId, "'", "''") & "'")
                    progress = pdmTask.Progress
                    If progress < 100 Then

                        If MsgBox(ResourceComm.GetResourceInfo("M_submittask100") + vbCrLf + ResourceComm.GetResourceInfo("M_currentis") & progress & "%," + ResourceComm.GetResourceInfo("M_upd100isnot") + "", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                            Return False
                        Else
                            ' Only the in-memory value is set to 100 here. Nothing is written yet,
                            ' because the user can still cancel at the next prompt.
                            pdmTask.Progress = 100
                        End If
                    End If
                End If

                If (MsgBox(ResourceComm.GetResourceInfo("M_conftranstasksta") + "【" + status + "】" + ResourceComm.GetResourceInfo("M_ma") + "？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel) Then Return False

                ' Writes progress 100 to the database before TransTask runs, so the task is
                ' complete when it is submitted. For example, a task at 60% is stored as 100 and
                ' then submitted.
                If progress < 100 Then pdmTask.Update()
                If TransTask(nodeId, status) Then
                    SaveToLog(nodeId, status, "任务", g_PdmSystem.CurUser, "转换状态", True, "")
                    If status = "提交" Then
                        parentNode.Nodes.Clear()
                        TreeViewExpand(parentNode)
                        Return True
                    Else
                        If status = "开始" Or status = "恢复" Or status = "退回" Then status = "运行"
                        SetStateImage(status, selectedTreeNode)
                        Return True
                    End If
                ElseIf progress < 100 Then
                    pdmTask.Progress = progress
                    pdmTask.Update()
                End If
            End If

        Catch ex As Exception
            ' Any exception during the transition, including one from a tree node with no parent,
            ' ends here with a generic failure message.
            MsgBox(ResourceComm.GetResourceInfo("M_statransfail"), MsgBoxStyle.Information)
            Return False
        End Try
    End Function
    '转换任务状态
    Private Function TransTask(ByVal taskId As String, ByVal state As String) As Boolean
        ' Loads the task by id and passes the state change to PDMTask.TransformState. The error
        ' message includes the exception text.
        Try
            Dim pdmTask As New PDMTask
            pdmTask.DbSelect(" where id ='" + Replace(taskId, "'", "''") + "'")
            If pdmTask.TransformState(state) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_statranserrorResea") & ex.Message, MsgBoxStyle.Information)
            Return False
        End Try
    End Function
    '转换项目状态
    Private Function TransProject(ByVal prjId As String, ByVal state As String) As Boolean
        ' Same pattern as TransTask, but for PDMProject, and the error message does not include
        ' the exception details.
        Try
            Dim pdmPrj As New PDMProject
            pdmPrj.DbSelect(" where id ='" + Replace(prjId, "'", "''") + "'")
            If pdmPrj.TransformState(state) = False Then Return False

            Return True
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_statranserror"), MsgBoxStyle.Information)
            Return False
        End Try
    End Function

    '菜单
    Private Sub ToolStripMenuItemCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCancel.Click
        ' Each menu handler only passes its action verb to ChangeStatus. The menu items shown for
        ' a node are set by SetTaskMnuPop.
        ChangeStatus("取消")
    End Sub

    Private Sub ToolStripMenuItemFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemFinish.Click
        ChangeStatus("完成")
    End Sub

    Private Sub ToolStripMenuItemPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemPause.Click
        ChangeStatus("暂停")
    End Sub

    Private Sub ToolStripMenuItemResume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemResume.Click
        ChangeStatus("恢复")
    End Sub

    Private Sub ToolStripMenuItemRollBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRollBack.Click
        ChangeStatus("退回")
    End Sub

    Private Sub ToolStripMenuItemStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemStart.Click
        ChangeStatus("开始")
    End Sub

    Private Sub ToolStripMenuItemSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSubmit.Click
        ChangeStatus("提交")
    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

#End Region

#Region "收藏任务"



    '编辑任务
    Private Sub ToolStripButtonModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonModify.Click
        ' Opens the project or task edit form in Modify mode for the selected node. The dialog
        ' result is not acted on afterwards.
        Dim tModifyNode As TreeNode
        Dim tNodeType As String
        tModifyNode = TreeViewProject.SelectedNode
        If tModifyNode Is Nothing Then Exit Sub

        tNodeType = GetNodeType(tModifyNode)
        If tNodeType = ConstProjectPreStr Then  '修改项目 
            Dim tProjEdit As FrmProjectEdit
            tProjEdit = New FrmProjectEdit
            tProjEdit.Operate = OpType.Modify
            tProjEdit.ModifyProjectId = tModifyNode.Name.Substring(5)
            If tProjEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
            End If
        ElseIf tNodeType = ConstTaskPreStr Then '修改任务
            Dim tTaskEdit As FrmTaskEdit
            tTaskEdit = New FrmTaskEdit
            tTaskEdit.Operate = OpType.Modify
            tTaskEdit.ModifyTaskId = tModifyNode.Name.Substring(6)
            Dim superNodeType As String = GetNodeType(tModifyNode.Parent)
            ' For a task directly under a project, the parent id is both SuperId and ProjectId.
            ' For a nested task, SuperId is the parent task's id and the project id is found with
            ' GetProjectId.
            If superNodeType = ConstProjectPreStr Then
                tTaskEdit.SuperIsProject = True
                tTaskEdit.SuperId = tModifyNode.Parent.Name.Substring(5)
                tTaskEdit.ProjectId = tModifyNode.Parent.Name.Substring(5)
            Else
                tTaskEdit.SuperIsProject = False
                tTaskEdit.SuperId = tModifyNode.Parent.Name.Substring(6)
                tTaskEdit.ProjectId = GetProjectId(tModifyNode)
            End If
            If tTaskEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
            End If
        End If
    End Sub

    Private Sub ToolStripButtonQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonQuery.Click
        ProjectQuery()
    End Sub

    Private Sub ToolStripMenuItemDeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDeleteObject.Click
        ' Deletes every selected deliverable row after a single confirmation. Failures are
        ' collected, and they are reported together at the end.
        If MsgBox(ResourceComm.GetResourceInfo("M_confdelchodelvobj"), MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then Exit Sub

        ' The task that owns the deliverables is taken from the parent of the selected tree node.
        Dim pdmTaskNode As TreeNode = TreeViewProject.SelectedNode.Parent
        Dim selTaskItm As ListViewItem, deliverId As String
        Dim errMsg As String = ""
        ' The loop runs backwards because successful rows are removed inside it. Going forwards,
        ' removing a row would shift the next row into the current index and it would be skipped.
        For itemIndex As Integer = ListViewProject.Items.Count - 1 To 0 Step -1
            If ListViewProject.Items(itemIndex).Selected Then
                selTaskItm = ListViewProject.Items(itemIndex)
                Dim pdmTask As New PDMTask
                pdmTask.DbSelect("where id ='" & Replace(pdmTaskNode.Name.Substring(6), "'", "''") & "'")
                deliverId = Split(selTaskItm.Name, "%%%%")(1)
                ' DeleteTaskSubmitObject returns an empty string on success and an error text
                ' otherwise. A failed row stays in the list and its error is added to errMsg.
                Dim resStr As String = pdmTask.DeleteTaskSubmitObject(deliverId, selTaskItm.Tag.ToString)
                If resStr = "" Then
                    ' The log uses sub-items 4 and 3, which hold the values that
                    ' ToolStripMenuItemAddObject placed from objInfo(4) and objInfo(2).
                    SaveToLog(selTaskItm.Text, selTaskItm.SubItems(4).Text, selTaskItm.SubItems(3).Text, g_PdmSystem.CurUser, "删除项目交付物", True, "")
                    selTaskItm.Remove()
                Else
                    errMsg += ResourceComm.GetResourceInfo("M_deldeliver") + "【" & selTaskItm.Text & "】" + ResourceComm.GetResourceInfo("M_deldeliverfail") & resStr & vbLf & vbCr
                End If
            End If
        Next
        If errMsg.Length > 0 Then
            MsgBox(errMsg, MsgBoxStyle.Information)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_deldeliversucc"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ToolStripMenuItemOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpenFolder.Click
        Dim selTaskItm As ListViewItem, deliverId As String
        selTaskItm = ListViewProject.FocusedItem
        If selTaskItm Is Nothing Then Exit Sub
        ' Index 1 of the split Name is the object id, which comes after the task id and the "%%%%"
        ' separator.
        deliverId = Split(selTaskItm.Name, "%%%%")(1)
        ' delegateOpenFolder may be unset. In that case a message is shown instead of opening
        ' anything.
        If delegateOpenFolder IsNot Nothing Then
            delegateOpenFolder.Invoke(deliverId, CStr(selTaskItm.Tag))
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_noentrust"), MsgBoxStyle.Information)
        End If
    End Sub
    '打开对象
    Private Sub ObjectOpen(ByVal classId As String, ByVal id As String, ByVal objectVer As String)
        ' "PartMaster" objects open through OpenDataObject in View mode, using sub-item 2 of the
        ' focused row. All other classes first need a view right from g_RightClass before the PDM
        ' browser is used.
        If classId = "PartMaster" Then
            UilDataObjectCommFunc.OpenDataObject(ListViewProject.FocusedItem.SubItems(2).Text, id, CInt(objectVer), OpType.View, Me, True)
        Else
            Me.Cursor = Cursors.WaitCursor
            If g_RightClass.IfHasObjRight(classId, id, objAccessEnum.objview, objectVer) Then
                PDMView.DocViewWithPDMBrowser(classId, id, objectVer, True, "", "")
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
            End If
            ' The wait cursor is reset only on this branch. The PartMaster branch never changes
            ' the cursor.
            Me.Cursor = Cursors.Default
        End If
    End Sub
    '列表中的产品结构
    Private Sub ToolStripMenuItemObjectStru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjectStru.Click
        Me.Cursor = Cursors.WaitCursor
        Dim partId As String, objectVer As String
        Dim selItem As ListViewItem = Me.ListViewProject.FocusedItem
        partId = Split(selItem.Name, "%%%%")(1)
        ' Sub-item 1 holds the object version and must convert with CInt. ViewPS is then called
        ' with the part id and that version.
        objectVer = selItem.SubItems(1).Text
        ' The part id is taken from the row name by splitting it on "%%%%", as the other
        ' handlers do.
        UilPartCommFunc.ViewPS(0, partId, CInt(objectVer), False, Me.MdiParent, False)
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Handles both the Open and View menu items. Each takes the id, version (sub-item 1) and class
    ''' (Tag) from the focused row and passes them to ObjectOpen.
    ''' </summary>
    Private Sub ToolStripMenuItemObjectOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjectView.Click, ToolStripMenuItemObjectOpen.Click
        Dim selTaskItm As ListViewItem, classId As String, deliverId As String, objVer As String
        selTaskItm = ListViewProject.FocusedItem
        If selTaskItm Is Nothing Then Exit Sub
        deliverId = Split(selTaskItm.Name, "%%%%")(1)
        objVer = selTaskItm.SubItems(1).Text
        classId = CStr(selTaskItm.Tag)
        ObjectOpen(classId, deliverId, objVer)
    End Sub

    Private Sub ToolStripMenuItemAddObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAddObject.Click
        Dim lst As Collection
        ' The query delegate returns a Collection of string arrays, one for each chosen object, or
        ' Nothing if the user chose nothing.
        lst = delegateQueryFolder.Invoke("", True, "")
        If lst Is Nothing Then Exit Sub
        Dim pdmTaskNode As TreeNode
        pdmTaskNode = TreeViewProject.SelectedNode
        ' The task id is taken from the selected node's name after its first eight characters.
        Dim taskId As String = pdmTaskNode.Name.Substring(8)
        Dim pdmTask As New PDMTask
        pdmTask.DbSelect("where id = '" & Replace(taskId, "'", "''") & "'")

        Dim resStr As String
        Dim objInfo() As String
        ' All the objects are added in one global transaction. The first non-empty result or
        ' exception rolls back every insert and leaves the method before any row is added to the
        ' list.
        AccessDatabase.StartGlobalTransaction()
        Try
            For Each objInfo In lst
                ' Takes fields 10, 0, 3, 6, 1, 4 and 2 of each array. Field 1 must convert with
                ' CInt.
                resStr = pdmTask.AddTaskSubmitObject(objInfo(10), objInfo(0), objInfo(3), objInfo(6), CInt(objInfo(1)), objInfo(4), objInfo(2))
                If resStr <> "" Then
                    MsgBox(resStr, MsgBoxStyle.Information)
                    AccessDatabase.RollbackGlobalTransaction()
                    Exit Sub
                End If
                SaveToLog(objInfo(0), objInfo(2), objInfo(6), g_PdmSystem.CurUser, "增加项目交付物", True, "")
            Next
            AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            AccessDatabase.RollbackGlobalTransaction()
            Exit Sub
        End Try

        Dim selTaskItm As ListViewItem, classId As String
        ' Rows are added only after the commit, so the list shows only objects that were stored.
        For Each objInfo In lst
            selTaskItm = ListViewProject.Items.Add(objInfo(0))
            ' Builds the "taskId%%%%objectId" name that the delete, open and structure handlers
            ' split on "%%%%".
            selTaskItm.Name = taskId & "%%%%" & objInfo(10)
            selTaskItm.Tag = objInfo(3)
            ' Field 11 selects the row icon from a fixed set of codes. Any code outside that set
            ' leaves the row with no image.
            classId = objInfo(11)
            If classId = "14" Then
                selTaskItm.ImageKey = "checkpart"
            ElseIf classId = "12" Then
                selTaskItm.ImageKey = "checkpartwithdoc"
            ElseIf classId = "15" Then
                selTaskItm.ImageKey = "part"
            ElseIf classId = "16" Then
                selTaskItm.ImageKey = "partwithdoc"
            ElseIf classId = "13" Then
                selTaskItm.ImageKey = "checkdoc"
            ElseIf classId = "17" Then
                selTaskItm.ImageKey = "doc"
            End If
            ' The order of the sub-items sets the column positions the other handlers read: 1 is
            ' the version from field 1, 2 is field 6, 3 is field 2, and 4 is field 4.
            selTaskItm.SubItems.Add(objInfo(1))
            selTaskItm.SubItems.Add(objInfo(6))
            selTaskItm.SubItems.Add(objInfo(2))
            selTaskItm.SubItems.Add(objInfo(4))
        Next
    End Sub

    Private Sub ToolStripMenuItemView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemView.Click
        Dim selectItem As ListViewItem
        selectItem = ListViewProject.FocusedItem
        ' ListViewProject.Tag records whether the list holds tasks or projects. The row text is
        ' used as the id, and for tasks the project id is looked up from it before the read-only
        ' edit form opens.
        If ListViewProject.Tag.ToString = ConstTaskPreStr Then
            Dim editForm As New FrmTaskEdit
            Dim taskId As String = selectItem.Text
            Dim projectId As String = PrjCommfunc.GetProjectId(taskId)
            editForm.Operate = OpType.View
            editForm.ProjectId = projectId
            editForm.ModifyTaskId = taskId
            editForm.ShowDialog()
        Else
            Dim formProjectEdit As New FrmProjectEdit
            formProjectEdit.Operate = OpType.View
            formProjectEdit.ModifyProjectId = selectItem.Text
            formProjectEdit.ShowDialog()
        End If
    End Sub

#End Region
End Class

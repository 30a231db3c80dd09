' Holds the project manager form's handlers for search results, the project tree's context menu,
' the inline editors of the attribute grid and the view settings. Tree nodes are found and parsed
' by name: a type prefix constant followed by an id, with the project prefix treated as five
' characters and the task prefix as six. The search list's Tag records which kind of result it
' holds, and that decides how a row maps back to tree nodes. Tree-menu handlers act on the node
' stored in rightClickTreeNode. The grid's date, combo and checked-combo editors write their text
' into the grid's current cell when they are left or when the grid scrolls.
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Project

Partial Public Class FrmProjectManager
    Inherits BRL.UserControl.CustomForm
    Implements IMessageFilter

#Region "私有变量"

#End Region

#Region "初始化"
    '初始化多选下拉列表
    Private Function initMultiCombox(ByVal tmpStr As String) As Boolean
        Dim tmpRet As Boolean
        Dim strSplit() As String
        Dim tmpArrStr As String

        Try
            tmpRet = False
            If tmpStr = "" Then
                tmpRet = False
                Exit Try
            End If
            strSplit = Split(tmpStr, ",")
            Me.ChkCombobox.Properties.Items.Clear()
            For Each tmpArrStr In strSplit
                Me.ChkCombobox.Properties.Items.Add(tmpArrStr, CheckState.Unchecked, True)
            Next
            tmpRet = True
        Catch ex As Exception
            tmpRet = False
        End Try

        Return tmpRet
    End Function

    ''' <summary>
    ''' Hides the picker and stores its date in the current cell as yyyy-MM-dd; empty picker text is
    ''' stored as an empty string.
    ''' </summary>
    Private Sub DateTimePickerCtrl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerCtrl.Leave
        Me.DateTimePickerCtrl.Visible = False

        Dim tempStr As String = Me.DateTimePickerCtrl.Text
        If tempStr <> "" Then
            tempStr = Format(CDate(tempStr), "yyyy-MM-dd")
        End If
        Me.DataGridViewAttr.CurrentCell.Value = tempStr
    End Sub

    ''' <summary>
    ''' Maps the focused search row to a project id (plus a task id for non-project results), then
    ''' expands and selects the matching node in the project tree; if no project node matches,
    ''' nothing changes.
    ''' </summary>
    Private Sub ToolStripMenuItemOpenTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpenTask.Click
        Dim li As ListViewItem = Me.ListViewSeachResult.FocusedItem
        If li Is Nothing Then
            Exit Sub
        End If
        Dim tskId As String, prjId As String
        ' Task results carry the task id in the item text and the project in the "project" column;
        ' project results carry only the project id.
        If CStr(Me.ListViewSeachResult.Tag) = ConstTaskPreStr Then
            tskId = li.Text
            prjId = li.SubItems(Me.ListViewSeachResult.Columns.Item("project").Index).Text
        ElseIf CStr(Me.ListViewSeachResult.Tag) = ConstProjectPreStr Then
            prjId = li.Text
        Else
            ' Other results keep the task id before "%%%%" in the item name, e.g. a name "T7%%%%x"
            ' gives "T7", and the project is looked up from it.
            tskId = Split(li.Name, "%%%%")(0)
            prjId = PrjCommfunc.GetProjectId(tskId)
        End If

        Dim pnodes() As TreeNode = TreeViewProject.Nodes.Find(ConstProjectPreStr & prjId, True)
        Dim pnode As TreeNode
        If pnodes.Length > 0 Then
            Cursor = Cursors.WaitCursor
            Me.TreeViewProject.BeginUpdate()
            pnode = pnodes(0)
            ' isExpandAll stays True only while ExpandAll runs, so expansion handling triggered by
            ' it can tell a bulk expand from a single one.
            isExpandAll = True
            pnode.ExpandAll()

            isExpandAll = False
            If CStr(Me.ListViewSeachResult.Tag) = ConstTaskPreStr Then
                pnodes = Me.TreeViewProject.Nodes.Find(ConstTaskPreStr & tskId, True)
            ElseIf CStr(Me.ListViewSeachResult.Tag) <> ConstProjectPreStr Then
                ' Submit-object results select the submit-object node and refill the project list
                ' with that task's submit objects.
                pnodes = Me.TreeViewProject.Nodes.Find(ConstSubmitObjectPreStr & tskId, True)
                Me.InitListView(Me.ListViewProject, ConstSubmitObjectPreStr)
                Dim tskObjs As Collection = PrjCommfunc.GetTaskObj(tskId)
                Dim tsko As Collection
                For Each tsko In tskObjs
                    Call Me.FillLvSubmitObject(Me.ListViewProject, tsko)
                Next
            End If

            ' In project mode pnodes still holds the project node found above, so that node is the
            ' one selected.
            If pnodes.Length > 0 Then
                pnode = pnodes(0)
                Me.TreeViewProject.SelectedNode = pnode
                If CStr(Me.ListViewSeachResult.Tag) = ConstTaskPreStr Then
                    ' The expand handler is called by hand so the list is refreshed for the
                    ' selected task node.
                    TreeViewProject_AfterExpand(Nothing, New System.Windows.Forms.TreeViewEventArgs(pnode))
                End If
            End If
            Me.TreeViewProject.EndUpdate()
            ' Both tab controls go to the first page so the tree and its list are shown.
            Me.TabControlListView.SelectedIndex = 0
            Me.TabControlProject.SelectedIndex = 0
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Right click always shows the search menu; the open-task item and its separator appear only
    ''' when the click lands on a row.
    ''' </summary>
    Private Sub ListViewSeachResult_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewSeachResult.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim item As ListViewItem = ListViewSeachResult.GetItemAt(e.X, e.Y)
            ' Menu that occurs when you right click on a node
            If item IsNot Nothing Then
                Me.ToolStripMenuItemOpenTask.Visible = True
                Me.ToolStripSeparator5.Visible = True
            Else
                Me.ToolStripMenuItemOpenTask.Visible = False
                Me.ToolStripSeparator5.Visible = False
            End If
            Me.ContextMenuStripSearchListView.Show(ListViewSeachResult, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Exports the search list to an Excel file whose default name joins resource texts for task or
    ''' deliverables with a list label and ".xls"; an empty list shows a message and an empty path
    ''' from the dialog skips the export.
    ''' </summary>
    Private Sub ToolStripMenuItemSearchExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSearchExport.Click
        Dim tempfile As String, tempstr As String
        If Me.ListViewSeachResult.Items.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If CStr(Me.ListViewSeachResult.Tag) = ConstTaskPreStr Then
            tempstr = ResourceComm.GetResourceInfo("C_task")
        Else
            tempstr = ResourceComm.GetResourceInfo("C_deliverables")
        End If
        tempfile = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), _
                                            ResourceComm.GetResourceInfo("M_selectde") & tempstr & ResourceComm.GetResourceInfo("C_list") & ".xls", _
                                            ResourceComm.GetResourceInfo("M_excel"), Me.SaveFileDialogSearchList, True)
        If tempfile <> "" Then
            Cursor = Cursors.WaitCursor
            UilCommFunc.InputToExcel(tempfile, Me.ListViewSeachResult, True)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ComboBoxInput_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxInput.Leave
        Me.ComboBoxInput.Visible = False
        Me.DataGridViewAttr.CurrentCell.Value = Me.ComboBoxInput.Text
    End Sub

    Private Sub ChkCombobox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCombobox.Leave
        Me.ChkCombobox.Visible = False
        Me.DataGridViewAttr.CurrentCell.Value = Me.ChkCombobox.Text
    End Sub

    ''' <summary>
    ''' Any editor still visible first commits its text to the current cell and hides, as if it had
    ''' been left, so it does not stay drawn over the scrolling grid.
    ''' </summary>
    Private Sub DataGridViewAttr_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridViewAttr.Scroll
        If Me.ComboBoxInput.Visible Then
            Me.ComboBoxInput_Leave(sender, e)
        End If

        If Me.ChkCombobox.Visible Then
            Me.ChkCombobox_Leave(sender, e)
        End If

        If Me.DateTimePickerCtrl.Visible Then
            DateTimePickerCtrl_Leave(sender, e)
        End If
    End Sub

    '打开任务报表
    Private Sub ToolStripMenuItemTaskReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTaskReport.Click
        ' Takes the project id from the focused row of the project list.
        Dim prjId As String = Me.ListViewProject.FocusedItem.Text
        Call ShowReport(prjId)
    End Sub

    '项目节点 任务节点修改
    Private Sub ToolStripMenuItemTreeNodeModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTreeNodeModify.Click
        Dim superId As String = ""
        Dim tmpNode As TreeNode = rightClickTreeNode
        Dim nodeType As String = GetNodeType(tmpNode)
        If nodeType = ConstTaskPreStr Then
            '编辑任务
            Dim frmTask As FrmTaskEdit
            Dim modtask As String = tmpNode.Name.Substring(6)
            Dim isProj As Boolean
            Dim prjId As String

            ' The parent's prefix decides whether the task sits directly under a project or under
            ' another task; in the latter case the project id comes from the edited task.
            If tmpNode.Parent.Name.Substring(0, 5) = ConstProjectPreStr Then
                isProj = True
                superId = tmpNode.Parent.Name.Substring(5)
                prjId = superId
            Else
                isProj = False
                superId = tmpNode.Parent.Name.Substring(6)
                Dim tsk As New PDMTask
                tsk.DbSelect("where id ='" & Replace(superId, "'", "''") & "'")
                prjId = PrjCommfunc.GetProjectId(modtask)
            End If
            frmTask = New FrmTaskEdit
            frmTask.Operate = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.OpModify
            frmTask.SuperId = superId
            frmTask.SuperIsProject = isProj
            frmTask.ProjectId = prjId
            frmTask.ModifyTaskId = modtask
            If frmTask.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim tmpTask As New PDMTask
                tmpTask.DbSelect("where id ='" & Replace(modtask, "'", "''") & "'")
                tmpNode.Text = GetTskTreeView(tmpTask)
            End If
        Else
            Dim frm As FrmProjectEdit = New FrmProjectEdit
            frm.Operate = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.OpModify
            ' Any node that is not a task is handled as a project, with its id after the
            ' five-character prefix.
            frm.ModifyProjectId = tmpNode.Name.Substring(5)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim prjObj As New PDMProject
                prjObj.DbSelect("where id ='" & Replace(tmpNode.Name.Substring(5), "'", "''") & "'")
                Dim treeViewInfo As String = GetPrjTreeView(prjObj)
                tmpNode.Text = ResourceComm.GetResourceInfo("C_Project") & ":" & treeViewInfo
            End If
        End If
    End Sub

    '项目节点 任务节点删除
    Private Sub ToolStripMenuItemTreeNodeDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTreeNodeDelete.Click
        Dim tmpNode As TreeNode = rightClickTreeNode
        Dim nodeId As String
        Dim nodeType As String = GetNodeType(tmpNode)
        If nodeType = ConstProjectPreStr Then
            nodeId = tmpNode.Name.Substring(5)
        Else
            nodeId = tmpNode.Name.Substring(6)
        End If
        If CommonDelete(nodeType, nodeId) Then
            Me.TreeViewProject_AfterExpand(Nothing, New System.Windows.Forms.TreeViewEventArgs(tmpNode.Parent))
            tmpNode.Remove()
        End If
    End Sub

    '看项目图
    Private Sub ToolStripMenuItemTreeNodeGunter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTreeNodeGunter.Click
        ' Reads the project id from the right-clicked node, treating it as a project node.
        Dim prjId As String = rightClickTreeNode.Name.Substring(5)
        ShowGunter(prjId)
    End Sub

    '打开项目报表
    Private Sub ToolStripMenuItemTreeNodeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTreeNodeReport.Click
        Dim prjId As String = rightClickTreeNode.Name.Substring(5)
        ShowReport(prjId)
    End Sub

    ''' <summary>
    ''' The button's Tag selects the dialog mode: "psn" picks people and "org" picks a single
    ''' department; any other Tag opens no dialog and only disposes the form.
    ''' </summary>
    Private Sub ButtonSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        Dim frmSelRoleInstance As FrmSelRole = New FrmSelRole

        Dim strTmp As String = Me.ButtonSelect.Tag
        If strTmp = "psn" Then          '选择人员的动作
            Dim tmpDig As DialogResult
            Dim tmpStr As String
            frmSelRoleInstance.IsMessage = False
            frmSelRoleInstance.IsRight = True
            tmpDig = frmSelRoleInstance.ShowDialog()
            ' Cancel leaves the current cell unchanged.
            If tmpDig = Windows.Forms.DialogResult.Cancel Then
                frmSelRoleInstance.Dispose()
                Exit Sub
            End If
            ' Mid from position 6 drops the first five characters of the selection text before
            ' storing it.
            tmpStr = Mid(frmSelRoleInstance.SelSend, 6)
            Me.DataGridViewAttr.CurrentCell.Value = tmpStr
        ElseIf strTmp = "org" Then       '选择组织机构的动作
            Dim tmpDig As DialogResult
            Dim tmpStr As String
            frmSelRoleInstance.IsMessage = False
            frmSelRoleInstance.IsSelOrg = True
            frmSelRoleInstance.IsRight = False
            frmSelRoleInstance.IsSingleSelectOrg = True         '属性修改为只能选择一部门
            tmpDig = frmSelRoleInstance.ShowDialog()
            If tmpDig = Windows.Forms.DialogResult.Cancel Then
                frmSelRoleInstance.Dispose()
                Exit Sub
            End If
            tmpStr = frmSelRoleInstance.SelSend
            ' A non-empty organisation selection has its last character dropped before it goes
            ' into the cell.
            If tmpStr = "" Then
                DataGridViewAttr.CurrentCell.Value = ""
            Else
                DataGridViewAttr.CurrentCell.Value = tmpStr.Substring(0, tmpStr.Length - 1)
            End If

        End If
        frmSelRoleInstance.Dispose()
    End Sub

#End Region

#Region "重写列表视图label点击事件"

    ''' <summary>
    ''' Keeps the two tab controls on the same page; the echo from the other handler ends because
    ''' the index then already matches.
    ''' </summary>
    Private Sub TabControlProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlProject.SelectedIndexChanged
        Me.TabControlListView.SelectedIndex = Me.TabControlProject.SelectedIndex
    End Sub

    Private Sub TabControlListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlListView.SelectedIndexChanged
        Me.TabControlProject.SelectedIndex = Me.TabControlListView.SelectedIndex
    End Sub

    ''' <summary>
    ''' Loads the right-clicked task and opens the progress dialog seeded with its current progress;
    ''' the tree is not refreshed afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItemTreeNodeTaskPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemTreeNodeTaskPercent.Click
        Dim tNode As TreeNode = Me.rightClickTreeNode
        If tNode Is Nothing Then
            Exit Sub
        End If
        Dim taskId As String = tNode.Name.Substring(6)
        Dim tsk As New PDMTask
        tsk.DbSelect("where id ='" & Replace(taskId, "'", "''") & "'")
        Dim frmPercent As New FrmModifyPercent

        frmPercent.TaskId = taskId
        frmPercent.TaskCompletePercent = tsk.Progress

        frmPercent.ShowDialog()
    End Sub

#End Region

#Region "设置"

    Private Sub ToolStripMenuItemViewSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemViewSet.Click
        Dim frm As FrmProjectSet = New FrmProjectSet
        frm.prjViewSet = Me.prjView
        frm.tskViewSet = Me.tskView
        frm.tskEditViewPrjSet = Me.tskEditViewPrj
        frm.ShowDialog(Me)
        ' Cancel keeps the current view settings.
        If frm.bCancel Then

        Else
            Me.prjView = frm.prjViewSet
            Me.tskView = frm.tskViewSet
            Me.tskEditViewPrj = frm.tskEditViewPrjSet

            ' Each setting set is saved in turn; the first failure jumps to ExitForm, skipping the
            ' later saves and the tree rebuild, although the form fields already hold the new
            ' values.
            If Not PrjCommfunc.SetTreeView(Me.prjView, "prj") Then  '设置失败
                GoTo ExitForm
            End If
            If Not PrjCommfunc.SetTreeView(Me.tskView, "tsk") Then  '设置失败
                GoTo ExitForm
            End If
            If Not PrjCommfunc.SetTreeView(Me.tskEditViewPrj, "tskViewPrj") Then  '设置失败
                GoTo ExitForm
            End If

            '重新刷新
            Me.InitProjectManage()
            ' After rebuilding, the root is expanded only when it has children.
            If Me.rootNode.Nodes.Count > 0 Then
                Me.rootNode.Expand()
            End If

        End If

' Reached on every path, so the settings dialog is always closed.
ExitForm:
        frm.Close()
    End Sub
#End Region


#Region "Winform Designer Created"
#End Region

End Class

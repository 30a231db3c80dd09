' Shows the stored report summary conditions by name and description and lets the user either
' maintain them or pick one, depending on IsSelectCondition set by the caller. On load the list
' columns are built and then rows are read from ReportParameter.ReportBrl.GetAllCollections. Add
' and Modify go through one modal editor helper, which either reloads the list or appends a
' temporary row. Delete calls the business layer and removes the row only on success. Picking a
' row stores its description in SelectCondition and closes the form with OK.
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.RightClass

Public Class FrmCollectCondition

    ''' <summary>
    ''' Set by the caller before showing the form. True makes it a picker where Add creates
    ''' temporary conditions and Select or double-click returns one. False allows add, modify and
    ''' delete against the stored list.
    ''' </summary>
    Public IsSelectCondition As Boolean
    ''' <summary>
    ''' Filled only when a row is picked, with that row's description as displayed, so a stored "~"
    ''' has already become "'" (stored a=~x~ returns a='x').
    ''' </summary>
    Public SelectCondition As String

    ''' <summary>
    ''' Columns are built before rows are filled so each row's name and description line up under
    ''' the two headers.
    ''' </summary>
    Private Sub FrmPartDocRelationDefine_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Me.CenterToScreen()
        Call InitText()
        Call InitLv()
        Call FillInfo()
    End Sub

    Private Sub InitText()
        ToolStripButtonExit.Text = Resource.ResourceComm.GetResourceInfo("C_exit")
        ToolStripMenuItemSelect.Text = Resource.ResourceComm.GetResourceInfo("C_choose")
        ToolStripMenuItemAdd.Text = Resource.ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemModify.Text = Resource.ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemDel.Text = Resource.ResourceComm.GetResourceInfo("C_delete")
        Me.Text = Resource.ResourceComm.GetResourceInfo("C_sotcdefine")
        ToolStripButtonExit.Image = Resource.ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    Private Sub InitLv()

        With Me.ListViewCollectCondition
            ' Clearing first keeps a repeated call from stacking duplicate columns.
            .Columns.Clear()
            With .Columns.Add(Resource.ResourceComm.GetResourceInfo("C_name"))
                .Width = 100
            End With
            With .Columns.Add(Resource.ResourceComm.GetResourceInfo("C_description"))
                .Width = 600
            End With
        End With
    End Sub

    Private Sub FillInfo()

        Dim CollectionArray As New Collection

        ListViewCollectCondition.Items.Clear()

        ' Each element is itself a Collection whose first entry is the name and second the
        ' description, read with the 1-based indexes used below.
        CollectionArray = ReportParameter.ReportBrl.GetAllCollections()

        For Each collectionItem As Microsoft.VisualBasic.Collection In CollectionArray
            With Me.ListViewCollectCondition.Items.Add(CStr(collectionItem(1)))
                .SubItems.Add(Replace(CStr(collectionItem(2)), "~", "'"))
            End With
        Next

    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub


    '创建编辑窗体的新实例
    Private Sub CreateFrmCollectConditionEditInstance(ByVal operate As OpType, ByVal conditionName As String, ByVal conditionDescription As String)
        Dim frm As New FrmCollectConditionEdit

        frm.Operate = operate
        frm.ConditionDescription = conditionDescription
        frm.ConditionName = conditionName
        If Me.IsSelectCondition = True Then
            frm.IsTempCreate = True
        End If
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Me.IsSelectCondition = True Then
                With Me.ListViewCollectCondition.Items.Add(frm.ConditionName)
                    .SubItems.Add(Replace(frm.ConditionDescription, "~", "'"))
                    .ForeColor = Color.Red  '临时建立的汇总用红色区分
                End With
            Else
                Call FillInfo() '刷新列表
            End If
        End If
        ' Disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
        frm.Dispose()
    End Sub

    Private Sub ListViewCollectCondition_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewCollectCondition.DoubleClick
        If Me.IsSelectCondition = True Then
            Call SelectConditionEvent()
        End If
    End Sub

    ''' <summary>
    ''' Menu visibility and enablement are recomputed on every mouse release. Picker mode offers Add
    ''' and Select, maintain mode offers Add, Modify and Delete. Row actions are disabled when the
    ''' release point is over empty space.
    ''' </summary>
    Private Sub ListViewCollectCondition_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewCollectCondition.MouseUp

        If Me.IsSelectCondition = True Then
            Me.ToolStripMenuItemAdd.Visible = True
            Me.ToolStripMenuItemModify.Visible = False
            Me.ToolStripMenuItemDel.Visible = False
            Me.ToolStripMenuItemSelect.Visible = True
            Me.ToolStripSeparator5.Visible = True
        Else
            Me.ToolStripMenuItemAdd.Visible = True
            Me.ToolStripMenuItemModify.Visible = True
            Me.ToolStripMenuItemDel.Visible = True
            Me.ToolStripMenuItemSelect.Visible = False
            Me.ToolStripSeparator5.Visible = False
        End If

        Dim EditItem As ListViewItem
        EditItem = Me.ListViewCollectCondition.GetItemAt(e.X, e.Y)
        If EditItem Is Nothing Then
            Me.ToolStripMenuItemSelect.Enabled = False
            Me.ToolStripMenuItemModify.Enabled = False
            Me.ToolStripMenuItemDel.Enabled = False
            Me.ToolStripMenuItemSelect.Enabled = False
        Else
            Me.ToolStripMenuItemSelect.Enabled = True
            Me.ToolStripMenuItemModify.Enabled = True
            Me.ToolStripMenuItemDel.Enabled = True
            Me.ToolStripMenuItemSelect.Enabled = True
        End If
        Me.ListViewCollectCondition.ContextMenuStrip = Me.ContextMenuEdit
    End Sub


    Private Sub ToolStripMenuItemModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemModify.Click
        '修改
        Dim selectItem As ListViewItem

        selectItem = Me.ListViewCollectCondition.FocusedItem
        ' The editor receives the displayed description, in which "~" has already been turned into
        ' "'".
        Call CreateFrmCollectConditionEditInstance(OpType.Update, selectItem.Text, selectItem.SubItems(1).Text)
    End Sub

    Private Sub ToolStripMenuItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAdd.Click
        '增加
        Call CreateFrmCollectConditionEditInstance(OpType.Add, "", "")
    End Sub

    Private Sub ToolStripMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDel.Click
        '删除
        If MsgBox(Resource.ResourceComm.GetResourceInfo("M_confdelccsotct"), MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        Dim delItem As ListViewItem
        Dim result As String = ""

        delItem = Me.ListViewCollectCondition.FocusedItem
        ' An empty return string means success; any other text is shown to the user as the failure
        ' reason.
        result = ReportParameter.ReportBrl.DeleteReportCollection(delItem.Text)

        If result = "" Then
            MsgBox(Resource.ResourceComm.GetResourceInfo("M_delsotctsucc"), MsgBoxStyle.Information)
            ' Only the list row is removed; the list is not reloaded from the store.
            delItem.Remove()
        Else
            MsgBox(Resource.ResourceComm.GetResourceInfo("M_delsotcfail") + vbLf + Resource.ResourceComm.GetResourceInfo("M_ErrorReason") + result, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ToolStripMenuItemSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSelect.Click
        '选择
        Call SelectConditionEvent()
    End Sub

    ''' <summary>
    ''' Does nothing when no row is focused. Otherwise it stores the description, sets DialogResult
    ''' to OK so a ShowDialog caller can test it, and closes the form.
    ''' </summary>
    Private Sub SelectConditionEvent()
        '选择事件
        Dim selectItem As ListViewItem

        selectItem = Me.ListViewCollectCondition.FocusedItem
        If Not selectItem Is Nothing Then
            Me.SelectCondition = selectItem.SubItems(1).Text '获取汇总条件字串
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub


End Class

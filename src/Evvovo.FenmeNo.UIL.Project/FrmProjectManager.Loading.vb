' Handles the project manager form's load and close. On load it fills every caption from the
' resource strings, registers the form as an application-wide message filter and then runs one of
' three setups, chosen by the mode flags. When the form closes it stores the column widths of its
' two list views. The storage key for each list view is the form's Name, the list view's name and
' its Tag, so a different Tag keeps a separate set of widths.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.UserControl
Imports DevExpress.XtraEditors
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter

Partial Public Class FrmProjectManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Implements IMessageFilter

    ''' <summary>
    ''' The key joins the form Name, a fixed list name and the Tag. For example, a Name of
    ''' "FrmProjectManager" and a Tag of "1" give "FrmProjectManagerListViewProject1". A Tag of
    ''' Nothing adds nothing to the key, because &amp; treats Nothing as an empty string.
    ''' </summary>
    Private Sub FrmProjectManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' 保存栏目宽度
        UilCommFunc.LvSaveColumnWidth(ListViewProject, Name & "ListViewProject" & CStr(ListViewProject.Tag))
        ' The search result list can still have no columns at this point, so its widths are saved
        ' only when it has at least one column.
        If ListViewSeachResult.Columns.Count > 0 Then
            UilCommFunc.LvSaveColumnWidth(ListViewSeachResult, Name & "ListViewSeachResult" & CStr(ListViewSeachResult.Tag))
        End If
    End Sub

    Private Sub FrmProjectManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions and the object type combo items are filled first, so they already exist when
        ' the mode-specific setup below runs.
        InitText()
        ' From here on, the form's IMessageFilter implementation sees messages for the whole
        ' application thread, not just this form.
        Application.AddMessageFilter(Me)
        If IsProjectManage = True Then
            '项目管理
            InitProjectManage()
        Else
            '项目任务
            TabControlProject.TabPages.RemoveAt(1)
            TabControlListView.TabPages.RemoveAt(1)
            ' IsMyTask wins when both flags are set. If neither flag is set, no init runs and only
            ' the tab pages are removed.
            If IsMyTask = True Then
                InitMyTask()
            ElseIf IsMyProject = True Then
                InitMyProject()
            End If
        End If

        ' Expanding an empty node has no visible effect, so the root is expanded only when the
        ' setup above left child nodes under it.
        If rootNode.Nodes.Count > 0 Then
            rootNode.Expand()
        End If
    End Sub

    ' 初始化文字
    Private Sub InitText()
        '按钮工具条
        ToolStripButtonNew.Text = ResourceComm.GetResourceInfo("C_New")
        ToolStripButtonModify.Text = ResourceComm.GetResourceInfo("C_update")
        ' This caption is built from two resource strings joined with no separator.
        ToolStripButtonQuery.Text = ResourceComm.GetResourceInfo("C_select") + ResourceComm.GetResourceInfo("C_Project")
        ToolStripButtonCopy.Text = ResourceComm.GetResourceInfo("C_copy")
        ToolStripButtonPaste.Text = ResourceComm.GetResourceInfo("C_paste")
        ToolStripButtonDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        '项目任务树
        TabPageProjectTree.Text = ResourceComm.GetResourceInfo("C_ProjectTaskDir")
        '精确查询
        TabPageQuery.Text = ResourceComm.GetResourceInfo("C_exactSelect")
        ' The combo is cleared before adding, so calling InitText again does not duplicate
        ' entries. The entries end up at indexes 0, 1 and 2 in the order project, task,
        ' deliverables.
        ComboBoxObjectType.Items.Clear()
        ComboBoxObjectType.Items.Add(ResourceComm.GetResourceInfo("C_Project"))
        ComboBoxObjectType.Items.Add(ResourceComm.GetResourceInfo("C_task"))
        ComboBoxObjectType.Items.Add(ResourceComm.GetResourceInfo("C_deliverables"))
        Column1.HeaderText = ResourceComm.GetResourceInfo("C_proname")
        Column2.HeaderText = ResourceComm.GetResourceInfo("C_propertyval")
        Button1.Text = ResourceComm.GetResourceInfo("C_select")
        '搜索结果
        TabPageObjectList.Text = ResourceComm.GetResourceInfo("C_contentlist")
        TabPageSearchResult.Text = ResourceComm.GetResourceInfo("C_seleresult")
        '快捷菜单
        ToolStripMenuItemTreeNodeStatus.Text = ResourceComm.GetResourceInfo("C_statetrans")
        ' Each status menu item gets the same localized string in both Tag and Text. Any code that
        ' reads Tag therefore receives the localized label, not a fixed key.
        ToolStripMenuItemStart.Tag = ResourceComm.GetResourceInfo("C_start")
        ToolStripMenuItemStart.Text = ResourceComm.GetResourceInfo("C_start")
        ToolStripMenuItemResume.Tag = ResourceComm.GetResourceInfo("C_recover")
        ToolStripMenuItemResume.Text = ResourceComm.GetResourceInfo("C_recover")
        ToolStripMenuItemFinish.Tag = ResourceComm.GetResourceInfo("C_complete")
        ToolStripMenuItemFinish.Text = ResourceComm.GetResourceInfo("C_complete")
        ToolStripMenuItemSubmit.Tag = ResourceComm.GetResourceInfo("C_submit")
        ToolStripMenuItemSubmit.Text = ResourceComm.GetResourceInfo("C_submit")
        ToolStripMenuItemPause.Tag = ResourceComm.GetResourceInfo("C_pause")
        ToolStripMenuItemPause.Text = ResourceComm.GetResourceInfo("C_pause")
        ToolStripMenuItemRollBack.Tag = ResourceComm.GetResourceInfo("C_return")
        ToolStripMenuItemRollBack.Text = ResourceComm.GetResourceInfo("C_return")
        ToolStripMenuItemCancel.Tag = ResourceComm.GetResourceInfo("C_cancel")
        ToolStripMenuItemCancel.Text = ResourceComm.GetResourceInfo("C_cancel")

        ToolStripMenuItemTreeNodeView.Text = ResourceComm.GetResourceInfo("C_lookover")
        ToolStripMenuItemTreeNodeModify.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemTreeNodeTaskPercent.Text = ResourceComm.GetResourceInfo("C_updcompercent")
        ToolStripMenuItemTreeNodeDelete.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemTreeNodeGunter.Text = ResourceComm.GetResourceInfo("C_gantt")
        ToolStripMenuItemTreeNodeReport.Text = ResourceComm.GetResourceInfo("C_report")

        ToolStripMenuItemAddObject.Text = ResourceComm.GetResourceInfo("C_addobject")
        ToolStripMenuItemDeleteObject.Text = ResourceComm.GetResourceInfo("C_delobject")
        ToolStripMenuItemObjectOpen.Text = ResourceComm.GetResourceInfo("C_open")
        ToolStripMenuItemObjectStru.Text = ResourceComm.GetResourceInfo("C_ProduStruc")
        ToolStripMenuItemObjectView.Text = ResourceComm.GetResourceInfo("C_view")
        ToolStripMenuItemOpenFolder.Text = ResourceComm.GetResourceInfoReplace("C_openFolder")

        ToolStripMenuItemView.Text = ResourceComm.GetResourceInfo("C_lookover")
        ToolStripMenuItemNew.Text = ResourceComm.GetResourceInfo("C_New")
        ToolStripMenuItemModify.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemDelete.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemCopy.Text = ResourceComm.GetResourceInfo("C_copy")
        ToolStripMenuItemPaste.Text = ResourceComm.GetResourceInfo("C_paste")
        ToolStripMenuItemTaskPercent.Text = ResourceComm.GetResourceInfo("C_updcompercent")
        ToolStripMenuItemGunter.Text = ResourceComm.GetResourceInfo("C_gantt")
        ToolStripMenuItemTaskReport.Text = ResourceComm.GetResourceInfo("C_report")
        ToolStripMenuItemOpenTask.Text = ResourceComm.GetResourceInfo("C_openprojtask")
        ToolStripMenuItemSearchExport.Text = ResourceComm.GetResourceInfo("C_seleresuimp")
    End Sub

End Class

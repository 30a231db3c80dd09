' Shows the current user's favorited documents in a list and lets the user view, delete or copy
' the code of the focused entry. On load, captions and icons come from resources, the six columns
' are created, and rows are then filled from the favorites dataset. Each column key also serves as
' the dataset field name, so the columns must exist before filling. View and delete read the
' focused row's code, version and type name through those same column keys, and delete asks for
' confirmation first.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class FrmDocFavorite
    Inherits CustomForm



    ''' <summary>
    ''' 窗体加载事件
    ''' </summary>
    Private Sub FrmDocFavorite_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Order matters: FillLv reads the column names that InitLv creates.
        InitText()
        InitLv()
        FillLv()
    End Sub

    ''' <summary>
    ''' 资源初始化
    ''' </summary>
    Private Sub InitText()
        ' 菜单上方
        Me.menuItemCopyPartId.Text = ResourceComm.GetResourceInfoReplace("C_CopyPartId")
        ' 工具条上权限
        Me.ToolStripButtonView.ToolTipText = ResourceComm.GetResourceInfo("C_ViewT")           ' 查看
        Me.ToolStripButtonDelete.ToolTipText = ResourceComm.GetResourceInfo("C_DelBoardT")      ' 删除
        Me.ToolStripButtonExit.ToolTipText = ResourceComm.GetResourceInfo("C_exit")             ' 退出

        Me.Text = ResourceComm.GetResourceInfo("C_PF")
        Me.ToolStripButtonView.Image = ResourceComm.GetResourceImage("ICO_ViewTemplate")
        Me.ToolStripButtonDelete.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Me.ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    Private Sub InitLv()
        With LvFavorite
            .Items.Clear()
            ' The first argument is the column key. FillLv uses it as the dataset field name, and
            ' the view and delete handlers find columns by the keys "version" and "typename".
            .Columns.Add("oid", ResourceComm.GetResourceInfo("C_objdaihao"), 100)                          ' 对象代号
            .Columns.Add("version", ResourceComm.GetResourceInfo("M_ObjVersion"), 100)      ' 对象版本
            .Columns.Add("typename", ResourceComm.GetResourceInfo("C_oidStyle"), 100)     ' 对象类型
            .Columns.Add("name", ResourceComm.GetResourceInfo("C_oidName"), 100)        ' 对象名
            .Columns.Add("colltime", ResourceComm.GetResourceInfo("M_StgDate"), 100)           ' 收藏日期
            .Columns.Add("psnid", ResourceComm.GetResourceInfo("M_StgP"), 100)          ' 收藏者
        End With
    End Sub

    Private Sub FillLv()
        LvFavorite.Items.Clear()

        ' The dataset is read through a cursor: CurrentDataRow gives the current record and
        ' MoveNext advances it, so the loop runs RecordCount times and an empty result adds no
        ' rows.
        Dim dataset As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet = DocCommFunc.GetMyFolderDoc()
        Dim i As Integer
        Dim lvItem As ListViewItem
        For i = 0 To dataset.RecordCount - 1
            ' The object code becomes the item Text, which the copy, view, delete and name-lookup
            ' steps all read.
            lvItem = LvFavorite.Items.Add(dataset.CurrentDataRow(LvFavorite.Columns(0).Name).ToString)
            ' Each subitem's Tag holds its localized column caption, set in the same order as the
            ' columns.
            lvItem.SubItems(0).Tag = ResourceComm.GetResourceInfo("C_objdaihao")
            lvItem.SubItems.Add(dataset.CurrentDataRow(LvFavorite.Columns(1).Name).ToString)
            lvItem.SubItems(1).Tag = ResourceComm.GetResourceInfo("M_ObjVersion")
            lvItem.SubItems.Add(dataset.CurrentDataRow(LvFavorite.Columns(2).Name).ToString)
            lvItem.SubItems(2).Tag = ResourceComm.GetResourceInfo("C_oidStyle")
            ' The name is not taken from the dataset but looked up by object code, one call per
            ' row.
            lvItem.SubItems.Add(DocCommFunc.GetDocName(lvItem.Text))
            lvItem.SubItems(3).Tag = ResourceComm.GetResourceInfo("C_oidName")
            lvItem.SubItems.Add(dataset.CurrentDataRow(LvFavorite.Columns(4).Name).ToString)
            lvItem.SubItems(4).Tag = ResourceComm.GetResourceInfo("M_StgDate")
            lvItem.SubItems.Add(dataset.CurrentDataRow(Me.LvFavorite.Columns(5).Name).ToString)
            lvItem.SubItems(5).Tag = ResourceComm.GetResourceInfo("M_StgP")
            dataset.MoveNext()
        Next
    End Sub

    Private Sub ToolStripButtonDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDelete.Click
        ' Only the focused item is acted on, not the whole selection; with nothing focused the
        ' click does nothing.
        If LvFavorite.FocusedItem Is Nothing Then Return
        If MsgBoxResult.Yes = MsgBox(ResourceComm.GetResourceInfoReplace("M_DelSlctTOr"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) Then
            ' Forwards to the handler that performs the deletion, which checks the focus again.
            ToolStripButtonDelete_Click(sender, e)
        End If
    End Sub

    '复制对象代号
    Private Sub menuItemCopyPartId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemCopyPartId.Click
        If LvFavorite.FocusedItem Is Nothing Then Return
        ' Copies the item Text, which is the object code.
        My.Computer.Clipboard.SetText(LvFavorite.FocusedItem.Text)
    End Sub
    '查看收藏
    Private Sub ToolStripButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonView.Click
        If LvFavorite.FocusedItem Is Nothing Then Return

        Dim objectId As String = LvFavorite.FocusedItem.Text
        Dim version As String = LvFavorite.FocusedItem.SubItems.Item(LvFavorite.Columns("version").Index).Text
        Dim typeID As String
        Dim typename As String
        typename = LvFavorite.FocusedItem.SubItems.Item(LvFavorite.Columns("typename").Index).Text

        ' The type ID is resolved from the displayed type name, so it depends on that text
        ' matching a known type.
        typeID = Define.g_DocType.GetTypeId(typename)
        ' CInt needs numeric version text, so a version shown as "3" opens version 3 in view mode.
        OpenDoc(typeID, typename, objectId, CInt(version), PDMGlobal.OpType.View, Me)

    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' No Handles clause is attached, so this runs only from ToolStripButtonDel_Click after the
    ''' user confirms.
    ''' </summary>
    Private Sub ToolStripButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LvFavorite.FocusedItem Is Nothing Then Return

        Dim strOID As String
        strOID = LvFavorite.FocusedItem.Text
        Dim strVersion As String = LvFavorite.FocusedItem.SubItems.Item(LvFavorite.Columns("version").Index).Text
        Dim typename As String = LvFavorite.FocusedItem.SubItems.Item(LvFavorite.Columns("typename").Index).Text

        ' The row is removed only when the backend reports success; on failure the list is left as
        ' it was and is not reloaded.
        If DocCommFunc.DeleteMyFolder(strOID, strVersion, typename) Then
            LvFavorite.Items.Remove(LvFavorite.FocusedItem)
        End If
    End Sub

End Class

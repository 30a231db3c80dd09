' Sets up the folder tree list and the search result tree list, loads attachment child nodes when
' a node is expanded, and handles mouse, drag and menu events on these trees. Cells are read and
' written by column position, so the column order built here must match the indexes used in the
' expand and menu handlers. The expand and mouse-down handlers store their sender in the shared
' currentTreeList field, and the publish menu handler later acts on that tree's focused node. Node
' dragging from tvFolder is tracked through SourceNode and GetDragNode.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.View

Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "变量"


    ''' <summary>
    ''' Delegate signatures for passing search results: the first also carries a folder id, the
    ''' second carries only the result collection.
    ''' </summary>
    Private Delegate Sub FillSearchResultDelegate(ByVal searchResult As Collection, ByVal folderId As Integer)
    Private Delegate Sub FillSearchResultDelegateNew(ByVal searchResult As Collection)
    Public Delegate Sub ObjPutInEventHandler(ByVal colObj As Collection)


    '树图标

#End Region


    '树菜单初始化
    Private Sub InitTreeListColumns()
        ' Clearing first keeps a repeated call from adding a second set of columns.
        tvlFolder.Columns.Clear()
        ' The image-index constants double as column positions here: the array's last index is
        ' imageIndexPartWithDoc - 1, and the hidden key column is placed at
        ' imageIndexProductFolder.
        Dim cols(imageIndexPartWithDoc - 1) As DevExpress.XtraTreeList.Columns.TreeListColumn

        ' Position matters beyond display: node cells are read by index elsewhere, e.g. index 1
        ' (rev) and 2 (pdmtype) by the menu handler and index 5 (createtime) by the expand
        ' handler.
        cols(0) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(0).FieldName = "oid"
        cols(0).Caption = "代号"
        cols(0).Name = "oid"
        cols(0).VisibleIndex = 0
        cols(0).Width = 260
        cols(0).OptionsColumn.AllowSort = True
        cols(0).OptionsColumn.AllowMove = True

        cols(1) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(1).FieldName = "rev"
        cols(1).Caption = "版本"
        cols(1).Name = "rev"
        cols(1).VisibleIndex = 1
        cols(1).OptionsColumn.AllowSort = True
        cols(1).OptionsColumn.AllowMove = True

        cols(2) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(2).FieldName = "pdmtype"
        cols(2).Caption = "类型"
        cols(2).Name = "pdmtype"
        cols(2).VisibleIndex = 2
        cols(2).OptionsColumn.AllowSort = True
        cols(2).OptionsColumn.AllowMove = True

        cols(3) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(3).FieldName = "name"
        cols(3).Caption = "名称\附件大小(KB)"
        cols(3).Name = "name"
        cols(3).VisibleIndex = 3
        cols(3).OptionsColumn.AllowSort = True
        cols(3).OptionsColumn.AllowMove = True

        cols(4) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(4).FieldName = "creater"
        cols(4).Caption = "创建人"
        cols(4).Name = "creater"
        cols(4).VisibleIndex = 4
        cols(4).OptionsColumn.AllowSort = True
        cols(4).OptionsColumn.AllowMove = True

        cols(5) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(5).FieldName = "createtime"
        cols(5).Caption = "创建时间"
        cols(5).Name = "createtime"
        cols(5).VisibleIndex = 5
        cols(5).OptionsColumn.AllowSort = True
        cols(5).OptionsColumn.AllowMove = True

        cols(6) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(6).FieldName = "pdmstatus"
        cols(6).Caption = "状态"
        cols(6).Name = "pdmstatus"
        cols(6).VisibleIndex = 6
        cols(6).OptionsColumn.AllowSort = True
        cols(6).OptionsColumn.AllowMove = True


        cols(7) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(7).FieldName = "holder"
        cols(7).Caption = "检出人"
        cols(7).Name = "holder"
        cols(7).VisibleIndex = 7
        cols(7).OptionsColumn.AllowSort = True
        cols(7).OptionsColumn.AllowMove = True

        cols(8) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(8).FieldName = "allcustomprop"
        cols(8).Caption = "自定义属性集"
        cols(8).Name = "allcustomprop"
        cols(8).VisibleIndex = 8
        cols(8).Width = 200
        cols(8).OptionsColumn.AllowSort = True
        cols(8).OptionsColumn.AllowMove = True

        cols(9) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(9).FieldName = keyClsId
        cols(9).Caption = keyClsId
        cols(9).Name = keyClsId
        ' VisibleIndex -1 together with Visible False keeps the class id in each node's data while
        ' hiding it from the user.
        cols(9).VisibleIndex = -1
        cols(9).Visible = False
        cols(9).OptionsColumn.AllowSort = True
        cols(9).OptionsColumn.AllowMove = True

        cols(10) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(10).FieldName = "isShort"
        cols(10).Caption = "isShort"
        cols(10).Name = "isShort"
        cols(10).VisibleIndex = -1
        cols(10).Visible = False
        cols(10).OptionsColumn.AllowSort = False
        cols(10).OptionsColumn.AllowMove = False

        ' The key column is looked up by the keyId field name when a node is expanded or
        ' published, so it must stay in the array even though it is hidden.
        cols(imageIndexProductFolder) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(imageIndexProductFolder).FieldName = keyId
        cols(imageIndexProductFolder).Caption = keyId
        cols(imageIndexProductFolder).Name = keyId
        cols(imageIndexProductFolder).VisibleIndex = -1
        cols(imageIndexProductFolder).Visible = False
        cols(imageIndexProductFolder).OptionsColumn.AllowSort = False
        cols(imageIndexProductFolder).OptionsColumn.AllowMove = False

        Me.tvlFolder.Columns.AddRange(cols)

        ' Passes a key made of the form name plus the tree name, so each tree's column layout is
        ' stored under its own name.
        Evvovo.FenmeNo.UIL.Common.UilCommFunc.TreeListGetColumnSetting(Me.tvlFolder, Me.Name & Me.tvlFolder.Name)
    End Sub

    '搜索结果树菜单初始化
    Private Sub InitSearchResultColumns()
        tvlSearchResult.Columns.Clear()
        ' The upper bound imageIndexDoc - 1 leaves room for index imageIndexPartWithDoc, one more
        ' column than the folder tree has: the folder path column.
        Dim cols(imageIndexDoc - 1) As DevExpress.XtraTreeList.Columns.TreeListColumn

        cols(0) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(0).FieldName = "oid"
        cols(0).Caption = "代号"
        cols(0).Name = "oid"
        cols(0).VisibleIndex = 0
        ' The code column is narrower here than the 260 used in the folder tree, which leaves
        ' space for the extra folder column.
        cols(0).Width = 140
        cols(0).OptionsColumn.AllowSort = True
        cols(0).OptionsColumn.AllowMove = True


        cols(1) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(1).FieldName = "rev"
        cols(1).Caption = "版本"
        cols(1).Name = "rev"
        cols(1).VisibleIndex = 1
        cols(1).OptionsColumn.AllowSort = True
        cols(1).OptionsColumn.AllowMove = True

        cols(2) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(2).FieldName = "pdmtype"
        cols(2).Caption = "类型"
        cols(2).Name = "pdmtype"
        cols(2).VisibleIndex = 2
        cols(2).OptionsColumn.AllowSort = True
        cols(2).OptionsColumn.AllowMove = True

        cols(3) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(3).FieldName = "name"
        cols(3).Caption = "名称"
        cols(3).Name = "name"
        cols(3).VisibleIndex = 3
        cols(3).OptionsColumn.AllowSort = True
        cols(3).OptionsColumn.AllowMove = True

        cols(4) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(4).FieldName = "creater"
        cols(4).Caption = "创建人"
        cols(4).Name = "creater"
        cols(4).VisibleIndex = 4
        cols(4).OptionsColumn.AllowSort = True
        cols(4).OptionsColumn.AllowMove = True

        cols(5) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(5).FieldName = "createtime"
        cols(5).Caption = "创建时间"
        cols(5).Name = "createtime"
        cols(5).VisibleIndex = 5
        cols(5).OptionsColumn.AllowSort = True
        cols(5).OptionsColumn.AllowMove = True

        cols(6) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(6).FieldName = "pdmstatus"
        cols(6).Caption = "状态"
        cols(6).Name = "pdmstatus"
        cols(6).VisibleIndex = 6
        cols(6).OptionsColumn.AllowSort = True
        cols(6).OptionsColumn.AllowMove = True

        cols(7) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(7).FieldName = "holder"
        cols(7).Caption = "检出人"
        cols(7).Name = "holder"
        cols(7).VisibleIndex = 7
        cols(7).OptionsColumn.AllowSort = True
        cols(7).OptionsColumn.AllowMove = True

        cols(8) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(8).FieldName = "allcustomprop"
        cols(8).Caption = "自定义属性集"
        cols(8).Name = "allcustomprop"
        cols(8).VisibleIndex = 8
        cols(8).OptionsColumn.AllowSort = True
        cols(8).OptionsColumn.AllowMove = True

        cols(9) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(9).FieldName = keyClsId
        cols(9).Caption = keyClsId
        cols(9).Name = keyClsId
        '默认隐藏
        cols(9).Visible = False

        cols(10) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(10).FieldName = "isShort"
        cols(10).Caption = "isShort"
        cols(10).Name = "isShort"
        '默认隐藏
        cols(10).Visible = False

        cols(imageIndexProductFolder) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(imageIndexProductFolder).FieldName = keyId
        cols(imageIndexProductFolder).Caption = keyId
        cols(imageIndexProductFolder).Name = keyId
        cols(imageIndexProductFolder).Visible = False

        ' The extra column shows the directory an item was found in. Its VisibleIndex matches its
        ' array position, so it appears last.
        cols(imageIndexPartWithDoc) = New DevExpress.XtraTreeList.Columns.TreeListColumn
        cols(imageIndexPartWithDoc).FieldName = "folder"
        cols(imageIndexPartWithDoc).Caption = "所在目录"
        cols(imageIndexPartWithDoc).Name = "folder"
        cols(imageIndexPartWithDoc).VisibleIndex = imageIndexPartWithDoc
        cols(imageIndexPartWithDoc).Visible = True
        cols(imageIndexPartWithDoc).OptionsColumn.AllowSort = True
        cols(imageIndexPartWithDoc).OptionsColumn.AllowMove = True


        ' Unlike the folder tree, no stored column layout is applied afterwards, so this layout is
        ' what the search tree shows.
        Me.tvlSearchResult.Columns.AddRange(cols)

    End Sub

    '展开树形列表节点
    Private Sub TreeListObject_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs)
        Dim i As Integer
        Dim Child As DevExpress.XtraTreeList.Nodes.TreeListNode


        Dim colValue As Collection = New Collection()

        Dim ColDocObj(imageIndexPartWithDoc - 1) As String
        Dim strV(imageIndexPartWithDoc - 1) As String

        ' The same handler serves both trees. The sender is kept in currentTreeList, which the
        ' menu handlers read later.
        currentTreeList = CType(sender, DevExpress.XtraTreeList.TreeList)

        ' Unbound load mode batches the node changes below until EndUnboundLoad.
        currentTreeList.BeginUnboundLoad()

        ' The expanded node becomes the only selected and focused node, so later menu actions
        ' target it.
        currentTreeList.Selection.Clear()
        e.Node.Selected = True
        currentTreeList.FocusedNode = e.Node

        colValue = New Collection


        ' Attachments are fetched by the node's key id plus the integer value in column 1. A
        ' non-numeric value in that cell makes CInt throw.
        colValue = PartCommFunc.GetPartDocFile(e.Node(keyId).ToString, CInt(e.Node(1).ToString))

        '清空节点附件
        e.Node.Nodes.Clear()

        ' When there are no attachments, the node stays with no children after the clear above.
        If colValue.Count > 0 Then
            For i = 1 To colValue.Count
                ' Each child gets a fresh value array. strV is replaced by the collection item on
                ' the next line.
                ReDim strV(imageIndexPartWithDoc - 1)
                ReDim ColDocObj(imageIndexPartWithDoc - 1)
                strV = colValue.Item(i)
                ' Maps the source fields to columns: strV(1) becomes the code, strV(3) the
                ' revision, strV(6) the creator and strV(4) the class id. The type cell is left
                ' empty.
                ColDocObj(0) = strV(1)
                ColDocObj(1) = strV(3)
                ColDocObj(2) = ""
                ' Rounds the byte size in strV(2) up to whole KB. For example, 2048 gives 2, 2049
                ' gives 3 and 0 gives 0. The size must parse as a Long.
                If CLng(strV(2)) Mod 1024 = 0 Then
                    ColDocObj(3) = CStr(CLng(strV(2)) \ 1024)
                Else
                    ColDocObj(3) = CStr(CLng(strV(2)) \ 1024 + 1)
                End If
                ColDocObj(4) = strV(6)
                ' Attachments have no creation time of their own here, so the parent node's
                ' createtime cell is copied.
                ColDocObj(5) = e.Node(5).ToString
                ' An empty holder in strV(5) means the file is shown as effective (生效). Any holder
                ' marks it as checked out (检出).
                ColDocObj(6) = IIf(strV(5) = "", "生效", "检出")
                ColDocObj(7) = strV(5)
                ' In the folder and search trees, strV(0) goes into the hidden key column. In any
                ' other tree it is shown in the custom property column instead.
                If currentTreeList.Name <> "tvlFolder" And currentTreeList.Name <> "tvlSearchResult" Then
                    ColDocObj(8) = strV(0)
                    ColDocObj(imageIndexProductFolder) = ""
                Else
                    ColDocObj(8) = ""
                    ColDocObj(imageIndexProductFolder) = strV(0)
                End If
                ColDocObj(9) = strV(4)
                ColDocObj(10) = ""
                ' AppendNode assigns the array to the columns by position, so these indexes rely
                ' on the column order set in the Init methods.
                Child = currentTreeList.AppendNode(ColDocObj, e.Node)
                ' The tag marks the node as an attachment rather than a part or document.
                Child.Tag = AttachmentTag
                '加载附件图标
                DynamicLoadingIco(Child, strV(1), strV(7), ColDocObj(6))
                ' The icon chosen from the code, strV(7) and the status is reused as the
                ' selected-state icon.
                Child.SelectImageIndex = Child.ImageIndex
            Next
        End If

        '结束更新数据
        currentTreeList.EndUnboundLoad()

    End Sub

    ''' <summary>
    ''' Records which tree was clicked and adjusts selection before any context menu opens.
    ''' </summary>
    Private Sub TreeListObject_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        currentTreeList = CType(sender, DevExpress.XtraTreeList.TreeList)
        Dim hit As DevExpress.XtraTreeList.TreeListHitInfo = currentTreeList.CalcHitInfo(e.Location)
        ' A click on a column filter button turns node dragging off. Nothing in this handler turns
        ' it back on.
        If hit.HitInfoType = DevExpress.XtraTreeList.HitInfoType.ColumnFilterButton Then
            currentTreeList.OptionsBehavior.DragNodes = False
        End If
        ' A click on empty space clears both selection and focus, so menu handlers see no focused
        ' node.
        If hit.Node Is Nothing Then
            currentTreeList.Selection.Clear()
            currentTreeList.FocusedNode = Nothing
        Else
            ' A right-click on a node that is already selected keeps a multi-selection intact. A
            ' right-click on an unselected node replaces the selection with that node alone.
            If e.Button = MouseButtons.Right Then
                currentTreeList.FocusedNode = hit.Node
                If Not hit.Node.Selected Then
                    currentTreeList.Selection.Clear()
                    hit.Node.Selected = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only shows an information message that this edition does not support full-text search, then
    ''' returns.
    ''' </summary>
    Private Sub btnFulSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnFulSearch.Click
        MsgBox("单机版不支持此功能，请联系我们购买服务器版本。" & vbNewLine & "具体联系方式见联机帮助。", MsgBoxStyle.Information)
        Return
    End Sub

    ''' <summary>
    ''' Any drop onto the folder tree list is refused.
    ''' </summary>
    Private Sub tvlFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub ToolStripMenuItemPublicDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ToolStripMenuItemPublicDoc.Click


        '取得文件id和类型信息
        Dim docid As String = currentTreeList.FocusedNode(keyId).ToString
        ' The value passed as doctype is read from column 1, the rev column in the layouts built
        ' above.
        Dim doctype As Integer = CInt(currentTreeList.FocusedNode(1).ToString)
        Dim tmpNode As TreeNode = tvFolder.SelectedNode
        '取得文件目录名id
        Dim foldrid As Integer = CInt(tmpNode.Name.Substring(7))
        Dim foldername As String = tmpNode.Text
        ' Builds the full folder path by walking up the parents. For example, root A > B > C gives
        ' "A\B\C".
        While Not tmpNode.Parent Is Nothing
            foldername = tmpNode.Parent.Text + "\" + foldername
            tmpNode = tmpNode.Parent
        End While
        ' This handler needs currentTreeList and its focused node to be set, for instance by an
        ' earlier mouse-down or expand.
        UilDataObjectCommFunc.CreateSimilarityPart(docid, doctype, currentTreeList.FocusedNode(2).ToString, foldrid, True, Me, foldername, True)
    End Sub

    '记录Drag的节点
    Private Sub tvFolder_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvFolder.MouseDown
        ' Remembers the node under the pointer as the drag source. This is Nothing when the click
        ' hits empty space.
        SourceNode = tvFolder.GetNodeAt(e.X, e.Y)
    End Sub

    '得到拖放的节点
    Private Function GetDragNode(ByVal data As IDataObject) As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' TryCast gives Nothing when the drag data holds no TreeListNode, so callers must check
        ' for Nothing.
        Return TryCast(data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)
    End Function

End Class

' Searches the folder tree for objects matching a string, shows the hits in the tvlSearchResult
' tree list, and navigates from a hit back to its folder. A BackgroundWorker drives
' GetSearchObject, which walks sub-folders depth-first and calls SearchObject for each permitted
' folder. SearchObject marshals each batch of hits to the UI thread through Invoke into
' FillSearchResult, which appends rows; FillSearchResultNew instead clears the list and reloads it
' in one pass. Each row's Tag holds two parts joined by "<$$>", which the Open Folder menu handler
' splits and passes to OpenFolder. LoopOpenFolder expands tvFolder down to a folder and selects
' the matching row in tvlFolder.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Common
Imports System.Data.SqlClient
Imports Evvovo.FenmeNo.UIL.Common
Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm


    ''' <summary>
    ''' 循环展开根节点是folderId的结点
    ''' </summary>
    ''' <param name="superNode">superNode节点为根结点，在superNode中展开根节点是folderId的结点</param>
    ''' <param name="folderId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoopOpenFolder(ByVal superNode As System.Windows.Forms.TreeNode, ByVal folderId As Integer, ByVal objId As String, ByVal clsId As String) As Boolean
        ' Tree node names carry the folder id from the 8th character on, since Mid is 1-based and
        ' skips the first seven characters. A node for which IsUnrealNode is true has one level of
        ' children loaded first, so the scan below sees real child folders.
        If IsUnrealNode(superNode) Then
            UilCommFunc.LoopFolderSingleLevel(superNode, CInt(Mid(superNode.Name, 8)), m_FolderType, ImageList1)
        End If
        Dim i As Integer
        ' The whole child level is checked before any recursion, so a match among direct children
        ' wins over descending into an earlier sibling's subtree.
        For Each xNode As System.Windows.Forms.TreeNode In superNode.Nodes
            If folderId = CInt(Mid(xNode.Name, 8)) Then
                Me.TabControlListView.SelectedTab = Me.TabPageContentListView
                Me.xNode = xNode
                Me.tvFolder.SelectedNode = Me.xNode
                Me.curFolderId = folderId
                ' DoEvents
                Application.DoEvents()
                Me.FillTvl(folderId)
                Application.DoEvents()
                For i = 0 To tvlFolder.Nodes.Count - 1
                    ' A row matches when column 0 equals objId and the row Tag equals clsId, both
                    ' compared case-insensitively. Only the first such row is selected, and if
                    ' none matches the folder is still opened and True is returned.
                    If LCase(objId) = LCase(tvlFolder.Nodes.Item(i).Item(0).ToString()) And LCase(clsId) = LCase(tvlFolder.Nodes.Item(i).Tag) Then
                        tvlFolder.Select()
                        Me.tvlFolder.Nodes.Item(i).Selected = True
                        Exit For
                    End If
                Next

                Return True
            End If

        Next

        ' When nothing matched at this level, each child is searched in order; the first subtree
        ' that reports a match stops the walk, and False means folderId is not below superNode.
        For Each xNode As System.Windows.Forms.TreeNode In superNode.Nodes
            If Me.LoopOpenFolder(xNode, folderId, objId, clsId) Then
                Return True
            End If
        Next

        Return False
    End Function


    ''' <summary>
    ''' Runs on the BackgroundWorker thread. folderPath grows by "\" plus element 1 of each
    ''' sub-folder's info, so descending from "Root" into "A" and then "B" reports paths "Root\A"
    ''' and "Root\A\B".
    ''' </summary>
    Private Sub GetSearchObject(ByVal folderId As Integer, ByVal searchString As String, ByVal folderPath As String,
     ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim pdmFolder As New BRL.Folder.PDMFolder
        Dim subFolder As Collection = pdmFolder.GetSubFolder(folderId)
        Dim subFolderInfo As String() = New String(3) {}

        For I As Integer = 1 To subFolder.Count
            ' Once cancellation is requested, e.Cancel is set and each remaining sub-folder is
            ' skipped, but the loop still runs to its end instead of leaving early.
            If worker.CancellationPending Then
                e.Cancel = True
            Else
                subFolderInfo = subFolder.Item(I)
                ' A sub-folder is searched, and its subtree descended, only when the user has view
                ' right on it or m_IsManager is set. Without either, the whole branch is left out,
                ' including folders below it.
                If UilCommFunc.IsHasViewRight(CInt(subFolderInfo(0))) Or m_IsManager = True Then
                    ' The folder itself is searched before its children, so results arrive in
                    ' pre-order.
                    Me.SearchObject(subFolderInfo(0), searchString, folderPath & "\" & subFolderInfo(1))

                    Me.GetSearchObject(subFolderInfo(0), searchString, folderPath & "\" & subFolderInfo(1), worker, e)
                End If
            End If
        Next
    End Sub

    Private Sub SearchObject(ByVal folderId As Integer, ByVal searchString As String, ByVal folderPath As String)
        Dim searchResult As Collection
        Dim partclsId As String
        ' The query type "PartDoc" is sent to the search as "PartMaster"; any other
        ' m_queryObjectType passes through unchanged.
        partclsId = IIf(m_queryObjectType = "PartDoc", "PartMaster", m_queryObjectType).ToString()
        ' Folders without document-type right add no rows, though GetSearchObject still descends
        ' into their children.
        If UilCommFunc.IsHasRight(folderId, efsRightType.efsDocumentType) Then
            Dim pdmFolder As New BRL.Folder.PDMFolder
            searchResult = pdmFolder.GetFolderSearchObject2(folderId, searchString, folderPath, partclsId, Me.clsId)
            ' This runs on the worker thread, so the results go to FillSearchResult through
            ' Invoke. Invoke runs it on the UI thread and blocks until the rows are added, so each
            ' folder's hits append in walk order.
            Dim d As New FillSearchResultDelegate(AddressOf FillSearchResult)
            Me.Invoke(d, searchResult, folderId)
        End If
    End Sub
    ''' <summary>
    ''' 托盘查看点击时，旧章节中代码不会执行到这来
    ''' 所以把改动放在FillSearchResult方法中，并在注释中表明
    ''' </summary>
    ''' <param name="searchResult"></param>
    ''' <remarks></remarks>
    Private Sub FillSearchResultNew(ByVal searchResult As Collection)
        Dim I As Integer = 0
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim iMaxIndex As Integer = searchResult.Count

        Dim arrObj As String()
        Dim objInfo As String()
        Dim K As Integer

        Try
            Me.tvlSearchResult.BeginUnboundLoad()
            ' The ascending sort on the first column is set before loading, so rows appear sorted
            ' whatever the collection order.
            Me.tvlSearchResult.Columns.Item(0).SortOrder = SortOrder.Ascending
            ' Unlike FillSearchResult, this clears the list first, so the collection passed
            ' replaces all earlier results instead of adding to them.
            Me.tvlSearchResult.Nodes.Clear()
            If iMaxIndex > 0 Then
                For K = 1 To iMaxIndex
                    objInfo = CType(searchResult.Item(K), String())
                    ' The row array is one element longer than the record. Its columns reorder the
                    ' record, with record element 10 (the class) moved to column 9 and element 0
                    ' moved to column imageIndexProductFolder.
                    ReDim arrObj(UBound(objInfo) + 1)
                    arrObj(0) = objInfo(imageIndexDoc)
                    ' Rows of class "ProductFolder" or "Folder" show an empty second column.
                    If objInfo(10) = "ProductFolder" Or objInfo(10) = "Folder" Then
                        arrObj(1) = ""
                    Else
                        arrObj(1) = objInfo(1)
                    End If
                    arrObj(2) = objInfo(2)
                    arrObj(3) = objInfo(3)
                    arrObj(4) = objInfo(4)
                    arrObj(5) = objInfo(5)
                    arrObj(6) = objInfo(6)
                    arrObj(7) = objInfo(7)
                    arrObj(8) = objInfo(8)
                    arrObj(9) = objInfo(10)
                    arrObj(10) = objInfo(imageIndexProductFolder)
                    arrObj(imageIndexProductFolder) = objInfo(0)
                    arrObj(imageIndexPartWithDoc) = objInfo(9)

                    node = Me.tvlSearchResult.AppendNode(arrObj, -1)
                    ' The Open Folder menu handler splits this Tag on "<$$>". Here its first part
                    ' comes from record element imageIndexPartWithDoc rather than from a folder id
                    ' parameter.
                    node.Tag = objInfo(imageIndexPartWithDoc) & "<$$>" & objInfo(10)
                    ' For parts, element imageIndexProductFolder picks the plain or ST icon set,
                    ' and element imageIndexPartNoDoc "1" marks an expandable part with documents
                    ' while "0" marks one without. A status in element 6 equal to the M_effect
                    ' resource picks the normal rather than Check icon; e.g. "1", "1" and M_effect
                    ' give imageIndexPartWithDocST. Values other than "0" or "1" leave ImageIndex
                    ' unset.
                    If LCase(objInfo(10)) = "partmaster" Then '父对象是部件
                        If objInfo(imageIndexProductFolder) = "0" Then
                            If objInfo(imageIndexPartNoDoc) = "0" Then
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartNoDoc, imageIndexPartNoDocCheck))
                            ElseIf objInfo(imageIndexPartNoDoc) = "1" Then
                                node.HasChildren = True
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartWithDoc, imageIndexPartWithDocCheck))
                            End If
                        ElseIf objInfo(imageIndexProductFolder) = "1" Then
                            If objInfo(imageIndexPartNoDoc) = "0" Then
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartNoDocST, imageIndexPartNoDocCheckST))
                            ElseIf objInfo(imageIndexPartNoDoc) = "1" Then
                                node.HasChildren = True
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartWithDocST, imageIndexPartWithDocCheckST))
                            End If
                        End If
                    ElseIf objInfo(10) = "ProductFolder" Then
                        node.ImageIndex = imageIndexProductFolder
                    ElseIf objInfo(10) = "Folder" Then
                        node.ImageIndex = Me.ImageList1.Images.IndexOfKey("fclose")
                    Else
                        '父对象是文档
                        If objInfo(imageIndexProductFolder) = "0" Then
                            ' Documents outside the ST set get their icon from DynamicLoadingIco,
                            ' which is passed record elements imageIndexPartNoDocCheck and
                            ' imageIndexPartWithDocCheck and the status.
                            DynamicLoadingIco(node, objInfo(imageIndexPartNoDocCheck), objInfo(imageIndexPartWithDocCheck), objInfo(6))

                        ElseIf objInfo(imageIndexProductFolder) = "1" Then
                            node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexDocST, imageIndexDocCheckST))
                        End If

                    End If
                    ' The selected icon mirrors the normal one, so a row keeps its icon when
                    ' focused.
                    node.SelectImageIndex = node.ImageIndex
                    I = I + 1
                Next K
            End If
            Me.tvlSearchResult.EndUnboundLoad()
        Catch ex As Exception
            ' Any error while building rows is reported in a message box and not rethrown, so the
            ' caller, including the Invoke in SearchObject, carries on.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one folder's hits without clearing, so repeated calls from SearchObject accumulate
    ''' rows across the walk. Column 1 is never blanked here, and there is no "Folder" branch, so
    ''' such rows take the document branch.
    ''' </summary>
    Private Sub FillSearchResult(ByVal searchResult As Collection, ByVal folderId As Integer)
        Dim I As Integer = 0
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim iMaxIndex As Integer = searchResult.Count

        Dim arrObj As String()
        Dim objInfo As String()
        Dim K As Integer
        Try
            Me.tvlSearchResult.BeginUnboundLoad()
            Me.tvlSearchResult.Columns.Item(0).SortOrder = SortOrder.Ascending
            If iMaxIndex > 0 Then
                For K = 1 To iMaxIndex
                    objInfo = CType(searchResult.Item(K), String())
                    ReDim arrObj(UBound(objInfo) + 1)
                    arrObj(0) = objInfo(imageIndexDoc)
                    arrObj(1) = objInfo(1)
                    arrObj(2) = objInfo(2)
                    arrObj(3) = objInfo(3)
                    arrObj(4) = objInfo(4)
                    arrObj(5) = objInfo(5)
                    arrObj(6) = objInfo(6)
                    arrObj(7) = objInfo(7)
                    arrObj(8) = objInfo(8)
                    arrObj(9) = objInfo(10)
                    arrObj(10) = objInfo(imageIndexProductFolder)
                    arrObj(imageIndexProductFolder) = objInfo(0)
                    arrObj(imageIndexPartWithDoc) = objInfo(9)

                    node = Me.tvlSearchResult.AppendNode(arrObj, -1)
                    ' The Tag's first part is the folder that was searched, which
                    ' ToolStripMenuItemOpenFolder_Click parses as an integer; e.g. folder 42 and
                    ' class "PartMaster" give "42<$$>PartMaster".
                    node.Tag = CStr(folderId) + "<$$>" + objInfo(10)
                    If LCase(objInfo(10)) = "partmaster" Then '父对象是部件
                        If objInfo(imageIndexProductFolder) = "0" Then
                            ' Here any value other than "1" counts as a part without documents,
                            ' whereas FillSearchResultNew requires exactly "0".
                            If objInfo(imageIndexPartNoDoc) = "1" Then
                                node.HasChildren = True
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartWithDoc, imageIndexPartWithDocCheck))
                            Else
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartNoDoc, imageIndexPartNoDocCheck))
                            End If
                        ElseIf objInfo(imageIndexProductFolder) = "1" Then
                            If objInfo(imageIndexPartNoDoc) = "1" Then
                                node.HasChildren = True
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartWithDocST, imageIndexPartWithDocCheckST))
                            Else
                                node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartNoDocST, imageIndexPartNoDocCheckST))
                            End If
                        End If
                    ElseIf objInfo(10) = "ProductFolder" Then
                        node.ImageIndex = imageIndexProductFolder
                    Else
                        '父对象是文档
                        If objInfo(imageIndexProductFolder) = "0" Then
                            DynamicLoadingIco(node, objInfo(imageIndexPartNoDocCheck), objInfo(imageIndexPartWithDocCheck), objInfo(6))
                        ElseIf objInfo(imageIndexProductFolder) = "1" Then
                            node.ImageIndex = CInt(IIf(objInfo(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexDocST, imageIndexDocCheckST))
                        End If

                    End If
                    node.SelectImageIndex = node.ImageIndex
                    I = I + 1
                Next K
            End If
            Me.tvlSearchResult.EndUnboundLoad()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' 查询结果过滤，当部借用时隐藏借用后查阅的显示
    ''' 只供托盘查看使用
    ''' 在前还是在后调用判断得出结果也不同，这个搞了半天，坑爹呀
    ''' 把判断放在填充数据前，是因为判断过滤后前页及总页数都会发生变化，涉及取得数据
    ''' </summary>
    ''' <param name="arrObj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsFilter(ByRef arrObj As String()) As Boolean
        ' Applies only when FolderObjectShowSetting is "2", status column 6 is "检出" and column 7
        ' names a user other than g_PdmSystem.CurUser, compared case-insensitively; otherwise the
        ' row is kept unchanged.
        If FolderObjectShowSetting = "2" AndAlso arrObj(6) = "检出" AndAlso LCase(arrObj(7)) <> LCase(g_PdmSystem.CurUser) Then
            ' Column 1 acts as a count. At 1 the row is dropped by returning True; above 1 it is
            ' lowered by one and the status becomes "生效", e.g. "3" becomes "2" and False is
            ' returned. The elements are changed in place, so the caller sees the edited row.
            If CInt((arrObj(1))) = 1 Then
                Return True
            Else
                arrObj(1) = CInt((arrObj(1))) - 1
                arrObj(6) = "生效"
            End If
        End If
        Return False
    End Function

    Private Sub ToolStripMenuItemOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpenFolder.Click
        ' The focused row's Tag is split on "<$$>": part 0 is the folder id and part 1 the class.
        ' Column keyId supplies the object id, and all three are passed to OpenFolder.
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.tvlSearchResult.FocusedNode
        Dim folderId As Integer = CInt(CStr(Split(node.Tag, "<$$>")(0)))
        Me.OpenFolder(folderId, node.Item(keyId).ToString, Split(node.Tag, "<$$>")(1))
    End Sub
End Class

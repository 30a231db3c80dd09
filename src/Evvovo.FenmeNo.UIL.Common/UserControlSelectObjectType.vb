' Fills two tree views with document types and part types from global lookup objects, lets the
' user tick them one by one or through paired select-all and clear-all radio buttons, and reports
' or restores the ticked entries by node name. Each entry from the lookups is a string array:
' element 0 becomes the node Name and is the type id, element 1 becomes the display text, and for
' document types element 2 goes into Tag. InitControl must run before the check and query methods,
' since Find and RecordCheckNodes only see nodes already built.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define


Public Class UserControlSelectObjectType
    ''' <summary>
    ''' Read only by InitDocType: when False, root document types that g_DocType.IsPartAttachment
    ''' flags are skipped together with their whole subtree. Set it before InitControl, or use the
    ''' overload that takes it.
    ''' </summary>
    Public IsShowAttachmentType As Boolean

    Private Sub TabControlRight_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlRight.Resize
        ' Pins each radio pair to the tab control's right edge: the clear button sits 100 pixels
        ' in from it and the select-all button 90 pixels further left, e.g. Left 10 and Width 500
        ' give 410 and 320.
        Me.RadioButtonDocDelAll.Left = Me.TabControlRight.Left + Me.TabControlRight.Width - 100
        Me.RadioButtonDocALL.Left = Me.RadioButtonDocDelAll.Left - 90
        Me.RadioButtonPartDelAll.Left = Me.TabControlRight.Left + Me.TabControlRight.Width - 100
        Me.RadioButtonPartALL.Left = Me.RadioButtonPartDelAll.Left - 90
    End Sub

    Private Sub InitDocType()
        Dim strDocType() As String
        Dim colDocType As Collection
        ' An empty parent id asks for the root document types.
        colDocType = g_DocType.GetDocType("")

        Dim i, intCount As Integer
        Dim nodDoc As TreeNode
        intCount = colDocType.Count
        For i = 1 To intCount
            strDocType = CType(colDocType.Item(i), String())
            ' The attachment filter applies only at root level; LoopDocType adds children without
            ' it.
            If Not IsShowAttachmentType AndAlso g_DocType.IsPartAttachment(strDocType(0), True) Then
                Continue For
            End If
            ' The id used as node key is what Nodes.Find in InitTreeNodeChecked matches against
            ' and what RecordCheckNodes reports.
            nodDoc = Me.TreeViewDocType.Nodes.Add(strDocType(0), strDocType(1))
            nodDoc.Tag = strDocType(2)
            LoopDocType(nodDoc, strDocType(0))
        Next

        If Me.TreeViewDocType.Nodes.Count > 0 Then
            Me.TreeViewDocType.Nodes(0).Expand()
        End If
    End Sub

    ''' <summary>
    ''' Builds depth-first: each child is added and its own children loaded before the next sibling,
    ''' so GetDocType is called once per node.
    ''' </summary>
    Private Sub LoopDocType(ByVal nodDoc As TreeNode, ByVal superdocId As String)
        Dim strDocType() As String
        Dim colDocType As Collection
        colDocType = g_DocType.GetDocType(superdocId)

        Dim i, intCount As Integer
        Dim nodChildDoc As TreeNode
        intCount = colDocType.Count
        For i = 1 To intCount
            strDocType = CType(colDocType.Item(i), String())
            nodChildDoc = nodDoc.Nodes.Add(strDocType(0), strDocType(1))
            nodChildDoc.Tag = strDocType(2)
            LoopDocType(nodChildDoc, strDocType(0))
        Next
        ' Every non-root node is expanded as soon as it is filled; InitDocType expands only the
        ' first root.
        nodDoc.Expand()
    End Sub

    Private Sub InitPartType()
        Dim strPartType() As String
        Dim colPartType As Collection
        ' Same walk as InitDocType, but with no attachment filter and no Tag.
        colPartType = g_PartTypeProcess.GetSubPartType("")

        Dim i, intCount As Integer
        Dim nodPart As TreeNode
        intCount = colPartType.Count
        For i = 1 To intCount
            strPartType = CType(colPartType.Item(i), String())
            nodPart = TreeViewPartType.Nodes.Add(strPartType(0), strPartType(1))
            LoopPartType(nodPart, strPartType(0))
        Next

        If Me.TreeViewPartType.Nodes.Count > 0 Then
            Me.TreeViewPartType.Nodes(0).Expand()
        End If
    End Sub

    Private Sub LoopPartType(ByVal nodPart As TreeNode, ByVal superPartId As String)
        Dim strPartType() As String
        Dim colPartType As Collection
        colPartType = g_PartTypeProcess.GetSubPartType(superPartId)

        Dim i, intCount As Integer
        Dim nodChildPart As TreeNode
        intCount = colPartType.Count
        For i = 1 To intCount
            strPartType = CType(colPartType.Item(i), String())
            nodChildPart = nodPart.Nodes.Add(strPartType(0), strPartType(1))
            LoopPartType(nodChildPart, strPartType(0))
        Next
        nodPart.Expand()
    End Sub

    ''' <summary>
    ''' Visits all descendants of currentNode but not currentNode itself. With OnlyLeafNode True
    ''' only childless nodes are set and intermediate nodes keep their state; recursion continues
    ''' either way. An exception is shown in a message box and ends the walk.
    ''' </summary>
    Private Sub SetNodesChecked(ByVal currentNode As TreeNode, ByVal checked As Boolean, Optional ByVal OnlyLeafNode As Boolean = False)
        Try
            Dim node As TreeNode
            For Each node In currentNode.Nodes
                If OnlyLeafNode Then
                    If node.Nodes.Count = 0 Then
                        node.Checked = checked
                    End If
                Else
                    node.Checked = checked
                End If
                SetNodesChecked(node, checked, OnlyLeafNode)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub RadioButtonDocALL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDocALL.CheckedChanged
        TreeNodeCheckedChanged(Me.TreeViewDocType, Me.RadioButtonDocALL.Checked)
    End Sub

    Private Sub RadioButtonPartALL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPartALL.CheckedChanged
        TreeNodeCheckedChanged(Me.TreeViewPartType, Me.RadioButtonPartALL.Checked)
    End Sub

    Private Sub RadioButtonPartDelAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPartDelAll.CheckedChanged
        ' The clear-all buttons pass the negation. Switching within a pair fires both handlers,
        ' and both ask for the same state, e.g. choosing select-all sends True from each, so the
        ' order of events does not matter.
        TreeNodeCheckedChanged(Me.TreeViewPartType, Not Me.RadioButtonPartDelAll.Checked)
    End Sub

    Private Sub RadioButtonDocDelAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonDocDelAll.CheckedChanged
        TreeNodeCheckedChanged(Me.TreeViewDocType, Not Me.RadioButtonDocDelAll.Checked)
    End Sub

    Private Sub TreeNodeCheckedChanged(ByVal treeView As TreeView, ByVal checked As Boolean)
        Dim node As TreeNode
        ' Select-all ticks leaves only, so afterwards the Get methods return leaf ids and no
        ' parent ids; clear-all unticks every node, roots included.
        If checked Then
            '全部选中时赋值,只对最底层节点赋予
            For Each node In treeView.Nodes
                If node.Nodes.Count = 0 Then
                    node.Checked = True
                Else
                    SetNodesChecked(node, True, True)
                End If
            Next
        Else
            '不全部选中时,则全部清除,包括中间节点
            For Each node In treeView.Nodes
                node.Checked = False
                SetNodesChecked(node, False)
            Next
        End If
    End Sub

#Region "初始化"
    '枚举每个节点以获取选中的节点
    Private Function CallRecursive(ByVal treeView As TreeView) As Collection
        ' Names are collected in pre-order: each node before its children.
        Dim colObj As New Collection

        Dim node As TreeNode
        For Each node In treeView.Nodes
            RecordCheckNodes(node, colObj)
        Next

        CallRecursive = colObj
    End Function

    ''' <summary>
    ''' Document ids come first, then part ids, in one collection; an id present in both trees would
    ''' appear twice.
    ''' </summary>
    Private Function CallRecursive() As Collection
        Dim colObj As New Collection

        Dim node As TreeNode
        For Each node In Me.TreeViewDocType.Nodes
            RecordCheckNodes(node, colObj)
        Next
        For Each node In Me.TreeViewPartType.Nodes
            RecordCheckNodes(node, colObj)
        Next

        CallRecursive = colObj
    End Function

    Private Sub RecordCheckNodes(ByVal treeNode As TreeNode, ByVal objCol As Collection)
        If treeNode.Checked = True Then
            ' Added without a key, so the Collection never rejects duplicates.
            objCol.Add(treeNode.Name)
        End If
        Dim node As TreeNode
        For Each node In treeNode.Nodes
            RecordCheckNodes(node, objCol)
        Next
    End Sub

    ''' <summary>
    ''' For each id, ticks the first node anywhere in the tree whose Name matches; ids not found are
    ''' ignored. Only sets ticks and never clears existing ones.
    ''' </summary>
    Public Sub InitTreeNodeChecked(ByVal docType As Collection, ByVal partType As Collection)
        Dim i As Integer
        Dim tmpTreeNode() As TreeNode
        Dim intCount As Integer

        intCount = docType.Count
        For i = 1 To intCount
            tmpTreeNode = Me.TreeViewDocType.Nodes.Find(docType.Item(i).ToString, True)
            If tmpTreeNode.Length > 0 Then
                tmpTreeNode(0).Checked = True
            End If
        Next

        intCount = partType.Count
        For i = 1 To intCount
            tmpTreeNode = Me.TreeViewPartType.Nodes.Find(partType.Item(i).ToString, True)
            If tmpTreeNode.Length > 0 Then
                tmpTreeNode(0).Checked = True
            End If
        Next
    End Sub

    '从所有类型集合中初始化
    Public Sub InitTreeNodeChecked(ByVal allType As Collection)
        ' Modifies the caller's collection: ids matched in the document tree are removed, so they
        ' are not looked up again in the part tree, and afterwards it holds only ids neither tree
        ' contains.
        Dim i As Integer
        Dim tmpTreeNode() As TreeNode

        ' Counts down because Remove shifts later items to lower indexes; going backwards keeps
        ' the indexes not yet visited valid, e.g. removing item 3 of 5 leaves items 1 and 2 in
        ' place.
        i = allType.Count
        '开始枚举
        While i >= 1
            tmpTreeNode = Me.TreeViewDocType.Nodes.Find(allType.Item(i).ToString, True)
            If tmpTreeNode.Length > 0 Then
                tmpTreeNode(0).Checked = True
                allType.Remove(i)
            End If
            i = i - 1
        End While

        '开始枚举
        i = allType.Count
        While i >= 1
            tmpTreeNode = Me.TreeViewPartType.Nodes.Find(allType.Item(i).ToString, True)
            If tmpTreeNode.Length > 0 Then
                tmpTreeNode(0).Checked = True
                allType.Remove(i)
            End If
            i = i - 1
        End While

    End Sub

    Public Function GetCheckedDocType() As Collection
        ' Both Get methods build a fresh collection on each call.
        GetCheckedDocType = CallRecursive(TreeViewDocType)
    End Function

    Public Function GetCheckedPartType() As Collection
        GetCheckedPartType = CallRecursive(TreeViewPartType)
    End Function

    Public Function GetCheckedAllType() As Collection
        GetCheckedAllType = CallRecursive
    End Function

    Public Sub InitControl()
        InitDocType()

        ' Without parts the part tab is removed and its tree stays empty, so GetCheckedPartType
        ' returns an empty collection.
        If g_FunctionConfig.HasPart Then
            InitPartType()
        Else
            Me.TabControlRight.TabPages.Remove(Me.TabPagePartType)
        End If

    End Sub

    Public Sub InitControl(ByVal showAttachmentType As Boolean)
        ' The flag must be set before building, because InitDocType reads it while adding root
        ' nodes.
        Me.IsShowAttachmentType = showAttachmentType
        InitControl()
    End Sub
#End Region

End Class

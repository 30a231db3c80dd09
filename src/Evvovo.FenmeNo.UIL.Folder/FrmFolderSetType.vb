' Binds document types and, where parts are enabled, part types to folders. On load the caller's
' root folder node goes into the folder tree, and both type trees are filled recursively from
' global lookups. Then a left click on the first folder node is simulated so that folder's current
' bindings show at once. Each folder click clears both type trees and re-checks the types stored
' for that folder ID. Confirming collects the checked node names from all three trees and saves
' them in one call.
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.RightClass
Public Class FrmFolderSetType

    ''' <summary>
    ''' Must be assigned before the form loads, because InitFolder adds this node itself and the
    ''' Load handler reads Nodes(0) of the folder tree.
    ''' </summary>
    Public rootTreeNode As TreeNode
    Public RootId As Int32
    Public RootName As String
    Public FolderType As Int32
    Public IsManager As Boolean
    Private Const VROOT = "rtEnterprise"
    Private initializePerson As Boolean

    Private Sub FrmSetFolderRight_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        Me.Cursor = Cursors.WaitCursor
        InitFolder()
        InitDocType()

        ' When parts are off, the part tree stays empty, so its collection is empty on save and
        ' folder clicks find no part nodes.
        If Define.g_FunctionConfig.HasPart Then
            InitPartType()
        Else
            TabControlRight.TabPages.Remove(TabPagePartType)
        End If

        ' Passing a synthetic left click reuses the click handler to load the root folder's
        ' bindings. This needs InitFolder to have added at least one node.
        TreeViewFolder_NodeMouseClick(sender, New TreeNodeMouseClickEventArgs(Me.TreeViewFolder.Nodes(0), Windows.Forms.MouseButtons.Left, 1, 0, 0))
        Me.Cursor = Cursors.Default

    End Sub

    '2007/1/18
    '以下为适应国际化
    Private Sub InitText()
        ' Resource keys are looked up at run time. The "(F)" and "(B)" suffixes on the radio
        ' buttons are appended literally.
        CheckBoxSelectChildTreeNode.Text = ResourceComm.GetResourceInfoReplace("C_cpdmsametimessdm")
        TabPageDocType.Text = ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_type")
        TabPagePartType.Text = ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_type")
        ButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        ButtonOk.Text = ResourceComm.GetResourceInfo("M_effect")
        ImageList1.Images.SetKeyName(0, ResourceComm.GetResourceInfo("M_role") & ".ico")
        ImageList1.Images.SetKeyName(1, ResourceComm.GetResourceInfo("M_staff") & ".ico")
        ImageList1.Images.SetKeyName(2, ResourceComm.GetResourceInfo("M_org") & ".ico")
        RBDocDelAll.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        RBDocALL.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        RBPartDelALL.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        RBPartALL.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        Me.Text = ResourceComm.GetResourceInfo("T_objclabindset")
    End Sub

#Region "文档类型"
    '加载目录树
    Private Sub InitFolder()
        ' A root without subfolders starts checked, so pressing Ok saves for it without any click
        ' in the tree.
        TreeViewFolder.Nodes.Add(Me.rootTreeNode)
        If Me.rootTreeNode.Nodes.Count = 0 Then
            Me.rootTreeNode.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Each Checked assignment raises the owning tree's AfterCheck handler. Only the direct
    ''' children honour OnlyLeafNode, because the recursive call uses the default False, so deeper
    ''' levels are set whatever their child count.
    ''' </summary>
    Private Sub SetNodesChecked(ByVal currentNode As TreeNode, ByVal [checked] As Boolean, Optional ByVal OnlyLeafNode As Boolean = False)
        '是否只选叶子节点
        Try
            Dim subNode As TreeNode
            For Each subNode In currentNode.Nodes

                If OnlyLeafNode Then
                    If subNode.Nodes.Count = 0 Then
                        subNode.Checked = [checked]
                    End If
                Else
                    subNode.Checked = [checked]
                End If
                SetNodesChecked(subNode, [checked])
            Next
        Catch ex As Exception
            ' An exception stops only the loop at this level. It is shown and not rethrown, so
            ' callers carry on.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        SetFolderDocType()
    End Sub

    Private Sub SetFolderDocType()
        Dim objFolderDocType = New FolderDocType()
        Try
            Dim TreeViewFolderSet As Collection = CallRecursive(TreeViewFolder)
            ' With no folder checked, only a prompt is shown and nothing is saved.
            If TreeViewFolderSet.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_selereqset") & UilFolderCommFunc.TiTleKeyword & "。", MsgBoxStyle.Information)
            Else
                Dim TreeViewDocType As Collection = CallRecursive(TvDocType)
                Dim TreeViewPartType As Collection = CallRecursive(TvPartType)
                ' Each type collection holds the IDs that InitDocType and InitPartType used as
                ' node keys. Only leaves can be in them, since TvDocType_AfterCheck unchecks any
                ' parent node.
                objFolderDocType.SaveFolderType(TreeViewFolderSet, TreeViewDocType, TreeViewPartType)

                MsgBox(UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_bindobjtypecom"), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_bindobjtypesetfail") & ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks every root node in pre-order and collects the Name of each checked node. For a checked
    ''' A with children B checked and C unchecked, the result is "A", "B".
    ''' </summary>
    Private Function CallRecursive(ByVal treeView As TreeView) As Collection
        Dim objCol As New Collection
        Dim Node As TreeNode
        For Each Node In treeView.Nodes()
            RecordCheckNodes(Node, objCol)
        Next
        CallRecursive = objCol
    End Function

    Private Sub RecordCheckNodes(ByVal treeNode As TreeNode, ByVal objCol As Collection)
        Dim subNode As TreeNode
        If treeNode.Checked Then
            objCol.Add(treeNode.Name)
        End If
        For Each subNode In treeNode.Nodes
            RecordCheckNodes(subNode, objCol)
        Next
    End Sub
    ''' <summary>
    ''' With the cascade box ticked, a node's new state is pushed to all of its descendants.
    ''' Begin/EndUpdate hold back redraws while many nodes change.
    ''' </summary>
    Private Sub TreeViewFolder_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewFolder.AfterCheck
        Me.TreeViewFolder.SelectedNode = e.Node
        If CheckBoxSelectChildTreeNode.Checked Then
            TreeViewFolder.BeginUpdate()
            If e.Node.Checked Then
                SetNodesChecked(e.Node, True)
            Else
                SetNodesChecked(e.Node, False)
            End If
            TreeViewFolder.EndUpdate()
        End If
    End Sub

    Private Sub TreeViewFolder_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewFolder.NodeMouseClick
        Dim intFolderId As Int32
        Dim i As Int32
        Dim nodes() As TreeNode
        Dim objFolderType As FolderDocType
        Dim objCol As Collection
        Dim objPartCol As Collection
        ' Mid is 1-based, so the ID is read from the eighth character onward. For example, a
        ' seven-character prefix followed by "42" yields 42. CInt throws if that tail is not
        ' numeric.
        intFolderId = CInt(Mid(e.Node.Name, 8))
        objFolderType = New FolderDocType
        '取消所有文档类型选定
        Dim node, partnode As TreeNode
        ' Both type trees are cleared first, so the previous folder's bindings do not linger.
        ' Unchecking never triggers the type trees' AfterCheck logic.
        For Each node In TvDocType.Nodes
            node.Checked = False
            SetNodesChecked(node, False)
        Next
        For Each partnode In TvPartType.Nodes
            partnode.Checked = False
            SetNodesChecked(partnode, False)
        Next
        ' "doc" and "PartMaster" select which binding list GetFolderType returns. Each returned ID
        ' is searched through all levels, and only the first match is checked. IDs with no
        ' matching node are skipped silently, and a match that has children is unchecked again by
        ' TvDocType_AfterCheck.
        objCol = objFolderType.GetFolderType(intFolderId, "doc")
        For i = 1 To objCol.Count
            nodes = Me.TvDocType.Nodes.Find(objCol(i).ToString, True)
            If nodes.Length > 0 Then
                nodes(0).Checked = True
            End If
        Next
        objPartCol = objFolderType.GetFolderType(intFolderId, "PartMaster")
        For i = 1 To objPartCol.Count
            nodes = Me.TvPartType.Nodes.Find(objPartCol(i).ToString, True)
            If nodes.Length > 0 Then
                nodes(0).Checked = True
            End If
        Next
    End Sub
#End Region


#Region "文档"
    '装入文档类型
    Private Sub InitDocType()
        Dim objCol As Collection
        Dim i As Int32
        Dim arrDocType() As String
        Dim nd As TreeNode
        ' An empty parent ID asks for the top-level types. Each item is a string array: index 0 is
        ' the ID used as node key and saved value, 1 is the display text, and 2 goes into Tag.
        objCol = Define.g_DocType.GetDocType("")
        For i = 1 To objCol.Count
            arrDocType = objCol(i)
            nd = TvDocType.Nodes.Add(arrDocType(0), arrDocType(1))
            nd.Tag = arrDocType(2)
            LoopDocType(nd, arrDocType(0))
        Next
        If TvDocType.Nodes.Count > 0 Then
            TvDocType.Nodes(0).Expand()
        End If
    End Sub

    '装入文档子类型
    Private Sub LoopDocType(ByVal nodDoc As TreeNode, ByVal superdocId As String)
        Dim objCol As Collection
        Dim i As Int32
        Dim arrDocType() As String
        Dim nd As TreeNode
        objCol = Define.g_DocType.GetDocType(superdocId)
        For i = 1 To objCol.Count
            arrDocType = objCol(i)
            nd = nodDoc.Nodes.Add(arrDocType(0), arrDocType(1))
            nd.Tag = arrDocType(2)
            LoopDocType(nd, arrDocType(0))
        Next
        nodDoc.Expand()
    End Sub

    ''' <summary>
    ''' Shared by both type trees, so a node with children can never stay checked. Setting Checked
    ''' to False raises this event again, but the inner test then fails, so it does not loop.
    ''' </summary>
    Private Sub TvDocType_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvDocType.AfterCheck, TvPartType.AfterCheck
        If e.Node.Nodes.Count > 0 Then
            If e.Node.Checked Then
                e.Node.Checked = False
            End If
        End If
    End Sub
#End Region


#Region "零件类型"

    '装入零件类型
    Private Sub InitPartType()
        Dim objCol As Collection
        Dim i As Int32
        Dim arrPartType() As String
        Dim nd As TreeNode
        ' Same layout as InitDocType, but only index 0 (key) and index 1 (text) of each item are
        ' used. No Tag is set.
        objCol = Define.g_PartTypeProcess.GetSubPartType("")
        For i = 1 To objCol.Count
            arrPartType = objCol(i)
            nd = TvPartType.Nodes.Add(arrPartType(0), arrPartType(1))
            LoopPartType(nd, arrPartType(0))
        Next
        If TvPartType.Nodes.Count > 0 Then
            TvPartType.Nodes(0).Expand()
        End If
    End Sub

    '装入零件子类型
    Private Sub LoopPartType(ByVal nodPart As TreeNode, ByVal superPartId As String)
        Dim objCol As Collection
        Dim i As Int32
        Dim arrPartType() As String
        Dim nd As TreeNode
        objCol = Define.g_PartTypeProcess.GetSubPartType(superPartId)
        For i = 1 To objCol.Count
            arrPartType = objCol(i)
            nd = nodPart.Nodes.Add(arrPartType(0), arrPartType(1))
            LoopPartType(nd, arrPartType(0))
        Next
        nodPart.Expand()
    End Sub

#End Region

#Region "按钮事件"

    '授权全选
    Private Sub RBDocALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBDocALL.CheckedChanged
        ' Acts only when this button becomes selected, not when it is deselected. Clicking it
        ' again while already selected does nothing, because CheckedChanged does not fire.
        ' Top-level leaves are checked directly, and branches go through SetNodesChecked in
        ' leaf-only mode.
        Dim subNode As TreeNode
        If RBDocALL.Checked Then
            For Each subNode In TvDocType.Nodes
                If subNode.Nodes.Count = 0 Then
                    subNode.Checked = True
                Else
                    SetNodesChecked(subNode, True, True)
                End If
            Next
        End If
    End Sub

    '文档权限全取消
    Private Sub RBDocDelAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBDocDelAll.CheckedChanged
        ' Clears every document type node at every depth.
        Dim subNode As TreeNode
        If RBDocDelAll.Checked = True Then
            For Each subNode In TvDocType.Nodes
                subNode.Checked = False
                SetNodesChecked(subNode, False)
            Next
        End If

    End Sub

    '零件权限全取消
    Private Sub RBPartDelALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBPartDelALL.CheckedChanged
        ' Same clearing as RBDocDelAll, applied to the part type tree.
        Dim subNode As TreeNode
        If RBPartDelALL.Checked = True Then
            For Each subNode In TvPartType.Nodes
                subNode.Checked = False
                SetNodesChecked(subNode, False)
            Next
        End If
    End Sub

    '零件授权全选
    Private Sub RBPartALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBPartALL.CheckedChanged
        ' Same leaf-only selection as RBDocALL, applied to the part type tree.
        Dim subNode As TreeNode
        If RBPartALL.Checked Then
            For Each subNode In TvPartType.Nodes
                If subNode.Nodes.Count = 0 Then
                    subNode.Checked = True
                Else
                    SetNodesChecked(subNode, True, True)
                End If
            Next
        End If
    End Sub
#End Region
End Class

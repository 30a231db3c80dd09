' Handles the folder tree's context-menu actions: deleting a folder inside a database transaction,
' remembering a folder to copy and pasting it under the target node by recreating it recursively,
' and opening compare, structure, related-document and workflow views for the focused list row.
' Copy and paste share the field strCopyFolder, which the copy handler fills and the paste handler
' reads. Paste uses xNode as its target and ends by calling the refresh handler. The folder
' handlers read the folder id from a node name, starting at its eighth character. Delete, paste,
' compare and structure first check rights before changing data or opening a view.
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.DEL

Imports Evvovo.FenmeNo
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Folder.FolderDocType
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.UIL.Folder.UilFolderCommFunc
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Document.PdmDocFactories
Imports Evvovo.FenmeNo.BRL.Folder.PDMFolder
Imports Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowDefine
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Part.PdmPartFactories


Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "文件夹处理"

    ''' <summary>
    ''' 删除文件夹
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteFolder()
        Dim objName, objTag, strOption, strErrData As String
        Dim iObjId As Integer
        Dim bHasSub As Boolean
        objName = tvFolder.SelectedNode.Text
        objTag = tvFolder.SelectedNode.Name
        ' Mid takes everything from the eighth character to the end, and CInt turns that tail into
        ' the folder id.
        iObjId = CInt(Mid(objTag, 8))

        ' VB And does not short-circuit, so IsHasRight runs even for managers, but m_IsManager =
        ' True makes the whole condition False and skips the check.
        If Not m_IsManager And Not IsHasRight(iObjId, 32) Then
            MsgBox(ResourceComm.GetResourceInfo("M_notdelete") + TiTleKeyword + ResourceComm.GetResourceInfo("M_authoopinval"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' A non-manager also needs right 8, unless IsNullFolder is True for the folder, in which
        ' case right 32 alone is enough.
        If Not m_IsManager And Not IsHasRight(iObjId, 8) And Not pdmFolder.IsNullFolder(iObjId) Then
            MsgBox(ResourceComm.GetResourceInfo("M_notdelete") + TiTleKeyword + ResourceComm.GetResourceInfo("M_objauthoopinval"), MsgBoxStyle.Information)
            Exit Sub
        End If

        bHasSub = pdmFolder.IsHasSubFolder(iObjId)
        ' A DeleteFolderSet value of "2" blocks deleting a folder that still has subfolders. Any
        ' other value lets the delete go ahead.
        strOption = GetUserOption("system", "system", "DeleteFolderSet")

        If strOption = "2" And bHasSub = True Then
            MsgBox("系统设置存在子目录不允许删除父目录，当前删除目录还存在子目录，请检查。", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Answering No exits before any transaction is started.
        If MsgBoxResult.No = MsgBox(ResourceComm.GetResourceInfo("M_thisopwilldel") + TiTleKeyword + "、" + ResourceComm.GetResourceInfo("M_amongsub") + TiTleKeyword + "，" + ResourceComm.GetResourceInfo("M_reach") + TiTleKeyword + ResourceComm.GetResourceInfo("M_confrunopinobj"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) Then
            Exit Sub
        Else
            Try
                ' DeleteFolder runs between StartTransTasks and ExecuteTransTasks. A False result
                ' cancels the pending tasks. ExecuteTransTasks reports failure as a non-empty
                ' string rather than by throwing.
                DEL.Common.AccessDatabase.StartTransTasks()
                If pdmFolder.DeleteFolder(iObjId) = False Then
                    DEL.Common.AccessDatabase.CancelTransTasks()
                    MsgBox(ResourceComm.GetResourceInfo("C_delete") + TiTleKeyword + ResourceComm.GetResourceInfo("M_fail") + "。", MsgBoxStyle.Information)
                    Exit Sub
                End If
                strErrData = DEL.Common.AccessDatabase.ExecuteTransTasks()
                ' When the error text is not empty, the message is shown and the tree is left
                ' unchanged.
                If strErrData <> "" Then
                    MsgBox(ResourceComm.GetResourceInfo("C_delete") + TiTleKeyword + ResourceComm.GetResourceInfo("M_deldeliverfail") + strErrData, MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' The tree is changed only after ExecuteTransTasks returns an empty string, so a
                ' failed delete leaves the node in place.
                tvFolder.Nodes.Remove(tvFolder.SelectedNode) '文件夹树
                tvlFolder.Nodes.Clear()
                '保存日志
                SaveToLog(iObjId, objName, TiTleKeyword, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete") & TiTleKeyword, True, "")

                MsgBox(ResourceComm.GetResourceInfo("C_delete") + TiTleKeyword + ResourceComm.GetResourceInfo("M_sucess") + "。", MsgBoxStyle.Information)

            Catch ex As Exception
                ' This catches any exception, including one from the tree, log or message calls
                ' after the commit, and reports it through Err.Description.
                DEL.Common.AccessDatabase.CancelTransTasks()
                MsgBox(ResourceComm.GetResourceInfo("C_delete") + TiTleKeyword + ResourceComm.GetResourceInfo("M_ErrErrReason") & Err.Description, MsgBoxStyle.Information)
            End Try
        End If

    End Sub

    Private Sub ToolStripMenuItemRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRefresh.Click
        Dim xSelectedNode As TreeNode

        xSelectedNode = tvFolder.SelectedNode
        ' Uses the same id extraction as DeleteFolder. The paste handler also calls this handler
        ' after a successful copy.
        Dim iFolderId As Integer = CInt(Mid(xSelectedNode.Name, 8))
        BaseRefreshFolderTree(iFolderId, xSelectedNode, m_FolderType, ImageList1)
    End Sub

    '复制文件夹处理

    Private Sub ToolStripMenuItemCopyFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopyFolder.Click

        ' Only the node name is stored. Nothing changes in the database until paste, which reads
        ' the id back from this name.
        If tvFolder.SelectedNode IsNot Nothing Then
            strCopyFolder = tvFolder.SelectedNode.Name
        End If

    End Sub

    Private Sub ToolStripMenuItemPasteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemPasteFolder.Click
        ' An empty strCopyFolder means the copy item was never used.
        If strCopyFolder = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_nocopycont"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The target is xNode, not tvFolder.SelectedNode. Both ids come from the same
        ' eighth-character Mid.
        Dim superId As Integer = CInt(Mid(xNode.Name, 8))
        Dim copyFolderId As Integer = CInt(Mid(strCopyFolder, 8))

        Dim folderName As String
        Dim tempSpaceNode As TreeNode

        '不允许同文件夹中复制
        If xNode.Name = strCopyFolder Then
            ' Pasting a folder onto itself is rejected before any ancestor check.
            MsgBox(ResourceComm.GetResourceInfo("M_target") + TiTleKeyword + ResourceComm.GetResourceInfo("M_andsource") + TiTleKeyword + ResourceComm.GetResourceInfo("M_sameopinval"), MsgBoxStyle.Information)
            Exit Sub
        Else

            '不允许父文件夹复制到子文件夹
            tempSpaceNode = xNode
            ' Climbs from the target through each parent up to the root. If the source folder is
            ' found, the paste is rejected, so a folder is never copied into its own subtree.
            Do While Not (tempSpaceNode.Parent Is Nothing)
                tempSpaceNode = tempSpaceNode.Parent
                If tempSpaceNode.Name = strCopyFolder Then
                    MsgBox(ResourceComm.GetResourceInfo("M_target") + TiTleKeyword + ResourceComm.GetResourceInfo("M_issource") + TiTleKeyword + ResourceComm.GetResourceInfo("M_ofsub") + TiTleKeyword + "，" + ResourceComm.GetResourceInfo("M_opinval"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Loop
        End If

        ' The source may have been deleted since it was copied, so its id is checked again here.
        If Not pdmFolder.IsFolderExist2(copyFolderId) Then
            MsgBox(ResourceComm.GetResourceInfo("M_source") + TiTleKeyword + ResourceComm.GetResourceInfo("M_notexistopinval"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '只有创建权限才能复制到该目录
        If Not IsHasRight(superId, 64) Then
            ' Right 64 on the target is required with no manager exemption, unlike in
            ' DeleteFolder.
            MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") + TiTleKeyword + ResourceComm.GetResourceInfo("M_undercreate") + TiTleKeyword + ResourceComm.GetResourceInfo("M_authoopinval"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The copy's name comes from the source node's text. If the source node is not found in
        ' tvFolder, the paste ends without a message.
        Dim fNode() As TreeNode = tvFolder.Nodes.Find(strCopyFolder, True)
        If fNode.Length > 0 Then
            folderName = fNode(0).Text
            ' While a folder with that name already exists under superId, the M_copies text is
            ' prepended again. A name that clashes twice therefore gets the prefix twice.
            Do While pdmFolder.IsFolderExist(superId, folderName, -1)
                folderName = ResourceComm.GetResourceInfo("M_copies") & folderName
            Loop
        Else
            Exit Sub
        End If

        Dim parentFolderType As Integer
        Dim ppId As String, copyFolderType As Integer

        '得到被复制文件夹类型
        copyFolderType = New Evvovo.FenmeNo.BRL.Folder.PDMFolder().GetFolderType(copyFolderId)
        ' Only for folder type 0 is the target node's Tag passed as productFolderId. Any other
        ' type passes an empty string.
        ppId = ""
        parentFolderType = copyFolderType
        If parentFolderType = 0 Then
            ppId = xNode.Tag
        End If

        ' The tree is refreshed only on True. The log entry that follows is written either way,
        ' using the possibly prefixed name.
        If LoopCopyFolder(superId, copyFolderId, folderName, parentFolderType, ppId) Then
            ToolStripMenuItemRefresh_Click(sender, e)
        End If

        '保存日志
        SaveToLog(superId, folderName, "数据目录", g_PdmSystem.CurUser, "粘贴数据目录", True, "")

    End Sub

    '循环复制文件夹
    '参数：目标文件夹ID、要拷贝文件夹ID、拷贝文件夹名、文件夹类型、产品文件夹
    Private Function LoopCopyFolder(ByVal superId As Integer, ByVal copyFolderId As Integer, _
    ByVal copyFolderName As String, ByVal folderType As Integer, ByVal productFolderId As String) As Boolean

        ' LoopCopyFolder creates a copy of copyFolderId under superId with the source's properties
        ' and doc types. When CopyFolderSet is "1", it calls itself for each subfolder with the
        ' new folder as parent.
        Dim t_SubFolderTable As Collection
        Dim t_subFolderInfo(3) As String
        Dim strCopyFolderSet As String
        Dim t_newFolderId As Integer
        Dim t_ProCls As PdmDocFactories

        Dim j As Integer  ' 循环变量
        Dim newFolderId As Integer ' 定位下层文件夹ID

        Dim blnResult As Boolean = False
        Dim t_folderDocType As Evvovo.FenmeNo.BRL.Folder.FolderDocType

        t_ProCls = New PdmDocFactories()
        ' The property class depends on the type: 0 gives "Folder", and type 3, for example, gives
        ' "ProductFolder__3".
        If folderType = 0 Then
            t_ProCls.ClsId = "Folder"
        Else
            t_ProCls.ClsId = "ProductFolder__" & folderType
        End If

        t_ProCls.ClassprosInitialize("")
        ' Loads the source folder's property values. Creation time and creator are then
        ' overwritten so the copy is stamped with the current time and user.
        t_ProCls.GetObjWhere("folder_id=" & copyFolderId, False)

        t_ProCls("Create_Time").Value = DEL.Common.DelCommFunc.DatNow()
        t_ProCls("creator").Value = g_PdmSystem.CurUser

        ' Creates the new folder from the loaded properties. Its id feeds CopyFolderType, and the
        ' recursion uses it as the parent id.
        t_newFolderId = pdmFolder.CreateFolder(copyFolderName, superId, folderType, productFolderId, False, t_ProCls, "2", copyFolderId)

        t_folderDocType = New FolderDocType
        t_folderDocType.CopyFolderType(copyFolderId, t_newFolderId)

        '判断是否复制子目录
        strCopyFolderSet = GetUserOption("system", "system", "CopyFolderSet")
        If strCopyFolderSet = "1" Then

            '按被复制文件夹ID取子目录
            t_SubFolderTable = pdmFolder.GetSubFolder(copyFolderId)
            ' Each Collection item is a string array holding the subfolder id at index 0, its name
            ' at 1 and its type at 2. The Collection is 1-based, and an empty one skips the loop.
            For j = 1 To t_SubFolderTable.Count
                t_subFolderInfo = CType(t_SubFolderTable.Item(j), String())
                ' Under a type 1 folder, the new folder's id becomes the children's
                ' productFolderId. For example, a new id of 500 passes "500" down. Other types
                ' pass the inherited value down unchanged.
                If folderType = 1 Then
                    LoopCopyFolder(t_newFolderId, CInt(t_subFolderInfo(0)), t_subFolderInfo(1), CInt(t_subFolderInfo(2)), t_newFolderId.ToString)
                Else
                    LoopCopyFolder(t_newFolderId, CInt(t_subFolderInfo(0)), t_subFolderInfo(1), CInt(t_subFolderInfo(2)), productFolderId)
                End If
            Next
        End If
        ' The result is True whenever no exception occurs, and the recursive calls' results are
        ' not checked.
        blnResult = True
        Return blnResult

    End Function

#End Region

#Region "视图操作"

    '视图操作
    Private Sub ToolStripMenuItemObjCompareView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjCompareView.Click
        ' The keyId column holds the object id and column 1 the version, which is converted
        ' implicitly to Int32.
        Dim strObjectId As String = currentTreeList.FocusedNode.Item(keyId).ToString '当前操作对象ID
        Dim strClassId As String       '当前操作对象类别ID
        Dim iVersion As Int32               '当前操作对象版本号
        '获取变量的值
        iVersion = currentTreeList.FocusedNode.Item(1).ToString

        ' In tvlSearchResult the Tag holds parts joined by "<$$>", and the class id is the second
        ' part. Other lists store the class id directly in the Tag.
        If currentTreeList.Name = "tvlSearchResult" Then
            strClassId = Split(currentTreeList.FocusedNode.Tag, "<$$>")(1)
        Else
            strClassId = currentTreeList.FocusedNode.Tag
        End If
        ' Lowercase "partmaster" is changed to "PartMaster" before the rights check.
        If strClassId = "partmaster" Then
            strClassId = "PartMaster"
        End If

        ' Right code 2 on this object, folder and version decides whether the compared view opens.
        If g_RightClass.IfHasObjRight2(strClassId, strObjectId, 2, curFolderId, iVersion) Then
            View.PDMView.ComparedView(strObjectId, strClassId, iVersion, 1)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
        End If

    End Sub


    '查看文档结构
    Private Sub ToolStripMenuItemObjStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjStructure.Click


        Dim strObjectId As String = currentTreeList.FocusedNode.Item(keyId).ToString '当前操作对象ID
        Dim strObjNum As String = currentTreeList.FocusedNode.Item(0).ToString     '当前操作对象编号
        Dim iVersion As Int32 = currentTreeList.FocusedNode.Item(1).ToString       '当前操作对象版本号

        ' The check always uses the "PartMaster" class, whatever the row's Tag holds.
        If g_RightClass.IfHasObjRight2("PartMaster", strObjectId, 2, curFolderId, iVersion) Then
            Part.UilPartCommFunc.ViewPS(0, strObjectId, iVersion, True, Me.MdiParent, False)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_notpermtoviewps"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ToolStripMenuItemObjSysDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjSysDoc.Click
        Dim strDocId As String = currentTreeList.FocusedNode.Item(keyId).ToString
        Dim strDocNum As String = currentTreeList.FocusedNode.Item(0).ToString

        Dim FrmSD As FrmRelationDocs
        Dim code As String
        ' The class code comes from the Tag in the same way as in the compare view. Then a modal
        ' related-documents dialog opens for that id and code.
        If currentTreeList.Name = "tvlSearchResult" Then
            code = Split(currentTreeList.FocusedNode.Tag, "<$$>")(1)
        Else
            code = currentTreeList.FocusedNode.Tag
        End If

        FrmSD = New FrmRelationDocs
        FrmSD.Id = strDocId
        FrmSD.DocTypeId = code
        FrmSD.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItemObjWkf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjWkf.Click
        Dim strDocId As String = currentTreeList.FocusedNode.Item(keyId).ToString
        Dim strDocNum As String = currentTreeList.FocusedNode.Item(0).ToString
        Dim iVersion As Integer = currentTreeList.FocusedNode.Item(1).ToString
        Dim strDocName As String = currentTreeList.FocusedNode.Item(2).ToString

        Dim code As String
        If currentTreeList.Name = "tvlSearchResult" Then
            code = Split(currentTreeList.FocusedNode.Tag, "<$$>")(1)
        Else
            code = currentTreeList.FocusedNode.Tag
        End If

        ' The workflow is looked up by the name in column 2, the object id and the version. An
        ' empty result means there is no related instance.
        Dim workFlowId As String = BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowId(strDocName, strDocId, iVersion)
        If workFlowId = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_objnorelproins"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The view receives a delegate so it can call UilDocCommFunc.MarkDoc.
        Dim d As New Evvovo.FenmeNo.UIL.WorkFlow.FrmBrowser.MarkDocDelegate(AddressOf UilDocCommFunc.MarkDoc)

        Evvovo.FenmeNo.UIL.WorkFlow.WorkFlowEditor.WorkFlowInstanceView(workFlowId, d, code, strDocId)
    End Sub

#End Region


End Class

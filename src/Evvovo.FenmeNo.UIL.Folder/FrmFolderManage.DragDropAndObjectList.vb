' Handles the folder tree (tvFolder) and the object list beside it. Dropping selected list rows
' onto a tree node moves them into that folder, after checking rights and the folder's allowed
' types. Folder moves rebuild the tree via MoveFolderUpdate; any problems are gathered into one
' message, and a synthetic click then re-selects the target. FillTvl rebuilds the list, the status
' text and the type tabs for a folder. The click handlers set up the tree's context menu, and the
' double-click handler routes to open or view by class.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.DataImportExport
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class FrmFolderManage
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "拖放处理"
	''' <summary>
	''' Each selected list row is copied into a five-string array before the drop point is resolved,
	''' so a drop outside any node still builds the list but then exits with no effect.
	''' </summary>
	Private Sub tvFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragDrop
		Dim arrItems As New Collection
		Dim node As TreeNode = Nothing
		Dim objModuleId As Integer
		Dim blnSourceExplorer As Boolean = False
		Dim checkinFiles() As String
		Dim nodeTreeList As DevExpress.XtraTreeList.Nodes.TreeListNode
		Dim strNodes2() As String
		For Each nodeTreeList In currentTreeList.Selection
			Select Case nodeTreeList(keyClsId).ToString
				Case "Folder", "ProductFolder"
					' Folder rows take element 4 from column 3 and other rows take it from column
					' 1; elements 0 to 3 (name, class id, type, id) are the same for both.
					strNodes2 = New String() {nodeTreeList(0).ToString, nodeTreeList(keyClsId).ToString, nodeTreeList(2).ToString, nodeTreeList(keyId).ToString, nodeTreeList(3).ToString}
				Case Else
					strNodes2 = New String() {nodeTreeList(0).ToString, nodeTreeList(keyClsId).ToString, nodeTreeList(2).ToString, nodeTreeList(keyId).ToString, nodeTreeList(1).ToString}
			End Select
			arrItems.Add(strNodes2, Nothing, Nothing, Nothing)
		Next
		Dim p As Point = New Point(e.X, e.Y)
		p = tvFolder.PointToClient(p)
		node = tvFolder.GetNodeAt(p)
		If node Is Nothing Then Exit Sub
		' Tree node names carry a seven-character prefix before the id, so for "folder_123" Mid
		' from position 8 gives 123.
		objModuleId = CInt(Mid(node.Name, 8))
		'权限控制
		If Not m_IsManager And (Not UilCommFunc.IsHasRight(objModuleId, PDMRight.Insert)) Then
			MsgBox(ResourceComm.GetResourceInfo("M_notcreate") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_authoopinval"), MsgBoxStyle.Information)
			Exit Sub
		End If
		'目录之间拖放,源目录需有删除权限
		If (Not blnSourceExplorer) Then
			If (Not UilCommFunc.IsHasRight(curFolderId, PDMRight.DelFromRight)) Then
				MsgBox(ResourceComm.GetResourceInfo("M_notfromsource") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_delobjautho"), MsgBoxStyle.Information)
				Exit Sub
			End If
		End If
		If Not UilCommFunc.IsHasRight(objModuleId, PDMRight.Relate) Then
			MsgBox(ResourceComm.GetResourceInfo("M_donthavatarget") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_relobjautho"), MsgBoxStyle.Information)
			Exit Sub
		End If
		If blnSourceExplorer Then
			Dim importSet As New FrmImportSet
			With importSet
				.ImportType = 0
				.FolderId = objModuleId
				.IsDragDrop = True
				.ShowDialog()
				If .DialogResult = DialogResult.OK Then
					'进入读取数据阶段
					Dim tp As New TaskProgress
					tp.title = ResourceComm.GetResourceInfo("M_dataRead")
					tp.BeginProgress()

					Dim oForm As New FrmImport
					With oForm
						.ImportFile = checkinFiles
						.ImportType = 0
						.ClsId = importSet.ClsId
						.ClsName = importSet.ClsName
						.ClsType = importSet.ClsType
						.FolderId = objModuleId
						.IDCreateMode = importSet.IDCreateMode
						.IsCreateFolder = importSet.IsCreateFolder
					End With
					importSet.Dispose()
					UilCommFunc.OpenMdiChild(oForm, Me.MdiParent)
					tp.EndProgress()

					tvFolder.SelectedNode = node
					curFolderId = objModuleId
				End If
			End With
		Else
			'提示信息
			Dim moveFailMsg As String = String.Empty
			Dim typeRejectMsg As String = String.Empty
			Dim folderMoveMsg As String = String.Empty		  '移动失败提示信息
			Dim strMsg As String
			'要考虑三种情况：零件和零件关联、零件和文档关联、文档和文档关联
			'查询得到目标目录的文档类别和零件类别

			'要加载目标目录类型限制
			Dim docTypeConfig As New Evvovo.FenmeNo.BRL.Folder.FolderDocType
			' Collection.Contains looks up keys, so these collections must be keyed by part type
			' name and document class id respectively.
			Dim colDocType As Collection = docTypeConfig.GetFolderType(objModuleId, "doc")
			Dim colPartType As Collection = docTypeConfig.GetFolderType(objModuleId, "PartMaster")
			Dim i As Integer
			For i = 1 To arrItems.Count
				Dim arrObj As String() = CType(arrItems(i), String())
				' First pass: type filtering only. Part masters are checked by their type (element
				' 2) and documents by their class id (element 1); folders always pass. A rejected
				' row is added to typeRejectMsg and skipped entirely.
				Select Case LCase(arrObj(1))
					Case "folder", "productfolder"
					Case "partmaster"
						If Not colPartType.Contains(arrObj(2)) Then
							typeRejectMsg = typeRejectMsg & ControlChars.CrLf & ResourceComm.GetResourceInfo("C_object") & "【" & arrObj(0) & "】，" & ResourceComm.GetResourceInfo("C_type") & "【" & arrObj(2) & "】"
							Continue For
						End If
					Case Else
						If Not colDocType.Contains(arrObj(1)) Then
							typeRejectMsg = typeRejectMsg & ControlChars.CrLf & ResourceComm.GetResourceInfo("C_object") & "【" & arrObj(0) & "】，" & ResourceComm.GetResourceInfo("C_type") & "【" & Define.g_DocType.GetTypeName(arrObj(1)) & "】"
							Continue For
						End If
				End Select
				Select Case LCase(arrObj(1))
					Case "folder", "productfolder" '如果是移动目录，单独处理
						' Dropping a folder onto itself is refused.
						If CInt(arrObj(3)) = objModuleId Then
							' folderMoveMsg is overwritten rather than appended, so only the last
							' folder failure is reported.
							folderMoveMsg = "<" & arrObj(0) & ">移动失败：目标文件和源文件相同。"
							Continue For
						Else
							Dim strId As New Collection
							' If the dragged folder's id is found in the collection returned for
							' the target node, the move is refused as a drop into its own
							' subfolder. This prevents a folder from becoming its own ancestor.
							strId = GetAllSuperID(node)
							If strId.Contains(arrObj(3)) Then '目标文件夹是源文件夹的子文件夹
								folderMoveMsg = "<" & arrObj(0) & ">移动失败：目标文件夹是源文件夹的子文件夹。"
								Continue For
							Else
								' The server-side move runs and is logged before the tree is
								' changed locally by MoveFolderUpdate.
								pdmFolder.MoveFolder(CInt(arrObj(3)), objModuleId)
								BrlCommFunc.SaveToLog(arrObj(0), arrObj(0), arrObj(1), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_moveobj") & arrObj(0) & ResourceComm.GetResourceInfo("C_from") & UilFolderCommFunc.TiTleKeyword & "【" & curFolderId & "】" & ResourceComm.GetResourceInfo("C_to") & UilFolderCommFunc.TiTleKeyword & "【" & objModuleId & "】", True, "")
								MoveFolderUpdate(arrObj, node)
							End If
						End If

					Case Else
						' A False result lists the object under moveFailMsg; only successful moves
						' are logged.
						If pdmFolder.MoveObject(curFolderId, objModuleId, arrObj(3), arrObj(1)) Then
							BrlCommFunc.SaveToLog(arrObj(0), arrObj(0), arrObj(1), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_moveobj") & arrObj(0) & ResourceComm.GetResourceInfo("C_from") & UilFolderCommFunc.TiTleKeyword & "【" & curFolderId & "】" & ResourceComm.GetResourceInfo("C_to") & UilFolderCommFunc.TiTleKeyword & "【" & objModuleId & "】", True, "")
						Else
							moveFailMsg = moveFailMsg & ControlChars.CrLf & ResourceComm.GetResourceInfo("C_object") & "【" & arrObj(0) & "】，" & ResourceComm.GetResourceInfo("C_type") & "【" & arrObj(2) & "】"
						End If
				End Select
			Next

			' strMsg starts from the type-rejection block only when one exists; the move-failure
			' and folder messages are then each appended on a new line.
			If typeRejectMsg <> "" Then
				strMsg = ResourceComm.GetResourceInfo("M_objnobindtar") & UilFolderCommFunc.TiTleKeyword & "，" & ResourceComm.GetResourceInfo("M_notmovetar") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_under") & "：" & typeRejectMsg
			End If
			If moveFailMsg <> "" Then
				strMsg = strMsg & ControlChars.CrLf & ResourceComm.GetResourceInfo("M_followobjbectar") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_existnotmovetar") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_under") & "：" & moveFailMsg
			End If
			If folderMoveMsg <> "" Then
				strMsg = strMsg & ControlChars.CrLf & folderMoveMsg
			End If
			If strMsg <> "" Then
				MsgBox(strMsg, MsgBoxStyle.Information)
			End If
			' The target becomes the current folder, and a left-button click at the drop point
			' (already in client coordinates) is replayed through tvFolder_MouseClick so xNode and
			' the context-menu state match the new selection.
			tvFolder.SelectedNode = node
			curFolderId = objModuleId
			tvFolder_MouseClick(sender, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, p.X, p.Y, 1))
		End If

	End Sub
	''' <summary>
	''' Keeps the local tree in step with a folder move: the node keyed "folder_&lt;id&gt;" is
	''' removed and re-added under the new parent, and then the parent's subtree is refreshed.
	''' </summary>
	Private Sub MoveFolderUpdate(ByVal arrObj() As String, ByVal superNode As TreeNode)
		Dim objFolderId As Integer
		objFolderId = CInt(Mid(superNode.Name, 8))
		'移动目录例外，更新所在目录不更新，所移动目录之前如果有删除
		Dim relatenNodes() As TreeNode
		Dim strKey As String
		strKey = "folder_" & arrObj(3)
		' Find searches all levels; only the first match is removed, so keys are expected to be
		' unique in the tree.
		relatenNodes = tvFolder.Nodes.Find(strKey, True)
		If relatenNodes.Length > 0 AndAlso Not relatenNodes(0) Is Nothing Then
			tvFolder.Nodes.Remove(relatenNodes(0))
		End If
		' A case-insensitive "folder" class uses image 8 with selected image 7; any other class
		' gets the product-folder image. FillTvl and tvFolder_MouseClick later read that image
		' index to tell product folders apart.
		If LCase(arrObj(1)) = "folder" Then
			superNode.Nodes.Add(strKey, arrObj(0), 8, 7)
		Else
			superNode.Nodes.Add(strKey, arrObj(0), imageIndexProductFolder, imageIndexProductFolder)
		End If
		tvFolder.BeginUpdate()
		UilFolderCommFunc.BaseRefreshFolderTree(objFolderId, superNode, m_FolderType, ImageList1)
		' Only when the parent node's text is exactly this literal is the object list reloaded for
		' it as well.
		If superNode.Text = "数据目录" Then
			'如果是刷新的是数据目录
			FillTvl(objFolderId)
		End If
		tvFolder.EndUpdate()
	End Sub
	Private Sub tvFolder_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragEnter
		' Accepting whatever effect the source allows is what lets DragDrop fire at all; a None
		' effect would block the drop.
		e.Effect = e.AllowedEffect
	End Sub
#End Region

#Region "菜单操作"
	Private Sub tvFolder_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFolder.MouseClick
		' Any click selects the node under the cursor and clears the context menu, so a left click
		' or a click on empty space leaves no menu attached.
		xNode = tvFolder.GetNodeAt(e.X, e.Y)
		tvFolder.SelectedNode = xNode
		tvFolder.ContextMenuStrip = Nothing
		If xNode Is Nothing Then Exit Sub
		If e.Button = Windows.Forms.MouseButtons.Right Then
			' The first root node hides rename, delete, structure and copy. Save and its separator
			' appear there only for managers when the folder type is Approve.
			If (xNode.Name = tvFolder.Nodes.Item(0).Name) Then
				ToolStripMenuItemRenameFolder.Visible = False
				ToolStripMenuItemDeleteFolder.Visible = False
				ToolStripMenuItemSaveFolder.Visible = m_IsManager And (m_FolderType = PDMFolderType.Approve)
				ToolStripMenuItemStructure.Visible = False
				ToolStripMenuItemSep5.Visible = m_IsManager And (m_FolderType = PDMFolderType.Approve)
				ToolStripMenuItemCopyFolder.Visible = False
			Else
				'此节点为产品目录
				If xNode.ImageIndex = imageIndexProductFolder Then
					ToolStripMenuItemStructure.Visible = True
					ToolStripMenuItemSep5.Visible = True
				Else
					ToolStripMenuItemStructure.Visible = False
					ToolStripMenuItemSep5.Visible = False
				End If
				ToolStripMenuItemRenameFolder.Visible = True
				ToolStripMenuItemDeleteFolder.Visible = True
				ToolStripMenuItemSaveFolder.Visible = False
				ToolStripMenuItemCopyFolder.Visible = True
			End If
			tvFolder.ContextMenuStrip = ContextMenuStripFolder
		End If
	End Sub

	''' <summary>
	''' 显示状态栏文本
	''' </summary>
	''' <param name="showType">1：显示当前目录文件个数；2：显示搜索到的文件个数</param>
	''' <param name="rowsCount">文件个数</param>
	''' <remarks></remarks>
	Private Sub ToolStripStatusLabelShowText(ByVal showType As String, ByVal rowsCount As Integer)
		' Only "1" gives the folder-count wording; any other value gives the search-count wording.
		If showType = "1" Then
			ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_current") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_undercount") & CStr(rowsCount) & ResourceComm.GetResourceInfo("C_workspaceObject")
		Else
			ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_current") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_searchcount") & CStr(rowsCount) & ResourceComm.GetResourceInfo("C_workspaceObject")
		End If

	End Sub
	Private Sub ToolStripStatusLabelShowText()
		' Picks the wording from the name of the active list, so the search-result list must keep
		' the name "tvlSearchResult".
		If currentTreeList.Name = "tvlSearchResult" Then '如果是检索结果
			ToolStripStatusLabelShowText("2", currentTreeList.Nodes.Count)
		Else
			ToolStripStatusLabelShowText("1", currentTreeList.Nodes.Count)
		End If
	End Sub
	''' <summary>
	''' 加载目录中的办公文件
	''' </summary>
	''' <param name="folderId"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function FillTvl(ByVal folderId As Integer) As Integer
		Dim arrObj() As String
		Dim arrFiltered As Collection
		Dim sheet, columnTotal As Integer
		Dim blnOnlyFolder As Boolean
		Dim recordTotal As Integer = 0
		Dim imageIndex As Integer
		Dim objNode As TreeListNode
		Dim arr As New List(Of String)
		tvlFolder.Columns(0).SortOrder = SortOrder.Ascending
		' The list is cleared before the rights check, so a folder without View right leaves an
		' empty list, sets the status message and returns 0.
		tvlFolder.Nodes.Clear()
		' A folderId of -1 means the current folder.
		If folderId = -1 Then
			folderId = curFolderId
		End If
		'权限控制
		If Not UilCommFunc.IsHasRight(folderId, PDMRight.View) Then
			ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_current") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_noviewautho")
			Return recordTotal
		End If
		tvlFolder.BeginUnboundLoad()
		If m_isQueryFolder Then '如果是检索目录
			blnOnlyFolder = False
		Else
			blnOnlyFolder = True
		End If
		' Outside a query folder, the child nodes of the tree's selected node are listed first as
		' folder rows. This needs tvFolder.SelectedNode to be set.
		If blnOnlyFolder Then
			For Each node As TreeNode In tvFolder.SelectedNode.Nodes
				' Row arrays get imageIndexPartNoDocCheck slots and element 11 is written, so that
				' constant must be at least 12 for this to run.
				ReDim arrObj(imageIndexPartNoDocCheck - 1)
				arrObj(0) = node.Text
				arrObj(2) = "目录"
				arrObj(3) = node.Text
				arrObj(11) = node.Name.Substring(7)
				If node.ImageIndex = imageIndexProductFolder Then
					arrObj(9) = "ProductFolder"
					arrObj(8) = Evvovo.FenmeNo.BRL.Document.DocCommFunc.GetPrdCustomProperty(arrObj(11))
					imageIndex = imageIndexProductFolder
				Else
					arrObj(9) = "Folder"
					imageIndex = 8
				End If
				objNode = tvlFolder.AppendNode(arrObj, -1)
				objNode.Tag = arrObj(9)
				objNode.ImageIndex = imageIndex
				objNode.SelectImageIndex = objNode.ImageIndex
			Next
		End If
		'获取文档列表 
		Dim strType As String
		' A "PartDoc" query type is fetched as "PartMaster"; any other type is passed through
		' unchanged.
		strType = IIf(m_queryObjectType = "PartDoc", "PartMaster", m_queryObjectType).ToString
		'根据目录中对象类型 增加
		arrFiltered = pdmFolder.GetFolderObj(folderId, strType)
		' columnTotal counts every fetched row, including skipped product folders but not the
		' subfolder rows added above. For example, 3 subfolders plus 5 fetched rows, one of them a
		' skipped product folder, shows 5.
		columnTotal = arrFiltered.Count
		For sheet = 1 To arrFiltered.Count
			arrObj = CType(arrFiltered.Item(sheet), String())
			' A product-folder row is shown only if the selected tree node has a child keyed
			' "folder_<id>". Every other row adds its distinct "classId__type" pair for the tab
			' rebuild below.
			If arrObj(9) = "ProductFolder" Then
				If tvFolder.SelectedNode.Nodes("folder_" + arrObj(11)) Is Nothing Then
					Continue For
				End If
			Else
				Dim str As String = arrObj(9) & "__" & arrObj(2)
				If Not arr.Contains(str) Then
					arr.Add(str)
				End If
			End If
			objNode = tvlFolder.AppendNode(arrObj, -1)
			objNode.Tag = arrObj(9)
			' Part icons are chosen in three steps: element 10 ("1" or "0") selects the ST or
			' plain icon set, element 12 ("0" or "1") selects no-doc or with-doc, and element 6
			' matching the M_effect text selects the effective icon over the Check variant.
			' With-doc parts are also marked expandable. Other codes leave the default image.
			If LCase(arrObj(9)) = "partmaster" Then
				If arrObj(10) = "1" Then
					If arrObj(12) = "0" Then
						objNode.ImageIndex = IIf(arrObj(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartNoDocST, imageIndexPartNoDocCheckST)
					ElseIf arrObj(12) = "1" Then
						objNode.HasChildren = True
						objNode.ImageIndex = IIf(arrObj(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartWithDocST, imageIndexPartWithDocCheckST)
					End If
				ElseIf arrObj(10) = "0" Then
					If arrObj(12) = "0" Then
						objNode.ImageIndex = IIf(arrObj(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartNoDoc, imageIndexPartNoDocCheck)
					ElseIf arrObj(12) = "1" Then
						objNode.HasChildren = True
						objNode.ImageIndex = IIf(arrObj(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexPartWithDoc, imageIndexPartWithDocCheck)
					End If
				End If
			Else
				If arrObj(9) = "ProductFolder" Then
					objNode.ImageIndex = imageIndexProductFolder
				Else

					If arrObj(10) = "0" Then
						DynamicLoadingIco(objNode, arrObj(imageIndexDoc), arrObj(imageIndexPartNoDoc), arrObj(6))
					Else
						objNode.ImageIndex = IIf(arrObj(6) = ResourceComm.GetResourceInfo("M_effect"), imageIndexDocST, imageIndexDocCheckST)
					End If
				End If

			End If
			objNode.SelectImageIndex = objNode.ImageIndex
		Next
		tvlFolder.EndUnboundLoad()
		ToolStripStatusLabelShowText("1", columnTotal)
		'增加视图
		Dim iCount As Integer = TabControlListView.TabPages.Count()
		' Tabs are removed from the last one down to index 2, so the first two stay and removing
		' by index never shifts a tab still to be removed.
		For i = iCount - 1 To 2 Step -1
			TabControlListView.TabPages.RemoveAt(i)
		Next
		For Each item As String In arr
			' Each pair is split at "__" into tab key and tab text, so "DocA__Spec" adds a tab
			' keyed "DocA" with the text "Spec".
			Dim iIndex As Integer = item.IndexOf("__")
			TabControlListView.TabPages.Add(item.Substring(0, iIndex), item.Substring(iIndex + 2))
		Next
		Return columnTotal
	End Function

	''' <summary>
	''' 列表中双击事件
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub TreelistDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
		If currentTreeList.FocusedNode Is Nothing Then Exit Sub
		' In a query folder, a double-click always relates the focused object. Otherwise the class
		' id is matched by substring in this order: folder-like ids open that folder, part masters
		' open their structure, attachment-tagged rows are viewed, and anything else is opened.
		If m_isQueryFolder Then
			ToolStripMenuItemRelate_Click(sender, e)
		Else
			If CStr(currentTreeList.FocusedNode(keyClsId)).IndexOf("Folder") >= 0 Then '是目录时
				OpenFolder(CInt(currentTreeList.FocusedNode(keyId)), "", "")
			ElseIf CStr(currentTreeList.FocusedNode(keyClsId)).IndexOf("PartMaster") >= 0 Then
				ToolStripMenuItemObjStructure_Click(sender, e)
			ElseIf CStr(currentTreeList.FocusedNode(keyClsId)).IndexOf("ProductFolder") >= 0 Then '是产品目录时
				OpenFolder(CInt(currentTreeList.FocusedNode(keyId)), "", "")
			ElseIf CStr(currentTreeList.FocusedNode.Tag) = AttachmentTag Then
				ToolStripMenuItemObjView_Click(sender, e)
			Else
				ToolStripMenuItemObjOpen_Click(sender, e)
			End If
		End If
	End Sub

	'初使化所有菜单
	Private Sub InitMenuItemObj()
		' Restores the baseline where every object menu item and separator is visible except
		' Print.
		ToolStripMenuItemObjView.Visible = True
		ToolStripMenuItemObjViewWithPlug.Visible = True
		ToolStripMenuItemObjPrint.Visible = False
		ToolStripMenuItemObjDownload.Visible = True
		ToolStripMenuItemObjVersion.Visible = True
		ToolStripMenuItemObjCompare.Visible = True
		ToolStripMenuItemObjStructure.Visible = True
		ToolStripMenuItemObjOpen.Visible = True
		ToolStripMenuItemObjCompareView.Visible = True
		ToolStripMenuItemObjUsed.Visible = True
		ToolStripMenuItemObjSysDoc.Visible = True
		ToolStripMenuItemObjWkf.Visible = True
		ToolStripMenuItemObjPutin.Visible = True
		ToolStripMenuItemObjRelate.Visible = True
		ToolStripMenuItemNewpart.Visible = True
		ToolStripMenuItemNewdoc.Visible = True
		ToolStripMenuItemObjImport.Visible = True
		ToolStripMenuItemObjCheckin.Visible = True
		ToolStripMenuItemObjCheckout.Visible = True
		ToolStripMenuItemObjUndo.Visible = True
		ToolStripMenuItemObjDel.Visible = True
		ToolStripMenuItemPublicDoc.Visible = True
		ToolStripMenuItemCopyPart.Visible = True
		ToolStripMenuItemCopy.Visible = True
		ToolStripMenuItemOpenFolder2.Visible = True
		ToolStripMenuItemFolderExport.Visible = True
		ToolStripMenuItemSep1.Visible = True
		ToolStripMenuItemSep9.Visible = True
		ToolStripMenuItemSep3.Visible = True
	End Sub
#End Region

End Class

' Keeps the folder window's tree lists in step with object changes, and drives searching, opening,
' viewing and template saving from it. Changes arrive by object id. The Update, Modify and Delete
' routines walk the control names in needDealListView, find TreeLists with that name anywhere on
' the form, and edit the node whose key id matches, so one change reaches the lists showing the
' object. Icons in ImageList1 are keyed by a lower-case name plus a "####effect" variant, which
' DynamicLoadingIco downloads on demand and the status routines swap between. Folder tree nodes
' are named "folder_" plus the numeric folder id, which the search and open code cut back to the
' id.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.DataImportExport
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.Common.Encrypt

Imports Evvovo.FenmeNo.BRL.FullTxtSearch

Partial Public Class FrmFolderManage
	Inherits CustomForm

#Region "Define"

#End Region

#Region "模块级变量"

#End Region

	''' <summary>
	''' Sets a document node's icon from the file type resolved by name and creating software. With
	''' no custom icon, the node gets imageIndexDoc when state equals the M_effect resource text and
	''' imageIndexDocCheck otherwise. With a custom icon, it gets the "####effect" variant in that
	''' state and the plain icon otherwise.
	''' </summary>
	Private Sub DynamicLoadingIco(ByVal itemX As TreeListNode, ByVal fileName As String, ByVal createSoft As String, ByVal state As String)
		Dim fileType As PDMGlobal.pdmfileType = Define.g_FileType.GetFileTypeBySoftAndExt(fileName, createSoft)
		If fileType.fileIco = "" Then
			itemX.ImageIndex = CType(IIf(state = ResourceComm.GetResourceInfo("M_effect"), imageIndexDoc, imageIndexDocCheck), Integer)
		Else
			' Keys are lower-cased so lookups match however the file type spells its icon, e.g.
			' "DWG" gives "dwg" and "dwg####effect".
			Dim strICoName As String = LCase(fileType.fileIco)
			Dim strCheckIcoName As String = LCase(fileType.fileIco & "####effect")
			' Only the plain key is tested, so cached icons are not downloaded again. When the
			' plain icon exists but its effect variant does not, no further download is tried and
			' the fallback below is used.
			If Not ImageList1.Images.ContainsKey(LCase(fileType.fileIco)) Then
				' The icon is fetched as "<name>.jpg" into the temp folder, loaded into a Bitmap,
				' added under its key, and the temporary file is deleted. The effect variant is
				' fetched the same way only after the plain one succeeded.
				If DocCommFunc.DownLoadDoc(strICoName, strICoName & ".jpg", "4545", "", "", Define.g_PdmSystem.TempFolder, "") Then
					Dim fsIco As New FileStream(Define.g_PdmSystem.TempFolder & "\" & strICoName & ".jpg", FileMode.Open, FileAccess.Read, FileShare.Read)
					Dim newBitmap As New Bitmap(fsIco)
					ImageList1.Images.Add(strICoName, newBitmap)
					fsIco.Close()
					fsIco.Dispose()
					My.Computer.FileSystem.DeleteFile(Define.g_PdmSystem.TempFolder & "\" & strICoName & ".jpg")

					If DocCommFunc.DownLoadDoc(strCheckIcoName, strCheckIcoName & ".jpg", "4545", "", "", Define.g_PdmSystem.TempFolder, "") Then
						fsIco = New FileStream(Define.g_PdmSystem.TempFolder & "\" & strCheckIcoName & ".jpg", FileMode.Open, FileAccess.Read, FileShare.Read)
						newBitmap = New Bitmap(fsIco)
						ImageList1.Images.Add(strCheckIcoName, newBitmap)
						fsIco.Close()
						fsIco.Dispose()
						My.Computer.FileSystem.DeleteFile(Define.g_PdmSystem.TempFolder & "\" & strCheckIcoName & ".jpg")
					End If
				End If

			End If
			Dim indexStrack As Integer = ImageList1.Images.IndexOfKey(strICoName)
			Dim iImageIndex As Integer = ImageList1.Images.IndexOfKey(strCheckIcoName)

			' If either lookup finds no icon, the fixed document icons are used instead.
			If indexStrack < 0 Or iImageIndex < 0 Then
				itemX.ImageIndex = CType(IIf(state = ResourceComm.GetResourceInfo("M_effect"), imageIndexDoc, imageIndexDocCheck), Integer)
			Else
				itemX.ImageIndex = CType(IIf(state = ResourceComm.GetResourceInfo("M_effect"), iImageIndex, indexStrack), Integer)

			End If
		End If
	End Sub

	'删除从文件夹中查找到匹配该id的节点
	Public Sub ModifyObjInFolder(ByVal colObj As Collection)
		' Each collection entry is a String() turned into a row by FolderRow. The element at index
		' imageIndexProductFolder is the key looked up, and the elements at 9 and
		' imageIndexPartWithDoc steer the part handling. Column 3 is updated in every list, column
		' 8 only in the list named tvlFolder.
		For n As Integer = 1 To colObj.Count
			Dim tmp As String() = FolderRow(CType(colObj(n), String()))
			For k As Integer = 1 To needDealListView.Count
				Dim ctlDeal As Control() = Me.Controls.Find(CStr(needDealListView(k)), True)
				For c As Integer = 0 To UBound(ctlDeal)
					If TypeOf ctlDeal(c) Is TreeList Then
						Dim ltvlFolder As TreeList = CType(ctlDeal(c), TreeList)
						Dim nodeFoud As TreeListNode = ltvlFolder.FindNodeByKeyID(tmp(imageIndexProductFolder))
						If Not nodeFoud Is Nothing Then
							nodeFoud(3) = tmp(3)
							If ctlDeal(c).Name = "tvlFolder" Then
								nodeFoud(8) = tmp(8)
							End If

							' For a part, the loaded children are dropped and the node collapsed.
							' HasChildren is then set from the "1"/"0" flag, so the expander shows
							' only for a part with documents. Any other flag leaves the node
							' childless with its old icon.
							If tmp(9) = "PartMaster" Then
								If nodeFoud.HasChildren Then
									nodeFoud.Expanded = False
								End If
								nodeFoud.Nodes.Clear()
								nodeFoud.HasChildren = False

								If tmp(imageIndexPartWithDoc) = "1" Then
									' A node already showing an ST check icon keeps the ST style
									' and only switches between with-doc and no-doc. Any other
									' icon becomes the plain check variant.
									If nodeFoud.ImageIndex = imageIndexPartNoDocCheckST Or nodeFoud.ImageIndex = imageIndexPartWithDocCheckST Then
										nodeFoud.ImageIndex = imageIndexPartWithDocCheckST
									Else
										nodeFoud.ImageIndex = imageIndexPartWithDocCheck
									End If
									nodeFoud.HasChildren = True
								ElseIf tmp(imageIndexPartWithDoc) = "0" Then
									If nodeFoud.ImageIndex = imageIndexPartNoDocCheckST Or nodeFoud.ImageIndex = imageIndexPartWithDocCheckST Then
										nodeFoud.ImageIndex = imageIndexPartNoDocCheckST
									Else
										nodeFoud.ImageIndex = imageIndexPartNoDocCheck
									End If
									nodeFoud.HasChildren = False
								End If
							End If
							nodeFoud.SelectImageIndex = nodeFoud.ImageIndex
							' Leaves the loop over controls sharing this name after the first
							' match; the next name in needDealListView is still searched.
							Exit For
						End If
					End If
				Next
			Next
		Next
	End Sub

	''' <summary>
	''' 发放生效修改零件号
	''' </summary>
	''' <param name="id"></param>
	''' <param name="ver"></param>
	''' <param name="status"></param>
	''' <remarks></remarks>
	Public Sub UpdatePublicObjStatusInFolder(ByVal id As String, ByVal ver As String, ByVal status As String)
		' A PartMaster node with loaded children is collapsed. Column 1 gets the trimmed version
		' only when status is "生效" and ver is not empty. There is no early exit, so every TreeList
		' found under a name is updated.
		For k As Integer = 1 To needDealListView.Count
			Dim ctlDeal As Control() = Me.Controls.Find(CStr(needDealListView(k)), True)

			For c As Integer = 0 To UBound(ctlDeal)
				If TypeOf ctlDeal(c) Is TreeList Then
					Dim ltvlFolder As TreeList = CType(ctlDeal(c), TreeList)
					Dim nodeFoud As TreeListNode = ltvlFolder.FindNodeByKeyID(id)
					If Not nodeFoud Is Nothing Then


						If CStr(nodeFoud(keyClsId)) = "PartMaster" And nodeFoud.Nodes.Count > 0 Then
							nodeFoud.Expanded = False
						End If

						If status = "生效" Then
							If ver <> "" Then
								nodeFoud(1) = Trim(ver)
							End If
						End If
					End If
				End If
			Next
		Next
	End Sub
	'删除从文件夹中查找到匹配该id的节点
	Public Sub UpdateObjStatusInFolder(ByVal id As String, ByVal clsId As String, ByVal status As String, ByVal holder As String, ByVal ver As String, ByVal creator As String, ByVal createTime As String)
		' Status goes into column 6 and holder into column 7 on every matching node. Creator
		' (column 4), create time (column 5) and version (column 1) are written only when not
		' empty, so callers pass "" to keep the shown value.
		For k As Integer = 1 To needDealListView.Count
			Dim ctlDeal As Control() = Me.Controls.Find(CStr(needDealListView(k)), True)

			For c As Integer = 0 To UBound(ctlDeal)
				If TypeOf ctlDeal(c) Is TreeList Then
					Dim ltvlFolder As TreeList = CType(ctlDeal(c), TreeList)
					Dim nodeFoud As TreeListNode = ltvlFolder.FindNodeByKeyID(id)
					If Not nodeFoud Is Nothing Then
						nodeFoud(6) = status
						' "生效" maps each built-in check icon to its plain counterpart, and "检出"
						' maps the other way. Any other status leaves the icon unchanged.
						If status = "生效" Then
							If nodeFoud.ImageIndex = imageIndexPartNoDocCheck Then
								nodeFoud.ImageIndex = imageIndexPartNoDoc
							ElseIf nodeFoud.ImageIndex = imageIndexPartWithDocCheck Then
								nodeFoud.ImageIndex = imageIndexPartWithDoc
							ElseIf nodeFoud.ImageIndex = imageIndexDocCheck Then
								nodeFoud.ImageIndex = imageIndexDoc
							Else
								'检出换图标
								Dim intState As Integer = nodeFoud.ImageIndex
								Dim strTemp As String
								' Custom icons are handled through the key at the node's current
								' image index; only the built-in indices are caught by the
								' branches above.
								Dim strState As String = ImageList1.Images.Keys(intState)
								' Sets the "####effect" variant of the plain icon key, so
								' "abc" becomes "abc####effect" and "abc####effect" stays.
								If strState.IndexOf("effect") > 0 Then
									strTemp = strState
								Else
									strTemp = LCase(strState & "####effect")
								End If
								' The swap happens only if the effect icon is loaded; otherwise
								' the node keeps its icon.
								If ImageList1.Images.IndexOfKey(strTemp) >= 0 Then
									nodeFoud.ImageIndex = ImageList1.Images.IndexOfKey(strTemp)
								End If
							End If
						ElseIf status = "检出" Then
							If nodeFoud.ImageIndex = imageIndexPartNoDoc Then
								nodeFoud.ImageIndex = imageIndexPartNoDocCheck
							ElseIf nodeFoud.ImageIndex = imageIndexPartWithDoc Then
								nodeFoud.ImageIndex = imageIndexPartWithDocCheck
							ElseIf nodeFoud.ImageIndex = imageIndexDoc Then
								nodeFoud.ImageIndex = imageIndexDocCheck
							Else
								'检出换图标
								Dim intState As Integer = nodeFoud.ImageIndex
								Dim strTemp As String
								Dim strState As String = ImageList1.Images.Keys(intState)
								' Strips the 10-character "####effect" suffix to get the plain
								' key, e.g. "dwg####effect" (13 characters) gives Left(…, 3) =
								' "dwg". A plain key instead gets the suffix added.
								If strState.IndexOf("effect") > 0 Then
									strTemp = Strings.Left(strState, Len(strState) - 10)
								Else
									strTemp = LCase(strState & "####effect")
								End If
								nodeFoud.ImageIndex = ImageList1.Images.IndexOfKey(strTemp)
							End If
						End If
						If CStr(nodeFoud(keyClsId)) = "PartMaster" And nodeFoud.Nodes.Count > 0 Then
							nodeFoud.Expanded = False
						End If

						' Keeps the selected-state icon equal to the new icon.
						nodeFoud.SelectImageIndex = nodeFoud.ImageIndex
						nodeFoud(7) = holder
						If creator <> "" Then
							nodeFoud(4) = creator
						End If
						If createTime <> "" Then
							nodeFoud(5) = createTime
						End If

						If ver <> "" Then
							nodeFoud(1) = ver
						End If
					End If
				End If
			Next
		Next
	End Sub
	'删除从文件夹中查找到匹配该id的节点
	Public Sub DeleteObjFromFolder(ByVal id As String, ByVal clsId As String)
		' Only the first TreeList among controls sharing a name is examined; found or not, the
		' loop for that name ends. The node is removed through the list's root Nodes collection.
		For k As Integer = 1 To needDealListView.Count
			Dim ctlDeal As Control() = Me.Controls.Find(CStr(needDealListView(k)), True)

			For c As Integer = 0 To UBound(ctlDeal)
				If TypeOf ctlDeal(c) Is TreeList Then
					Dim ltvlFolder As TreeList = CType(ctlDeal(c), TreeList)
					Dim nodeFoud As TreeListNode = ltvlFolder.FindNodeByKeyID(id)
					If nodeFoud Is Nothing Then
						Exit For
					End If
					ltvlFolder.Nodes.Remove(nodeFoud)
					Exit For
				End If
			Next
		Next
	End Sub



	'新增名称的绝对路径
	Private Function GetCurrentTreeNodeNameAbsolutePath(ByVal currentNode As TreeNode) As String
		' Builds a backslash path from the FolderName node down to currentNode. With FolderName
		' "Root" and node "C" under "B" under "Root", the result is "Root\B\C"; the root node
		' alone returns "Root". The walk needs an ancestor whose text equals FolderName.
		GetCurrentTreeNodeNameAbsolutePath = currentNode.Text
		If GetCurrentTreeNodeNameAbsolutePath = FolderName Then
			Exit Function
		End If
		Dim superNode As TreeNode
		superNode = currentNode.Parent
		Do While superNode.Text <> FolderName
			GetCurrentTreeNodeNameAbsolutePath = superNode.Text & "\" & GetCurrentTreeNodeNameAbsolutePath
			superNode = superNode.Parent
		Loop
		GetCurrentTreeNodeNameAbsolutePath = FolderName & "\" & GetCurrentTreeNodeNameAbsolutePath
	End Function

	''' <summary>
	''' Searches on the UI thread, unlike BeginSearch, which hands the work to
	''' BackgroundWorkerSearch.
	''' </summary>
	Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSearch.Click
		tvlSearchResult.Nodes.Clear()
		If tvFolder.SelectedNode Is Nothing Then
			MsgBox(ResourceComm.GetResourceInfo("M_pleaseseleone") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_besearching"), MsgBoxStyle.Information)
			Exit Sub
		End If
		searchString = txtSearch.Text.Trim()
		If searchString = "" Then
			' On an empty box the user must confirm, and the search then uses "%" as the pattern.
			' Answering No ends the click with the results already cleared.
			If MsgBox(ResourceComm.GetResourceInfo("M_selecondiisnull") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_subdirallobj"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
				Exit Sub
			End If
			searchString = "%"
		End If
		TabControlListView.SelectedTab = TabPageSearchObject

		' Pointing currentTreeList at the result list makes the open and view menu items act on
		' search hits.
		currentTreeList = tvlSearchResult
		worker = New TaskProgress
		worker.title = ResourceComm.GetResourceInfo("M_besearchingwait")
		worker.BeginProgress()
		folderPath = GetCurrentTreeNodeNameAbsolutePath(tvFolder.SelectedNode)

		' The folder id is the node name after its seven-character "folder_" prefix, e.g.
		' "folder_42" gives 42.
		Dim collResult As Collection = pdmFolder.GetFolderSearchObject(CInt(Mid(tvFolder.SelectedNode.Name, 8)), searchString, "")

		FillSearchResultNew(collResult)
		ToolStripStatusLabelShowText()
		worker.EndProgress()
	End Sub

	''' <summary>
	''' Does not read txtSearch; it searches with whatever searchString already holds and passes the
	''' folder id as text to the background worker. EndSearch calls EndProgress on the worker
	''' created here.
	''' </summary>
	Public Sub BeginSearch()
		Try
			tvlSearchResult.Nodes.Clear()
			If tvFolder.SelectedNode Is Nothing Then
				MsgBox(ResourceComm.GetResourceInfo("M_pleaseseleone") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_besearching"), MsgBoxStyle.Information)
				Exit Sub
			End If
			TabControlListView.SelectedTab = TabPageSearchObject

			currentTreeList = tvlSearchResult
			worker = New TaskProgress
			worker.title = ResourceComm.GetResourceInfo("M_besearchingwait")
			worker.BeginProgress()
			folderPath = GetCurrentTreeNodeNameAbsolutePath(tvFolder.SelectedNode)

			BackgroundWorkerSearch.RunWorkerAsync(Mid(tvFolder.SelectedNode.Name, 8))

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	Public Sub EndSearch()
		' CancelAsync only signals cancellation; the background search stops only where its
		' handler checks for it.
		BackgroundWorkerSearch.CancelAsync()

		worker.EndProgress()
		If m_isQueryFolder = False Then
			QueryObjectType = ""
		End If
	End Sub

	Private Sub ToolStripMenuItemObjPutin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjPutin.Click
		Dim strValue As String()
		Dim colObj As Collection = New Collection
		' Only tvlFolder's selection is sent, as pairs of id and Tag text.
		For Each row As TreeListNode In tvlFolder.Selection
			' ReDim gives each row its own array; reusing one array would make every collection
			' entry refer to the last row.
			ReDim strValue(1)
			strValue(0) = row(keyId).ToString
			strValue(1) = CStr(row.Tag)
			colObj.Add(strValue)
		Next
		RaiseEvent ObjPutIn(colObj)
	End Sub
	'增加将文件夹存为模板
	Private Sub ToolStripMenuItemSaveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSaveFolder.Click
		If tvFolder.Nodes.Count = 0 Then
			MsgBox(ResourceComm.GetResourceInfo("M_currstruisnull"), MsgBoxStyle.Information)
			Exit Sub
		End If
		Dim frm As New FrmInputName
		Dim templateName As String
		frm.StrTitle = ResourceComm.GetResourceInfo("M_newfoldtem")
		frm.StrMsg = ResourceComm.GetResourceInfo("M_inputtemname")
		frm.StrInput = ""
		' The dialog repeats until the user gives a name not yet used under parent 0, or cancels.
		Do While frm.ShowDialog = DialogResult.OK
			templateName = frm.StrInput
			If pdmFolder.IsDefaultFolderExist(0, templateName) Then
				MsgBox(ResourceComm.GetResourceInfo("M_temnameexist"), MsgBoxStyle.Information)
			Else
				Dim superId As Integer

				' The new template folder stands in for the first root node, so only that node's
				' descendants are copied beneath it.
				superId = pdmFolder.CreateDefaultFolder(templateName, 0)
				Dim superNode As TreeNode
				superNode = tvFolder.Nodes(0)
				LoopSaveDefaultFolder(superId, superNode)
				MsgBox(ResourceComm.GetResourceInfo("M_currfstrusaveftem"), MsgBoxStyle.Information)
				Exit Do
			End If
		Loop
	End Sub

	'循环创建默认文件夹
	Private Sub LoopSaveDefaultFolder(ByVal superId As Integer, ByVal nod As TreeNode)
		' Depth-first copy: each child is created under superId, and its returned id becomes the
		' parent for its own children. A leaf ends the recursion.
		If nod.Nodes.Count = 0 Then
			Exit Sub
		End If

		For Each nodItem As TreeNode In nod.Nodes
			Dim fname As String
			fname = nodItem.Text
			Dim id As Integer
			id = pdmFolder.CreateDefaultFolder(fname, superId)
			LoopSaveDefaultFolder(id, nodItem)
		Next
	End Sub

	Private Sub ToolStripMenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopy.Click
		' An empty strCopyLV leaves the clipboard as it was.
		If strCopyLV <> "" Then
			My.Computer.Clipboard.Clear()
			My.Computer.Clipboard.SetText(strCopyLV)
		End If
	End Sub

	Private Sub ToolStripMenuItemObjViewWithPlug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjViewWithPlug.Click
		Dim id, clsId, ver, objName, creator As String
		Dim nd As TreeListNode = currentTreeList.FocusedNode
		id = nd.Item(keyId).ToString
		clsId = nd.Item(keyClsId).ToString
		ver = nd.Item(1).ToString
		' objName takes the id column, the same value as id.
		objName = nd.Item(keyId).ToString
		creator = nd.Item(7).ToString
		Dim strFoldercomClsid As String
		' The right check is skipped when the current user matches column 7, compared without
		' case. An attachment is checked as a PartMaster against its parent part with view right
		' code 2.
		If LCase(Define.g_PdmSystem.CurUser) <> LCase(creator) Then
			If nd.Tag.ToString = AttachmentTag Then
				strFoldercomClsid = "PartMaster"
				objName = nd.ParentNode.Item(keyId).ToString
			Else
				strFoldercomClsid = clsId
			End If
			If Not Define.g_RightClass.IfHasObjRight2(strFoldercomClsid, objName, 2, curFolderId, ver) Then
				MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
				Exit Sub
			End If
		End If
		Me.Cursor = Cursors.WaitCursor
		PDMView.PartAttachmentViewWithPlug(clsId, id, ver)
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub ToolStripMenuItemObjOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjOpen.Click
		Dim id As String = currentTreeList.FocusedNode.Item(keyId).ToString
		' CInt requires column 1 to hold a whole number.
		Dim ver As Integer = CInt(currentTreeList.FocusedNode.Item(1).ToString)
		Dim clsId As String = currentTreeList.FocusedNode.Item(keyClsId).ToString
		Dim partnum As String
		If LCase(clsId) = "partmaster" Then
			partnum = ResourceComm.GetResourceInfo("l")
		Else
			partnum = currentTreeList.FocusedNode.Item(2).ToString
		End If
		Dim creator As String = currentTreeList.FocusedNode.Item(7).ToString
		Dim haschkout As Boolean
		Dim chkid As Boolean
		Dim chkver As Boolean
		Dim chkResult As Integer
		Dim opState As PDMGlobal.OpType
		' For the user named in column 7, a check-out without a version increase is tried. A
		' result of 1 opens as View; 9999 is folded into 0, and 0 or any other value opens with
		' OpType.None. Other users need view right code 2 and open as View.
		If LCase(Define.g_PdmSystem.CurUser) = LCase(creator) Then
			PartCommFunc.PartChkOutNoIncreateVer(id, ver, chkid, chkver, partnum, chkResult)
			If chkResult = 9999 Then
				chkResult = 0
			End If
			If chkResult = 1 Then
				haschkout = False
				opState = PDMGlobal.OpType.View
			Else
				haschkout = True
				opState = PDMGlobal.OpType.None
			End If
		Else
			If Define.g_RightClass.IfHasObjRight2(clsId, id, 2, curFolderId, ver) Then
				haschkout = False
				opState = PDMGlobal.OpType.View
			Else
				MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
				Exit Sub
			End If
		End If
		Dim focusNode As TreeNode = tvFolder.SelectedNode
		' The folder id comes from the selected tvFolder node's name after "folder_", so a folder
		' must be selected.
		Dim folderId As Integer = CInt(focusNode.Name.Substring(7))
		Me.Cursor = Cursors.WaitCursor
		If LCase(clsId) = "partmaster" Then
			UilDataObjectCommFunc.OpenDataObject(currentTreeList.FocusedNode.Item(2).ToString, id, ver, opState, Me, True, folderId, chkid)
		Else
			' For integration calls, a non-owner also needs the Open256 right. The document is
			' downloaded into the work folder, and "<OPEN>@@" plus the file name is passed to
			' SendMessageNoWait for this computer instead of opening it here.
			If IsCalledByIntegration Then
				Dim fileName As String = ""
				Dim clsDoc As String = currentTreeList.FocusedNode.Item(3).ToString
				If LCase(Define.g_PdmSystem.CurUser) <> LCase(creator) Then
					If Not Define.g_RightClass.IfHasObjRight2(clsId, id, PDMRightDefine.Open256, curFolderId, ver.ToString) Then
						MsgBox(ResourceComm.GetResourceInfo("M_nodwobjauthoopinv"), MsgBoxStyle.Information)
						' Resets the cursor, since this exit skips the reset at the end.
						Me.Cursor = Cursors.Default
						Exit Sub
					End If
				End If
				If DocCommFunc.DownLoadDoc(id, clsDoc, CStr(ver), clsId, fileName, Define.g_PdmSystem.WorkFolder, "") Then
					Dim strCommand As String = "<OPEN>" & "@@" & fileName
					SocketCommFunc.SendMessageNoWait(My.Computer.Name, 11031, strCommand)
				Else
					MsgBox(ResourceComm.GetResourceInfo("M_imgdocdwfailcheck"), MsgBoxStyle.Information)
				End If
			Else
				UilDataObjectCommFunc.OpenDataObject(clsId, id, ver, opState, Me, False, folderId)
			End If
		End If
		Me.Cursor = Cursors.Default
	End Sub

	Private Sub NewProductClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim m As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
		' The menu item's Name holds the number passed to CreateFolder, so it must be numeric.
		CreateFolder(CInt(m.Name))
	End Sub

	Private Sub SplitContainer2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer2.Resize
		' Lays the row out from the right: the full-text button 5 px from the edge, the search
		' button 5 px left of it, and the text box from x = 5. For example, width 400 and two
		' buttons 75 wide give Left values of 320 and 240 and a text box 230 wide, spanning 5 to
		' 235.
		btnFulSearch.Left = SplitContainer2.Width - btnFulSearch.Width - 5
		cmdSearch.Left = btnFulSearch.Left - cmdSearch.Width - 5
		txtSearch.Left = 5
		txtSearch.Width = SplitContainer2.Width - cmdSearch.Width - btnFulSearch.Width - 20
	End Sub

	Sub OpenFolder(ByVal folderId As Integer, ByVal id As String, ByVal clsId As String)
		' Searches all of tvFolder for the node name "folder_" plus the id; an unknown id does
		' nothing.
		Dim NoArr() As TreeNode = tvFolder.Nodes.Find("folder_" & CStr(folderId), True)
		If NoArr.Length > 0 Then
			tvlFolder.BeginUpdate()
			TabControlListView.SelectedTab = TabPageContentListView
			xNode = NoArr(0)
			tvFolder.SelectedNode = xNode
			curFolderId = folderId
			' DoEvents lets pending messages, such as those from the tab and node selection, be
			' processed around FillTvl loading the folder's contents.
			Application.DoEvents()
			FillTvl(folderId)
			Application.DoEvents()
			tvlFolder.Selection.Clear()
			' A given id is expected among the nodes FillTvl loaded; that node becomes the only
			' selected and the focused one.
			If id <> "" Then
				Dim nd As TreeListNode = tvlFolder.FindNodeByKeyID(id)
				nd.Selected = True
				tvlFolder.FocusedNode = nd
			End If
			tvlFolder.EndUpdate()
		End If
	End Sub

End Class

' Handles the part-structure tree's context-menu actions: revoking a part, viewing a node's
' document, switching the structure mode, and deleting a tree item. Each handler reads the
' selected tvPS node and splits its Tag (or Name) on "__" separators to get part, group or
' document numbers and versions. It then calls business-layer routines and, when views are
' configured, the view-type sync functions. Only after that is the tree node removed. DeleteItem
' picks DelPart or DelGroup from the Tag prefix, and the revoke path groups its database work
' between StartTransTasks and ExecuteTransTasks or CancelTransTasks.
#Region "Imports"

Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.DEL.Common.AccessDatabase
Imports Evvovo.FenmeNo.Common.Function.FileFunc

#End Region

Partial Public Class FrmPSM
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "字段"

	'记录用于下一步操作的oldRow,oldCol

#End Region

#Region "菜单函数"

	'TreeView菜单的【撤审】事件
	Public Sub mnupoppartUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartUndo.Click
		Dim strPartNo, strVer, strPartType As String
		Dim intPos As Integer
		Dim bEffect As Boolean '在撤审时返回是否是发布状态

		'不能对根节点进行撤销
		If tvPS.SelectedNode.Text = tvPS.Nodes(0).Text Then
			MsgBox((ResourceComm.GetResourceInfo("M_RootNodeNotAllowToRevoke")), MsgBoxStyle.Information)
			Exit Sub
		End If

		If MsgBox((ResourceComm.GetResourceInfo("M_WheRevoke")), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

		' Tag is prefix__partNo__version, so everything after the first "__" is split again; e.g.
		' "prt__P100__2" gives strPartNo "P100" and strVer "2". The tag must hold two "__"
		' separators or Strings.Left gets a negative length.
		strPartType = tvPS.SelectedNode.Tag
		strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
		intPos = InStr(strPartType, "__")
		strPartNo = Strings.Left(strPartType, intPos - 1)
		strVer = Mid(strPartType, intPos + 2)

		Me.Cursor = Cursors.WaitCursor
		' Everything from here to ExecuteTransTasks forms one unit; each failure branch below
		' calls CancelTransTasks so none of it is kept.
		StartTransTasks()
		Try
			'如果撤销成功，返回True
			If BRL.Part.PartCommFunc.UndoPart(strPartNo, CInt(strVer), True, bEffect) Then
				'删除OA_pdm_workspace表中相关记录，并记录"撤销"日志
				Dim objWorkSpace As New DEL.Rule.PdmWorkSpace()
				objWorkSpace.Delete(strPartNo, strVer, ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser)
				Dim strError As String = ""
				' An empty string means the queued tasks ran; any other text is the error shown to
				' the user.
				strError = ExecuteTransTasks()
				If strError = "" Then
					MsgBox(ResourceComm.GetResourceInfo("M_RevokeSucc"), MsgBoxStyle.Information)

					' The node is removed only after the tasks succeeded, so a failed revoke
					' leaves the tree unchanged.
					tvPS.Nodes.Remove(tvPS.SelectedNode)

					If Not (delegateDeleteObject Is Nothing) Then
						delegateDeleteObject(strPartNo, "PartMaster", strVer)
					End If

					' For version 1 the part is dropped from the folder. For later versions the
					' folder status is updated, passing the previous version when bEffect is set,
					' e.g. strVer "3" passes "2".
					If strVer = "1" Then
						If Not (delegateDeleteObjectFromFolder Is Nothing) Then
							delegateDeleteObjectFromFolder(strPartNo, "PartMaster")
						End If
					Else
						If bEffect Then
							If Not (delegateUpdateStatusInFolder Is Nothing) Then
								delegateUpdateStatusInFolder(strPartNo, "PartMaster", ResourceComm.GetResourceInfo("M_effect"), "", CStr(CInt(strVer) - 1), "", "")
							End If
						Else
							If Not (delegateUpdateStatusInFolder Is Nothing) Then
								delegateUpdateStatusInFolder(strPartNo, "PartMaster", ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
							End If
						End If
					End If
				Else
					'撤销失败将事务回滚
					CancelTransTasks()
					MsgBox(ResourceComm.GetResourceInfo("M_revfailres") & strError, MsgBoxStyle.Information)
				End If
			Else
				CancelTransTasks()
				MsgBox(ResourceComm.GetResourceInfo("M_revfailres"), MsgBoxStyle.Information)
			End If
		Catch ex As Exception
			' Any exception rolls back the queued tasks and shows the failure message.
			CancelTransTasks()
			MsgBox(ResourceComm.GetResourceInfo("M_revfailres") & ex.Message, MsgBoxStyle.Information)
		Finally
			' Runs on success, failure and exception alike, so the wait cursor never stays on.
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	'文档菜单直接浏览
	Public Sub mnupopdocview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1Viewdoc.Click, mnupopdocview.Click
		' "1" makes ViewDoc open the document in the PDM browser.
		ViewDoc("1")
	End Sub
	'文档菜单在插件中浏览
	Private Sub Toolbar1ViewdocWithPlug_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar1ViewdocWithPlug.Click, mnupopdocplugview.Click
		' "2" makes ViewDoc open the document through the plug-in viewer.
		ViewDoc("2")
	End Sub

	Private Sub ViewDoc(ByVal viewType As String)
		Dim nodx As TreeNode
		Dim strDocNo As String
		Dim strDocType As String, intVerPos As Integer

		nodx = tvPS.SelectedNode
		If nodx Is Nothing Then
			'如果没有选择节点，则直接返回
			Exit Sub
		End If

		Me.Cursor = Cursors.WaitCursor

		Dim strPartInfo As String = CType(tvPS.SelectedNode.Tag, String)
		Dim strPartNo As String = ""
		Dim strPartVer As String = "", strDocInfo As String = ""
		' GetObjectInfo is relied on to fill strPartVer and strDocInfo from the tag; both are
		' passed to the viewer below.
		GetObjectInfo(strPartInfo, strPartNo, strPartVer, strDocInfo)

		' The document number comes from the node Name rather than its Tag, parsed the same way;
		' e.g. "doc__D7__1" gives "D7".
		strDocNo = tvPS.SelectedNode.Name
		strDocNo = Mid(strDocNo, InStr(strDocNo, "__") + 2)
		intVerPos = InStr(strDocNo, "__")
		strDocNo = Strings.Left(strDocNo, intVerPos - 1)
		strDocType = g_DocType.GetTypeName(strDocNo)
		If viewType = "1" Then
			PDMView.PartViewWithPDMBrowser(strDocNo, strPartVer, strDocInfo)
		Else
			PDMView.PartAttachmentViewWithPlug(strDocNo, strPartVer, strDocInfo)
		End If
		Me.Cursor = Cursors.Default
	End Sub

	'产品结构管理模式
	Private Sub stBom_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles stBom.SelectedIndexChanged
		' Clears the remembered cell position so the next operation on the newly selected tab does
		' not reuse the previous one.
		oldRow = 0
		oldCol = 0
		' Only tab 1 shows the query, delete and check-out buttons; tabs 0 and 2 hide them, and
		' any other index leaves them as they were.
		Select Case stBom.SelectedIndex
			Case 1 '产品DBML
				cmdQuery.Visible = True
				cmdDel.Visible = True
				cmdAllCheckOut.Visible = True
				cmdAllCheckOut.Enabled = True
			Case 2
				cmdQuery.Visible = False
				cmdDel.Visible = False
				cmdAllCheckOut.Visible = False
			Case 0
				cmdQuery.Visible = False
				cmdDel.Visible = False
				cmdAllCheckOut.Visible = False
		End Select
		'clear current disdock form
		RemoveContent()
	End Sub

	''' <summary>
	''' Closes the docked part window and its image-document window in the main form. Their titles
	''' are built from resource text plus "(id,ver)" of objCurPartClick, e.g. "...(P100,2)".
	''' </summary>
	Private Sub RemoveContent()
		If Not (delegateRemoveContentInMainDockingManager Is Nothing) Then
			'取消对象在主窗体中的打开
			delegateRemoveContentInMainDockingManager((ResourceComm.GetResourceInfoReplace("M_selepart") & "(" & objCurPartClick.EvvovoObjectId & "," & objCurPartClick.Ver & ")"))
			'取消相应的影像文图文档在主窗体中的打开
			delegateRemoveContentInMainDockingManager((ResourceComm.GetResourceInfo("C_SeleImgDoc") & "(" & objCurPartClick.EvvovoObjectId & "," & objCurPartClick.Ver & ")"))
		End If
	End Sub

	Private Sub DeleteItem()
		Dim strItemType As String

		' The root is recognised by its Name here, while the revoke handler compares Text.
		If tvPS.SelectedNode.Name = tvPS.Nodes(0).Name Then
			MsgBox("当前节点不能进行删除操作.", MsgBoxStyle.Information)
			Exit Sub
		End If

		' The first three characters of the Tag give the item type: "prt" part, "grp" or "fun"
		' group, "doc" document.
		strItemType = Strings.Left(tvPS.SelectedNode.Tag, 3)

		Select Case strItemType
			Case "prt"
				DelPart()
			Case "grp"
				DelGroup(strItemType)
			Case "fun"
				DelGroup(strItemType)
			Case "doc"
				If MsgBox((ResourceComm.GetResourceInfoReplace("M_ConfDelSeleImgDocAndPartRel")), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				End If
		End Select
	End Sub
	''' <summary>
	''' Removes an option group or functional group from its owning part after confirmation, then
	''' syncs the view and drops the node.
	''' </summary>
	Private Sub DelGroup(ByVal partType As String)
		Dim subGroup As BRL.Part.PDMPartGroup
		'要删除的子组
		Dim strPartInfo As String
		Dim pos As Integer

		' The prompt names an option group for "grp" and a functional part for any other type.
		If MsgBox((ResourceComm.GetResourceInfo("M_WheDelThe") & IIf(partType = "grp", ResourceComm.GetResourceInfo("C_OptionPartGroup"), ResourceComm.GetResourceInfo("C_Functionalpart")) & "?"), MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		'剥离要删除的子组信息
		subGroup = New BRL.Part.PDMPartGroup
		' Group tags carry three fields after the prefix; e.g. "grp__P100__2__G1" gives SuperId
		' "P100", SuperVer 2 and Name "G1".
		strPartInfo = tvPS.SelectedNode.Tag
		strPartInfo = Mid(strPartInfo, InStr(strPartInfo, "__") + 2)
		pos = InStr(strPartInfo, "__")
		subGroup.SuperId = Strings.Left(strPartInfo, pos - 1)
		strPartInfo = Mid(strPartInfo, InStr(strPartInfo, "__") + 2)
		pos = InStr(strPartInfo, "__")
		subGroup.SuperVer = CInt(Strings.Left(strPartInfo, pos - 1))
		subGroup.Name = Mid(strPartInfo, pos + 2)
		'  end of 剥离要删除的子组信息

		subGroup.PartProperty = colPartProperty

		'设置当前视图标记
		objCurPart.ViewType = viewType
		' The removal goes through objCurPart, the form's current part, not a part object built
		' from the tag.
		objCurPart.RemoveSubGroup(subGroup)
		'用于从视图中删除节点的操作
		If g_FunctionConfig.HasView Then
			Dim nChangeNum As Integer = 0 '用于记录改变行数的，但是指针必须有，不能为nothing
			' The group kind is passed as 1 for "grp" and 2 for "fun".
			Call BRL.Viewtype.ViewtypeCommFunc.AutoChangeViewtype(subGroup.SuperId, subGroup.SuperVer, subGroup.Name, subGroup.Number, subGroup.Remark, nChangeNum, viewType, viewtypeAutoCols, "del", CInt(IIf(partType = "grp", 1, 2)), Nothing)
		End If
		tvPS.Nodes.Remove(tvPS.SelectedNode)
	End Sub

	''' <summary>
	''' Deletes a document from the part two levels above the selected node, provided that part is
	''' editable or checked out.
	''' </summary>
	Private Sub DelDoc()
		Dim objPart As BRL.Part.PDMPart
		Dim strPartType As String
		Dim strDocNo, strDocVer As String
		Dim pos As Integer
		Dim bChkOut As Boolean '判断零组件是否被Checkout
		Dim bIsUpdateWorkFlowPrj As Boolean '判断零组件是否在工作流中,用于工艺升版后的处理

		' Any runtime error below jumps to ErrHand and shows the delete-failed message instead of
		' raising.
		On Error GoTo ErrHand

		objPart = New BRL.Part.PDMPart

		' The grandparent node holds the owning part's tag, parsed into PartID and Ver.
		strPartType = CType(tvPS.SelectedNode.Parent.Parent.Tag, String)
		strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
		pos = InStr(strPartType, "__")
		objPart.PartID = Strings.Left(strPartType, pos - 1)
		objPart.Ver = CInt(Mid(strPartType, pos + 2))

		objPart.PartProperty = colPartProperty
		objPart.Cfg = objCfg
		objPart.IsCfg = bCfg
		objPart.BDate = bDate
		objPart.BDocDate = bDocDate
		objPart.CfgDate = strDate
		objPart.GetProperty(Nothing)
		'设置当前视图标记
		objPart.ViewType = viewType

		' bChkOut is filled by this call; deletion goes ahead if the part is editable or checked
		' out.
		BRL.Part.PartCommFunc.PartChkOutNoIncreateVer(objPart.PartID, CStr(objPart.Ver), bChkOut, bIsUpdateWorkFlowPrj, "", 0)
		If Not (objPart.IsEditable Or bChkOut) Then
			MsgBox((ResourceComm.GetResourceInfoReplace("M_partNotCheckoutNotEdit")), MsgBoxStyle.Information)
			Exit Sub
		End If

		'(B) 零部件已经被checkout或者能编辑的时候
		strPartType = CType(tvPS.SelectedNode.Tag, String)
		strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
		pos = InStr(strPartType, "__")
		strDocNo = Strings.Left(strPartType, pos - 1)
		strDocVer = Mid(strPartType, pos + 2)
		objPart.DelDoc(strDocNo, strDocVer)
		MsgBox((ResourceComm.GetResourceInfo("M_delsuccess")), MsgBoxStyle.Information)
		'自动升级Viewtype
		If g_FunctionConfig.HasView Then
			' The view copy is updated only after the document was deleted from the part.
			Call BRL.Viewtype.ViewtypeCommFunc.AutoChangeViewtypeDOC(objPart.PartID, objPart.Ver, strDocNo, CInt(strDocVer), viewType, viewtypeAutoCols, "del")
		End If

		Exit Sub

ErrHand:
		MsgBox((ResourceComm.GetResourceInfo("M_delfail")), MsgBoxStyle.Information)
	End Sub

	''' <summary>
	''' Removes the selected part from its parent. The parent's tag prefix decides whether it is a
	''' product relation, a group member or a plain sub-part, and permission and checkout checks on
	''' the parent come before the removal.
	''' </summary>
	Private Sub DelPart()
		Dim subPartID As String
		Dim subPart, superPart As BRL.Part.PDMPart
		Dim subGroup As BRL.Part.PDMPartGroup
		Dim strParentType As String
		Dim strSuper As String
		Dim strPartType As String
		Dim pos As Integer
		Dim bMayIncreateVer As Boolean '用来判断零组件是否可以升版
		Dim bIsUpdateWorkFlowPrj As Boolean '用于工艺升版后的处理

		Dim bDirectPart As Boolean
		Dim subGroupStr As String = ""
		subPart = New BRL.Part.PDMPart
		strPartType = CType(tvPS.SelectedNode.Tag, String)
		strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
		pos = InStr(strPartType, "__")
		subPartID = Strings.Left(strPartType, pos - 1)
		Dim subPartVer As Integer = CInt(Mid(strPartType, pos + 2))
		subPart.PartID = subPartID
		subPart.Ver = subPartVer

		subPart.PartProperty = colPartProperty
		subPart.Cfg = objCfg
		subPart.IsCfg = bCfg
		subPart.BDate = bDate
		subPart.BDocDate = bDocDate
		subPart.CfgDate = strDate
		subPart.GetProperty(Nothing)

		' For a "grp" or "fun" parent the owning part is the grandparent and bDirectPart is True;
		' for any other non-product parent the parent itself is the owning part.
		strParentType = Strings.Left(tvPS.SelectedNode.Parent.Tag, 3)
		If strParentType = "grp" Or strParentType = "fun" Then  '(A) 如果子零件是成员件组或是功能件组的子件
			'修改по子件点了删除键后会直接从属件组中删除.
			strSuper = CType(tvPS.SelectedNode.Parent.Parent.Tag, String)
			bDirectPart = True
			subGroupStr = CType(tvPS.SelectedNode.Parent.Tag, String)
		ElseIf strParentType = "prd" Then
			If Not bEditPrd Then
				MsgBox(ResourceComm.GetResourceInfo("M_NoPerToEditProConSa"), MsgBoxStyle.Information)
				Exit Sub
			Else
				strSuper = CType(tvPS.SelectedNode.Parent.Tag, String)
				' For a product parent the whole remainder after the prefix is passed as the
				' product key. The method exits after removing the node and skips the part checks
				' below.
				strSuper = Mid(strSuper, InStr(strSuper, "__") + 2)
				If MsgBox((ResourceComm.GetResourceInfo("M_ConfDelSeleSPRel")), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
					BRL.Product.ProductCommFunc.DelPrdPart(strSuper, subPart.PartID, viewType)
					'删除浏览视图的相应节点

					If g_FunctionConfig.HasView Then
						Call BRL.Viewtype.ViewtypeCommFunc.AutoChangeViewtypePRD(strSuper, subPart.PartID, viewType, viewtypeAutoCols, "del")
					End If
				Else
					Exit Sub
				End If
				tvPS.SelectedNode.Remove()
				Exit Sub
			End If
		Else  '(B) 子零件为直接件
			strSuper = CType(tvPS.SelectedNode.Parent.Tag, String)
			bDirectPart = False
		End If

		superPart = New BRL.Part.PDMPart
		'Note strSuper是Super零件的key会是以下格式，tvPS.Nodes(0).Key & "__" & strSuper & "__" & tvPS.SelectedNode.Parent.Text & oPart.Ver
		strPartType = strSuper
		' The owning part's key is parsed like the other tags: PartID before the second "__",
		' version after it.
		strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
		pos = InStr(strPartType, "__")
		superPart.PartID = Strings.Left(strPartType, pos - 1)
		superPart.Ver = CShort(Mid(strPartType, pos + 2))

		superPart.PartProperty = colPartProperty
		superPart.Cfg = objCfg
		superPart.IsCfg = bCfg
		superPart.BDate = bDate
		superPart.BDocDate = bDocDate
		superPart.CfgDate = strDate
		superPart.ViewType = viewType	'设置当前视图标记
		superPart.GetProperty(Nothing)
		' bMayIncreateVer and bIsUpdateWorkFlowPrj are filled here and select which rule applies
		' below.
		BRL.Part.PartCommFunc.PartChkOutNoIncreateVer(superPart.PartID, CStr(superPart.Ver), bMayIncreateVer, bIsUpdateWorkFlowPrj, "", 0) '判断零部件是否可以进行升版以及是否被checkout
		' If the version can be raised, views require edit rights on the chosen view, and without
		' views the change is refused. Otherwise, a part in a workflow is refused, and views
		' require check-out rights.
		If bMayIncreateVer Then
			If g_FunctionConfig.HasView Then
				If Not g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), Evvovo.FenmeNo.DEL.Document.FileRight.File_EditDocument, "1") Then
					MsgBox(ResourceComm.GetResourceInfo("M_DontHaveIn") & Trim(CmbViewType.Text) & ResourceComm.GetResourceInfo("M_PerForNPartToUpdProStruInfor"), MsgBoxStyle.Information)
					Exit Sub
				End If
			Else
				MsgBox(ResourceComm.GetResourceInfo("l") & " [" & superPart.EvvovoObjectId & "] " & ResourceComm.GetResourceInfoReplace("M_ForNPartNoUpdProStruInfor"), MsgBoxStyle.Information)
				Exit Sub
			End If

		Else
			If bIsUpdateWorkFlowPrj Then
				MsgBox(ResourceComm.GetResourceInfo("l") & "  [" & subPartID & "] " & ResourceComm.GetResourceInfo("M_OfParentPart") & " [" & superPart.EvvovoObjectId & "] " & ResourceComm.GetResourceInfoReplace("M_WorkflowPart") & vbCrLf & ResourceComm.GetResourceInfo("M_CantUpdProdStruInfor"), MsgBoxStyle.Information)
				Exit Sub
			Else
				If g_FunctionConfig.HasView Then
					If Not g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), Evvovo.FenmeNo.DEL.Document.FileRight.File_CheckOut, "1") Then
						MsgBox(ResourceComm.GetResourceInfo("M_DontHaveIn") & Trim(CmbViewType.Text) & ResourceComm.GetResourceInfo("M_PerToUpdProStruInfor"), MsgBoxStyle.Information)
						Exit Sub
					End If
				End If
			End If
		End If
		' Whatever path passed the checks above, the parent must still be editable by the current
		' user.
		If Not superPart.IsEditable Then
			MsgBox(ResourceComm.GetResourceInfo("M_ErrCantDelSubPartParentPartNoCheckoutByCurrUser"), MsgBoxStyle.Information)
			Exit Sub
		End If

		If MsgBox((ResourceComm.GetResourceInfo("M_ConfDelSeleSPRel")), MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
			Exit Sub
		End If


		If bDirectPart Then  '(A) 直接件
			'原：tvPS.Nodes(0).Text & ","  & subGroupStr 为  PRD-303556300011,grp01
			'为了处理粘贴时的key值，删除掉tvPS.Nodes(0).Text & ","
			subGroup = New BRL.Part.PDMPartGroup
			' subGroupStr is the group node's tag, parsed into SuperId, SuperVer and Name as in
			' DelGroup.
			strPartType = subGroupStr
			strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
			pos = InStr(strPartType, "__")
			subGroup.SuperId = Strings.Left(strPartType, pos - 1)
			strPartType = Mid(strPartType, InStr(strPartType, "__") + 2)
			pos = InStr(strPartType, "__")
			subGroup.SuperVer = CShort(Strings.Left(strPartType, pos - 1))
			subGroup.Name = Mid(strPartType, pos + 2)

			subGroup.ViewType = viewType	'设置当前视图标记
			subGroup.RemoveSub(subPart.PartID)
			'用于从浏览视图中删除一个子件
			If g_FunctionConfig.HasView Then
				Call BRL.Viewtype.ViewtypeCommFunc.AutoChangeViewtypeGRP(superPart.PartID, superPart.Ver, subGroup.Name, subPart.PartID, subPart.Number, subPart.Remark, 0, viewType, viewtypeAutoCols, "del")
			End If

		Else  '(B) 间接件
			' Sub-parts that are not in a group are removed straight from the parent part.
			superPart.RemoveSubPart(subPart.PartID, viewType) '设置当前视图标记
			'Delete Part From Viewtype
			If g_FunctionConfig.HasView Then
				Call BRL.Viewtype.ViewtypeCommFunc.AutoChangeViewtype(superPart.PartID, superPart.Ver, subPart.PartID, subPart.Number, subPart.Remark, 0, viewType, viewtypeAutoCols, "del", 0, Nothing)
			End If

		End If

		'从lvInfo中去除该零组件
		For intI As Integer = 0 To lvInfo.Items.Count - 1
			If Trim(LCase(lvInfo.Items.Item(intI).Text)) = Trim(Split(LCase(tvPS.SelectedNode.Text), ",")(0)) Then
				lvInfo.Items.RemoveAt(intI)
				Exit For
			End If
		Next
		' The node is removed last because the loop above still reads SelectedNode.Text.
		tvPS.SelectedNode.Remove()
	End Sub

#End Region

End Class

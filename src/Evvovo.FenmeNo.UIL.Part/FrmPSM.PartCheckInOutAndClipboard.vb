' Handles the product-structure form's context-menu actions for part check-in and check-out,
' document links, and a node clipboard for copy, cut, delete and paste. Tree nodes carry tags of
' the form "type__id__version", and most handlers split these with InStr and Mid to recover the
' type, id and version before calling the part, document and workflow helpers. Check-in and
' check-out swap the node's image index between paired values, then notify other views through
' UilCommFunc delegates, each invoked only when it is set. Copy stores the selected tag in
' strCopy, sets intCopyNum to 1 and loads colBomValue, and a tree paste later reads those fields,
' so copy or cut must run first. bLv chooses between that tree clipboard and the list-based colTmp
' entries.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Product
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Rule
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data

Partial Public Class FrmPSM
       Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

       ''' <summary>
       ''' Each colObj item is a string array: element 0 is the document id and element 1 its
       ''' version, converted with CInt for the view-type call. Elements 2 and 4 are passed to the
       ''' link call together with the current part's id and version and the current user.
       ''' </summary>
       Private Sub RelateDocToPart(ByVal colObj As Collection)
           Dim i As Integer
           Dim strTmp() As String
           Dim pdmFolder As New PDMFolder
           For i = 1 To colObj.Count
               strTmp = colObj(i)
               ' View types are adjusted only for links that PartRelatedDoc reports as created,
               ' and only when the view feature is enabled.
               If DocCommFunc.PartRelatedDoc(objCurPart.PartID, CStr(objCurPart.Ver), strTmp(0), strTmp(1), strTmp(2), Define.g_PdmSystem.CurUser, strTmp(4), 1) Then
                   If Define.g_FunctionConfig.HasView Then
                       ViewtypeCommFunc.AutoChangeViewtypeDOC(objCurPart.PartID, objCurPart.Ver, strTmp(0), CInt(strTmp(1)), viewType, viewtypeAutoCols, "add")
                   End If
               End If
           Next
           ' The tree node and the list are refreshed once, after the whole batch, rather than
           ' once per document.
           tvPS.TvExpand1(tvPS.SelectedNode)
           FillLv()
       End Sub
       ''' <summary>
       ''' Copies the filter controls into form fields that other methods read. bCfg is written only
       ''' when configurations are enabled, so otherwise it keeps its earlier value.
       ''' </summary>
       Private Sub GetCfgStatus()
           ' 取条件的状态.
           If Define.g_FunctionConfig.HasConfigure Then
               If Me.chkCfg.CheckState = CheckState.Checked Then
                   bCfg = True
               Else
                   bCfg = False
               End If
           End If
           ' The single date checkbox sets bDate and bDocDate together, so part and document
           ' filtering always agree.
           If Me.chkDate.CheckState = CheckState.Checked Then
               bDate = True
               bDocDate = True
           Else
               bDate = False
               bDocDate = False
           End If
           ' strDate is formatted from the date picker to minute precision, in year-month-day
           ' order, even when the date filter is unchecked.
           strDate = VB6.Format(txtDate.Value, "yyyy-MM-dd HH:mm")
       End Sub

       Public Sub mnupopdocdel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupopdocdel.Click
           '从产品结构中删除.
           If MsgBox(ResourceComm.GetResourceInfo("M_ConfDelele"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
               ' The document is deleted first. The parent of the selected node is then
               ' re-expanded so the tree is rebuilt without the removed child, and the list is
               ' refilled.
               DelDoc()
               tvPS.TvExpand1(tvPS.SelectedNode.Parent)
               FillLv()
           Else
               Exit Sub
           End If
       End Sub

       ''' <summary>
       ''' Only shows a fixed information message; no document status is read.
       ''' </summary>
       Public Sub mnupopdocstatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupopdocstatus.Click
           '取文档的状态.
           MsgBox("单机版不支持此功能，请联系我们购买服务器版本。" & vbCrLf & "具体联系方式见联机帮助。", MsgBoxStyle.Information)
       End Sub

       Public Sub mnupopdocuser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupopdocuser.Click
           Dim strPartID As String = ""
           Dim strDoi As String
           ' Only the part id is taken from the node tag; the other outputs are discarded.
           GetObjectInfo(tvPS.SelectedNode.Tag, "", strPartID, "")
           Dim strName As String = tvPS.SelectedNode.Name
           ' The document type is the text between the first and second "__" in the node name. For
           ' example, "doc__DWG__5" becomes "DWG__5" and then "DWG".
           strName = Mid(strName, InStr(strName, "__") + 2)
           Dim indexFind As Integer = InStr(strName, "__")
           Dim strDocType As String = Strings.Left(strName, indexFind - 1)
           ' The holder lookup uses the type name from g_DocType. An empty result means nobody
           ' holds the document, which selects the first message below.
           Dim strUser As String = DocCommFunc.GetDocHolder(strPartID, Define.g_DocType.GetTypeName(strDocType))
           ' The name is the selected node's text up to its first comma, or the whole text
           ' when it has no comma.
           Dim strNodeText As String = tvPS.SelectedNode.Text
           Dim strName1 As String = If(strNodeText.IndexOf(",") >= 0, strNodeText.Substring(0, strNodeText.IndexOf(",")), strNodeText)
           If strUser = "" Then
               MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & strName1 & " ] " & ResourceComm.GetResourceInfo("M_NobodyUsing") & "。", MsgBoxStyle.Information)
           Else
               ' 显示签入者.
               MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & strName1 & " ] " & ResourceComm.GetResourceInfo("M_being") & " [ " & strUser & "(" & Define.g_Person.GetPsnName(strUser) & ") ] " & ResourceComm.GetResourceInfo("C_update") & "。", MsgBoxStyle.Information)
           End If
       End Sub

       Public Sub mnupoppartcheckin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartcheckin.Click
           Dim objType As String = ""
           Dim strPartID As String = ""
           Dim Ver, strVer As String
           Dim strPartType As String = ""
           Dim Result As String = ""
           Dim strStatus As String = ""
           Dim msgrtn As MsgBoxResult
           Dim i As Integer
           Dim aviewType As Integer
           ' objType receives the node's type prefix. "prt" is mapped to "PartMaster" for the
           ' rights and workflow calls, while other types keep their own type and use its class
           ' name.
           GetObjectInfo(nodeA.Tag, objType, strPartID, strVer)
           Dim checkoutUser As String = ""
           Dim checkoutDate As String = ""

           '判断是否已经提交工作流，提交工作流后不可更新
           BrlCommFunc.CheckObjEdit(strPartID, checkoutUser, checkoutDate, strStatus, True)
           If (CInt(strStatus) And 1) = 1 Then
               MsgBox(ResourceComm.GetResourceInfo("M_TheObjSubmitWF"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
               Exit Sub
           End If

           If LCase(objType) = "prt" Then
               objType = "PartMaster"
               strPartType = objCurPart.PartType
               aviewType = Define.g_RightClass.GetObjARight("PartMaster", strPartID, strVer)
           Else
               aviewType = Define.g_RightClass.GetObjARight(objType, strPartID, strVer)
               strPartType = BrlCommFunc.GetClassName(objType)
           End If

           Dim autoPromote As Boolean

           ' Trace of the choice: with workflow disabled the result is No, so autoPromote is True.
           ' With workflow enabled but bit 2048 absent from the rights mask, the result is Yes
           ' without a prompt, so autoPromote is False. With bit 2048 set, the user chooses, and
           ' Cancel leaves before any transaction starts.
           If Define.g_FunctionConfig.HasWorkFlow Then
               If (aviewType And 2048) = 2048 Then
                   msgrtn = MsgBox(ResourceComm.GetResourceInfo("M_createappvalpro"), MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel)
               Else
                   msgrtn = MsgBoxResult.Yes
               End If
           Else
               msgrtn = MsgBoxResult.No
           End If

           If msgrtn = MsgBoxResult.Cancel Then Exit Sub
           If msgrtn = MsgBoxResult.Yes Then
               autoPromote = False
           Else
               autoPromote = True
           End If

           ' Tasks queued from here on are either run by ExecuteTransTasks or dropped by
           ' CancelTransTasks in the Try block below.
           AccessDatabase.StartTransTasks()
           Dim colTmp As New Collection
           Dim colObjInfo As New Collection
           ' The keyed entries "id", "name", "ver", "objType", "objTypeName" and "objectId" form
           ' the single object record that is handed to ObjCheckIn inside colObjInfo.
           colTmp.Add(strPartID, "id")
           colTmp.Add(objCurPart.GetValue("name"), "name")
           colTmp.Add(strVer, "ver")
           colTmp.Add(objType, "objType")
           colTmp.Add(strPartType, "objTypeName")
           colTmp.Add(objCurPart.EvvovoObjectId, "objectId")
           colObjInfo.Add(colTmp)
           Try
               '检入零件
               If WorkFlowEditor.ObjCheckIn(autoPromote, colObjInfo, Result) = 0 Then
                   AccessDatabase.CancelTransTasks()
                   If Result <> "" Then
                       MsgBox(Result)
                       Exit Sub
                   End If
               Else
                   ' The log entry is written before the queued tasks run. An error string from
                   ' ExecuteTransTasks aborts with the check-in failure message before any node or
                   ' view is updated.
                   BrlCommFunc.SaveToLog(strPartID, PartCommFunc.GetPartName(strPartID, 0), strPartType, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_checkin") & strPartType, True, "")
                   Dim strErrMsg As String = AccessDatabase.ExecuteTransTasks()
                   If strErrMsg <> "" Then
                       MsgBox(ResourceComm.GetResourceInfo("M_CheckinFail") & strErrMsg)
                       Exit Sub
                   Else
                       ' With auto-promotion, image 27 maps to 1, 31 to 30, 25 to 19 and 33 to 32,
                       ' the reverse of the check-out mapping; other indices are left unchanged.
                       ' The object is then removed through one delegate and its folder status is
                       ' set to the effective text.
                       If autoPromote Then
                           If nodeA.ImageIndex = 27 Then
                               nodeA.ImageIndex = 1
                               nodeA.SelectedImageIndex = 1
                           ElseIf nodeA.ImageIndex = 31 Then
                               nodeA.ImageIndex = 30
                               nodeA.SelectedImageIndex = 30
                           ElseIf nodeA.ImageIndex = 25 Then
                               nodeA.ImageIndex = 19
                               nodeA.SelectedImageIndex = 19
                           ElseIf nodeA.ImageIndex = 33 Then
                               nodeA.ImageIndex = 32
                               nodeA.SelectedImageIndex = 32
                           End If
                           If Not UilCommFunc.delegateDeleteObject Is Nothing Then
                               UilCommFunc.delegateDeleteObject.Invoke(strPartID, "PartMaster", strVer)
                           End If
                           If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                               UilCommFunc.delegateUpdateStatusInFolder.Invoke(strPartID, "PartMaster", ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                           End If
                       Else
                           ' Without auto-promotion, only the object's status text changes, to the
                           ' submitted-edit resource text.
                           If Not UilCommFunc.delegateUpdateStatus Is Nothing Then
                               UilCommFunc.delegateUpdateStatus.Invoke(strPartID, "PartMaster", strVer, ResourceComm.GetResourceInfo("C_submitEdit"))
                           End If
                       End If
                   End If
               End If

           Catch eX As Exception
               ' Any exception inside the Try cancels the queued tasks and reports the exception
               ' message.
               AccessDatabase.CancelTransTasks()
               MsgBox(ResourceComm.GetResourceInfo("M_CheckinFail") & eX.Message)
           End Try

       End Sub

       Public Sub mnupoppartcheckout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartcheckout.Click
           Dim bIfGreate As Boolean
           Dim bSendMsg As Boolean       '是否借用零件,发消息
           Dim strType As String = ""
           Dim strPartID As String = ""
           Dim strVer As String = ""
           Dim strObjType As String
           Dim strCheckoutReason As String = ""
           Dim strResult As String = ""
           Dim lversion As Integer
           Dim stringReturn As String
           Dim msgrtn As MsgBoxResult
           Dim colSubInfo As New Collection
           ' The part name is the node text before its first comma.
           Dim strPartName As String = nodeA.Text.Substring(0, nodeA.Text.IndexOf(","))
           ' The outputs land in strPartID, strType and strVer in that order. strType is then used
           ' as the part identifier for the pre-check, rights lookup, check-out, tag rebuild and
           ' notifications.
           GetObjectInfo(nodeA.Tag, strPartID, strType, strVer)
           ' An empty return means check-out may proceed. The pre-check also fills strResult and
           ' lversion, which later give the new version number and the workspace entry.
           stringReturn = PartCommFunc.CheckBeforeCheckout(strType, CInt(strVer), strResult, lversion)
           If stringReturn = "" Then
               '检出零件
               Dim irtn As Integer = Define.g_RightClass.GetObjARight("partmaster", strType, strVer)
               ' Rights bits decide the prompt. With both 1024 and 4, the user picks a new version
               ' (Yes) or none (No). With only 4, a confirmation forces a new version. With only
               ' 1024, a confirmation keeps the current version. With neither, check-out is
               ' refused.
               If (irtn And 1024) = 1024 And (irtn And 4) = 4 Then
                   msgrtn = MsgBox(ResourceComm.GetResourceInfo("l") & " [" + strPartName + "] " & ResourceComm.GetResourceInfo("M_WheCreaNewVersion"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
                   If msgrtn = MsgBoxResult.Cancel Then
                       Exit Sub
                   Else
                       If msgrtn = MsgBoxResult.No Then
                           bIfGreate = False
                       Else
                           bIfGreate = True
                       End If
                   End If
               ElseIf (irtn And 1024) <> 1024 And (irtn And 4) = 4 Then
                   msgrtn = MsgBox(((ResourceComm.GetResourceInfoReplace("M_WheLitVerofDetePart")) & " [" + strPartName + "]?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                   If msgrtn = MsgBoxResult.No Then
                       Exit Sub
                   Else
                       bIfGreate = True
                   End If
               ElseIf (irtn And 1024) = 1024 And (irtn And 4) <> 4 Then
                   msgrtn = MsgBox(ResourceComm.GetResourceInfoReplace("M_WheNoLitVerofDetePart") & " [" + strPartName + "]?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                   If msgrtn = MsgBoxResult.No Then
                       Exit Sub
                   Else
                       bIfGreate = False
                   End If
               Else
                   MsgBox("您没有对此零件进行检出的权利.", MsgBoxStyle.Exclamation)
                   Exit Sub
               End If

               ' bSendMsg stays False unless the user answers Yes. It only sends the borrow
               ' message after a successful check-out.
               msgrtn = MsgBox(ResourceComm.GetResourceInfoReplace("M_cheoupartwhesendmes"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
               If msgrtn = MsgBoxResult.Yes Then
                   bSendMsg = True
               End If
           Else
               MsgBox(stringReturn)
               Exit Sub
           End If
           ' bIfGreate carries the user's version choice into the actual check-out. A non-empty
           ' return is shown, and the handler ends without touching the tree.
           stringReturn = PartCommFunc.CheckoutPart(strType, "", strResult, lversion, bIfGreate)
           If stringReturn = "" Then
               If bIfGreate = False Then
                   MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & strPartName & " ] " & ResourceComm.GetResourceInfo("M_NoLitVerofDeteCheckoutCom"), MsgBoxStyle.Information)
               Else
                   MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & strPartName & " ] " & ResourceComm.GetResourceInfo("M_LitVerofDeteCheckoutCom"), MsgBoxStyle.Information)
                   Dim strLeft As String
                   ' For a new version, the selected node's text keeps everything up to and
                   ' including its last comma and gets lversion + 1 appended. So "Bracket,2" with
                   ' lversion 2 becomes "Bracket,3", and the tag becomes "prt__<id>__3".
                   strLeft = Strings.Left(tvPS.SelectedNode.Text, InStrRev(tvPS.SelectedNode.Text, ","))
                   tvPS.SelectedNode.Text = Trim(strLeft) & Int(lversion) + 1
                   tvPS.SelectedNode.Tag = "prt__" & Trim(strType) & "__" & Int(lversion) + 1
                   Dim colDoc As Collection    '工程图
                   Dim strDoc() As String
                   ' Each document linked to the part's previous version is checked out for the
                   ' current user. Its part-to-document link is then moved to the part's next
                   ' version and to the document's version plus one.
                   colDoc = PartCommFunc.GetPartDocFile(strType, CInt(strVer))
                   Dim objDocMaster As New PdmDocMaster
                   If colDoc.Count > 0 Then
                       For Each strDoc In colDoc
                           objDocMaster.CheckOut(strDoc(0), strDoc(4), Define.g_PdmSystem.CurUser, strDoc(3), Define.g_DocType.GetTypeName(strDoc(4)), "", "", "")
                           PartCommFunc.UpdatePartToDocVersion(strType, CInt(strVer + 1), strDoc(0), CInt(strDoc(3)) + 1)
                       Next
                   End If
               End If
               ' Image 1 maps to 27, 30 to 31, 19 to 25 and 32 to 33, the inverse of the
               ' auto-promote check-in mapping; other indices are left unchanged.
               If nodeA.ImageIndex = 1 Then
                   nodeA.ImageIndex = 27
                   nodeA.SelectedImageIndex = 27
               Else
                   If nodeA.ImageIndex = 30 Then
                       nodeA.ImageIndex = 31
                       nodeA.SelectedImageIndex = 31
                   Else
                       If nodeA.ImageIndex = 19 Then
                           nodeA.ImageIndex = 25
                           nodeA.SelectedImageIndex = 25
                       Else
                           If nodeA.ImageIndex = 32 Then
                               nodeA.ImageIndex = 33
                               nodeA.SelectedImageIndex = 33
                           End If
                       End If
                   End If
               End If
               ' Reloads the properties of the clicked part, when one is held, so they reflect the
               ' check-out.
               If Not objCurPartClick Is Nothing Then
                   objCurPartClick.GetProperty(Nothing)
               End If
               ' In the workspace record, element 1 is the new version when one was created and
               ' the current version otherwise. The timestamp has second precision.
               Dim colInfo() As String = {strType, If(bIfGreate, CStr(lversion + 1), CStr(lversion)), ResourceComm.GetResourceInfo("l"), strPartID, strResult, Format(Now, "yyyy-MM-dd HH:mm:ss"), "", "", "", strPartName}
               colSubInfo.Add(colInfo)
               If Not UilCommFunc.delegateAddObjectToWorkspace Is Nothing Then
                   UilCommFunc.delegateAddObjectToWorkspace.Invoke(colSubInfo, 0)
               End If
               If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                   If bIfGreate Then
                       UilCommFunc.delegateUpdateStatusInFolder.Invoke(strType, "PartMaster", ResourceComm.GetResourceInfo("C_checkout"), Define.g_PdmSystem.CurUser, CStr(lversion + 1), "", "")
                   Else
                       UilCommFunc.delegateUpdateStatusInFolder.Invoke(strType, "PartMaster", ResourceComm.GetResourceInfo("C_checkout"), Define.g_PdmSystem.CurUser, CStr(lversion), "", "")
                   End If
               End If
               If bSendMsg = True Then
                   PartCommFunc.SendPartBorrowMessage(strType)
               End If
               ' colSubInfo already holds the record added above, so the checked-out node is
               ' re-expanded here.
               If colSubInfo.Count > 0 Then
                   tvPS.TvExpand1(nodeA)
               End If
           Else
               MsgBox(stringReturn)
               Exit Sub
           End If
       End Sub

       Public Sub mnupoppartcopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartcopy.Click
           Dim strID As String
           Dim strType As String
           Dim strValue As String
           Dim index As Integer
           Dim indexFind As Integer
           Dim nodeParent As TreeNode
           intCopyNum = 1
           strCopy = tvPS.SelectedNode.Tag
           ' With a tag such as "prt__P01__2", strValue becomes "P01__2" and strType becomes
           ' "P01", so strType holds the copied item's id.
           strValue = Mid(strCopy, InStr(strCopy, "__") + 2)
           strType = Strings.Left(strValue, InStr(strValue, "__") - 1)
           nodeParent = tvPS.SelectedNode.Parent
           ' BOM values are reloaded only when the parent node is a part. The parent's id and
           ' version are parsed the same way and used to read the copied child's BOM attributes
           ' under the current view type. Otherwise colBomValue keeps its previous contents.
           strValue = Strings.Left(nodeParent.Tag, 3)
           If strValue = "prt" Then
               strValue = nodeParent.Tag
               strValue = Mid(strValue, InStr(strValue, "__") + 2)
               strID = Strings.Left(strValue, InStr(strValue, "__") - 1)
               index = InStr(strValue, "__")
               indexFind = CShort(Mid(strValue, index + 2))
               colBomValue = PartCommFunc.GetBomPropertyValue(strID, indexFind, strType, viewType, userBOMAttr, intCopyNum)
           End If
           ' Clearing bLv makes the next paste use this tree copy rather than colTmp.
           bLv = False
       End Sub

       Public Sub mnupoppartcut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartcut.Click
           ' Copy runs first so that it can read the selected node's tag and parent before
           ' DeleteItem removes the node.
           mnupoppartcopy_Click(eventSender, eventArgs)
           DeleteItem()
       End Sub

       Public Sub mnupoppartdel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1Del.Click, mnupoppartdel.Click
           Dim nodeDel As TreeNode
           nodeDel = tvPS.SelectedNode
           ' With nothing selected, nothing happens; otherwise a wait cursor is shown while the
           ' item is deleted.
           If nodeDel Is Nothing Then Exit Sub
           Me.Cursor = Cursors.WaitCursor
           DeleteItem()
           Me.Cursor = Cursors.Default
       End Sub

       Public Sub mnupoppartpaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartpaste.Click
           ' The rights check guards both paste modes.
           If Not HasRight(objCurPart, True, True) Then
               Exit Sub
           End If
           ' In the list clipboard, each colTmp entry is a string array holding the id, then the
           ' quantity, then BOM values from element 2 onward.
           If bLv Then
               If colTmp Is Nothing Then Exit Sub
               Dim tmp As String, i As Integer, ubnd As Integer, j As Integer
               Dim strPartType As String = Strings.Left(tvPS.SelectedNode.Tag.ToString, 3)
               For i = 1 To colTmp.Count
                   tmp = DirectCast(colTmp(i), String())(0)
                   ' Pasting the current part under itself stops the whole loop, so entries
                   ' already processed stay added.
                   If tmp = objCurPart.PartID Then
                       MsgBox(ResourceComm.GetResourceInfo("l") & "[" & tmp & "]" & ResourceComm.GetResourceInfo("M_CantAsSelfSubPart"), MsgBoxStyle.Information)
                       Exit Sub
                   End If
                   Dim intQty As Integer
                   intQty = CInt(DirectCast(colTmp(i), String())(1))
                   ' colBomValue is rebuilt for every entry so that each sub-part gets only its
                   ' own BOM values.
                   colBomValue = New Collection
                   For j = 2 To UBound(DirectCast(colTmp(i), String()))
                       colBomValue.Add(DirectCast(colTmp(i), String())(j))
                   Next
                   ' The node type comes from the first three characters of the selected tag, and
                   ' only "prt" adds a sub-part, using the entry's quantity and userBOMAttr
                   ' directly.
                   Select Case strPartType
                       Case "prt"
                           objCurPart.AddSubWithViewType(tmp, 1, intQty, userBOMAttr, colBomValue, 0, False)
                       Case "grp"

                       Case "fun"

                   End Select
               Next
               MsgBox(ResourceComm.GetResourceInfo("M_NodePasteCom"), MsgBoxStyle.Information)
           Else
               If strCopy <> "" Then
                   ' A tree paste is refused when the copied tag, after trimming, equals the
                   ' selected node's tag.
                   If Trim(strCopy) = Trim(tvPS.SelectedNode.Tag) Then
                       MsgBox(ResourceComm.GetResourceInfo("l") & "[" & objCurPart.EvvovoObjectId & "]" & ResourceComm.GetResourceInfo("M_CantAsSelfSubPart") & "。", MsgBoxStyle.Information)
                       Exit Sub
                   End If
                   Dim intQty As Integer
                   Dim listProperty As Collection
                   Dim strID As String
                   Dim strValue As String
                   Dim index As Integer
                   strValue = Mid(strCopy, InStr(strCopy, "__") + 2)
                   index = InStr(strValue, "__")
                   strID = Strings.Left(strValue, index - 1)
                   listProperty = New Collection
                   Dim i As Integer
                   ' listProperty holds the Name of each ClassProperty in userBOMAttr, in the same
                   ' order, and is passed alongside colBomValue.
                   For i = 1 To userBOMAttr.Count
                       listProperty.Add(DirectCast(userBOMAttr(i), ClassProperty).Name)
                   Next
                   ' The quantity is intCopyNum, which copy sets to 1. Afterwards the tree node is
                   ' re-expanded and the list is refilled.
                   objCurPart.AddSubWithViewType(strID, 1, intCopyNum, listProperty, colBomValue, 0, False)
                   tvPS.TvExpand1(tvPS.SelectedNode)
                   Me.FillLv()
               End If
           End If
       End Sub
   End Class

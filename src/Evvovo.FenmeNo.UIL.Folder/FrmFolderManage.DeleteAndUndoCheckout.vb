' Handles the folder-management form's delete, undo-checkout and set-rights menu commands, and
' appends objects handed over by other screens to the open folder's tree lists. Both bulk commands
' first copy the tree-list selection and skip attachment and folder rows. They run per-object
' checks that collect reasons into message strings, and wrap each object's database changes in its
' own StartTransTasks/ExecuteTransTasks unit, cancelling it on any failure. After a successful
' commit, the UilCommFunc delegates are invoked if assigned, and the collected messages are shown
' together once the loop ends.
Imports Evvovo.FenmeNo.Common.Resource

Partial Public Class FrmFolderManage
    Inherits BRL.UserControl.CustomForm

#Region "定义变量"

#End Region

#Region "菜单-按钮"

#Region "删除对象"

    ''' <summary>
    ''' Deletes each selected object on its own, so one refusal or failure doesn't stop the rest.
    ''' Rows whose icon falls in the imageIndexPartWithDocST..imageIndexDocCheckST range are only
    ''' removed from curFolderId through pdmFolder.DeleteObj. All other rows are deleted outright,
    ''' parts through DelPart and documents through PdmDocMaster.Delete, after checkout,
    ''' project-task and reference checks. Skipped names go into three lists (checked out, no right,
    ''' failed) that become one summary dialog.
    ''' </summary>
    Private Sub ToolStripMenuItemObjDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjDel.Click
        Dim strDelDocAlreadyUsed, strMessage, strMessageNotDel, strMessageNotRight, classId, fileName, objID, objName, keyword, changerId As String
        Dim verNo As Integer
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim EffectStatus As Boolean
        Dim doc As BRL.Document.PdmDocMaster
        Dim taskName As String
        Dim usedByName As String
        Dim strResult As String
        ' Answering No returns before the cursor changes or any object is examined.
        If MsgBox(ResourceComm.GetResourceInfo("M_confdelseleobj"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        '去掉附件节点
        Dim listTn As New Collection
        ' The selection is copied into a separate collection, so the loop below does not walk the
        ' live selection while delegates remove objects; attachment rows are left out here.
        For Each tn In currentTreeList.Selection
            If CStr(tn.Tag) = AttachmentTag Then
            Else
                listTn.Add(tn)
            End If
        Next
        For Each tn In listTn
            '若选择的是文件夹，则不处理
            classId = tn.Item(keyClsId).ToString
            ' Folder rows share the list with objects but are never deleted by this command.
            If classId = "ProductFolder" Or classId = "Folder" Then
                GoTo Next_
            End If
            '对象读取
            objID = tn.Item(keyId).ToString
            ' Columns 0, 1, 2, 3 and 7 are read as name, version, file name, keyword and checkout
            ' holder; the holder is trimmed so a blank cell counts as not checked out.
            objName = tn.Item(0).ToString
            verNo = CInt(tn.Item(1).ToString)
            keyword = tn.Item(3).ToString
            fileName = tn.Item(2).ToString
            changerId = Trim(tn.Item(7).ToString)
            ' EffectStatus picks the branch used later: True only removes the object from the
            ' current folder, False deletes the object itself.
            If (tn.ImageIndex >= imageIndexPartWithDocST And tn.ImageIndex <= imageIndexDocCheckST) Then
                EffectStatus = True
            Else
                EffectStatus = False
            End If
            '不是生效状态的对象，若已被检出，不允许删除
            If EffectStatus = False And changerId <> "" Then
                strMessage = strMessage & objName & vbCrLf
                GoTo Next_
            End If
            '权限处理
            If Not BRL.GlobalDefine.Define.g_RightClass.IfHasObjRight2(classId, objID, enumRight.删除, curFolderId, verNo) Then
                strMessageNotRight = strMessageNotRight & objName & vbCrLf
                GoTo Next_
            End If
            If EffectStatus = False Then
                ' Only when the project module is configured: a non-empty task name means the
                ' object is tied to that task, and it is refused.
                If BRL.GlobalDefine.Define.g_FunctionConfig.HasProject Then
                    taskName = BRL.Project.PrjCommfunc.GetTaskName(classId, objID, CStr(verNo))
                    If taskName <> "" Then
                        strMessageNotDel = strMessageNotDel & objName & "，" & ResourceComm.GetResourceInfo("M_failresistask") & " [" & taskName & "] " & ResourceComm.GetResourceInfo("M_thedeliverable") & vbCrLf
                        GoTo Next_
                    End If
                End If
                '对工作区对象上的引用关系判断，若被引用，是否继续
                If LCase(classId) <> "partmaster" Then
                    If BRL.Document.DocCommFunc.IsDocUsed(objID, classId, usedByName) Then
                        If MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & "【" & objName & "】" & ResourceComm.GetResourceInfo("M_being") & "  " & usedByName & ResourceComm.GetResourceInfo("M_refwhecontinue"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            GoTo Next_
                        End If
                    End If
                End If
                If pdmFolder.IsFolderUsed(objID, classId) Then
                    If MsgBox(ResourceComm.GetResourceInfo("C_object") & "【" & objName & "】" & ResourceComm.GetResourceInfo("M_beingother") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_therefwhecontinue"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        GoTo Next_
                    End If
                End If
            End If
            ' Each object gets its own unit: every failure path below calls CancelTransTasks
            ' before jumping to Next_, so no queued work carries into the next object's unit.
            DEL.Common.AccessDatabase.StartTransTasks()
            If EffectStatus = False Then
                If LCase(classId) = "partmaster" Then
                    strResult = BRL.Part.PartCommFunc.DelPart(objID, verNo)
                    ' DelPart returns an empty string on success and otherwise the error text,
                    ' which is added to the failure message.
                    If strResult = "" Then
                        BRL.Common.BrlCommFunc.SaveToLog(objName, keyword, ResourceComm.GetResourceInfo("l"), BRL.GlobalDefine.Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_delpartallver"))
                    Else
                        DEL.Common.AccessDatabase.CancelTransTasks()
                        strMessageNotDel = strMessageNotDel & objName & "，" & ResourceComm.GetResourceInfo("M_failure") & strResult & vbCrLf
                        GoTo Next_
                    End If
                Else
                    doc = New BRL.Document.PdmDocMaster
                    If doc.Delete(objID, classId, fileName) Then
                        BRL.Common.BrlCommFunc.SaveToLog(objName, keyword, fileName, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_delimgdocallver"))
                    Else
                        DEL.Common.AccessDatabase.CancelTransTasks()
                        strMessageNotDel = strMessageNotDel & objName & vbCrLf
                        GoTo Next_
                    End If
                End If
            Else
                ' For rows in the icon range only the association with curFolderId is removed, and
                ' the log text records that folder id.
                If pdmFolder.DeleteObj(objID, classId, curFolderId) Then
                    BRL.Common.BrlCommFunc.SaveToLog(objName, keyword, fileName, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_delobjindir") & "【" & CStr(curFolderId) & "】" & ResourceComm.GetResourceInfo("M_shortcutsin"))
                Else
                    DEL.Common.AccessDatabase.CancelTransTasks()
                    strMessageNotDel = strMessageNotDel & objName & vbCrLf
                    GoTo Next_
                End If
            End If
            ' ExecuteTransTasks returns an empty string on success; a non-empty result is the
            ' commit error, and the delegate is then not called, so other views keep the object.
            strResult = DEL.Common.AccessDatabase.ExecuteTransTasks()
            If strResult <> "" Then
                strMessageNotDel = strMessageNotDel & objName & "，" & ResourceComm.GetResourceInfo("M_failure") & strResult & vbCrLf
            Else
                If UIL.Common.UilCommFunc.delegateDeleteObjectFromFolder IsNot Nothing Then
                    UIL.Common.UilCommFunc.delegateDeleteObjectFromFolder.Invoke(objID, classId)
                End If
            End If
Next_:
        Next

        ToolStripStatusLabelShowText()
        Me.Cursor = Cursors.Arrow
        ' Each non-empty list gets its own heading; when nothing was collected, no dialog appears.
        If strMessage <> "" Then
            strDelDocAlreadyUsed = strDelDocAlreadyUsed & ResourceComm.GetResourceInfo("M_folobjalcheond") & "：" & vbCrLf & strMessage & vbCrLf
        End If
        If strMessageNotRight <> "" Then
            strDelDocAlreadyUsed = strDelDocAlreadyUsed & ResourceComm.GetResourceInfo("M_folobjnotpertodelnd") & "：" & vbCrLf & strMessageNotRight & vbCrLf
        End If
        If strMessageNotDel <> "" Then
            strDelDocAlreadyUsed = strDelDocAlreadyUsed & ResourceComm.GetResourceInfo("M_folobjdelerrnd") & "：" & vbCrLf & strMessageNotDel & vbCrLf
        End If
        If strDelDocAlreadyUsed <> "" Then
            MsgBox(strDelDocAlreadyUsed, MsgBoxStyle.Information)
        End If

    End Sub

#End Region

#Region "撤消检出"

    ''' <summary>
    ''' Undoes checkout only for objects held by the current user, compared case-insensitively. The
    ''' Yes/No answer becomes bUpState, which only UndoPart receives; Cancel returns before anything
    ''' changes. Documents above version 1 are reverted with UndoCheckOut, while version 1 or lower
    ''' is deleted, since no earlier version remains.
    ''' </summary>
    Private Sub ToolStripMenuItemObjUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjUndo.Click
        Dim classId, strObjID, strFileName, strObjName, strKeyword, changerId As String
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim isEffectStatus, IsCopy, bUpState, bDelDoc As Boolean
        Dim isUpStatus As MsgBoxResult
        Dim verNo, checkOutStatus As Integer
        Dim strMessageUndo, tmpMsg, strTaskName As String
        Dim count As Integer
        Dim doc As BRL.Document.PdmDocMaster
        Dim colObj As Collection
        strMessageUndo = ""
        isUpStatus = MsgBox(ResourceComm.GetResourceInfo("M_revobjberefwhegivetip"), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
        If isUpStatus = MsgBoxResult.Cancel Then
            Exit Sub
        ElseIf isUpStatus = MsgBoxResult.Yes Then
            bUpState = True
        ElseIf isUpStatus = MsgBoxResult.No Then
            bUpState = False
        End If

        Me.Cursor = Cursors.WaitCursor
        ' BeginUpdate holds off tree repainting while delegates change rows; the matching
        ' EndUpdate after the loop lets the list redraw.
        currentTreeList.BeginUpdate()
        colObj = New Collection
        For Each tn In currentTreeList.Selection
            colObj.Add(tn)
        Next
        For Each tn In colObj
            tn = tn
            '若是文件夹，不处理
            If CStr(tn.Tag) = AttachmentTag Then
            Else
                classId = tn.Item(keyClsId).ToString
                If classId = "ProductFolder" Or classId = "Folder" Then
                    GoTo Next_
                End If
                strObjID = tn.Item(keyId).ToString
                strObjName = tn.Item(0).ToString
                verNo = CInt(tn.Item(1).ToString)
                strKeyword = tn.Item(3).ToString
                ' For parts strFileName is a fixed resource text rather than column 2; it is
                ' passed to the checkout query and to the log.
                If LCase(classId) = "partmaster" Then
                    strFileName = ResourceComm.GetResourceInfo("l")
                Else
                    strFileName = tn.Item(2).ToString
                End If
                changerId = Trim(tn.Item(7).ToString)
                ' Rows in this range are only reported: the processing lives in the Else branch,
                ' so control falls through to Next_ without a GoTo.
                If (tn.ImageIndex >= imageIndexPartWithDocST And tn.ImageIndex <= imageIndexDocCheckST) Then
                    strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("C_object") & " 【" & strObjName & "】" & ResourceComm.GetResourceInfo("M_isshortcutreobj") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_berevoking") & vbCrLf
                Else
                    ' The empty first branch means the current user holds the object and
                    ' processing continues; an empty holder or another user's hold is reported and
                    ' skipped.
                    If LCase(BRL.GlobalDefine.Define.g_PdmSystem.CurUser) = LCase(changerId) Then
                    ElseIf changerId = "" Then
                        strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("C_object") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_effstatusopinv") & vbCrLf
                        GoTo Next_
                    Else
                        strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("C_object") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_bytheuser") & " 【" & changerId & "】 " & ResourceComm.GetResourceInfo("M_checkoutopinv") & vbCrLf
                        GoTo Next_
                    End If
                    BRL.Part.PartCommFunc.PartChkOutNoIncreateVer(strObjID, verNo.ToString, isEffectStatus, IsCopy, strFileName, checkOutStatus)
                    ' 9999 is mapped to 0 before the bit test below, so that value sets no flags.
                    checkOutStatus = IIf(checkOutStatus = 9999, 0, checkOutStatus)

                    If BRL.GlobalDefine.Define.g_FunctionConfig.HasWorkFlow Then
                        ' With workflow enabled, a status with the PDM_REVISE_CHECKOUT bit set
                        ' blocks the undo; a status of 0, including the mapped 9999, passes.
                        If (checkOutStatus And PDM_CONST.PDM_REVISE_CHECKOUT) = PDM_CONST.PDM_REVISE_CHECKOUT Then
                            strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("C_object") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_alsubmitproopinv") & vbCrLf
                            GoTo Next_
                        End If
                    End If
                    If BRL.GlobalDefine.Define.g_FunctionConfig.HasProject Then
                        strTaskName = BRL.Project.PrjCommfunc.GetTaskName(classId, strObjID, verNo.ToString)
                        If strTaskName <> "" Then
                            strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("C_object") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_istask") & " 【" & strTaskName & "】 " & ResourceComm.GetResourceInfo("M_thedelivcheck") & vbCrLf
                            GoTo Next_
                        End If
                    End If

                    '处理内容
                    DEL.Common.AccessDatabase.StartTransTasks()
                    '撤消检出
                    If LCase(classId) = "partmaster" Then
                        ' UndoPart also sets bDelDoc, which is read after the commit to choose the
                        ' folder update.
                        If Not BRL.Part.PartCommFunc.UndoPart(strObjID, verNo, bUpState, bDelDoc) Then
                            DEL.Common.AccessDatabase.CancelTransTasks()
                            strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("l") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_revfail") & vbCrLf
                            GoTo Next_
                        End If
                    Else
                        doc = New BRL.Document.PdmDocMaster
                        ' Version 2 or higher reverts to the earlier version; version 1 has
                        ' nothing to revert to, so the document is deleted, with "1" as the extra
                        ' argument to Delete.
                        If verNo > 1 Then
                            If Not doc.UndoCheckOut(strObjID, CStr(verNo), strFileName, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, classId) Then
                                DEL.Common.AccessDatabase.CancelTransTasks()
                                strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_revfail") & vbCrLf
                                GoTo Next_
                            End If
                        Else
                            If Not doc.Delete(strObjID, classId, strFileName, "1") Then
                                DEL.Common.AccessDatabase.CancelTransTasks()
                                strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_revfail") & vbCrLf
                                GoTo Next_
                            End If
                        End If
                    End If

                    BRL.Common.BrlCommFunc.SaveToLog(strObjName & "," & CStr(verNo), strKeyword, strFileName, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_dischargeobject"))
                    ' A non-empty result is the commit error text; the folder delegates and count
                    ' are only touched when it is empty.
                    tmpMsg = DEL.Common.AccessDatabase.ExecuteTransTasks
                    If tmpMsg <> "" Then
                        strMessageUndo = strMessageUndo & ResourceComm.GetResourceInfo("C_object") & " 【" & strObjName & "】 " & ResourceComm.GetResourceInfo("M_revfailres") & tmpMsg & vbCrLf
                    Else
                        ' For parts, bDelDoc is an output of UndoPart and selects which folder
                        ' update follows. Undoing version 1 leaves no version, so the object is
                        ' removed from the folder. Otherwise the folder shows the previous
                        ' version: undoing version 3 displays version 2.
                        If LCase(classId) = "partmaster" And bDelDoc Then
                            If UIL.Common.UilCommFunc.delegateUpdateStatusInFolder IsNot Nothing Then
                                UIL.Common.UilCommFunc.delegateUpdateStatusInFolder.Invoke(strObjID, classId, ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                            End If
                        ElseIf (LCase(classId) = "partmaster" And verNo = 1) Or (LCase(classId) <> "partmaster" And verNo <= 1) Then
                            '只有一个版本，删除关联
                            If UIL.Common.UilCommFunc.delegateDeleteObjectFromFolder IsNot Nothing Then
                                UIL.Common.UilCommFunc.delegateDeleteObjectFromFolder.Invoke(strObjID, classId)
                            End If
                        Else
                            If UIL.Common.UilCommFunc.delegateUpdateStatusInFolder IsNot Nothing Then
                                UIL.Common.UilCommFunc.delegateUpdateStatusInFolder.Invoke(strObjID, classId, ResourceComm.GetResourceInfo("M_effect"), "", CStr(verNo - 1), "", "")
                            End If
                        End If
                        ' After the folder update, delegateDeleteObject receives the undone
                        ' version number as well as the id and class.
                        If UIL.Common.UilCommFunc.delegateDeleteObject IsNot Nothing Then
                            UIL.Common.UilCommFunc.delegateDeleteObject.Invoke(strObjID, classId, CStr(verNo))
                        End If
                        count = count + 1
                    End If
                End If
            End If
Next_:
        Next
        currentTreeList.EndUpdate()
        ToolStripStatusLabelShowText()
        Me.Cursor = Cursors.Arrow
        If strMessageUndo <> "" Then
            MsgBox(strMessageUndo, MsgBoxStyle.Information)
        End If

    End Sub

#End Region

#Region "设置权限"

    ''' <summary>
    ''' Managers skip the per-folder right check. The dialog receives a clone of the selected node,
    ''' so the form's own tree node isn't passed in, and it runs modally.
    ''' </summary>
    Private Sub ToolStripMenuItemSetRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSetRight.Click
        Dim rootID As Integer

        ' The folder id is parsed from the node's Name starting at its eighth character: seven
        ' leading characters followed by "15" give rootID 15.
        rootID = CInt(Mid(tvFolder.SelectedNode.Name, 8))
        If Me.m_IsManager Or UIL.Common.UilCommFunc.IsHasRight(rootID, enumRight.权限设定) Then
            Dim frm As New FrmFolderSetRight
            Dim nd As New TreeNode
            nd = tvFolder.SelectedNode.Clone
            frm.rootTreeNode = nd
            frm.RootId = rootID
            frm.RootName = tvFolder.SelectedNode.Text
            frm.FolderType = Me.m_FolderType
            frm.IsManager = Me.m_IsManager
            frm.ShowDialog()
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_nosetaccauthoopinv"), MsgBoxStyle.Information)
        End If
    End Sub

#End Region

#End Region

#Region " 将对象加入到文件夹"
    ''' <summary>
    ''' 将对象加入到文件夹
    ''' </summary>
    Public Sub AddObjToFolder(ByVal colObj As Collection, ByVal folderId As Integer)
        Dim arrObj As String()
        Dim arrControl() As System.Windows.Forms.Control
        Dim thisTreeList As DevExpress.XtraTreeList.TreeList
        Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        ' Only the folder now displayed is updated; a call for any other folder id returns at
        ' once.
        If folderId <> curFolderId Then
            Exit Sub
        End If

        ' colObj is a 1-based VB Collection of string arrays; each is reshaped by FolderRow into
        ' the column order the tree lists use.
        For i = 1 To colObj.Count
            arrObj = FolderRow(colObj.Item(i))
            For j = 1 To needDealListView.Count
                ' Each name in needDealListView is searched for among the form's controls and
                ' their children. The search-results list is skipped, and Exit For stops after the
                ' first other TreeList under that name, so each list gets one row per object.
                arrControl = Me.Controls.Find(CStr(needDealListView(j)), True)
                For k = 0 To UBound(arrControl)
                    If TypeOf arrControl(k) Is DevExpress.XtraTreeList.TreeList Then
                        thisTreeList = CType(arrControl(k), DevExpress.XtraTreeList.TreeList)
                        If thisTreeList.Name = "tvlSearchResult" Then Continue For
                        ' A parent id of -1 appends the node at the root level.
                        newNode = thisTreeList.AppendNode(arrObj, -1)
                        ' Position 9 holds the class value taken from input index 3, so the Tag is
                        ' what the PartMaster test and the attachment test compare.
                        newNode.Tag = arrObj(9)
                        If arrObj(9) = "PartMaster" Then
                            ' The image-index constants are also used as positions in arrObj. A
                            ' "1" there marks a part with documents, which gets HasChildren so an
                            ' expand button shows before children are loaded.
                            If arrObj(imageIndexPartWithDoc) = "1" Then
                                newNode.ImageIndex = imageIndexPartWithDocCheck
                                newNode.HasChildren = True
                            Else
                                newNode.ImageIndex = imageIndexPartNoDocCheck
                            End If
                        Else
                            ' Documents with icon data get their icon from DynamicLoadingIco,
                            ' which is also passed position 6 (the state); otherwise the default
                            ' document icon is used.
                            If arrObj(imageIndexDoc) <> "" Or arrObj(imageIndexPartNoDoc) <> "" Then
                                DynamicLoadingIco(newNode, arrObj(imageIndexDoc), arrObj(imageIndexPartNoDoc), arrObj(6))
                            Else
                                newNode.ImageIndex = imageIndexDocCheck
                            End If
                        End If
                        ' The selected icon mirrors the normal one, so a row's icon doesn't change
                        ' when it is selected.
                        newNode.SelectImageIndex = newNode.ImageIndex
                        ToolStripStatusLabelShowText()
                        Exit For
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' The create and edit screens hand over id, version, type, class, name, time, state, user and, from some,
    ''' custom properties and code; the lists hold code, version, type, name, creator, time, state, holder, custom
    ''' properties, class, shortcut, id, has-documents, icon file, creating program.
    ''' </summary>
    Private Shared Function FolderRow(ByVal r As String()) As String()
        ' Output positions: 0 code (input 9), 1 version, 2 type, 3 name (input 4), 4 and 7 both
        ' the user at input 7, 5 time, 6 state, 8 custom properties (input 8), 9 class (input 3),
        ' 10 shortcut fixed to "0", 11 id (input 0), 12 to 14 empty.
        Return New String() {IIf(r.Length > 9, r(9), r(0)), r(1), r(2), r(4), r(7), r(5), r(6), r(7), IIf(r.Length > 8, r(8), ""), r(3), "0", r(0), "", "", ""}
    End Function

#End Region

End Class

' Event handlers for the product-structure form's toolbars, context menus, grids and search box.
' They print a report for the selected product or part node, undo a document check-out inside a
' global database transaction, and host in-cell text editors for two grids. They also create an
' order from a structure node and run a structure check or a code search. The check and the search
' both use the recursive ExpandTv walk, which shares form fields with its callers: the depth pair
' strDeep/maxStrDeep, the four chk* counters and the searchObject match list. Each caller must
' reset strDeep to 1 and reload maxStrDeep before starting a walk.
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.DataObject
Imports System.io
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.Common.Declare
Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private Sub Toolbar2Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2Print.Click

        ' Nothing is printed unless a part or a product is selected. The operator is a
        ' non-short-circuit And, but both operands are plain flags.
        If Not bSelect And Not bSelPrd Then
            Exit Sub
        End If

        ' A product node cannot be reported while bCfg is set; the user is told to choose a
        ' configuration status instead.
        If Microsoft.VisualBasic.Left(tvPS.SelectedNode.Tag, 3) = "prd" Then
            If bCfg Then
                MsgBox(ResourceComm.GetResourceInfo("M_ProduReportNoSeleCSta"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Dim FrmPrint As PDMStdReport = New PDMStdReport
        With FrmPrint

            ' The tag prefix picks the report subject. A "prd" node sends its whole trimmed text
            ' with no status. A "prt" node sends only the text before the first comma (text
            ' "P100,A" gives "P100") together with the current configuration status. Any other
            ' prefix produces no report.
            If Microsoft.VisualBasic.Left(tvPS.SelectedNode.Tag, 3) = "prd" Then
                .PrdOrPart = "prd"
                .StrId = Trim(tvPS.SelectedNode.Text)
                .StatusId = ""
            ElseIf Microsoft.VisualBasic.Left(tvPS.SelectedNode.Tag, 3) = "prt" Then
                .PrdOrPart = "prt"
                .StrId = Trim(Microsoft.VisualBasic.Split(tvPS.SelectedNode.Text, ",")(0))
                .StatusId = objCfg.StatusId
            Else
                Exit Sub
            End If

            ' With the date box ticked, the report uses the picker's time; otherwise it uses the
            ' current time. Both are formatted to the minute.
            If chkDate.Checked Then
                .IsDate = True
                .StrDate = Format(txtDate.Value, "yyyy-MM-dd HH:mm")
            Else
                .IsDate = False
                .StrDate = Format(Now, "yyyy-MM-dd HH:mm")
            End If
            .IsOutputDoc = True
            .IsSign = True
            .Viewtype = viewType
            .OutputReport()
        End With
    End Sub

    Private Sub Toolbar2Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2Exit.Click
        Me.Close()
    End Sub

    Private Sub mnupopdocUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupopdocUndo.Click

        If MsgBox(ResourceComm.GetResourceInfo("M_WheRevoke"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim PartID As String = ""
        Dim VerNum As String = ""
        ' GetObjectInfo is relied on to fill PartID and VerNum from the selected document node's
        ' tag.
        GetObjectInfo(tvPS.SelectedNode.Tag, "", PartID, VerNum)

        ' The document type is taken from the node Name: the text after the first "__" and before
        ' the next one. For example, "x__DWG__3" becomes "DWG__3", InStr gives 4, and Left(…, 3)
        ' gives "DWG".
        Dim strTempTwo As String = tvPS.SelectedNode.Name
        strTempTwo = Microsoft.VisualBasic.Mid(strTempTwo, InStr(strTempTwo, "__") + 2)
        Dim iIndex As Integer = InStr(strTempTwo, "__")
        Dim DocType As String = Microsoft.VisualBasic.Left(strTempTwo, iIndex - 1)


        Dim stDocMaster As New PdmDocMaster
        Dim cDocType As String = Define.g_DocType.GetTypeName(DocType)

        ' Every early exit inside the transaction rolls back first, and any exception (including
        ' CInt on a non-numeric version) is rolled back in the Catch, so no transaction is left
        ' open.
        AccessDatabase.StartGlobalTransaction()
        Try
            ' Above version 1, undo means cancelling the check-out so the earlier version remains.
            ' At version 1 there is nothing to return to, so the document object is deleted
            ' outright.
            If CInt(VerNum) > 1 Then
                If Not stDocMaster.UndoCheckOut(PartID, VerNum, cDocType, Define.g_PdmSystem.CurUser, DocType) Then
                    AccessDatabase.RollbackGlobalTransaction()
                    Exit Sub
                End If
            Else
                If Not stDocMaster.Delete(PartID, DocType, cDocType, "1") Then
                    AccessDatabase.RollbackGlobalTransaction()
                    Exit Sub
                End If
            End If

            SaveToLog(PartID, PartID, cDocType, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_RevokeImgDocObj"), True, "")

            AccessDatabase.CommitGlobalTransaction()

            ' The tree and list are refreshed only after the commit, so they reload the committed
            ' state.
            tvPS.TvExpand1(tvPS.SelectedNode.Parent)
            FillLv()

            MsgBox(ResourceComm.GetResourceInfo("M_RevokeSucc"), MsgBoxStyle.Information)

            ' Other open views are notified through optional delegates. For a cancelled check-out,
            ' the folder shows version VerNum-1 as effective; for a deleted first version, the
            ' object is removed from the folder.
            If delegateDeleteObject IsNot Nothing Then delegateDeleteObject(PartID, DocType, VerNum)

            If CInt(VerNum) > 1 Then
                If delegateUpdateStatusInFolder IsNot Nothing Then
                    delegateUpdateStatusInFolder(PartID, DocType, ResourceComm.GetResourceInfo("M_effect"), "", CInt(VerNum) - 1, "", "")
                End If
            Else
                If delegateDeleteObjectFromFolder IsNot Nothing Then
                    delegateDeleteObjectFromFolder(PartID, DocType)
                End If
            End If

        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub mnupopdocedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupopdocedit.Click
        Dim PartID As String = ""
        Dim strVerNum As String = ""
        Dim strTempTwo As String = tvPS.SelectedNode.Name
        GetObjectInfo(tvPS.SelectedNode.Tag, "", PartID, strVerNum)
        strTempTwo = Microsoft.VisualBasic.Mid(strTempTwo, InStr(strTempTwo, "__") + 2)
        Dim iIndex As Integer = InStr(strTempTwo, "__")
        Dim DocType As String = Microsoft.VisualBasic.Left(strTempTwo, iIndex - 1)
        Dim cDocType As String = Define.g_DocType.GetTypeName(DocType)

        ' The same node-name parsing as the undo handler yields the document type; the existing
        ' document is then opened for this part and version.
        UilDocCommFunc.OpenDoc(DocType, cDocType, PartID, strVerNum, DOC_EXIST, Me)
    End Sub
    Private Sub CustomResourceControlSubPart_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomResourceControlSubPart.Enter
        ' When the editor gains focus, it is seeded with the current grid cell's trimmed text.
        If Trim(dgvSub.CurrentCell.Value.ToString()) <> "" Then
            CustomResourceControlSubPart.Text = Trim(dgvSub.CurrentCell.Value.ToString())
        Else
            CustomResourceControlSubPart.Text = ""
        End If
    End Sub
    Private Sub CustomResourceControlSubPart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomResourceControlSubPart.Leave
        Dim iRow As Integer
        Dim iCol As Integer
        iRow = dgvSub.CurrentCell.RowIndex
        iCol = dgvSub.CurrentCell.ColumnIndex
        ' By the time the editor loses focus, the grid's current cell may already be a different
        ' cell. The text is therefore written back to the cell recorded in oldRow/oldCol, and then
        ' the cell the user moved to is restored.
        dgvSub.CurrentCell = dgvSub.Rows(oldRow).Cells(oldCol)
        dgvSub.CurrentCell.Value = CustomResourceControlSubPart.Text
        dgvSub.CurrentCell = dgvSub.Rows(iRow).Cells(iCol)

        CustomResourceControlSubPart.Visible = False
    End Sub
    Private Sub mnupoppartcfgManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartcfgManual.Click
        Dim hasOptionGroup As Boolean
        ' Only a group with GroupType 0 counts here. The manual configuration dialog opens only if
        ' the current part has at least one such sub-group.
        For Each objSubGroup As PDMPartGroup In objCurPart.SubGroup
            If objSubGroup.GroupType = 0 Then
                hasOptionGroup = True
                Exit For
            End If
        Next
        If hasOptionGroup = True Then
            Cursor = Cursors.WaitCursor
            Dim frmCfg As New FrmManualCFG
            frmCfg.ObjPart = objCurPart
            frmCfg.ViewType = viewType
            frmCfg.ShowDialog()
            Cursor = Cursors.Default
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_NoRequToConfOptionPart"), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Unticking disables the picker and resets it to the current time, so a later tick starts from
    ''' now rather than from a stale value.
    ''' </summary>
    Private Sub chkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        If chkDate.Checked = True Then
            txtDate.Enabled = True
            bDate = True
        Else
            txtDate.Enabled = False
            bDate = False
            txtDate.Value = DatNow()
        End If
    End Sub

    Private Sub txtDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDate.ValueChanged
        ' strDate mirrors the picker in the same minute-precision format used by printing.
        strDate = Format(txtDate.Value, "yyyy-MM-dd HH:mm")
    End Sub
    Private Sub Toolbar1Cfgcheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar1Cfgcheck.Click
        Try

            'Expand treeview
            Dim nodeX As TreeNode
            nodeX = tvPS.SelectedNode()

            If nodeX Is Nothing Then
                Return
            End If

            ' Counters are zeroed before each check, because ExpandTv only adds to them.
            checkStruct = True
            chkOutBomPrt = False
            chkSubNum = 0
            chkMultiNum = 0
            chkFunNum = 0
            chkDocNum = 0
            Me.Cursor = Cursors.WaitCursor

            ' The depth limit comes from the user's system option. strDeep starts at 1 because
            ' ExpandTv raises it on entry to each node.
            maxStrDeep = GetUserOption("system", "system", "strudeep")
            strDeep = 1

            ' CheckStructure is switched on only for the duration of this walk and switched off
            ' again after the summary is built. The header, the per-node output and the summary
            ' all accumulate in StructCheckInfo.
            tvPS.CheckStructure = True
            tvPS.StructCheckInfo = "----------------- " & ResourceComm.GetResourceInfo("l") & "[ " & nodeX.Text & " ]" & ResourceComm.GetResourceInfo("M_ProdStruCheckResult") & "------------"
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & "------------------------------------------------------------------------------------"
            tvPS.BeginUpdate()
            ' BeginUpdate/EndUpdate suppress repainting while every node is collapsed and
            ' re-expanded.
            ExpandTv(nodeX)
            tvPS.EndUpdate()
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & "------------------------------------------------------------------------------------"
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & nodeX.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluSP") & "： [ " & chkSubNum & "]"
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & nodeX.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluOP") & "： [ " & chkMultiNum & "]"
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & nodeX.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluFP") & "： [ " & chkFunNum & "]"
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & nodeX.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluID") & "： [ " & chkDocNum & "]"
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & "------------" & ResourceComm.GetResourceInfo("l") & " [ " & nodeX.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruCheckResuCom") & "-----------"

            tvPS.CheckStructure = False
            Me.Cursor = Cursors.Default
            Dim FileName As String = Define.g_PdmSystem.WorkFolder & ResourceComm.GetResourceInfo("M_BOMCheckResulttxt")
            ' The report file in the user's work folder is overwritten on each check, not
            ' appended. The user may then open it with the shell's default handler.
            My.Computer.FileSystem.WriteAllText(FileName, tvPS.StructCheckInfo, False)
            If MsgBox(ResourceComm.GetResourceInfo("M_CheckResultIn") & " [" & FileName & "] " & ResourceComm.GetResourceInfo("M_CkNow"), vbQuestion + vbYesNo) = vbYes Then
                Call ShellExecute(Me.Handle.ToInt32(), vbNullString, FileName, vbNullString, vbNullString, SW_SHOWNORMAL)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Function ExpandTv(ByVal nodeX As TreeNode, Optional ByVal id As String = "") As Boolean
        ' Depth guard: each level raises strDeep on entry. Once strDeep exceeds the limit, the
        ' user is warned, a line is added to the report and False is returned. Every caller
        ' returns False in turn, so the whole walk stops. With a limit of 3, the selected node and
        ' two levels below it are visited, and reaching a third level aborts.
        If Not strDeep > maxStrDeep Then
            strDeep = strDeep + 1
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_ProStruDeeperOver"), MsgBoxStyle.Information)
            tvPS.StructCheckInfo = tvPS.StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("M_ProStruDeeperOver")
            Return False
        End If

        If id <> "" Then
            ' During a search, a node matches when its text contains the search string. Matches
            ' are added before the node's children are walked, so they are collected in top-down
            ' tree order.
            If IsMatch(id, nodeX.Text) Then
                searchObject.Add(nodeX)
            End If
        End If

        ' Collapsing the node (and its descendants) and then expanding it again makes the node
        ' expand afresh. The tree's per-expansion counts are read immediately after this
        ' expansion.
        nodeX.Collapse(False)
        nodeX.Expand()
        '存在子零件
        If nodeX.Nodes.Count > 0 Then

            ' The tree's counts for this expansion are added to the running totals that the
            ' structure check reports.
            chkSubNum = chkSubNum + tvPS.SubPartNum
            chkMultiNum = chkMultiNum + tvPS.MultiNum
            chkFunNum = chkFunNum + tvPS.FunNum
            chkDocNum = chkDocNum + tvPS.DocNum


            For Each nodeSub As TreeNode In nodeX.Nodes
                ' Group ("grp") and function ("fun") children, and any child whose Name contains
                ' "fld", are not descended into. Only the remaining children are walked.
                If Microsoft.VisualBasic.Left(Trim(nodeSub.Tag), 3) = "grp" Or Microsoft.VisualBasic.Left(Trim(nodeSub.Tag), 3) = "fun" Then
                ElseIf Not InStr(1, nodeSub.Name, "fld") = 0 Then
                Else
                    If Not ExpandTv(nodeSub, id) Then
                        Return False
                    End If
                End If
            Next

        Else
            ExpandTv = False
        End If


        ' strDeep is lowered on the way out, so sibling nodes are measured from the same depth. An
        ' aborted walk skips this step, but every caller resets strDeep before the next walk.
        If strDeep > 0 Then
            strDeep = strDeep - 1
        End If

        Return True
    End Function
    Private Function IsMatch(ByVal id As String, ByVal findString As String) As Boolean

        ' String.Contains performs an ordinal, case-sensitive substring test.
        If findString.Contains(id) Then
            Return True
        Else
            Return False
        End If

    End Function
    Private Sub Toolbar1Prdphoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar1Prdphoto.Click
        Dim objCurNode As TreeNode = tvPS.SelectedNode
        If objCurNode Is Nothing Then
            Exit Sub
        End If
        '选择结构片断，不可创建快照

        Dim cfguser As New ConfigurationUserCode
        Dim iRightValue As Integer

        ' An order can only be created from a node whose parent is a product, meaning a
        ' first-level assembly of the product.
        If tvPS.SelectedNode.Parent Is Nothing OrElse InStr(1, Trim(tvPS.SelectedNode.Parent.Tag), "prd") <= 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_OProdCreaNextlevelofassOrder"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Bit 8192 of the user's right on the product's top sub-category grants order creation.
        iRightValue = g_RightClass.GetObjARight("prdcat", (New PDMProduct).GetTopSubCategory(PartID), "1")
        If (iRightValue And 8192) <> 8192 Then
            MsgBox(ResourceComm.GetResourceInfo("M_NoPerToCreaOrder"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' When no configuration status is applied and the product has configuration statuses, the
        ' user is asked whether to pick one first. Answering Yes cancels order creation.
        If chkCfg.Checked = False Then
            Dim arrCFGStatus As ArrayList
            cfguser.GetCFGStatus(strICode, arrCFGStatus)
            If Not arrCFGStatus Is Nothing Then
                If MsgBox(ResourceComm.GetResourceInfo("M_product") & " [" & PartID & "] " & ResourceComm.GetResourceInfo("M_ConfStaWheSeleCFCreate"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        End If

        Dim FrmOrder As New FrmOrderCreate
        FrmOrder.operateModel = 1
        FrmOrder.productId = PartID
        FrmOrder.partId = objCurPart.PartID
        FrmOrder.partVer = objCurPart.Ver
        ' The order carries the current configuration status only when the configuration box is
        ' ticked.
        If chkCfg.Checked = True Then
            FrmOrder.statusId = objCfg.StatusId
        Else
            FrmOrder.statusId = ""
        End If

        FrmOrder.ShowDialog()
        If FrmOrder.DialogResult = DialogResult.Cancel Then
            Exit Sub
        End If

        If MsgBox(ResourceComm.GetResourceInfo("M_OrderCreaComWheEOrderStru"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' After the order is created, the user may open it straight away for structure editing in
        ' change mode, as a maximized child of the same MDI parent.
        Dim frmEdit As New FrmOrderEdit
        frmEdit.operate = CHANGE_MODEL
        frmEdit.orderId = FrmOrder.orderId
        frmEdit.productId = FrmOrder.productId
        frmEdit.partId = FrmOrder.partId
        frmEdit.partVer = FrmOrder.partVer
        frmEdit.statusId = FrmOrder.statusId
        frmEdit.orderTime = FrmOrder.orderTime
        frmEdit.MdiParent = MdiParent
        frmEdit.Show()
        frmEdit.WindowState = FormWindowState.Maximized

    End Sub

    Private Sub CustomResourceControlPartProp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomResourceControlPartProp.Enter
        ' Same editor seeding as the sub-part grid editor, but for the part property grid.
        If Not Trim(dgvPart.Rows(dgvPart.CurrentCell.RowIndex).Cells(dgvPart.CurrentCell.ColumnIndex).Value.ToString()) = "" Then
            CustomResourceControlPartProp.Text = Trim(dgvPart.Rows(dgvPart.CurrentCell.RowIndex).Cells(dgvPart.CurrentCell.ColumnIndex).Value.ToString())
        Else
            CustomResourceControlPartProp.Text = ""
        End If
    End Sub

    Private Sub CustomResourceControlPartProp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomResourceControlPartProp.Leave
        Dim iRow As Integer
        Dim iCol As Integer
        iRow = dgvPart.CurrentCell.RowIndex
        iCol = dgvPart.CurrentCell.ColumnIndex
        ' Like the sub-part editor, the text goes back to the cell recorded in oldRow/oldCol, then
        ' the cell the user moved to is restored.
        dgvPart.CurrentCell = dgvPart.Rows(oldRow).Cells(oldCol)
        dgvPart.Rows(oldRow).Cells(oldCol).Value = CustomResourceControlPartProp.Text
        dgvPart.CurrentCell = dgvPart.Rows(iRow).Cells(iCol)

        CustomResourceControlPartProp.Visible = False
    End Sub

    Private Sub mnupoppartserial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartserial.Click
        ' Reordering is only offered when the current part has sub-parts. The tree and list reload
        ' only if the dialog returns OK.
        If objCurPart.SubPart("").Count > 0 Then
            Dim FrmAdjOrder As New FrmAdjustOrder
            FrmAdjOrder.ObjPart = objCurPart
            Dim dlgResult As DialogResult = FrmAdjOrder.ShowDialog(Me)
            If dlgResult = Windows.Forms.DialogResult.OK Then
                tvPS.TvExpand1(tvPS.SelectedNode)
                FillLv()
            End If
        Else
            MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & objCurPart.EvvovoObjectId & " ] " & ResourceComm.GetResourceInfo("M_NoSPartReqToAdjSort"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub CmbViewType_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbViewType.VisibleChanged
        Label1.Visible = CmbViewType.Visible
    End Sub

    Private Sub mnupoppartfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartfolder.Click
        ' Opening the part's folder depends on a delegate supplied by the host. Without one, the
        ' user is told the action is unavailable.
        If Not delegateOpenFolder Is Nothing Then
            Dim curPartId As String = objCurPart.PartID
            delegateOpenFolder(curPartId, "PartMaster")
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_noentrust"), MsgBoxStyle.Information)
        End If

    End Sub
    Private Sub mnupopexpandall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupopexpandall.Click
        ExpandAllChildTreeNode()
    End Sub

    ''' <summary>
    ''' Expands the whole branch under the selected node up to the configured depth. When id is
    ''' given, the same walk also collects nodes whose text contains it into searchObject.
    ''' </summary>
    Private Sub ExpandAllChildTreeNode(Optional ByVal id As String = "")
        Dim nodeX As TreeNode = tvPS.SelectedNode
        If nodeX Is Nothing Then
            Exit Sub
        End If
        ' The depth state is reset here because an aborted earlier walk may have left strDeep
        ' raised.
        maxStrDeep = GetUserOption("system", "system", "strudeep")
        strDeep = 1

        tvPS.BeginUpdate()
        ExpandTv(nodeX, id)
        tvPS.EndUpdate()
    End Sub
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim searchText As String = txtSearch.Text

        If tvPS.Nodes.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_CurrStruNoNodeSeaInval"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ' Matches from the previous search are discarded before the new walk adds its own.
        searchObject.Clear()
        ExpandAllChildTreeNode(searchText)
        ' The Next button is enabled only when something was found, which keeps ButtonSearchNext
        ' from indexing an empty list.
        If searchObject.Count = 0 Then
            ButtonSearchNext.Enabled = False
            MsgBox(ResourceComm.GetResourceInfo("M_NotFindEligNode"), MsgBoxStyle.Information)
        Else
            ButtonSearchNext.Enabled = True

            ' Focus moves to the tree before the selection changes, so the first match is shown
            ' selected. Positions in searchObject are counted from 1.
            tvPS.Select()
            tvPS.SelectedNode = searchObject(1)
            searchPos = 1

        End If
        Cursor = Cursors.Default

    End Sub

    ''' <summary>转到上次代号搜索的下一个匹配节点，过了最后一个回到第一个</summary>
    Private Sub ButtonSearchNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearchNext.Click
        ' searchPos persists between clicks and is reset to 1 by each new search.
        searchPos = searchPos + 1
        If searchPos > searchObject.Count Then searchPos = 1
        tvPS.Select()
        tvPS.SelectedNode = searchObject(searchPos)
    End Sub
End Class

' Event handlers for the BOM editing panel of FrmPSM. They cover the drop-down editors laid over
' the dgvDoc, dgvSub and dgvPart grids, and the panel's apply, delete, query, cancel, check-out
' and structure-check buttons. The selected stBom tab routes the apply, delete and query buttons:
' index 1 means the substitute grid dgvSub, index 2 the document grid dgvDoc, and index 0 sends
' apply to UpdatePartAttr. Apply and delete act on objCurPartClick and first check HasRight on it.
' The fields oldRow and oldCol name the cell a combo edits: the Leave handlers write into it, and
' cmdDel_Click resets it to 0.
Option Strict On
Option Explicit On

Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' 当前处理的文档
    ''' </summary>
    Private WithEvents myRelatedDoc As FrmDocManage

    ''' <summary>
    ''' 当前处理的零件
    ''' </summary>
    Private WithEvents myNewPart As FrmCreateData

    ''' <summary>
    ''' 零件属性窗口
    ''' </summary>
    Private WithEvents myFrmProperty As FrmProperty

    ''' <summary>
    ''' 正常方式新建文档窗口
    ''' </summary>
    Private WithEvents myDocCreateNormal As FrmDocCreateNormal

    ''' <summary>
    ''' 表单方式新建文档窗口
    ''' </summary>
    Private WithEvents myDocCreateForm As FrmDocCreateForm

    ''' <summary>
    ''' 查询打开文档窗体
    ''' </summary>
    Private WithEvents myRelatedSysDoc As FrmDocManage

    ''' <summary>
    ''' 查询打开零件窗体
    ''' </summary>
    Private WithEvents myRelatedPart As FrmPartList

    '处理零件字典下拉菜单
    Private Sub cboDocType_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cboDocType.KeyDown
        ' Both arrow keys copy the combo text into the grid's current cell and then record that
        ' cell in oldRow and oldCol, so that cboDocType_Leave later writes to the same place.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Right Or eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
                '如果接着向右，文本拷入
                dgvDoc.CurrentCell.Value = cboDocType.Text
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
                dgvDoc.CurrentCell.Value = cboDocType.Text
            End If
            oldRow = dgvDoc.CurrentCell.RowIndex
            oldCol = dgvDoc.CurrentCell.ColumnIndex
        End If
    End Sub
    ''' <summary>
    ''' The combo text goes into the cell stored in oldRow/oldCol, which can differ from the cell
    ''' now current. The current position is saved first and reselected afterwards, and the combo is
    ''' hidden and disabled until it is shown again.
    ''' </summary>
    Private Sub cboDocType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDocType.Leave
        Dim row As Integer
        Dim col As Integer
        row = dgvDoc.CurrentCell.RowIndex
        col = dgvDoc.CurrentCell.ColumnIndex
        dgvDoc.Rows(oldRow).Cells(oldCol).Value = cboDocType.Text
        dgvDoc.CurrentCell = dgvDoc.Rows(row).Cells(col)
        cboDocType.Visible = False
        cboDocType.Enabled = False
    End Sub

    '处理零件替代件字典下拉菜单
    Private Sub cboType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboType.Leave
        ' Same write-back as cboDocType_Leave, but against dgvSub.
        Dim row As Integer
        Dim col As Integer
        row = dgvSub.CurrentCell.RowIndex
        col = dgvSub.CurrentCell.ColumnIndex
        dgvSub.Rows(oldRow).Cells(oldCol).Value = cboType.Text

        dgvSub.CurrentCell = dgvSub.Rows(row).Cells(col)
        cboType.Visible = False
        cboType.Enabled = False
    End Sub

    '处理零件定位的字典下拉菜单
    Private Sub cboType2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboType2.Leave
        ' Unlike the other two Leave handlers, this one always writes to column 1 of row oldRow
        ' and ignores oldCol. It makes that cell current, sets CurrentCell.Value, then restores
        ' the saved position.
        Dim row As Integer
        Dim col As Integer
        row = dgvPart.CurrentCell.RowIndex
        col = dgvPart.CurrentCell.ColumnIndex

        dgvPart.CurrentCell = dgvPart.Rows(oldRow).Cells(1)
        dgvPart.CurrentCell.Value = cboType2.Text

        dgvPart.CurrentCell = dgvPart.Rows(row).Cells(col)
        cboType2.Visible = False
        cboType2.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks PartCommFunc for the sub parts of the clicked part that are not yet effective under the
    ''' current viewType. The check-out dialog opens only when there is at least one; otherwise an
    ''' information message names the part.
    ''' </summary>
    Private Sub cmdAllCheckOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllCheckOut.Click
        Dim uneffectSubPartCol As Collection
        Dim checkoutForm As FrmAllCheckout
        uneffectSubPartCol = PartCommFunc.GetPartUneffectSub(objCurPartClick.PartID, objCurPartClick.Ver, viewType)

        If uneffectSubPartCol.Count > 0 Then
            '未生效零件存在，使用生效替换控件
            checkoutForm = New FrmAllCheckout

            checkoutForm.SuperId = objCurPartClick.PartID
            checkoutForm.SuperVer = objCurPartClick.Ver
            checkoutForm.Viewtype = viewType
            checkoutForm.UneffectPartCol = uneffectSubPartCol
            checkoutForm.ShowDialog(Me)
            ' Dispose is called explicitly because a form shown with ShowDialog is not disposed
            ' when it closes.
            checkoutForm.Dispose()
            checkoutForm = Nothing
        Else
            MsgBox(ResourceComm.GetResourceInfoReplace("C_CurrPart") & " [" & objCurPartClick.EvvovoObjectId & "] " & ResourceComm.GetResourceInfo("M_NoEffectSubPart"), MsgBoxStyle.Information)
        End If

        ' Runs on both branches, so BindingSource1 is unbound after every click.
        BindingSource1.DataSource = Nothing
    End Sub

    Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click '用户指定第几个选项卡真正受控很重要20060401
        Dim preRet As Boolean
        Dim col As Collection
        Dim i As Integer
        Dim iTempPart As String
        Dim oldLocateVt As String
        Dim newLocateVt As String

        ' This HasRight check guards all three tabs before the branch on stBom.SelectedIndex; a
        ' refusal returns with nothing changed.
        If Not (HasRight(objCurPartClick, True, True)) Then
            Return
        End If

        If stBom.SelectedIndex = 0 Then
            '更新零件属性
            UpdatePartAttr()
        ElseIf stBom.SelectedIndex = 1 Then
            '更新替代件
            '判断有无权限
            If Not (HasRight(objCurPartClick, True, True)) Then
                Return
            End If

            Me.Cursor = Cursors.WaitCursor
            UpdateSubPart()
            BindingSource1.DataSource = Nothing
            Me.Cursor = Cursors.Default
        ElseIf stBom.SelectedIndex = 2 Then
            '更新关联文档

            If Not (HasRight(objCurPartClick, True, False)) Then
                Return
            End If

            '需要提醒用户，记录中的文档不在系统中
            For i = 0 To dgvDoc.RowCount - 1
                ' A row blocks the save only when its trimmed ID in column 1 is non-blank and
                ' DocIsExisted reports it missing. The message shows that ID and the revision from
                ' column 2, and the first such row ends the apply before anything is written.
                If (Not (Evvovo.FenmeNo.BRL.Document.DocCommFunc.DocIsExisted(Trim(dgvDoc.Rows(i).Cells(1).Value.ToString)))) And Trim(dgvDoc.Rows(i).Cells(1).Value.ToString) <> "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_IdIs") & " [" & Trim(dgvDoc.Rows(i).Cells(1).Value.ToString) & "]，" & ResourceComm.GetResourceInfo("M_reversionis") & " [" & Trim(dgvDoc.Rows(i).Cells(2).Value.ToString) & "] " & ResourceComm.GetResourceInfo("M_ImgDocInSysNotExist"), MsgBoxStyle.Information)

                    Me.Cursor = Cursors.Default
                    Return
                End If
            Next

            ' With views enabled, the relocation list comes from GetDocChange only when
            ' viewtypeAutoCols has entries. Otherwise it is an empty Collection, which makes the
            ' loop below do nothing. The list is built before UpdatePartDoc runs.
            If Define.g_FunctionConfig.HasView Then
                If viewtypeAutoCols.Count > 0 Then
                    col = GetDocChange(objCurPartClick.PartID, objCurPartClick.Ver)
                Else
                    col = New Collection
                End If
            End If

            ' Relocation happens only after UpdatePartDoc returns True, so a failed save leaves
            ' view locations untouched.
            preRet = UpdatePartDoc()
            If preRet Then
                '执行修改成功后，再修改定位
                If Define.g_FunctionConfig.HasView Then
                    ' Each item is a String array holding the related item ID, the old location
                    ' and the new location, and only the new location is passed on. For example,
                    ' an entry {D1, V1, V2} calls AutoChangeViewtypeDOC with the clicked part's ID
                    ' and version, D1, 0, viewType, viewtypeAutoCols and V2.
                    For i = 1 To col.Count
                        iTempPart = CType(col(i), String())(0)
                        oldLocateVt = CType(col(i), String())(1)
                        newLocateVt = CType(col(i), String())(2)

                        '原则上这里不会有零件与文档同时出现的可能性，所以不必验证返回值
                        ViewtypeCommFunc.AutoChangeViewtypeDOC(objCurPartClick.PartID, objCurPartClick.Ver, iTempPart, 0, viewType, viewtypeAutoCols, newLocateVt)
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the BOM panel: the tab control and its buttons are hidden, lvInfo is shown again, the
    ''' toolbar's BOM item is re-enabled, and RemoveContent runs last.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        stBom.Visible = False
        cmdCancel.Visible = False
        cmdApply.Visible = False
        cmdQuery.Visible = False
        cmdDel.Visible = False
        lvInfo.Visible = True '刷新后，造成bom区域不再可见。

        cmdAllCheckOut.Visible = False
        Toolbar1.Items.Item("Toolbar1bom").Enabled = True

        isChangeSize = False
        RemoveContent()
    End Sub
    '_______________检查按钮事件____________________
    Private Sub CmdCfgCheck_Click()
        ' Walks the structure under the selected tree node through ExpandTv and writes a text
        ' report, with a header before the walk and totals after it.
        On Error GoTo err_

        Dim pTvNode As System.Windows.Forms.TreeNode
        Dim strFile As String
        Dim fileOpened As Boolean
        If tvPS.SelectedNode Is Nothing Then Exit Sub

        ' checkStruct stays True during the walk and is cleared on both exits. The four counters
        ' are zeroed so the totals printed at the end cover this run only.
        checkStruct = True
        chkOutBomPrt = False
        chkSubNum = 0
        chkMultiNum = 0
        chkFunNum = 0
        chkDocNum = 0
        Dim strTemp As String

        ' The depth limit is the user option strudeep, or 5 when it is empty. A non-numeric value
        ' makes CInt raise, which jumps to err_ before the file is opened, so fileOpened is still
        ' False there.
        strTemp = Evvovo.FenmeNo.BRL.Common.BrlCommFunc.GetUserOption("system", "system", "strudeep")
        If strTemp = "" Then
            maxStrDeep = 5
        Else
            maxStrDeep = CInt(strTemp)
        End If

        pTvNode = tvPS.SelectedNode

        Me.Cursor = Cursors.WaitCursor
        ' The report name is a resource string appended directly to the work folder path. Any
        ' earlier report at that path is deleted before the file is opened for output.
        strFile = Define.g_PdmSystem.WorkFolder & ResourceComm.GetResourceInfo("M_BOMCheckResulttxt")
        If My.Computer.FileSystem.FileExists(strFile) Then
            My.Computer.FileSystem.DeleteFile(strFile)
        End If
        ' iFileNo is a field, not a local; the header, the footer and the FileClose calls all use
        ' the number FreeFile returns here.
        iFileNo = FreeFile()
        FileOpen(iFileNo, strFile, OpenMode.Output)
        fileOpened = True
        PrintLine(iFileNo, "-----------------" & ResourceComm.GetResourceInfo("l") & " [ " & pTvNode.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruCheckResult") & "------------")
        PrintLine(iFileNo, "------------------------------------------------------------------------------------")

        PrintLine(iFileNo)
        ' strDeep starts at 1 for the selected node, which is passed to ExpandTv with an empty
        ' string.
        strDeep = 1
        ExpandTv(pTvNode, "")
' The success path falls through into this label too. An error is handled and leaves first, so
' the totals and FileClose below run once, only after a complete walk.
err_:
        ' On error, the file is closed only if FileOpen succeeded, the check flag and cursor are
        ' reset, and the error text is shown. No totals are written.
        If Err.Number <> 0 Then
            Dim errMsg As String = Err.Description
            If fileOpened Then FileClose(iFileNo)
            checkStruct = False
            Me.Cursor = Cursors.Arrow
            MsgBox(errMsg, MsgBoxStyle.Critical)
            Exit Sub
        End If

        PrintLine(iFileNo, "")
        PrintLine(iFileNo, "------------------------------------------------------------------------------------")
        PrintLine(iFileNo, ResourceComm.GetResourceInfo("l") & " [ " & pTvNode.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluSP") & "： [ " & chkSubNum & "]")
        PrintLine(iFileNo, ResourceComm.GetResourceInfo("l") & " [ " & pTvNode.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluOP") & "： [ " & chkMultiNum & "]")
        PrintLine(iFileNo, ResourceComm.GetResourceInfo("l") & " [ " & pTvNode.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluFP") & "： [ " & chkFunNum & "]")
        PrintLine(iFileNo, ResourceComm.GetResourceInfo("l") & " [ " & pTvNode.Text & " ] " & ResourceComm.GetResourceInfo("M_ProdStruIncluID") & "： [ " & chkDocNum & "]")
        PrintLine(iFileNo, "------------" & ResourceComm.GetResourceInfo("l") & " [ " & pTvNode.Text & " ]" & ResourceComm.GetResourceInfo("M_ProdStruCheckResuCom") & " -----------")
        FileClose(iFileNo)
        checkStruct = False
        Me.Cursor = Cursors.Arrow
        ' Answering Yes hands the report path to ShellExecute with the form as owner, so the file
        ' opens in the program the system associates with its type.
        If MsgBox(ResourceComm.GetResourceInfo("M_CheckResultIn") & " [" & strFile & "] " & ResourceComm.GetResourceInfo("M_CkNow"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            '运行记事本
            PDMDeclare.ShellExecute(Me.Handle.ToInt32, vbNullString, strFile, vbNullString, vbNullString, PDMDeclare.SW_SHOWNORMAL)

        End If
    End Sub
    '删除零件结构、替代件、关联文档中的行记录事件
    Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        ' cmdCode is hidden and disabled even when the delete is then refused or cancelled.
        cmdCode.Visible = False
        cmdCode.Enabled = False
        '判断有无权限
        If Not (HasRight(objCurPartClick, True, True)) Then
            Return
        End If

        ' Only tabs 1 and 2 delete a row; on tab 0 the method falls through to the resets below.
        If stBom.SelectedIndex = 1 Then
            If dgvSub.RowCount = 0 Then
                Exit Sub
            End If
            ' The confirmation shows a 1-based row number, so CurrentCell.RowIndex 0 is reported
            ' as row 1.
            If MsgBox(ResourceComm.GetResourceInfo("M_ConfDelThe") & CStr(dgvSub.CurrentCell.RowIndex + 1) & ResourceComm.GetResourceInfo("M_LineRecord"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' With a single row left, RowCount is set to 0 instead of removing CurrentRow.
            If dgvSub.RowCount = 1 Then
                dgvSub.RowCount = 0
            Else
                dgvSub.Rows.Remove(dgvSub.CurrentRow)
            End If

        ElseIf stBom.SelectedIndex = 2 Then
            If dgvDoc.RowCount <= 0 Then
                Exit Sub
            End If
            If MsgBox(ResourceComm.GetResourceInfo("M_ConfDelThe") & CStr(dgvDoc.CurrentCell.RowIndex + 1) & ResourceComm.GetResourceInfo("M_LineRecord"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If
            If dgvDoc.RowCount = 1 Then
                dgvDoc.RowCount = 0
            Else
                dgvDoc.Rows.Remove(dgvDoc.CurrentRow)
            End If
        End If
        ' Reset to 0 because the Leave handlers write to Rows(oldRow), and the saved row may no
        ' longer exist after a removal. Each combo that has items is then set back to its first
        ' entry.
        oldRow = 0
        oldCol = 0
        If cboType.Items.Count <> 0 Then
            cboType.SelectedIndex = 0
        End If
        If cboType2.Items.Count <> 0 Then
            cboType2.SelectedIndex = 0
        End If
        If cboDocType.Items.Count <> 0 Then
            cboDocType.SelectedIndex = 0
        End If
    End Sub

    '查询零件窗体
    Private Sub cmdQuery_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuery.Click
        Dim sFs As String

        '下面调用自身的窗体的函数，因为这个窗体不是在客户端中定义的，它是在自身窗体中调用的
        If Not UilCommFunc.delegateQueryFolder Is Nothing Then
            ' A structure shown for a date cannot be changed, so the query is refused with a
            ' message.
            If tvPS.IsDate Then
                MsgBox("选择的时间零件不可更改结构.", MsgBoxStyle.Information)
                Exit Sub
            End If
            '修改当前被赋值的方式，改为绑定方式。
            UilPartCommFunc.AddSubPartHandler = AddressOf RelatePart


            ' RelatePart is registered as the handler for items picked in the query window. The
            ' query kind is PartMaster on tab 1 and doc on any other tab.
            If stBom.SelectedIndex = 1 Then
                '显示查询零件窗体
                sFs = "PartMaster"
            Else
                '查询文档
                sFs = "doc"
            End If
            ' The third argument is the clicked part's ID and version in parentheses; ID P100 with
            ' version 2 gives (P100,2).
            UilCommFunc.delegateQueryFolder.Invoke(sFs, False, "(" & objCurPartClick.EvvovoObjectId & "," & objCurPartClick.Ver & ")")
        Else
            '不能在客户端显示
            MsgBox(ResourceComm.GetResourceInfo("M_FInteNoFeaClientOp"), MsgBoxStyle.Information)
        End If
    End Sub

End Class

' Lets the user grant or revoke access rights on a part, its sub-parts and their documents for one
' or more chosen users or groups, with an optional expiry date. At load the form fills two check
' lists of rights, one for parts and one for documents; each item's Tag is its numeric AccessRight
' flag. It also builds a checkbox structure tree rooted at partId/partVer. Clicking a tree node
' shows who already holds rights on it, and double-clicking a holder loads that holder's rights
' into the check lists. Apply or Cancel Right calls SetRight, which works inside one global
' transaction: it covers either every part and document from a generated report (Select All) or
' only the checked tree nodes, skipping types listed in the filter collections.
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.UIL.Common
Friend Class FrmComponentAccessRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' The caller must set partId and partVer before the form loads, because InitTvPs reads them to
    ''' build the root of the tree. partId is also the root passed to the report in SetRight.
    ''' </summary>
    Public partId As String
    Public partVer As Integer
    ''' <summary>
    ''' Filter lists of type names that SetRight and LoopSetRight skip. colDoc holds document type
    ''' names and colPart holds part type names. Both start empty, so nothing is filtered until
    ''' cmdType_Click replaces them.
    ''' </summary>
    Private colDoc As New Collection
    Private colPart As New Collection
    ''' <summary>
    ''' viewtype is the view used for the tree and the report. lastViewtype records the view of the
    ''' last report that was generated, so a change of view forces a new report.
    ''' </summary>
    Dim viewtype As Integer
    Dim lastViewtype As Integer
    ''' <summary>
    ''' Set once ExecPartReport succeeds. Together with lastViewtype it lets later Select All runs
    ''' reuse the report instead of generating it again.
    ''' </summary>
    Private bReport As Boolean

    ''' <summary>
    ''' The order matters. viewtype must be settled before InitTvPs, which copies it into the root
    ''' part and the tree.
    ''' </summary>
    Private Sub FrmObjectAccessRight_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillLvRight()
        DTRight.Value = CDate(DatNow())       '设置授权日期控件的初始值
        If Define.g_FunctionConfig.HasView Then
            '视图处理
            Common.UilCommFunc.InitComboBoxView(CobViewtype)
            ' With views enabled, the form starts on the current global view. The combo box only
            ' updates viewtype later; the tree is not rebuilt when the view changes.
            viewtype = Define.g_View.CurViewValue
            CobViewtype.Text = Define.g_View.CurViewName
        Else    '没有视图功能
            CobViewtype.Visible = False
            LblViewtype.Visible = False
            viewtype = Enum_PdmView.VIEW_MASTER
        End If
        InitTvPs()
        InitText()
    End Sub
    Private Sub InitText()
        Me.cmdCancelRight.Text = ResourceComm.GetResourceInfo("C_cancelRight")
        Me.cmdApply.Text = ResourceComm.GetResourceInfo("C_ermiseffect")
        ' The "&X" in the caption makes Alt+X the keyboard shortcut for the exit button.
        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_exit") + "(&X)"

        Me.FraObj.Text = ResourceComm.GetResourceInfo("C_compostuc")
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_filertype")
        Me.chkAll.Text = ResourceComm.GetResourceInfo("C_chooseall")
        Me.LblViewtype.Text = ResourceComm.GetResourceInfo("C_viewtype") & ":"

        Me.FraActor.Text = ResourceComm.GetResourceInfo("C_authouser")
        Me._lvActors_ColumnHeader_1.Text = ResourceComm.GetResourceInfo("C_user") + ResourceComm.GetResourceInfo("C_id")
        Me._lvActors_ColumnHeader_2.Text = ResourceComm.GetResourceInfo("C_username")
        Me.FraSelActor.Text = ResourceComm.GetResourceInfo("C_conusercho")

        Me.FraSetRight.Text = ResourceComm.GetResourceInfo("C_authorityset")
        Me.Label4.Text = ResourceComm.GetResourceInfo("C_docacesscom") + "："
        Me.Label3.Text = ResourceComm.GetResourceInfoReplace("C_partacessper") + "："
        Me.optDocRetractAll.Text = ResourceComm.GetResourceInfo("C_DocRetractAll")
        Me.optDocGrantAll.Text = ResourceComm.GetResourceInfo("C_DocGrantAll")
        Me.chkDate.Text = ResourceComm.GetResourceInfo("C_validate")
        Me.optRetractAll.Text = ResourceComm.GetResourceInfo("C_DocRetractAll")
        Me.optGrantAll.Text = ResourceComm.GetResourceInfo("C_DocGrantAll")
        Me.Label1.Text = ResourceComm.GetResourceInfo("C_Compevalidate") + ":"


        Me.Text = ResourceComm.GetResourceInfo("C_ComponentAccessRight")
        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
    End Sub

    ''' <summary>
    ''' Each item's Tag is the decimal string of one AccessRight flag. cmdApply_Click adds the Tags
    ''' of checked items, and lvActors_DoubleClick tests them against a stored right with And, so
    ''' the Tags must stay single flags. The part list offers UpdateBaseLine but not Fetch; the
    ''' document list offers Fetch but not UpdateBaseLine.
    ''' </summary>
    Private Sub FillLvRight()
        '初始化部件列表视图
        Dim lvItem As ListViewItem

        lvItem = lvPart.Items.Add(ResourceComm.GetResourceInfo("C_strucview"))
        lvItem.Tag = CStr(AccessRight.View)
        lvItem = lvPart.Items.Add(ResourceComm.GetResourceInfo("C_checkout"))
        lvItem.Tag = CStr(AccessRight.CheckOut)
        lvItem = lvPart.Items.Add(ResourceComm.GetResourceInfo("C_delete"))
        lvItem.Tag = CStr(AccessRight.Delete)
        lvItem = lvPart.Items.Add(ResourceComm.GetResourceInfo("C_derictcheckin"))
        lvItem.Tag = CStr(AccessRight.DerictEffect)
        lvItem = lvPart.Items.Add(ResourceComm.GetResourceInfo("C_upgradecheckout"))
        lvItem.Tag = CStr(AccessRight.UpdateBaseLine)

        '初始化文档列表视图
        lvItem = LvDoc.Items.Add(ResourceComm.GetResourceInfo("C_view"))
        lvItem.Tag = CStr(AccessRight.View)
        lvItem = LvDoc.Items.Add(ResourceComm.GetResourceInfo("C_checkout"))
        lvItem.Tag = CStr(AccessRight.CheckOut)
        lvItem = LvDoc.Items.Add(ResourceComm.GetResourceInfo("C_delete"))
        lvItem.Tag = CStr(AccessRight.Delete)
        lvItem = LvDoc.Items.Add(ResourceComm.GetResourceInfo("C_download"))
        lvItem.Tag = CStr(AccessRight.Fetch)
        lvItem = LvDoc.Items.Add(ResourceComm.GetResourceInfo("C_derictcheckin"))
        lvItem.Tag = CStr(AccessRight.DerictEffect)
    End Sub

    '初始化产品/部件树
    Private Sub InitTvPs()
        ' The root part loads its properties before it is handed to the tree. Every tree option is
        ' set before InitTreeView, which builds the nodes from these settings. IsCheckbox must
        ' stay True, because granting and cascading both work from node check marks.
        Dim rootPart As PDMPart = New PDMPart
        Dim defaultAttr As Collection
        rootPart.PartID = partId
        rootPart.Ver = partVer
        rootPart.PartProperty = Define.g_GetPartProp
        rootPart.GetProperty(Nothing)
        rootPart.ViewType = viewtype
        TvPs.RootPart = rootPart
        TvPs.IsDate = False
        TvPs.IsCfg = False
        TvPs.IsProduct = False
        TvPs.ViewType = viewtype
        TvPs.AllowExpand = True
        defaultAttr = New Collection()
        defaultAttr.Add("type")
        TvPs.AttrSet = defaultAttr
        TvPs.AttrSortSet = New Collection()
        TvPs.IsCheckbox = True
        TvPs.InitTreeView()
    End Sub

    '填充已有权限用户操作列表
    Private Sub FillLvActors(ByVal clsId As String, ByVal objId As String)
        ' Rebuilds the list of holders of rights on one object. A failed GetAccessRight leaves the
        ' list empty. The object is identified by class ("partmaster" for parts, the document
        ' class for documents) and by object id.
        Dim objAccRight As ObjectAccessRight = New ObjectAccessRight
        Dim curRow As Integer
        Dim strRecordSet(,) As String
        Dim itemx As ListViewItem

        lvActors.Items.Clear()

        objAccRight.ClsId = clsId
        objAccRight.ObjId = objId
        If objAccRight.GetAccessRight(strRecordSet) Then
            ' Rows are read from index 1 to the upper bound of the second dimension, so index 0 of
            ' that dimension is never read. Columns 1 to 4 are the user id, the name, the right
            ' value and the expiry text.
            For curRow = 1 To UBound(strRecordSet, 2)

                itemx = lvActors.Items.Add(strRecordSet(1, curRow))
                itemx.SubItems.Add(strRecordSet(2, curRow))
                ' The Tag packs the right value and the expiry as "right__expiry", for example
                ' "6__" when there is no expiry. lvActors_DoubleClick splits it back apart at the
                ' first "__".
                itemx.Tag = strRecordSet(3, curRow) + "__" + strRecordSet(4, curRow)

            Next
        End If
    End Sub

    '选择用户进行相应的权限设置
    Private Sub lvActors_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvActors.DoubleClick
        '判断将要填充的是“部件”的文档权限还是文档信息的文档权限
        If Me.lvActors.FocusedItem Is Nothing Then Exit Sub
        Dim curItem As ListViewItem
        Dim nodeType, strTag, strRight As String
        Dim pos As Integer
        ' The rights are loaded into the list that matches the currently selected tree node's
        ' type, not into both lists. The other list is cleared so it cannot carry over check marks
        ' that do not belong to this object.
        nodeType = Strings.Left(TvPs.SelectedNode.Tag.ToString(), 3)

        curItem = Me.lvActors.FocusedItem
        strTag = curItem.Tag.ToString()
        ' strRight is everything before the first "__" and expiryText is everything after it. The
        ' Tag must contain "__", or Left gets a length of -1 and throws.
        strRight = Strings.Left(strTag, InStr(strTag, "__") - 1)
        Dim expiryText As String = Strings.Right(strTag, Len(strTag) - Len(strRight) - 2)
        Select Case nodeType
            Case "prt"
                '填充部件操作权限
                For pos = 0 To lvPart.Items.Count - 1
                    ' An item is checked only when all of its flag bits are set in the stored
                    ' right. For example, with a stored right of 6, an item tagged 4 gives 6 And 4
                    ' = 4 and is checked, while an item tagged 1 gives 0 and is unchecked.
                    If (CInt(lvPart.Items(pos).Tag) And CInt(strRight)) = CInt(lvPart.Items(pos).Tag) Then
                        lvPart.Items(pos).Checked = True
                    Else
                        lvPart.Items(pos).Checked = False
                    End If
                Next
                '将文档的设置全部取消
                For pos = 0 To LvDoc.Items.Count - 1
                    LvDoc.Items(pos).Checked = False
                Next
            Case "doc"
                '填充文档操作权限
                For pos = 0 To LvDoc.Items.Count - 1
                    If (CInt(LvDoc.Items(pos).Tag) And CInt(strRight)) = CInt(LvDoc.Items(pos).Tag) Then
                        LvDoc.Items(pos).Checked = True
                    Else
                        LvDoc.Items(pos).Checked = False
                    End If
                Next
                '将部件的设置全部取消
                For pos = 0 To lvPart.Items.Count - 1
                    lvPart.Items(pos).Checked = False
                Next
        End Select
        ' An empty expiry means the right has no end date, so the date controls are hidden.
        ' Otherwise the text is parsed with CDate, and a non-date string would raise an error
        ' here.
        If expiryText = "" Then
            chkDate.CheckState = CheckState.Unchecked
            Label1.Visible = False
            DTRight.Visible = False
        Else
            chkDate.CheckState = CheckState.Checked
            Label1.Visible = True
            DTRight.Visible = True
            DTRight.Value = CDate(expiryText)
        End If

    End Sub

    '全部设置
    Private Sub optGrantAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGrantAll.Click
        Dim curRow As Integer

        ' This handler and the three below only change check marks in one list. Nothing is written
        ' until Apply, which reads the marks.
        For curRow = 0 To lvPart.Items.Count - 1
            lvPart.Items(curRow).Checked = True
        Next
    End Sub
    '全部取消
    Private Sub optRetractAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRetractAll.Click
        Dim curRow As Integer

        For curRow = 0 To lvPart.Items.Count - 1
            lvPart.Items(curRow).Checked = False
        Next
    End Sub
    '全部设置
    Private Sub optDocGrantAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDocGrantAll.Click
        Dim curRow As Integer

        For curRow = 0 To LvDoc.Items.Count - 1
            LvDoc.Items(curRow).Checked = True
        Next
    End Sub
    '全部取消
    Private Sub optDocRetractAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDocRetractAll.Click
        Dim curRow As Integer

        For curRow = 0 To LvDoc.Items.Count - 1
            LvDoc.Items(curRow).Checked = False
        Next
    End Sub

    '选择用户/组
    Private Sub cmdPerson_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPerson.Click
        ' FrmSelRole returns the selection as the text of SelSend. The apply and cancel handlers
        ' later split txtPerson on "," and treat each piece as one user or group.
        Dim frmSel As New FrmSelRole
        frmSel.IsMessage = True
        frmSel.IsRight = False
        frmSel.ShowDialog(Me)
        If frmSel.DialogResult = Windows.Forms.DialogResult.OK Then
            txtPerson.Text = frmSel.SelSend
        End If
        frmSel.Dispose()
    End Sub

    Private Sub chkDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDate.CheckedChanged
        ' Shows the expiry picker only while the box is checked. SetRight reads DTRight only when
        ' the box is checked, so a hidden date is never applied.
        If chkDate.CheckState = CheckState.Checked Then
            Label1.Visible = True
            DTRight.Visible = True
        Else
            Label1.Visible = False
            DTRight.Visible = False
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    '部件权限的授予
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' Requires at least one person. The right values are built from the check marks, and
        ' SetRight picks the set of objects.
        Dim strPsn() As String
        Dim partRight As Long
        Dim docRight As Long
        Dim rowIndex As Integer

        If txtPerson.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_chooseset"), MsgBoxStyle.Information)
            Exit Sub
        End If

        strPsn = Split(txtPerson.Text, ",")

        partRight = 0
        ' Adding the Tags gives the same result as combining the flags, because each list holds
        ' distinct single flags. For example, ticking items tagged 1 and 4 gives partRight = 5.
        For rowIndex = 0 To lvPart.Items.Count - 1
            If lvPart.Items(rowIndex).Checked Then
                partRight = partRight + CInt(lvPart.Items(rowIndex).Tag)
            End If
        Next
        docRight = 0
        For rowIndex = 0 To LvDoc.Items.Count - 1
            If LvDoc.Items(rowIndex).Checked Then
                docRight = docRight + CInt(LvDoc.Items(rowIndex).Tag)
            End If
        Next

        ' bSet = True means grant. The two sums are stored as the full right for each object, for
        ' parts and documents respectively.
        SetRight(strPsn, partRight, docRight, True)

    End Sub

    Private Sub cmdCancelRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelRight.Click
        Dim strPsn() As String
        If txtPerson.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_choosecancel"), MsgBoxStyle.Information)
            Exit Sub
        End If

        strPsn = Split(txtPerson.Text, ",")

        ' Both right values are 0 because the revoke path never reads them; it only calls
        ' CancelAccessRight for each person.
        SetRight(strPsn, 0, 0, False)
    End Sub

    ''' <summary>
    ''' Applies or revokes rights for every person in arrPsn. Any exception in the Try rolls back
    ''' the global transaction, so a run either commits all of its writes or none of them.
    ''' </summary>
    Private Sub SetRight(ByVal arrPsn() As String, ByVal partRight As Long, ByVal docRight As Long, ByVal bSet As Boolean)
        Dim datePart As Date
        If bSet Then
            If chkDate.CheckState = CheckState.Checked Then
                ' Formatting to "yyyy-MM-dd" and parsing back drops the time of day. When the box
                ' is unchecked, or when revoking, datePart keeps the Date default and that is the
                ' value SetAccessRight receives.
                datePart = CDate(Format(DTRight.Value, "yyyy-MM-dd"))
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            If chkAll.CheckState = CheckState.Checked Then
                '全部选择(部件，文档，包括不在结构树中的)
                '此时有几种情况，第一种执行程序选择树
                Dim objRepRight As New Evvovo.FenmeNo.BRL.Report.BRLReport
                objRepRight.ViewType = viewtype       '选择视图的设置

                ' The report is regenerated only on the first Select All run or after the view
                ' changes. Otherwise the rows from the last successful ExecPartReport are reused.
                If bReport = False Or lastViewtype <> viewtype Then      '第一个进入该权限设置时生成报表
                    ' An empty return string is treated as success. On any other return, the
                    ' method stops before a transaction is started, so there is nothing to roll
                    ' back.
                    If objRepRight.ExecPartReport(partId, "", DatNow(), True, viewtype, 10, False, False, True, "", False, "") = "" Then
                        lastViewtype = viewtype
                        bReport = True
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_procedureerror"), MsgBoxStyle.Information)
                        Me.Cursor = Cursors.Arrow
                        Exit Sub
                    End If
                End If


                '循环对部件、文档授权(不过滤)
                Dim objAccessRight As New ObjectAccessRight
                ' The transaction begins only after the report is ready and wraps every part and
                ' document write in this branch.
                AccessDatabase.StartGlobalTransaction()
                Dim colParts As Collection
                Dim rowIndex As Integer
                Dim curPartId As String
                Dim clsId As String
                Dim partRecord As Collection
                ' Each record is a Collection with the part id at item 1 and the value compared
                ' with the part filter at item 2.
                colParts = objRepRight.GetPartsForRight()
                For Each partRecord In colParts
                    curPartId = partRecord(1).ToString()
                    clsId = partRecord(2).ToString()
                    objAccessRight.ObjId = curPartId
                    ' Part rights are always stored under the "partmaster" class, whatever the
                    ' part's own type. The type only decides whether the filter skips the part.
                    objAccessRight.ClsId = "partmaster"
                    If Not IsFilterType(clsId, colPart) Then
                        ' One SetAccessRight or CancelAccessRight call and one log entry is made
                        ' for each person on each object that is not filtered out.
                        For pos As Integer = 0 To UBound(arrPsn)
                            If bSet Then
                                objAccessRight.SetAccessRight(arrPsn(pos), partRight, datePart)
                                SaveToLog(curPartId, curPartId, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setobjectpermis") & txtPerson.Text & ResourceComm.GetResourceInfoReplace("M_forpart") & " 【" & curPartId & "】 " & GetRightName(partRight) & ResourceComm.GetResourceInfo("M_permission") & IIf(chkDate.CheckState = CheckState.Checked, ResourceComm.GetResourceInfo("C_Compevalidate") + Format(DTRight.Value, "yyyy-MM-dd"), "").ToString(), True, "")
                            Else
                                objAccessRight.CancelAccessRight(arrPsn(pos))
                                SaveToLog(curPartId, curPartId, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_canobjpermis"), True, "")
                            End If
                        Next
                    End If
                Next

                objRepRight.CheckPsm = "0@@0@@1@@1"          '0@@0@@1@@1只显示当前部件及往下的一级
                Dim partToDoc As Integer
                Dim rowData As String
                Dim arrData() As String

                ' Documents are read by row index up to GetPartToDocSum, after CheckPsm is set.
                partToDoc = objRepRight.GetPartToDocSum()
                For rowIndex = 0 To partToDoc - 1
                    rowData = objRepRight.GetReportDoc(rowIndex)
                    ' Each row is split on "@@". Field 0 is the object id, field 2 is passed to
                    ' the log, field 3 is the type name checked against colDoc, and field 4 is the
                    ' document class used as ClsId.
                    arrData = Split(rowData, "@@")
                    curPartId = arrData(0)
                    clsId = arrData(4)
                    objAccessRight.ObjId = curPartId
                    objAccessRight.ClsId = clsId
                    If Not IsFilterType(arrData(3), colDoc) Then                       '如果文档没有过关闭
                        For pos As Integer = 0 To UBound(arrPsn)
                            If bSet Then
                                objAccessRight.SetAccessRight(arrPsn(pos), docRight, datePart)
                                SaveToLog(curPartId, arrData(2), clsId, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_for") & txtPerson.Text & ResourceComm.GetResourceInfo("M_class") & ResourceComm.GetResourceInfo("C_object") & arrData(3) & ResourceComm.GetResourceInfo("M_setobjectpermis") & " 【" & curPartId & "】 " & GetRightName(docRight) & ResourceComm.GetResourceInfo("M_permission") & IIf(chkDate.CheckState = CheckState.Checked, ResourceComm.GetResourceInfo("C_Compevalidate") + Format(DTRight.Value, "yyyy-MM-dd"), "").ToString(), True, "")
                            Else
                                objAccessRight.CancelAccessRight(arrPsn(pos))
                                SaveToLog(curPartId, arrData(2), clsId, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_canobjpermis"), True, "")
                            End If
                        Next
                    End If
                Next
                ' This commit covers both the part loop and the document loop. If either loop
                ' fails, the Catch below rolls back both.
                AccessDatabase.CommitGlobalTransaction()

            Else
                '遍历结构树
                AccessDatabase.StartGlobalTransaction()
                ' Only the checked nodes under the first root are changed. LoopSetRight itself
                ' walks every node, checked or not.
                LoopSetRight(TvPs.Nodes(0), arrPsn, partRight, docRight, bSet, datePart)           '注意只遍历第一个root节点
                AccessDatabase.CommitGlobalTransaction()

            End If
            MsgBox(ResourceComm.GetResourceInfo("C_authorityset") + ResourceComm.GetResourceInfo("M_sucess") + "。", MsgBoxStyle.Information)
            ' Simulates a click on the root so the holders list and the view combo box reflect the
            ' root after the change. This also re-enables cmdApply.
            TvPs_NodeMouseClick(TvPs, New TreeNodeMouseClickEventArgs(TvPs.Nodes(0), Windows.Forms.MouseButtons.Left, 1, 0, 0))
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ' Err.Description carries the message of the exception that was caught, so the user
            ' sees why the change was rolled back.
            AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_permiserror") & Err.Description, MsgBoxStyle.Information)
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub

    '遍历结构树, 每次传入要遍历的树下面各个子树的根节点
    '包含第一个节点的遍历，第一个节点按照结构视图显示,同一个part可能产生重复数据。其他的子节点及第一个节点下的子节点都是包含两个层次的子结构
    '遍历有可能涉及到已经进行过权限设置的节点的子结构但还没有进行权限设置的节点，会有重复操作但无影响。如果在遍历子结构节点时考虑这种情况，
    '会使逻辑较为复杂
    Private Sub LoopSetRight(ByVal curNode As TreeNode, ByVal arrPsn() As String, ByVal partRight As Long, ByVal docRight As Long, ByVal bSet As Boolean, ByVal datePart As Date)
        ' A node's Tag has the form "type__objectId__…" and the object id is read between the
        ' first and second "__". The type name checked against the filter comes from the node's
        ' Text for parts and from the node's Name for documents. Recursion continues into
        ' unchecked nodes too, so checked descendants under an unchecked parent still get rights.
        Dim objAccessRight As New ObjectAccessRight
        Dim tagData As String
        Dim pos As Integer
        Dim dbText As String                       '现有节点对应的数据库表(部分)的中文描述
        Dim objId As String
        Dim splitPos As Integer
        Dim strLeftTag As String
        Dim childNode As TreeNode

        If curNode.Parent Is Nothing Then         '要考虑第一个节点遍历的情况，如果第一个结点的选中但序号未被选中的情况，此时应设置第一个选中节点的授权信息，并对其所在子节点遍历，因为其第二个子节点未被选中但其下面的选中节点仍应该设置权限

            If curNode.Checked Then           '设置节点本身的信息
                '设置权限
                tagData = IIf(IsNothing(curNode.Tag), "", curNode.Tag).ToString()
                ' This drops the type prefix and its "__". For example, "prt__P1__x" becomes
                ' "P1__x", and the id "P1" is then cut before the next "__".
                tagData = Mid(tagData, InStr(tagData, "__") + 2)
                splitPos = InStr(tagData, "__")
                objId = Strings.Left(tagData, splitPos - 1)
                ' The type text is taken between the first and last comma of the node text. For
                ' example, "P1,Bolt,A" gives "Bolt", which is then compared with colPart.
                dbText = Mid(curNode.Text, InStr(curNode.Text, ",") + 1, InStrRev(curNode.Text, ",") - InStr(curNode.Text, ",") - 1)

                objAccessRight.ObjId = objId
                objAccessRight.ClsId = "partmaster"

                '过滤类型检查
                If Not IsFilterType(dbText, colPart) Then
                    For pos = 0 To UBound(arrPsn)
                        If bSet Then
                            objAccessRight.SetAccessRight(arrPsn(pos), partRight, datePart)
                            SaveToLog(objId, objId, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setobjectpermis") & txtPerson.Text & ResourceComm.GetResourceInfoReplace("M_forpart") & " 【" & objId & "】 " & GetRightName(partRight) & ResourceComm.GetResourceInfo("M_permission") & IIf(chkDate.CheckState = CheckState.Checked, ResourceComm.GetResourceInfo("C_Compevalidate") + Format(DTRight.Value, "yyyy-MM-dd"), "").ToString(), True, "")
                        Else
                            objAccessRight.CancelAccessRight(arrPsn(pos))
                            SaveToLog(objId, objId, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_canobjpermis"), True, "")
                        End If
                    Next
                End If
            End If
        End If

        ' Nodes of the same object that appear more than once are processed once per appearance.
        ' SetAccessRight is called again with the same values each time.
        For Each childNode In curNode.Nodes
            If childNode.Checked Then           '设置节点本身的信息
                tagData = IIf(IsNothing(childNode.Tag), "", childNode.Tag).ToString()
                strLeftTag = Strings.Left(tagData, 3)               '类型
                Select Case strLeftTag
                    Case "prt"
                        tagData = Mid(tagData, InStr(tagData, "__") + 2)
                        splitPos = InStr(tagData, "__")
                        objId = Strings.Left(tagData, splitPos - 1)
                        dbText = Mid(childNode.Text, InStr(childNode.Text, ",") + 1, InStrRev(childNode.Text, ",") - InStr(childNode.Text, ",") - 1)

                        objAccessRight.ObjId = objId
                        objAccessRight.ClsId = "partmaster"

                        '过滤类型检查
                        If Not IsFilterType(dbText, colPart) Then
                            For pos = 0 To UBound(arrPsn)
                                If bSet Then
                                    objAccessRight.SetAccessRight(arrPsn(pos), partRight, datePart)
                                    SaveToLog(objId, objId, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setobjectpermis") & txtPerson.Text & ResourceComm.GetResourceInfoReplace("M_forpart") & " 【" & objId & "】 " & GetRightName(partRight) & ResourceComm.GetResourceInfo("M_permission") & IIf(chkDate.CheckState = CheckState.Checked, ResourceComm.GetResourceInfo("C_Compevalidate") + Format(DTRight.Value, "yyyy-MM-dd"), "").ToString(), True, "")
                                Else
                                    objAccessRight.CancelAccessRight(arrPsn(pos))
                                    SaveToLog(objId, objId, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_canobjpermis"), True, "")
                                End If
                            Next
                        End If


                    Case "doc"
                        tagData = Mid(tagData, InStr(tagData, "__") + 2)
                        splitPos = InStr(tagData, "__")
                        objId = Strings.Left(tagData, splitPos - 1)
                        ' The class is taken from position 6 of the node Name up to its last "__".
                        ' For example, "doc__dmdoc__7" gives Mid(name, 6, 11 - 6) = "dmdoc".
                        dbText = Mid(childNode.Name, 6, InStrRev(childNode.Name, "__") - 6)       'clsType就是dbText
                        objAccessRight.ObjId = objId
                        objAccessRight.ClsId = dbText

                        '过滤类型检查
                        If Not IsFilterType(Define.g_DocType.GetTypeName(dbText), colDoc) Then
                            For pos = 0 To UBound(arrPsn)
                                If bSet Then
                                    objAccessRight.SetAccessRight(arrPsn(pos), docRight, datePart)
                                    SaveToLog(objId, objId, dbText, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setobjectpermis") & txtPerson.Text & ResourceComm.GetResourceInfo("M_for") & Define.g_DocType.GetTypeName(dbText) & ResourceComm.GetResourceInfo("M_class") & ResourceComm.GetResourceInfo("C_object") & " 【" & objId & "】 " & GetRightName(docRight) & ResourceComm.GetResourceInfo("M_permission") & IIf(chkDate.CheckState = CheckState.Checked, ResourceComm.GetResourceInfo("C_Compevalidate") + Format(DTRight.Value, "yyyy-MM-dd"), "").ToString(), True, "")
                                Else
                                    objAccessRight.CancelAccessRight(arrPsn(pos))
                                    SaveToLog(objId, objId, dbText, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_canobjpermis"), True, "")
                                End If
                            Next
                        End If

                End Select
            End If
            ' Recursion happens whether or not childNode was checked. Each call creates its own
            ' ObjectAccessRight.
            LoopSetRight(childNode, arrPsn, partRight, docRight, bSet, datePart)
        Next

    End Sub


    '获取权限的中文描述
    Public Function GetRightName(ByVal intPower As Long) As String
        ' Builds a readable list of every flag set in intPower, each name followed by "、". The
        ' last separator is then cut off. For example, View plus Delete gives the view and delete
        ' names joined by one "、". A value with no known flag, such as 0, gives the "C_null" text.
        Dim classText As String
        Dim lenpos As Integer
        classText = ""
        ' The names follow the order of these checks, not the numeric order of the flags.
        If (intPower And AccessRight.Create) = AccessRight.Create Then
            classText = classText & ResourceComm.GetResourceInfo("C_create") & "、"
        End If
        If (intPower And AccessRight.View) = AccessRight.View Then
            classText = classText & ResourceComm.GetResourceInfo("C_view") & "、"
        End If
        If (intPower And AccessRight.Update) = AccessRight.Update Then
            classText = classText & ResourceComm.GetResourceInfo("C_update") & "、"
        End If
        If (intPower And AccessRight.Delete) = AccessRight.Delete Then
            classText = classText & ResourceComm.GetResourceInfo("C_delete") & "、"
        End If
        If (intPower And AccessRight.Copy) = AccessRight.Copy Then
            classText = classText & ResourceComm.GetResourceInfo("C_copy") & "、"
        End If
        If (intPower And AccessRight.Notify) = AccessRight.Notify Then
            classText = classText & ResourceComm.GetResourceInfo("C_notice") & "、"
        End If
        If (intPower And AccessRight.SetStar) = AccessRight.SetStar Then
            classText = classText & ResourceComm.GetResourceInfo("C_favorites") & "、"
        End If
        If (intPower And AccessRight.Fetch) = AccessRight.Fetch Then
            classText = classText & ResourceComm.GetResourceInfo("C_download") & "、"
        End If
        If (intPower And AccessRight.Disuse) = AccessRight.Disuse Then
            classText = classText & ResourceComm.GetResourceInfo("C_disuse") & "、"
        End If
        If (intPower And AccessRight.UpdateBaseLine) = AccessRight.UpdateBaseLine Then
            classText = classText & ResourceComm.GetResourceInfo("C_upgradecheckout") & "、"
        End If
        If (intPower And AccessRight.DerictEffect) = AccessRight.DerictEffect Then
            classText = classText & ResourceComm.GetResourceInfo("C_dericteffect") & "、"
        End If
        ' When classText is not empty it always ends with "、", so cutting at the last separator
        ' removes only that trailing one.
        lenpos = InStrRev(classText, "、")
        If lenpos > 0 Then
            GetRightName = Mid(classText, 1, lenpos - 1)
        Else
            GetRightName = ResourceComm.GetResourceInfo("C_null")
        End If
    End Function

    ''' <summary>
    ''' Returns True when clsId equals one of the entries in colType, so the caller skips that
    ''' object. The Collection is 1-based, and an empty collection never filters anything.
    ''' </summary>
    Private Function IsFilterType(ByVal clsId As String, ByVal colType As Collection) As Boolean
        Dim pos As Integer
        IsFilterType = False
        For pos = 1 To colType.Count
            If clsId = colType(pos).ToString Then
                IsFilterType = True
                Exit For
            End If
        Next
    End Function
    '过滤类型设定
    Private Sub cmdType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdType.Click
        ' Edits the filter types in a two-list dialog. The current txtType entries are preloaded
        ' as the chosen list. The dialog's lstDes then becomes both the new txtType text and the
        ' new colPart/colDoc contents.
        Dim frmGroup As New FrmGroupOrgMember
        Dim pos As Integer
        Dim strText As String
        Dim splitPos As Integer
        frmGroup.IsWkf = False
        frmGroup.OperObj = "right"

        frmGroup.sou.Text = ResourceComm.GetResourceInfo("C_hastype")
        frmGroup.des.Text = ResourceComm.GetResourceInfo("C_filertype")
        frmGroup.Text = ResourceComm.GetResourceInfo("C_filtypcho")

        ' txtType is split on the full-width comma "，". Only pieces followed by a comma are picked
        ' up, which is why the rebuild below ends every entry with "，".
        If txtType.Text <> "" Then
            strText = txtType.Text
            splitPos = InStr(strText, "，")
            While splitPos > 0
                frmGroup.lstDes.Items.Add(Strings.Left(strText, splitPos - 1))
                strText = Strings.Right(strText, Len(strText) - splitPos)
                splitPos = InStr(strText, "，")
            End While
        End If
        frmGroup.ShowDialog()
        ' The filters are replaced only when the dialog reports OK. Any other result keeps the
        ' previous txtType, colPart and colDoc.
        If frmGroup.Tag.ToString = "OK" Then
            txtType.Text = ""
            colPart = New Collection
            colDoc = New Collection
            For pos = 0 To frmGroup.lstDes.Items.Count - 1
                strText = frmGroup.lstDes.Items(pos).ToString
                txtType.Text = txtType.Text + strText & "，"
                ' An entry with both brackets is a part type, and only the text before "(" is
                ' stored. For example, "Bolt(std)" adds "Bolt" to colPart. An entry without
                ' brackets goes to colDoc as a document type name.
                If InStr(strText, "(") > 0 And InStr(strText, ")") > 0 Then
                    colPart.Add(Strings.Left(strText, InStr(strText, "(") - 1))
                Else
                    colDoc.Add(strText)
                End If

            Next
        End If
        frmGroup.Dispose()
    End Sub

    '产品/部件树选择时的处理
    '选择时选择权限的设置：
    '(1)如果是产品的子结构，那么高亮的是产品，有部件权限设置和文档权限设置
    '（2）如果是部件，根据模式的不同，选择子部件的
    Private Sub TvPs_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvPs.AfterCheck
        ' Checking a node expands it and then checks its descendants; unchecking clears them.
        ' Setting Checked in the helpers raises AfterCheck again for each child, so every child is
        ' also expanded and walked by this handler.
        If e.Node.Checked Then
            If Not e.Node.IsExpanded Then e.Node.Expand()
            AllNodesChecked(e.Node)
        Else
            AllNodesUnChecked(e.Node)
        End If

    End Sub
    '全部选择子部件时，每有一层子节点增加的程序（一层）,部件下面直接挂接文档
    Private Sub AllNodesChecked(ByVal Node As TreeNode)
        Dim ChildNode As TreeNode
        ' The one-child and many-child branches act the same. Children whose Tag is Nothing are
        ' neither checked nor walked. Children with another prefix are not checked, but their own
        ' children are still walked.
        If Node.Nodes.Count = 1 Then          'Has 1 child node. 
            ChildNode = Node.Nodes.Item(0)
            If Not ChildNode.Tag Is Nothing Then
                If Strings.Left(ChildNode.Tag.ToString, 3) = "doc" Or Strings.Left(ChildNode.Tag.ToString, 3) = "prt" Then
                    ChildNode.Checked = True
                End If
                AllNodesChecked(ChildNode)
            End If
        ElseIf Node.Nodes.Count >= 2 Then
            ChildNode = Node.Nodes.Item(0)
            Do
                If Not ChildNode.Tag Is Nothing Then
                    If Strings.Left(ChildNode.Tag.ToString, 3) = "doc" Or Strings.Left(ChildNode.Tag.ToString, 3) = "prt" Then
                        ChildNode.Checked = True
                    End If
                    AllNodesChecked(ChildNode)
                End If
                ChildNode = ChildNode.NextNode()
            Loop Until ChildNode Is Nothing
        End If
    End Sub
    '取消对子部件的全部选择
    Private Sub AllNodesUnChecked(ByVal Node As TreeNode)
        Dim ChildNode As TreeNode
        ' Unchecking ignores Tags and clears every descendant. Through the re-raised AfterCheck,
        ' each subtree is cleared more than once, which leaves the same result.
        If Node.Nodes.Count = 1 Then          'Has 1 child node. 
            ChildNode = Node.Nodes.Item(0)
            ChildNode.Checked = False
            AllNodesUnChecked(ChildNode)
        ElseIf Node.Nodes.Count >= 2 Then
            ChildNode = Node.Nodes.Item(0)
            Do
                ChildNode.Checked = False
                AllNodesUnChecked(ChildNode)
                ChildNode = ChildNode.NextNode()
            Loop Until ChildNode Is Nothing
        End If
    End Sub

    Private Sub TvPs_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvPs.NodeMouseClick
        Dim objId As String
        Dim strDb As String
        Dim splitPos As Integer
        Dim strTag As String
        Dim strType As String
        ' The view combo box is enabled only when the clicked node is the root. The holders list
        ' is rebuilt for the clicked part or document, using the same Tag and Name parsing as
        ' LoopSetRight.
        cmdApply.Enabled = True

        If e.Node.Parent IsNot Nothing Then
            CobViewtype.Enabled = False
        Else
            CobViewtype.Enabled = True
        End If

        strTag = e.Node.Tag.ToString()
        strType = Strings.Left(strTag, 3)
        Select Case strType
            Case "prt"
                ' Part holders are looked up under "partmaster", which matches the class under
                ' which SetRight stores part rights.
                strTag = Mid(strTag, InStr(strTag, "__") + 2)
                splitPos = InStr(strTag, "__")
                objId = Strings.Left(strTag, splitPos - 1)
                FillLvActors("partmaster", objId)
            Case "doc"
                strTag = Mid(strTag, InStr(strTag, "__") + 2)
                splitPos = InStr(strTag, "__")
                objId = Strings.Left(strTag, splitPos - 1)
                ' The document class comes from the node Name, as in LoopSetRight. For example,
                ' "doc__dmdoc__7" gives "dmdoc".
                strDb = Mid(e.Node.Name, 6, InStrRev(e.Node.Name, "__") - 6)       'clsType就是dbText
                FillLvActors(strDb, objId)
            Case Else
                lvActors.Items.Clear()

        End Select

    End Sub

    '产品部件树的选择处理事件
    '使用control层的产品部件树数，判断双击对象，如果是产品，则列出这个部件的bom所有部件（包括成员部件）的信息
    Private Sub TvPs_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvPs.NodeMouseDoubleClick
        '不考虑文档的情况(文档的选择不产生任何行为),部件的显示结合结构树的显示
        If e.Node.Tag Is Nothing Then
            Exit Sub
        End If
        Dim nodeTag As String
        Dim strType As String
        Dim subPart As Collection
        Dim part As Collection
        Dim cHead As ColumnHeader
        Dim lvItem As ListViewItem
        '判断双击的类型
        nodeTag = e.Node.Tag.ToString()
        strType = Strings.Left(nodeTag, 3)
        Select Case strType
            Case "prt"
                '解析出当前部件
                InitPartLv()
                subPart = TvPs.CurSubPart
                For Each part In subPart
                    lvItem = LvPs.Items.Add(part("id").ToString())
                    For Each cHead In LvPs.Columns
                        If cHead.Index <> 0 Then
                            ' Column 0 already holds part("id"), so it is skipped here. A DBNull
                            ' value is shown as a single space.
                            lvItem.SubItems.Add(CStr(IIf(IsDBNull(part.Item(cHead.Name)), " ", part.Item(cHead.Name))))
                        End If
                    Next
                Next
        End Select
    End Sub

    Private Sub InitPartLv()
        Dim curProp As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        ' One column is added for each part property in Define.g_GetPartProp, keyed by the
        ' property name and captioned with its alias.
        LvPs.Items.Clear()
        LvPs.Columns.Clear()
        For Each curProp In Define.g_GetPartProp
            LvPs.Columns.Add(curProp.Name, curProp.PdmAlias)
        Next
    End Sub

    Private Sub CobViewtype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CobViewtype.SelectedIndexChanged
        ' Only viewtype is updated. The tree keeps the view it was built with, while SetRight uses
        ' the new value for the report and regenerates it because lastViewtype differs.
        viewtype = Define.g_View.GetValueFromName(CobViewtype.Text)
    End Sub

    Private Sub chkAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.Click
        ' Checking the box checks the root and runs the cascade. Setting Checked already raises
        ' AfterCheck, so the explicit call walks the tree a second time. Unchecking the box leaves
        ' the tree's check marks as they are.
        If chkAll.CheckState = CheckState.Checked Then '全部选择
            TvPs.Nodes(0).Checked = True
            TvPs_AfterCheck(TvPs, New TreeViewEventArgs(TvPs.Nodes(0)))
        End If
    End Sub

    Private Sub FrmComponentAccessRight_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Lays out the controls from the form size. For example, a FraSetRight width of 420 makes
        ' lvPart (420 - 20) / 2 = 200 wide and places LvDoc 8 pixels to the right of it. The
        ' command buttons sit 85 pixels apart, to the left of Exit.
        SplitContainer2.Width = Me.Width - 20
        SplitContainer2.Height = Me.Height - 80
        cmdCancel.Top = SplitContainer2.Top + SplitContainer2.Height + 10
        cmdCancel.Left = SplitContainer2.Left + SplitContainer2.Width - cmdCancel.Width
        cmdApply.Top = cmdCancel.Top
        cmdApply.Left = cmdCancel.Left - 85
        cmdCancelRight.Top = cmdCancel.Top
        cmdCancelRight.Left = cmdApply.Left - 85

        chkAll.Left = FraObj.Left + FraObj.Width - chkAll.Width - 5
        SplitContainer1.Width = FraObj.Width - 10
        SplitContainer1.Height = FraObj.Height - 80
        Label2.Top = SplitContainer1.Top + SplitContainer1.Height + 8
        txtType.Top = Label2.Top
        cmdType.Top = Label2.Top
        cmdType.Left = SplitContainer1.Left + SplitContainer1.Width - cmdType.Width
        txtType.Width = SplitContainer1.Width - 115

        lvActors.Width = FraActor.Width - 10
        lvActors.Height = FraActor.Height - 25
        cmdPerson.Left = FraSelActor.Left + FraSelActor.Width - 40
        txtPerson.Width = FraSelActor.Width - 60
        lvPart.Height = FraSetRight.Height - 100
        lvPart.Width = (FraSetRight.Width - 20) / 2
        LvDoc.Left = lvPart.Left + lvPart.Width + 8
        LvDoc.Height = lvPart.Height
        LvDoc.Width = lvPart.Width
        Label4.Left = LvDoc.Left
        optDocGrantAll.Left = LvDoc.Left
        optDocRetractAll.Left = optDocGrantAll.Left + optDocGrantAll.Width + 5
        chkDate.Top = FraSetRight.Top + FraSetRight.Height - 30
        Label1.Top = chkDate.Top + 4
        DTRight.Top = chkDate.Top
        DTRight.Width = FraSetRight.Width - 210

    End Sub

    Private Sub SplitContainer2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        ' Repeats the width-dependent part of the Resize layout, because moving this splitter
        ' changes the frame widths but not the form size.
        chkAll.Left = FraObj.Left + FraObj.Width - chkAll.Width - 5
        SplitContainer1.Width = FraObj.Width - 10
        cmdType.Left = SplitContainer1.Left + SplitContainer1.Width - cmdType.Width
        txtType.Width = SplitContainer1.Width - 115
        lvActors.Width = FraActor.Width - 10
        cmdPerson.Left = FraSelActor.Left + FraSelActor.Width - 40
        txtPerson.Width = FraSelActor.Width - 60
        lvPart.Width = (FraSetRight.Width - 20) / 2
        LvDoc.Left = lvPart.Left + lvPart.Width + 8
        LvDoc.Width = lvPart.Width
        Label4.Left = LvDoc.Left
        optDocGrantAll.Left = LvDoc.Left
        optDocRetractAll.Left = optDocGrantAll.Left + optDocGrantAll.Width + 5
        DTRight.Width = FraSetRight.Width - 210
    End Sub

    Private Sub SplitContainer3_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer3.SplitterMoved
        ' Repeats the height-dependent part of the Resize layout, because moving this splitter
        ' changes the heights of FraObj and FraActor.
        SplitContainer1.Height = FraObj.Height - 80
        Label2.Top = SplitContainer1.Top + SplitContainer1.Height + 8
        txtType.Top = Label2.Top
        cmdType.Top = Label2.Top
        lvActors.Height = FraActor.Height - 25
    End Sub
End Class

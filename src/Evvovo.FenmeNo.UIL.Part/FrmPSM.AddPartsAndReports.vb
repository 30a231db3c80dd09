' These handlers sit behind the part-structure form's context menu and toolbar: adding child parts
' and group members, linking documents, copying parts, checking who holds a part, and producing
' quantity, document-list and material-cost reports. Most handlers read `objCurPart` and the
' selected `tvPS` node, whose `Tag` starts with a three-letter kind ("prt", "prd", "grp", "fun",
' "doc", "lst") followed by "__"-separated fields. That prefix decides which branch runs. After a
' structure change, the code refreshes the tree with `TvExpand1` and then `FillLv`. When
' `g_FunctionConfig.HasView` is on, every structural addition is also copied to the current
' `viewType` through the `ViewtypeCommFunc` helpers, using `viewtypeAutoCols`.
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Product
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.ViewType
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.Common.Resource

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private Sub mnupoppartstatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartstatus.Click
        ' The menu entry only shows an informational message; no part data is read or changed.
        MsgBox("单机版不支持此功能，请联系我们购买服务器版本。" & vbCrLf & "具体联系方式见联机帮助。", MsgBoxStyle.Information)
    End Sub

    Private Sub mnupoppartuser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartuser.Click
        ' A DBNull `holder` becomes "", and surrounding spaces are trimmed, so an empty or blank
        ' holder counts as nobody using the part.
        Dim strTemp As String = VB.Trim(IIf(IsDBNull(objCurPart.GetValue("holder")), "", objCurPart.GetValue("holder")))
        If strTemp = "" Then
            MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & objCurPart.EvvovoObjectId & " ] " & ResourceComm.GetResourceInfo("M_NobodyUsing"), MsgBoxStyle.Information)
        Else
            ' The holder value is shown as is, and also resolved to a person name through
            ' `g_Person.GetPsnName`.
            MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & objCurPart.EvvovoObjectId & " ] " & ResourceComm.GetResourceInfo("M_being") & " [ " & strTemp & "(" & Define.g_Person.GetPsnName(strTemp) & ") ] " & ResourceComm.GetResourceInfo("C_update"), MsgBoxStyle.Information)
        End If
    End Sub
 
    Private Sub mnupoppartedit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupoppartedit.Click
        ' The current part's type, ID and version are opened for editing with this form as owner.
        UilDataObjectCommFunc.OpenDataObject(objCurPart.PartType, objCurPart.PartID, objCurPart.Ver, [Declare].PDMGlobal.OpType.edit, Me, True)
    End Sub

    Private Sub NewPartEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The user needs object right 1 on the current part in `superFolderId`; without it,
        ' nothing is created and the handler stops here.
        If Not Define.g_RightClass.IfHasObjRight2("PartMaster", objCurPart.PartID, 1, superFolderId, "1") Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_CreaFailInDataDir"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The kind prefix is taken before the dialog opens, so the save routine chosen later
        ' matches the node that was selected when the command started.
        Dim curType As String = VB.Left(tvPS.SelectedNode.Tag.ToString, 3)
        Dim typeItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' A type item that has its own submenu only groups other types, so only leaf type items
        ' start a creation.
        If typeItem.DropDownItems.Count <> 0 Then Exit Sub
        ' The collection is recreated empty before the dialog, so IDs from an earlier creation are
        ' not saved again by the routines below.
        newSubPart = Nothing
        newSubPart = New Collection
        myNewPart = New FrmCreateData
        myNewPart.FolderId = superFolderId
        myNewPart.operate = [Declare].PDMGlobal.OpType.create
        myNewPart.ObjTypeId = typeItem.Text
        myNewPart.IsPart = True
        myNewPart.Text = "新建" + typeItem.Text
        ' The dialog is modal, so the save step below runs only after it closes.
        myNewPart.ShowDialog(Me)
        ' Part nodes attach the new items as children, "grp" nodes as area members and "fun" nodes
        ' as function-group members; any other kind saves nothing.
        Select Case curType
            Case "prt"
                SaveNewSubPart()
            Case "grp"
                SaveNewSubGroupPart(PartType.Area)
            Case "fun"
                SaveNewSubGroupPart(PartType.Func)
        End Select
    End Sub

    '20070326
    '创建新的区和功能组件
    Private Sub SaveNewSubGroupPart(ByVal grpType As Integer)
        ' The selected node's `Tag` must have the form "kind__SuperId__SuperVer__Name". For
        ' example, "grp__P100__2__Left" gives SuperId "P100", SuperVer 2 and Name "Left". `CInt`
        ' requires the version field to be numeric.
        Dim curPartGRP As New PDMPartGroup
        Dim nodename As String = CStr(tvPS.SelectedNode.Tag)
        nodename = Mid(nodename, InStr(nodename, "__") + 2)
        Dim pos As Integer = InStr(nodename, "__")
        curPartGRP.SuperId = VB.Left(nodename, pos - 1)
        nodename = Mid(nodename, InStr(nodename, "__") + 2)
        pos = InStr(nodename, "__")
        curPartGRP.SuperVer = CInt(VB.Left(nodename, pos - 1))
        curPartGRP.Name = Mid(nodename, pos + 2)
        curPartGRP.GroupType = grpType
        curPartGRP.ViewType = viewType '23.07.2008
        curPartGRP.PartProperty = colPartProperty
        ' With nothing collected, the group is left untouched and the tree is not refreshed.
        If newSubPart.Count > 0 Then
            Dim val As String
            Dim folder As New PDMFolder
            ' The folder is looked up once, outside the loop, because every new member is filed
            ' into the folder that holds the current part.
            Dim supId As String = folder.GetFolderId(objCurPart.PartID, "PartMaster")

            For Each val In newSubPart
                ' Each new member is added with quantity 1 and an empty remark. The same 1 and ""
                ' are passed to the view propagation below, so the view copy matches.
                curPartGRP.AddSub(val, 0, 1, "", viewType) '23.07.2008

                '23.07.2008
                If Define.g_FunctionConfig.HasView Then
                    If grpType = PartType.Area Then
                        ViewtypeCommFunc.AutoChangeViewtypeGRP(curPartGRP.SuperId, curPartGRP.SuperVer, curPartGRP.Name, val, 1, "", 0, viewType, viewtypeAutoCols, "add")
                    ElseIf grpType = PartType.Func Then
                        ViewtypeCommFunc.AutoChangeViewtypeFUN(curPartGRP.SuperId, curPartGRP.SuperVer, curPartGRP.Name, val, 1, "", 0, viewType, viewtypeAutoCols, "add")
                    End If
                End If

                ' The member is also registered as a general part in the current part's folder, so
                ' it is listed there as well as in the group.
                folder.InsertObj(val, Evvovo.FenmeNo.Common.Declare.PartType.general, "PartMaster", ResourceComm.GetResourceInfo("l"), supId, "", 0)
            Next

            '20090611
            tvPS.TvExpand1(tvPS.SelectedNode)
            ' The tree branch is expanded first and the list is filled afterwards, so the list
            ' shows the new members.
            FillLv()
            '20090611
        End If
    End Sub

    Private Sub chkDate_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDate.CheckStateChanged
        ' The date picker is enabled only while the date filter box is checked; `Report` reads its
        ' value only in that state.
        If chkDate.CheckState = CheckState.Checked Then
            txtDate.Enabled = True
        Else
            txtDate.Enabled = False
        End If
    End Sub

    Private Sub mnuCopyPart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyPart.Click
        Dim privId As String = objCurPart.PartID
        Dim privFolder As PDMFolder = New PDMFolder
        Dim privVer As Integer = objCurPart.Ver
        ' The similar part is created in the same folder that holds the source part.
        UilDataObjectCommFunc.CreateSimilarityPart(privId, privVer, objCurPart.PartType, privFolder.GetFolderId(privId, "PartMaster"), True, Me, "")
    End Sub

    Private Sub mnuCopyPartID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyPartID.Click
        ' The clipboard is cleared first, so only the object ID text is left on it.
        Windows.Forms.Clipboard.Clear()
        Windows.Forms.Clipboard.SetText(objCurPart.EvvovoObjectId)
    End Sub

    Private Sub mnupopdocadd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1Relatedoc.Click, mnupopdocadd.Click
        Dim nodeX As TreeNode = tvPS.SelectedNode
        If nodeX Is Nothing Then Exit Sub
        ' Document linking needs the folder query delegate. The current `AddSubPartHandler` is
        ' kept in `delegateAddSubPart` before `RelateDoc` is installed, so the earlier handler can
        ' be put back later.
        If Not UilCommFunc.delegateQueryFolder Is Nothing Then
            delegateAddSubPart = UilPartCommFunc.AddSubPartHandler
            UilPartCommFunc.AddSubPartHandler = AddressOf RelateDoc
            UilCommFunc.delegateQueryFolder.Invoke("doc", True, "")
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_FInteNoFeaClientOp"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' 由关联文档界面返回要关联的零件信息，在此函数中进行处理
    ''' </summary>
    ''' <param name="colObj"></param>
    ''' <remarks></remarks>
    Private Sub myRelatedDoc_RelateDoc(ByVal colObj As Microsoft.VisualBasic.Collection) Handles myRelatedDoc.RelateDoc
        Dim itmX As ListViewItem '20021107
        ' In structure mode each returned document is linked to the current part. Otherwise the
        ' documents are only listed in a document-list tree and list view, with no link written.
        If bPS Then
            For i As Integer = 1 To colObj.Count
                Dim partInfo() As String = CType(colObj.Item(i), String())
                ' Each item is a string array: indices 0–2 go to `PartRelatedDoc`, and index 2 is
                ' passed twice. View propagation runs only for links that succeed.
                If DocCommFunc.PartRelatedDoc(objCurPart.PartID, objCurPart.Ver, partInfo(0), partInfo(1), partInfo(2), Define.g_PdmSystem.CurUser, partInfo(2), viewType) Then
                    If Define.g_FunctionConfig.HasView() Then
                        '2007.06.29
                        ViewtypeCommFunc.AutoChangeViewtypeDOC(objCurPart.PartID, objCurPart.Ver, partInfo(0), partInfo(1), viewType, viewtypeAutoCols, "add")
                    End If
                End If
            Next

            '20090611
            FillLv()
            '20090611

        Else
            Dim typenode As TreeNode
            Dim nodeX As TreeNode
            ' The tree is rebuilt as a document list when it is empty or its top node is not the
            ' document-list root. Otherwise new entries are appended under the existing top node.
            If tvPS.Nodes.Count = 0 Then
                Call InitDocList(typenode)
            ElseIf tvPS.Nodes.Count > 0 AndAlso tvPS.TopNode.Text <> ResourceComm.GetResourceInfo("C_ImgDocList") Then
                Call InitDocList(typenode)
            End If

            If typenode Is Nothing Then typenode = tvPS.TopNode

            '加入文档信息
            For i As Integer = 1 To colObj.Count
                Dim partInfo() As String = CType(colObj.Item(i), String())
                ' Index 3 holds the document type name, which is turned into a type ID for the
                ' node key and the list-item tag.
                Dim strtid As String = Define.g_DocType.GetTypeId(partInfo(3))
                ' The key includes the running `intKey`, which is incremented for each node, so
                ' two entries of the same type still get distinct keys. Image index 8 is the
                ' document icon.
                nodeX = typenode.Nodes.Add("doc" & "__" & strtid & "__" & intKey, partInfo(0) & "," & partInfo(1), 8, 8) '8-文档 
                nodeX.Tag = "doc" & "__" & partInfo(0) & "__" & partInfo(1)
                intKey += 1

                itmX = lvInfo.Items.Add(partInfo(0))
                itmX.Tag = "doc" & "__" & strtid
                itmX.SubItems.Add(partInfo(1))
                itmX.SubItems.Add(partInfo(2))
                itmX.SubItems.Add(partInfo(3))
            Next

            ' Switching `DocType` to the grid mode and setting `bSelect` marks the form as showing
            ' a document list instead of a part structure.
            tvPS.DocType = DocType.DocGrid
            tvPS.TopNode.Expand()
            bSelect = True
        End If
    End Sub

    ''' <summary>
    ''' `nodeX` is passed ByRef so the caller gets the new root node to add documents under.
    ''' </summary>
    Private Sub InitDocList(ByRef nodeX As TreeNode)
        InitMe()
        ' List columns are rebuilt only when the first column is not "docid", so a list that
        ' already uses the document layout keeps its columns.
        If lvInfo.Columns.Count > 0 Then
            If lvInfo.Columns(0).Name <> "docid" Then
                InitDocLv(True)
            End If
        Else
            InitDocLv(True)
        End If

        tvPS.Nodes.Clear()
        ' The root gets a "lst" key plus `intKey` and the tag "lst__". The counter is advanced
        ' afterwards so later keys do not collide with it.
        nodeX = tvPS.Nodes.Add("lst" & intKey, ResourceComm.GetResourceInfo("C_ImgDocList"), 10, 10)
        tvPS.SelectedNode = nodeX
        nodeX.EnsureVisible()
        nodeX.Tag = "lst__"
        intKey += 1
    End Sub
#Region "帮助函数"

    ''' <summary>快速报表：对所选零件或产品输出报表（菜单项 Tag 为报表编号）</summary>
    Private Sub exportReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPartReport.Click
        ' 有子菜单时点本菜单只展开子菜单
        If sender Is mnuPartReport AndAlso mnuPartReport.HasDropDownItems Then Exit Sub
        ' The clicked item's `Tag` is read as a report ID, and the work is then handed to `Report`
        ' as if the quantity-report item had been clicked.
        Dim oRpt As New PDMStdReport With {.ReportId = CStr(CType(sender, ToolStripItem).Tag)}
        Report(CommonReport, e)
        ' 工具栏的数量报表不预选报表
        oRpt.ReportId = Nothing
    End Sub

    ''' <summary>材料成本：统计所选零件结构的数量（pdm_bom_report），显示 Σ重量×数量 与 Σ价格×数量</summary>
    Private Sub mnuSum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSum.Click
        ' Without a current part there is nothing to total, so no dialog opens.
        If objCurPart Is Nothing Then Exit Sub
        Dim oReport As New Evvovo.FenmeNo.BRL.Report.BRLReport
        Dim frm As New FrmMaterialSum
        ' The totals are loaded only when the part report run returns an empty string. Otherwise
        ' the dialog still opens, showing only the part name.
        If oReport.ExecPartReport(objCurPart.PartID, "", VB6.Format(Now(), "yyyy-MM-dd HH:mm"), False, viewType, 10, False, False) = "" Then
            frm.sumInfo = PartCommFunc.GetSumData(Define.g_PdmSystem.Host, True, True)
        End If
        frm.partName = objCurPart.EvvovoObjectId
        frm.ShowDialog(Me)
    End Sub

    Private Sub Report(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommonReport.Click, DocList.Click

        Dim nodeX As TreeNode = tvPS.SelectedNode
        If nodeX Is Nothing Then Exit Sub

        ' A product node is refused while configuration mode (`bCfg`) is on.
        If (VB.Left(tvPS.SelectedNode.Tag, 3) = "prd") AndAlso bCfg Then
            MsgBox(ResourceComm.GetResourceInfo("M_ProduReportNoSeleCSta"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim bt As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        '先检查标准报表是否可以产生。只在打开数量报表时检查
        If bt.Name = "CommonReport" Then '（数量报表）
            ' Only the quantity report offers the structure check. Answering No skips the check
            ' and goes straight to building the report.
            If MsgBox(ResourceComm.GetResourceInfo("M_WheProStruCheck") & vbCrLf & vbCrLf & _
               ResourceComm.GetResourceInfo("M_ProStruCheckWheExist") & vbCrLf & _
               ResourceComm.GetResourceInfo("M_CircularReference") & vbCrLf & _
               ResourceComm.GetResourceInfo("M_ProStruOverSet") & vbCrLf & _
               ResourceComm.GetResourceInfoReplace("M_ProStruPartCheckout") & vbCrLf & vbCrLf & ResourceComm.GetResourceInfo("M_CheckProStruSize"), _
               MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' After the check, checked-out parts in the structure get a second prompt, and
                ' answering No cancels the report. The message points to a result file in the work
                ' folder.
                Me.Toolbar1Cfgcheck_Click(sender, e)
                '判断是否有部件检出
                If tvPS.CheckOutBomPart Then
                    If MsgBox(ResourceComm.GetResourceInfoReplace("M_CurrProStruExistPartC") & vbCrLf & _
                        ResourceComm.GetResourceInfo("M_DetailsIn") & " [" & Define.g_PdmSystem.WorkFolder & ResourceComm.GetResourceInfo("M_BOMCheckoutResutxt") & "]" & vbCrLf & vbCrLf & _
                        ResourceComm.GetResourceInfo("M_WheContinue"), _
                        MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            Else
                '不检查了
            End If
        End If

        Dim oRpt As New PDMStdReport
        ' A configuration status is applied only when the configuration box is checked; otherwise
        ' `StatusId` is "".
        If chkCfg.Checked Then
            oRpt.StatusId = objCfg.StatusId        '进行配置组合 
        Else
            oRpt.StatusId = ""
        End If

        ' A product node passes its displayed text as the ID, and a part node passes the second
        ' "__" field of its tag. Any other node kind produces no report.
        If VB.Left(tvPS.SelectedNode.Tag, 3) = "prd" Then
            oRpt.PrdOrPart = "prd"
            oRpt.StrId = tvPS.SelectedNode.Text
        ElseIf VB.Left(tvPS.SelectedNode.Tag, 3) = "prt" Then
            oRpt.PrdOrPart = "prt"
            oRpt.StrId = Split(nodeX.Tag, "__")(1)
        Else
            Exit Sub
        End If
        If chkDate.Checked Then
            oRpt.IsDate = True
            Dim dt As Date = txtDate.Value
            ' The chosen time is moved up one minute so records from that whole minute are
            ' included. For example, 10:30 becomes 10:31:00, and 10:59 becomes 11:00:00 through
            ' `AddHours`, which also carries 23:59 into the next day at 0:00:00.
            If dt.Minute < 59 Then
                setDate = CStr(dt.Year) & "-" & CStr(dt.Month) & "-" & CStr(dt.Day) & " " & CStr(dt.Hour) & ":" & CStr(dt.Minute + 1) & ":00"
            Else
                Dim nh As Date = dt.AddHours(1)
                setDate = CStr(nh.Year) & "-" & CStr(nh.Month) & "-" & CStr(nh.Day) & " " & CStr(nh.Hour) & ":00:00"
            End If

            oRpt.StrDate = VB6.Format(setDate, "yyyy-MM-dd HH:mm")
        Else
            oRpt.IsDate = False
            oRpt.StrDate = VB6.Format(Now(), "yyyy-MM-dd HH:mm")
        End If

        Dim strid As String
        ' The product inner code always comes from the tree's first root node, whichever node is
        ' selected.
        strid = Split(tvPS.Nodes(0).Tag, "__")(1)
        Dim oPrd As New PDMProduct
        oRpt.PrdInnercode = oPrd.GetInnerCode(strid)
        '在本块中添加别的产品结构设置信息
        If bProduct Then
            oRpt.IsProduct = True
        Else
            oRpt.IsProduct = False
        End If

        ' Documents and signatures are always included. The item name then chooses between the
        ' quantity report and the document-list report.
        oRpt.IsOutputDoc = True
        oRpt.IsSign = True
        oRpt.Viewtype = Me.viewType '2007.06.29
        If bt.Name = "CommonReport" Then '（数量报表）
            oRpt.OutputReport()
        ElseIf bt.Name = "DocList" Then
            oRpt.OutputReportDoc()
        End If

    End Sub
#End Region

    Private Sub mnupoppartadd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1Add.Click, mnupoppartadd.Click
        Dim curNode As TreeNode = tvPS.SelectedNode
        If curNode Is Nothing Then Exit Sub

        Dim curType As String
        ' The kind prefix of the selected node's tag picks the add routine; other kinds do
        ' nothing.
        curType = VB.Left(tvPS.SelectedNode.Tag.ToString, 3)
        Select Case curType
            Case "prt"
                AddSubPart()
            Case "prd"
                AddProductPart()
            Case "grp"
                AddGroupSub(PartType.Area) ' 2007.6.25
            Case "fun"
                AddGroupSub(PartType.Func)
        End Select
    End Sub

#Region "部件"

    '目的：在部件结构中加入该零件的子件或相关文档或关联图层
    Private Sub AddSubPart()
        Dim attr As Collection
        Dim val As Collection

        Dim newPart As New FrmAddSubPart
        Dim subPart As New PDMPart
        Dim bIsSave As Boolean = False
        Dim tmpId As String = ""
        Dim tmpName As String = ""

#Region "更新服务器"
        ' The selected node's object is checked out without a version increase before the user
        ' picks a child, and `tmpId` and `tmpName` receive its identity.
        Me.GetObjectInfo(tvPS.SelectedNode.Tag, "", tmpId, tmpName)
        PartCommFunc.PartChkOutNoIncreateVer(tmpId, tmpName, bIsSave, False, "", 0)
        If Define.g_FunctionConfig.HasView Then
            ' With views enabled, the user needs right 4 on the view named in `CmbViewType`;
            ' otherwise the add stops after the checkout.
            If Not Define.g_RightClass.IfHasObjRight("view" & VB.Trim(CmbViewType.Text), VB.Trim(CmbViewType.Text), 4, "1") Then
                MsgBox(ResourceComm.GetResourceInfo("M_DontHaveIn") & VB.Trim(CmbViewType.Text) & ResourceComm.GetResourceInfo("M_PerToUpdProStruInfor"))
                Exit Sub
            End If
        End If
#End Region

        newPart.bGroup = False
        newPart.ViewType = viewType
        newPart.ShowDialog()

        ' On cancel the dialog is closed and nothing is added.
        If newPart.bCancel = True Then
            newPart.Close()
            Exit Sub
        End If

        ' `iType` 0 means an ordinary part; any other value is an area or function group. The
        ' group's source ID and version are read here for the cloning step below.
        Dim iType As Integer = newPart.iType
        Dim partId As String = newPart.Id
        Dim partName As String = newPart.strId
        Dim partVer As Integer = newPart.intVer
        Dim quantity As Double = newPart.fNumber
        Dim remark As String = newPart.remark

        Dim GrpId As String = newPart.grpSuperId  ' 2007.6.25
        Dim GrpVer As Integer = newPart.grpSuperVer

        attr = newPart.colAttr
        val = newPart.colAttrValue
        ' All results are copied into locals before the dialog is closed.
        newPart.Close()

        subPart.PartID = tmpId
        subPart.Ver = tmpName
        subPart.PartProperty = colPartProperty '在查询零件时，查询扩展属性信息
        subPart.Cfg = objCfg
        subPart.IsCfg = bCfg
        subPart.BDate = bDate
        subPart.BDocDate = bDocDate
        subPart.CfgDate = strDate
        subPart.ViewType = viewType '2007.06.27
        ' `GetProperty` loads the parent using the form's configuration, date and view settings.
        subPart.GetProperty(Nothing)
        ' Adding a part as its own child is refused. This check applies only when `iType` is 0.
        If partId = subPart.PartID And iType = 0 Then
            '签出的零件已经存在
            '是子件?
            MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & subPart.EvvovoObjectId & " ] " & ResourceComm.GetResourceInfo("M_CantAsSelfSubPart"), MsgBoxStyle.Information)
        Else
            Try
                '操作过程中如果次零件已签出，则撤销检出时，怎么处理？作为不是已检出的处理 
                If iType = 0 Then
                    '零件                                        
                    If Not subPart.AddSubWithViewType(partId, partVer, quantity, attr, val, 0, False) Then Exit Sub
                Else
                    '区或者是功能组
                    '转换为GUI时还要插入GRP或者FUN表
                    If Not subPart.AddSub(iType, partId, partVer, quantity, remark, 0, viewType) Then
                        ' A failed add leaves the tree and status bar as they were.
                        Exit Sub
                    Else
                        ' After the group is attached, the members of the source group are cloned
                        ' under the new parent entry.
                        Call PartCommFunc.CloneGrpOrFunPSM(iType, GrpId, GrpVer, subPart.PartID, subPart.Ver, partName, viewType)

                        '2007.07.09 14:05 为实现功能组件的零件的自动视图复制
                        If Define.g_FunctionConfig.HasView Then
                            ' The view copy runs in two stages: first the group entry, then its
                            ' cloned members. A failure in either stage shows a message but keeps
                            ' the structure change already saved.
                            If ViewtypeCommFunc.AutoChangeViewtype(subPart.PartID, subPart.Ver, partName, quantity, remark, 0, viewType, Me.viewtypeAutoCols, "add", iType, Nothing) Then
                                '2007.06.27 14:05 为实现功能组件的替换,复制到本村的界面视图关联
                                If Not ViewtypeCommFunc.AutoCloneGrpOrFunPSM(iType, subPart.PartID, subPart.Ver, partName, viewType, Me.viewtypeAutoCols) Then
                                    MsgBox(ResourceComm.GetResourceInfo("M_MViewAutoSpreadFail") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & Err.Description, MsgBoxStyle.Information)
                                End If
                            Else
                                MsgBox(ResourceComm.GetResourceInfo("M_MViewAutoSpreadFail") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & Err.Description, MsgBoxStyle.Information)
                            End If
                        End If
                    End If
                End If

                '20090611
                tvPS.TvExpand1(tvPS.SelectedNode)
                ' The tree branch, list and status-bar counters are refreshed only on the success
                ' path. Any exception is reported in a message box instead.
                FillLv()

                ToolStripStatusLabelDocNum.Text = CStr(tvPS.DocNum)
                ToolStripStatusLabelSubPartNum.Text = CStr((tvPS.SubPartNum))
                ToolStripStatusLabelPartName.Text = tvPS.CurNodeName
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End If
    End Sub

#End Region

End Class 'Form

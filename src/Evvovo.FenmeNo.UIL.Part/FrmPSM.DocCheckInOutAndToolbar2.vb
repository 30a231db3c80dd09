' Handles the context-menu and second-toolbar events of the form's tree view tvPS. Menu actions
' parse the selected node's Name and Tag, whose segments are separated by "__", to get the object
' type, id and version. They then open a configuration-result dialog, show a workflow instance, or
' check a document out or in. Toolbar actions set the shared flags bSelect, bSelPrd, bProduct and
' intType and the root identifiers, then call InitMe to rebuild the tree, or they build a standard
' report from the selected node. Query forms opened here report back through their RelateDoc and
' RelatePart events, which set the same fields. After check-out or check-in, other views are told
' through shared UilCommFunc delegates, and each delegate is invoked only when it is not Nothing.
Imports System
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.DEL.User

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "属性"
#End Region
#Region "菜单"
    '产品配置别名调整
    Private Sub mnuprdcfgcol_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles mnuprdcfgcol.Click
        ' nodeA is a form field, not a local, so this handler overwrites it; the check-in handler
        ' later reads its Tag.
        nodeA = Me.tvPS.SelectedNode
        If nodeA Is Nothing Then Exit Sub

        Dim strPrdID As String = CStr(nodeA.Tag)
        ' The Tag is a prefix, then "__", then the product id, and Mid keeps the text after the
        ' first "__", so "prd__P100" gives "P100". With no "__", InStr returns 0 and only the
        ' first character is dropped.
        strPrdID = Mid(strPrdID, InStr(strPrdID, "__") + 2)
        Dim strPartID As String = ""

        Me.Cursor = Cursors.WaitCursor
        Dim nodeTmp As TreeNode
        ' The trimmed child node texts are joined with a leading "@" each, and that first "@" is
        ' then removed, so children "A1 " and "B2" give "A1@B2". A node with no children gives an
        ' empty string.
        For Each nodeTmp In nodeA.Nodes
            strPartID = strPartID & "@" & Trim(nodeTmp.Text)
        Next
        If strPartID.Length > 0 Then strPartID = Mid(strPartID, 2)


        Dim frmResult As New FrmCfgResult
        frmResult.ViewType = viewType
        frmResult.PrdID = strPrdID
        ' objCfg is form state; its inner code and status id are passed trimmed to the dialog,
        ' which is shown modally before the cursor is reset.
        frmResult.InnerCode = Trim(objCfg.InnerCode)
        frmResult.StatusID = Trim(objCfg.StatusId)
        frmResult.PartID = strPartID
        frmResult.ShowDialog(Me)

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub mnupoppartwkf_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles mnupoppartwkf.Click
        ' An empty workflow id means the current part has no linked workflow instance, so the next
        ' line shows a message and stops.
        Dim strWfId As String = WorkFlowCommFunc.GetWorkFlowId(objCurPart.PartType, objCurPart.PartID, objCurPart.Ver)
        If strWfId = "" Then MsgBox(ResourceComm.GetResourceInfo("M_objnorelproins"), MsgBoxStyle.Information) : Exit Sub
        ' The viewer receives UilDocCommFunc.MarkDoc as its MarkDocDelegate callback.
        Dim delegateForMark As WorkFlow.FrmBrowser.MarkDocDelegate = New WorkFlow.FrmBrowser.MarkDocDelegate(AddressOf Document.UilDocCommFunc.MarkDoc)
        UIL.WorkFlow.WorkFlowEditor.WorkFlowInstanceView(strWfId, delegateForMark, "PartMaster", objCurPart.PartID)
    End Sub

    Private Sub mnupopdocwkf_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles mnupopdocwkf.Click
        Dim strdocid As String = ""
        Dim intFirst As Integer
        Dim intSecond As Integer
        Dim strType As String
        Dim strver As String = ""

        Dim strNodeName As String = Me.tvPS.SelectedNode.Name

        ' The type code is the text between the first and second "__" of the node Name: for
        ' "x__DWG__123", intFirst is 2, intSecond is 7, and Mid(name, 4, 3) gives "DWG".
        intFirst = InStr(strNodeName, "__")
        intSecond = InStr(intFirst + 2, strNodeName, "__")
        strType = Mid(strNodeName, intFirst + 2, intSecond - intFirst - 2)

        ' The document id and version used below are filled in by GetObjectInfo from the node Tag;
        ' CInt on the version raises an exception if it is empty or not numeric, and this handler
        ' has no Try.
        Me.GetObjectInfo(CStr(Me.tvPS.SelectedNode.Tag), "", strdocid, strver)
        Dim strWfId As String = WorkFlowCommFunc.GetWorkFlowId(BrlCommFunc.GetClassName(strType), strdocid, CInt(strver))
        If strWfId = "" Then MsgBox(ResourceComm.GetResourceInfo("M_objnorelproins"), MsgBoxStyle.Information) : Exit Sub
        Dim delegateForMark As WorkFlow.FrmBrowser.MarkDocDelegate = New WorkFlow.FrmBrowser.MarkDocDelegate(AddressOf Document.UilDocCommFunc.MarkDoc)
        UIL.WorkFlow.WorkFlowEditor.WorkFlowInstanceView(strWfId, delegateForMark, strType, strdocid)
    End Sub

    Private Sub mnupopdoccheckout_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles mnupopdoccheckout.Click
        Dim strReason As String = ""
        Dim intReturn As Integer
        Dim pdmDoc As Evvovo.FenmeNo.BRL.Document.PdmDocMaster
        Dim intFirst As Integer
        Dim intSecond As Integer
        Dim strdocid As String = ""
        Dim strFilePath As String = ""
        Dim strDocVer As String = ""
        Dim strInnerCodeAndObjName() As String
        Dim colIn As Collection
        Dim strType As String
        Dim strNodeName As String
        Try
            strNodeName = Me.tvPS.SelectedNode.Name

            intFirst = InStr(strNodeName, "__")
            intSecond = InStr(intFirst + 2, strNodeName, "__")
            strType = Mid(strNodeName, intFirst + 2, intSecond - intFirst - 2)
            Me.GetObjectInfo(CStr(Me.tvPS.SelectedNode.Tag), "", strdocid, strDocVer)

            ' The right check uses flag value 4 on the document's type, id and version; without
            ' that right, checkout stops before any document object is created.
            If Not Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_RightClass.IfHasObjRight(strType, Trim$(strdocid), 4, strDocVer) Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoPerToUpdDoc"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' GetTypeAttr returns a bit mask, and bits 64, 4 and 32 each block checkout with their
            ' own message. They are tested in that order, so a type with several of these bits
            ' shows only the first matching message.
            If (Define.g_DocType.GetTypeAttr(strType) And 64) = 64 Then
                MsgBox(ResourceComm.GetResourceInfo("M_FormCDocNotCheckout"), MsgBoxStyle.Information)
                Exit Sub
            ElseIf (Define.g_DocType.GetTypeAttr(strType) And 4) = 4 Then
                MsgBox(ResourceComm.GetResourceInfo("M_PackageCDocNotCheckout"), MsgBoxStyle.Information)
                Exit Sub
            ElseIf (Define.g_DocType.GetTypeAttr(strType) And 32) = 32 Then
                MsgBox(ResourceComm.GetResourceInfo("M_GrantCDocNotCheckout"), MsgBoxStyle.Information)
                Exit Sub
            End If

            pdmDoc = New Evvovo.FenmeNo.BRL.Document.PdmDocMaster

            ' CheckOut returns a status code; only codes 1, 3 and 4 are handled below, and any
            ' other code shows nothing.
            intReturn = pdmDoc.CheckOut(strdocid, strType, Define.g_PdmSystem.CurUser, strDocVer, Define.g_DocType.GetTypeName(strType), strReason, "", strFilePath)

            Select Case intReturn
                Case 1
                    MsgBox(ResourceComm.GetResourceInfo("M_CheckoutSucc"), MsgBoxStyle.Information)

                    ' The parent node is expanded again so that its children show the new state.
                    Me.tvPS.TvExpand1(Me.tvPS.SelectedNode.Parent)

                    If Not UilCommFunc.delegateAddObjectToWorkspace Is Nothing Then
                        colIn = New Collection
                        ' ReDim(5) makes six elements, in this order: id, new version, type name,
                        ' type code, file path and timestamp.
                        ReDim strInnerCodeAndObjName(5)
                        strInnerCodeAndObjName(0) = strdocid
                        ' The workspace entry records the next version, so checking out version
                        ' "2" stores "3"; the folder update below uses the same value.
                        strInnerCodeAndObjName(1) = CStr(CInt(strDocVer) + 1)
                        strInnerCodeAndObjName(2) = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_DocType.GetTypeName(strType)
                        strInnerCodeAndObjName(3) = strType
                        strInnerCodeAndObjName(4) = strFilePath
                        strInnerCodeAndObjName(5) = Format(Now, "yyyy-MM-dd HH:mm:ss")
                        colIn.Add(strInnerCodeAndObjName)
                        UilCommFunc.delegateAddObjectToWorkspace.Invoke(colIn, PDMObjectLevel.Master)
                    End If

                    If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                        UilCommFunc.delegateUpdateStatusInFolder.Invoke(strdocid, strType, ResourceComm.GetResourceInfo("C_checkout"), Define.g_PdmSystem.CurUser, CStr(CInt(strDocVer) + 1), "", "")
                    End If
                Case 3
                    MsgBox(ResourceComm.GetResourceInfo("M_ExcepErrorPTryAgain"), MsgBoxStyle.Information)
                Case 4
                    MsgBox(ResourceComm.GetResourceInfo("M_CurrVerDocNoOriFile"), MsgBoxStyle.Information)
            End Select
            pdmDoc = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub


    Private Sub mnupopdoccheckin_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles mnupopdoccheckin.Click
        Dim intfirst As Integer
        Dim intsecond As Integer
        Dim strdocid As String = ""
        Dim strdocverobj As String = ""
        ' blKeepCheckOut is decided as follows. With workflow enabled and right bit 2048 set, the
        ' user answers Yes, No or Cancel. With workflow enabled but without that bit, the answer
        ' is treated as Yes. With workflow disabled, it is treated as No. Yes clears the flag and
        ' No sets it.
        Dim blKeepCheckOut As Boolean = False
        Dim colIn As Collection
        Dim result As MsgBoxResult
        Dim intObjAccess As Integer
        Dim strDocType As String
        Dim strMessage As String = ""
        Dim strNodeName, strtype As String
        strNodeName = Me.tvPS.SelectedNode.Name

        intfirst = InStr(strNodeName, "__")
        intsecond = InStr(intfirst + 2, strNodeName, "__")
        strtype = Mid(strNodeName, intfirst + 2, intsecond - intfirst - 2)

        ' The id and version come from the form field nodeA, while the type comes from the
        ' selected node's Name.
        Me.GetObjectInfo(CStr(nodeA.Tag), "", strdocid, strdocverobj)
        intObjAccess = Define.g_RightClass.GetObjARight(strtype, strdocid, strdocverobj)

        If Define.g_FunctionConfig.HasWorkFlow Then
            If (intObjAccess And 2048) = 2048 Then
                result = MsgBox(ResourceComm.GetResourceInfo("M_createappvalpro"), MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel)
            Else
                result = MsgBoxResult.Yes
            End If
        Else
            result = MsgBoxResult.No
        End If

        ' Cancel leaves before StartTransTasks, so no transaction is opened.
        If result = MsgBoxResult.Cancel Then Exit Sub
        If result = MsgBoxResult.Yes Then
            blKeepCheckOut = False
        Else
            blKeepCheckOut = True
        End If

        strDocType = BrlCommFunc.GetClassName(strtype)
        Dim alSelColNew As Collection

        ' From here, ObjCheckIn returning 0 or any exception inside the Try cancels the pending
        ' tasks; otherwise ExecuteTransTasks runs them and returns an error text, or "" on
        ' success.
        AccessDatabase.StartTransTasks()
        alSelColNew = New Collection

        ' The item is keyed "id", "name", "ver", "objType" and "objTypeName", and colIn wraps this
        ' single item as the list ObjCheckIn receives.
        alSelColNew.Add(strdocid, "id")
        alSelColNew.Add(Evvovo.FenmeNo.BRL.Document.DocCommFunc.GetDocName(strdocid), "name")
        alSelColNew.Add(strdocverobj, "ver")
        alSelColNew.Add(strtype, "objType")
        alSelColNew.Add(strDocType, "objTypeName")

        colIn = New Collection
        colIn.Add(alSelColNew)

        Try
            If WorkFlowEditor.ObjCheckIn(blKeepCheckOut, colIn, strMessage) = 0 Then
                AccessDatabase.CancelTransTasks()
                If strMessage <> "" Then
                    MsgBox(strMessage)
                End If
                Exit Sub
            End If
            ' The log entry is written after a successful ObjCheckIn and before the pending tasks
            ' are executed.
            BrlCommFunc.SaveToLog(strdocid, Evvovo.FenmeNo.BRL.Document.DocCommFunc.GetDocName(strdocid), strDocType, _
                                  Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_checkin") & strDocType, True, "")
            Dim strErrMsg As String = AccessDatabase.ExecuteTransTasks()
            If strErrMsg <> "" Then MsgBox(ResourceComm.GetResourceInfo("M_CheckinFail") & strErrMsg) : Exit Sub

            ' When the document stays checked out, it is removed from the workspace and its folder
            ' status is set to the "M_effect" text; otherwise only its status is set to the
            ' "C_submitEdit" text.
            If blKeepCheckOut = True Then
                If Not UilCommFunc.delegateDeleteObject Is Nothing Then
                    UilCommFunc.delegateDeleteObject.Invoke(strdocid, strtype, strdocverobj)
                End If

                If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                    UilCommFunc.delegateUpdateStatusInFolder.Invoke(strdocid, strtype, ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                End If
            Else
                If Not UilCommFunc.delegateUpdateStatus Is Nothing Then
                    UilCommFunc.delegateUpdateStatus.Invoke(strdocid, strtype, strdocverobj, ResourceComm.GetResourceInfo("C_submitEdit"))
                End If
            End If
        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            MsgBox(ResourceComm.GetResourceInfo("M_CheckinFail") & ex.Message)
        End Try
    End Sub
#End Region
#Region "工具栏操作"
    Private Sub Toolbar2Refresh_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Toolbar2Refresh.Click
        ' The tree is redrawn only when a part, document or product has already been chosen.
        If bSelect Or bSelPrd Then ReDisplay()
    End Sub
    '更改单
    Private Sub Toolbar2FindChange_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles Toolbar2FindChange.Click
        ' The document manager opens non-modally in system-document query mode, and its choice
        ' comes back through the RelateDoc event handled below.
        myRelatedSysDoc = New Document.FrmDocManage
        With myRelatedSysDoc
            .bQuery = True
            .IsSystemDocQuery = True
            .Text = ResourceComm.GetResourceInfo("C_SysDocSele")
            .Show()
        End With
    End Sub

    Private Sub myRelatedSysDoc_RelateDoc(ByVal colObj As Microsoft.VisualBasic.Collection) Handles myRelatedSysDoc.RelateDoc
        Dim strobj() As String

        ' Only the first selected object is used: its first element becomes PartID, and intType 1
        ' makes GetDocList read the first child of the top node. An empty collection leaves the
        ' form unchanged.
        If colObj.Count > 0 Then
            strobj = colObj.Item(1)
            bProduct = False
            bSelect = True
            PartID = strobj(0)
            intType = 1
            InitMe()
        End If
    End Sub
    '找零件
    Private Sub Toolbar2FindPart_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles Toolbar2FindPart.Click
        ' QueryPart returns the query form, and the chosen parts arrive later through RelatePart.
        myRelatedPart = UilPartCommFunc.QueryPart(Nothing, 0, True)
    End Sub

    Private Sub myRelatedPart_RelatePart(ByVal colObj As Microsoft.VisualBasic.Collection) Handles myRelatedPart.RelatePart
        Dim strObj() As String
        Dim cnt, i As Integer

        cnt = colObj.Count
        ' Exit For stops after the first item, so only one part becomes the new root. Its version
        ' is CInt of the second element, and GetProperty loads the properties selected by
        ' g_GetPartProp.
        For i = 1 To cnt
            strObj = colObj.Item(i)
            objRootPart = New PDMPart
            objRootPart.PartID = strObj(0)
            objRootPart.Ver = CInt(strObj(1))
            objRootPart.PartProperty = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_GetPartProp
            objRootPart.GetProperty(Nothing)
            bProduct = False
            bSelect = True
            intType = 0
            InitMe()
            Exit For
        Next

    End Sub

    ''' <summary>
    ''' The delegate stored here is what Toolbar2FindPrd invokes; after
    ''' UnRegisterDelegateForCallback clears it, that button shows the delegate-failure message
    ''' instead.
    ''' </summary>
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As FrmPartProAllEdit.QueryProductDelegate)
        delegateQueryPrd = delegateInstance
    End Sub

    Public Sub UnRegisterDelegateForCallback()
        delegateQueryPrd = Nothing
    End Sub


    '找产品
    Private Sub Toolbar2FindPrd_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles Toolbar2FindPrd.Click
        ' The delegate returns "partId@innerCode", and an empty result cancels without changing
        ' any flags.
        If Not delegateQueryPrd Is Nothing Then
            Dim strid As String
            Dim intFirst As Integer
            strid = delegateQueryPrd.Invoke()
            If strid = "" Then Exit Sub
            bSelect = False
            bSelPrd = True

            bProduct = True
            bEditPrd = False

            ' "P100@IC7" gives PartID "P100" and strICode "IC7". Without an "@", intFirst is 0 and
            ' Mid$ with length -1 raises ArgumentException.
            intFirst = InStr(strid, "@")
            PartID = Mid$(strid, 1, intFirst - 1)
            strICode = Mid$(strid, intFirst + 1)
            intType = 0
            InitMe()
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_Delegatefail"), MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub
    '找图档
    Private Sub Toolbar2FindDoc_Click(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles Toolbar2FindDoc.Click
        ' intType 3 is set before the query form opens, which makes GetDocList read the children
        ' of the selected node.
        intType = 3
        myRelatedDoc = New Document.FrmDocManage
        With myRelatedDoc
            .bQuery = True
            .Text = ResourceComm.GetResourceInfoReplace("C_ImgDocLink")
            .Show()
        End With
    End Sub

    Private Sub Toolbar2ViewDoc_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Toolbar2ViewDoc.Click
        If Me.tvPS.SelectedNode Is Nothing Then Exit Sub
        ' The grouping node whose text is the "C_relateimgdoc" resource is skipped, and only nodes
        ' whose Tag starts with "doc" are viewed; this handler passes mode "1", while the plug-in
        ' variant below passes "2".
        If Me.tvPS.SelectedNode.Text = ResourceComm.GetResourceInfo("C_relateimgdoc") Then Exit Sub
        Dim strType As String = Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3)
        If strType = "doc" Then ViewDoc("1")
    End Sub

    Private Sub Toolbar2ViewDocWithPlug_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Toolbar2ViewDocWithPlug.Click
        If Me.tvPS.SelectedNode Is Nothing Then Exit Sub
        If Me.tvPS.SelectedNode.Text = ResourceComm.GetResourceInfo("C_relateimgdoc") Then Exit Sub
        Dim strType As String = Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3)
        If strType = "doc" Then ViewDoc("2")
    End Sub

    '获取文档列表
    Private Function GetDocList() As String
        Dim NodeTmp As TreeNode
        Dim strdoclist As String

        strdoclist = ""
        ' intType 1 or 2 reads the first child of the top node, and 3 reads the selected node. Any
        ' other value leaves NodeTmp as Nothing, so the loop raises NullReferenceException.
        If intType = 1 Or intType = 2 Then
            NodeTmp = Me.tvPS.TopNode.Nodes(0)
        ElseIf intType = 3 Then
            NodeTmp = Me.tvPS.SelectedNode
        End If

        For Each node As TreeNode In NodeTmp.Nodes
            Dim FirstPos, SecondPos As Integer '第一个和第二个“__”的位置
            Dim strdocver, strTypeName, strtype, strdocid, strNodeName As String
            strNodeName = node.Name

            ' A child whose Name has no "__" empties the whole list and stops the loop, so the
            ' caller gets "".
            FirstPos = InStr(strNodeName, "__")
            If FirstPos = 0 Then
                strdoclist = ""
                Exit For
            Else
                SecondPos = InStr(FirstPos + 2, strNodeName, "__")
            End If

            ' Despite its name, strdocver holds the type code between the first two "__" of the
            ' Name, and it is used to look up the type name.
            strdocver = Mid$(strNodeName, FirstPos + 2, SecondPos - FirstPos - 2)
            strTypeName = Define.g_DocType.GetTypeName(strdocver)

            ' The Tag is "prefix__id__info": for "doc__D9__3", the first Mid gives "D9__3",
            ' FirstPos is 3, the id is "D9" and the info is "3".
            strtype = CStr(node.Tag)
            strtype = Mid$(strtype, InStr(strtype, "__") + 2)
            FirstPos = InStr(strtype, "__")
            strdocid = Microsoft.VisualBasic.Left(strtype, FirstPos - 1)
            Dim strInfo As String = Mid$(strtype, FirstPos + 2)
            ' Fields are separated by "<$@$>" and records end with "<$$>", so one document gives
            ' "D9<$@$>3<$@$>DWG<$@$>name<$$>".
            strdoclist = strdoclist & strdocid & "<$@$>" & strInfo & "<$@$>" & strdocver & "<$@$>" & strTypeName & "<$$>"
        Next

        If strdoclist <> "" Then
            ' The four characters cut here are the final "<$$>" record separator.
            strdoclist = Microsoft.VisualBasic.Left(strdoclist, Len(strdoclist) - 4)
        Else
            strdoclist = ""
        End If
        Return strdoclist
    End Function
    Private Sub Toolbar2Output_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles Toolbar2Output.Click
        ' A report needs a current selection, either a part or document (bSelect) or a product
        ' (bSelPrd).
        If Not bSelect And Not bSelPrd Then Exit Sub

        ' A product node cannot be reported while bCfg is True.
        If Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3) = "prd" Then
            If bCfg = True Then
                MsgBox(ResourceComm.GetResourceInfo("M_ProduReportNoSeleCSta"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Dim pdmReportDoc As New PDMStdReport
        If Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3) = "prd" Then
            pdmReportDoc.PrdOrPart = "prd"
            pdmReportDoc.StrId = Me.tvPS.SelectedNode.Text
            pdmReportDoc.StatusId = ""
        ElseIf Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3) = "prt" Then
            pdmReportDoc.PrdOrPart = "prt"
            ' A part node's text starts with the part id before the first comma, which is trimmed
            ' and used as the report id.
            pdmReportDoc.StrId = Trim(Split(Me.tvPS.SelectedNode.Text, ",")(0))
            If chkCfg.Checked Then
                pdmReportDoc.StatusId = objCfg.StatusId
            Else
                pdmReportDoc.StatusId = ""
            End If
        ElseIf Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3) = "sys" Then
            pdmReportDoc.PrdOrPart = "doc"
            Dim strDocList As String = GetDocList()
            ' Only a "sys" node refuses an empty document list; an "lst" node passes GetDocList's
            ' result even when it is empty.
            If strDocList = "" Then MsgBox(ResourceComm.GetResourceInfo("M_CTListIsNull"), MsgBoxStyle.Information) : Exit Sub
            pdmReportDoc.StrId = strDocList
            pdmReportDoc.StatusId = ""
        ElseIf Microsoft.VisualBasic.Left(CStr(Me.tvPS.SelectedNode.Tag), 3) = "lst" Then
            pdmReportDoc.PrdOrPart = "doc"
            pdmReportDoc.StrId = GetDocList()
            pdmReportDoc.StatusId = ""
        Else
            Exit Sub
        End If

        If chkDate.Checked Then
            pdmReportDoc.IsDate = True
            Dim dtp As Date = txtDate.Value
            ' The chosen time is rounded up to the next minute and seconds are dropped: 10:15
            ' gives 10:16:00. At minute 59, the hour is advanced instead: 10:59 gives 11:00, and
            ' 23:59 becomes 00:00 of the next day through AddHours(24).
            If dtp.Minute < 59 Then
                Me.setDate = dtp.Year & "-" & dtp.Month & "-" & dtp.Day & " " & dtp.Hour & ":" & dtp.Minute + 1 & ":" & "00"
            Else
                Dim dtNext As Date = dtp.Date.AddHours(dtp.Hour + 1)
                Me.setDate = dtNext.Year & "-" & dtNext.Month & "-" & dtNext.Day & " " & dtNext.Hour & ":00" & ":00"
            End If
            pdmReportDoc.StrDate = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(setDate, "yyyy-MM-dd HH:mm")
        Else
            pdmReportDoc.IsDate = False
            pdmReportDoc.StrDate = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Now, "yyyy-MM-dd HH:mm")
        End If
        ' The root node's Tag is split on "__", and its second segment is the root id; a Tag
        ' without "__" raises IndexOutOfRangeException. GetInnerCode turns that id into the
        ' product inner code for the report.
        Dim strRoot As String = Split(CStr(Me.tvPS.Nodes(0).Tag), "__")(1)
        Dim pdmProduct As New PDMProduct
        pdmReportDoc.PrdInnercode = pdmProduct.GetInnerCode(strRoot)
        If bProduct Then
            pdmReportDoc.IsProduct = True
        Else
            pdmReportDoc.IsProduct = False
        End If
        ' Every report from this button sets IsOutputDoc and IsSign to True and uses the form's
        ' view type before OutputReportDoc runs.
        pdmReportDoc.IsOutputDoc = True
        pdmReportDoc.IsSign = True
        pdmReportDoc.Viewtype = Me.viewType
        pdmReportDoc.OutputReportDoc()
    End Sub
#End Region
End Class

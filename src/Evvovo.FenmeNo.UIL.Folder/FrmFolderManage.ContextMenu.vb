' Runs check-in and check-out from the context menu for the objects selected in the folder tree
' list. Check-in skips folders, shortcuts and attachments and checks each remaining node for
' workflow state and for who holds its checkout. If nothing is rejected, it calls ObjCheckIn
' inside a global transaction and then either marks the objects effective or opens the first
' workflow it finds. Check-out checks rights for each node, checks out parts (with or without a
' new version) or ordinary documents, and records each success through AddCheckoutObj. The
' successes go to the workspace delegate. Both handlers collect problems per object as text and
' show them together in one message box.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.WorkFlow.WorkFlowEditor
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class FrmFolderManage
    Inherits CustomForm

    ''' <summary>
    ''' Builds checkInCollection from the selection, then picks plain check-in (isAllPart True) or
    ''' check-in with an approval flow (isAllPart False) before anything is written.
    ''' </summary>
    Private Sub ToolStripMenuItemObjCheckin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjCheckin.Click

        Dim SeccessCheckInCount As Integer
        Dim itemText As String = ""

        Dim checkInCollection As Collection
        Dim checkIn_CheckintCommentValue As String
        Dim checkIn_Id As String
        Dim checkIn_Ver As String
        Dim checkIn_ClsName As String
        Dim checkIn_Name As String

        Dim workFlowId As String
        Dim errMessage As String

        Dim selObj As TreeListNode

        Dim isNeedFileServerUpload As Boolean
        Dim isAllPart As Boolean
        Dim retValue As Integer

        Dim chkPartNos As String
        Dim rights As Integer

        Dim objLifeCycelStatus As String

        checkInCollection = New Collection
        ' Starts True and stays True only while every collected object has right bit 2048. It
        ' later decides whether the user is offered the choice of creating an approval flow.
        isNeedFileServerUpload = True
        Me.Cursor = Cursors.WaitCursor

        ' 已检出的零件
        Dim chkIsSupplier As Boolean
        Dim chkIsCheckout As Boolean

        ' Node columns used here: 0 is the object number shown in messages, 1 the version, 2 the
        ' class name, 3 the name and 7 the user who holds the checkout.
        For Each selObj In Me.currentTreeList.Selection

            SeccessCheckInCount = SeccessCheckInCount + 1
            Dim clsType As String
            clsType = selObj(keyClsId).ToString
            If clsType = "ProductFolder" Or clsType = "Folder" Then
                Continue For
            End If
            checkIn_Id = selObj(keyId).ToString()
            checkIn_CheckintCommentValue = selObj(0).ToString()
            checkIn_Ver = selObj(1).ToString()
            checkIn_Name = selObj(3).ToString
            checkIn_ClsName = selObj(2).ToString
            ' Image indexes in this range mark shortcut nodes; check-out uses the same range. They
            ' are reported, not checked in.
            If selObj.ImageIndex >= imageIndexPartWithDocST And selObj.ImageIndex <= imageIndexDocCheckST Then
                itemText = itemText & ResourceComm.GetResourceInfo("C_object") & "【" _
                & checkIn_CheckintCommentValue & "】" & ResourceComm.GetResourceInfo("M_isshortcutreobj") _
                & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_incheckin") & "。" & vbCrLf
                Continue For
            End If

            ' Attachment nodes are skipped silently, with no message.
            If CStr(selObj.Tag) = AttachmentTag Then Continue For


            ' The class name passed is the fixed part label for any type containing PartMaster and
            ' the column 2 class name otherwise. chkIsSupplier and retValue are read after this
            ' call.
            PartCommFunc.PartChkOutNoIncreateVer(checkIn_Id, checkIn_Ver, chkIsSupplier, chkIsCheckout, _
                CStr(IIf(clsType.Contains("PartMaster"), "零件", checkIn_ClsName)), retValue)

            If define.g_FunctionConfig.HasWorkFlow Then
                '点击“请指定”的情况下的处理
                '由于确认是检入带出的零件 所以流程审批状态一律为0
                If retValue = 9999 Then
                    retValue = 0
                End If
                '零件检出时，由于处于流程中不允许检出，返回1
                If (retValue And 1) = 1 Then  '如果处于审核流程中
                    ' Bit 0 set means the object is in an approval flow. For example, retValue 3
                    ' gives 3 And 1 = 1, so the object is rejected.
                    itemText = itemText & ResourceComm.GetResourceInfo("C_object") & "【" _
                        & checkIn_CheckintCommentValue & "】" & ResourceComm.GetResourceInfo("M_alsubmitwfnotcheckin") _
                        & vbCrLf
                    Continue For
                End If
            End If

            ' 检查生命周期状态
            objLifeCycelStatus = selObj(7).ToString()
            ' An empty column 7 means the object is not checked out. Any other user name means
            ' someone else holds it. Either case is rejected.
            If objLifeCycelStatus = "" Then
                itemText = itemText & ResourceComm.GetResourceInfo("C_object") & "【" _
                    & checkIn_CheckintCommentValue & "】" & ResourceComm.GetResourceInfo("M_effstatusnotcheckin") _
                    & vbCrLf
                Continue For
            ElseIf objLifeCycelStatus <> define.g_PdmSystem.CurUser Then
                itemText = itemText & ResourceComm.GetResourceInfo("C_object") & "【" _
                    & checkIn_CheckintCommentValue & "】 " & ResourceComm.GetResourceInfo("M_being") & objLifeCycelStatus & ResourceComm.GetResourceInfo("M_checkoutnotcheckin") _
                    & vbCrLf
                Continue For
            End If


            If chkIsSupplier Then
                ' Collected only for a later check: the text blocks the operation just when an
                ' approval flow is chosen.
                chkPartNos = chkPartNos & ResourceComm.GetResourceInfo("C_object") & "【" _
                & checkIn_CheckintCommentValue & "】为不升版检出，不能提交流程。" & vbCrLf
            End If


            ' Keyed bag for one object. The later loops read it by keyId, "objType", "ver",
            ' "objectId", "name" and "objTypeName". The "keyId" entry stores the key constant
            ' itself.
            Dim tmpObject As New Collection
            tmpObject.Add(checkIn_Id, keyId)
            tmpObject.Add(checkIn_Name, "name")
            tmpObject.Add(checkIn_Ver, "ver")
            tmpObject.Add(clsType, "objType")
            tmpObject.Add(checkIn_ClsName, "objTypeName")
            tmpObject.Add(checkIn_CheckintCommentValue, "objectId")
            tmpObject.Add(keyId, "keyId")

            checkInCollection.Add(tmpObject)

            ' For example, rights 3072 (2048+1024) keeps the flag True, while rights 1024 gives
            ' 1024 And 2048 = 0 and clears it for the rest of the loop.
            rights = define.g_RightClass.GetObjARight(clsType, checkIn_Id, checkIn_Ver)
            If isNeedFileServerUpload Then
                ' 检查“检入并创建审批流程”的按钮状态
                If (rights And 2048) <> 2048 Then
                    isNeedFileServerUpload = False
                End If
            End If

        Next

        ' A single rejected object stops the whole check-in, so valid objects in the same
        ' selection are not checked in either.
        If itemText <> "" Then
            MsgBox(itemText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' With workflow off, isAllPart is True. With workflow on and every object holding bit
        ' 2048, the prompt decides: Yes creates a flow, No does a plain check-in, Cancel aborts.
        ' Without that right, the flow path is forced.
        If define.g_FunctionConfig.HasWorkFlow Then


            If isNeedFileServerUpload Then
                Dim intRtn As MsgBoxResult
                intRtn = MsgBox(ResourceComm.GetResourceInfo("M_createappvalpro"), _
                    MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                If intRtn = MsgBoxResult.Cancel Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                ElseIf intRtn = MsgBoxResult.Yes Then
                    isAllPart = False
                ElseIf intRtn = MsgBoxResult.No Then
                    isAllPart = True
                End If
            Else
                isAllPart = False
            End If
        Else
            isAllPart = True
        End If

        ' Objects from the chkIsSupplier branch may not enter a flow, so their list aborts the
        ' flow path before the transaction starts.
        If Not isAllPart Then        ' 创建流程时，提示不升版检出的零件不能提交
            If chkPartNos <> "" Then
                MsgBox(chkPartNos, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' The transaction must be open before ObjCheckIn so that a return of 0 can undo every
        ' object in the batch together.
        AccessDatabase.StartGlobalTransaction()

        ' 检入
        ' 根据流程的启用情况检入
        If ObjCheckIn(isAllPart, checkInCollection, errMessage) = 0 Then
            AccessDatabase.RollbackGlobalTransaction()
            If errMessage <> "" Then MsgBox(errMessage, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
        Else

            AccessDatabase.CommitGlobalTransaction()

            ' 创建流程，列出哪些已提交，哪些没有提交。
            If isAllPart Then
                If itemText = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_checkincom"), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_cheincomfobjnotche") & "：" & vbCrLf & itemText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                End If

                ' For each checked-in object: mark it effective in the folder view, tell the
                ' workspace delegate to remove it, and write a log entry.
                For Each tmpCol As Collection In checkInCollection
                    If Not delegateUpdateStatusInFolder Is Nothing Then
                        delegateUpdateStatusInFolder.Invoke(tmpCol(keyId).ToString(), "", ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                    End If
                    ' 通知检出对象所在工作空间
                    If Not delegateDeleteObject Is Nothing Then
                        delegateDeleteObject.Invoke(tmpCol(keyId).ToString(), tmpCol("objType").ToString(), tmpCol("ver").ToString())
                    End If
                    BrlCommFunc.SaveToLog(tmpCol("objectId").ToString(), tmpCol("name").ToString(), tmpCol("objType").ToString(), define.g_PdmSystem.CurUser, "生效对象", True, "")
                Next
            Else  ' 创建流程
                For Each col As Collection In checkInCollection
                    ' Versions are stored as strings in the bag, so CInt fails if the column 1
                    ' text was not numeric.
                    workFlowId = WorkFlowCommFunc.GetWorkFlowId(col("objTypeName").ToString, col(keyId).ToString, CInt(col("ver")))
                    If workFlowId <> "" Then

                        ' 显示流程图
                        DoFirstStep(workFlowId)
                        Exit For
                    End If
                Next
                If itemText = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_workinstance"), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_filoadcomnotjoinpro") & "：" & vbCrLf & itemText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                End If

            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

#Region "检出"

    ''' <summary>
    ''' Check-out needs a confirmation first. Results are grouped by reason into separate text lists
    ''' and shown together at the end.
    ''' </summary>
    Private Sub ToolStripMenuItemObjCheckout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjCheckout.Click

        Dim id As String
        Dim picId As String
        Dim name As String
        Dim ver As Integer
        Dim clsName As String

        Dim itemText As String = ""
        Dim partNoTxt As String = ""
        Dim partNoErrTxt As String = ""
        Dim mydocMaster As PdmDocMaster
        Dim mydoc As String = ""
        Dim shortcutTxt As String = ""
        Dim msgText As String = ""
        Dim checkOutVer As Integer
        Dim checkoutCollection As New Collection
        Dim isSendCheckMessage As Boolean
        Dim change2NewVer As Boolean
        Dim isAsked As Boolean
        Dim retValue As String
        Dim typeAttr As Integer
        Dim appName As String
        Dim fileVer As String
        Dim objSupplier As String
        Dim isAllPart As Boolean
        Dim newVerSelect As MsgBoxResult     ' 检出弹出选择框
        Dim selObj As TreeListNode
        Dim objLifeCycelStatus As String
        Dim clsType As String

        isAllPart = False
        mydocMaster = New PdmDocMaster
        If MsgBox(ResourceComm.GetResourceInfo("M_confcheoutseledata"), MsgBoxStyle.Question _
            Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' A single selection sets isAllPart. Here that flag only gates the integration download
        ' further down.
        If currentTreeList.Selection.Count = 1 Then
            isAllPart = True
        End If


        For Each selObj In Me.currentTreeList.Selection
            clsType = selObj(keyClsId).ToString
            If clsType = "ProductFolder" Or clsType = "Folder" Then
                Continue For
            End If

            id = selObj(keyId).ToString()
            picId = selObj(0).ToString
            ver = CInt(selObj(1).ToString())
            name = selObj(3).ToString
            clsName = selObj(2).ToString
            objLifeCycelStatus = selObj(7).ToString()

            fileVer = "0"
            ' For PartMaster nodes, fileVer becomes "1" when the node shows a part that has a
            ' document. It ends up in slot 10 of the AddCheckoutObj array.
            If clsType = "PartMaster" Then
                If selObj.ImageIndex = imageIndexPartWithDoc Or selObj.ImageIndex = imageIndexPartWithDocCheck Then
                    fileVer = "1"
                Else
                    fileVer = "0"
                End If
            End If

            ' A non-empty column 7 means the object is already checked out. Shortcut nodes are
            ' listed separately, and only after that test.
            If objLifeCycelStatus <> "" Then
                partNoTxt = partNoTxt & picId & vbCrLf
            ElseIf selObj.ImageIndex >= imageIndexPartWithDocST And selObj.ImageIndex <= imageIndexDocCheckST Then
                shortcutTxt = shortcutTxt & picId & vbCrLf
            Else
                If CStr(selObj.Tag) = AttachmentTag Then Continue For
                ' Right code 4 is checked against the current folder. A node without it lands in
                ' itemText.
                If define.g_RightClass.IfHasObjRight2(clsType, _
                            id, 4, curFolderId, CStr(ver)) Then
                    If LCase(clsType) = "partmaster" Then
                        ' Both questions are asked only for the first part. The answers apply to
                        ' every later part in the same click.
                        If Not isAsked Then
                            newVerSelect = MsgBox(ResourceComm.GetResourceInfoReplace("M_cheoupartwhecrenewver"), MsgBoxStyle.Question _
                                               Or MsgBoxStyle.YesNo)
                            If newVerSelect = MsgBoxResult.Yes Then
                                change2NewVer = True
                            ElseIf newVerSelect = MsgBoxResult.No Then
                                change2NewVer = False
                            End If
                            isAsked = True

                            If MsgBox(ResourceComm.GetResourceInfoReplace("M_cheoupartwhesendmes"), MsgBoxStyle.Question _
                                                Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                isSendCheckMessage = True
                            End If
                        End If
                        If change2NewVer Then
                            ' An empty return means success and sets checkOutVer. The folder view
                            ' and collection get checkOutVer + 1; for example, 2 is recorded as
                            ' "3".
                            If PartCommFunc.CheckBeforeCheckout(id, ver, _
                                        name, checkOutVer) = "" Then
                                If PartCommFunc.CheckoutPart(id, picId, name, checkOutVer, _
                                    change2NewVer) = "" Then
                                    If Not delegateUpdateStatusInFolder Is Nothing Then
                                        delegateUpdateStatusInFolder.Invoke(id, picId, _
                                            ResourceComm.GetResourceInfo("C_checkout"), define.g_PdmSystem.CurUser, CStr(checkOutVer + 1), define.g_PdmSystem.CurUser, Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                    End If

                                    AddCheckoutObj(checkoutCollection, id, picId, CStr(checkOutVer + 1), clsName, clsType, name _
                                                         , Format(Now, "yyyy-MM-dd HH:mm:ss"), isSendCheckMessage, fileVer)

                                    If currentTreeList.Selection.Count <> 1 Then
                                        Continue For
                                    End If
                                Else
                                    partNoErrTxt = partNoErrTxt & ResourceComm.GetResourceInfo("l") & picId
                                End If
                            Else
                                partNoErrTxt = partNoErrTxt & ResourceComm.GetResourceInfo("l") & picId
                            End If
                        Else
                            '-------  不升版检出零件, 授权判断         
                            If (define.g_RightClass.GetObjARight("partmaster", id, CStr(ver)) And 1024) > 0 Then
                                retValue = PartCommFunc.CheckBeforeCheckout(id, ver, _
                                           name, checkOutVer)
                                If retValue = "" Then
                                    retValue = PartCommFunc.CheckoutPart(id, picId, name, checkOutVer, _
                                              change2NewVer)
                                    If retValue = "" Then
                                        If Not delegateUpdateStatusInFolder Is Nothing Then
                                            delegateUpdateStatusInFolder.Invoke(id, picId, _
                                                 ResourceComm.GetResourceInfo("C_checkout"), define.g_PdmSystem.CurUser, CStr(checkOutVer), "", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                        End If
                                        AddCheckoutObj(checkoutCollection, id, picId, CStr(checkOutVer), clsName, clsType, name _
                                                            , Format(Now, "yyyy-MM-dd HH:mm:ss"), isSendCheckMessage, fileVer)
                                    Else
                                        partNoErrTxt = partNoErrTxt & ResourceComm.GetResourceInfo("l") & picId & vbCrLf & retValue
                                    End If
                                Else
                                    partNoErrTxt = partNoErrTxt & ResourceComm.GetResourceInfo("l") & picId & vbCrLf & retValue
                                End If
                            Else
                                itemText = itemText & picId & vbCrLf
                            End If
                        End If

                    Else
                        ' Type attribute bits 64, 4 and 32 mark documents that are not checked out
                        ' here. For example, typeAttr 36 (32 + 4) matches and goes to mydoc.
                        typeAttr = define.g_DocType.GetTypeAttrFromName(clsName)
                        ' 检出图像文件:
                        If (typeAttr And 64) = 64 Or (typeAttr And 4) = 4 Or (typeAttr And 32) = 32 Then
                            mydoc = mydoc & ResourceComm.GetResourceInfo("M_picturetxt") & picId
                        Else
                            objSupplier = define.g_PdmSystem.CurUser


                            ' A return of 1 is success. The document is then logged and recorded
                            ' at ver + 1, with no borrow message.
                            If mydocMaster.CheckOut(id, clsType, objSupplier, CStr(ver), clsName _
                                                    , "", "", "") = 1 Then
                                BrlCommFunc.SaveToLog(picId, name, clsName, define.g_PdmSystem.CurUser, _
                                                ResourceComm.GetResourceInfoReplace("M_cheouimgfiledoc"), True, "")


                                If Not delegateUpdateStatusInFolder Is Nothing Then
                                    delegateUpdateStatusInFolder.Invoke(id, picId, _
                                        ResourceComm.GetResourceInfo("C_checkout"), define.g_PdmSystem.CurUser, CStr(ver + 1), "", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                End If
                                AddCheckoutObj(checkoutCollection, id, picId, CStr(ver + 1), clsName, clsType, name _
                                              , Format(Now, "yyyy-MM-dd HH:mm:ss"), False, fileVer)
                            Else
                                partNoErrTxt = partNoErrTxt & ResourceComm.GetResourceInfo("M_picturetxt") & picId
                            End If
                        End If

                    End If
                Else
                    itemText = itemText & picId & vbCrLf
                End If
            End If


        Next

        Me.Cursor = Cursors.Arrow


        ' Every success from the loop is handed over in one call, even when the collection is
        ' empty.
        If Not delegateAddObjectToWorkspace Is Nothing Then
            delegateAddObjectToWorkspace.Invoke(checkoutCollection, 0)
        End If

        ' 如果是集成调用，直接下载单个的零件到工作空间，并用SolidWorks打开
        If IsCalledByIntegration And isAllPart Then
            appName = ""
            For Each myMaster As String() In checkoutCollection
                If LCase(myMaster(3)) <> "partmaster" Then
                    picId = myMaster(0)
                    name = myMaster(4)
                    ver = CInt(myMaster(1))
                    clsType = myMaster(3)
                    appName = ""

                    If DocCommFunc.DownLoadDoc(picId, name, CStr(ver), clsType, appName _
                                               , define.g_PdmSystem.WorkFolder, "") Then
                        Evvovo.FenmeNo.BRL.Socket.SocketCommFunc. _
                            SendMessageNoWait(My.Computer.Name, 11031, _
                            "<OPEN>@@" & appName)
                    Else
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_imgdocdwfailcheck"), MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
                    End If
                End If


            Next


        End If

        ' The message lists appear in a fixed order: already checked out, no permission, errors,
        ' excluded document types, shortcuts.
        If partNoTxt <> "" Then
            msgText = msgText & ResourceComm.GetResourceInfo("M_folobjnotpertocheou") & "：" & vbCrLf & partNoTxt & vbCrLf
        End If
        If itemText <> "" Then
            msgText = msgText & ResourceComm.GetResourceInfo("M_folobjnotpertocheou") & "：" & vbCrLf & itemText & vbCrLf
        End If
        If partNoErrTxt <> "" Then
            msgText = msgText & ResourceComm.GetResourceInfo("M_folobjcheoerr") & "：" & vbCrLf & partNoErrTxt & vbCrLf
        End If
        If mydoc <> "" Then
            msgText = msgText & ResourceComm.GetResourceInfo("M_folobjissysdocnotche") & "：" & vbCrLf & mydoc & vbCrLf
        End If
        If shortcutTxt <> "" Then
            msgText = msgText & ResourceComm.GetResourceInfo("M_folobjisshortcut") & UilFolderCommFunc.TiTleKeyword _
                & ResourceComm.GetResourceInfo("M_incheckout") & "：" _
                & vbCrLf & shortcutTxt & vbCrLf
        End If

        If msgText <> "" Then
            MsgBox(msgText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Appends one string array for a checked-out object. Slots: 0 id, 1 version, 2 class name, 3
    ''' class id, 4 name, 5 time, 9 object number, 10 objSupplier. The check-out handler passes
    ''' fileVer as objSupplier.
    ''' </summary>
    Private Sub AddCheckoutObj(ByRef checkOutObj As Collection, ByVal id As String, ByVal objectId As String, _
                               ByVal ver As String, ByVal clsName As String, ByVal clsId As String, ByVal name As String, _
                               ByVal time As String, ByVal isSendCheckMessage As Boolean, ByVal objSupplier As String)
        ' The upper bound is imageIndexProductFolder - 1, so that constant must be at least 11 for
        ' slots 0 to 10 to fit.
        Dim myObj(imageIndexProductFolder - 1) As String

        myObj(0) = id
        myObj(1) = ver
        myObj(2) = clsName
        myObj(3) = clsId
        myObj(4) = name
        myObj(5) = time
        myObj(6) = ""
        myObj(7) = ""
        myObj(8) = ""
        myObj(9) = objectId
        myObj(10) = objSupplier
        checkOutObj.Add(myObj)

        ' The borrow message goes out only for parts, and only when the user agreed to send it.
        If LCase(clsId) = "partmaster" And isSendCheckMessage Then
            PartCommFunc.SendPartBorrowMessage(objectId)
        End If

    End Sub

End Class

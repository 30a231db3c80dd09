' Lets the user manage two lists on the workflow instance form: the object list
' (CustomListViewObject), which holds objects submitted to the flow, and the reference list
' (CustomListViewReferenceDoc), which holds supporting documents. Each add routine takes rows from
' UilCommFunc.delegateQueryFolder and gets a state code for each row from
' PartCommFunc.PartChkOutNoIncreateVer. It stops at the first row that fails a check, and
' otherwise appends a list item keyed by the object id. Each new item records the step being
' edited (IsEditingStepInstanceId) and the current user. The delete routines compare that stored
' step with the current one, while viewing and downloading read the number and type columns
' written by the add routines.
Imports System.Diagnostics.CodeAnalysis
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.DEL.Common

Partial Public Class FrmWorkFlowInstance
    Inherits CustomForm


#Region "对象列表"
    ''' <summary>
    ''' Each returned row is a string array: index 0 is the displayed text, 3 the object type, 6 the
    ''' class and 9 a user compared with the current user, while index keyMsgForWksFinishProcess is
    ''' used as the item Name. Any rejection ends the routine with Exit Sub, so objects earlier in
    ''' the same selection that passed all checks stay in the list.
    ''' </summary>
    Private Sub AddObject()
        Dim aItem As ListViewItem
        Dim aObjType As String
        Dim aObjClass As String
        Dim aCanCheckOut As Boolean
        Dim aNotChecOut As Boolean
        Dim aState As Integer = 0
        Dim i As Integer
        Dim aReturnObjList As Collection
        Dim aWkfInstanId As String

        aWkfInstanId = txtWkfId.Text
        ' A result of Nothing ends the routine with no change; the Collection is 1-based, hence
        ' the loop from 1 to Count.
        aReturnObjList = UilCommFunc.delegateQueryFolder("", True, "")
        If aReturnObjList Is Nothing Then Exit Sub
        For i = 1 To aReturnObjList.Count
            Dim objs = CType(aReturnObjList(i), String())
            aObjType = objs(3)
            aObjClass = objs(6)

            '检出
            If aObjType = "PartMaster" Then
                ' For PartMaster the class argument comes from a resource string rather than
                ' objs(6); aState is read back after the call, so the routine reports through it.
                PartCommFunc.PartChkOutNoIncreateVer(objs(keyMsgForWksFinishProcess), objs(1), aCanCheckOut, aNotChecOut, ResourceComm.GetResourceInfo("l"), aState)
            Else
                PartCommFunc.PartChkOutNoIncreateVer(objs(keyMsgForWksFinishProcess), objs(1), aCanCheckOut, aNotChecOut, aObjClass, aState)
            End If

            ' 9999 is folded into 0 so that it meets the same rejection as a zero state below.
            If aState = 9999 Then
                aState = 0
            End If

            ' Only a nonzero state passes on to the user and bit checks.
            If aState = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_EffectCantAddReselect"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If objs(9) <> Define.g_PdmSystem.CurUser Then
                MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_OtherPersonCheckoutReselect"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Only the lowest bit is tested, so a state of 5 (binary 101) is rejected here while 4
            ' passes.
            If (aState And 1) = 1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_AlreadySubmitFlowReselect"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Duplicates are detected by id against every row already present, whichever step
            ' added it.
            For Each aItem In CustomListViewObject.Items
                If aItem.Name = objs(keyMsgForWksFinishProcess) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_AlreadyAddCurrWorkFlowReselect"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next

            '对象类型不一致
            If Not WfMgr.IsFitObject(aWkfInstanId, IIf(aObjType = "PartMaster", aObjClass, aObjType)) Then
                ' Reached when WfMgr.IsFitObject refuses the object for this instance; parts are
                ' matched by their class (objs(6)) and every other object by its type (objs(3)).
                MsgBox(ResourceComm.GetResourceInfo("M_CurrFlowInstanSetTemNoObtainObj") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_OfTypeNotAddCheck"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Column order matters: SubItems(2) holds objs(1), which the view and download
            ' handlers read as the number, and SubItems(4) holds the step id that the delete
            ' routines compare.
            aItem = CustomListViewObject.Items.Add(objs(0))
            aItem.Tag = aObjType
            aItem.Name = objs(keyMsgForWksFinishProcess)
            aItem.SubItems.Add(objs(2))
            aItem.SubItems.Add(objs(1))
            aItem.SubItems.Add(aObjClass)
            aItem.SubItems.Add(IsEditingStepInstanceId)
            aItem.SubItems.Add(Define.g_PdmSystem.CurUser)

        Next
    End Sub
    ''' <summary>
    ''' Asks for confirmation once, then removes only selected rows whose step column equals the
    ''' step being edited; every other selected row shows its own message.
    ''' </summary>
    Private Sub DeleteObject()
        Dim aItem As ListViewItem
        If CustomListViewObject.SelectedItems.Count > 0 Then
            If MsgBox(ResourceComm.GetResourceInfo("M_ConfDelSelectObj"), MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                For Each aItem In CustomListViewObject.SelectedItems
                    If aItem.SubItems(4).Text = IsEditingStepInstanceId Then
                        aItem.Remove()
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_CantDelOtherStepsIncreObj"), MsgBoxStyle.Information)
                    End If
                Next

            End If
        End If
    End Sub

#End Region
#Region "参照资料"
    Private Sub ToolStripMenuItemReferencedObjectAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemReferencedObjectAdd.Click
        AddReferencedObject()
    End Sub

    Private Sub ToolStripMenuItemReferencedObjectDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemReferencedObjectDelete.Click
        DeleteReferecedObject()
    End Sub
    ''' <summary>
    ''' Follows the same steps as AddObject but uses the "doc" query filter and skips the user,
    ''' submitted-bit and flow-type checks. Its state rule is the reverse: only state 0, or 9999
    ''' folded to 0, is accepted.
    ''' </summary>
    Private Sub AddReferencedObject()
        Dim aItem As ListViewItem
        Dim aObjType As String
        Dim aObjClass As String
        Dim aCanCheckOut As Boolean
        Dim aNotChecOut As Boolean
        Dim aState As Integer
        Dim i As Integer
        Dim aReturnObjList As Collection

        aReturnObjList = UilCommFunc.delegateQueryFolder("doc", True, "")
        If aReturnObjList Is Nothing Then Exit Sub
        For i = 1 To aReturnObjList.Count
            Dim objs = CType(aReturnObjList(i), String())
            aObjType = objs(3)
            aObjClass = objs(6)

            ' Reset for each object so a state from the previous row cannot carry into this check.
            aState = 0
            PartCommFunc.PartChkOutNoIncreateVer(objs(keyMsgForWksFinishProcess), objs(1), aCanCheckOut, aNotChecOut, aObjClass, aState)
            If aState = 9999 Then   '已检出
                aState = 0
            End If
            ' For example, a returned state of 9999 becomes 0 and the document is added, while a
            ' state of 1 stops the routine with a message.
            If aState <> 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_NoEffectCantAddReselect"), MsgBoxStyle.Information)
                Exit Sub
            End If
            For Each aItem In CustomListViewReferenceDoc.Items
                If aItem.Name = objs(keyMsgForWksFinishProcess) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") + "【" + objs(0) + "】" + ResourceComm.GetResourceInfo("M_AlreadyAddCurrWorkFlowReselect"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next
            aItem = CustomListViewReferenceDoc.Items.Add(objs(0))
            aItem.Tag = aObjType
            aItem.Name = objs(keyMsgForWksFinishProcess)
            aItem.SubItems.Add(objs(2))
            aItem.SubItems.Add(objs(1))
            aItem.SubItems.Add(aObjClass)
            aItem.SubItems.Add(IsEditingStepInstanceId)
            aItem.SubItems.Add(Define.g_PdmSystem.CurUser)
        Next

    End Sub
    ''' <summary>
    ''' Works like DeleteObject for the reference list, using the same step column at SubItems(4).
    ''' </summary>
    Private Sub DeleteReferecedObject()
        Dim aItem As ListViewItem
        If CustomListViewReferenceDoc.SelectedItems.Count > 0 Then
            If MsgBox(ResourceComm.GetResourceInfo("M_ConfDelSelectObj"), MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                For Each aItem In CustomListViewReferenceDoc.SelectedItems
                    If aItem.SubItems(4).Text = IsEditingStepInstanceId Then
                        aItem.Remove()
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_CantDelOtherStepsIncreObj"), MsgBoxStyle.Information)
                    End If
                Next

            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens only the first selected document, passing the Tag as the type, the Name as the id and
    ''' SubItems(2) as the number, once IfHasObjRight allows right code 2.
    ''' </summary>
    Private Sub ToolStripMenuItemReferencedObjectView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemReferencedObjectView.Click

        Dim aDocType As String
        Dim aDocName As String
        Me.Cursor = Cursors.WaitCursor
        Dim aDocNum As String
        If CustomListViewReferenceDoc.SelectedItems.Count > 0 Then
            Dim aSelItem As ListViewItem = CustomListViewReferenceDoc.SelectedItems(0)
            If Not IsNothing(aSelItem) Then
                With aSelItem
                    aDocType = CType(.Tag, String)
                    aDocName = .Name
                    aDocNum = .SubItems(2).Text
                    If Define.g_RightClass.IfHasObjRight(aDocType, aDocName, 2, aDocNum) Then
                        PDMView.DocViewWithPDMBrowser(aDocType, aDocName, aDocNum, True, "", "")
                    Else

                        MsgBox(ResourceComm.GetResourceInfo("M_NViewTqxNOp"), MsgBoxStyle.Information)
                    End If
                End With
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A double-click on a step row reuses the actor selection handler, but only while its button
    ''' is enabled.
    ''' </summary>
    Private Sub lvStepIns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvStepIns.DoubleClick
        If btnSelectStepActor.Enabled Then
            btnSelectStepActor_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Downloads the selected reference documents either straight to a chosen folder or, when the
    ''' user opts into signing, by collecting them for FileSignature.PrintDocSign. Documents without
    ''' the right, and failed downloads, are gathered into lists that are shown in one message at
    ''' the end.
    ''' </summary>
    Private Sub ToolStripMenuItemReferencedObjectDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemReferencedObjectDown.Click
        Dim aDocId As String
        Dim aDocType As String
        Dim aDocInfo(,) As String
        Dim aFolderPath As String = ""
        Dim aDocId1 As String
        Dim aDocType1 As String
        Dim aCount As Integer
        Dim aFilePath As String = ""
        Dim aForbitViewFileList As String = ""
        Dim aFailFileViewList As String = ""
        Dim aOperateMsg As String = ""

        '判断是否申明：需要做作废资料申请，导出批注，拉登水印 默认为false不使用
        Dim aIsUseWkf As Boolean = False

        ' Nothing is selected, so no progress window is opened.
        If CustomListViewReferenceDoc.SelectedItems.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_seledwimgdoc"), MsgBoxStyle.Information)
            Exit Sub
        End If


        If Not UilCommFunc.DocAllowDownload Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information)
            Exit Sub
        End If
        '如果有签名功能且申明要做加批注水印则提示
        If Define.g_FunctionConfig.HasWorkFlow Then
            If MsgBox(ResourceComm.GetResourceInfo("M_wheopsigninfor"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                aIsUseWkf = True
            Else
                aIsUseWkf = False
            End If
        End If

        ' A folder is asked for only for a direct download; in signing mode the documents go to
        ' FileSignature and no path is needed.
        If Not aIsUseWkf Then
            aFolderPath = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_obtaindwpath"), True)
            If aFolderPath = "" Then Exit Sub
        End If

        Dim aProgress As New TaskProgress
        aProgress.title = ResourceComm.GetResourceInfo("M_dwimgdocwait")
        aProgress.BeginProgress()

        Dim aItem As ListViewItem
        ' Item text becomes aDocNum for logs and messages, SubItems(2) becomes the number passed
        ' to rights and download calls, SubItems(1) the second id and SubItems(3) the class logged
        ' as type.
        For Each aItem In CustomListViewReferenceDoc.SelectedItems
            Dim aDocNum As String
            aDocNum = aItem.Text
            Dim aDocNum1 As String
            aDocNum1 = aItem.SubItems(2).Text
            aDocId1 = aItem.SubItems(1).Text
            aDocType1 = aItem.SubItems(3).Text
            aDocType = CType(aItem.Tag, String)
            aDocId = aItem.Name
            '判断文件的可查看权限
            If Not Define.g_RightClass.IfHasObjRight(aDocType, aDocId, 256, aDocNum1) Then
                aForbitViewFileList = aForbitViewFileList & aDocNum & vbCrLf
                Continue For
            End If

            If aIsUseWkf Then
                '如果需要做工作流，则需要提前处理好对应的文件
                aCount = aCount + 1
                ' ReDim Preserve can grow only the last dimension, so each document is one column:
                ' rows 1 to 5 hold id, number, type, display text and the SubItems(1) value, and
                ' index 0 of both dimensions stays unused. Two queued documents give a 6 by 3
                ' array with data in columns 1 and 2.
                ReDim Preserve aDocInfo(5, aCount)
                aDocInfo(1, aCount) = aDocId
                aDocInfo(2, aCount) = aDocNum1
                aDocInfo(3, aCount) = aDocType
                aDocInfo(4, aCount) = aDocNum
                aDocInfo(5, aCount) = aDocId1
            Else
                ' When bit 64 of the type attributes is set, the file comes from
                ' FormFileDownLoadFromDB; every other type goes through DownLoadDoc, with
                ' aFilePath cleared for each item.
                If (Define.g_DocType.GetTypeAttr(aDocType) And 64) = 64 Then
                    If (DocCommFunc.FormFileDownLoadFromDB(aDocId, aDocNum1, aDocType, aFolderPath, "")) Then
                        BrlCommFunc.SaveToLog(aDocNum, aDocId1, aDocType1, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                        aCount = aCount + 1
                    Else
                        aFailFileViewList = aFailFileViewList & aDocNum & vbCrLf
                    End If
                Else
                    aFilePath = ""
                    If DocCommFunc.DownLoadDoc(aDocId, aDocId1, aDocNum1, aDocType, aFilePath, aFolderPath, "") Then
                        BrlCommFunc.SaveToLog(aDocNum, aDocId1, aDocType1, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                        aCount = aCount + 1
                    Else
                        aFailFileViewList = aFailFileViewList & aDocNum & vbCrLf
                    End If
                End If
            End If

        Next

        aProgress.EndProgress()
        ' aCount counts queued documents in signing mode and successful downloads otherwise; when
        ' it is 0 in signing mode, aDocInfo was never dimensioned and PrintDocSign is not called.
        If aCount > 0 Then
            If aIsUseWkf Then
                '处理加水印等
                FileSignature.PrintDocSign(aDocInfo, 3)
            Else
                ' For example, three selected documents with one lacking the right and two
                ' downloaded give a count of 2 here, followed by the forbidden list naming the
                ' third.
                aOperateMsg = ResourceComm.GetResourceInfo("M_sucess") & ResourceComm.GetResourceInfo("C_downloadFile") & "：" & aCount & ResourceComm.GetResourceInfo("M_piece") & "。" & vbCrLf
            End If

        End If
        If aForbitViewFileList <> "" Then
            aOperateMsg = aOperateMsg & ResourceComm.GetResourceInfo("M_follimgdocnodwautho") & vbCrLf & aForbitViewFileList
        End If

        If aFailFileViewList <> "" Then
            aOperateMsg = aOperateMsg & ResourceComm.GetResourceInfo("M_follimgdocnodwfail") & vbCrLf & aFailFileViewList
        End If

        ' Stays silent only when nothing succeeded in direct mode and no document was refused or
        ' failed, or when signing mode had no refusals or failures.
        If aOperateMsg <> "" Then
            MsgBox(aOperateMsg, MsgBoxStyle.Information)
        End If
    End Sub
#End Region

End Class

' Handles the part-structure form's view switching and its configuration commands. A view-type
' change reads the selected tree node's tag ("prd__id" for a product, "prt__id__ver" for a part)
' and checks whether that view exists for the object. If the view exists, the handler checks the
' user's right on it. If not, it can copy the structure from the previous view inside a global
' transaction, then reloads the display. The configuration handlers also parse node tags and their
' parent's tag to fill and open the configuration dialogs. They share the form's viewType,
' viewtypeAutoCols, bCfg and OldViewTypeName state.
#Region "Imports"
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.ViewType
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.DataObject


#End Region

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "变量声明"

#End Region

    '创建视图
    Private Sub CmbViewType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbViewType.SelectedIndexChanged
        ' Set only while a global transaction is open, so the Catch block rolls back only a
        ' transaction this call started. It is cleared right after commit, so an error from the
        ' later log write does not roll back committed work.
        Dim bTrans As Boolean = False
        Try
            Dim strID As String
            Dim strNewViewName As String
            Dim strPrdID As String
            Dim strPartID As String
            Dim lVer As Integer
            Dim subPidNew As String

            If Not tvPS.Visible Then Exit Sub
            If tvPS.Nodes.Count = 0 Then Exit Sub
            ' The tag is lower-cased only for this test, so "PRD__..." and "prd__..." both match;
            ' the ID itself keeps its case.
            If InStr(1, LCase(tvPS.SelectedNode.Tag), "prd") > 0 Then
                strNewViewName = Trim(CmbViewType.Text)
                ' Takes everything after the first "__". For example, "prd__P100" gives "P100".
                strPrdID = Mid(tvPS.SelectedNode.Tag, InStr(1, tvPS.SelectedNode.Tag, "__") + 2)
                ' True means the product already has a structure in the chosen view; only the read
                ' right is then checked. Otherwise the view may be created from the current one.
                If ViewtypeCommFunc.CheckViewType(strPrdID, strNewViewName, "prd", 0) Then
                    '检查相应视图的读取权限
                    If Not g_RightClass.IfHasObjRight("view" & strNewViewName, strNewViewName, &H2, "1") Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NoPermisToView") & strNewViewName & ResourceComm.GetResourceInfo("M_permission"), MsgBoxStyle.Exclamation)
                        ' Puts the combo back on the view currently in use so the display and the
                        ' combo stay in step.
                        CmbViewType.Text = g_View.CurViewName
                        Exit Sub
                    End If
                Else
                    ' A new view can be created only when a transfer rule from the old view type
                    ' to the new one is defined; otherwise the else branch refuses.
                    If ViewtypeCommFunc.CheckViewTypeChange(OldViewTypeName, strNewViewName) Then
                        If MsgBox(ResourceComm.GetResourceInfo("M_product") & " [" & strPrdID & "] " & ResourceComm.GetResourceInfo("M_of") & strNewViewName &
                            ResourceComm.GetResourceInfo("M_ProduStruNotExistWheCrea"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            CmbViewType.Text = OldViewTypeName
                            Exit Sub
                        End If
                        '检查是否有相应的创建权限
                        If Not g_RightClass.IfHasObjRight("view" & strNewViewName, strNewViewName, &H1, "1") Then
                            MsgBox(ResourceComm.GetResourceInfo("M_notcreate") & strNewViewName & ResourceComm.GetResourceInfo("M_permission"), MsgBoxStyle.Exclamation)
                            CmbViewType.Text = OldViewTypeName
                            Exit Sub
                        End If
                        Me.Cursor = Cursors.WaitCursor
                        ' The copy and its commit or rollback form one unit: a failed copy leaves
                        ' no partial view behind.
                        AccessDatabase.StartGlobalTransaction()
                        bTrans = True
                        '建立新视图(从一个视图拷贝到另一个视图中)
                        ViewtypeCommFunc.createView = "<$$>"
                        If ViewtypeCommFunc.CreateProductPsmView(strPrdID, OldViewTypeName, strNewViewName) Then
                            MsgBox(ResourceComm.GetResourceInfo("C_create") & strNewViewName & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
                            ' The success message appears before the commit, so a commit error
                            ' still reaches the Catch, which rolls back because bTrans is still
                            ' True.
                            AccessDatabase.CommitGlobalTransaction()
                            bTrans = False
                            '写入日志
                            BrlCommFunc.SaveToLog(strPrdID, "", ResourceComm.GetResourceInfo("M_product"), g_PdmSystem.CurUser,
                                 ResourceComm.GetResourceInfo("M_CreateViewFrom") & " [" & OldViewTypeName & "] " & ResourceComm.GetResourceInfo("C_create") & " [" & strNewViewName & "]", True, "")
                        Else
                            bTrans = False
                            AccessDatabase.RollbackGlobalTransaction()
                            MsgBox(ResourceComm.GetResourceInfo("C_create") & strNewViewName & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                        End If
                        Me.Cursor = Cursors.Default
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_SysNoDefineFrom") & OldViewTypeName & ResourceComm.GetResourceInfo("C_to") & strNewViewName & ResourceComm.GetResourceInfo("M_TranRule"), MsgBoxStyle.Exclamation)
                        CmbViewType.Text = OldViewTypeName
                        Exit Sub
                    End If
                End If

                ' Reached both when the view already exists and after a creation attempt, so the
                ' numeric view type and auto columns follow the combo text.
                viewType = g_View.GetValueFromName(Trim(CmbViewType.Text))
                '得到Product结构显示
                If g_FunctionConfig.HasView Then
                    viewtypeAutoCols = g_View.GetAutoViewtypeCol1(viewType)
                End If
                ' Re-expands the selected product node so its children are loaded again for the
                ' new view.
                tvPS.TvExpand1(tvPS.SelectedNode)
                ' Remembered as the source view for the next change and for rollback of the combo
                ' text.
                OldViewTypeName = Trim(CmbViewType.Text)
            ElseIf InStr(1, LCase(tvPS.SelectedNode.Tag), "prt") > 0 Then
                subPidNew = tvPS.SelectedNode.Tag
                ' For a tag such as "prt__A100__3", index 1 is "A100" and index 2 is "3". A tag
                ' without a numeric third part makes CInt throw, which the Catch reports.
                strPartID = Trim(Split(tvPS.SelectedNode.Tag, "__")(1))
                lVer = CInt(Trim(Split(tvPS.SelectedNode.Tag, "__")(2)))
                ' A part with no structure yet has nothing to copy or redisplay. Only the view
                ' type and auto columns are switched, and the handler returns before
                ' OldViewTypeName is updated.
                If Not ViewtypeCommFunc.HasPsm(strPartID, lVer) Then
                    strNewViewName = Trim(CmbViewType.Text)
                    viewType = g_View.GetValueFromName(Trim(CmbViewType.Text))
                    '得到Part结构显示
                    If g_FunctionConfig.HasView Then
                        viewtypeAutoCols = g_View.GetAutoViewtypeCol1(viewType)
                    End If
                    Exit Sub
                End If

                strNewViewName = Trim(CmbViewType.Text)
                ' Same existence, right and creation flow as the product branch, but checked per
                ' part version and copied with CreatePsmView.
                If ViewtypeCommFunc.CheckViewType(strPartID, strNewViewName, "part", lVer) Then
                    '检查相应视图的读取权限
                    If Not g_RightClass.IfHasObjRight("view" & strNewViewName, strNewViewName, &H2, "1") Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NoPermisToView") & strNewViewName & ResourceComm.GetResourceInfo("M_permission"), MsgBoxStyle.Exclamation)
                        CmbViewType.Text = OldViewTypeName
                        Exit Sub
                    End If
                Else
                    If ViewtypeCommFunc.CheckViewTypeChange(OldViewTypeName, strNewViewName) Then
                        If MsgBox(ResourceComm.GetResourceInfo("l") & " [" & strPartID & "] " & ResourceComm.GetResourceInfo("M_of") & strNewViewName &
                            ResourceComm.GetResourceInfo("M_ProduStruNotExistWheCrea"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            CmbViewType.Text = OldViewTypeName
                            Exit Sub
                        End If
                        '检查是否有相应的创建权限
                        If Not g_RightClass.IfHasObjRight("view" & strNewViewName, strNewViewName, &H1, "1") Then
                            MsgBox(ResourceComm.GetResourceInfo("M_notcreate") & strNewViewName & ResourceComm.GetResourceInfo("M_permission"), MsgBoxStyle.Exclamation)
                            CmbViewType.Text = OldViewTypeName
                            Exit Sub
                        End If
                        Me.Cursor = Cursors.WaitCursor
                        AccessDatabase.StartGlobalTransaction()
                        bTrans = True
                        '建立新视图(从一个视图拷贝到另一个视图中)
                        strID = "<$$>"
                        If ViewtypeCommFunc.CreatePsmView(strPartID, OldViewTypeName, strNewViewName) Then
                            MsgBox(ResourceComm.GetResourceInfo("C_create") & strNewViewName & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
                            AccessDatabase.CommitGlobalTransaction()
                            bTrans = False
                            '写入日志
                            BrlCommFunc.SaveToLog(strPartID, "", ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser,
                                 ResourceComm.GetResourceInfo("M_CreateViewFrom") & " [" & OldViewTypeName & "] " & ResourceComm.GetResourceInfo("C_create") & " [" & strNewViewName & "]", True, "")
                        Else
                            bTrans = False
                            AccessDatabase.RollbackGlobalTransaction()
                            MsgBox(ResourceComm.GetResourceInfo("C_create") & strNewViewName & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                        End If
                        Me.Cursor = Cursors.Arrow
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_SysNoDefineFrom") & OldViewTypeName & ResourceComm.GetResourceInfo("C_to") & strNewViewName & ResourceComm.GetResourceInfo("M_TranRule"), MsgBoxStyle.Exclamation)
                        CmbViewType.Text = OldViewTypeName
                        Exit Sub
                    End If
                End If
                ' Unlike the product branch, the auto columns here are looked up by view name, and
                ' the whole form is redisplayed instead of re-expanding one node.
                viewType = g_View.GetValueFromName(CmbViewType.Text)
                If g_FunctionConfig.HasView Then
                    viewtypeAutoCols = g_View.GetAutoViewtypeCol(CmbViewType.Text)
                End If
                ReDisplay()
                ' The BOM editor is refreshed only when it is on screen.
                If stBom.Visible Then EditBom()
                OldViewTypeName = CmbViewType.Text

                '变更版本
                If g_ClientConfig.SjVer Then
                    If viewType <> 1 Then
                        lvInfo.BackColor = ColorTranslator.FromWin32(&H80000013)
                        stBom.BackColor = ColorTranslator.FromWin32(&H80000013)
                    Else
                        lvInfo.BackColor = ColorTranslator.FromWin32(&H80000005)
                        stBom.BackColor = ColorTranslator.FromWin32(&H80000005)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Resets the cursor because an exception can skip the reset after creation.
            If bTrans Then AccessDatabase.RollbackGlobalTransaction()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try


    End Sub
#Region "Config"
    '配置
    Private Sub CfgSetValue()

        ' Has no effect unless configuration is enabled. Products get the status selection dialog
        ' bound to the part ID and inner code; other objects get the status dialog in view mode.
        If g_FunctionConfig.HasConfigure Then
            If bProduct Then
                Dim frm As New FrmSelCFGStatus
                frm.ProductID = PartID
                frm.InnerCode = strICode
                frm.ShowDialog(Me)
            Else
                Dim frm2 As New FrmCFGStatus
                frm2.IsView = True
                frm2.ShowDialog(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the box opens the configuration dialog first, then sets bCfg and enables the
    ''' button. While bCfg is True, CfgItem refuses to edit rules.
    ''' </summary>
    Private Sub chkCfg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCfg.CheckedChanged
        If chkCfg.CheckState = CheckState.Checked Then
            CfgSetValue()
            bCfg = True
            ButtonCfg.Enabled = True
        Else
            bCfg = False
            ButtonCfg.Enabled = False
        End If
    End Sub

    Private Sub ButtonCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCfg.Click
        CfgSetValue()
    End Sub

    ''' <summary>
    ''' Works out the parent object, its version, the sub-item and a type code from the node tags.
    ''' It then decides whether editing is allowed and opens the condition dialog. Type codes are 3
    ''' for a part under a product, 0 for a part under a part or MTI node, 2 for a part under a
    ''' group, and 1 for a selected group or FUN node.
    ''' </summary>
    Private Sub CfgItem()
        Dim strCurPartID As String
        Dim lCurVer As Short

        Dim strPtr As String

        Dim GroupVersion As String
        Dim lIntType As Integer

        Dim n As Integer
        Dim bcfgEdit As Boolean
        Dim bCfgDO As Boolean
        Dim objPart As BRL.Part.PDMPart

        Dim strType As String
        Dim subPartID As String
        Dim frm As FrmCfgCondition

        strCurPartID = ""
        GroupVersion = ""
        subPartID = ""

        Dim tmpNode As TreeNode
        tmpNode = tvPS.SelectedNode
        If tmpNode Is Nothing Then
            Exit Sub
        End If
        ' The root node has no parent whose structure holds a configuration, so it is refused.
        If tvPS.SelectedNode.Name = tvPS.Nodes(0).Name Then
            MsgBox(ResourceComm.GetResourceInfo("M_PSeleChildNodeConfig"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Rule editing is blocked while configuration mode is on, so rules are not changed while a
        ' configuration is applied.
        If bCfg Then
            MsgBox(ResourceComm.GetResourceInfo("M_ConfigDuringNoDefRule") & vbNewLine & ResourceComm.GetResourceInfo("M_SetViewParameter"), MsgBoxStyle.Information)
            Exit Sub
        End If
        bCfgDO = False
        ' Starts editable; the version, checkout and right checks below can only turn it off.
        bcfgEdit = True  '用于判断是否可以修改配置
        Dim strTag As String = tvPS.SelectedNode.Tag

        Select Case UCase(Strings.Left(strTag, 3))
            Case "PRT"
                ' For "prt__A100__2", strPtr becomes "A100__2" and subPartID "A100". The parent's
                ' three-letter prefix then picks how the parent is parsed.
                strPtr = Mid(tvPS.SelectedNode.Tag, InStr(tvPS.SelectedNode.Tag, "__") + 2)
                subPartID = Strings.Left(strPtr, InStr(strPtr, "__") - 1)
                strPtr = Strings.Left(tvPS.SelectedNode.Parent.Tag, 3)
                Select Case UCase(strPtr)
                    Case "PRD"
                        If Not bEditPrd Then
                            MsgBox(ResourceComm.GetResourceInfo("M_NoPerToEditProConSa"), MsgBoxStyle.Information)
                            Exit Sub
                        End If

                        strType = tvPS.SelectedNode.Parent.Tag
                        n = InStr(strType, "__")
                        ' A product parent such as "prd__P1" gives "P1". Version 0 skips the part
                        ' editability check below.
                        strCurPartID = Mid(strType, n + 2)
                        lCurVer = 0
                        lIntType = 3
                        bCfgDO = True

                    Case "PRT", "MTI"
                        strType = tvPS.SelectedNode.Parent.Tag
                        ' Drops the five-character prefix ("prt__" or "mti__"). For
                        ' "prt__B200__3", strType is "B200__3", n is 5, the ID is "B200" and the
                        ' version is 3.
                        strType = Mid(strType, 6)
                        n = InStr(strType, "__")
                        strCurPartID = Strings.Left(strType, n - 1)
                        lCurVer = Mid(strType, n + 2)
                        lIntType = 0
                        bCfgDO = True

                    Case "GRP"
                        strType = tvPS.SelectedNode.Parent.Tag
                        ' For "grp__B200__3__G1", the parent is "B200" with version 3, and the
                        ' group value "G1" goes to GroupVersion.
                        strType = Mid(strType, InStr(strType, "__") + 2)
                        n = InStr(strType, "__")
                        strCurPartID = Strings.Left(strType, n - 1)
                        strType = Mid(strType, InStr(strType, "__") + 2)
                        n = InStr(strType, "__")
                        lCurVer = Strings.Left(strType, n - 1)
                        GroupVersion = Mid(strType, n + 2)
                        lIntType = 2
                        bCfgDO = True

                    ' Only a message is shown here; bCfgDO stays False, so no dialog opens.
                    Case Else
                        MsgBox(ResourceComm.GetResourceInfo("M_TheNodeNotSuppOP"), MsgBoxStyle.Information)
                End Select
            Case "GRP"
                strType = tvPS.SelectedNode.Tag
                ' For "grp__B200__3__S9", the owner is "B200" at version 3 and "S9" becomes the
                ' sub ID.
                strType = Mid(strType, InStr(strType, "__") + 2)
                n = InStr(strType, "__")
                strCurPartID = Strings.Left(strType, n - 1)
                strType = Mid(strType, InStr(strType, "__") + 2)
                n = InStr(strType, "__")
                lCurVer = CType(Strings.Left(strType, n - 1), Short)
                subPartID = Mid(strType, n + 2)
                lIntType = 1
                bCfgDO = True
            Case "FUN"
                strType = tvPS.SelectedNode.Tag
                strType = Mid(strType, InStr(strType, "__") + 2)
                n = InStr(strType, "__")
                strCurPartID = Strings.Left(strType, n - 1)
                strType = Mid(strType, InStr(strType, "__") + 2)
                n = InStr(strType, "__")
                lCurVer = CType(Strings.Left(strType, n - 1), Short)
                subPartID = Mid(strType, n + 2)
                lIntType = 1
                bCfgDO = True
            ' An unsupported node shows the message, and because bCfgDO stays False, nothing else
            ' happens.
            Case Else
                MsgBox(ResourceComm.GetResourceInfo("M_TheNodeNotSuppOP"), MsgBoxStyle.Information)
        End Select
        '检查零件是否可以编辑
        If lCurVer > 0 Then
            objPart = New BRL.Part.PDMPart
            objPart.PartID = strCurPartID
            objPart.Ver = lCurVer
            objPart.PartProperty = colPartProperty
            ' Loads the part's properties so that IsEditable reflects that version.
            objPart.GetProperty(Nothing)
            If Not objPart.IsEditable Then
                bcfgEdit = False
            End If
        End If

        If bCfgDO = True Then

            Dim PartCheckOut As Boolean
            Dim partcanEdite As Boolean

            ' The two flags read below are filled by this call, which reports the checkout state
            ' of the parent part version.
            Call BRL.Part.PartCommFunc.PartChkOutNoIncreateVer(strCurPartID, Str(lCurVer), PartCheckOut, partcanEdite, "", 0)
            ' When the part is checked out, view-based systems also require the view right checked
            ' here. Without views, structure configuration cannot be updated, so the method stops.
            If PartCheckOut Then
                If g_FunctionConfig.HasView Then
                    If Not g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), &H400, "1") Then
                        MsgBox(ResourceComm.GetResourceInfo("M_DontHaveIn") & Trim(CmbViewType.Text) & ResourceComm.GetResourceInfoReplace("M_PerForNPartToUpdProStruInfor"), MsgBoxStyle.Information)
                        bcfgEdit = False
                    End If
                Else
                    MsgBox(ResourceComm.GetResourceInfo("l") & " [" & strCurPartID & "] " & ResourceComm.GetResourceInfoReplace("M_ForNPartNoUpdProStruInfor"), MsgBoxStyle.Information)
                    Exit Sub
                End If

            ElseIf partcanEdite Then
                bcfgEdit = False
            ElseIf Not partcanEdite And Not PartCheckOut Then
                If g_FunctionConfig.HasView Then
                    If Not g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), &H4, "1") Then
                        MsgBox(ResourceComm.GetResourceInfo("M_DontHaveIn") & Trim(CmbViewType.Text) & ResourceComm.GetResourceInfo("M_PerToUpdProStruInfor"), MsgBoxStyle.Information)
                        bcfgEdit = False
                    End If
                End If
            End If

            frm = New FrmCfgCondition

            frm.IntType = lIntType
            frm.SuperPartID = strCurPartID
            frm.SuperVer = lCurVer
            frm.SubPartID = subPartID
            frm.GroupId = GroupVersion
            frm.ViewType = viewType
            ' The dialog opens in every case reached here, but IsCan decides whether changes are
            ' allowed.
            frm.IsCan = bcfgEdit
            If g_FunctionConfig.HasView Then
                ' Auto columns are passed only when views are enabled, matching when
                ' viewtypeAutoCols is filled.
                frm.ViewTypeAutoCol = viewtypeAutoCols
            End If
            frm.ShowDialog(Me)
        End If

    End Sub
    Private Sub Toolbar1Cfgrole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar1Cfgrole.Click
        CfgItem()
    End Sub
#Region "PART配置"
    Private Sub mnupoppartcfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartcfg.Click
        CfgItem()
    End Sub

    ''' <summary>
    ''' Shared by the popup menu and the toolbar. Opens the configuration result window for the
    ''' selected node's part and version, using the current configuration's inner code and status.
    ''' </summary>
    Private Sub mnupoppartcfgcol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartcfgcol.Click, Toolbar1Cfghz.Click
        Dim tmpNode As TreeNode
        tmpNode = tvPS.SelectedNode
        If tmpNode Is Nothing Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim strPartID As String = ""
        Dim strPartVer As String = ""

        ' Fills the part ID and version from the node tag; the version must convert with CInt
        ' below.
        GetObjectInfo(CType(tvPS.SelectedNode.Tag, String), "", strPartID, strPartVer)
        Dim frm As FrmCfgResult
        frm = New FrmCfgResult
        frm.ViewType = viewType

        frm.PrdID = ""
        frm.InnerCode = Trim(objCfg.InnerCode)
        frm.StatusID = Trim(objCfg.StatusId)
        frm.PartID = strPartID
        frm.PartVer = CInt(strPartVer)
        ' Opened without blocking, so the structure form stays usable while the result window is
        ' open.
        frm.Show(Me)
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#End Region


End Class

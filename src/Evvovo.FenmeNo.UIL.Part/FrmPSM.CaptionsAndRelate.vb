' Localizes the product-structure form's captions, tooltips and toolbar icons, and attaches items
' picked in selection or document-creation dialogs to the current part. Each dialog result is a
' Collection of string arrays read at fixed slots (0 to 4 and 10), so every caller must fill those
' slots the same way. RelateDoc has two modes. In part mode it records part–document links through
' PartRelatedDoc, optionally updates view types, and reloads the list. Otherwise it appends the
' documents under a document-list root in the tree and list view. RelatePart checks the picks
' against the clicked part and the rows already in the grid, then adds them to the sub-part grid
' or the document grid, depending on the selected tab. New-document menu items open a creation
' form and keep it in a WithEvents field, so its RelateDoc event reaches RelateDocToPart.
#Region "Imports NameSpace"

Imports Evvovo.Framework
Imports Evvovo.Framework.Common
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common.Const
Imports Evvovo.Framework.Common.Function.StringFunction
Imports Evvovo.Framework.Common.Function.PubString
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.User.UserCommFunc
Imports Evvovo.FenmeNo.BRL.Rule.RuleCommFunc
Imports Evvovo.FenmeNo.BRL.Dictionary.DictionaryCommFunc
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.ClassProp.ClassPropCommFunc
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.RightClass.RightClassCommFunc
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Folder.FolderCommFunc
Imports Evvovo.FenmeNo.BRL.Common.Const.Const_Folder
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.BRL.WorkFlow.WFCommFunc
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Counter.CounterCommFunc
Imports Evvovo.FenmeNo.BRL.Folder.FolderMngClass
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Viewtype.ViewtypeCommFunc
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.UIL.ClassProp.UilClassPropCommFunc
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Part.PartMngClass
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.UIL.Configuration
Imports System.Drawing
Imports System.Xml.XPath

Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.DEL.Rule
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.UserControl

#End Region

Partial Public Class FrmPSM
    Inherits CustomForm

#Region "成员定义"

#End Region

#Region "方法定义"


#Region "Init"
    ''' <summary>
    ''' 初始化文本
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitText()
        ' Every caption and tooltip is looked up by resource key; some keys go through
        ' GetResourceInfoReplace instead of GetResourceInfo, so moving a key from one call to the
        ' other changes which lookup supplies its text.
        Me.ToolTip1.SetToolTip(CmbViewType, ResourceComm.GetResourceInfo("C_ViewTypeSele"))
        chkDate.Text = ResourceComm.GetResourceInfo("M_specDate")
        Me.ToolTip1.SetToolTip(chkDate, ResourceComm.GetResourceInfo("C_EffTimeSele"))
        ' Labels and status panels append a full-width colon after the looked-up text, so a lookup
        ' returning "View" shows "View：".
        Label1.Text = ResourceComm.GetResourceInfo("C_SeleView") + "："
        Toolbar2Refresh.Text = ResourceComm.GetResourceInfo("C_refresh")
        Toolbar2Refresh.ToolTipText = ResourceComm.GetResourceInfo("C_RefreshProdStru")
        ToolBar2Color.Text = ResourceComm.GetResourceInfo("C_BackGroundColor")
        ToolBar2Color.ToolTipText = ResourceComm.GetResourceInfo("C_BackGroundColorSet")
        Toolbar2FindPrd.Text = ResourceComm.GetResourceInfo("C_FindPorduct")
        Toolbar2FindPrd.ToolTipText = ResourceComm.GetResourceInfo("C_ListAllProduct")
        Toolbar2FindPart.Text = ResourceComm.GetResourceInfoReplace("C_FindPart")
        Toolbar2FindPart.ToolTipText = ResourceComm.GetResourceInfoReplace("C_FindPart")
        Toolbar2FindChange.Text = ResourceComm.GetResourceInfo("C_FindPackage")
        Toolbar2FindDoc.Text = ResourceComm.GetResourceInfo("C_FindImgDoc")
        Toolbar2ViewDoc.Text = ResourceComm.GetResourceInfo("C_commonbrowser")
        Toolbar2ViewDoc.ToolTipText = ResourceComm.GetResourceInfo("C_commonbrowser")
        Toolbar2ViewDocWithPlug.Text = ResourceComm.GetResourceInfo("C_thirdbrowser")
        Toolbar2ViewDocWithPlug.ToolTipText = ResourceComm.GetResourceInfo("C_thirdbrowser")
        Toolbar2Print.Text = ResourceComm.GetResourceInfo("C_report")
        Toolbar2Print.ToolTipText = ResourceComm.GetResourceInfo("C_PrintRelProStruRelReport")
        Toolbar2Output.Text = ResourceComm.GetResourceInfo("C_Drawing")
        Toolbar2Output.ToolTipText = ResourceComm.GetResourceInfoReplace("C_PrintTheStruImgdoc")
        Toolbar2Cost.Text = ResourceComm.GetResourceInfo("C_CostAccount")
        Toolbar2OutputErp.Text = ResourceComm.GetResourceInfo("C_ERPData")
        Toolbar2OutputErp.ToolTipText = ResourceComm.GetResourceInfo("C_ExportERPInteDataFile")
        Toolbar2OutputCapp.Text = ResourceComm.GetResourceInfo("C_CAPPFile")
        Toolbar2OutputCapp.ToolTipText = ResourceComm.GetResourceInfo("C_ExportCAPPFile")
        Toolbar2SumProcess.Text = ResourceComm.GetResourceInfo("C_CraftSum")
        Toolbar2SumProcess.ToolTipText = ResourceComm.GetResourceInfo("C_SumCraftFile")
        Toolbar2Exit.Text = ResourceComm.GetResourceInfo("C_exit")
        Toolbar2Exit.ToolTipText = ResourceComm.GetResourceInfo("C_ExitProStruViewWindow")
        Toolbar1Refresh.Text = ResourceComm.GetResourceInfo("C_refresh")
        Toolbar1Refresh.ToolTipText = ResourceComm.GetResourceInfo("C_RefreshProdStru")
        Toolbar1Color.Text = ResourceComm.GetResourceInfo("C_BackGroundColor")
        Toolbar1Color.ToolTipText = ResourceComm.GetResourceInfo("C_BackGroundColorSet")
        Toolbar1Add.Text = ResourceComm.GetResourceInfo("C_add")
        Toolbar1Add.ToolTipText = ResourceComm.GetResourceInfoReplace("C_AddSelePartSub")
        Toolbar1Edit.Text = ResourceComm.GetResourceInfo("C_update")
        Toolbar1Edit.ToolTipText = ResourceComm.GetResourceInfo("C_UpdStruDescrip")
        Toolbar1Del.Text = ResourceComm.GetResourceInfo("C_delete")
        Toolbar1Del.ToolTipText = ResourceComm.GetResourceInfoReplace("C_DelSelePartOrImgdoc")
        Toolbar1Cfgrole.Text = ResourceComm.GetResourceInfo("M_config")
        Toolbar1Cfgrole.ToolTipText = ResourceComm.GetResourceInfoReplace("C_EditSelePartConR")
        Toolbar1Relatedoc.Text = ResourceComm.GetResourceInfo("C_relevance")
        Toolbar1Relatedoc.ToolTipText = ResourceComm.GetResourceInfoReplace("C_AddSelePartRelImgD")
        Toolbar1Viewdoc.Text = ResourceComm.GetResourceInfo("C_commonbrowser")
        Toolbar1Viewdoc.ToolTipText = ResourceComm.GetResourceInfo("C_commonbrowser")
        Toolbar1ViewdocWithPlug.Text = ResourceComm.GetResourceInfo("C_thirdbrowser")
        Toolbar1ViewdocWithPlug.ToolTipText = ResourceComm.GetResourceInfo("C_thirdbrowser")
        Toolbar1Bom.ToolTipText = ResourceComm.GetResourceInfo("C_HandCreBOM")
        Toolbar1Km.Text = ResourceComm.GetResourceInfo("C_KMResource")
        Toolbar1Cost.Text = ResourceComm.GetResourceInfo("C_CostAccount")
        Toolbar1Print.Text = ResourceComm.GetResourceInfo("C_report")
        Toolbar1Print.ToolTipText = ResourceComm.GetResourceInfo("C_PrintRelProStruRelReport")
        CommonReport.Text = ResourceComm.GetResourceInfo("C_genereport")
        DocList.Text = ResourceComm.GetResourceInfo("C_drawmenu")
        DocCheck.Text = ResourceComm.GetResourceInfo("C_ImgDocIntegrityChe")
        Toolbar1Cfghz.Text = ResourceComm.GetResourceInfo("C_ConfigAccount")
        Toolbar1Cfgcheck.Text = ResourceComm.GetResourceInfo("C_StruCheck")
        Toolbar1Prdphoto.Text = ResourceComm.GetResourceInfo("C_CreateOrder")
        Toolbar1Exit.ToolTipText = ResourceComm.GetResourceInfo("C_ExitProStruViewWindow")
        mnuCopyPartProValueLV.Text = ResourceComm.GetResourceInfo("C_CopyProperty")
        mnuCopyLVCut.Text = ResourceComm.GetResourceInfo("C_NodeCut")
        mnuCopyLVBatch.Text = ResourceComm.GetResourceInfo("C_NodeCopy")
        mnuDelLVBatch.Text = ResourceComm.GetResourceInfo("C_NodeDelete")
        mnuCopyPartProValue.Text = ResourceComm.GetResourceInfo("C_CopyProperty")
        mnupopprdset.Text = ResourceComm.GetResourceInfo("C_DisplaySet")
        mnuprdcfgcol.Text = ResourceComm.GetResourceInfo("C_ConfigVariAcc")
        mnupopmanualbomviewdoc.Text = ResourceComm.GetResourceInfo("C_ViewImgDoc")
        mnupopdocuser.Text = ResourceComm.GetResourceInfo("C_WhoUsing")
        mnupopdocstatus.Text = ResourceComm.GetResourceInfo("C_usesitu")
        mnupopdocedit.Text = ResourceComm.GetResourceInfo("C_EditDocument")
        mnupopdocwkf.Text = ResourceComm.GetResourceInfo("C_relflowinsten")
        mnupopdocnew.Text = ResourceComm.GetResourceInfo("C_CreateDocument")
        mnupopdocadd.Text = ResourceComm.GetResourceInfo("C_AddDocument")
        mnupopdocview.Text = ResourceComm.GetResourceInfo("C_commonbrowser")
        mnupopdocdown.Text = ResourceComm.GetResourceInfo("M_downloadtxt")
        mnupopdocdel.Text = ResourceComm.GetResourceInfo("C_NodeDelete")
        mnupopdoccheckin.Text = ResourceComm.GetResourceInfo("C_checkin")
        mnupopdoccheckout.Text = ResourceComm.GetResourceInfo("C_checkout")
        mnupopdocUndo.Text = ResourceComm.GetResourceInfo("C_undo")
        mnupopset.Text = ResourceComm.GetResourceInfo("C_DisplaySet")
        mnupoppartuser.Text = ResourceComm.GetResourceInfo("C_WhoUsing")
        mnupoppartstatus.Text = ResourceComm.GetResourceInfo("C_usesitu")
        mnupoppartedit.Text = ResourceComm.GetResourceInfoReplace("M_EditPart")
        mnupoppartcfgcol.Text = ResourceComm.GetResourceInfo("C_ConfigVariAcc")
        mnupoppartwkf.Text = ResourceComm.GetResourceInfo("C_relflowinsten")
        mnupoppartnew.Text = ResourceComm.GetResourceInfo("C_CreateSubPart")
        mnupoppartadd.Text = ResourceComm.GetResourceInfo("C_AddSubPart")
        mnupoppartcfg.Text = ResourceComm.GetResourceInfo("C_VariConfig")
        mnupoppartcfgManual.Text = ResourceComm.GetResourceInfo("C_HandConfig")
        mnupoppartstruc.Text = ResourceComm.GetResourceInfo("C_UpdStruDescrip")
        mnupoppartserial.Text = ResourceComm.GetResourceInfo("T_AdjustSubPartSort")
        mnupoppartdel.Text = ResourceComm.GetResourceInfo("C_NodeDelete")
        mnupoppartcut.Text = ResourceComm.GetResourceInfo("C_NodeCut")
        mnupoppartcopy.Text = ResourceComm.GetResourceInfo("C_NodeCopy")
        mnupoppartpaste.Text = ResourceComm.GetResourceInfo("C_NodePaste")
        mnupoppartreplace.Text = ResourceComm.GetResourceInfo("C_NodeReplace")
        mnupoppartcheckin.Text = ResourceComm.GetResourceInfo("C_checkin")
        mnupoppartcheckout.Text = ResourceComm.GetResourceInfo("C_checkout")
        mnupoppartUndo.Text = ResourceComm.GetResourceInfo("C_undo")
        mnuCopyPart.Text = ResourceComm.GetResourceInfo("C_SimilarCreation")
        mnuCopyPartID.Text = ResourceComm.GetResourceInfoReplace("C_CopyPartId")
        mnuCopyCfgCondition.Text = ResourceComm.GetResourceInfo("C_CopyConfCondi")
        mnuPasteCfgCondition.Text = ResourceComm.GetResourceInfo("C_PasteConfCondi")
        mnuEditTechRoute.Text = ResourceComm.GetResourceInfo("C_EditCostInfor")
        mnuEditTechRouteBatch.Text = ResourceComm.GetResourceInfo("C_BulkEditCostInfor")
        ' The "(&C)"-style suffix makes the letter after the ampersand an Alt-key mnemonic in
        ' Windows Forms; it is appended after the localized text, so the letter is the same in
        ' every language.
        cmdAllCheckOut.Text = ResourceComm.GetResourceInfo("C_checkout") + "(&C)"
        cmdQuery.Text = ResourceComm.GetResourceInfo("C_select") + "(&Q)"
        cmdDel.Text = ResourceComm.GetResourceInfo("C_delete") + "(&D)"
        cmdApply.Text = ResourceComm.GetResourceInfo("C_application") + "(&A)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        _stBom_TabPage0.Text = ResourceComm.GetResourceInfoReplace("M_partProperty")
        ' The leading and trailing spaces are part of the caption string and pad the tab headers;
        ' they are not a layout setting.
        TabPageSubPart.Text = "   " + ResourceComm.GetResourceInfo("M_LSon") + "  "
        TabPageSubDoc.Text = "  " + ResourceComm.GetResourceInfo("M_picturetxt") + "  "
        Label2.Text = ResourceComm.GetResourceInfo("C_SearchById") + "："
        chkCfg.Text = ResourceComm.GetResourceInfo("C_SpecConfig")
        mnupopexpandall.Text = ResourceComm.GetResourceInfo("C_ExpandAllChildNodes")
        mnupoppartfolder.Text = ResourceComm.GetResourceInfo("C_OpenProDir")
        mnupopdocplugview.Text = ResourceComm.GetResourceInfo("C_thirdbrowser")
        _stbPsmNum_Panel1.Text = ResourceComm.GetResourceInfo("C_ComponentName") + "："
        _stbPsmNum_Panel3.Text = ResourceComm.GetResourceInfo("C_NumberOfSubPart") + "："
        _stbPsmNum_Panel5.Text = ResourceComm.GetResourceInfo("C_NumberOfOptionPart") + "："
        _stbPsmNum_Panel7.Text = ResourceComm.GetResourceInfo("C_NumberOfFuncPart") + "："
        _stbPsmNum_Panel9.Text = ResourceComm.GetResourceInfo("C_NumberOfImgDoc") + "："
        Me.Text = ResourceComm.GetResourceInfo("T_ProduStruView")
        ' Only the Toolbar1 buttons, ButtonCfg, cmdSearch and ButtonSearchNext get images here;
        ' the Toolbar2 buttons receive text and tooltips only.
        Toolbar1Refresh.Image = ResourceComm.GetResourceImage("ICO_Refresh")
        Toolbar1Color.Image = ResourceComm.GetResourceImage("ICO_BrowserColor")
        Toolbar1Add.Image = ResourceComm.GetResourceImage("IMA_AttachmentNode")
        Toolbar1Edit.Image = ResourceComm.GetResourceImage("ICO_OrganizationUpdate")
        Toolbar1Del.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Toolbar1Cfgrole.Image = ResourceComm.GetResourceImage("ICO_ConfigVariable")
        Toolbar1Relatedoc.Image = ResourceComm.GetResourceImage("ICO_CheckOut")
        Toolbar1Viewdoc.Image = ResourceComm.GetResourceImage("ICO_ViewOne")
        Toolbar1ViewdocWithPlug.Image = ResourceComm.GetResourceImage("ICO_ViewTwo")

        Toolbar1Bom.Image = ResourceComm.GetResourceImage("ICO_HandCreBOM")
        Toolbar1Km.Image = ResourceComm.GetResourceImage("ICO_KMResource")
        Toolbar1Cost.Image = ResourceComm.GetResourceImage("ICO_CostAccount")
        Toolbar1Print.Image = ResourceComm.GetResourceImage("IMA_OutputStructure")
        Toolbar1Cfghz.Image = ResourceComm.GetResourceImage("ICO_ConfigAccount")
        Toolbar1Cfgcheck.Image = ResourceComm.GetResourceImage("ICO_StructureCheck")
        Toolbar1Prdphoto.Image = ResourceComm.GetResourceImage("ICO_CreateOrder")
        Toolbar1Exit.Image = ResourceComm.GetResourceImage("ICO_Exit")
        ButtonCfg.Image = ResourceComm.GetResourceImage("ICO_ConfigVariableGroup")
        ' ButtonCfg is the only control given an ImageKey, and that key is the same resource name
        ' used to load its Image.
        ButtonCfg.ImageKey = "ICO_ConfigVariableGroup"
        cmdSearch.Image = ResourceComm.GetResourceImage("ICO_Find")
        ButtonSearchNext.Image = ResourceComm.GetResourceImage("ICO_DownArrow")
    End Sub
#End Region

#Region "relate"
    ''' <summary>
    ''' Consumes the string arrays from a document-selection dialog. The C_PARTKEY and C_DOCKEY
    ''' constants are the prefixes for tree and list keys; only C_DOCKEY is used below.
    ''' </summary>
    Private Sub RelateDoc(ByVal colObj As Collection)
        Const C_PARTKEY As String = "part" 'colKey前缀
        Const C_DOCKEY As String = "doc"

        Dim i As Integer
        Dim strValue() As String
        Dim nodeRoot As TreeNode
        Dim nodeX As TreeNode
        Dim itemX As ListViewItem

        ' bPS picks the mode: when it is set, links are written for objCurPart; otherwise the
        ' documents are only shown in tvPS and lvInfo.
        If bPS Then
            Dim strPartID As String
            '针对既可以关联零件，也可以关联图档的程序，在关联图档成功后，根据配置，
            '是否需要自动生成视图
            For i = 1 To colObj.Count

                ' VB Collection indexing starts at 1, so the loop runs from 1 to Count.
                strValue = CType(colObj.Item(i), String())

                '设置视图
                If PartRelatedDoc(objCurPart.PartID, objCurPart.Ver, strValue(10), strValue(1), GetClassName(strValue(3)), g_PdmSystem.CurUser, strValue(2), viewType) _
                    AndAlso g_FunctionConfig.HasView Then
                    AutoChangeViewtypeDOC(objCurPart.PartID, objCurPart.Ver, strValue(10), CType(strValue(1), Integer), viewType, viewtypeAutoCols, "add")
                End If
            Next i
            ' FillLv reloads the list once, after all links are written. AddSubPartHandler is then
            ' pointed back at delegateAddSubPart.
            FillLv()
            UilPartCommFunc.AddSubPartHandler = delegateAddSubPart
        Else
            ' The document-list root is built when the tree is empty, or when its top node's
            ' caption differs from the localized "C_ImgDocList" text. A tree showing anything else
            ' is therefore rebuilt before documents are added.
            If tvPS.Nodes.Count = 0 Then
                InitDocList(nodeRoot)
            ElseIf tvPS.Nodes.Count > 0 AndAlso tvPS.TopNode.Text <> ResourceComm.GetResourceInfo("C_ImgDocList") Then
                InitDocList(nodeRoot)
            End If
            ' When the existing document list was kept, InitDocList was not called, so the current
            ' top node becomes the parent.
            If nodeRoot Is Nothing Then
                nodeRoot = tvPS.TopNode
            End If
            For i = 1 To colObj.Count
                strValue = CType(colObj.Item(i), String())
                ' For example, slot 0 "D1", slot 1 "2", slot 3 "X" and intKey 5 give the node key
                ' "doc__X__5", the text "D1,2" and the tag "doc__D1__2". Image index 8 is used for
                ' both the normal and the selected icon.
                nodeX = nodeRoot.Nodes.Add(C_DOCKEY & "__" & strValue(3) & "__" & CStr(intKey), strValue(0) & "," & strValue(1), 8, 8)
                nodeX.Tag = C_DOCKEY & "__" & strValue(0) & "__" & strValue(1)
                ' intKey grows with each node, so picking the same document twice still produces
                ' distinct node keys.
                intKey += 1
                ' The list view row shows slots 0, 1, 4 and 2 in that order, and its tag uses slot
                ' 3 rather than the node's slots 0 and 1.
                itemX = lvInfo.Items.Add(strValue(0))
                itemX.Tag = C_DOCKEY & "__" & strValue(3)
                itemX.SubItems.Add(strValue(1))
                itemX.SubItems.Add(strValue(4))
                itemX.SubItems.Add(strValue(2))
            Next
            ' After filling, the tree is marked with DocType 3, its root is expanded, and bSelect
            ' is set.
            tvPS.DocType = 3
            tvPS.TopNode.Expand()
            bSelect = True
        End If
    End Sub

    ''' <summary>
    ''' Adds picked items to whichever grid tab is active, after an empty-selection check and a
    ''' HasRight check on objCurPartClick.
    ''' </summary>
    Private Sub RelatePart(ByVal colObj As Collection)
        Dim i, j As Integer
        Dim row As Integer
        Dim strValue() As String
        Dim colObjTemp As New Collection

        ' An empty selection returns before the permission check, so no right check or message
        ' occurs.
        If colObj.Count = 0 Then Exit Sub '选择数为零，返回

        If Not HasRight(objCurPartClick, True, True) Then Exit Sub

        ' Only the sub-part and document tabs are handled; with any other tab selected, the method
        ' does nothing.
        If stBom.SelectedTab Is TabPageSubPart Then

            For i = 1 To colObj.Count

                strValue = CType(colObj.Item(i), String())

                ' Each pick is loaded as a full PDMPart, with id from slot 10 and version from
                ' slot 1, without configuration or date filtering. This lets the grid refresh use
                ' its properties and EvvovoObjectId. CInt throws if slot 1 is not numeric.
                Dim objPart1 As New PDMPart
                objPart1.PartID = strValue(10)
                objPart1.Ver = CInt(strValue(1))
                objPart1.PartProperty = colPartProperty
                objPart1.ViewType = viewType
                objPart1.IsCfg = False
                objPart1.BDate = False
                objPart1.BDocDate = False
                objPart1.GetProperty(Nothing)

                ' Only the clicked part's ID is trimmed before comparing. A part cannot be its own
                ' sub-part, and this check ends the whole call.
                If objPart1.PartID = Trim(objCurPartClick.PartID) Then
                    MsgBox(ResourceComm.GetResourceInfo("l") + " [ " + objCurPartClick.EvvovoObjectId + " ] " + ResourceComm.GetResourceInfo("M_CantAsSelfSubPart") + "。", MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' DataGridView rows are zero-based, hence j - 1. Column 1 of dgvSub holds the
                ' sub-part ID that duplicates are matched on.
                For j = 1 To dgvSub.RowCount
                    If Not dgvSub.Rows(j - 1).Cells(1).Value Is Nothing AndAlso Trim(dgvSub.Rows(j - 1).Cells(1).Value.ToString) = objPart1.PartID Then
                        MsgBox(ResourceComm.GetResourceInfo("M_LSon") + "[" & objPart1.EvvovoObjectId & "]" + ResourceComm.GetResourceInfo("M_alreadyexist") + "。", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Next

                ' Parts are only collected here. A self-reference or duplicate anywhere in the
                ' selection exits before RefreshDgvSub, so none of the batch is added.
                colObjTemp.Add(objPart1)
            Next

            ' The duplicate check above compares each pick with rows already in dgvSub, not with
            ' the other picks in colObjTemp.
            RefreshDgvSub(colObjTemp, False)

        ElseIf stBom.SelectedTab Is TabPageSubDoc Then

            For i = 1 To colObj.Count

                Dim strPartID As String

                strValue = CType(colObj.Item(i), String()) '(colObj.Item(i))

                strPartID = strValue(10)

                ' Both branches yield RowCount, which is the index of the row about to be
                ' appended.
                If dgvDoc.RowCount = 0 Then
                    row = 0
                Else
                    row = dgvDoc.RowCount
                End If

                ' Raising RowCount appends one empty row at index row.
                dgvDoc.RowCount = row + 1

                ' Column 0 gets the zero-based row index as a serial, so the first document is
                ' numbered 0.
                dgvDoc.Rows.Item(row).Cells(0).Value = row

                dgvDoc.CurrentCell = dgvDoc.Rows.Item(row).Cells(0)

                ' The serial cell takes cmdSearch's back colour. The style is applied through
                ' CurrentCell, which moves the grid selection as a side effect.
                dgvDoc.CurrentCell.Style.BackColor = cmdSearch.BackColor

                '先检查是否可以加到列表中
                For j = 0 To dgvDoc.RowCount - 1
                    ' The scan includes the newly appended row, but its column 1 is still empty,
                    ' so it never matches itself.
                    If dgvDoc.Rows.Item(j).Cells(1).Value IsNot Nothing _
                    AndAlso Trim(dgvDoc.Rows.Item(j).Cells(1).Value.ToString) = strPartID Then
                        MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") + "[" + strPartID + "]" + ResourceComm.GetResourceInfo("M_AlreadyExistPCheck"), MsgBoxStyle.Information)
                        row -= 1
                        ' The appended row is removed and the method exits. Rows added earlier in
                        ' this same call stay in the grid.
                        dgvDoc.RowCount = dgvDoc.RowCount - 1 '刚才添加的行
                        Exit Sub
                    End If
                Next

                ' Slots are mapped to cells 1 to 6 as follows: cell 1 = slot 10, cell 2 = slot 0,
                ' cell 3 = slot 1, cell 4 = GetClassName(slot 3), cell 5 = slot 3, cell 6 = slot
                ' 4. The variable strPartID is reused as a plain value holder.
                For j = 0 To 5
                    If j = 3 Then
                        strPartID = GetClassName(strValue(j))
                    ElseIf j = 0 Then
                        strPartID = strValue(10)
                    Else
                        strPartID = strValue(j - 1)
                    End If

                    dgvDoc.Rows(dgvDoc.RowCount - 1).Cells(j + 1).Value = strPartID
                    ' Cells 2 to 6 get the light tint built by RGB(218,226,237). RGB returns an
                    ' OLE colour value, so ColorTranslator.FromOle is needed to turn it into a
                    ' Color. Cell 1 keeps its default style.
                    If j + 1 <> 1 Then
                        dgvDoc.CurrentCell = dgvDoc.Rows(dgvDoc.RowCount - 1).Cells(j + 1)
                        dgvDoc.CurrentCell.Style.BackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
                    End If
                Next
                row += 1
            Next
            ' Selection is returned to the first cell, because the styling steps above left the
            ' current cell on the last row.
            If dgvDoc.RowCount > 0 Then dgvDoc.CurrentCell = dgvDoc.Rows(0).Cells(0)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Only leaf menu items create a document; an item with a submenu just opens its submenu.
    ''' </summary>
    Private Sub MnuPopDocNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnuSender As ToolStripMenuItem

        Dim objForm As Object
        mnuSender = CType(sender, ToolStripMenuItem)

        If mnuSender.DropDownItems.Count = 0 Then
            ' The menu item's Name and Text are passed as the document kind and caption,
            ' superFolderId is converted with CInt as the target folder, and Me is passed as the
            ' owning form.
            objForm = UilDocCommFunc.CreateNewDoc(mnuSender.Name, mnuSender.Text, "", "", 1, False, True, CInt(superFolderId), Me)

            ' Storing the returned form in the WithEvents fields is what connects its RelateDoc
            ' event to the handlers below. Any other form type is ignored, and the fields keep
            ' their previous forms.
            If TypeOf (objForm) Is FrmDocCreateNormal Then
                myDocCreateNormal = objForm
            ElseIf TypeOf (objForm) Is FrmDocCreateForm Then
                myDocCreateForm = objForm
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when a normal creation form raises RelateDoc and passes its collection straight to
    ''' RelateDocToPart.
    ''' </summary>
    Private Sub myDocCreateNormal_RelateDoc(ByVal colObj As Collection) Handles myDocCreateNormal.RelateDoc
        RelateDocToPart(colObj)
    End Sub

    ''' <summary>表单类文档新建后同样关联到当前零件</summary>
    Private Sub myDocCreateForm_RelateDoc(ByVal colObj As Collection) Handles myDocCreateForm.RelateDoc
        RelateDocToPart(colObj)
    End Sub

#End Region

End Class

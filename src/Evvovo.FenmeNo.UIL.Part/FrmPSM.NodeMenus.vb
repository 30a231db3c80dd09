' Builds the context menu, menu-item visibility and toolbar button state for a clicked node of the
' product-structure tree. The node's tag is split into a part ID and version. For the
' related-documents folder and its children, an ancestor's tag is used instead. The part is then
' loaded with the form's configuration and date filters, and PartChkOutNoIncreateVer supplies its
' lock and right flags; part, group and function nodes also load and query their owning parent the
' same way. nodeA, objCurPart, superFolderId and frmCfgConditionbCan are left set for the menu
' handlers, and CfgCol and CmbViewType are only read. It expects colPartProperty and viewType to
' be set already, as frmPSM_Load does before it calls this on the first root node.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Document

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "事件"
    ''' <summary>
    ''' This method works out the clicked node's part, its check-out lock and its rights. It then
    ''' sets context-menu items, toolbar buttons, and the report and "new part" submenus. Each
    ''' Visible change goes with a local flag, and the flags, not the items, decide the separators
    ''' and toolbar state at the end.
    ''' </summary>
    Private Sub TvMouseClick(ByVal node As TreeNode)
        ' strLevel holds the three-character kind prefix of the tag, such as "prt" or "grp". It is
        ' filled on the tag path before the part-menu Select Case reads it. The document-child
        ' branch reuses the variable for a piece of the node Name.
        Dim strLevel As String = ""
        ' objCurPart1 is the owning parent part of the clicked node. It is created empty on every
        ' call and loaded only when the parent is neither missing nor a product node. Its
        ' IsEditable is still read by several ElseIf tests below in every case.
        Dim objCurPart1 As PDMPart

        objCurPart1 = New PDMPart
        ' bHasRight and bHasRemovedLock receive the check-out query results for the parent part,
        ' objCurPart1. bHasRightO and bHasLock receive the same query results for the clicked
        ' part, objCurPart.
        Dim bHasRight As Boolean
        Dim bHasLock As Boolean
        Dim bHasRemovedLock As Boolean
        Dim bHasRightO As Boolean
        ' bHasLockbyOther is True only when the clicked node sits directly under a product node.
        ' Each lock-state group below tests it first, so parts directly under a product always
        ' take the first sub-case of their group.
        Dim bHasLockbyOther As Boolean
        ' Each of these flags starts False on every call. A branch sets a flag True only when it
        ' shows the matching menu item. The separator and toolbar logic at the end reads only the
        ' flags, so an item left visible by an earlier click does not count.
        Dim bUser As Boolean
        Dim bEditMenu As Boolean
        Dim bNew As Boolean
        Dim bCfgMenu As Boolean
        Dim bcfgcol As Boolean
        Dim bstruc As Boolean
        Dim bserial As Boolean
        Dim bDel As Boolean
        Dim bcopy As Boolean
        Dim bcut As Boolean
        Dim bpaste As Boolean
        Dim bcheckin As Boolean
        Dim bcheckout As Boolean
        Dim bundo As Boolean
        Dim bworkflow As Boolean
        ' Not binds tighter than Or here, so this exits when Toolbar1 is hidden or when Toolbar2
        ' is visible. Both checks run before any state is touched, so an early exit leaves the
        ' previous selection and menus in place.
        If Not Toolbar1.Visible = True Or Toolbar2.Visible = True Then
            Exit Sub
        End If

        ' This is the same bEdit that shows or hides the edit, add and delete toolbar buttons in
        ' SetCtlEnabled. When the form is not editable, a click changes no menus at all.
        If Not bEdit Then Exit Sub
        ' nodeA is a form field that keeps the clicked node after this method returns.
        nodeA = node
        ' SelectedNode is set explicitly because frmPSM_Load calls this method directly with the
        ' first root node rather than through a mouse event. All later reads of tvPS.SelectedNode
        ' then refer to the node passed in.
        tvPS.SelectedNode = node
        ' The selected image is set to the normal image, so the node's icon does not change when
        ' it becomes selected.
        nodeA.SelectedImageIndex = nodeA.ImageIndex
        ' The strip is cleared before any branch can exit early. Every later Exit Sub (a doc
        ' folder the user cannot add to, or a locked group or function node) therefore leaves the
        ' node with no context menu, not a stale one from the last click.
        tvPS.ContextMenuStrip = Nothing

        ' For a tag prefix other than "prd", "prt", "grp" or "fun", strCurNode keeps this display
        ' text. The "__" split further down is then applied to that text.
        Dim strCurNode As String = tvPS.SelectedNode.Text
        Dim strCurNodeparent As String
        ' The parent's text is compared with "相关图档" below to spot a document under the
        ' related-documents folder. An empty parent text also decides whether the owning parent
        ' part is loaded.
        If nodeA.Parent Is Nothing Then
            strCurNodeparent = ""
        Else
            strCurNodeparent = nodeA.Parent.Text
        End If

        ' objCurPart is a form field. After this returns, it holds the part of the most recent
        ' click, replaced here on every click.
        objCurPart = Nothing
        ' The clicked part is loaded into this fresh object further down, after its ID and version
        ' have been split from the tag.
        objCurPart = New PDMPart
        ' For the "相关图档" node itself, the part comes from its parent's tag. For a child of that
        ' node, it comes from the grandparent's tag. All other nodes are resolved by their tag
        ' prefix.
        If (tvPS.SelectedNode.Text = "相关图档") Then
            ' The parent of the related-documents folder is a part node, so its tag has the same
            ' "<prefix>__<PartID>__<Ver>" form used by the split below.
            strCurNode = tvPS.SelectedNode.Parent.Tag.ToString
        ElseIf (strCurNodeparent = "相关图档") Then
            ' A document under the folder sits two levels below the part node. The grandparent's
            ' tag therefore supplies the part ID and version.
            strCurNode = tvPS.SelectedNode.Parent.Parent.Tag.ToString
        Else
            ' The first three characters of the tag give the node kind: "prd", "prt", "grp" or
            ' "fun". strLevel drives the non-root menu choice further down.
            strLevel = Microsoft.VisualBasic.Left(tvPS.SelectedNode.Tag.ToString(), 3)
            Select Case strLevel
                Case "prd"
                    ' The product menu strip is held in a local so it can be attached to the tree
                    ' just before the early exit.
                    Dim popPrdCol As ContextMenuStrip
                    popPrdCol = mnucfgcol
                    ' A product node only ever gets mnucfgcol. This method only hides mnuprdcfgcol
                    ' and never sets it back to visible.
                    If Define.g_FunctionConfig.HasConfigure = False Then
                        mnuprdcfgcol.Visible = False
                    End If

                    tvPS.ContextMenuStrip = popPrdCol
                    ' Product nodes stop here. No part is loaded for them, and objCurPart stays
                    ' the fresh empty PDMPart created above.
                    Exit Sub
                Case "prt"
                    ' A part node's own tag carries its part ID and version.
                    strCurNode = tvPS.SelectedNode.Tag.ToString()
                ' A group or function node stands for the part above it, so the part ID and
                ' version come from the parent's tag.
                Case "grp", "fun"
                    strCurNode = tvPS.SelectedNode.Parent.Tag.ToString()

            End Select

            ' The owning parent is loaded into objCurPart1 so its check-out state can decide the
            ' menus of part, group and function nodes. This runs only on the tag path and only
            ' when the node has a parent.
            If strCurNodeparent <> "" Then
                Dim strCurNodeparenttag As String
                ' The parent tag is read without ToString here, while every other tag read uses
                ' ToString.
                strCurNodeparenttag = tvPS.SelectedNode.Parent.Tag
                ' When the parent is itself a group or function node, the owning part is one level
                ' higher.
                If Microsoft.VisualBasic.Left(tvPS.SelectedNode.Parent.Tag.ToString, 3) = "grp" Or Microsoft.VisualBasic.Left(tvPS.SelectedNode.Parent.Tag.ToString, 3) = "fun" Then
                    ' Example: for a node under "grp__P100__2", which sits under "prt__P100__2",
                    ' the grandparent's tag "prt__P100__2" is the one parsed.
                    strCurNodeparenttag = tvPS.SelectedNode.Parent.Parent.Tag.ToString
                End If

                If Microsoft.VisualBasic.Left(tvPS.SelectedNode.Parent.Tag.ToString, 3) <> "prd" Then
                    ' This uses the same "<prefix>__<PartID>__<Ver>" split, applied to the owning
                    ' parent. For example, "prt__P100__2" becomes "P100__2", parentSepPos = 5, PartID
                    ' "P100" and Ver 2.
                    strCurNodeparenttag = Mid(strCurNodeparenttag, (InStr(strCurNodeparenttag, "__") + 2))
                    Dim parentSepPos As Integer = InStr(strCurNodeparenttag, "__")
                    ' Left takes the text before the second separator. A parent tag with only one
                    ' "__" makes parentSepPos 0, and Left then throws on the length of -1.
                    objCurPart1.PartID = Microsoft.VisualBasic.Left(strCurNodeparenttag, parentSepPos - 1)
                    objCurPart1.Ver = CInt(Microsoft.VisualBasic.Mid(strCurNodeparenttag, parentSepPos + 2))
                    ' The parent is loaded with the same property set, configuration and date
                    ' filters as the current part, so both are read under the same configuration.
                    objCurPart1.PartProperty = colPartProperty
                    objCurPart1.Cfg = objCfg
                    objCurPart1.IsCfg = bCfg
                    objCurPart1.BDate = bDate
                    objCurPart1.BDocDate = bDocDate
                    objCurPart1.CfgDate = strDate
                    ' GetProperty is called only after all filter fields are assigned, so it reads
                    ' the parent under the same configuration and dates as the clicked part.
                    ' Unlike objCurPart, no ViewType is set on the parent.
                    objCurPart1.GetProperty()

                    ' bHasRight and bHasRemovedLock are set only by this call. When the selected
                    ' node has no parent, or its parent is a product node, they keep their
                    ' declared default of False in every branch below.
                    PartCommFunc.PartChkOutNoIncreateVer(objCurPart1.PartID, objCurPart1.Ver, bHasRight, bHasRemovedLock)

                Else
                    ' bHasLockbyOther is set only here, and only when the parent node is a product
                    ' node ("prd"). The first sub-case under each lock state below therefore
                    ' applies to parts sitting directly under a product.
                    bHasLockbyOther = True
                End If
            End If

        End If
        ' The tag is split as "<prefix>__<PartID>__<Ver>". For example, "prt__P100__3" becomes
        ' "P100__3" after the first cut, then sepPos = 5, so PartID is "P100" and Ver is 3. A tag
        ' without both "__" separators makes Left get a negative length and throw, and a
        ' non-numeric version makes CInt throw.
        strCurNode = Microsoft.VisualBasic.Mid(strCurNode, (InStr(strCurNode, "__") + 2))
        Dim sepPos As Integer = InStr(strCurNode, "__")
        ' With sepPos at 0, because no second "__" exists, the length passed to Left is -1 and the
        ' call throws before any menu is set. The context menu was already cleared earlier, so the
        ' node is left without one.
        objCurPart.PartID = Microsoft.VisualBasic.Left(strCurNode, sepPos - 1)
        objCurPart.Ver = CInt(Microsoft.VisualBasic.Mid(strCurNode, sepPos + 2))
        objCurPart.PartProperty = colPartProperty
        objCurPart.Cfg = objCfg
        objCurPart.IsCfg = bCfg
        objCurPart.BDate = bDate
        objCurPart.BDocDate = bDocDate
        objCurPart.CfgDate = strDate
        ' Only the clicked part is loaded under the current view type from CmbViewType. That view
        ' is set during form load and must be valid before the first click.
        objCurPart.ViewType = viewType
        ' The IsEditable, holder and other values read by the branches below come from this load,
        ' so the call must stay before the first branch.
        objCurPart.GetProperty()
        ' strSelfId is passed empty to CheckObjEdit in the document-child branch and is then
        ' compared with the document's own ID.
        Dim strSelfId As String = ""

        ' The part's PartMaster folder decides which document types and part classes the "new"
        ' submenus list.
        superFolderId = New PDMFolder().GetFolderId(objCurPart.PartID, "PartMaster")

        ' This is the same check-out query as for the parent, but on the current part. bHasRightO
        ' and bHasLock drive the root and part-node menus.
        PartCommFunc.PartChkOutNoIncreateVer(objCurPart.PartID, objCurPart.Ver, bHasRightO, bHasLock)
        ' Three mutually exclusive paths follow. One is for the related-documents folder node, one
        ' for a document under it, and one for every other node. Only the last one reaches the
        ' report, separator and toolbar logic at the end.
        If (tvPS.SelectedNode.Text = "相关图档") Then
            Dim popdoc As ContextMenuStrip
            popdoc = mnupopdoc
            ' On the "相关图档" folder node, documents can be added or created only when the part is
            ' editable and not locked. Otherwise the add and new items are hidden and the method
            ' exits with no context menu.
            If objCurPart.IsEditable And bHasLock = False Then
                ' On this path the folder menu offers only add and new. Every per-document action
                ' is hidden because no single document is selected.
                mnupopdocuser.Visible = False
                mnupopdocstatus.Visible = False
                mnupopdocadd.Visible = True
                ' This True does not last. The button is set to False again after the submenu is
                ' filled, so on the folder node it always ends disabled.
                Toolbar1Relatedoc.Enabled = True

                mnupopdocnew.Visible = True

                mnupopdocedit.Visible = False
                mnupopdocdel.Visible = False

                mnupopdoccheckin.Visible = False
                mnupopdoccheckout.Visible = False
                mnupopdocUndo.Visible = False
                mnupopdocview.Visible = False
                mnupopdocplugview.Visible = False
                mnupopdocdown.Visible = False
                ' cc is a separator in the document menu. It is hidden together with the items
                ' that follow it.
                cc.Visible = False
                mnupopdocwkf.Visible = False
            Else
                mnupopdocadd.Visible = False
                Toolbar1Relatedoc.Enabled = False

                mnupopdocnew.Visible = False
                ' The early exit leaves tvPS.ContextMenuStrip as Nothing and skips the submenu
                ' fill. A locked or read-only part gets no right-click menu on its document
                ' folder.
                Exit Sub
            End If

            ' The "new document" submenu is filled from the document types of the part's folder,
            ' with MnuPopDocNew_Click as the handler for each entry.
            Dim objDocNewType As New FolderDocType()
            Dim colDocfun As Collection
            ' The "doc" kind asks the part's PartMaster folder for the document types allowed
            ' there. The result fills the "new document" submenu.
            colDocfun = objDocNewType.GetFolderType(superFolderId, "doc")
            ' The empty string is passed as the second argument, and each generated entry raises
            ' MnuPopDocNew_Click.
            UilDocCommFunc.AddFolderDocMenu(mnupopdocnew, "", New System.EventHandler(AddressOf MnuPopDocNew_Click), colDocfun)

            Toolbar1Relatedoc.Enabled = False

            ' The strip is attached only when the menu object exists. Otherwise the node keeps the
            ' Nothing set at the start of the method.
            If Not (popdoc Is Nothing) Then
                tvPS.ContextMenuStrip = popdoc
            End If
        ElseIf strCurNodeparent = "相关图档" Then
            Dim popdoca As ContextMenuStrip
            popdoca = mnupopdoc
            ' A document child's tag is split as "<prefix>__<ObjType>__<SelfId>". Its Name is
            ' split the same way into strLevel.
            strCurNode = tvPS.SelectedNode.Tag.ToString()
            strCurNode = Mid(strCurNode, InStr(strCurNode, "__") + 2)
            Dim docSepPos As Integer = InStr(strCurNode, "__")
            Dim strObjType As String = Microsoft.VisualBasic.Left(strCurNode, docSepPos - 1)
            Dim objSelfId As String = Microsoft.VisualBasic.Mid(strCurNode, docSepPos + 2)


            ' The Name is split the same way as the tag, so strLevel gets the middle piece. For a
            ' Name "doc__A__B", strLevel becomes "A".
            strCurNode = tvPS.SelectedNode.Name.ToString()
            strCurNode = Mid(strCurNode, InStr(strCurNode, "__") + 2)
            docSepPos = InStr(strCurNode, "__")
            strLevel = Microsoft.VisualBasic.Left(strCurNode, docSepPos - 1)
            Dim strObjId1 As String = ""
            Dim strSelfIdTemp As String = ""
            Dim strObjTypeTemp As String = "0"
            ' CheckObjEdit gets the document's object type plus the three output variables.
            ' strSelfIdTemp and strObjTypeTemp start as "" and "0" so they hold defined values
            ' before the call.
            BrlCommFunc.CheckObjEdit(strObjType, strSelfId, strSelfIdTemp, strObjTypeTemp, False)
            ' Only bit 0 of the type value returned by CheckObjEdit is read. A non-numeric value
            ' makes the conversion throw.
            Dim blsPartEdit As Boolean = IIf((CType(strObjTypeTemp, Integer) And 1) = 1, True, False)

            ' strObjId1 takes the returned temporary ID only when the ID reported back equals the
            ' ID parsed from this node's tag. Otherwise it stays empty.
            If strSelfId = objSelfId Then
                strObjId1 = strSelfIdTemp
            End If

            popdoca = mnupopdoc
            Dim blsAddRight As Boolean
            ' Every item set in this If and its Else is set again unconditionally right after it.
            ' The final document menu is therefore the same whatever the edit and lock state: only
            ' view and plug-in view stay visible.
            If (objCurPart.IsEditable Or bHasRightO) And bHasLock = False Then
                mnupopdocuser.Visible = True
                mnupopdocstatus.Visible = True
                mnupopdocadd.Visible = False
                blsAddRight = False

                mnupopdocnew.Visible = False

                mnupopdocdel.Visible = True

            Else
                mnupopdocuser.Visible = True
                mnupopdocstatus.Visible = True
                mnupopdocadd.Visible = False
                blsAddRight = False

                mnupopdocnew.Visible = False

                mnupopdocdel.Visible = False

            End If
            ' These two lines are the only places on this path that show items. Every other
            ' document action is hidden for a document child.
            mnupopdocview.Visible = True
            mnupopdocplugview.Visible = True
            mnupopdocuser.Visible = False
            mnupopdocstatus.Visible = False
            mnupopdocadd.Visible = False
            blsAddRight = False

            mnupopdocnew.Visible = False

            mnupopdocdel.Visible = False

            mnupopdocdown.Visible = False


            mnupopdocedit.Visible = False


            mnupopdoccheckin.Visible = False
            mnupopdoccheckout.Visible = False
            mnupopdocUndo.Visible = False
            mnupopdocwkf.Visible = False

            cc.Visible = False

            ' blsAddRight is forced to False just before it is tested, so the related-document
            ' toolbar button always ends disabled on a document child.
            blsAddRight = False
            If blsAddRight Then
                Toolbar1Relatedoc.Enabled = True
            Else
                Toolbar1Relatedoc.Enabled = False
            End If

            If Not (popdoca Is Nothing) Then
                tvPS.ContextMenuStrip = popdoca
            End If

        Else

            Dim poppart As ContextMenuStrip
            ' The part menu strip is attached at the very end, after the report submenu and the
            ' separators are set. A group or function node that exits early therefore keeps no
            ' menu.
            poppart = mnupoppart

            ' The root node of the tree has no parent. Its menus depend only on the clicked part's
            ' own lock and rights, because no parent part was loaded.
            If nodeA.Parent Is Nothing Then
                ' The settings item is offered only on the root node. Every non-root path hides
                ' it.
                mnupopset.Visible = True
                ' Workflow is shown at the root when the feature is on and hidden when it is off.
                If Define.g_FunctionConfig.HasWorkFlow = False Then
                    mnupoppartwkf.Visible = False
                    bworkflow = False
                Else
                    mnupoppartwkf.Visible = True
                    bworkflow = True
                End If

                ' At the root, a part that is not editable or is checked out gets the read-only
                ' set. No check-in or undo is offered, and configuration collection depends only
                ' on the feature switch.
                If Not objCurPart.IsEditable Or bHasLock Then
                    mnupoppartuser.Visible = True
                    bUser = True
                    mnupoppartstatus.Visible = True
                    mnupoppartfolder.Visible = True
                    mnupoppartedit.Visible = False
                    bEditMenu = False
                    mnupoppartnew.Visible = False
                    bNew = False
                    mnupoppartadd.Visible = False
                    mnupoppartcfg.Visible = False
                    bCfgMenu = False
                    mnupoppartcfgManual.Visible = False
                    ' The configuration-collection item depends only on the feature switch, even
                    ' in this read-only case.
                    If Define.g_FunctionConfig.HasConfigure = True Then
                        mnupoppartcfgcol.Visible = True
                        bcfgcol = True

                    Else
                        mnupoppartcfgcol.Visible = False
                        bcfgcol = False
                    End If
                    mnupoppartstruc.Visible = False
                    bstruc = False
                    mnupoppartserial.Visible = False
                    bserial = False
                    mnupoppartdel.Visible = False
                    bDel = False
                    mnupoppartcut.Visible = False
                    mnupoppartcopy.Visible = False
                    bcopy = False
                    mnupoppartpaste.Visible = False
                    bpaste = False
                    mnupoppartreplace.Visible = False
                    mnupoppartcheckin.Visible = False
                    bcheckin = False
                    ' Outside these two checks the check-out item is not set in this branch. Its
                    ' visibility is whatever the previous click left.
                    If bHasLock = True Then
                        mnupoppartcheckout.Visible = False
                        bcheckout = False
                    End If

                    ' A non-empty holder hides check-out even when bHasLock is False. An empty
                    ' holder with no lock leaves the item as the previous click set it, and
                    ' bcheckout stays False.
                    If objCurPart.GetValue("holder") <> "" Then
                        mnupoppartcheckout.Visible = False
                        bcheckout = False
                    End If

                    mnupoppartUndo.Visible = False
                    bundo = False

                ElseIf bHasRightO = True And Define.g_FunctionConfig.HasView = True And Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True And objCurPart.IsEditable = True Then

                    ' Without the view feature this branch is skipped and the next one sets the
                    ' items, without new, add, serial or paste.
                    mnupoppartuser.Visible = True
                    bUser = True
                    mnupoppartstatus.Visible = True
                    mnupoppartfolder.Visible = True
                    mnupoppartedit.Visible = True
                    bEditMenu = True
                    mnupoppartnew.Visible = True
                    bNew = True
                    mnupoppartadd.Visible = True


                    mnupoppartcfg.Visible = False
                    bCfgMenu = False

                    If Define.g_FunctionConfig.HasConfigure = True Then
                        mnupoppartcfgcol.Visible = True
                        bcfgcol = True

                        ' Manual configuration is offered here only when the configuration feature
                        ' is on. The read-only root branch above always hides it.
                        mnupoppartcfgManual.Visible = True

                    Else
                        mnupoppartcfgcol.Visible = False
                        bcfgcol = False

                        mnupoppartcfgManual.Visible = False

                    End If
                    mnupoppartstruc.Visible = False
                    bstruc = False
                    mnupoppartserial.Visible = True
                    bserial = True
                    mnupoppartdel.Visible = False
                    bDel = False
                    mnupoppartcopy.Visible = False
                    bcopy = False
                    mnupoppartcut.Visible = False
                    ' Paste and serial are shown together with new and add in this branch. The
                    ' branch without the view check below hides all four.
                    mnupoppartpaste.Visible = True
                    bpaste = True
                    mnupoppartreplace.Visible = False
                    mnupoppartcheckin.Visible = True
                    bcheckin = True
                    mnupoppartcheckout.Visible = False
                    bcheckout = False
                    ' Undo is hidden on the root by comparing node Text, not node identity.
                    ' Any node whose text matches the first root node's text also loses undo.
                    If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                        mnupoppartUndo.Visible = True
                        bundo = True
                    Else
                        mnupoppartUndo.Visible = False
                        bundo = False
                    End If

                ElseIf bHasRightO = True And objCurPart.IsEditable = True Then
                    mnupoppartuser.Visible = True
                    bUser = True
                    mnupoppartstatus.Visible = True
                    mnupoppartfolder.Visible = True
                    mnupoppartedit.Visible = True
                    bEditMenu = True
                    mnupoppartnew.Visible = False
                    bNew = False
                    mnupoppartadd.Visible = False
                    mnupoppartcfg.Visible = False
                    mnupoppartcfgManual.Visible = False
                    If Define.g_FunctionConfig.HasConfigure = True Then
                        mnupoppartcfgcol.Visible = True
                        bcfgcol = True

                    Else
                        mnupoppartcfgcol.Visible = False
                        bcfgcol = False

                    End If

                    mnupoppartstruc.Visible = False
                    bstruc = False
                    mnupoppartserial.Visible = False
                    bserial = False
                    mnupoppartdel.Visible = False
                    bDel = False
                    mnupoppartcopy.Visible = False
                    bcopy = False
                    mnupoppartcut.Visible = False
                    mnupoppartpaste.Visible = False
                    bpaste = False
                    mnupoppartreplace.Visible = False
                    mnupoppartcheckin.Visible = True
                    bcheckin = True
                    mnupoppartcheckout.Visible = False
                    bcheckout = False
                    If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                        mnupoppartUndo.Visible = True
                        bundo = True
                    Else
                        mnupoppartUndo.Visible = False
                        bundo = False
                    End If
                Else
                    mnupoppartuser.Visible = True
                    bUser = True
                    mnupoppartstatus.Visible = True
                    mnupoppartfolder.Visible = True
                    mnupoppartedit.Visible = True
                    bEditMenu = True
                    mnupoppartnew.Visible = True
                    bNew = True
                    mnupoppartadd.Visible = True
                    mnupoppartcfg.Visible = False
                    bCfgMenu = False
                    If Define.g_FunctionConfig.HasConfigure = True Then
                        mnupoppartcfgcol.Visible = True
                        bcfgcol = True
                        mnupoppartcfgManual.Visible = True
                    Else
                        mnupoppartcfgcol.Visible = False
                        bcfgcol = False
                        mnupoppartcfgManual.Visible = False
                    End If
                    mnupoppartstruc.Visible = False
                    bstruc = False
                    mnupoppartserial.Visible = True
                    bserial = True
                    mnupoppartdel.Visible = False
                    bDel = False
                    mnupoppartcopy.Visible = False
                    bcopy = False
                    mnupoppartcut.Visible = False
                    mnupoppartpaste.Visible = True
                    bpaste = True
                    mnupoppartreplace.Visible = False
                    mnupoppartcheckin.Visible = True
                    bcheckin = True
                    mnupoppartcheckout.Visible = False
                    bcheckout = False
                    If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                        mnupoppartUndo.Visible = True
                        bundo = True
                    Else
                        mnupoppartUndo.Visible = False
                        bundo = False
                    End If
                End If
                ' Copy-ID, copy-part and their separator rr are offered on every root node,
                ' whichever branch ran above.
                mnuCopyPartID.Visible = True
                mnuCopyPart.Visible = True
                rr.Visible = True
            Else
                mnupopset.Visible = False
                Select Case strLevel
                    ' Product nodes already exited during tag parsing, so this case is empty.
                    Case "prd"
                    Case "prt"

                        ' Part nodes below the root follow the workflow switch. Group and function
                        ' nodes always hide workflow.
                        If Define.g_FunctionConfig.HasWorkFlow = True Then


                            mnupoppartwkf.Visible = True
                            bworkflow = True
                        Else
                            mnupoppartwkf.Visible = False
                            bworkflow = False
                        End If

                        ' bHasLock comes from the clicked part's own check-out query. Within each
                        ' lock group, the sub-cases are decided by the parent's flags: directly
                        ' under a product, parent right with the view right, parent read-only or a
                        ' parent right or removed lock, or otherwise.
                        If bHasLock = True Then

                            If bHasLockbyOther = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = False
                                bEditMenu = False
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                ' frmCfgConditionbCan is a form field set in every part and group
                                ' sub-case. It is False exactly where the parent is read-only or
                                ' has a right or removed lock. The root branch never assigns it,
                                ' so it keeps the value of the previous click there.
                                frmCfgConditionbCan = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                    mnupoppartcfgManual.Visible = False

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                    mnupoppartcfgManual.Visible = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartserial.Visible = False
                                bserial = False
                                ' A locked part directly under a product still shows delete, copy
                                ' and cut, but no check-in, check-out or undo.
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                mnupoppartUndo.Visible = False
                                bundo = False
                            ElseIf bHasRight = True And Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = False
                                bEditMenu = False
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                frmCfgConditionbCan = True
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                mnupoppartUndo.Visible = False
                                bundo = False

                            ElseIf Not objCurPart1.IsEditable Or bHasRight = True Or bHasRemovedLock = True Then

                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = False
                                bEditMenu = False
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                frmCfgConditionbCan = False
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = False
                                bDel = False
                                ' In this read-only parent case, copy is the only item left in the
                                ' edit group, so bb is still shown through bcopy.
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = False
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                mnupoppartUndo.Visible = False
                                bundo = False

                            Else
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = False
                                bEditMenu = False
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                frmCfgConditionbCan = True
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True


                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                mnupoppartUndo.Visible = False
                                bundo = False
                            End If


                        ElseIf bHasRightO = True And objCurPart.IsEditable = True Then
                            If bHasLockbyOther = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True
                                ' Without the view feature or the view right, new, add, serial and paste are hidden.
                                If Define.g_FunctionConfig.HasView = True AndAlso Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                    mnupoppartnew.Visible = True
                                    bNew = True
                                    mnupoppartadd.Visible = True
                                    mnupoppartserial.Visible = True
                                    bserial = True
                                    mnupoppartpaste.Visible = True
                                    bpaste = True
                                Else
                                    mnupoppartnew.Visible = False
                                    bNew = False
                                    mnupoppartadd.Visible = False
                                    mnupoppartserial.Visible = False
                                    bserial = False
                                    mnupoppartpaste.Visible = False
                                    bpaste = False
                                End If
                                frmCfgConditionbCan = True
                                ' In this sub-case manual configuration is made visible before the
                                ' HasConfigure test and is not hidden when the feature is off.
                                mnupoppartcfgManual.Visible = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True
                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If
                            ElseIf bHasRight = True And Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True

                                If Define.g_FunctionConfig.HasView = True Then
                                    ' When the view feature is on but the view right is missing,
                                    ' nothing is assigned here. The four items keep their previous
                                    ' visibility, while bNew, bserial and bpaste stay False, so
                                    ' the toolbar Add button stays disabled.
                                    If Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                        mnupoppartnew.Visible = True
                                        bNew = True
                                        mnupoppartadd.Visible = True

                                        mnupoppartserial.Visible = True
                                        bserial = True

                                        mnupoppartpaste.Visible = True
                                        bpaste = True
                                    End If
                                Else
                                    mnupoppartnew.Visible = False
                                    bNew = False
                                    mnupoppartadd.Visible = False
                                    mnupoppartserial.Visible = False
                                    bserial = False
                                    mnupoppartpaste.Visible = False
                                    bpaste = False
                                End If

                                frmCfgConditionbCan = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                    ' Manual configuration follows the feature switch in this
                                    ' sub-case, unlike the locked group, where it is always
                                    ' hidden.
                                    mnupoppartcfgManual.Visible = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False

                                    mnupoppartcfgManual.Visible = False

                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True

                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If

                            ElseIf Not objCurPart1.IsEditable Or bHasRight = True Or bHasRemovedLock = True Then

                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True

                                If Define.g_FunctionConfig.HasView = True Then
                                    ' As in the sub-case above, a missing view right leaves these
                                    ' items as they were, and their flags stay False.
                                    If Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                        mnupoppartnew.Visible = True
                                        bNew = True
                                        mnupoppartadd.Visible = True

                                        mnupoppartserial.Visible = True
                                        bserial = True

                                        mnupoppartpaste.Visible = True
                                        bpaste = True
                                    End If
                                Else
                                    mnupoppartnew.Visible = False
                                    bNew = False
                                    mnupoppartadd.Visible = False
                                    mnupoppartserial.Visible = False
                                    bserial = False
                                    mnupoppartpaste.Visible = False
                                    bpaste = False
                                End If

                                frmCfgConditionbCan = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True
                                    mnupoppartcfgManual.Visible = True
                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                    mnupoppartcfgManual.Visible = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False

                                mnupoppartdel.Visible = False
                                bDel = False
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = False
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If

                            Else
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True

                                If Define.g_FunctionConfig.HasView = True Then
                                    If Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                        mnupoppartnew.Visible = True
                                        bNew = True
                                        mnupoppartadd.Visible = True

                                        mnupoppartserial.Visible = True
                                        bserial = True

                                        mnupoppartpaste.Visible = True
                                        bpaste = True
                                    End If
                                Else
                                    mnupoppartnew.Visible = False
                                    bNew = False
                                    mnupoppartadd.Visible = False
                                    mnupoppartserial.Visible = False
                                    bserial = False
                                    mnupoppartpaste.Visible = False
                                    bpaste = False
                                End If

                                frmCfgConditionbCan = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                    mnupoppartcfgManual.Visible = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False

                                    mnupoppartcfgManual.Visible = False

                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True

                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If
                            End If

                        ElseIf Not objCurPart.IsEditable Or bHasRightO = True Then
                            If bHasLockbyOther = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                ' Edit is shown only for an editable part. Every other item in
                                ' this sub-case ignores the editable state.
                                If objCurPart.IsEditable = True Then
                                    mnupoppartedit.Visible = True
                                    bEditMenu = True
                                Else
                                    mnupoppartedit.Visible = False
                                    bEditMenu = False
                                End If
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                frmCfgConditionbCan = True
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True

                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                ' Check-out is shown here, but the holder test after the four
                                ' sub-cases can hide it again.
                                mnupoppartcheckout.Visible = True
                                bcheckout = True
                                mnupoppartUndo.Visible = False
                                bundo = False

                            ElseIf bHasRight = True And Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                If objCurPart.IsEditable = True Then
                                    mnupoppartedit.Visible = True
                                    bEditMenu = True
                                Else
                                    mnupoppartedit.Visible = False
                                    bEditMenu = False
                                End If
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                frmCfgConditionbCan = True
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = True
                                bcheckout = True
                                mnupoppartUndo.Visible = False
                                bundo = False

                            ElseIf Not objCurPart1.IsEditable Or bHasRight = True Or bHasRemovedLock = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                If objCurPart.IsEditable = True Then
                                    mnupoppartedit.Visible = True
                                    bEditMenu = True
                                Else
                                    mnupoppartedit.Visible = False
                                    bEditMenu = False
                                End If
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                ' The read-only parent case again clears frmCfgConditionbCan, and
                                ' delete, cut and structure are hidden.
                                frmCfgConditionbCan = False
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = False
                                bDel = False
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = False
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = True
                                bcheckout = True
                                mnupoppartUndo.Visible = False
                                bundo = False
                            Else
                                ' This fallback for the not-yet-checked-out group still offers
                                ' structure, delete, cut and replace next to check-out.
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                If objCurPart.IsEditable = True Then
                                    mnupoppartedit.Visible = True
                                    bEditMenu = True
                                Else
                                    mnupoppartedit.Visible = False
                                    bEditMenu = False
                                End If
                                mnupoppartnew.Visible = False
                                bNew = False
                                mnupoppartadd.Visible = False
                                frmCfgConditionbCan = True
                                mnupoppartcfgManual.Visible = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True

                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True
                                mnupoppartserial.Visible = False
                                bserial = False
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = False
                                bpaste = False
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = False
                                bcheckin = False
                                mnupoppartcheckout.Visible = True
                                bcheckout = True
                                mnupoppartUndo.Visible = False
                                bundo = False
                            End If
                            ' A holder other than the current user hides check-out again after the
                            ' four sub-cases above. This overrides the True they set, so a part
                            ' held by someone else never offers check-out from this group.
                            If Not (objCurPart.GetValue("holder").ToString() = "") And Not (objCurPart.GetValue("holder").ToString() = Define.g_PdmSystem.CurUser) Then
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                            End If
                        Else

                            If bHasLockbyOther = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True
                                mnupoppartnew.Visible = True
                                bNew = True
                                mnupoppartadd.Visible = True
                                frmCfgConditionbCan = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True
                                    mnupoppartcfgManual.Visible = True
                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                    mnupoppartcfgManual.Visible = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartserial.Visible = True
                                bserial = True
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                ' Paste is shown here even directly under a product. The locked
                                ' sub-case for that position hides it.
                                mnupoppartpaste.Visible = True
                                bpaste = True
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If
                            ElseIf bHasRight = True And Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True
                                mnupoppartnew.Visible = True
                                bNew = True
                                mnupoppartadd.Visible = True
                                frmCfgConditionbCan = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True
                                    mnupoppartcfgManual.Visible = True
                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                    mnupoppartcfgManual.Visible = False
                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True
                                mnupoppartserial.Visible = True
                                bserial = True
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = True
                                bpaste = True
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If

                            ElseIf Not objCurPart1.IsEditable Or bHasRight = True Or bHasRemovedLock = True Then
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True
                                mnupoppartnew.Visible = True
                                bNew = True
                                mnupoppartadd.Visible = True
                                ' Only this read-only parent sub-case clears frmCfgConditionbCan
                                ' in this group. It also hides delete, cut, structure and replace.
                                frmCfgConditionbCan = False
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True
                                    mnupoppartcfgManual.Visible = True
                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                    mnupoppartcfgManual.Visible = False
                                End If
                                mnupoppartstruc.Visible = False
                                bstruc = False
                                mnupoppartserial.Visible = True
                                bserial = True
                                mnupoppartdel.Visible = False
                                bDel = False
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = False
                                mnupoppartpaste.Visible = True
                                bpaste = True
                                mnupoppartreplace.Visible = False
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If
                            Else
                                mnupoppartuser.Visible = True
                                bUser = True
                                mnupoppartstatus.Visible = True
                                mnupoppartfolder.Visible = True
                                mnupoppartedit.Visible = True
                                bEditMenu = True
                                mnupoppartnew.Visible = True
                                bNew = True
                                mnupoppartadd.Visible = True
                                frmCfgConditionbCan = True
                                If Define.g_FunctionConfig.HasConfigure = True Then
                                    mnupoppartcfg.Visible = True
                                    bCfgMenu = True
                                    mnupoppartcfgManual.Visible = True
                                Else
                                    mnupoppartcfg.Visible = False
                                    bCfgMenu = False
                                    mnupoppartcfgManual.Visible = False
                                End If
                                mnupoppartstruc.Visible = True
                                bstruc = True
                                mnupoppartserial.Visible = True
                                bserial = True
                                mnupoppartdel.Visible = True
                                bDel = True
                                mnupoppartcopy.Visible = True
                                bcopy = True
                                mnupoppartcut.Visible = True
                                mnupoppartpaste.Visible = True
                                bpaste = True
                                mnupoppartreplace.Visible = True
                                mnupoppartcheckin.Visible = True
                                bcheckin = True
                                mnupoppartcheckout.Visible = False
                                bcheckout = False
                                If Not (nodeA.Text = tvPS.Nodes(0).Text) Then

                                    mnupoppartUndo.Visible = True
                                    bundo = True
                                Else
                                    mnupoppartUndo.Visible = False
                                    bundo = False
                                End If
                            End If
                        End If


                        ' These apply to every part node whatever its lock state. The
                        ' configuration-collection item follows only the feature switch.
                        mnuCopyPartID.Visible = True
                        If Define.g_FunctionConfig.HasConfigure = True Then
                            mnupoppartcfgcol.Visible = True
                            bcfgcol = True
                        Else
                            mnupoppartcfgcol.Visible = False
                            bcfgcol = False
                        End If

                        ' rr is the separator next to the copy items. It is shown whenever they
                        ' are.
                        mnuCopyPart.Visible = True
                        rr.Visible = True
                    ' For a group node directly under a part, objCurPart and objCurPart1 are
                    ' loaded from the same parent tag. bHasLock and bHasRight then describe the
                    ' same part and version.
                    Case "grp", "fun"
                        ' A locked group or function node exits with no context menu. The report
                        ' submenu, the copy/paste-configuration items and the toolbar buttons
                        ' below are not updated for this click.
                        If bHasLock = True Then
                            Exit Sub
                        Else

                            mnupoppartwkf.Visible = False
                            bworkflow = False
                            ' Hiding aa here is not final. The separator is recomputed from the
                            ' flags after this Select Case on every path that reaches it.
                            aa.Visible = False
                        End If
                        ' Group and function nodes hide the user, status, folder, edit, serial,
                        ' copy, cut, paste and check items in every sub-case. Only create,
                        ' configure, structure and delete vary.
                        If bHasRight = True And Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), Trim(CmbViewType.Text), 1024, "1") = True Then
                            mnupoppartnew.Visible = True
                            bNew = True
                            mnupoppartadd.Visible = True
                            frmCfgConditionbCan = True
                            mnupoppartcfgManual.Visible = False
                            If Define.g_FunctionConfig.HasConfigure = True Then
                                mnupoppartcfg.Visible = True
                                bCfgMenu = True

                            Else
                                mnupoppartcfg.Visible = False
                                bCfgMenu = False
                            End If
                            ' Function nodes never get the structure item, and so never enable
                            ' Toolbar1Edit. Group nodes do.
                            If strLevel = "fun" Then
                                mnupoppartstruc.Visible = False
                                bstruc = False
                            Else
                                mnupoppartstruc.Visible = True
                                bstruc = True
                            End If
                            mnupoppartuser.Visible = False
                            bUser = False
                            mnupoppartstatus.Visible = False
                            mnupoppartfolder.Visible = False
                            mnupoppartedit.Visible = False
                            bEditMenu = False
                            mnupoppartserial.Visible = False
                            bserial = False
                            mnupoppartdel.Visible = True
                            bDel = True
                            mnupoppartcopy.Visible = False
                            bcopy = False
                            mnupoppartcut.Visible = False
                            mnupoppartpaste.Visible = False
                            bpaste = False
                            mnupoppartreplace.Visible = False
                            mnupoppartcheckin.Visible = False
                            bcheckin = False
                            mnupoppartcheckout.Visible = False
                            bcheckout = False
                            mnupoppartUndo.Visible = False
                            bundo = False
                        ElseIf Not objCurPart1.IsEditable Or bHasRight = True Or bHasRemovedLock = True Then
                            frmCfgConditionbCan = False
                            mnupoppartcfgManual.Visible = False
                            If Define.g_FunctionConfig.HasConfigure = True Then
                                mnupoppartcfg.Visible = True
                                bCfgMenu = True

                            Else
                                mnupoppartcfg.Visible = False
                                bCfgMenu = False
                            End If
                            mnupoppartuser.Visible = False
                            bUser = False
                            mnupoppartstatus.Visible = False
                            mnupoppartfolder.Visible = False
                            mnupoppartedit.Visible = False
                            bEditMenu = False
                            mnupoppartserial.Visible = False
                            bserial = False
                            mnupoppartnew.Visible = False
                            bNew = False
                            mnupoppartadd.Visible = False
                            mnupoppartstruc.Visible = False
                            bstruc = False
                            mnupoppartdel.Visible = False
                            bDel = False
                            mnupoppartcopy.Visible = False
                            bcopy = False
                            mnupoppartcut.Visible = False
                            mnupoppartpaste.Visible = False
                            bpaste = False
                            mnupoppartreplace.Visible = False
                            mnupoppartcheckin.Visible = False
                            bcheckin = False
                            mnupoppartcheckout.Visible = False
                            bcheckout = False
                            mnupoppartUndo.Visible = False
                            bundo = False
                        Else

                            mnupoppartnew.Visible = True
                            bNew = True
                            mnupoppartadd.Visible = True

                            frmCfgConditionbCan = True


                            mnupoppartcfgManual.Visible = False
                            If Define.g_FunctionConfig.HasConfigure = True Then
                                mnupoppartcfg.Visible = True
                                bCfgMenu = True

                            Else
                                mnupoppartcfg.Visible = False
                                bCfgMenu = False
                            End If
                            If strLevel = "fun" Then
                                mnupoppartstruc.Visible = False
                                bstruc = False
                            Else
                                mnupoppartstruc.Visible = True
                                bstruc = True
                            End If
                            mnupoppartuser.Visible = False
                            bUser = False
                            mnupoppartstatus.Visible = False
                            mnupoppartfolder.Visible = False
                            mnupoppartedit.Visible = False
                            bEditMenu = False
                            mnupoppartserial.Visible = False
                            bserial = False
                            mnupoppartdel.Visible = True
                            bDel = True
                            mnupoppartcopy.Visible = False
                            bcopy = False
                            mnupoppartcut.Visible = False
                            mnupoppartpaste.Visible = False
                            bpaste = False
                            mnupoppartreplace.Visible = False
                            mnupoppartcheckin.Visible = False
                            bcheckin = False
                            mnupoppartcheckout.Visible = False
                            bcheckout = False
                            mnupoppartUndo.Visible = False
                            bundo = False
                        End If

                        ' Group and function nodes are not parts themselves, so copy-ID, copy-part
                        ' and the configuration-collection item are always hidden for them.
                        mnuCopyPartID.Visible = False
                        mnupoppartcfgcol.Visible = False
                        bcfgcol = False
                        mnuCopyPart.Visible = False
                        rr.Visible = False
                End Select
            End If

            ' Summary and report entries are shown for root and part nodes, and also for group and
            ' function nodes that are not locked.
            mnuSum.Visible = True
            mnuPartReport.Visible = True

            ' The report list is fetched on every click that reaches this point. Document nodes
            ' and early exits never get here, so their clicks leave the report submenu untouched.
            Dim colReportUser As Microsoft.VisualBasic.Collection
            colReportUser = New Microsoft.VisualBasic.Collection
            colReportUser = ReportCommfunc.GetReportUser()
            ' The report submenu is emptied only when the user has at least one report. With an
            ' empty list, the entries from an earlier click stay. The collection is 1-based, and
            ' each item's element (2) is the caption and element (1) is the tag passed to
            ' exportReport.
            If colReportUser.Count > 0 Then
                If mnuPartReport.DropDownItems.Count > 0 Then
                    mnuPartReport.DropDownItems.Clear()
                End If
                Dim iR As Integer
                For iR = 1 To colReportUser.Count
                    Dim mnuChk As System.Windows.Forms.ToolStripItem
                    ' Each entry is itself indexable. Example: an entry whose (1) is "R7" and (2)
                    ' is "Cost" adds a "Cost" item tagged "R7".
                    mnuChk = mnuPartReport.DropDownItems.Add(colReportUser.Item(iR)(2))
                    mnuChk.Tag = colReportUser.Item(iR)(1)
                    ' Handlers are added only to the items created in this pass. The old items are
                    ' removed by Clear above, so clicks do not stack handlers on the same entry.
                    AddHandler mnuChk.Click, AddressOf exportReport
                Next
            End If

            ' Copying a configuration condition is offered only where deletion is allowed and the
            ' node's image key marks it as a configured part, drawing, function or group node.
            If bDel Then
                '使用判断是否为配置节点来决实菜单时可用
                If nodeA.ImageKey = "partcfg" Or nodeA.ImageKey = "partoutcfg" Or nodeA.ImageKey = "drwincfg" Or nodeA.ImageKey = "drwoutcfg" Or nodeA.ImageKey = "funcfg" Or nodeA.ImageKey = "grpcfg" Then
                    mnuCopyCfgCondition.Visible = True
                Else
                    mnuCopyCfgCondition.Visible = False
                End If

            Else
                mnuCopyCfgCondition.Visible = False
            End If

            ' Pasting a configuration condition needs both CfgCol(0) and CfgCol(1) set. On a root
            ' node with both set, the visibility is not changed here and keeps its previous value.
            If CfgCol(0) Is Nothing Or CfgCol(1) Is Nothing Then
                ' CfgCol is form state. Both slots must be filled by an earlier copy before paste
                ' can appear on any node.
                mnuPasteCfgCondition.Visible = False
            Else
                ' A root node skips this test, so its paste item keeps whatever visibility an
                ' earlier click gave it.
                If tvPS.SelectedNode.Parent IsNot Nothing Then
                    ' A node under a function node never offers pasting a configuration condition.
                    If Microsoft.VisualBasic.Left(tvPS.SelectedNode.Parent.Tag.ToString(), 3) = "fun" Then
                        mnuPasteCfgCondition.Visible = False
                    Else
                        mnuPasteCfgCondition.Visible = True
                    End If

                End If
            End If

            ' The copy-configuration separator is shown only when at least one of its two
            ' neighbouring items is visible.
            If mnuPasteCfgCondition.Visible = True Or mnuCopyCfgCondition.Visible = True Then
                ' splitcopycfg reads the menu items themselves rather than flags, because both
                ' items were just set on this click.
                splitcopycfg.Visible = True
            Else
                splitcopycfg.Visible = False
            End If

            ' The aa separator is shown only when at least one item on each side of it is shown: a
            ' create/configure/structure/serial item above and a
            ' user/edit/config-collection/workflow item below.
            If bNew = True Or bCfgMenu = True Or bstruc = True Or bserial = True Then
                If bUser = True Or bEditMenu = True Or bcfgcol = True Or bworkflow = True Then
                    aa.Visible = True
                Else
                    aa.Visible = False
                End If
            Else
                aa.Visible = False
            End If

            ' Toolbar buttons follow the local flags, not the menu items' Visible state. Items
            ' left untouched from an earlier click therefore do not enable a button.
            If bNew = True Then
                ' Example: a function node that passed the right checks gives bNew True and bstruc
                ' False, so Add is enabled and Edit is not.
                Toolbar1Add.Enabled = True
            Else
                Toolbar1Add.Enabled = False
            End If
            If bstruc = True Then
                ' Toolbar1Edit follows the structure flag, so it is disabled for function nodes
                ' and for any part sub-case that hides the structure item.
                Toolbar1Edit.Enabled = True
            Else
                Toolbar1Edit.Enabled = False
            End If
            If bDel = True Then
                ' Delete on the toolbar matches mnupoppartdel for this click. Read-only parent
                ' sub-cases and the read-only root set leave it disabled.
                Toolbar1Del.Enabled = True
            Else
                Toolbar1Del.Enabled = False
            End If
            ' The bb separator follows the edit-group flags. It is hidden when none of delete,
            ' copy, cut, paste, check-in, check-out or undo is shown.
            If bDel = True Or bcopy = True Or bcut = True Or bpaste = True Or bcheckin = True Or bcheckout = True Or bundo = True Then
                ' bb uses the flags rather than the items, so an item still visible from an
                ' earlier click does not keep this separator shown.
                bb.Visible = True
            Else
                bb.Visible = False
            End If

            '创建
            If bNew = True Then
                Dim objNewType As FolderDocType
                objNewType = New FolderDocType
                Dim colfun As Collection
                ' The "PartMaster" kind asks the same folder for the part classes that may be
                ' created there. The "new part" submenu is filled only when creation is allowed on
                ' this click.
                colfun = objNewType.GetFolderType(superFolderId, "PartMaster")
                ' Each generated class entry raises NewPartEvent, which reads the form fields left
                ' by this click, such as nodeA and objCurPart.
                UilPartCommFunc.AddPartClassMenu(mnupoppartnew, New EventHandler(AddressOf NewPartEvent), "", colfun)
            End If

            ' The parent part loaded for this click is not kept past it.
            objCurPart1 = Nothing

            ' The part menu is attached last, so the strip already reflects every visibility
            ' change made above when the user opens it.
            If Not (poppart Is Nothing) Then
                tvPS.ContextMenuStrip = poppart
            End If
        End If

    End Sub
#End Region

End Class

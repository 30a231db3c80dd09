' Lets a user browse documents by type, page through query results and act on the selected rows:
' check out, delete, disable or re-enable, download, view, compare and publish them. The type tree
' built at load drives QueryDoc. QueryDoc rebuilds the list columns from the type's class
' properties and stores the query text, which FillLv runs again on every page change, mode switch
' or resize. Row actions read the object id, version, type and status back from the visible cells
' through GetItemReference, so they depend on column names matching the query's field names. When
' bQuery is set, the form acts as a picker and hands the chosen rows to its caller through the
' RelateDoc event.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Browser
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.DEL

Public Class FrmDocManage

    ''' <summary>
    ''' Raised with a Collection of nine-element string arrays, one per chosen row, in this order:
    ''' oid, version, type name, type id, name, create time, status text, holder id and creator. The
    ''' picker double-click and the Related menu both fill it in this layout.
    ''' </summary>
    Event RelateDoc(ByVal colObj As Collection)

    ''' <summary>
    ''' When True, the form runs as a picker. Load hides the editing buttons and shows the Related
    ''' menu, and a double-click returns the row through RelateDoc and closes the form instead of
    ''' opening the document. Load reads it once to set up the toolbars, so those changes happen
    ''' only if it is set before loading.
    ''' </summary>
    Public bQuery As Boolean
    ''' <summary>
    ''' Limits the type tree to types whose attribute flags include IsSystemDocType, and hides the
    ''' search buttons. Both are applied during Load.
    ''' </summary>
    Public IsSystemDocQuery As Boolean

    ''' <summary>
    ''' Type id of the list now shown. "pdmdocmaster" (compared case-insensitively) means the mixed
    ''' search across all types, whose rows carry their own type and use the "currevision" column.
    ''' Any other id means a single-type list that uses the "version" column.
    ''' </summary>
    Private curDocTypeId As String
    Private curDocTypeName As String

    ''' <summary>
    ''' Paging state shared by FillLv, SetToolbar2 and the page buttons. curPage is 1-based and the
    ''' handlers keep it within 1 to totPage. In list-all mode both are 1 and pageSize equals the
    ''' record count.
    ''' </summary>
    Private disByPage As Boolean
    Private pageSize As Integer
    Private curPage As Integer
    Private totPage As Integer
    ''' <summary>
    ''' Query text last built by QueryDoc. FillLv passes it to PDMObjects.Init again on every refill
    ''' instead of keeping the earlier result.
    ''' </summary>
    Private strSqlQuery As String
    ''' <summary>
    ''' Text of the cell last right-clicked, which the Copy menu item puts on the clipboard.
    ''' </summary>
    Private strCopyLV As String
    Private tempfrmDir As String

    ''' <summary>
    ''' Runs strSqlQuery and writes the records of curPage into the list. Each record becomes one
    ''' item with the oid as its text and Tag, plus one subitem per remaining column, read from the
    ''' field of the same name. In page mode the page size is the number of lines the list can show,
    ''' so resizing changes it. In list-all mode the page size is the record count and the loop
    ''' covers every record. Returns True after filling. Returns False on an empty result, after
    ''' clearing the list and telling the user, or on any error.
    ''' </summary>
    Private Function FillLv() As Boolean
        Dim objRsDoc As PDMObjects
        Dim i As Integer
        Dim j As Integer
        Dim itmX As ListViewItem
        Dim bUpdating As Boolean

        objRsDoc = New PDMObjects()
        Try
            objRsDoc.Init(strSqlQuery)
            ' Clearing the list before the message means rows from the previous query are not left
            ' showing beside a "no result" notice.
            If objRsDoc.EOF Then
                lvSmartView.Items.Clear()
                MsgBox(ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
                Exit Function
            End If

            ' Sorting is turned off while rows are added and back on at the end, so the list sorts
            ' once instead of on every insert. bUpdating records that BeginUpdate has run, so the
            ' error path calls EndUpdate only in that case.
            lvSmartView.BeginUpdate()
            bUpdating = True
            lvSmartView.Sorted = False

            objRsDoc.PageSize = UilCommFunc.GetDisplayLineNum(lvSmartView)
            If disByPage Then
                totPage = objRsDoc.PageCount
                pageSize = objRsDoc.PageSize
            Else
                ' List-all mode forces one page, e.g. 95 records give pageSize 95 and a loop over
                ' indexes 0 to 94.
                totPage = 1
                curPage = 1
                pageSize = objRsDoc.Count
            End If

            With lvSmartView
                If disByPage Then
                    ' The label shows the total records, page count, rows per page and current
                    ' page. It is built from resource strings, so the word order follows those
                    ' texts.
                    lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") & " " & objRsDoc.Count & " " & ResourceComm.GetResourceInfo("C_workspaceObject") & "," & ResourceComm.GetResourceInfo("M_devide") & " " & totPage & " " & ResourceComm.GetResourceInfo("M_EveryPage") & " " & pageSize & " " & ResourceComm.GetResourceInfo("M_tiao") & "," & ResourceComm.GetResourceInfo("TM_di") & " " & curPage & " " & ResourceComm.GetResourceInfo("M_Page")
                Else
                    lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") & " " & objRsDoc.Count & " " & ResourceComm.GetResourceInfo("C_workspaceObject")
                End If

                .Items.Clear()

                ' Moves the record set to the current page. The loop then reads at most pageSize
                ' records and stops early at EOF, which is how a short last page ends.
                objRsDoc.CurPage = curPage
                For i = 0 To pageSize - 1
                    itmX = .Items.Add(Trim(objRsDoc.GetValue("oid").ToString))
                    ' Each subitem's Tag holds a caption: the column header text, or the
                    ' image-document resource text for column 0. The right-click handler appends
                    ' it to the Copy menu text to name what will be copied.
                    itmX.SubItems(0).Tag = ResourceComm.GetResourceInfo("C_imgdocumentid")
                    itmX.Tag = Trim(objRsDoc.GetValue("oid").ToString)
                    For j = 1 To .Columns.Count - 1
                        ' Column j's Name is used as the field name, so the columns InitLv builds
                        ' decide which fields are read. A DBNull value becomes an empty cell
                        ' before any formatting by type is tried.
                        If IsDBNull(objRsDoc.GetValue(.Columns.Item(j).Name)) Then
                            itmX.SubItems.Add("")
                        ' Status codes for checked out, effective and disabled are shown as
                        ' localized words, and any other code as its number. GetItemReference and
                        ' the action handlers map these words back to codes, so both mappings must
                        ' use the same resource keys.
                        ElseIf .Columns.Item(j).Name = "status" Then
                            If CInt(objRsDoc.GetValue(.Columns.Item(j).Name)) = pdmDocMetaStatus.pdmStatusCheckOut Then
                                itmX.SubItems.Add(ResourceComm.GetResourceInfo("C_checkout"))
                            ElseIf CInt(objRsDoc.GetValue(.Columns.Item(j).Name)) = pdmDocMetaStatus.inpdmeffected Then
                                itmX.SubItems.Add(ResourceComm.GetResourceInfo("M_effect"))
                            ElseIf CInt(objRsDoc.GetValue(.Columns.Item(j).Name)) = pdmDocMetaStatus.inpdmforbiduse Then
                                itmX.SubItems.Add(ResourceComm.GetResourceInfo("C_disuse"))
                            Else
                                itmX.SubItems.Add(Trim(objRsDoc.GetValue(.Columns.Item(j).Name).ToString))
                            End If
                        ' Timestamps are written in year-month-day order with a 24-hour clock.
                        ElseIf .Columns.Item(j).Name = "createtime" Or .Columns.Item(j).Name = "lastmodifytime" Then
                            itmX.SubItems.Add(Format(objRsDoc.GetValue(.Columns.Item(j).Name), "yyyy-MM-dd HH:mm:ss"))
                        ElseIf LCase(.Columns.Item(j).Name) = "creater" Or LCase(.Columns.Item(j).Name) = "holder" Then

                            If Trim(objRsDoc.GetValue(.Columns.Item(j).Name).ToString) <> "" Then
                                itmX.SubItems.Add(Trim(objRsDoc.GetValue(.Columns.Item(j).Name).ToString) & "(" & Define.g_Person.GetPsnName(Trim(objRsDoc.GetValue(.Columns.Item(j).Name).ToString)) & ")")
                            Else
                                itmX.SubItems.Add("")
                            End If
                        Else
                            itmX.SubItems.Add(Trim(objRsDoc.GetValue(.Columns.Item(j).Name).ToString))
                        End If
                        itmX.SubItems.Item(j).Tag = .Columns.Item(j).Text
                    Next

                    objRsDoc.MoveNext()

                    ' Leaving at EOF stops the loop from reading past the last record when fewer
                    ' than pageSize remain.
                    If objRsDoc.EOF Then
                        Exit For
                    End If
                Next
            End With
            lvSmartView.Sorted = True
            lvSmartView.EndUpdate()
            FillLv = True
        Catch ex As Exception
            ' Ends the update only if it was started, so a failure inside Init or before
            ' BeginUpdate does not call EndUpdate without a match. The error is swallowed and
            ' reported only through the False result.
            If bUpdating Then
                lvSmartView.Sorted = True
                lvSmartView.EndUpdate()
            End If
            FillLv = False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the list columns for a document type from its class properties. Each shown property
    ''' gets one column, keyed by the property key (which FillLv uses as the field name) and
    ''' captioned with its display name. Saved widths for this form and type are then applied. The
    ''' key "doctype" is rejected without touching the list.
    ''' </summary>
    Private Function InitLv(ByVal clsid As String) As Boolean
        Dim attrProps As DEL.ClassProp.ClassProps
        Dim i As Integer
        If clsid = "doctype" Then
            InitLv = False
            Exit Function
        End If

        lvSmartView.Items.Clear()
        lvSmartView.Columns.Clear()

        attrProps = ClassDesign.ClassAllProps(clsid)
        Try
            With lvSmartView
                i = 1
                Do While attrProps.EOF = False
                    ' Leaves out any property that has one of the read-only, server-generated or
                    ' invisible flags, tested against a mask made by adding the three flag values.
                    If (attrProps.Attr And (ClassProp.PropAttr.enumPropState_ReadOnly + ClassProp.PropAttr.enumPropState_ServerGenerated + ClassProp.PropAttr.enumPropState_Invisible)) = 0 Then
                        ' Single-type lists get an extra "holder" column just before the fourth
                        ' property's column, if that property is shown. i counts every property,
                        ' skipped ones included, so the position depends on the raw property
                        ' order, not on how many columns were added. The checkout, delete and
                        ' picker code look this column up by name.
                        If LCase(curDocTypeId) <> "pdmdocmaster" And i = 4 Then
                            .Columns.Add("holder", ResourceComm.GetResourceInfo("C_checkoutper"))
                        End If

                        Select Case attrProps.DataType
                            Case "varchar"
                                ' Text columns get 1.5 pixels per character, with a floor of 25
                                ' characters. Length 10 gives 25 × 1.5 = 37.5, which CInt rounds
                                ' to 38. Length 40 gives 60.
                                If attrProps.Length < 25 Then attrProps.Length = 25
                                .Columns.Add(attrProps.Prop, attrProps.Name, CInt(attrProps.Length * 1.5))
                            Case "int"
                                .Columns.Add(attrProps.Prop, attrProps.Name, 50)
                            Case "float"
                                .Columns.Add(attrProps.Prop, attrProps.Name, 60)
                            Case "datetime"
                                .Columns.Add(attrProps.Prop, attrProps.Name, 93)
                            Case Else
                                .Columns.Add(attrProps.Prop, attrProps.Name)
                        End Select
                    End If
                    attrProps.MoveNext()
                    i = i + 1
                Loop

                ' Widths are stored per form and type key. QueryDoc saves them under the old key
                ' before curDocTypeId changes.
                UilCommFunc.LvGetColumnWidth(lvSmartView, Me.Name & curDocTypeId)
            End With

            Exit Function
        Catch ex As Exception
            InitLv = False
            ' Raises the error again with its original number. QueryDoc's handler catches it and
            ' reports it as a no-result message.
            Err.Raise(Err.Number)
        End Try
    End Function

    ''' <summary>
    ''' Checks that the global doc-type table has entries in its second dimension. An upper bound of
    ''' 0 counts as having no types: it shows a system-error message and stops Load from building
    ''' the tree.
    ''' </summary>
    Private Function InitCurOBJ() As Boolean
        Dim colDts(,) As String
        colDts = Define.g_DocType.ColDocType

        If UBound(colDts, 2) = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("C_ntsyserrorexit"), MsgBoxStyle.Information)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Enables all four paging buttons, then disables first and previous on page 1, and last and
    ''' next on the last page. Page 2 of 3 leaves all four enabled. With a single page, as in
    ''' list-all mode, all four end up disabled.
    ''' </summary>
    Private Sub SetToolbar2()
        Toolbar2_Top.Enabled = True
        Toolbar2_PrePage.Enabled = True
        Toolbar2_Bottom.Enabled = True
        Toolbar2_NextPage.Enabled = True
        If curPage = 1 Then
            Toolbar2_Top.Enabled = False
            Toolbar2_PrePage.Enabled = False
        End If
        If curPage = totPage Then
            Toolbar2_Bottom.Enabled = False
            Toolbar2_NextPage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads an object's reference fields back from a row by column name for the actions that need
    ''' them. In the mixed pdmdocmaster list, the type comes from the row's "doctype" cell (turned
    ''' into an id through the type table) and the version from "currevision". In a single-type
    ''' list, the current type and the "version" column are used. Status text is mapped back to the
    ''' enum from the same localized words FillLv writes. The oid is the item text.
    ''' </summary>
    Private Sub GetItemReference(ByVal itmX As ListViewItem, ByRef stroid As String, ByRef strVer As String, ByRef strTypeName As String, Optional ByRef strTypeid As String = "", Optional ByRef intsta As Integer = 0, Optional ByRef strName As String = "")
        Dim strSta As String

        If LCase(curDocTypeId) = "pdmdocmaster" Then
            strTypeName = itmX.SubItems(lvSmartView.Columns("doctype").Index).Text
            strVer = itmX.SubItems(lvSmartView.Columns("currevision").Index).Text
            strSta = itmX.SubItems(lvSmartView.Columns("status").Index).Text
            Select Case strSta
                Case ResourceComm.GetResourceInfo("C_checkout")
                    intsta = pdmDocMetaStatus.pdmStatusCheckOut
                Case ResourceComm.GetResourceInfo("M_effect")
                    intsta = pdmDocMetaStatus.inpdmeffected
                Case ResourceComm.GetResourceInfo("C_disuse")
                    intsta = pdmDocMetaStatus.inpdmforbiduse
                Case Else
                    intsta = strSta
            End Select
            strName = itmX.SubItems(lvSmartView.Columns("name").Index).Text
            strTypeid = Define.g_DocType.GetTypeId(strTypeName)
        Else
            strTypeName = curDocTypeName
            strVer = lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("version").Index).Text
            strSta = itmX.SubItems(lvSmartView.Columns("status").Index).Text
            Select Case strSta
                Case ResourceComm.GetResourceInfo("C_checkout")
                    intsta = pdmDocMetaStatus.pdmStatusCheckOut
                Case ResourceComm.GetResourceInfo("M_effect")
                    intsta = pdmDocMetaStatus.inpdmeffected
                Case ResourceComm.GetResourceInfo("C_disuse")
                    intsta = pdmDocMetaStatus.inpdmforbiduse
                Case Else
                    intsta = strSta
            End Select
            strName = itmX.SubItems(lvSmartView.Columns("name").Index).Text
            strTypeid = curDocTypeId
        End If
        stroid = itmX.Text
    End Sub

    ''' <summary>
    ''' Runs a query for a document type. QueryString builds the SQL, and an empty string leaves the
    ''' list as it is. The columns are rebuilt if the type changed, then the list is filled from
    ''' page 1 and the paging buttons are updated. Any exception, including one raised again by
    ''' InitLv, is shown as the no-result message.
    ''' </summary>
    Private Sub QueryDoc(ByVal docType As String)
        Dim strSQL As String
        Try
            strSQL = UilCommFunc.QueryString(docType, ResourceComm.GetResourceInfo("t"), "")
            If strSQL <> "" Then
                ' The order matters here. Widths are saved under the outgoing type before curDocTypeId is
                ' replaced, and the columns are rebuilt only when the type really changes.
                If curDocTypeId <> docType Then
                    UilCommFunc.LvSaveColumnWidth(lvSmartView, Me.Name & curDocTypeId)
                    curDocTypeId = docType
                    ' The type name that single-type rows report comes from the selected tree
                    ' node, or is empty when no node is selected.
                    If tvObj.SelectedNode IsNot Nothing Then curDocTypeName = tvObj.SelectedNode.Text Else curDocTypeName = ""
                    InitLv(curDocTypeId)
                End If
                strSqlQuery = strSQL
                Me.Cursor = Cursors.WaitCursor
                curPage = 1
                FillLv()
                SetToolbar2()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub SetToolbarEnabled()
    End Sub

    ''' <summary>
    ''' Fills the tree with the types GetDocType returns here and, through LoopDocType, all their
    ''' descendants. Each entry is a string array with the type id, the name and, at index 2, the
    ''' attribute flags, which are also kept in the node's Tag. The node key is the type id, which
    ''' the double-click and New handlers pass on.
    ''' </summary>
    Private Sub InitTvObj()
        Dim colDts As Collection
        Dim arrDt() As String
        Dim nodDoc As TreeNode
        Dim i As Integer

        colDts = Define.g_DocType.GetDocType("")
        For i = 1 To colDts.Count
            arrDt = colDts.Item(i)
            ' In system-doc mode, only types whose flag bits include IsSystemDocType are added.
            ' Otherwise every type is added.
            If Not IsSystemDocQuery OrElse (CInt(arrDt(2)) And DocTypeAttr.IsSystemDocType) = DocTypeAttr.IsSystemDocType Then
                nodDoc = tvObj.Nodes.Add( _
                            arrDt(PDMObjects.DocType.TypeId), _
                            arrDt(PDMObjects.DocType.TypeName), _
                            ImageList2.Images.IndexOfKey("doctype"), _
                            ImageList2.Images.IndexOfKey("doctype"))
                nodDoc.Tag = arrDt(2)
                LoopDocType(nodDoc, arrDt(PDMObjects.DocType.TypeId))
                ' Children are added first, so a type the user may not view is kept if any of its
                ' children survived. Only a type without View right and with no children left is
                ' removed.
                If (Define.g_RightClass.GetObjClassRight(arrDt(PDMObjects.DocType.TypeId)) And RightClass.RightAttr.View) <> RightClass.RightAttr.View Then
                    If nodDoc.GetNodeCount(False) = 0 Then
                        nodDoc.Remove()
                    End If
                End If
            End If
        Next i
        ' Expands the first remaining root so its subtypes show when the form opens.
        If tvObj.Nodes.Count > 0 Then
            tvObj.Nodes(0).Expand()
        End If
    End Sub

    ''' <summary>
    ''' Recursive step of the tree build. Adds each subtype of superdocId under nodDoc, depth first,
    ''' with the same system-type filter and the same pruning by View right. The recursion ends at
    ''' types that have no subtypes.
    ''' </summary>
    Private Sub LoopDocType(ByVal nodDoc As TreeNode, ByVal superdocId As String)
        Dim colDts As Collection
        Dim arrDt() As String
        Dim nodCur As TreeNode
        Dim i As Integer

        colDts = Define.g_DocType.GetDocType(superdocId)
        For i = 1 To colDts.Count
            arrDt = colDts.Item(i)
            If Not IsSystemDocQuery OrElse (CInt(arrDt(2)) And DocTypeAttr.IsSystemDocType) = DocTypeAttr.IsSystemDocType Then
                nodCur = nodDoc.Nodes.Add( _
                            arrDt(PDMObjects.DocType.TypeId), _
                            arrDt(PDMObjects.DocType.TypeName), _
                            ImageList2.Images.IndexOfKey("doctype"), _
                            ImageList2.Images.IndexOfKey("doctype"))
                nodCur.Tag = arrDt(2)
                LoopDocType(nodCur, arrDt(PDMObjects.DocType.TypeId))
                If (Define.g_RightClass.GetObjClassRight(arrDt(PDMObjects.DocType.TypeId)) And RightClass.RightAttr.View) <> RightClass.RightAttr.View Then
                    If nodCur.GetNodeCount(False) = 0 Then
                        nodCur.Remove()
                    End If
                End If
            End If
        Next i
    End Sub

    Private Sub Toolbar1_Exit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets up the toolbars for the current mode, then the paging defaults, then the type tree. The
    ''' list stays empty and all paging buttons stay disabled until a type is queried.
    ''' </summary>
    Private Sub FrmDocManage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()
        ' The approval-markup button is shown only when workflow is enabled in the function
        ' configuration.
        If Define.g_FunctionConfig.HasWorkFlow Then
            Toolbar1_ViewMarkup.Visible = CBool(1)
            Toolbar1_ViewMarkup.Enabled = CBool(1)
        Else
            Toolbar1_ViewMarkup.Visible = CBool(0)
            Toolbar1_ViewMarkup.Enabled = CBool(0)
        End If

        Toolbar2_Top.Enabled = CBool(0)
        Toolbar2_PrePage.Enabled = CBool(0)
        Toolbar2_Bottom.Enabled = CBool(0)
        Toolbar2_NextPage.Enabled = CBool(0)

        Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        ' Picker mode hides the buttons that create, check out, delete, disable, download or
        ' publish, and shows the Related menu entry and its separator.
        If bQuery Then
            ToolStripMenuItemRelated.Visible = CBool(1)
            ToolStripMenuItemSep.Visible = CBool(1)
            Toolbar1_New.Visible = CBool(0)
            Toolbar1_CheckOut.Visible = CBool(0)
            Toolbar1_Delete.Visible = CBool(0)
            Toolbar1_Disbuse.Visible = CBool(0)
            _toolbar1_Button7.Visible = CBool(0)

            _toolbar1_Button12.Visible = CBool(0)
            Toolbar1_Download.Visible = CBool(0)
            Toolbar1_PrivateFolder.Visible = CBool(0)
            Toolbar1_Broadcast.Visible = CBool(0)
        Else
            ToolStripMenuItemRelated.Visible = CBool(0)
            ToolStripMenuItemSep.Visible = CBool(0)
        End If

        If IsSystemDocQuery Then
            Toolbar1_Search.Visible = CBool(0)
            _toolbar1_Button3.Visible = CBool(0)
        End If

        ' Paging starts on, with 30 as the first pageSize. FillLv replaces it with the number of
        ' lines the list can show on the first fill.
        disByPage = CBool(1)
        pageSize = 30
        curPage = 1
        totPage = 1
        If InitCurOBJ() Then
            InitTvObj()
        End If
        strSqlQuery = ""
    End Sub

    ''' <summary>
    ''' Applies localized tooltips, captions and images to both toolbars and the context menu. Load
    ''' calls it first and then overrides the list-all button's tooltip to match the starting paging
    ''' mode.
    ''' </summary>
    Private Sub InitText()
        Toolbar2_Bottom.ToolTipText = ResourceComm.GetResourceInfo("C_Last")
        Toolbar2_NextPage.ToolTipText = ResourceComm.GetResourceInfo("C_NextPage")
        Toolbar2_PrePage.ToolTipText = ResourceComm.GetResourceInfo("C_prepage")
        Toolbar2_Top.ToolTipText = ResourceComm.GetResourceInfo("C_FirstPage")
        Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_pagedisplay")
        lblobjcount.Text = ResourceComm.GetResourceInfo("t")

        Toolbar1_Search.ToolTipText = ResourceComm.GetResourceInfo("C_CkAllFdHighV")
        Toolbar1_New.ToolTipText = ResourceComm.GetResourceInfo("C_newimgdoc")
        Toolbar1_CheckOut.ToolTipText = ResourceComm.GetResourceInfo("C_DetectionTWP")
        Toolbar1_Delete.ToolTipText = ResourceComm.GetResourceInfo("C_DelSlctT")
        Toolbar1_Disbuse.ToolTipText = ResourceComm.GetResourceInfo("C_scrapt")
        Toolbar1_WhereUsed.ToolTipText = ResourceComm.GetResourceInfo("C_tusage")
        Toolbar1_View.Text = ResourceComm.GetResourceInfo("C_commonbrowser")
        Toolbar1_View.ToolTipText = ResourceComm.GetResourceInfo("C_commonbrowser")
        Toolbar1_PlugView.Text = ResourceComm.GetResourceInfo("C_thirdbrowser")
        Toolbar1_PlugView.ToolTipText = ResourceComm.GetResourceInfo("C_thirdbrowser")
        Toolbar1_ViewMarkup.ToolTipText = ResourceComm.GetResourceInfo("C_approvalmess")
        Toolbar1_Compare.ToolTipText = ResourceComm.GetResourceInfo("C_visionprecmpr")
        Toolbar1_Download.ToolTipText = ResourceComm.GetResourceInfo("C_ldtpwp")
        Toolbar1_PrivateFolder.ToolTipText = ResourceComm.GetResourceInfo("C_addthetpf")
        Toolbar1_Broadcast.ToolTipText = ResourceComm.GetResourceInfo("C_addthetboard")
        Toolbar1_Exit.ToolTipText = ResourceComm.GetResourceInfo("C_closewindow")
        '右键菜单
        ToolStripMenuItemSystemDoc.Text = ResourceComm.GetResourceInfo("C_RelPackage")
        ToolStripMenuItemWkfInstance.Text = ResourceComm.GetResourceInfo("C_relflowinsten")
        ToolStripMenuItemCopy.Text = ResourceComm.GetResourceInfo("C_copy")
        ToolStripMenuItemRelated.Text = ResourceComm.GetResourceInfo("C_CreatRela")

        Me.Text = ResourceComm.GetResourceInfoReplace("C_tmanage")

        Toolbar1_Search.Image = CType(ResourceComm.GetResourceImage("ICO_Query"), Image)
        Toolbar1_New.Image = CType(ResourceComm.GetResourceImage("ICO_NewReport"), Image)
        Toolbar1_CheckOut.Image = CType(ResourceComm.GetResourceImage("ICO_OrganizationUpdate"), Image)
        Toolbar1_Delete.Image = CType(ResourceComm.GetResourceImage("ICO_Delete"), Image)
        Toolbar1_Disbuse.Image = CType(ResourceComm.GetResourceImage("ICO_Dustbin"), Image)
        Toolbar1_WhereUsed.Image = CType(ResourceComm.GetResourceImage("ICO_UserCase"), Image)
        Toolbar1_View.Image = CType(ResourceComm.GetResourceImage("ICO_ViewOne"), Image)
        Toolbar1_PlugView.Image = CType(ResourceComm.GetResourceImage("ICO_ViewTwo"), Image)
        Toolbar1_ViewMarkup.Image = CType(ResourceComm.GetResourceImage("ICO_Endorse"), Image)
        Toolbar1_Compare.Image = CType(ResourceComm.GetResourceImage("ICO_CompareOrder"), Image)
        Toolbar1_Download.Image = CType(ResourceComm.GetResourceImage("IMA_DownLoad"), Image)
        Toolbar1_PrivateFolder.Image = CType(ResourceComm.GetResourceImage("ICO_IndentFolder"), Image)
        Toolbar1_Broadcast.Image = CType(ResourceComm.GetResourceImage("ICO_Billboard"), Image)
        Toolbar1_Exit.Image = CType(ResourceComm.GetResourceImage("ICO_Exit"), Image)

        '页面工具条
        Toolbar2_Whole.Image = CType(ResourceComm.GetResourceImage("ICO_PageDisplay"), Image)
        Toolbar2_Bottom.Image = CType(ResourceComm.GetResourceImage("ICO_Bottompage"), Image)
        Toolbar2_NextPage.Image = CType(ResourceComm.GetResourceImage("ICO_NextPage"), Image)
        Toolbar2_PrePage.Image = CType(ResourceComm.GetResourceImage("ICO_PrePage"), Image)
        Toolbar2_Top.Image = CType(ResourceComm.GetResourceImage("ICO_FirstPage"), Image)
    End Sub

    ''' <summary>
    ''' Only leaf types run a query. The node key passed on is the type id.
    ''' </summary>
    Private Sub tvObj_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvObj.DoubleClick
        Dim nodSel As TreeNode
        nodSel = tvObj.SelectedNode
        If nodSel IsNot Nothing AndAlso nodSel.Nodes.Count = 0 Then
            QueryDoc(tvObj.SelectedNode.Name)
        End If
    End Sub

    ''' <summary>
    ''' The step is kept within the valid page range, and the list is refilled from the stored query
    ''' either way.
    ''' </summary>
    Private Sub Toolbar2_NextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar2_NextPage.Click
        If curPage < totPage Then
            curPage = curPage + 1
        End If
        FillLv()
        SetToolbar2()
    End Sub

    Private Sub Toolbar2_PrePage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar2_PrePage.Click
        If curPage > 1 Then
            curPage = curPage - 1
        End If
        FillLv()
        SetToolbar2()
    End Sub

    Private Sub Toolbar2_Top_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar2_Top.Click
        curPage = 1
        FillLv()
        SetToolbar2()
    End Sub

    ''' <summary>
    ''' Jumps to the last page, using the page count from the previous fill.
    ''' </summary>
    Private Sub Toolbar2_Bottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar2_Bottom.Click
        curPage = totPage
        FillLv()
        SetToolbar2()
    End Sub

    ''' <summary>
    ''' Switches between paged and list-all display and refills from page 1. The tooltip names the
    ''' mode the next click would switch to: the show-all text while paging, the page-view text
    ''' while listing everything.
    ''' </summary>
    Private Sub Toolbar2_Whole_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar2_Whole.Click
        disByPage = Not disByPage
        If disByPage Then ' page display
            curPage = 1
            Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        Else    ' list all
            curPage = 1
            totPage = 1
            Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("M_pageview")
        End If
        FillLv()
        SetToolbar2()
    End Sub

    ''' <summary>
    ''' Search runs the master query across all types, whose rows carry their own type and current
    ''' revision.
    ''' </summary>
    Private Sub Toolbar1_Search_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Search.Click
        QueryDoc("pdmDocmaster")
    End Sub

    ''' <summary>
    ''' Checks out every selected row and collects the rows it skips or fails on into separate lists
    ''' for one summary message. A row is skipped when the user lacks Modify right, its holder cell
    ''' is not empty, it is disabled, or its type is CAD-only, system or library. Otherwise
    ''' PdmDocMaster.CheckOut is called. Result 1 counts as success and is logged, 2 is reported
    ''' with the rows already checked out, and 3 or 4 as failures.
    ''' </summary>
    Private Sub Toolbar1_CheckOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_CheckOut.Click
        Dim objDoc As PdmDocMaster
        Dim errnum As String
        Dim intRet As Integer
        Dim intEvt As Integer
        Dim strHolderAll As String = ""
        Dim strNoRightAll As String = ""
        Dim strIsHoldAll As String = ""
        Dim strIsSysDoc As String = ""
        Dim FailReason As String = ""
        Dim strUser As String
        Dim oid As String
        Dim typeid As String
        Dim ver As String
        Dim typename As String
        Dim strSta As String
        Dim sta As Integer

        Dim itmX As ListViewItem
        Dim tyAttr As Integer

        Me.Cursor = Cursors.WaitCursor
        For Each itmX In lvSmartView.SelectedItems
            If LCase(Trim(curDocTypeId)) = "pdmdocmaster" Then
                typename = itmX.SubItems(lvSmartView.Columns("doctype").Index).Text
                typeid = Define.g_DocType.GetTypeId(typename)
                ver = itmX.SubItems(lvSmartView.Columns("currevision").Index).Text
            Else
                typeid = curDocTypeId
                typename = curDocTypeName
                ver = itmX.SubItems(lvSmartView.Columns("version").Index).Text
            End If
            'RightAttr.Modify
            If Not Define.g_RightClass.IfHasObjRight(typeid, itmX.Text, ClassProp.RightAttr.Modify, ver) Then
                strNoRightAll &= itmX.Text & vbLf
                ' Jumping to isHasOnly moves on to the next selected row once the oid has been
                ' added to its list.
                GoTo isHasOnly
            End If
            '已被检出
            strHolderAll = itmX.SubItems(lvSmartView.Columns("holder").Index).Text
            If strHolderAll <> "" Then
                strIsHoldAll &= itmX.Text & vbLf
                GoTo isHasOnly
            End If
            strSta = itmX.SubItems(lvSmartView.Columns("status").Index).Text

            Select Case strSta
                Case ResourceComm.GetResourceInfo("C_checkout")
                    sta = pdmDocMetaStatus.pdmStatusCheckOut
                Case ResourceComm.GetResourceInfo("M_effect")
                    sta = pdmDocMetaStatus.inpdmeffected
                Case ResourceComm.GetResourceInfo("C_disuse")
                    sta = pdmDocMetaStatus.inpdmforbiduse
                Case Else
                    sta = strSta
            End Select

            ' Disabled documents are reported in the same list as checked-out ones.
            If sta = pdmDocMetaStatus.inpdmforbiduse Then
                strIsHoldAll &= itmX.Text & vbLf
                GoTo isHasOnly
            End If

            If (Define.g_DocType.GetTypeAttr(typeid) And DocTypeAttr.CadOnly) = DocTypeAttr.CadOnly Then
                strIsSysDoc &= itmX.Text & vbLf
                GoTo isHasOnly
            End If

            tyAttr = Define.g_DocType.GetTypeAttr(typeid)
            If (tyAttr And DocTypeAttr.IsSystemDocType) = DocTypeAttr.IsSystemDocType Then
                strIsSysDoc &= itmX.Text & vbLf
                GoTo isHasOnly
            ElseIf (tyAttr And DocTypeAttr.IsLibDocType) = DocTypeAttr.IsLibDocType Then
                strIsSysDoc &= itmX.Text & vbLf
                GoTo isHasOnly
            Else
                oid = itmX.Text
                strUser = Define.g_PdmSystem.CurUser
                objDoc = New PdmDocMaster
                intRet = objDoc.CheckOut(oid, typeid, strUser, ver, typename, errnum, "", "")

                Select Case intRet
                    Case 1
                        BrlCommFunc.SaveToLog(oid, oid, typename, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_cheouimgfiledoc"), True, "")
                        intEvt = intEvt + 1
                        ' Only the master list's holder cell is updated. Single-type lists keep
                        ' their old holder text until the next query.
                        If LCase(Trim(curDocTypeId)) = "pdmdocmaster" Then
                            itmX.SubItems(lvSmartView.Columns("holder").Index).Text = Define.g_PdmSystem.CurUser
                        End If
                    Case 2
                        strIsHoldAll &= itmX.Text & vbLf
                    Case 3
                        FailReason &= itmX.Text & vbLf
                    Case 4
                        FailReason &= itmX.Text & vbLf
                End Select
            End If

isHasOnly:
        Next itmX
        ' The summary lists, in order: the success count, rows already held or disabled, rows
        ' without right, system-type rows and failures. Nothing is shown when every list is empty
        ' and nothing succeeded.
        Dim strPromt As String = ""
        If intEvt > 0 Then strPromt = ResourceComm.GetResourceInfo("M_checktscs") & " " & intEvt & " " & ResourceComm.GetResourceInfo("M_piece") & "；" & vbLf + vbLf
        If strIsHoldAll <> "" Then strPromt = strPromt & ResourceComm.GetResourceInfo("M_thadchecknagn") & vbLf & strIsHoldAll & vbLf
        If strNoRightAll <> "" Then strPromt &= ResourceComm.GetResourceInfo("M_tnckqx") & vbLf & strNoRightAll & vbLf
        If strIsSysDoc <> "" Then strPromt &= ResourceComm.GetResourceInfo("M_systnck") & vbLf & strIsSysDoc & vbLf
        If FailReason <> "" Then strPromt &= ResourceComm.GetResourceInfo("M_tckerror") & vbLf & FailReason
        Me.Cursor = Cursors.Default
        If strPromt <> "" Then MsgBox(strPromt, vbInformation)
    End Sub

    ''' <summary>
    ''' Deletes the focused row after confirmation. It must not be checked out (holder taken from
    ''' the cell in the master list, otherwise looked up) and the user needs Delete right. In the
    ''' master list, the whole master with all its versions is deleted. In a single-type list only
    ''' the newest version may be deleted: the master is deleted if that is version 1, otherwise
    ''' just that version. With versions 1 to 3, row 3 is deleted alone and row 2 is refused.
    ''' </summary>
    Private Sub Toolbar1_Delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Delete.Click
        Dim oid As String, strVersion As String, typename As String, typeid As String, strHolder As String
        Dim pMaster As PdmDocMaster
        Dim pVer As PdmDocVersion

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid)
        If LCase(Trim(curDocTypeId)) = "pdmdocmaster" Then
            strHolder = lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("holder").Index).Text
        Else
            strHolder = DocCommFunc.GetDocHolder(oid, typename)
        End If

        If Trim(strHolder) <> "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_thetbe") & "  [" & strHolder & "]  " & ResourceComm.GetResourceInfo("M_hadcheckcndel"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.Delete, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_ndelqxnop"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If LCase(Trim(curDocTypeId)) = "pdmdocmaster" Then '主文档
            If MsgBox(ResourceComm.GetResourceInfo("M_delallvsor"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                pMaster = New PdmDocMaster
                If Not pMaster.Delete(oid, typeid, typename, "") Then GoTo OpFail
                ' The row is removed from the list directly instead of running the query again, so
                ' the other rows on the page stay.
                lvSmartView.Items.RemoveAt(lvSmartView.FocusedItem.Index)
            End If
        Else
            ' GetDocNewVer gives the newest version number, which is compared with this row's
            ' version.
            If DocCommFunc.GetDocNewVer(oid, True) <> CInt(strVersion) Then
                MsgBox(ResourceComm.GetResourceInfo("M_nothsvsnop"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox(ResourceComm.GetResourceInfo("M_thetvsdelor"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If (DocCommFunc.GetDocNewVer(oid, True) = 1) Then
                    pMaster = New PdmDocMaster
                    If Not pMaster.Delete(oid, typeid, typename, "") Then GoTo OpFail
                    lvSmartView.Items.RemoveAt(lvSmartView.FocusedItem.Index)
                Else
                    pVer = New PdmDocVersion
                    If Not pVer.DeleteOneVer(oid, typeid, strVersion) Then GoTo OpFail
                    lvSmartView.Items.RemoveAt(lvSmartView.FocusedItem.Index)
                End If
            End If
        End If
        BrlCommFunc.SaveToLog(oid, oid, typename, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_delt"), True, "")
        Exit Sub
' Reached from any delete call that fails. The row stays in the list.
OpFail:
        MsgBox(ResourceComm.GetResourceInfo("M_delopfail"), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Switches the focused document between disabled and effective. System and library types are
    ''' refused, and ChangeSta right is required. A disabled document is re-enabled after
    ''' confirmation. An active one is disabled only when nobody holds it, with a different warning
    ''' if IsPartUsed finds it in use. On success the action is logged and the status cell is
    ''' rewritten with the same resource text FillLv uses, so later status checks on this row see
    ''' the new state.
    ''' </summary>
    Private Sub Toolbar1_Disbuse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Disbuse.Click
        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim sta As Integer
        Dim res As MsgBoxResult
        Dim strHolder As String
        Dim oid As String
        Dim typeid As String
        Dim ver As String
        Dim typename As String
        Dim strName As String
        Dim typeattr As Integer
        GetItemReference(lvSmartView.FocusedItem, oid, ver, typename, typeid, sta, strName)
        typeattr = Define.g_DocType.GetTypeAttr(typeid)
        If (typeattr And DocTypeAttr.IsSystemDocType) = DocTypeAttr.IsSystemDocType Or (typeattr And DocTypeAttr.IsLibDocType) = DocTypeAttr.IsLibDocType Then
            MsgBox(ResourceComm.GetResourceInfo("M_ctfeiqorstartsystnop"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.ChangeSta, ver) Then
            MsgBox(ResourceComm.GetResourceInfo("M_nqxctfeiqorstartsystnop"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If sta = pdmDocMetaStatus.inpdmforbiduse Then
            ' DefaultButton2 makes No the default, so pressing Enter does not re-enable the
            ' document.
            res = MsgBox(ResourceComm.GetResourceInfo("M_hadfeiqorstart"), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question)
            'changestate
            If res = MsgBoxResult.Yes Then
                Dim obj As PdmDocMaster
                obj = New PdmDocMaster
                If obj.EffectMaster(oid, typeid, typename) Then
                    BrlCommFunc.SaveToLog(oid, strName, typename, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_startt"), True, "")
                    MsgBox(ResourceComm.GetResourceInfo("M_startopfinish"), MsgBoxStyle.Information)
                    lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("status").Index).Text = ResourceComm.GetResourceInfo("M_effect")
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_startopfail"), MsgBoxStyle.Information)
                End If
            Else
                Exit Sub
            End If
        Else
            'if is holded
            If LCase(Trim(curDocTypeId)) = "pdmdocmaster" Then '主文档'文件夹或资料夹
                strHolder = lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("holder").Index).Text
            Else
                strHolder = DocCommFunc.GetDocHolder(oid, typename)
            End If
            If Trim(strHolder) <> "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_thetbe") & "  [" & strHolder & "]  " & ResourceComm.GetResourceInfo("M_thadchecknofeiq"), MsgBoxStyle.Information)
                Exit Sub
            End If

            If DocCommFunc.IsPartUsed(oid) Then
                res = MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & oid & " ] " & ResourceComm.GetResourceInfoReplace("M_UsedLFeiqTOr"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            Else
                res = MsgBox(ResourceComm.GetResourceInfo("M_FeiqTOr"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            End If
            If res = MsgBoxResult.Yes Then
                Dim obj As PdmDocMaster
                obj = New PdmDocMaster
                If obj.ForbidMaster(oid, typeid, typename) Then

                    BrlCommFunc.SaveToLog(oid, strName, typename, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_FeiqT"), True, "")
                    MsgBox(ResourceComm.GetResourceInfo("M_FeiqOpFsh"), MsgBoxStyle.Information)
                    lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_disuse")
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_FeiqOpFail"), MsgBoxStyle.Information)
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows where the focused document is used, looked up by its oid alone.
    ''' </summary>
    Private Sub Toolbar1_WhereUsed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_WhereUsed.Click
        Dim cmpdId As String

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If

        cmpdId = lvSmartView.FocusedItem.Text

        UilDocCommFunc.ViewDocUsed(cmpdId, "")
    End Sub

    ''' <summary>
    ''' After a View right check, compares versions of the focused document, starting from the row's
    ''' version.
    ''' </summary>
    Private Sub Toolbar1_Compare_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Compare.Click
        Dim oid As String, strVersion As String, typename As String, typeid As String
        Dim sta As Integer

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid, sta)

        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.View, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NViewTqxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If
        UilDocCommFunc.DocCompare(typeid, oid, strVersion, Nothing)
    End Sub

    ''' <summary>
    ''' Downloads the focused document's file after View and FileRead right checks. CAD-only types
    ''' are written from the database into a chosen directory. Other types use the row's file name
    ''' to offer a save dialog filtered to its extension, and DownLoadDoc then writes to the chosen
    ''' directory and name. Success is reported and logged. If either download call returns False,
    ''' nothing is shown here.
    ''' </summary>
    Private Sub Toolbar1_Download_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Download.Click
        Dim oid As String, strVersion As String, typename As String, typeid As String
        Dim sta As Integer
        Dim ext As String
        Dim filepath As String
        Dim dir As String

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If

        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid, sta)

        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.View, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NViewTqxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.FileRead, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_CntLdTNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If (Define.g_DocType.GetTypeAttr(typeid) And DocTypeAttr.CadOnly) = DocTypeAttr.CadOnly Then
            filepath = UilCommFunc.GetDownLoadDir(0, "")
            If filepath = "" Then Exit Sub
            If DocCommFunc.FormFileDownLoadFromDB(oid, strVersion, typeid, filepath, "") Then
                MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & oid & " ] " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", vbInformation)
                BrlCommFunc.SaveToLog(oid, oid, typename, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
            End If
        Else
            Dim docName As String, file As String
            'Normal document

            file = lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("filename").Index).Text
            docName = lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("name").Index).Text

            ' With no stored file name there is nothing to download.
            If file = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_nofileundo"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The extension is the text after the last ".", so "plan.v2.dwg" gives "dwg". A name
            ' with no dot gives the whole name, because InStrRev returns 0 and Mid then starts at
            ' 1.
            ext = Mid(file, InStrRev(file, ".") + 1)
            filepath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_downloadtxt"), file, ResourceComm.GetResourceInfo("M_file") & " (*." & ext & ")|*." & ext, Me.cdlSRCSave, True)
            If Trim(filepath) = "" Then Exit Sub
            ' The chosen path is split at the last "\" or "/": "C:\out\a.dwg" gives the directory
            ' "C:\out" and the file "a.dwg", so the user may save under a different name.
            dir = Mid(filepath, 1, InStrRev(Replace(filepath, "/", "\"), "\") - 1)
            filepath = Mid(filepath, InStrRev(Replace(filepath, "/", "\"), "\") + 1)
            If DocCommFunc.DownLoadDoc(oid, docName, strVersion, typeid, filepath, dir, "") Then
                MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & oid & " ] " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", vbInformation)
                BrlCommFunc.SaveToLog(oid, docName, typename, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the focused document to the user's private folder. Needs PutIntoMyFolder right and the
    ''' effective status.
    ''' </summary>
    Private Sub Toolbar1_PrivateFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_PrivateFolder.Click
        Dim oid As String, strVersion As String, typename As String, typeid As String
        Dim sta As Integer

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid, sta)
        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.PutIntoMyFolder, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NStgQxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If sta <> pdmDocMetaStatus.inpdmeffected Then
            MsgBox(ResourceComm.GetResourceInfo("M_HadNEffectNBeStg"), MsgBoxStyle.Information)
            Exit Sub
        End If

        DocCommFunc.AddToMyfolder(oid, strVersion, typename)
    End Sub

    ''' <summary>
    ''' Publishes the focused document to the board. Needs NewsShow right and the effective status,
    ''' the same rule the private-folder action uses.
    ''' </summary>
    Private Sub Toolbar1_Broadcast_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_Broadcast.Click
        Dim oid As String, strVersion As String, typename As String, typeid As String, sta As Integer

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If

        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid, sta)

        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.NewsShow, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NBoardQxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If sta <> pdmDocMetaStatus.inpdmeffected Then
            MsgBox(ResourceComm.GetResourceInfo("M_HadNEffectNBoard"), MsgBoxStyle.Information)
            Exit Sub
        End If

        DocCommFunc.BroadcastDoc(oid, strVersion, typename)
    End Sub

    ''' <summary>
    ''' Creates a document of the selected leaf type, using the node key as the type id and the node
    ''' text as the type name.
    ''' </summary>
    Private Sub Toolbar1_New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_New.Click
        Dim nod As TreeNode

        nod = tvObj.SelectedNode
        If nod IsNot Nothing AndAlso nod.Nodes.Count = 0 Then
            UilDocCommFunc.CreateNewDoc(nod.Name, nod.Text, "", "", 1, False, False, -1, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' In picker mode, a double-click returns the row through RelateDoc in the nine-field layout
    ''' and closes the form, and disabled rows are refused. Otherwise it opens the document in the
    ''' common browser, as the View button does.
    ''' </summary>
    Private Sub lvSmartView_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lvSmartView.DoubleClick
        Dim itmX As ListViewItem

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        itmX = lvSmartView.FocusedItem
        Dim oid As String, strVersion As String, typename As String, typeid As String, holder As String
        Dim venditem(8) As String
        Dim colObj As Collection
        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid)
        holder = lvSmartView.FocusedItem.SubItems(lvSmartView.Columns("holder").Index).Text
        If bQuery Then
            If itmX.SubItems(lvSmartView.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_disuse") Then MsgBox(ResourceComm.GetResourceInfo("C_object") & " 【" & oid & "】" & ResourceComm.GetResourceInfo("M_HadFeiqNR"), MsgBoxStyle.Information) : Exit Sub
            venditem(0) = oid
            venditem(1) = strVersion
            venditem(2) = typename
            venditem(3) = typeid
            venditem(4) = itmX.SubItems(lvSmartView.Columns("name").Index).Text
            venditem(5) = itmX.SubItems(lvSmartView.Columns("createtime").Index).Text
            venditem(6) = itmX.SubItems(lvSmartView.Columns("status").Index).Text
            venditem(7) = itmX.SubItems(lvSmartView.Columns("holder").Index).Text
            ' The holder cell holds "id(name)", so the id is the text before the first "(":
            ' "u01(User One)" gives "u01".
            If venditem(7) <> "" Then
                venditem(7) = Mid(venditem(7), 1, InStr(venditem(7), "(") - 1)
            End If
            venditem(8) = itmX.SubItems(lvSmartView.Columns("creater").Index).Text
            colObj = New Collection
            colObj.Add(venditem)
            RaiseEvent RelateDoc(colObj)
            Me.Close()
            Exit Sub
        End If
        ViewDoc("1")
    End Sub

    Private Sub Toolbar1_View_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_View.Click
        ViewDoc("1")
    End Sub

    Private Sub Toolbar1_PlugView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Toolbar1_PlugView.Click
        ViewDoc("2")
    End Sub

    ''' <summary>
    ''' Opens the focused document for viewing after a View right check. viewType "1" is the common
    ''' browser and "2" the plug-in viewer. CAD-only and system types open through OpenDoc in view
    ''' mode and refuse the plug-in choice. Library types are not opened here. All other types go to
    ''' the PDMView browser or plug-in.
    ''' </summary>
    Private Sub ViewDoc(ByVal viewType As String)
        Dim oid As String, strVersion As String, typename As String, typeid As String
        Dim sta As Integer
        Dim typeAttr As Integer

        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If

        GetItemReference(lvSmartView.FocusedItem, oid, strVersion, typename, typeid, sta)

        If Not Define.g_RightClass.IfHasObjRight(typeid, oid, ClassProp.RightAttr.View, strVersion) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NViewTqxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        typeAttr = Define.g_DocType.GetTypeAttr(typeid)

        If (typeAttr And DocTypeAttr.CadOnly) = DocTypeAttr.CadOnly Then
            'CAD打开
            If viewType = "2" Then
                MsgBox(ResourceComm.GetResourceInfo("M_FormTNThirdBwPComnBw"), MsgBoxStyle.Information)
            Else
                UilDocCommFunc.OpenDoc(typeid, typename, oid, CInt(strVersion), Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.View, Me)
            End If
        ElseIf (typeAttr And DocTypeAttr.IsSystemDocType) = DocTypeAttr.IsSystemDocType Then
            'Office文档
            If viewType = "2" Then
                MsgBox(ResourceComm.GetResourceInfo("M_SysTNTdBwPComnBw"), MsgBoxStyle.Information)
            Else
                UilDocCommFunc.OpenDoc(typeid, typename, oid, CInt(strVersion), Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.View, Me)
            End If
        ElseIf (typeAttr And DocTypeAttr.IsLibDocType) <> DocTypeAttr.IsLibDocType Then
            '普通文档
            If viewType = "1" Then
                PDMView.DocViewWithPDMBrowser(typeid, oid, strVersion, True, "", "")
            Else
                PDMView.DocViewWithPlug(typeid, oid, strVersion)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a right-click over an item, saves the clicked cell's text and shows a Copy entry named
    ''' after its column, using the Tag FillLv set. A click on the item outside any cell hides that
    ''' entry. The context menu is attached only when a right-click lands on an item.
    ''' </summary>
    Private Sub lvSmartView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvSmartView.MouseUp
        Dim itmX As ListViewItem
        Dim subitm As ListViewItem.ListViewSubItem
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        itmX = lvSmartView.GetItemAt(e.X, e.Y)
        If Not itmX Is Nothing Then
            subitm = itmX.GetSubItemAt(e.X, e.Y)
            If Not subitm Is Nothing Then
                strCopyLV = subitm.Text
                ToolStripMenuItemCopy.Text = ResourceComm.GetResourceInfo("C_copy") & CStr(subitm.Tag)
                ToolStripMenuItemCopy.Visible = True
            Else
                ToolStripMenuItemCopy.Visible = CBool(0)
            End If
            lvSmartView.ContextMenuStrip = ContextMenuStripDoc
        End If
    End Sub

    Private Sub ToolStripMenuItemRelated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRelated.Click
        CreateRelateDoc()
    End Sub

    ''' <summary>
    ''' Builds the nine-field array for each selected row and raises RelateDoc once with all of
    ''' them. Disabled rows are left out and listed in a message. The event is still raised, with an
    ''' empty collection if no row qualified. Type and version come from the row in the master list
    ''' and from the current type otherwise.
    ''' </summary>
    Private Sub CreateRelateDoc()
        Dim itmX As ListViewItem
        Dim vendItem() As String
        Dim colObj As Collection
        Dim unavail As String = ""
        colObj = New Collection
        For Each itmX In lvSmartView.SelectedItems()
            If itmX.SubItems(lvSmartView.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_disuse") Then
                unavail &= itmX.Text & vbLf
                GoTo loopgoon
            End If
            ' ReDim makes a new array for each row. Reusing one array would leave every collection
            ' entry pointing at the last row's values, since the Collection stores the array
            ' reference.
            ReDim vendItem(8)
            If LCase(curDocTypeId) = "pdmdocmaster" Then ' 文件夹或资料夹
                vendItem(0) = itmX.Text
                vendItem(1) = itmX.SubItems(lvSmartView.Columns("currevision").Index).Text
                vendItem(2) = itmX.SubItems(lvSmartView.Columns("doctype").Index).Text
                vendItem(3) = Define.g_DocType.GetTypeId(vendItem(2))
                'Document
            Else
                vendItem(0) = itmX.Text
                vendItem(1) = itmX.SubItems(lvSmartView.Columns("version").Index).Text
                vendItem(2) = curDocTypeName
                vendItem(3) = curDocTypeId
            End If
            vendItem(4) = itmX.SubItems(lvSmartView.Columns("name").Index).Text
            vendItem(5) = itmX.SubItems(lvSmartView.Columns("createtime").Index).Text
            vendItem(6) = itmX.SubItems(lvSmartView.Columns("status").Index).Text
            vendItem(7) = itmX.SubItems(lvSmartView.Columns("holder").Index).Text
            If vendItem(7) <> "" Then
                vendItem(7) = Mid(vendItem(7), 1, InStr(vendItem(7), "(") - 1)
            End If
            vendItem(8) = itmX.SubItems(lvSmartView.Columns("creater").Index).Text
            colObj.Add(vendItem)
loopgoon:
        Next
        If unavail <> "" Then MsgBox(ResourceComm.GetResourceInfo("M_ObjHadFeiqNR") & vbCrLf & unavail, MsgBoxStyle.Information)
        RaiseEvent RelateDoc(colObj)
    End Sub

    ''' <summary>
    ''' Passes the focused object's oid, version as an integer, type id and type name to
    ''' ViewObjSysDoc.
    ''' </summary>
    Private Sub ToolStripMenuItemSystemDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSystemDoc.Click
        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim oid As String, version As String, typename As String, typeid As String
        GetItemReference(lvSmartView.FocusedItem, oid, version, typename, typeid)
        UilDocCommFunc.ViewObjSysDoc(oid, CInt(version), typeid, typename)
    End Sub

    ''' <summary>
    ''' Clears the clipboard first so it holds only this text. An empty cell copies nothing.
    ''' </summary>
    Private Sub ToolStripMenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopy.Click
        If strCopyLV <> "" Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(strCopyLV)
        End If
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the context-menu handler.
    ''' </summary>
    Private Sub Toolbar1_ViewMarkup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar1_ViewMarkup.Click
        ToolStripMenuItemWkfInstance_Click(Toolbar1_ViewMarkup, New EventArgs)
    End Sub

    ''' <summary>
    ''' Looks up the workflow instance for the focused object version and opens it in the instance
    ''' viewer, passing UilDocCommFunc.MarkDoc as the delegate. An empty id means there is no
    ''' instance, and only a message is shown.
    ''' </summary>
    Private Sub ToolStripMenuItemWkfInstance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemWkfInstance.Click
        If lvSmartView.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim oid As String, version As String, typename As String, typeid As String
        Dim instanceId As String
        GetItemReference(lvSmartView.FocusedItem, oid, version, typename, typeid)
        instanceId = Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowId(typeid, oid, CInt(version))
        If instanceId = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_objnorelproins"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim markdoc As Evvovo.FenmeNo.UIL.WorkFlow.FrmBrowser.MarkDocDelegate
        markdoc = New Evvovo.FenmeNo.UIL.WorkFlow.FrmBrowser.MarkDocDelegate(AddressOf UilDocCommFunc.MarkDoc)
        Evvovo.FenmeNo.UIL.WorkFlow.WorkFlowEditor.WorkFlowInstanceView(instanceId, markdoc, typeid, oid)
    End Sub

    Private Sub FrmDocManage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeLvDoc()
    End Sub

    ''' <summary>
    ''' The page size depends on how many lines the list shows, so a resize refills from page 1 to
    ''' work out the pages again. Nothing is done while the list is empty or has no height.
    ''' </summary>
    Sub ResizeLvDoc()
        If lvSmartView.Items.Count > 0 And lvSmartView.Height > 0 Then
            curPage = 1
            FillLv()
            SetToolbar2()
        End If
    End Sub
End Class

' Partial form logic that fills the object tabs of the folder window and handles the right-click
' menu of its tree lists. When a class tab is selected, a tree list is built for that tab once,
' then refilled from the selected folder on every visit. The menu handlers read the focused or
' selected node of the shared currentTreeList by fixed column positions and by its Tag. Those
' positions are the ones the tab builder lays out: 0 code, 1 revision, 2 type, 3 name, then
' creator, date, status and holder, plus hidden key columns. So column order in the builder and
' the index reads in the handlers must change together.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Order

Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "文件夹窗体变量定义"
    '文件夹类定义
    '文件类型
    ' 图标常量定义
    '数据关键字常量定义

#End Region

#Region "TabControlListView操作"
    ''' <summary>
    ''' Handles every tab switch. The first two tabs keep their own lists, so only later class tabs
    ''' are built and loaded here; the status bar count is updated for every tab.
    ''' </summary>
    Private Sub TabControlListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControlListView.SelectedIndexChanged
        Dim treelistSelected As DevExpress.XtraTreeList.TreeList
        If TabControlListView.SelectedIndex > 1 Then  '大于1表示TabPage非“内容式”
            Dim keyName As String
            ' The part tab's tree list, column layout and saved settings are keyed by the tab
            ' caption instead of its name. The class used for the data query is still the tab
            ' name.
            If TabControlListView.SelectedTab.Name = "PartMaster" Then
                keyName = TabControlListView.SelectedTab.Text
            Else
                keyName = TabControlListView.SelectedTab.Name
            End If
            Dim classId As String = TabControlListView.SelectedTab.Name
            ' A tab with no controls has never been visited, so its tree list is created now;
            ' later visits reuse the existing control and only reload its nodes.
            If TabControlListView.SelectedTab.Controls.Count = 0 Then '表示未生成过TreeList
                treelistSelected = New DevExpress.XtraTreeList.TreeList
                treelistSelected.BestFitVisibleOnly = True
                treelistSelected.Dock = System.Windows.Forms.DockStyle.Fill
                treelistSelected.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
                treelistSelected.LookAndFeel.UseDefaultLookAndFeel = False
                treelistSelected.Name = keyName
                ' keyId is the key field, so every node is identified by the hidden keyId column
                ' added further down.
                treelistSelected.KeyFieldName = keyId
                treelistSelected.OptionsBehavior.AutoChangeParent = False
                treelistSelected.OptionsBehavior.AutoSelectAllInEditor = False
                treelistSelected.OptionsBehavior.Editable = False
                treelistSelected.OptionsBehavior.ExpandNodeOnDrag = False
                treelistSelected.OptionsBehavior.ImmediateEditor = False
                treelistSelected.OptionsSelection.EnableAppearanceFocusedCell = False
                treelistSelected.OptionsSelection.MultiSelect = True
                treelistSelected.OptionsSelection.UseIndicatorForSelection = True
                treelistSelected.OptionsView.AutoWidth = False
                treelistSelected.OptionsView.ShowFocusedFrame = False
                treelistSelected.OptionsView.ShowIndicator = True
                treelistSelected.SelectImageList = Me.ImageList1

                ' These events are wired only once, when the list is created, because the reuse
                ' branch never reaches this code.
                AddHandler treelistSelected.MouseUp, AddressOf TreelistMouseUp
                AddHandler treelistSelected.DoubleClick, AddressOf TreelistDoubleClick
                AddHandler treelistSelected.BeforeExpand, AddressOf TreeListObject_BeforeExpand
                AddHandler treelistSelected.MouseDown, AddressOf TreeListObject_MouseDown
                AddHandler treelistSelected.DragDrop, AddressOf tvlFolder_DragDrop

                ' The list is docked to fill the tab before the columns are added, so the widths
                ' below derive from its real width. For example, a width of 800 gives 160 for each
                ' fifth-width column and 100 for each eighth-width column.
                Application.DoEvents()
                TabControlListView.SelectedTab.Controls.Add(treelistSelected)
                Application.DoEvents()
                ' needDealListView is a keyed Collection, so adding a key that is already there
                ' would raise an error; the check keeps one entry per list name.
                If Not needDealListView.Contains(keyName) Then
                    needDealListView.Add(keyName, keyName)
                End If

                '标题处理
                Dim classpro As New ColProperties
                ' The column properties are loaded for the list's key name, which is the caption
                ' for the part tab, and are used to append user-defined columns.
                classpro.ClsId = keyName
                classpro.ClassprosInitialize()
                treelistSelected.BeginUnboundLoad()
                With treelistSelected
                    .Columns.Clear()
                    Dim column As DevExpress.XtraTreeList.Columns.TreeListColumn
                    '代号
                    column = .Columns.AddField("oid")
                    column.Caption = ResourceComm.GetResourceInfo("C_objdaihao")
                    column.Name = "oid"
                    column.VisibleIndex = 0
                    column.Width = 140
                    '版本
                    column = .Columns.AddField("rev")
                    column.Caption = ResourceComm.GetResourceInfo("C_rev")
                    column.Name = "rev"
                    column.VisibleIndex = 1
                    column.Width = 50
                    '类型
                    column = .Columns.AddField("pdmtype")
                    column.Caption = ResourceComm.GetResourceInfo("C_oidStyle")
                    column.Name = "pdmtype"
                    column.VisibleIndex = 2
                    column.Width = CInt(.Width / 5)
                    '名称
                    column = .Columns.AddField("name")
                    column.Caption = ResourceComm.GetResourceInfo("C_oidName")
                    column.Name = "name"
                    column.VisibleIndex = 3
                    column.Width = CInt(.Width / 5)
                    '创建者
                    column = .Columns.AddField("creater")
                    column.Caption = ResourceComm.GetResourceInfo("C_founder")
                    column.Name = "creater"
                    column.VisibleIndex = 4
                    column.Width = CInt(.Width / 5)
                    '创建时间
                    column = .Columns.AddField("createtime")
                    column.Caption = ResourceComm.GetResourceInfo("C_createDate")
                    column.Name = "createtime"
                    column.VisibleIndex = 5
                    column.Width = CInt(.Width / 5)
                    '状态
                    column = .Columns.AddField("pdmstatus")
                    column.Caption = ResourceComm.GetResourceInfo("C_status")
                    column.Name = "pdmstatus"
                    column.VisibleIndex = 6
                    column.Width = CInt(.Width / 8)
                    '检出者
                    column = .Columns.AddField("holder")
                    column.Caption = ResourceComm.GetResourceInfo("C_checkoutper")
                    column.Name = "holder"
                    column.VisibleIndex = 7
                    column.Width = CInt(.Width / 8)
                    '增加唯一键字段
                    column = .Columns.AddField(keyId)
                    column.Caption = keyId
                    column.Name = keyId
                    column.VisibleIndex = -1
                    column.Visible = False
                    column.Width = CInt(.Width / 8)
                    column.OptionsColumn.AllowSort = False
                    column.OptionsColumn.AllowMove = False

                    column = .Columns.AddField(keyClsId)
                    column.Caption = keyClsId
                    column.Name = keyClsId
                    column.VisibleIndex = -1
                    column.Visible = False
                    column.Width = CInt(.Width / 8)
                    column.OptionsColumn.AllowSort = False
                    column.OptionsColumn.AllowMove = False
                    ' User-defined properties take visible positions after the eight fixed
                    ' columns; with two such properties they get positions 8 and 9.
                    Dim i As Integer = 1
                    Dim classProp As ClassProperty
                    For Each classProp In classpro
                        If classProp.IsUserDefine Then
                            column = .Columns.AddField(classProp.Name)
                            column.Caption = classProp.PdmAlias
                            column.Name = classProp.Name
                            column.VisibleIndex = 7 + i
                            column.Width = CInt(.Width / 8)
                            i += 1
                        End If
                    Next
                End With
                ' Stored column settings are looked up by form name plus list name and applied
                ' over the default layout.
                UilCommFunc.TreeListGetColumnSetting(treelistSelected, Me.Name & treelistSelected.Name)
            Else
                ' On a revisit, the nodes are cleared before loading, so each visit shows the
                ' folder's current content and nothing is duplicated.
                treelistSelected = CType(TabControlListView.SelectedTab.Controls.Item(0), DevExpress.XtraTreeList.TreeList)
                treelistSelected.Nodes.Clear()
            End If
            '获取对象
            Application.DoEvents()
            Dim pdmData As BaseDataSet

            ' The folder id is the selected folder node's name from its eighth character on, so
            ' the name must be a seven-character prefix followed by digits. For example, a name of
            ' seven letters followed by 42 queries folder 42.
            pdmData = pdmFolder.GetFolderObjForClass(CInt(Mid(tvFolder.SelectedNode.Name, 8)), classId, keyName)
            For i As Integer = 0 To pdmData.RecordCount - 1
                ' In VB the bound is the upper index, so the array has one more slot than there
                ' are columns; the last slot is left empty.
                Dim objectValues(treelistSelected.Columns.Count) As String
                Dim j As Integer
                ' Column 0 is filled from EvvovoObjectId, not from a field named oid. Every
                ' other column is read by its own name, so the data row must contain a field for
                ' each column, including the user-defined ones.
                objectValues(0) = CStr(pdmData.CurrentDataRow("EvvovoObjectId"))
                For j = 1 To treelistSelected.Columns.Count - 1
                    ' Database nulls become empty strings and the values are trimmed, so each cell
                    ' holds text.
                    objectValues(j) = Trim(CStr(IIf(IsDBNull(pdmData.CurrentDataRow.Item(treelistSelected.Columns.Item(j).Name)), "", pdmData.CurrentDataRow.Item(treelistSelected.Columns.Item(j).Name))))
                Next
                Dim objectNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                ' A parent of -1 appends the node at the root level of the list.
                objectNode = treelistSelected.AppendNode(objectValues, -1)
                ' The Tag holds the row's class id. The handlers below compare it with
                ' AttachmentTag and, outside the search list, use it directly as the class id.
                objectNode.Tag = CStr(pdmData.CurrentDataRow(keyClsId))
                If classId = "PartMaster" Then '零件数据
                    ' A null supplier counts as "0", so such a part is treated like a supplier
                    ' value other than "1".
                    Dim i_supplier As String
                    If IsDBNull(pdmData.CurrentDataRow("supplier")) Then
                        i_supplier = "0"
                    Else
                        i_supplier = CStr(pdmData.CurrentDataRow("supplier"))
                    End If
                    ' Shortcut rows take the icons with the ST suffix. Within both branches a
                    ' supplier of "1" marks the node as having children, so it shows an expand
                    ' button and BeforeExpand can load its content. A status of "2" picks the
                    ' checked-out icon variant.
                    If CStr(pdmData.CurrentDataRow("isshortcut")) = "1" Then '快捷方式
                        If i_supplier = "1" Then '自制件
                            objectNode.HasChildren = True

                            objectNode.ImageIndex = CInt(IIf(CStr(pdmData.CurrentDataRow("status")) = "2", imageIndexPartWithDocCheckST, imageIndexPartWithDocST))
                        Else
                            objectNode.ImageIndex = CInt(IIf(CStr(pdmData.CurrentDataRow("status")) = "2", imageIndexPartNoDocCheckST, imageIndexPartNoDocST))
                        End If
                    ElseIf CStr(pdmData.CurrentDataRow("isshortcut")) = "0" Then
                        If i_supplier = "1" Then '自制件
                            objectNode.HasChildren = True

                            objectNode.ImageIndex = CInt(IIf(CStr(pdmData.CurrentDataRow("status")) = "2", imageIndexPartWithDocCheck, imageIndexPartWithDoc))
                        Else
                            objectNode.ImageIndex = CInt(IIf(CStr(pdmData.CurrentDataRow("status")) = "2", imageIndexPartNoDocCheck, imageIndexPartNoDoc))
                        End If
                    End If
                Else
                    ' Non-shortcut documents get an icon chosen from file name and creating
                    ' software. A status of "1" here, unlike "2" for parts, is passed on as the
                    ' checked-out label.
                    If CStr(pdmData.CurrentDataRow("isshortcut")) = "0" Then

                        Dim filename As String = IIf(IsDBNull(pdmData.CurrentDataRow("filename")), "", pdmData.CurrentDataRow("filename").ToString).ToString
                        Dim createsoft As String = IIf(IsDBNull(pdmData.CurrentDataRow("createsoft")), "", pdmData.CurrentDataRow("createsoft").ToString).ToString
                        Dim status As String = IIf(pdmData.CurrentDataRow("status").ToString = "1", "检出", "生效").ToString
                        DynamicLoadingIco(objectNode, filename, createsoft, status)
                    Else
                        objectNode.ImageIndex = CInt(IIf(CStr(pdmData.CurrentDataRow("status")) = "1", imageIndexDocCheckST, imageIndexDocST))
                    End If

                End If
                ' The selected icon is set to match, so selecting a node does not change its icon.
                objectNode.SelectImageIndex = objectNode.ImageIndex
                ' The data set is read as a cursor, so every iteration must advance it or the same
                ' row would be appended again.
                pdmData.MoveNext()
            Next
            treelistSelected.EndUnboundLoad()
            Application.DoEvents()
        End If
        ' The count shown comes from whichever list the selected tab displays; class tabs use the
        ' list built or reused above.
        If TabControlListView.SelectedTab Is TabPageSearchObject Then
            ToolStripStatusLabelShowText("2", Me.tvlSearchResult.Nodes.Count)
        Else
            If TabControlListView.SelectedTab Is TabPageContentListView Then
                ToolStripStatusLabelShowText("1", Me.tvlFolder.Nodes.Count)
            Else
                ToolStripStatusLabelShowText("1", treelistSelected.Nodes.Count)
            End If
        End If
    End Sub
#End Region

#Region "TreeList右键菜单处理"

    '对象的使用情况
    Private Sub ToolStripMenuItemObjUsed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjUsed.Click
        ' Only shows a notice that the feature is not available in this edition; nothing is
        ' queried.
        MsgBox("单机版不支持此功能，请联系我们购买服务器版本。" & vbCrLf & "具体联系方式见联机帮助。", vbInformation)
    End Sub
    '查看对象的版本状态
    Private Sub ToolStripMenuItemObjVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjVersion.Click
        ' Opens the version history of the focused node in a dialog that suits the object kind,
        ' after checking view rights on that revision.
        Dim oidClassId As String
        Dim ObjectClassId As String
        Dim id As String
        Dim oid As String
        Dim VersionClsId As String
        Dim rev As String
        Dim curentN As DevExpress.XtraTreeList.Nodes.TreeListNode
        curentN = currentTreeList.FocusedNode
        id = (curentN.Item(keyId)).ToString
        rev = curentN.Item(1).ToString
        oid = (curentN.Item(0)).ToString
        ObjectClassId = (curentN.Item(keyClsId)).ToString
        ' Attachments are checked for rights as PartMaster objects, using the attachment's own id
        ' and revision.
        If curentN.Tag.ToString = AttachmentTag Then
            VersionClsId = "PartMaster"
        Else
            VersionClsId = ObjectClassId
        End If
        If Not (Define.g_RightClass.IfHasObjRight2(VersionClsId, id, PDMGlobal.PDMRightObject.pdm_R_View, curFolderId, rev)) Then
            MsgBox(ResourceComm.GetResourceInfo("M_noauthoviewobj"), vbInformation)
            Exit Sub
        End If
        If curentN.Tag.ToString = AttachmentTag Then
            Dim frmAttachVersionshow As New FrmDocAttachmentVersionshow
            ' For an attachment, the parent node is the owning part, so the part id and revision
            ' come from the parent's key and revision columns.
            frmAttachVersionshow.partId = (curentN.ParentNode.Item(keyId)).ToString
            frmAttachVersionshow.partVer = (curentN.ParentNode.Item(1)).ToString
            frmAttachVersionshow.Id = id
            frmAttachVersionshow.FileName = (curentN.Item(0)).ToString
            frmAttachVersionshow.clsId = ObjectClassId
            frmAttachVersionshow.clsName = Define.g_DocType.GetTypeName(ObjectClassId)
            ' The revision column is converted with CInt, so it must hold a whole number; the
            ' highest version shown is the node's revision.
            frmAttachVersionshow.ShowHighVer = CInt((curentN.Item(1)).ToString)
            frmAttachVersionshow.ShowDialog()
            Exit Sub
        Else
            ' Column 2, the type column, is passed as the class name to the version forms.
            oidClassId = (curentN.Item(2)).ToString
            If LCase(ObjectClassId) = "partmaster" Then
                Dim frmPartVersionshow As New FrmVersionshow
                frmPartVersionshow.Id = id
                frmPartVersionshow.ObjectId = oid
                frmPartVersionshow.ClassId = oidClassId
                frmPartVersionshow.ShowHighVer = CInt(rev)
                frmPartVersionshow.ShowDialog()
            Else
                Dim frmdocVersionshow As New FrmDocVersionshow
                frmdocVersionshow.Id = id
                frmdocVersionshow.docId = oid
                frmdocVersionshow.clsId = ObjectClassId
                frmdocVersionshow.clsName = oidClassId
                frmdocVersionshow.ShowHighVer = CInt(rev)
                frmdocVersionshow.ShowDialog()
            End If
        End If
    End Sub
    '复制一个类似的零件
    Private Sub ToolStripMenuItemCopyPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopyPart.Click
        ' Copies the focused part as a similar new part in the currently selected folder.
        Dim fullpath As String
        Dim folderId As Integer
        Dim id As String = (currentTreeList.FocusedNode.Item(keyId)).ToString
        Dim rev As Integer = CInt((currentTreeList.FocusedNode.Item(1)).ToString)
        Dim xn As TreeNode = Me.tvFolder.SelectedNode
        ' Substring(7) matches Mid(name, 8) in the tab loader: the digits after the
        ' seven-character prefix are the folder id.
        folderId = CInt(xn.Name.Substring(7))
        fullpath = xn.Text
        ' The full path is built by walking up to the root. Folder C under B under A gives
        ' "A\B\C".
        While xn.Parent IsNot Nothing
            fullpath = xn.Parent.Text & "\" & fullpath
            xn = xn.Parent
        End While

        UilDataObjectCommFunc.CreateSimilarityPart(id, rev, (currentTreeList.FocusedNode.Item(2)).ToString, folderId, True, Me, fullpath)
    End Sub
    '对象的比较操作
    Private Sub ToolStripMenuItemObjCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjCompare.Click
        ' Compares objects. Attachments go straight to document comparison by file type. Parts are
        ' collected into one shared comparison window, and other documents go to document
        ' comparison after a view-right check.
        Dim id As String
        Dim rev As Integer
        Dim curentN As DevExpress.XtraTreeList.Nodes.TreeListNode
        curentN = currentTreeList.FocusedNode
        id = (currentTreeList.FocusedNode.Item(keyId)).ToString
        rev = CInt((currentTreeList.FocusedNode.Item(1)).ToString)
        Dim objectClassId As String
        If curentN.Tag.ToString = AttachmentTag Then
            Dim filename As String = curentN.Item(0).ToString
            ' The extension is the text after the last dot. With no dot, LastIndexOf gives -1, so
            ' the whole file name is used as the extension.
            Dim ext As String = filename.Substring(filename.LastIndexOf(".") + 1)

            ' fType is a form-level field, so the file type found here stays set after the call.
            fType = Define.g_FileType.GetFileType(ext, "ext")
            objectClassId = curentN.Item(keyClsId).ToString
            UilDocCommFunc.DocCompare(objectClassId, id, (currentTreeList.FocusedNode.Item(1)).ToString, fType, Me)
        Else
            Dim ObjectId As String = (currentTreeList.FocusedNode.Item(0)).ToString
            ' Nodes in the search result list carry a Tag of values joined by "<$$>", and the
            ' second value is the class id; other lists hold the class id alone.
            If currentTreeList.Name = "tvlSearchResult" Then
                objectClassId = Split(CStr(currentTreeList.FocusedNode.Tag), "<$$>")(1)
            Else
                objectClassId = CType(currentTreeList.FocusedNode.Tag, String)
            End If
            If Define.g_RightClass.IfHasObjRight2(objectClassId, id, PDMGlobal.PDMRightObject.pdm_R_View, curFolderId, rev) Then
                If LCase(objectClassId) = "partmaster" Then
                    ' The first part chosen opens the comparison window as part 1. A later choice,
                    ' while that window still exists, fills part 2 and brings the window forward.
                    ' A window that has been closed is disposed, so it is recreated and filled as
                    ' a new part 1.
                    If frmPsmCompare Is Nothing Then
                        frmPsmCompare = New FrmProductStructureCompare()
                        frmPsmCompare.PartId1 = id
                        frmPsmCompare.PartObjectId1 = ObjectId
                        frmPsmCompare.PartVer1 = rev
                        frmPsmCompare.MdiParent = Me.MdiParent
                        frmPsmCompare.Show()
                    ElseIf frmPsmCompare.IsDisposed Then
                        frmPsmCompare = New FrmProductStructureCompare()
                        frmPsmCompare.PartId1 = id
                        frmPsmCompare.PartObjectId1 = ObjectId
                        frmPsmCompare.PartVer1 = rev
                        frmPsmCompare.MdiParent = Me.MdiParent
                        frmPsmCompare.Show()
                    Else
                        frmPsmCompare.PartId2 = id
                        frmPsmCompare.PartObjectId2 = ObjectId
                        frmPsmCompare.PartVer2 = rev
                        ' The combo text is the code and revision joined by two underscores, for
                        ' example P100__2.
                        frmPsmCompare.cboCompareOrder.Items.Add(ObjectId & "__" & rev)
                        frmPsmCompare.cboCompareOrder.Tag = id '选中此项时比较窗口从 Tag 读回第二个零件
                        frmPsmCompare.cboCompareOrder.Text = ObjectId & "__" & rev
                        frmPsmCompare.Activate()
                    End If

                Else
                    UilDocCommFunc.DocCompare(objectClassId, id, rev.ToString, Me.MdiParent)
                End If
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), vbInformation)
                Exit Sub
            End If


        End If
    End Sub
    '物料清单定义
    Private Sub ToolStripMenuItemRelate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRelate.Click
        ' Collects the selected nodes as 12-element string arrays and passes them to the
        ' bill-of-materials receiver.
        Dim partInfo As String()
        '物料清单定义
        Dim subPartClcts As New Collection
        Dim curentN As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Outside PartDoc mode attachments are skipped; in PartDoc mode only attachments are
        ' taken. The two modes fill the array positions from different columns, and some positions
        ' are left empty, so receivers must read by position with the mode in mind.
        If m_queryObjectType <> "PartDoc" Then
            For Each curentN In currentTreeList.Selection
                If curentN.Tag.ToString = AttachmentTag Then
                    Continue For
                End If
                ' ReDim without Preserve creates a new array on each pass. The Collection keeps a
                ' reference, so reusing one array would make every entry show the last node.
                ReDim partInfo(11)
                partInfo(0) = (curentN.Item(0)).ToString()
                partInfo(1) = (curentN.Item(1)).ToString
                partInfo(2) = (curentN.Item(3)).ToString
                partInfo(3) = (curentN.Item(keyClsId)).ToString
                partInfo(4) = (curentN.Item(4)).ToString
                partInfo(5) = (curentN.Item(8)).ToString
                partInfo(6) = (curentN.Item(2)).ToString
                partInfo(7) = (curentN.Item(5)).ToString
                partInfo(8) = (curentN.Item(6)).ToString
                partInfo(9) = (curentN.Item(7)).ToString
                partInfo(10) = (curentN.Item(keyId)).ToString

                ' The node's icon index is passed along as text in the last position.
                partInfo(11) = CStr(curentN.ImageIndex)
                subPartClcts.Add(partInfo)
            Next
        Else
            For Each curentN In currentTreeList.Selection
                If curentN.Tag.ToString = AttachmentTag Then
                    ReDim partInfo(11)
                    partInfo(0) = (curentN.Item(0)).ToString
                    partInfo(1) = (curentN.Item(1)).ToString
                    partInfo(2) = (curentN.Item(0)).ToString
                    partInfo(3) = ""
                    partInfo(4) = (curentN.Item(4)).ToString
                    partInfo(5) = (curentN.Item(5)).ToString
                    partInfo(6) = (curentN.Item(6)).ToString
                    partInfo(7) = (curentN.Item(7)).ToString
                    partInfo(8) = ""
                    partInfo(9) = (curentN.Item(9)).ToString
                    partInfo(10) = (curentN.Item(keyId)).ToString
                    partInfo(11) = CStr(curentN.ImageIndex)
                    subPartClcts.Add(partInfo)
                End If
            Next
        End If
        ' The receiver is optional; when none is set, the list is only kept in SelectObject.
        If UilPartCommFunc.AddSubPartHandler IsNot Nothing Then
            UilPartCommFunc.AddSubPartHandler.Invoke(subPartClcts)
        End If

        SelectObject = subPartClcts
        ' In model mode the window closes after the selection, so the caller reads the result from
        ' SelectObject.
        If m_showModel Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Exports the current tree list to an Excel file. The suggested name depends on the list: a
    ''' fixed name for search results, otherwise the folder name, with the tab caption added for
    ''' class tabs.
    ''' </summary>
    Private Sub DataExport()
        Dim savePath As String

        Try

            Me.Cursor = Cursors.WaitCursor
            If currentTreeList.Name = "tvlSearchResult" Then
                savePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), ResourceComm.GetResourceInfo("M_searresulist"), ResourceComm.GetResourceInfo("M_excel"), cdlFindFileSave, True)
            Else
                If currentTreeList.Name = "tvlFolder" Then
                    savePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), UilFolderCommFunc.TiTleKeyword & "【" & xNode.Text & "】" & ResourceComm.GetResourceInfo("M_ofcontlist") & ".xls", ResourceComm.GetResourceInfo("M_excel"), cdlFindFileSave, True)
                Else
                    savePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), UilFolderCommFunc.TiTleKeyword & "【" & xNode.Text & "】" & Me.TabControlListView.SelectedTab.Text & ResourceComm.GetResourceInfo("M_ofcontlist") & ".xls", ResourceComm.GetResourceInfo("M_excel"), cdlFindFileSave, True)
                End If
            End If
            ' An empty path means the save dialog was cancelled, so nothing is written or logged.
            If savePath <> "" Then
                UilCommFunc.InputTreeListToExcel(savePath, currentTreeList, True)
                ' Each export is logged against the current folder id and the current user.
                Call BrlCommFunc.SaveToLog(CStr(curFolderId), CStr(curFolderId), " 数据目录", Define.g_PdmSystem.CurUser, "数据目录对象导出", True, "")
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is restored in both paths, so a failed export does not leave the wait
            ' cursor showing.
            Me.Cursor = Cursors.Default
            MsgBox(ResourceComm.GetResourceInfo("M_dataexperror") & Err.Description, vbInformation)
        End Try
    End Sub

    ''' <summary>
    ''' The folder export and search export menu items share one handler; which list is exported
    ''' depends on currentTreeList.
    ''' </summary>
    Private Sub ToolStripMenuItemFolderExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemFolderExport.Click, ToolStripMenuItemSearchExport.Click
        DataExport()
    End Sub

#End Region

End Class

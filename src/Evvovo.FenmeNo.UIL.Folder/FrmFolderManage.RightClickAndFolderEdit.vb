' Builds the right-click context menu for the object tree lists and handles creating, editing and
' deleting folders in the folder tree. TreelistMouseUp decides which ContextMenuStripObj entries
' are visible from the clicked node's class id, image index, checked-out user and tag, then shows
' either that menu or ContextMenuStripRelate depending on m_isQueryFolder. The folder commands
' read the selected tvFolder node, whose Name is "folder_" followed by the numeric folder id. They
' load or create a PdmDocFactories object, let FrmFolderProperty edit it, then store it through
' pdmFolder and update the tree node. The handlers share form state such as currentTreeList,
' curFolderId, strCopyLV and the menu items themselves.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl

Partial Public Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region " Windows Form Designer generated code "

#End Region

#Region "鼠标右键事件"

    ''' <summary>
    ''' Runs on mouse-up over any of the object tree lists. Later blocks override visibility set by
    ''' earlier ones, so moving a block changes which entries end up shown.
    ''' </summary>
    Private Sub TreelistMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim buttons As MouseEventArgs = CType(e, MouseEventArgs)
        Dim keyVal As String
        Dim strState As String
        Dim flgHasAuthoCheckOut As Boolean = False
        Dim isFromTree As Boolean

        ' Mouse-up ends drag tracking, and node dragging is re-enabled on every list except
        ' tvlSearchResult. This happens before the button check, so a left-button release also
        ' restores it.
        isMouseDown = False
        currentTreeList = CType(sender, TreeList)

        If currentTreeList.Name <> "tvlSearchResult" Then
            currentTreeList.OptionsBehavior.DragNodes = True
        End If

        If buttons.Button <> MouseButtons.Right Then
            Exit Sub
        End If

        ' Called before any visibility change, so the settings below are applied on top of
        ' whatever it sets.
        InitMenuItemObj()
        ' isFromTree is True for every list other than tvlFolder. When it is True, the
        ' new-document, new-part, relate and import entries are hidden further down.
        If currentTreeList.Name <> "tvlFolder" Then
            isFromTree = True
        End If

        Dim hInfo As TreeListHitInfo
        Dim selectedNode As TreeListNode = Nothing
        Dim selectedColumn As DevExpress.XtraTreeList.Columns.TreeListColumn

        ' CalcHitInfo maps the click point to a node and column. A click on empty space leaves
        ' selectedNode as Nothing.
        hInfo = currentTreeList.CalcHitInfo(buttons.Location)
        If Not hInfo Is Nothing Then
            selectedNode = hInfo.Node
        End If

        If Not m_isQueryFolder Then
            ' With no node hit, every object-specific command and its separators are hidden. Only
            ' the entries decided further down, such as export and new, can still appear.
            If selectedNode Is Nothing Then
                ToolStripMenuItemObjStructure.Visible = False
                ToolStripMenuItemObjOpen.Visible = False
                ToolStripMenuItemObjCompareView.Visible = False
                ToolStripMenuItemObjDownload.Visible = False
                ToolStripMenuItemObjView.Visible = False
                ToolStripMenuItemObjViewWithPlug.Visible = False
                ToolStripMenuItemObjPrint.Visible = False
                ToolStripMenuItemObjUsed.Visible = False
                ToolStripMenuItemObjVersion.Visible = False
                ToolStripMenuItemObjCompare.Visible = False
                ToolStripMenuItemObjSysDoc.Visible = False
                ToolStripMenuItemObjWkf.Visible = False

                ToolStripMenuItemObjPutin.Visible = False
                ToolStripMenuItemObjCheckin.Visible = False
                ToolStripMenuItemObjUndo.Visible = False
                ToolStripMenuItemObjCheckout.Visible = False
                ToolStripMenuItemObjDel.Visible = False
                ToolStripMenuItemPublicDoc.Visible = False
                ToolStripMenuItemCopy.Visible = False
                ToolStripMenuItemCopyPart.Visible = False
                ToolStripMenuItemOpenFolder2.Visible = False

                ToolStripMenuItemSep1.Visible = False
                ToolStripMenuItemSep3.Visible = False
                ToolStripMenuItemSep6.Visible = False
                ToolStripMenuItemSep8.Visible = False

            Else
                ' In the search result list, a non-attachment node's Tag starts with the folder id
                ' before the first "<$$>". For example, a tag "15<$$>x" sets curFolderId to 15,
                ' which the new-menu lookup below then uses.
                If currentTreeList.Name = "tvlSearchResult" And CStr(selectedNode.Tag) <> AttachmentTag Then
                    curFolderId = CInt(Split(CStr(selectedNode.Tag), "<$$>")(0))
                    ToolStripMenuItemOpenFolder2.Visible = True
                Else
                    ToolStripMenuItemOpenFolder2.Visible = False
                End If

                ' The class-id column decides the object kind. Folders and product folders get
                ' every object command hidden, and the sub exits without showing any menu;
                ' anything else is treated as a part or a document.
                strState = selectedNode(keyClsId).ToString
                If strState = "ProductFolder" Or strState = "Folder" Then
                    ToolStripMenuItemObjStructure.Visible = False
                    ToolStripMenuItemObjOpen.Visible = False
                    ToolStripMenuItemObjCompareView.Visible = False
                    ToolStripMenuItemObjDownload.Visible = False
                    ToolStripMenuItemObjView.Visible = False
                    ToolStripMenuItemObjViewWithPlug.Visible = False
                    ToolStripMenuItemObjPrint.Visible = False
                    ToolStripMenuItemObjUsed.Visible = False
                    ToolStripMenuItemObjVersion.Visible = False
                    ToolStripMenuItemObjCompare.Visible = False
                    ToolStripMenuItemObjSysDoc.Visible = False
                    ToolStripMenuItemObjWkf.Visible = False

                    ToolStripMenuItemObjPutin.Visible = False
                    ToolStripMenuItemObjCheckin.Visible = False
                    ToolStripMenuItemObjUndo.Visible = False
                    ToolStripMenuItemObjCheckout.Visible = False
                    ToolStripMenuItemObjDel.Visible = False
                    ToolStripMenuItemPublicDoc.Visible = False
                    ToolStripMenuItemCopy.Visible = False
                    ToolStripMenuItemCopyPart.Visible = False
                    ToolStripMenuItemOpenFolder2.Visible = False

                    ToolStripMenuItemSep1.Visible = False
                    ToolStripMenuItemSep3.Visible = False
                    ToolStripMenuItemSep6.Visible = False
                    ToolStripMenuItemSep8.Visible = False
                    Exit Sub
                Else
                    ToolStripMenuItemObjOpen.Visible = True
                    ' The where-used entry follows the global part feature switch.
                    If Define.g_FunctionConfig.HasPart Then
                        ToolStripMenuItemObjUsed.Visible = True
                    Else
                        ToolStripMenuItemObjUsed.Visible = False
                    End If
                    ToolStripMenuItemObjVersion.Visible = True
                    ToolStripMenuItemObjCompare.Visible = True
                    ToolStripMenuItemObjWkf.Visible = True

                    ToolStripMenuItemObjDel.Visible = True
                    ToolStripMenuItemCopy.Visible = True

                    ToolStripMenuItemSep1.Visible = True
                    ToolStripMenuItemSep6.Visible = True
                    ToolStripMenuItemSep3.Visible = True
                    ToolStripMenuItemSep8.Visible = True

                    ' Parts get structure and copy-part, and compare is relabelled as a structure
                    ' compare. Download and view appear only when the node image is one of the
                    ' part-with-document images.
                    If LCase(strState) = "partmaster" Then
                        ToolStripMenuItemObjStructure.Visible = True

                        If selectedNode.ImageIndex = imageIndexPartWithDoc _
                            Or selectedNode.ImageIndex = imageIndexPartWithDocCheck Then
                            ToolStripMenuItemObjDownload.Visible = True
                            ToolStripMenuItemObjView.Visible = True
                            ToolStripMenuItemObjViewWithPlug.Visible = False
                            ToolStripMenuItemObjPrint.Visible = False
                        Else
                            ToolStripMenuItemObjDownload.Visible = False
                            ToolStripMenuItemObjView.Visible = False
                            ToolStripMenuItemObjViewWithPlug.Visible = False
                            ToolStripMenuItemObjPrint.Visible = False
                        End If

                        ToolStripMenuItemCopyPart.Visible = True
                        ToolStripMenuItemObjSysDoc.Visible = False
                        ToolStripMenuItemObjCompareView.Visible = False
                        ToolStripMenuItemObjCompare.Text = ResourceComm.GetResourceInfo("M_strucompare")
                    Else
                        ToolStripMenuItemObjStructure.Visible = False
                        ToolStripMenuItemCopyPart.Visible = False
                        ToolStripMenuItemObjSysDoc.Visible = True
                        Dim type As Integer
                        ' GetTypeAttr returns a bit mask for the document type. If any of bits 64,
                        ' 4 or 32 is set, download, view, view-with-plug and print are hidden;
                        ' otherwise download and view are shown. For example, 68 has bits 64 and 4
                        ' and hides them, while 8 shows them.
                        type = Define.g_DocType.GetTypeAttr(strState)
                        If (type And 64) = 64 Or (type And 4) = 4 Or (type And 32) = 32 Then
                            ToolStripMenuItemObjCompareView.Visible = False '版本比较怪怪的，先屏蔽掉
                            ToolStripMenuItemObjDownload.Visible = False
                            ToolStripMenuItemObjView.Visible = False
                            ToolStripMenuItemObjViewWithPlug.Visible = False
                            ToolStripMenuItemObjPrint.Visible = False
                        Else
                            ToolStripMenuItemObjDownload.Visible = True
                            ToolStripMenuItemObjView.Visible = True
                        End If
                        ' Column 1 is read as an integer count. For example, 1 hides compare,
                        ' while 3 shows it with the version-compare caption in place of the
                        ' structure caption.
                        If CInt(selectedNode(1)) > 1 Then '大于1个版本，才可以比较
                            ToolStripMenuItemObjCompare.Visible = True
                            ToolStripMenuItemObjCompare.Text = ResourceComm.GetResourceInfo("C_versioncomp")
                        Else
                            ToolStripMenuItemObjCompare.Visible = False
                        End If
                    End If

                    ' Put-in follows the form-level m_IsMnuPrjObjVisible flag.
                    ToolStripMenuItemObjPutin.Visible = m_IsMnuPrjObjVisible

                    ' strState is reused for column 7, the user holding the object, and compared
                    ' case-insensitively with the current user. The holder gets check-in and undo.
                    ' Either outcome that grants an action sets flgHasAuthoCheckOut, which later
                    ' decides Sep3.
                    strState = selectedNode(7).ToString()

                    If LCase(Define.g_PdmSystem.CurUser) = LCase(strState) Then
                        ToolStripMenuItemObjCheckin.Visible = True
                        ToolStripMenuItemObjUndo.Visible = True
                        flgHasAuthoCheckOut = True
                    Else
                        ToolStripMenuItemObjCheckin.Visible = False
                        ToolStripMenuItemObjUndo.Visible = False
                    End If

                    ' An empty holder enables check-out and delete. Any holder hides delete,
                    ' overriding the delete visibility set earlier in this branch.
                    If strState = "" Then
                        ToolStripMenuItemObjCheckout.Visible = True
                        ToolStripMenuItemObjDel.Visible = True
                        flgHasAuthoCheckOut = True
                    Else
                        ToolStripMenuItemObjCheckout.Visible = False
                        ToolStripMenuItemObjDel.Visible = False
                    End If

                    ' Publish is tied to the exact imageIndexPartWithDoc image; the checked
                    ' variant imageIndexPartWithDocCheck does not qualify.
                    If selectedNode.ImageIndex = imageIndexPartWithDoc Then
                        ToolStripMenuItemPublicDoc.Visible = True
                    Else
                        ToolStripMenuItemPublicDoc.Visible = False
                    End If

                    '如果ImageIndex在18和23之间, 表示树节点是检入文档或检入零件柜
                    If selectedNode.ImageIndex >= imageIndexPartWithDocST And selectedNode.ImageIndex <= imageIndexDocCheckST Then
                        ' For images in the imageIndexPartWithDocST to imageIndexDocCheckST range,
                        ' open-folder and delete are forced on. History, workflow, download and
                        ' check-in/out commands are forced off, and flgHasAuthoCheckOut is forced
                        ' True.
                        ToolStripMenuItemObjUsed.Visible = False
                        ToolStripMenuItemObjVersion.Visible = False
                        ToolStripMenuItemObjCompare.Visible = False
                        ToolStripMenuItemObjWkf.Visible = False
                        ToolStripMenuItemSep6.Visible = False
                        ToolStripMenuItemCopyPart.Visible = False
                        ToolStripMenuItemObjSysDoc.Visible = False

                        ToolStripMenuItemObjDownload.Visible = False
                        ToolStripMenuItemObjCompare.Visible = False
                        ToolStripMenuItemObjCheckin.Visible = False
                        ToolStripMenuItemObjUndo.Visible = False
                        ToolStripMenuItemObjCheckout.Visible = False
                        ToolStripMenuItemOpenFolder2.Visible = True
                        ToolStripMenuItemObjDel.Visible = True
                        ToolStripMenuItemPublicDoc.Visible = False

                        flgHasAuthoCheckOut = True
                    End If

                    ' Attachment nodes, marked by AttachmentTag, override everything above. The
                    ' object commands, new, relate, import and export are hidden and
                    ' flgHasAuthoCheckOut is cleared. Export and Sep9 are then set again just
                    ' below from the node count.
                    If CStr(selectedNode.Tag) = AttachmentTag Then
                        ToolStripMenuItemObjStructure.Visible = False
                        ToolStripMenuItemObjOpen.Visible = False
                        ToolStripMenuItemObjCompareView.Visible = False
                        ToolStripMenuItemObjUsed.Visible = False
                        ToolStripMenuItemObjSysDoc.Visible = False
                        ToolStripMenuItemObjWkf.Visible = False
                        ToolStripMenuItemObjPutin.Visible = False
                        ToolStripMenuItemObjRelate.Visible = False
                        ToolStripMenuItemNewpart.Visible = False
                        ToolStripMenuItemNewdoc.Visible = False
                        ToolStripMenuItemObjImport.Visible = False
                        ToolStripMenuItemObjCheckin.Visible = False
                        ToolStripMenuItemObjCheckout.Visible = False
                        ToolStripMenuItemObjUndo.Visible = False
                        ToolStripMenuItemObjDel.Visible = False
                        ToolStripMenuItemPublicDoc.Visible = False
                        ToolStripMenuItemCopyPart.Visible = False
                        ToolStripMenuItemCopy.Visible = False
                        ToolStripMenuItemOpenFolder2.Visible = False
                        ToolStripMenuItemFolderExport.Visible = False

                        ToolStripMenuItemSep1.Visible = False
                        ToolStripMenuItemSep9.Visible = False
                        ToolStripMenuItemSep3.Visible = False
                        ToolStripMenuItemSep7.Visible = False

                        flgHasAuthoCheckOut = False
                    End If

                End If
            End If

            ' Export and Sep9 depend only on whether the list has any root nodes, regardless of
            ' what was clicked.
            If currentTreeList.Nodes.Count > 0 Then
                ToolStripMenuItemFolderExport.Visible = True
                ToolStripMenuItemSep9.Visible = True
            Else
                ToolStripMenuItemFolderExport.Visible = False
                ToolStripMenuItemSep9.Visible = False
            End If

            ' Sep3 is decided here from flgHasAuthoCheckOut, overriding every earlier Sep3
            ' setting.
            ToolStripMenuItemSep3.Visible = flgHasAuthoCheckOut

            ' The copy entry copies the clicked cell: its value is kept in strCopyLV and the
            ' caption names the column. Without both a column and a node, the entry is hidden.
            selectedColumn = hInfo.Column
            If Not selectedColumn Is Nothing AndAlso Not selectedNode Is Nothing Then
                keyVal = selectedNode(selectedColumn.Name).ToString
                strCopyLV = keyVal
                ToolStripMenuItemCopy.Text = ResourceComm.GetResourceInfo("C_copy") & selectedColumn.Caption
            Else
                ToolStripMenuItemCopy.Visible = False
            End If

            '允许在树型结构中新建文档和零件
            If Not isFromTree Then
                ' The new submenus are rebuilt for curFolderId from the folder's allowed types,
                ' "doc" for documents and "PartMaster" for parts. Their clicks are routed to
                ' ToolStripMenuItemNew_Click and NewPartEvent.
                Dim colDocType As Collection
                Dim objFolderDocType As New FolderDocType

                '新建文档
                colDocType = objFolderDocType.GetFolderType(curFolderId, "doc")
                Call UilDocCommFunc.AddFolderDocMenu(Me.ToolStripMenuItemNewdoc, "", AddressOf Me.ToolStripMenuItemNew_Click, colDocType)

                '新建零件
                If Define.g_FunctionConfig.HasPart Then
                    colDocType = objFolderDocType.GetFolderType(curFolderId, "PartMaster")
                    Call UilPartCommFunc.AddPartClassMenu(Me.ToolStripMenuItemNewpart, AddressOf Me.NewPartEvent, "", colDocType)
                Else
                    ToolStripMenuItemNewpart.Visible = False
                End If

                ' Each submenu stays visible only if it ended up with at least one item, so no
                ' empty submenu appears. This check also sets the part entry's final visibility
                ' after the HasPart test.
                If ToolStripMenuItemNewpart.DropDownItems.Count = 0 Then
                    ToolStripMenuItemNewpart.Visible = False
                Else
                    ToolStripMenuItemNewpart.Visible = True
                End If

                If ToolStripMenuItemNewdoc.DropDownItems.Count = 0 Then
                    ToolStripMenuItemNewdoc.Visible = False
                Else
                    ToolStripMenuItemNewdoc.Visible = True
                End If
            Else
                ToolStripMenuItemNewpart.Visible = False
                ToolStripMenuItemNewdoc.Visible = False
            End If

            ' Relate and import are offered only from tvlFolder. Other lists also lose publish,
            ' copy-part, Sep1 and Sep9.
            If Not isFromTree Then
                ToolStripMenuItemObjRelate.Visible = True
                ToolStripMenuItemObjImport.Visible = True
            Else
                ToolStripMenuItemPublicDoc.Visible = False
                ToolStripMenuItemCopyPart.Visible = False
                ToolStripMenuItemObjRelate.Visible = False
                ToolStripMenuItemObjImport.Visible = False
                ToolStripMenuItemSep1.Visible = False
                ToolStripMenuItemSep9.Visible = False
            End If
            ' The menu opens at the click point in the list's own coordinates.
            ContextMenuStripObj.Show(currentTreeList, buttons.Location)
        Else
            ' For a query folder none of the object logic applies, and the relate menu opens only
            ' when a node was hit.
            If Not selectedNode Is Nothing Then
                ContextMenuStripRelate.Show(currentTreeList, buttons.Location)
            End If
        End If

    End Sub

#End Region

#Region "新建、修改、删除文件夹"

    '新建文件夹
    Private Sub ToolStripMenuItemNewFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNewFolder.Click
        ' Zero makes CreateFolder create a plain folder rather than a product folder.
        CreateFolder(0)
    End Sub

    ''' <summary>
    ''' Creates a child of the selected tvFolder node, so a node must be selected. folderType 0
    ''' makes a plain folder; any other value n makes a product folder with class id
    ''' "ProductFolder__n", so 3 gives "ProductFolder__3".
    ''' </summary>
    Private Sub CreateFolder(ByVal folderType As Integer)
        Dim selectedNod As TreeNode
        Dim txt As String     '文件夹名称
        Dim strInfo As String  '所选中的文件夹右键的文件夹标标签
        Dim NodName As String
        Dim superid As Integer
        Dim id As Integer
        Dim childnod As TreeNode

        selectedNod = tvFolder.SelectedNode
        NodName = selectedNod.Name
        ' Node names are "folder_" plus the id, so reading from the eighth character yields the
        ' id; for example, "folder_42" gives 42.
        superid = CInt(Mid(NodName, 8))
        strInfo = CStr(selectedNod.Tag)

        ' Non-managers need right 64 on the parent folder. Without it, a message is shown and
        ' nothing is created.
        If Not m_IsManager And Not UilCommFunc.IsHasRight(superid, 64) Then
            MsgBox(ResourceComm.GetResourceInfo("M_notcreate") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_authoopinval"), _
            MsgBoxStyle.Information)
            Exit Sub
        End If

        Try
            Dim docFactory As New PdmDocFactories
            Dim title As String

            If folderType = 0 Then
                docFactory.ClsId = "Folder"
                docFactory.ClassName = UilFolderCommFunc.TiTleKeyword
                title = ResourceComm.GetResourceInfo("C_New") & UilFolderCommFunc.TiTleKeyword
            Else
                docFactory.ClsId = "ProductFolder__" & CStr(folderType)
                docFactory.ClassName = ResourceComm.GetResourceInfo("M_product")
                title = ResourceComm.GetResourceInfo("C_New") & ResourceComm.GetResourceInfo("M_product")
            End If

            ' The class is initialised and a new object created before any field is set. Create
            ' time and creator are filled in and frozen before the dialog receives the object.
            docFactory.ClassprosInitialize("")
            docFactory.NewObj()
            docFactory("Create_Time").Value = DelCommFunc.DatNow()
            docFactory("Create_Time").Frozen()
            docFactory("creator").Value = Define.g_PdmSystem.CurUser
            docFactory("creator").Frozen()

            Using FormFolderProp As New FrmFolderProperty
                With FormFolderProp
                    .Text = title
                    .operate = PDMGlobal.OpType.opnew
                    .CurOBJ = docFactory
                    .SuperId = superid.ToString
                End With

                ' Only OK stores anything. The name is read back from the edited object, and
                ' pdmFolder.CreateFolder stores it under superid with the parent's tag info and
                ' the dialog's inherit-rights choice, returning the new id.
                If FormFolderProp.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    txt = CStr(docFactory("folder_name").Value)
                    id = pdmFolder.CreateFolder(txt, superid, folderType, strInfo, FormFolderProp.IsInheritObjectRight, docFactory)

                    Dim isSynchronization As Boolean
                    isSynchronization = Define.g_PdmSystem.IsFTPAutomaticSynchronization

                    If folderType = 0 Then
                        ' The new node's name follows the "folder_" plus id pattern, so later
                        ' Mid(..., 8) parsing works. Plain folders copy the parent's tag string,
                        ' while product folders store the new id as their tag.
                        childnod = selectedNod.Nodes.Add("folder_" & CStr(id), txt, 8, 7)
                        childnod.Tag = strInfo
                        MsgBox(ResourceComm.GetResourceInfo("C_New") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
                    Else
                        childnod = selectedNod.Nodes.Add("folder_" & CStr(id), txt, imageIndexProductFolder, imageIndexProductFolder)
                        childnod.Tag = id
                        MsgBox(ResourceComm.GetResourceInfo("M_newprosucc"), MsgBoxStyle.Information)
                    End If

                    ' UilCommFunc.colRight is reassigned from the global folder-right collection
                    ' once the folder exists.
                    UilCommFunc.colRight = Define.g_RightClass.ColFolderRight

                    ' The creation is logged with the new id as the object key and the folder name
                    ' as its label.
                    BrlCommFunc.SaveToLog(id.ToString, txt, UilFolderCommFunc.TiTleKeyword, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_New") & UilFolderCommFunc.TiTleKeyword & "：" & CStr(id), True, "")
                End If
            End Using

        Catch ex As Exception
            ' Any failure, from the factory or from the store call, is reported with its message.
            ' The node is added only after CreateFolder returns, so a failed store leaves the tree
            ' unchanged.
            MsgBox(ResourceComm.GetResourceInfo("C_New") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_ErrErrReason") & ex.Message)
        End Try
    End Sub

    '重命名目录'
    Private Sub ToolStripMenuItemRenameFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRenameFolder.Click
        Dim strIDName As String
        Dim id As Integer
        Dim folderType As Integer

        ' The folder type is looked up by id, so the edit loads the matching class: plain folder
        ' or product folder.
        strIDName = tvFolder.SelectedNode.Name
        id = CInt(Mid(strIDName, 8))
        folderType = (New PDMFolder).GetFolderType(id)

        Call ModifyFolderProperty(folderType)
    End Sub

    ''' <summary>
    ''' Opens the selected folder's properties, editable when allowed and read-only otherwise. The
    ''' parent node supplies supid, so the selected node needs a parent.
    ''' </summary>
    Private Sub ModifyFolderProperty(ByVal folderType As Integer)
        Dim id As Integer             '文件夹主键
        Dim result As Boolean = True
        Dim strIDName As String       '树节点的索引值
        Dim supid As Integer

        strIDName = tvFolder.SelectedNode.Name
        id = CInt(Mid(strIDName, 8))   '返回目录的主键值

        strIDName = tvFolder.SelectedNode.Parent.Name
        supid = CInt(Mid(strIDName, 8))

        ' A non-manager lacking right 512 is not stopped here. Instead, result False switches the
        ' dialog to view mode and prevents saving.
        If Not m_IsManager And Not UilCommFunc.IsHasRight(id, 512) Then
            MsgBox(ResourceComm.GetResourceInfo("M_notupdate") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_autholookover"), MsgBoxStyle.Information)
            result = False
        End If

        Try

            Dim docFactory As PdmDocFactories
            Dim strTypename As String

            docFactory = New PdmDocFactories

            If folderType = 0 Then
                docFactory.ClsId = "Folder"
            Else
                docFactory.ClsId = "ProductFolder__" & CStr(folderType)
            End If

            docFactory.ClassprosInitialize("")
            ' The existing record is loaded by folder_id. ClsName then supplies the type name for
            ' the dialog title, and the create time and creator are frozen before the dialog sees
            ' them.
            docFactory.GetObjWhere("folder_id=" & CStr(id), False)

            strTypename = docFactory.ClsName

            docFactory("create_time").Frozen()
            docFactory("creator").Frozen()

            Using FormFolderProp As New FrmFolderProperty
                FormFolderProp.CurOBJ = docFactory
                FormFolderProp.SuperId = supid.ToString
                FormFolderProp.SelectedNodeName = tvFolder.SelectedNode.Text

                If result = True Then
                    FormFolderProp.operate = PDMGlobal.OpType.opedit
                    FormFolderProp.Text = ResourceComm.GetResourceInfo("C_update") & strTypename
                Else
                    FormFolderProp.operate = PDMGlobal.OpType.oplook
                    FormFolderProp.Text = ResourceComm.GetResourceInfo("C_lookover") & strTypename
                End If

                Dim isSynchronization As Boolean

                ' The dialog is shown in both modes, but changes are stored only when it returns
                ' OK and result is True. After ModifyFolder, the node text is refreshed from
                ' folder_name; an exception leaves the text unchanged.
                If FormFolderProp.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK And result = True Then
                    pdmFolder.ModifyFolder(id, docFactory)
                    isSynchronization = Define.g_PdmSystem.IsFTPAutomaticSynchronization
                    tvFolder.SelectedNode.Text = CStr(docFactory("folder_name").Value)
                End If
            End Using

        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_upddirproerr") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '删除目录'
    Private Sub ToolStripMenuItemDeleteFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDeleteFolder.Click
        DeleteFolder()
    End Sub

#End Region

End Class

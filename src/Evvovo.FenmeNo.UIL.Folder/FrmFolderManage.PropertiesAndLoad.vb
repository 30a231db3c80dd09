' Hosts the folder-management form's configuration properties, its text loading and its tree
' setup, and saves column layouts on close. FolderType and FolderName have to be set before the
' form loads, because Load calls InitText and then RefreshWin, which reads them. RefreshWin looks
' up the root folder, fills tvFolder through BaseRefreshFolderTree, builds the new-product menu
' and resolves the folder display setting. Selecting a node in tvFolder fills the content list for
' that folder, sets curFolderId and records which tree lists FormClosing saves. FormClosing then
' stores their column settings, stops the full-text search and, for non-query folders, clears the
' shared delegates.
#Region "Imports"

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.UIL.Document.UilDocumentCommFunc
Imports Evvovo.FenmeNo.UIL.Part.UilPartCommFunc
Imports Evvovo.FenmeNo.UIL.View.UilViewCommFunc
Imports Evvovo.FenmeNo.UIL.Order.UilOrderCommFunc
Imports Evvovo.FenmeNo.UIL.WorkFlow.UilWorkFlowCommFunc
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.DataImportExport
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define

#End Region

Partial Public Class FrmFolderManage
    Inherits FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' RefreshWin reads this value to choose the title (0 to 3) and passes it to PDMFolder and
    ''' BaseRefreshFolderTree. For any other value the title stays as InitText set it from
    ''' "T_folder".
    ''' </summary>
    Public Property FolderType() As Integer
        Get
            FolderType = m_FolderType
        End Get
        Set(ByVal Value As Integer)
            m_FolderType = Value
        End Set
    End Property
    ''' <summary>
    ''' RefreshWin passes this name to GetRootFolderId to find the root, uses it as the root node's
    ''' text and appends it to the title for folder types 1 and 3.
    ''' </summary>
    Public Property FolderName() As String
        Get
            FolderName = m_FolderName
        End Get
        Set(ByVal Value As String)
            m_FolderName = Value
        End Set
    End Property
    Public WriteOnly Property IsMnuPrjObjVisible() As Boolean
        Set(ByVal Value As Boolean)
            m_IsMnuPrjObjVisible = Value
        End Set
    End Property

    Public WriteOnly Property IsManager() As Boolean
        Set(ByVal Value As Boolean)
            m_IsManager = Value
        End Set
    End Property

    ''' <summary>
    ''' Only FormClosing reads this flag. When it is True, the four refresh and update delegates are
    ''' left as they are on close.
    ''' </summary>
    Public WriteOnly Property IsQueryFolder() As Boolean
        Set(ByVal Value As Boolean)
            m_isQueryFolder = Value
        End Set
    End Property
    Public Property QueryObjectType() As String
        Get
            QueryObjectType = m_queryObjectType
        End Get
        Set(ByVal Value As String)
            m_queryObjectType = Value
        End Set
    End Property

    Public WriteOnly Property ShowModel() As Boolean
        Set(ByVal Value As Boolean)
            m_showModel = Value
        End Set
    End Property

    Public Property IsCalledByIntegration() As Boolean
        Get
            IsCalledByIntegration = m_isCalledByIntegration
        End Get
        Set(ByVal value As Boolean)
            m_isCalledByIntegration = value
        End Set
    End Property

    ''' <summary>
    ''' 关闭时回存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmFolderManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The Collection is 1-based, so the loop runs from 1 to Count. needDealListView is created
        ' in tvFolder_AfterSelect and holds the control names "tvlFolder" and "tvlSearchResult".
        For i As Integer = 1 To needDealListView.Count
            ' Find with searchAllChildren set to True also returns controls nested inside tabs and
            ' panels. An empty result gives UBound of -1, so the inner loop does not run.
            Dim ctls() As Control = Me.Controls.Find(needDealListView.Item(i), True)
            For j As Integer = 0 To UBound(ctls)
                If TypeOf ctls(j) Is DevExpress.XtraTreeList.TreeList Then
                    Dim tvl As DevExpress.XtraTreeList.TreeList = ctls(j)
                    ' The storage key is the form name plus the tree name, so the same tree list
                    ' in two different forms keeps separate column layouts.
                    TreeListSaveColumnSetting(tvl, Me.Name & tvl.Name)
                End If
            Next
        Next
        ' Stops any full-text search running on pdmFolder, so it does not continue after the form
        ' has closed.
        pdmFolder.StopFullTxtSearch()
        If Not m_isQueryFolder Then
            delegateRefreshFolder = Nothing
            delegateRefreshFolderTree = Nothing
            delegateUpdateStatusInFolder = Nothing
            delegateDeleteObjectFromFolder = Nothing
        End If

    End Sub

    ''' <summary>
    ''' 鼠标上下文菜单
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmFolderManage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' InitText runs first because RefreshWin then overwrites Me.Text for folder types 0 to 3.
        ' The DoEvents calls let the form repaint between these slow steps.
        InitText()
        Application.DoEvents()
        RefreshWin()
        Application.DoEvents()
        ' tvlFolder and tvlSearchResult share one handler for each event, so the handlers have to
        ' work out which tree list they serve from the sender. Only tvlFolder accepts drops.
        AddHandler tvlFolder.MouseUp, AddressOf TreelistMouseUp
        AddHandler tvlSearchResult.MouseUp, AddressOf TreelistMouseUp
        AddHandler tvlFolder.DoubleClick, AddressOf TreelistDoubleClick
        AddHandler tvlSearchResult.DoubleClick, AddressOf TreelistDoubleClick
        AddHandler tvlFolder.BeforeExpand, AddressOf TreeListObject_BeforeExpand
        AddHandler tvlSearchResult.BeforeExpand, AddressOf TreeListObject_BeforeExpand
        AddHandler tvlFolder.MouseDown, AddressOf TreeListObject_MouseDown
        AddHandler tvlSearchResult.MouseDown, AddressOf TreeListObject_MouseDown
        AddHandler tvlFolder.DragDrop, AddressOf tvlFolder_DragDrop
    End Sub

    '''<summary>
    ''' 初始化所有文本（资源化） 2009-12-7
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitText()
        'Tab
        ButtonStopSearch.Text = ResourceComm.GetResourceInfo("C_stop") '停止
        cmdSearch.Text = ResourceComm.GetResourceInfo("C_search") '查找
        TabPage1.Text = ResourceComm.GetResourceInfoReplace("C_datamenutree") '目录树
        TabPage2.Text = ResourceComm.GetResourceInfo("C_exactSelect") '精确选择
        cmdOk.Text = ResourceComm.GetResourceInfo("C_select") '确定
        cmdStop.Text = ResourceComm.GetResourceInfo("C_stop") '停止

        Column1.HeaderText = ResourceComm.GetResourceInfo("C_proname") '属性名
        Column2.HeaderText = ResourceComm.GetResourceInfo("C_propertyval") '属性值
        TabPageContentListView.Text = ResourceComm.GetResourceInfo("C_contentlist") '内容明细
        TabPageSearchObject.Text = ResourceComm.GetResourceInfo("C_searchresult") '搜索结果
        'MenuStrip
        ToolStripMenuItemOpenFolder.Text = ResourceComm.GetResourceInfoReplace("C_openFolder") '打开目录
        ToolStripMenuItemSearchExport.Text = ResourceComm.GetResourceInfo("C_searesuexport") '导出搜索结果
        ToolStripMenuItemSaveFolder.Text = ResourceComm.GetResourceInfo("C_savecurrstru") '保存当前结构
        ToolStripMenuItemNewFolder.Text = ResourceComm.GetResourceInfoReplace("C_newdatamenu") '新增目录
        ToolStripMenuItemNewProduct.Text = ResourceComm.GetResourceInfo("C_newproduct") '新增产品
        ToolStripMenuItemRenameFolder.Text = ResourceComm.GetResourceInfo("C_update") '更名
        ToolStripMenuItemDeleteFolder.Text = ResourceComm.GetResourceInfo("C_delete") '删除
        ToolStripMenuItemRefresh.Text = ResourceComm.GetResourceInfo("C_refresh") '刷新
        ToolStripMenuItemCopyFolder.Text = ResourceComm.GetResourceInfo("C_copy") '复制
        ToolStripMenuItemPasteFolder.Text = ResourceComm.GetResourceInfo("C_paste") '粘贴
        ToolStripMenuItemImport.Text = ResourceComm.GetResourceInfo("C_import") '添加文件
        ToolStripMenuItemImportFile.Text = ResourceComm.GetResourceInfo("C_localfileimp") '本地文件导入
        ToolStripMenuItemImportCatch.Text = ResourceComm.GetResourceInfo("C_extraimport") '外部采集导入
        ToolStripMenuItemImportExcel.Text = ResourceComm.GetResourceInfo("C_excelimport") 'Excel导入
        ToolStripMenuItemDownload.Text = ResourceComm.GetResourceInfo("C_downloadFile") '下载文件

        ToolStripMenuItemSet.Text = ResourceComm.GetResourceInfo("M_set") '设置
        ToolStripMenuItemSetRight.Text = ResourceComm.GetResourceInfo("C_authority") '授权
        ToolStripMenuItemSetType.Text = ResourceComm.GetResourceInfo("C_objclabind") '对象分类绑定
        ToolStripMenuItemRelate.Text = ResourceComm.GetResourceInfo("C_choose") '选定
        ToolStripMenuItemObjStructure.Text = ResourceComm.GetResourceInfo("C_ProduStruc") '产品结构视图
        ToolStripMenuItemObjCompareView.Text = ResourceComm.GetResourceInfo("C_compareView") '比较视图
        ' This caption is built by joining two resource strings, "C_PlugOpen" followed by
        ' "C_view".
        ToolStripMenuItemObjViewWithPlug.Text = ResourceComm.GetResourceInfo("C_PlugOpen") + ResourceComm.GetResourceInfo("C_view") '插件打开 + 视图
        ToolStripMenuItemObjOpen.Text = ResourceComm.GetResourceInfo("C_open") '打开
        ToolStripMenuItemObjDownload.Text = ResourceComm.GetResourceInfo("C_downloadFile") '下载文件
        ToolStripMenuItemObjUsed.Text = ResourceComm.GetResourceInfo("C_usesitu") '使用情况
        ToolStripMenuItemObjVersion.Text = ResourceComm.GetResourceInfo("C_versionshow") '版本重定位
        ToolStripMenuItemObjCompare.Text = ResourceComm.GetResourceInfo("C_versioncomp") '版本比较
        ToolStripMenuItemObjSysDoc.Text = ResourceComm.GetResourceInfo("C_relateimgdoc") '图档关联
        ToolStripMenuItemObjWkf.Text = ResourceComm.GetResourceInfo("C_relflowinsten") '关联流程实例
        ToolStripMenuItemObjPutin.Text = ResourceComm.GetResourceInfo("C_deltarsubmit") '差异录入提交
        ToolStripMenuItemNewpart.Text = ResourceComm.GetResourceInfoReplace("C_newpart") '新建零部件(第二个选中含有零部件时)
        ToolStripMenuItemNewdoc.Text = ResourceComm.GetResourceInfo("C_newimgdoc") '新建图档文档
        ToolStripMenuItemObjCheckin.Text = ResourceComm.GetResourceInfo("C_checkin") '检入
        ToolStripMenuItemObjCheckout.Text = ResourceComm.GetResourceInfo("C_checkout") '检出
        ToolStripMenuItemObjUndo.Text = ResourceComm.GetResourceInfo("C_undo") '撤销
        ToolStripMenuItemObjDel.Text = ResourceComm.GetResourceInfo("C_delete") '删除
        ToolStripMenuItemCopyPart.Text = ResourceComm.GetResourceInfo("C_SimilarCreation") '相似创建
        ToolStripMenuItemCopy.Text = ResourceComm.GetResourceInfo("C_copy") '复制
        ToolStripMenuItemFolderExport.Text = ResourceComm.GetResourceInfo("C_contlistexp") '内容列表导出
        ToolStripMenuItemObjView.Text = ResourceComm.GetResourceInfo("C_view") '视图
        ToolStripMenuItemObjRelate.Text = ResourceComm.GetResourceInfo("C_relobj") '关联对象
        ToolStripMenuItemObjImport.Text = ResourceComm.GetResourceInfo("C_import") '添加文件
        ToolStripMenuItemObjImportFile.Text = ResourceComm.GetResourceInfo("C_localfileimp") '本地文件导入
        ToolStripMenuItemObjImportCatch.Text = ResourceComm.GetResourceInfo("C_extraimport") '外部采集导入
        ToolStripMenuItemObjImportExcel.Text = ResourceComm.GetResourceInfo("C_excelimport") 'Excel导入
        ToolStripMenuItemOpenFolder2.Text = ResourceComm.GetResourceInfoReplace("C_openFolder") '打开目录
        ToolStripMenuItemStructure.Text = ResourceComm.GetResourceInfoReplace("C_CorrelativePartStructure") '关联零部件及结构

        ' This is the fallback title. RefreshWin replaces it whenever m_FolderType is 0 to 3.
        Me.Text = ResourceComm.GetResourceInfo("T_folder") '目录
    End Sub

#Region "未知"
    Public Sub RefreshWin()
        ' TiTleKeyword is used as the title for folder type 0 and is also inserted into the
        ' no-permission messages in NewPartEvent and ToolStripMenuItemNew_Click.
        If g_FunctionConfig.HasSecurity Then
            TiTleKeyword = ResourceComm.GetResourceInfo("C_workmenu")  '工作目录"
        Else
            TiTleKeyword = ResourceComm.GetResourceInfo("d")  '"EPDM """
        End If

        Select Case m_FolderType
            Case 0
                Me.Text = TiTleKeyword
            Case 1
                Me.Text = ResourceComm.GetResourceInfo("C_prodfolder") & "  " & m_FolderName    '"产品目录"
            Case 2
                Me.Text = ResourceComm.GetResourceInfo("C_perfolder")    '"个人目录"
            Case 3
                Me.Text = ResourceComm.GetResourceInfo("C_ProjectFolder") & "  " & m_FolderName    '"项目目录"
        End Select

        ' A new PDMFolder is created on every call, so calling RefreshWin again rebuilds the whole
        ' view against a new instance.
        pdmFolder = New Evvovo.FenmeNo.BRL.Folder.PDMFolder
        pdmFolder.FolderType = m_FolderType

        Dim rootFolderId As Integer = pdmFolder.GetRootFolderId(m_FolderName, True)
        ' Existing nodes are removed so that a repeated refresh does not add a second root.
        If tvFolder.Nodes.Count > 0 Then
            tvFolder.Nodes.Clear()
        End If

        Me.InitTreeListColumns()
        Me.InitSearchResultColumns()
        Me.tvFolder.Sort()

        ' The node key is "folder_" followed by the id. That prefix is seven characters, so
        ' Mid(name, 8) elsewhere recovers the id: for example, "folder_42" gives "42". The closed
        ' and open icons are looked up by key in ImageList1.
        Dim xNode As TreeNode = tvFolder.Nodes.Add("folder_" & rootFolderId, m_FolderName, Me.ImageList1.Images.IndexOfKey("fclose"), Me.ImageList1.Images.IndexOfKey("fopen"))
        xNode.Tag = "" '对自己是产品的文件夹节点，第一个节点特殊处理

        ' BeginUpdate and EndUpdate stop the tree from repainting while BaseRefreshFolderTree adds
        ' nodes in bulk.
        Me.tvFolder.BeginUpdate()
        BaseRefreshFolderTree(rootFolderId, xNode, m_FolderType, ImageList1)
        Me.tvFolder.EndUpdate()

        ' Setting SelectedNode to a different node raises tvFolder_AfterSelect. That handler fills
        ' the content list for the root and creates needDealListView before curFolderId is set
        ' here as well.
        tvFolder.SelectedNode = xNode
        xNode.Expand()
        curFolderId = rootFolderId
        Me.xNode = xNode
        Me.CustomPopupDocTypeControl1.IsShowAllType = True
        Me.CustomPopupDocTypeControl1.IsAllowSelectRootNode = True
        Me.CustomPopupDocTypeControl1.InitControl()

        '新建1号零部件产品列表菜单
        Dim folderTypeL As Collection = (New Evvovo.FenmeNo.BRL.Folder.FolderType).GetFolderType(1)
        If folderTypeL.Count > 0 Then
            For Each folderType As Collection In folderTypeL
                If ToolStripMenuItemNewProduct.DropDownItems.ContainsKey(CStr(folderType.Item(1))) Then Continue For
                Dim item As System.Windows.Forms.ToolStripItem = ToolStripMenuItemNewProduct.DropDownItems.Add(CStr(folderType.Item(2)))
                item.Name = folderType.Item(1)
                AddHandler item.Click, AddressOf NewProductClick
            Next
        Else
            ToolStripMenuItemNewProduct.Visible = False
        End If

        ' A setting of "2" means folder contents are shown only to listed users. It is changed to
        ' "1" when the current user name occurs anywhere in the viewUsers string. IndexOf searches
        ' for a substring rather than a whole list entry.
        FolderObjectShowSetting = GetUserOption("system", "system", "FolderObjectShowSet")
        If FolderObjectShowSetting = "2" Then
            '控制文件夹显示
            Dim viewUsers As String = ""
            Dim modifyUsers As String = ""
            Dim bllFolder As New PDMFolder
            bllFolder.GetFolderObjectViewUsers(viewUsers, modifyUsers)
            '只有可查看的人员才自动展开
            If viewUsers <> "" Then
                If viewUsers.IndexOf(g_PdmSystem.CurUser) >= 0 Then
                    FolderObjectShowSetting = "1"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only when the user has right 1 on curFolderId. Menu items that have sub-items are
    ''' ignored, and the object type is taken from the item's Text. ToolStripMenuItemNew_Click
    ''' instead uses the item's Name and passes False. The created object is not used afterwards.
    ''' </summary>
    Private Sub NewPartEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        If (IsHasRight(curFolderId, 1)) Then
            Dim item As ToolStripMenuItem = sender
            If item.DropDownItems.Count <> 0 Then Exit Sub
            Dim part As Object = UilDataObjectCommFunc.CreateDataObject(item.Text, curFolderId, Me, True)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") & TiTleKeyword & ResourceComm.GetResourceInfo("M_newobjautho"), MsgBoxStyle.Information)   '当前文件夹下不存在相关目录、无权新建对象
            Exit Sub
        End If
    End Sub

    Private Sub ToolStripMenuItemNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (IsHasRight(curFolderId, 1)) Then
            Dim item As ToolStripMenuItem = sender
            If item.DropDownItems.Count = 0 Then
                Dim part As Object = UilDataObjectCommFunc.CreateDataObject(item.Name, curFolderId, Me, False)
            End If
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") & TiTleKeyword & ResourceComm.GetResourceInfo("M_newobjautho"), MsgBoxStyle.Information)  '当前文件夹下不存在相关目录、无权新建对象
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The id of the selected folder is taken from the node name, and FillTvl receives it directly
    ''' because curFolderId is updated only after the list has been filled. needDealListView is
    ''' rebuilt on each selection, keyed by the two Chinese labels.
    ''' </summary>
    Private Sub tvFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolder.AfterSelect
        Dim xNode As TreeNode = e.Node
        Dim aNode As New TreeNode

        Me.Cursor = Cursors.WaitCursor
        '切换tab到cLV
        Me.TabControlListView.SelectedTab = Me.TabPageContentListView
        ' Mid returns a string, which is converted implicitly to Integer. For a node named
        ' "folder_5", this gives 5.
        Dim folderId As Integer = Mid(xNode.Name, 8)
        Dim subFolder As New Collection
        For Each aNode In xNode.Nodes
            Dim k As New Collection
            k.Add(aNode.Text, "text")
            k.Add(Mid(aNode.Name, 8), "folderid")
            subFolder.Add(k)
        Next

        Application.DoEvents()

        FillTvl(folderId)

        Application.DoEvents()

        curFolderId = folderId

        needDealListView = New Collection
        needDealListView.Add("tvlFolder", "内容列表")
        needDealListView.Add("tvlSearchResult", "搜索结果")

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True when the first child of the node has empty text. A node with no children
    ''' returns False.
    ''' </summary>
    Private Function IsUnrealNode(ByVal node As TreeNode) As Boolean
        If node.Nodes.Count > 0 AndAlso node.Nodes(0).Text = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Walks up from the node to the top of the tree and adds each ancestor's id, but not the
    ''' node's own, using the id as both value and key. The nearest parent comes first. For a root
    ''' node the collection is empty; for a child of "folder_1" it holds only "1".
    ''' </summary>
    Private Function GetAllSuperID(ByVal node As TreeNode) As Collection
        Dim cTmp As New Collection
        Do While IsNothing(node.Parent) = False
            node = node.Parent
            cTmp.Add(Mid(node.Name, 8), Mid(node.Name, 8))
        Loop
        Return cTmp
    End Function

#End Region

End Class

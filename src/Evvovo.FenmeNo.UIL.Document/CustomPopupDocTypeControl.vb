' A DevExpress popup edit whose dropdown is a TreeView of document, part and product-folder types,
' from which the user picks one type. The caller sets FolderId and the flag properties, then calls
' InitControl, which rebuilds the tree and hands it to a new popup container. With IsShowAllType
' the part, document and product-folder branches are shown unfiltered; with IsShowOnlyPart only
' the part branch is shown, filtered by folder; otherwise only the document types allowed for
' FolderId are shown. Double-clicking a selectable node copies its Name into Tag, its Tag into
' ObjectType and its text into Text, then closes the popup. Each time the popup opens, it is
' widened to at least the control's width and the node matching Tag is selected again.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.User

Public Class CustomPopupDocTypeControl
    Inherits DevExpress.XtraEditors.PopupContainerEdit

    ''' <summary>
    ''' Only used for filtering when IsShowAllType is off; changing it has no effect until
    ''' InitControl runs again.
    ''' </summary>
    Private m_folderId As Integer
    Private m_isShowAllType As Boolean
    Private m_isShowOnlyPart As Boolean
    ''' <summary>
    ''' Holds the Tag of the chosen node ("doc", "PartMaster" or "ProductFolder") and stays Nothing
    ''' until a node is double-clicked.
    ''' </summary>
    Private m_objectType As String
    Private m_isAllowSelectRootNode As Boolean
    ''' <summary>
    ''' Kept so the previous container can be disposed when InitControl rebuilds and when the
    ''' control itself is disposed.
    ''' </summary>
    Private m_popupControl As DevExpress.XtraEditors.PopupContainerControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property FolderId() As Integer
        Get
            Return m_folderId
        End Get
        Set(ByVal Value As Integer)
            m_folderId = Value
        End Set
    End Property
    Public WriteOnly Property IsShowAllType() As Boolean
        Set(ByVal Value As Boolean)
            m_isShowAllType = Value
        End Set
    End Property
    Public WriteOnly Property IsShowOnlyPart() As Boolean
        Set(ByVal Value As Boolean)
            m_isShowOnlyPart = Value
        End Set
    End Property
    Public WriteOnly Property IsAllowSelectRootNode() As Boolean
        Set(ByVal Value As Boolean)
            m_isAllowSelectRootNode = Value
        End Set
    End Property
    Public ReadOnly Property ObjectType() As String
        Get
            Return m_objectType
        End Get
    End Property
    ''' <summary>
    ''' The flags are read while the tree is built, so they must be set before this call. Calling it
    ''' again rebuilds the same tree instance.
    ''' </summary>
    Public Sub InitControl()
        InitTreeView()
        Dim popupControl As DevExpress.XtraEditors.PopupContainerControl
        popupControl = New DevExpress.XtraEditors.PopupContainerControl
        popupControl.Controls.Add(docTreeView)
        Me.Properties.PopupControl = popupControl
        ' The old container is disposed only after the tree has been added to the new one. Adding
        ' the tree moves it out of the old container, so the tree is not disposed along with it.
        If m_popupControl IsNot Nothing Then
            m_popupControl.Dispose()
        End If
        m_popupControl = popupControl
    End Sub

    Private Sub CustomPopupDocTypeControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If m_popupControl IsNot Nothing Then
            m_popupControl.Dispose()
            m_popupControl = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Counts only the top-level nodes.
    ''' </summary>
    Public Function GetNodeCount() As Integer
        Return docTreeView.Nodes.Count
    End Function
    Private WithEvents docTreeView As New TreeView

    '初始化树状列表
    Private Sub InitTreeView()
        docTreeView.Dock = DockStyle.Fill
        ' Clearing first stops repeated InitControl calls from adding duplicate nodes.
        docTreeView.Nodes.Clear()

        '是否显示所有的类型
        If m_isShowAllType Then
            '装载零件类型
            LoadPartClass()

            ' The node keys "doc", "ProductFolder" and "partrevision" become the control's Tag
            ' when a root node is chosen.
            Dim docNode As TreeNode = docTreeView.Nodes.Add("doc", ResourceComm.GetResourceInfo("t"))
            docNode.Tag = "doc"
            docNode.ExpandAll()
            '遍历所有文档类型
            AddTreeNode(docNode, "", Nothing)

            Dim prdFolderNode As TreeNode = docTreeView.Nodes.Add("ProductFolder", ResourceComm.GetResourceInfo("M_ProductClsss"))
            prdFolderNode.Tag = "ProductFolder"
            '遍历所有产品结构类型
            Dim objFolderType As New FolderType
            ' Each record holds the id in item 1 and the display name in item 2. For example, id 5
            ' gives the node key "ProductFolder__5".
            Dim colFolderType As Collection = objFolderType.GetFolderType(1)
            Dim typeRecord As Collection
            For Each typeRecord In colFolderType
                Dim typeNode As TreeNode = prdFolderNode.Nodes.Add("ProductFolder__" & CStr(typeRecord.Item(1)), CStr(typeRecord.Item(2)))
                typeNode.Tag = "ProductFolder"
            Next
            prdFolderNode.ExpandAll()
        ElseIf m_isShowOnlyPart Then
            '装载零件类型
            LoadPartClass()
        Else
            '遍历指定的文件类型
            Dim objFolderDocType As New FolderDocType
            Dim colAllowDocType As Collection = objFolderDocType.GetFolderType(m_folderId, "doc")
            ' When the folder allows no document types, the tree stays empty.
            If colAllowDocType.Count > 0 Then
                AddTreeNode(Nothing, "", colAllowDocType)
            End If
        End If

    End Sub

    '装载零件类型
    Private Sub LoadPartClass()
        Dim partNode As TreeNode = docTreeView.Nodes.Add("partrevision", ResourceComm.GetResourceInfo("l"))
        partNode.Tag = "PartMaster"

        Dim objFolderDocType As New FolderDocType
        ' This stays Nothing when all types are shown, because LoopPartType does not consult it in
        ' that mode.
        Dim colCanAddPartType As Collection

        '指定文件型夹，根据文件允许添加的零件类型，显示指定的零件类型。如果是所有类型的文件型，则已显示所有的零件类型，此处不需再做判断
        If Not m_isShowAllType Then
            '不是所有类型的文件夹，显示指定的零件类型
            colCanAddPartType = objFolderDocType.GetFolderType(m_folderId, "PartMaster")
        End If

        '遍历所有零件类型
        LoopPartType(partNode, "", colCanAddPartType)

        partNode.Expand()
    End Sub

    Private Sub LoopPartType(ByVal nodeX As TreeNode, ByVal partId As String, ByVal colPartType As Collection)
        ' Recurses from the root id "" downward. Element 0 of each array is the type id, used as
        ' the node key; element 1 is the display text.
        Dim colSubPartType As Collection = Define.g_PartTypeProcess.GetSubPartType(partId)
        Dim arrPartType() As String
        Dim i As Integer

        If m_isShowAllType Then
            For i = 1 To colSubPartType.Count
                arrPartType = colSubPartType.Item(i)
                Dim nodeSub As TreeNode = nodeX.Nodes.Add(arrPartType(0), arrPartType(1))
                nodeSub.Tag = "PartMaster"
                LoopPartType(nodeSub, arrPartType(0), colPartType)
            Next
        Else
            For i = 1 To colSubPartType.Count
                arrPartType = colSubPartType.Item(i)
                ' A type that is not allowed is skipped together with its whole subtree, even if
                ' some of its descendants would be allowed.
                If Evvovo.FenmeNo.BRL.Part.PartCommFunc.IsFolderPartType(arrPartType(0), colPartType) Then
                    Dim nodeSub As TreeNode = nodeX.Nodes.Add(arrPartType(0), arrPartType(1))
                    nodeSub.Tag = "PartMaster"
                    LoopPartType(nodeSub, arrPartType(0), colPartType)
                End If
            Next
        End If
        nodeX.Expand()
    End Sub

    '添加树节点
    Private Sub AddTreeNode(ByVal parentNode As TreeNode, ByVal superDocId As String, ByVal allowDocTypeId As Collection)
        ' Mirrors LoopPartType for document types. A Nothing parentNode places the nodes at the
        ' top level of the tree.
        Dim colSubDocType As Collection = Define.g_DocType.GetDocType(superDocId)
        Dim arrDocType() As String
        Dim i As Integer
        For i = 1 To colSubDocType.Count
            arrDocType = colSubDocType.Item(i)

            If m_isShowAllType Then
                Dim nodeSub As TreeNode
                If parentNode Is Nothing Then
                    nodeSub = docTreeView.Nodes.Add(arrDocType(0), arrDocType(1))
                Else
                    nodeSub = parentNode.Nodes.Add(arrDocType(0), arrDocType(1))
                End If
                nodeSub.Tag = "doc"
                AddTreeNode(nodeSub, arrDocType(0), allowDocTypeId)
            Else
                ' Same pruning as for part types: a type that is not allowed hides all of its
                ' children.
                If (UilDocCommFunc.IsFolderDoctype(arrDocType(0), allowDocTypeId)) Then
                    Dim nodeSub As TreeNode
                    If parentNode Is Nothing Then
                        nodeSub = docTreeView.Nodes.Add(arrDocType(0), arrDocType(1))
                    Else
                        nodeSub = parentNode.Nodes.Add(arrDocType(0), arrDocType(1))
                    End If
                    nodeSub.Tag = "doc"
                    AddTreeNode(nodeSub, arrDocType(0), allowDocTypeId)
                End If

            End If
        Next
    End Sub

    '双击树节点事件
    Private Sub docTreeView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles docTreeView.DoubleClick
        Dim activeNode As TreeNode = docTreeView.SelectedNode
        If activeNode IsNot Nothing Then
            ' And binds tighter than Or, so the test reads: leaf, or (root selection allowed and
            ' node is a root). A childless node is always selectable; a root with children is
            ' selectable only when IsAllowSelectRootNode is set.
            If (activeNode.Nodes.Count = 0) Or m_isAllowSelectRootNode And activeNode.Parent Is Nothing Then
                Me.Tag = activeNode.Name
                Me.m_objectType = activeNode.Tag.ToString
                Me.Text = activeNode.Text
                Me.ClosePopup()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Relies on InitControl having already assigned Properties.PopupControl.
    ''' </summary>
    Private Sub CustomPopupDocTypeControl_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.QueryPopUp
        '设置文档类型控件的弹出窗口的宽度应不小于控件的宽度
        If Me.Properties.PopupControl.Width <= Me.Width Then
            Me.Properties.PopupControl.Width = Me.Width
        End If

        '每次弹出时设置焦点到选择的节点
        Dim arrNodes() As TreeNode = docTreeView.Nodes.Find(CStr(Me.Tag), True)
        If arrNodes.Length > 0 Then
            docTreeView.SelectedNode = arrNodes(0)
        End If
    End Sub
End Class

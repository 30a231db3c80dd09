' A drop-down editor that lets the user pick a folder from a tree and shows the chosen folder's
' backslash-joined path. The tree is built only once, on the first QueryPopUp, by InitControl and
' InitTreeView, which load every folder under the root id from PDMFolder through
' UilCommFunc.LoopFolder. Each node is keyed "folder_" plus its id. A click on a node's label
' checks the create right, stores the id in Tag and the path in Text, and QueryPopUp and
' GetAbsolutePath later find the node again from Tag.
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
#Region "文件夹树控件 CustomPopupFolderSelectControl"
''' <summary>
''' 文件夹树控件(工具栏)
''' </summary>
''' <remarks></remarks>
Public Class FolderTree
    Inherits DevExpress.XtraEditors.PopupContainerEdit
    Public Enum em_FolderType
        em_NullType = 0
    End Enum

#Region "定义变量"
    ''' <summary>标志是否已经初始化</summary>
    ''' <remarks></remarks>
    Private isInitialized As Boolean
    '控件的文件夹类型
    Dim m_FolderType As Integer
    Dim pdmFolder As PDMFolder
#End Region

#Region "属性定义"
    Public Property FolderType() As Integer
        Get
            Return m_FolderType
        End Get
        Set(ByVal Value As Integer)
            m_FolderType = Value
        End Set
    End Property
#End Region


#Region "函数定义"

    Sub New()
        InitializeComponent()
        ' 0 is the value of em_NullType.
        m_FolderType = 0
    End Sub

    ''' <summary>
    ''' 初始化控件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitControl()
        InitTreeView()
        '设置子控件
        Me.tvFolder.Dock = DockStyle.Fill
        Dim popUp As New DevExpress.XtraEditors.PopupContainerControl()
        popUp.Controls.Add(tvFolder)
        Properties.PopupControl = popUp
        ' Marks the tree as built so later openings reuse it instead of reloading the folders.
        isInitialized = True
    End Sub

    ''' <summary>
    ''' 初始化TreeView
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitTreeView()
        pdmFolder = New PDMFolder
        ''初始化根树节点
        Me.tvFolder.Sort()
        Dim nodeItem As TreeNode
        ' The same resource string serves as the argument to GetRootFolderId and as the root
        ' node's caption.
        Dim nRootID As Integer = pdmFolder.GetRootFolderId(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("d"), True)
        ' The root key follows the folder_ scheme, so id 5 gives folder_5 and a Tag of 5 can find
        ' the root too.
        nodeItem = Me.tvFolder.Nodes.Add("folder_" & nRootID, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("d"))

        '初始化文件夹对象权限列
        UilCommFunc.colRight = Define.g_RightClass.ColFolderRight
        ' Redraw is suspended while LoopFolder fills the whole subtree, and restored before the
        ' root is expanded.
        Me.tvFolder.BeginUpdate()
        '获取树目录(全部目录)
        UilCommFunc.LoopFolder(nodeItem, nRootID, m_FolderType, Nothing)
        Me.tvFolder.EndUpdate()
        nodeItem.Expand()

    End Sub

    Private Sub tvFolder_NodeMouseClick(ByVal sender As Object, _
                                           ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) _
                                           Handles tvFolder.NodeMouseClick
        Dim State As TreeViewHitTestInfo = Me.tvFolder.HitTest(e.Location)
        ' Only clicks on the node text select a folder; clicks on the expand glyph or on blank
        ' space are ignored here.
        If State.Location <> TreeViewHitTestLocations.Label Then Exit Sub

        Dim TreeItem As TreeNode = e.Node
        Dim strInitFolderPath As String = TreeItem.Text
        ' Skips the 7-character folder_ prefix, so folder_42 yields 42; a name with no numeric
        ' tail makes CInt throw.
        Dim strInitFolderId As String = CStr(CInt(Mid(TreeItem.Name, 8)))

        ' Right code 1 is required; when it is missing, Tag and Text keep the previous choice.
        If Not UilCommFunc.IsHasRight(CInt(strInitFolderId), 1) Then
            MsgBox("您没有在数据目录 [" & strInitFolderPath & "] 下创建对象的权限，请重新选择数据目录。", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' 上溯到根的父树节点
        Do Until TreeItem.Parent Is Nothing
            strInitFolderPath = TreeItem.Parent.Text & "\" & strInitFolderPath
            TreeItem = TreeItem.Parent
        Loop

        ' Tag holds the id as a string, and both QueryPopUp and GetAbsolutePath rebuild the node
        ' key from it.
        Me.Tag = strInitFolderId
        Me.Text = strInitFolderPath
        Me.ToolTip = strInitFolderPath
        Me.ClosePopup()

    End Sub

    Private Sub CustomPopupFolderSelectControl_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.QueryPopUp
        If Not isInitialized Then
            Me.Cursor = Cursors.WaitCursor
            InitControl()
            Me.Cursor = Cursors.Default
        End If
        ' Makes the popup at least as wide as the edit; a wider popup is left unchanged.
        If Properties.PopupControl.Width <= Me.Width Then Properties.PopupControl.Width = Me.Width

        ' Reselects the node for the current Tag; if no node matches, the selection stays as it
        ' was.
        Dim tmpNodes() As TreeNode = Me.tvFolder.Nodes.Find("folder_" & CType(Me.Tag, String), True)
        If tmpNodes.Length > 0 Then
            Me.tvFolder.SelectedNode = tmpNodes(0)
        End If
    End Sub

    Public Function GetAbsolutePath() As String
        Dim s As String = ""

        ' Returns an empty string when the stored folder lacks right 1, and also when no node
        ' matches Tag.
        If Not UilCommFunc.IsHasRight(CInt(Me.Tag), 1) Then
            Return s
        End If

        Dim nodes() As TreeNode = Me.tvFolder.Nodes.Find("folder_" & CType(Me.Tag, String), True)
        If nodes.Length > 0 Then
            Dim curNode As TreeNode = nodes(0)
            s = curNode.Text

            ' 取父
            Do Until curNode.Parent Is Nothing
                s = curNode.Parent.Text & "\" & s
                curNode = curNode.Parent
            Loop
        End If

        Return s
    End Function

#End Region

End Class
#End Region

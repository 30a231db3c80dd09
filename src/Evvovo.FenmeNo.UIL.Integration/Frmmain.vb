' Provides the MDI main window of the integration client, which lets the user pick a file from the
' private folder. On load it sets toolbar and menu text and images from resources, then builds a
' docked navigation tree. The tree's private-folder node, the folder toolbar button and the menu
' item each bring an existing private-folder child to the front, or else create and maximize a new
' one. When that child raises OpenPrivateFile, this form raises OpenFile, stores the name in
' m_strFileName and closes itself. The caller can therefore get the chosen file from the event or
' from the field after closing.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.WorkSpace
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.View

Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Menus
Imports Crownwood.DotNetMagic.Controls
Public Class FrmMain
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Stays Nothing until the workspace tree is first built, so it also records whether the tree
    ''' exists.
    ''' </summary>
    Dim dockingManager As DockingManager
    Dim trueClose As Boolean
    ''' <summary>
    ''' Set only when the private folder reports a file, just before the form closes; otherwise it
    ''' keeps its initial value.
    ''' </summary>
    Public m_strFileName As String

    ''' <summary>
    ''' Reassigned each time a new folder form is created, so the OpenPrivateFile handler follows
    ''' the latest instance.
    ''' </summary>
    Private WithEvents myPrivateFolder As FrmPrivateFolder

#Region "事件定义"
    ''' <summary>
    ''' Raised before m_strFileName is assigned, so a handler reading that field during the event
    ''' still sees its previous value.
    ''' </summary>
    Public Event OpenFile(ByVal fileName As String)
#End Region

#Region "点工作空间事件"

    Private Sub ToolStripButtonWorkSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonWorkSpace.Click
        Dim contentPFManage As Content
        Dim nodPFManage As Node
        Dim nodPersonFolder As Node
        Dim tvDoc As New TreeControl
        '-------------------------------------------------------'
        If Not dockingManager Is Nothing Then
            ' Later clicks only re-show contents the user has hidden, rather than adding a second
            ' tree panel.
            dockingManager.ShowAllContents()
            Exit Sub
        End If

        dockingManager = New DockingManager(Me, VisualStyle.IDE)
        '---树的形式
        tvDoc.SetTreeControlStyle(TreeControlStyles.Flat)
        tvDoc.BorderStyle = TreeBorderStyle.System
        tvDoc.Indicators = Indicators.Display
        tvDoc.AutoEdit = False
        tvDoc.Font = New Font("宋体", 9, FontStyle.Regular, GraphicsUnit.Point, CType(134, Byte))
        tvDoc.Width = 300

        nodPFManage = New Node(ResourceComm.GetResourceInfo("C_PFManage"))
        nodPFManage.Expanded = True
        tvDoc.Nodes.Add(nodPFManage)

        nodPersonFolder = New Node(ResourceComm.GetResourceInfo("C_perfolder"))
        ' NavigationTree_Click matches this key, so the two strings must change together.
        nodPersonFolder.Key = "PrivateFolder"
        nodPersonFolder.Indicator = Indicator.MultipleDocuments
        nodPFManage.Nodes.Add(nodPersonFolder)

        ' Double-click is the only tree action that opens anything; the root node has no key, so
        ' double-clicking it does nothing.
        AddHandler tvDoc.DoubleClick, AddressOf NavigationTree_Click
        contentPFManage = dockingManager.Contents.Add(tvDoc, ResourceComm.GetResourceInfo("C_PDMPF"))
        '    '--解决窗口不显示问题
        dockingManager.OuterControl = ToolStrip1
        dockingManager.AddContentWithState(contentPFManage, State.DockLeft)
    End Sub

    Private Sub NavigationTree_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tvNavigationTree As TreeControl            '树型菜单
        Dim theFrm As System.Windows.Forms.Form

        tvNavigationTree = CType(sender, TreeControl)

        If Not tvNavigationTree.SelectedNode Is Nothing AndAlso Not tvNavigationTree.SelectedNode.Key Is Nothing Then
            Select Case tvNavigationTree.SelectedNode.Key.ToString

                Case "PrivateFolder"
                    ' Children are identified by Form.Name, so this depends on the folder form's
                    ' Name being exactly "FrmPrivateFolder".
                    For Each theFrm In Me.MdiChildren
                        If theFrm.Name = "FrmPrivateFolder" Then
                            theFrm.Select()
                            Exit Sub
                        End If
                    Next
                    myPrivateFolder = New FrmPrivateFolder
                    OpenMdiChild(myPrivateFolder)

            End Select
        End If

    End Sub


#End Region

#Region "装入单据分类树"

    ''' <summary>
    ''' Builds the type tree depth-first from a collection of string arrays, where index 0 is the
    ''' id, which is also the parent id for the next level, index 1 is the display text and index 2
    ''' goes into the Tag.
    ''' </summary>
    Private Sub LoopDocType(ByVal nodDoc As Node, ByVal superdocId As String)
        Dim tempDocType() As String        'cls_dictionary.GetOneDictType() 返回类型
        Dim docType As Collection           '单据类别集合
        Dim nodDocType As Node
        Dim i As Integer

        '---取单据类别
        docType = Define.g_DocType.GetDocType(superdocId)
        '---写单据类别树
        For i = 1 To docType.Count

            tempDocType = docType.Item(i)
            '---新建一个节点
            nodDocType = New Node(tempDocType(1))
            nodDocType.Key = tempDocType(0)
            nodDocType.Tag = tempDocType(2)

            nodDocType.Indicator = Indicator.SingleDocument
            nodDoc.Nodes.Add(nodDocType)

            '----递归
            LoopDocType(nodDocType, tempDocType(0))
            '-----------------------------'
            '----如果无权访问此文件夹且下面没有任何可访问的子文件夹，则不显示该文件夹
            '----判断有无子文件夹无权访问
            If Not (Define.g_RightClass.GetObjClassRight(tempDocType(0)) And EnumRight.canRead) = EnumRight.canRead _
            AndAlso nodDocType.GetNodeCount = 0 Then
                ' Children are added and pruned before this check, so GetNodeCount counts only the
                ' children that survived. If A is unreadable and its only child B is readable, A
                ' stays; if B is also unreadable and childless, B is removed first, then A.
                nodDocType.Remove()
            End If
        Next
    End Sub
#End Region

#Region "窗体关闭时"

    ''' <summary>
    ''' Passes the current user to SetPersonUsedHost with a blank host, then logs out the OtherPDM
    ''' login.
    ''' </summary>
    Private Sub AfterFormClosed()
        Call UserCommFunc.SetPersonUsedHost(Define.g_PdmSystem.CurUser, "")
        Call UilCommFunc.UnLogin(LoginType.OtherPDM)
    End Sub
#End Region

#Region "初始化浮动窗体"

    ''' <summary>
    ''' Resource text is applied first, then the click handler is reused to build the docked tree at
    ''' startup.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitText()
        Call ToolStripButtonWorkSpace_Click(sender, e)
    End Sub

    Private Sub InitText()
        Me.ToolStripButtonWorkSpace.ToolTipText = ResourceComm.GetResourceInfo("C_WorkPlace")
        Me.ToolStripButtonFolder.ToolTipText = ResourceComm.GetResourceInfo("C_perfolder")
        Me.GToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_PFManage")
        Me.ToolStripMenuItemSeachCat.Text = ResourceComm.GetResourceInfo("C_OpenPF")

        Me.Text = ResourceComm.GetResourceInfo("C_PDMPreInteg")

        Me.ToolStripButtonWorkSpace.Image = ResourceComm.GetResourceImage("IMA_SYSTEM")
        Me.ToolStripButtonFolder.Image = ResourceComm.GetResourceImage("ICO_OpenFold")

    End Sub

#End Region

#Region "获得子窗体"

    ''' <summary>
    ''' Returns the first child with a matching Name, or Nothing when none is open.
    ''' </summary>
    Private Function GetChildForm(ByVal formName As String) As Form
        Dim myform As Form = Nothing
        Dim frm As Form
        For Each frm In Me.MdiChildren
            If frm.Name = formName Then
                Return frm
            End If
        Next
        Return myform
    End Function
    '-----------------------------------------------------------------------'
    Private Function IsMdiChildExist(ByVal frmName As String) As Boolean
        ' Selecting the match is a side effect, so a True result also brings that child to the
        ' front.
        Dim frm As Form
        For Each frm In Me.MdiChildren
            If frm.Name = frmName Then
                frm.Select()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The form is maximized after Show, once it is already attached to this MDI parent.
    ''' </summary>
    Private Sub OpenMdiChild(ByVal frm As Form)
        frm.MdiParent = Me
        frm.Show()
        frm.WindowState = FormWindowState.Maximized
    End Sub
#End Region

#Region "打开个人文件夹对象"

    Private Sub myPrivateFolder_OpenPrivateFile(ByVal fileName As String) Handles myPrivateFolder.OpenPrivateFile
        RaiseEvent OpenFile(fileName)
        Me.m_strFileName = fileName
        ' Closing right after the event lets the caller that opened this form continue with
        ' m_strFileName.
        Me.Close()
    End Sub

#End Region

#Region "打开功能"

    '---个人文件夹
    Private Sub ToolStripButtonFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonFolder.Click
        ' Uses the same find-or-create step as the tree node and the menu item, so only one
        ' private-folder child is open at a time.
        Dim theFrm As Form
        For Each theFrm In Me.MdiChildren
            If theFrm.Name = "FrmPrivateFolder" Then
                theFrm.Select()
                Exit Sub
            End If
        Next

        myPrivateFolder = New FrmPrivateFolder
        OpenMdiChild(myPrivateFolder)
    End Sub
#End Region


#Region "刷新工作空间"

    Private Sub RefreshWorkSpace()
        ' Does nothing when no workspace child is open.
        Dim frm As Form = GetChildForm("FrmWorkSpace")
        If Not frm Is Nothing Then
            CType(frm, FrmWorkSpace).RefreshWorkSpace()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Menu route to the same private-folder find-or-create step.
    ''' </summary>
    Private Sub ToolStripMenuItemSeachCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSeachCat.Click
        Dim theFrm As Form
        For Each theFrm In Me.MdiChildren
            If theFrm.Name = "FrmPrivateFolder" Then
                theFrm.Select()
                Exit Sub
            End If
        Next
        myPrivateFolder = New FrmPrivateFolder
        OpenMdiChild(myPrivateFolder)
    End Sub


End Class

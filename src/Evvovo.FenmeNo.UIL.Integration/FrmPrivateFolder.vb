' Presents a user's private folder tree on the left and the files of the chosen folder on the
' right, and lets the user copy, cut, paste, delete, open and view files and create, rename and
' delete folders, with every data change handed to IntegrationCommFunc. Every tree node is keyed
' "folder_" plus the folder id, and each handler recovers the id by dropping those seven leading
' characters. Clicking a node refills the file list through FillFiletoLv, and most changes refresh
' the view by calling the node-click handler directly. Copy and cut record file names, a mode and
' the source folder in form fields that a later paste reads. The search button keeps the term, a
' start node and the set of still-unvisited matching folders between clicks, so repeated clicks
' step through the matches.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Document
Imports System.IO
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Part

Public Class FrmPrivateFolder
    Inherits CustomForm


    ''' <summary>
    ''' Raised with the local path of a file downloaded into the work folder, so the hosting code
    ''' can open it.
    ''' </summary>
    Public Event OpenPrivateFile(ByVal fileName As String)
    ''' <summary>
    ''' Names of the files picked by the last copy or cut, read by paste in the order they were
    ''' added.
    ''' </summary>
    Dim colFile As New Collection
    ''' <summary>
    ''' Clipboard mode: 0 means nothing to paste, 1 a copy and 2 a cut; the tree menu shows Paste
    ''' only when this is not 0.
    ''' </summary>
    Dim intState As Integer
    Dim copyId As Integer '拷贝粘贴操作中，记录原目录编号
    Dim strSearch As String '查找的字符串
    Dim bSearch As Boolean '标记是否找到
    ''' <summary>
    ''' Node where a search starts; later clicks with the same term keep searching below this node.
    ''' </summary>
    Dim searchNode As TreeNode
    ''' <summary>
    ''' Keys of matching folders not yet visited; a folder is removed once shown, which is what lets
    ''' the next click move on to a different match.
    ''' </summary>
    Dim colFolder As Collection
    Dim pdmFolder As PDMFolder
    ''' <summary>
    ''' 用前要检查是否已集成系统以及定义相应的数据结构
    ''' </summary>
    Private Sub InitLvCadWks()

        ' Builds the tree from the root down, sets up the three list columns in the order
        ' FillFiletoLv fills them, and shows the root's files.
        Dim rootId As Integer
        Dim treeNode As TreeNode

        rootId = IntegrationCommFunc.GetRootId
        ' The key "folder_" & rootId follows the seven-character prefix rule the other handlers
        ' use to read ids back.
        treeNode = tvPsn.Nodes.Add("folder_" & rootId, ResourceComm.GetResourceInfo("C_perfolder"), "closefolder", "openfolder")

        tvExpand(rootId, treeNode)
        treeNode.Expand()
        treeNode.EnsureVisible()
        lvCadWks.Columns.Clear()
        lvCadWks.Items.Clear()
        lvCadWks.Columns.Add(ResourceComm.GetResourceInfo("C_FNm"), 150)
        lvCadWks.Columns.Add(ResourceComm.GetResourceInfo("C_createtime"), 150)
        lvCadWks.Columns.Add(ResourceComm.GetResourceInfo("C_note"), 50)

        tvPsn.SelectedNode = treeNode

        FillFiletoLv(rootId)
    End Sub

    ''' <summary>
    ''' Adds each subfolder of rootId under tvPsnNode and recurses into it, so the whole subtree is
    ''' loaded depth-first at start-up; an empty collection ends that branch.
    ''' </summary>
    Private Sub tvExpand(ByVal rootId As Integer, ByVal tvPsnNode As TreeNode)

        Dim iCol As Collection, IIndex As Integer
        Dim iNode As TreeNode

        Dim folder As New PDMFolder
        folder.FolderType = 2
        iCol = folder.GetSubFolder(rootId)

        For IIndex = 1 To iCol.Count
            ' Each entry holds the folder id at index 0 and its display name at index 1; the
            ' Collection itself is 1-based.
            iNode = tvPsnNode.Nodes.Add("folder_" & iCol(IIndex)(0), iCol(IIndex)(1), "closefolder", "openfolder")

            tvExpand(iCol(IIndex)(0), iNode)
        Next
    End Sub

    Private Sub lvCadWks_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvCadWks.MouseUp
        ' The file context menu is attached only on a right-click with at least one file selected.
        If lvCadWks.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If IntegrationCommFunc.SoftUseStyle.Soft = "UNIGRAPHICS" Then
                mnuViewCadwks.Visible = False
            End If
            lvCadWks.ContextMenuStrip = ContextMenuStrip1
        End If
    End Sub

    Private Sub mnuCadCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCadCopy.Click
        ' Starts a new clipboard, replacing whatever an earlier copy or cut recorded.
        colFile = Nothing
        colFile = New Collection

        For n As Integer = 0 To Me.lvCadWks.Items.Count - 1
            If Me.lvCadWks.Items(n).Selected Then
                colFile.Add(Me.lvCadWks.Items(n).Text)
            End If
        Next
        intState = 1
        ' The source folder is the selected node; for "folder_12", Len is 9, so Right(name, 2)
        ' gives "12".
        copyId = Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7)
    End Sub

    Private Sub mnuCadCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCadCut.Click
        colFile = Nothing
        colFile = New Collection

        Dim li As ListViewItem
        For Each li In Me.lvCadWks.SelectedItems
            colFile.Add(li.Text)
        Next
        intState = 2
        ' Same as copy except for mode 2, which paste treats as a move.
        copyId = Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7)
    End Sub
    Private Sub mnuCadPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCadPaste.Click
        On Error GoTo ErrorHandler
        Dim iId As Integer
        ' Target folder comes from the selected node; pasting back into the source folder does
        ' nothing.
        iId = Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7)
        If copyId = iId Then
            Exit Sub
        End If
        ' A copy stays armed, so the same files can be pasted into several folders; a cut is
        ' cleared after one paste.
        If intState = 1 Then
            Dim n As Integer
            Dim strFile As String
            For n = 1 To colFile.Count
                strFile = colFile(n)
                IntegrationCommFunc.DealCadPaste(iId, colFile(n), copyId, 1)
            Next
        ElseIf intState = 2 Then
            For n As Integer = 1 To colFile.Count
                IntegrationCommFunc.DealCadPaste(iId, colFile(n), copyId, 2)
            Next
            intState = 0
        End If

        ' Refreshes the list by calling the node-click handler with the selected node, since that
        ' handler reads the id from e.Node.
        tvPsn_NodeMouseClick(sender, New System.Windows.Forms.TreeNodeMouseClickEventArgs(tvPsn.SelectedNode, MouseButtons.Left, 1, 0, 0))
        Exit Sub
ErrorHandler:
        ' Any failure in the loop jumps here, so files after the failing one are not pasted and
        ' the list is not refreshed.
        MsgBox(ResourceComm.GetResourceInfo("C_PasterTERsn") & Err.Description)
    End Sub

    ''' <summary>
    ''' True when folderKey matches "folder_" plus any entry in colFolder; with no match the
    ''' function returns the default False.
    ''' </summary>
    Private Function ExistFolder(ByVal folderKey As String) As Boolean
        Dim i As Integer
        For i = 1 To colFolder.Count
            If folderKey = "folder_" & CStr(colFolder.Item(i)) Then
                ExistFolder = True
                Exit Function
            End If
        Next
    End Function

    Private Sub tvPsn_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvPsn.MouseClick
        Dim TreeNode As TreeNode
        TreeNode = tvPsn.GetNodeAt(e.X, e.Y)
        ' Cleared first so a left-click, or a click on empty space, shows no tree menu.
        tvPsn.ContextMenuStrip = Nothing
        If TreeNode Is Nothing Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Right Then
            tvPsn.SelectedNode = TreeNode
            ' The root is level 0 and cannot be deleted or renamed; renaming also needs a parent
            ' node to read the parent id from.
            If tvPsn.SelectedNode.Level = 0 Then
                mnuPsnDelFolder.Visible = False
                mnuPsnEditFolder.Visible = False
            Else
                mnuPsnDelFolder.Visible = True
                mnuPsnEditFolder.Visible = True
            End If

            If intState = 0 Then
                mnuCadPaste.Visible = False
            Else
                mnuCadPaste.Visible = True
            End If
            tvPsn.ContextMenuStrip = ContextMenuStripTv
        End If
    End Sub

    Private Sub tvPsn_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvPsn.NodeMouseClick

        '文件夹中文件的显示
        If tvPsn.SelectedNode Is Nothing Then
            Exit Sub
        Else
            ' Reads the id from the clicked node rather than from SelectedNode.
            FillFiletoLv(CInt(Microsoft.VisualBasic.Right(e.Node.Name, e.Node.Name.Length - 7)))
        End If
    End Sub

    ''' <summary>
    ''' Replaces the list with the files of folderId and writes a count or an empty message into the
    ''' status bar.
    ''' </summary>
    Private Sub FillFiletoLv(ByVal folderId As Integer)
        lvCadWks.Items.Clear()
        Dim i As Integer
        Dim li As ListViewItem
        Dim fileList As Collection
        Dim fileInfo As IntegrationCommFunc.PrivateFolderObject

        fileList = IntegrationCommFunc.InitSysFileToCadwks(folderId)

        If fileList.Count = 0 Then
            ' On an empty folder the list is left blank and the count message is skipped.
            ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_FilesZeroObj")
            Exit Sub
        End If

        i = 0
        For i = 1 To fileList.Count
            fileInfo = fileList(i)

            li = lvCadWks.Items.Add(fileInfo.fileName)
            ' Sub-items go in the column order set in InitLvCadWks: create time, then note.
            li.SubItems.Add(fileInfo.createTime)
            li.SubItems.Add(fileInfo.remark)
        Next
        ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_FilesTotalObj") & lvCadWks.Items.Count & " " & ResourceComm.GetResourceInfo("M_piece")
    End Sub
    Private Sub mnuDelCadPsnWsk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelCadPsnWsk.Click
        Dim treeNodeEvent As TreeNodeMouseClickEventArgs

        Dim i As Integer
        Dim fileName As String
        Dim folderId As Integer
        If lvCadWks.SelectedItems.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_SlctDelT"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox(ResourceComm.GetResourceInfo("M_DelOr"), MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        If tvPsn.SelectedNode IsNot Nothing Then
            ' If no node is selected folderId stays 0 and the delete calls get that value.
            folderId = CInt(Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7))
        End If

        For i = 0 To Me.lvCadWks.Items.Count - 1

            ' Each selected file is deleted by its list text, one call per file.
            If Me.lvCadWks.Items(i).Selected Then

                fileName = Me.lvCadWks.Items(i).Text
                IntegrationCommFunc.DealMnuDelCadPsn(fileName, folderId)
            End If
        Next

        treeNodeEvent = New System.Windows.Forms.TreeNodeMouseClickEventArgs(tvPsn.SelectedNode, MouseButtons.Left, 1, 0, 0)

        tvPsn_NodeMouseClick(sender, treeNodeEvent)
    End Sub

    Private Sub mnuOpenCadPsnWks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenCadPsnWks.Click


        ' Open acts on the focused item only, even when several items are selected.
        If lvCadWks.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_SlctOpenT"))
            Exit Sub
        End If
        If tvPsn.SelectedNode IsNot Nothing Then
            Dim strFolderId, downFilePath As String
            strFolderId = Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7)
            ' Downloads the file into the work folder; an empty path returned means there is
            ' nothing to open and no event is raised.
            downFilePath = IntegrationCommFunc.DealDownloadFromWk(Trim(lvCadWks.FocusedItem.Text), _
                                                                    CInt(strFolderId), Define.g_PdmSystem.WorkFolder)
            If downFilePath <> "" Then
                RaiseEvent OpenPrivateFile(downFilePath)
            End If
        End If
    End Sub

    Private Sub mnuPsnDelFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPsnDelFolder.Click
        Try
            Dim folderName As String
            Dim folderId As Integer
            folderName = tvPsn.SelectedNode.Text
            folderId = CInt(Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7))
            If IntegrationCommFunc.DealMnuPsnDel(folderId, folderName) = True Then
                ' The node is removed only if the delete call reports success, keeping the tree
                ' and the stored folders in step.
                tvPsn.Nodes.Remove(tvPsn.SelectedNode)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub mnuPsnEditFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPsnEditFolder.Click
        Try
            Dim folderName As String
            Dim folderId As Integer
            Dim folderParentId As Integer

            Dim treeNode As TreeNode

            treeNode = tvPsn.SelectedNode.Parent
            ' The parent id is passed with the new name to the rename call; the menu is hidden on
            ' the root, so a parent exists here.
            folderParentId = CInt(Microsoft.VisualBasic.Right(treeNode.Name, Len(treeNode.Name) - 7))
            folderId = CInt(Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7))

            Dim fNew As New Evvovo.FenmeNo.UIL.Common.FrmInputName

            fNew.StrTitle = ResourceComm.GetResourceInfo("C_ModifyFiles")
            fNew.StrMsg = ResourceComm.GetResourceInfo("M_InputFilesNm")
            ' The dialog opens with the current name; Cancel leaves the folder unchanged.
            fNew.StrInput = tvPsn.SelectedNode.Text
            If fNew.ShowDialog() = DialogResult.OK Then
                folderName = fNew.StrInput
            Else
                Exit Sub
            End If

            ' An empty name is ignored, and the node text changes only when the rename call
            ' returns True.
            If folderName <> "" Then
                If IntegrationCommFunc.DealMnuPsnEdit(folderName, folderParentId, folderId) = True Then
                    tvPsn.SelectedNode.Text = folderName
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub mnuViewCadwks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewCadwks.Click
        If lvCadWks.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_SlctViewT"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            If tvPsn.SelectedNode IsNot Nothing Then
                Dim strFolderId, downFilePath As String
                strFolderId = Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7)
                ' Unlike open, view downloads into the temporary folder and shows the file in the
                ' built-in viewer instead of raising OpenPrivateFile.
                downFilePath = IntegrationCommFunc.DealDownloadFromWk(lvCadWks.FocusedItem.Text, _
 CInt(strFolderId), Define.g_PdmSystem.TempFolder)

                If downFilePath = "" Then
                    Exit Sub
                End If
                PDMView.DocViewWithPDMBrowser("", "", "", True, downFilePath, "")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CADIntegerate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Texts are set before the tree is built so the root node and columns use the localised
        ' captions.
        InitText()
        InitLvCadWks()
    End Sub

    Private Sub InitText()
        Me.ContextMenuStrip1.Text = ResourceComm.GetResourceInfo("C_PWorkplace")
        ' The "(&V)"-style suffixes give each menu item a keyboard access key.
        Me.mnuViewCadwks.Text = ResourceComm.GetResourceInfo("C_view") & "(&V)"
        Me.mnuOpenCadPsnWks.Text = ResourceComm.GetResourceInfo("C_open") & " (&O)"
        Me.mnuDelCadPsnWsk.Text = ResourceComm.GetResourceInfo("C_delete") & "(&D)"


        Me.mnuCadCopy.Text = ResourceComm.GetResourceInfo("C_copy") & "(&C)"
        Me.mnuCadCut.Text = ResourceComm.GetResourceInfo("C_Cut") & "(&T)"


        Me.ContextMenuStripTv.Text = ResourceComm.GetResourceInfo("C_PWorkplace")
        Me.mnuPsnNewfolder.Text = ResourceComm.GetResourceInfo("C_NewFdFiles")
        Me.mnuPsnDelFolder.Text = ResourceComm.GetResourceInfo("C_DelFiles")
        Me.mnuPsnEditFolder.Text = ResourceComm.GetResourceInfo("C_ModifyFiles")
        Me.mnuCadPaste.Text = ResourceComm.GetResourceInfo("C_paste")


        Me.ToolStripButton1.Text = ResourceComm.GetResourceInfo("C_WatchT")
        Me.ToolStripButton2.Text = ResourceComm.GetResourceInfoReplace("C_partselect")
        Me.ToolStripButton3.Text = ResourceComm.GetResourceInfo("C_submit")
        Me.ToolStripButton3.ToolTipText = ResourceComm.GetResourceInfo("C_SubmitPDM")
        Me.ToolStripButton4.Text = ResourceComm.GetResourceInfo("C_properedit")


        Me.Label1.Text = ResourceComm.GetResourceInfo("C_search")
        Me.Text = ResourceComm.GetResourceInfo("C_perfolder")
        Me.cmdSearch.Image = ResourceComm.GetResourceImage("ICO_Find")
    End Sub
    '新建文件夹
    Private Sub mnuPsnNewfolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPsnNewfolder.Click
        Dim FolderId As Integer
        Dim folderName As String
        Dim folderParentId As Integer

        ' The new folder goes under the selected node, whose id is the parent id.
        folderParentId = CInt(Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 7))

        Dim fNew As New Evvovo.FenmeNo.UIL.Common.FrmInputName
        fNew.StrTitle = ResourceComm.GetResourceInfo("C_NewFdFiles")
        fNew.StrMsg = ResourceComm.GetResourceInfo("M_InputFilesNm")
        fNew.StrInput = ""
        If fNew.ShowDialog() = DialogResult.OK Then
            folderName = fNew.StrInput
        Else
            Exit Sub
        End If
        If folderName <> "" Then
            IntegrationCommFunc.DealMnuPsnNewFolder(folderName, folderParentId, FolderId)
            ' A node is added only when FolderId is not -1 after the call; it is keyed "folder_" &
            ' FolderId like every other node.
            If FolderId <> -1 Then
                tvPsn.SelectedNode.Nodes.Add("folder_" & FolderId, folderName)
            End If
        End If
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim strS As String

        strS = txtSearch.Text.Trim
        If strS = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_NullInputSerch"), MsgBoxStyle.Information)
            Exit Sub
        End If

        bSearch = False
        ' Same term as last time continues from searchNode into folders not yet visited; a new
        ' term runs the query again.
        If strSearch = strS Then
            SearchNext(searchNode)
        Else
            strSearch = strS

            colFolder = IntegrationCommFunc.DealCadSearch(strSearch)

            If colFolder.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_RsnNullReinputSch"), MsgBoxStyle.Information)
                ' Clearing the term makes the next click query again instead of continuing an
                ' empty search.
                strSearch = ""
            Else
                If tvPsn.SelectedNode Is Nothing Then
                    searchNode = tvPsn.Nodes(0)
                Else
                    searchNode = tvPsn.SelectedNode
                End If

                Dim strF As String
                ' A term without wildcards is matched as a substring: "abc" becomes "*abc*", while
                ' "a?c" is used as typed.
                If InStr(strSearch, "*") = 0 And InStr(strSearch, "?") = 0 Then
                    strF = "*" & strSearch & "*"
                Else
                    strF = strSearch
                End If


                ' The start node itself is checked first; a match is removed from colFolder so
                ' later clicks skip it.
                If colFolder.Contains(searchNode.Name) Then
                    colFolder.Remove(searchNode.Name)

                    bSearch = True
                    tvPsn.Select()
                    FillFiletoLv(CInt(Microsoft.VisualBasic.Mid(searchNode.Name, 8)))

                    For n As Integer = 0 To Me.lvCadWks.Items.Count - 1
                        Me.lvCadWks.Items(n).Selected = False
                        ' Both sides are lower-cased so Like matches regardless of case, and
                        ' matching files are shown in blue.
                        If LCase(Trim(Me.lvCadWks.Items(n).Text)) Like LCase(strF) Then
                            Me.lvCadWks.Items(n).ForeColor = Color.Blue
                        End If
                    Next
                Else
                    SearchNext(searchNode)
                End If
            End If
        End If
        If bSearch = False Then
            ' When no unvisited match remains below searchNode, Yes clears the term and reruns
            ' this handler, which queries again and rebuilds colFolder so every match can be
            ' visited again.
            If MsgBox(ResourceComm.GetResourceInfo("M_SchOkOrAgain"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                strSearch = ""
                tvPsn.SelectedNode = searchNode
                cmdSearch_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches the descendants of node depth-first, child before sibling, for the first folder
    ''' still in colFolder, selects it and highlights matching files; the node itself is not
    ''' checked.
    ''' </summary>
    Private Sub SearchNext(ByVal node As TreeNode)
        Dim strS As String
        Dim n As Integer
        Dim chnnode As TreeNode

        If InStr(strSearch, "*") = 0 And InStr(strSearch, "?") = 0 Then
            strS = "*" & strSearch & "*"
        Else
            strS = strSearch
        End If

        ' A leaf has no descendants to search, so bSearch stays as it was.
        If node.Nodes.Count = 0 Then
            Exit Sub
        End If
        For Each chnnode In node.Nodes
            If colFolder.Contains(chnnode.Name) Then
                colFolder.Remove(chnnode.Name)

                bSearch = True
                tvPsn.SelectedNode = chnnode
                tvPsn.Select()
                FillFiletoLv(CInt(Microsoft.VisualBasic.Mid(chnnode.Name, 8)))

                For n = 0 To Me.lvCadWks.Items.Count - 1
                    Me.lvCadWks.Items(n).Selected = False
                    If LCase(Trim(Me.lvCadWks.Items(n).Text)) Like LCase(strS) Then
                        Me.lvCadWks.Items(n).ForeColor = Color.Blue
                    End If
                Next

                Exit Sub
            End If
            SearchNext(chnnode)
            ' bSearch set in a deeper call stops the loop here, so only one folder is shown per
            ' click.
            If bSearch Then Exit Sub
        Next
    End Sub

    Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
        ' Keeps the search button 2 pixels from the right edge and lets the text box fill the
        ' rest; for a width of 300, a button of 24 and a box at left 40, the button sits at 274
        ' and the box is 230 wide, ending 4 pixels before it.
        cmdSearch.Left = SplitContainer1.Width - cmdSearch.Width - 2
        txtSearch.Width = SplitContainer1.Width - cmdSearch.Width - txtSearch.Left - 6
    End Sub
End Class

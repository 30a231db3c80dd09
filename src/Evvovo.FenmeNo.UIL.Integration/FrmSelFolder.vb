' Lets the user pick a folder from the subfolder tree under RootId. The caller sets RootId, shows
' the form, and after it hides reads bCancel and SelId. Node names carry the folder id behind a
' fixed prefix.
Imports Evvovo.FenmeNo.Common.Resource

Public Class FrmSelFolder

    Public RootId As Integer
    Public SelId As Integer
    Public bCancel As Boolean
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If tvPsn.SelectedNode Is Nothing Then
            SelId = 0
        Else
            ' Strips the eight-character folder__ prefix and converts the rest to the Integer id,
            ' e.g. folder__42 gives 42.
            SelId = Microsoft.VisualBasic.Right(tvPsn.SelectedNode.Name, Len(tvPsn.SelectedNode.Name) - 8)
        End If
        bCancel = False
        ' The form hides rather than closes, so the caller can still read SelId and bCancel.
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        bCancel = True
        Me.Hide()
    End Sub

    Private Sub FrmSelFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tvPsnNode As TreeNode


        InitText()
        Me.Show()
        Me.tvPsn.Nodes.Clear()
        tvPsnNode = Me.tvPsn.Nodes.Add("folder__" & CStr(Me.RootId), ResourceComm.GetResourceInfo("C_perfolder"), 0)
        Me.tvPsn.Show()
        tvPsnNode.Expand()
        tvExpand(Me.RootId, tvPsnNode)
    End Sub


    Private Sub InitText()
        cmdOk.Text = ResourceComm.GetResourceInfo("C_Fix")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfo("M_SlctFiles")

    End Sub
    ''' <summary>
    ''' Adds a node per subfolder, with item 0 as the id and item 1 as the name, then recurses into
    ''' it. The whole subtree loads up front with one query per folder.
    ''' </summary>
    Private Sub tvExpand(ByVal rootId As Integer, ByVal tvPsnNode As TreeNode)
        Dim folderCol As Collection
        Dim process As Evvovo.FenmeNo.BRL.Folder.PDMFolder
        Dim tvPsnSonNode As TreeNode

        Dim i As Integer

        process = New Evvovo.FenmeNo.BRL.Folder.PDMFolder

        process.FolderType = 2
        folderCol = process.GetSubFolder(rootId)

        For i = 1 To folderCol.Count
            tvPsnSonNode = tvPsnNode.Nodes.Add("folder__" & folderCol.Item(i)(0), folderCol.Item(i)(1), 0)
            tvExpand(folderCol.Item(i)(0), tvPsnSonNode)
        Next
    End Sub

End Class

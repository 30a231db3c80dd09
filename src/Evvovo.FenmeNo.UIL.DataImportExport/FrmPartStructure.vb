''' <summary>
''' 检查采集得到的零件结构：按父零件代号把零件行排成树。
''' </summary>
Public Class FrmPartStructure
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>采集表格的零件行：0 列代号，"superid" 列父零件代号</summary>
    Public PartRows As DataGridViewRowCollection

    ''' <summary>
    ''' Builds the tree in two passes. The first pass makes one node per distinct part id, keeping
    ''' the first row of each id and skipping later duplicates. The second pass hangs each kept row
    ''' under its parent's node.
    ''' </summary>
    Private Sub FrmPartStructure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nodes As New Dictionary(Of String, TreeNode)
        Dim rows As New List(Of DataGridViewRow)
        For Each drow As DataGridViewRow In PartRows
            If drow.IsNewRow Then Continue For
            Dim partId As String = CStr(drow.Cells(0).Value)
            If Not nodes.ContainsKey(partId) Then
                ' Node text is the id and name joined by a comma, such as "P1,Bolt".
                nodes.Add(partId, New TreeNode(partId & "," & CStr(drow.Cells("name").Value)))
                rows.Add(drow)
            End If
        Next
        ' 父零件不在表格中的零件作为根
        For Each drow As DataGridViewRow In rows
            Dim superId As String = CStr(drow.Cells("superid").Value)
            Dim node As TreeNode = nodes(CStr(drow.Cells(0).Value))
            ' A row becomes a root when its parent id is empty, missing from the grid, or its own
            ' id.
            If superId <> "" AndAlso nodes.ContainsKey(superId) AndAlso Not nodes(superId) Is node Then
                nodes(superId).Nodes.Add(node)
            Else
                TvPart.Nodes.Add(node)
            End If
        Next
        TvPart.ExpandAll()
    End Sub
End Class

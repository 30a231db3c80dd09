Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' The stand-ins in stubs/ for DevExpress, MSFlexGrid, DotNetMagic and the VB6 helpers.
Public Class ControlStubTests

    <Fact>
    Public Sub TreeListNodeValuesFocusAndHitInfo()
        Dim tl As New TreeList With {.Size = New Size(300, 200), .KeyFieldName = "id"}
        tl.Columns.AddField("name").VisibleIndex = 0
        tl.Columns.AddField("id")
        Dim root As TreeListNode = tl.AppendNode(New Object() {"root", "1"}, -1)
        Dim child As TreeListNode = tl.AppendNode(New Object() {"child", "2"}, root)
        Assert.Equal("child", child(0))
        child("name") = "renamed"
        Assert.Equal("renamed", child.GetValue("name"))
        Assert.Same(root, child.ParentNode)
        Assert.Equal(1, child.Level)
        Assert.Same(child, tl.FindNodeByKeyID("2"))
        tl.FocusedNode = child
        Assert.True(root.Expanded)
        Assert.True(child.Selected)
        Dim hit As TreeListHitInfo = tl.CalcHitInfo(New Point(150, 40))
        Assert.Same(child, hit.Node)
        Assert.Equal(HitInfoType.Cell, hit.HitInfoType)
        root.Nodes.Remove(child)
        Assert.Null(tl.FocusedNode)
        Assert.Equal(0, root.Nodes.Count)
    End Sub

    <Fact>
    Public Sub FlexGridTextMatrixOverRowsAndCols()
        Dim g As New AxMSFlexGridLib.AxMSFlexGrid
        g.Cols = 3
        g.Rows = 1
        g.AddItem("b" & vbTab & "2")
        g.AddItem("a" & vbTab & "1")
        Assert.Equal(3, g.Rows)
        g.TextMatrix(0, 2) = "head"
        Assert.Equal("head", g.get_TextMatrix(0, 2))
        g.Col = 0
        g.Sort = 5
        Assert.Equal("a", g.get_TextMatrix(1, 0))
        Assert.Equal("1", g.get_TextArray(1 * 3 + 1))
        g.set_RowHeight(1, 300)
        Assert.Equal(g.get_RowPos(1) + 300, g.get_RowPos(2))
        g.RemoveItem(1)
        Assert.Equal("b", g.get_TextMatrix(1, 0))
    End Sub

    <Fact>
    Public Sub VB6FormatReadsVB6Patterns()
        Dim d As New Date(2024, 3, 5, 14, 7, 9)
        Assert.Equal("2024/03/05", VB6.Format(d, "YYYY/MM/DD"))
        Assert.Equal("2024-03-05 14:07", VB6.Format("2024-03-05 14:07:09", "yyyy-MM-dd HH:mm"))
        Assert.Equal(150.0, VB6.PixelsToTwipsX(VB6.TwipsToPixelsX(150)), 6)
    End Sub

    <Fact>
    Public Sub EditorsKeepTextAndValue()
        Dim de As New DevExpress.XtraEditors.DateEdit
        de.Text = New Date(2024, 1, 2).ToShortDateString()
        Assert.Equal(New Date(2024, 1, 2), de.EditValue)
        Dim cc As New DevExpress.XtraEditors.CheckedComboBoxEdit
        cc.Properties.Items.Add("x", CheckState.Unchecked, True)
        cc.Properties.Items.Add("y", CheckState.Unchecked, True)
        cc.Text = "y"
        Assert.Equal(CheckState.Checked, cc.Properties.Items(1).CheckState)
        Assert.Equal(CheckState.Unchecked, cc.Properties.Items(0).CheckState)
    End Sub

    <Fact>
    Public Sub DockingManagerDocksTreeControl()
        Dim f As New Form
        Dim tv As New Crownwood.DotNetMagic.Controls.TreeControl
        Dim n As New Crownwood.DotNetMagic.Controls.Node("root") With {.Key = "k"}
        tv.Nodes.Add(n)
        tv.SelectedNode = n
        Assert.Equal("k", tv.SelectedNode.Key)
        Dim dm As New Crownwood.DotNetMagic.Docking.DockingManager(f, Crownwood.DotNetMagic.Common.VisualStyle.IDE)
        dm.AddContentWithState(dm.Contents.Add(tv, "T"), Crownwood.DotNetMagic.Docking.State.DockLeft)
        Assert.Equal(DockStyle.Left, tv.Parent.Dock)
        Assert.Same(f, tv.Parent.Parent)
    End Sub
End Class

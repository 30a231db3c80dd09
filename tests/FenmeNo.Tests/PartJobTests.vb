Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Part

''' <summary>
''' 零件与产品结构的作业（054）：结构编辑器、代号搜索的“下一个”、材料成本、图档节点菜单、目录中新建零件、ERP 导出的零件、批量修改的权限。
''' </summary>
<Collection("PDM.mdb")>
Public Class PartJobTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitFunctionConfig(265)
        Define.InitClientConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    ''' <summary>sa 检出的部件（重量 10，价格 0），两个子件：数量 2 的 (3kg, 5元) 和数量 3 的 (1kg, 7元)，都在目录 2 中</summary>
    Private Shared Function NewStructure() As String
        Dim root As String = "J" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim parts = {Tuple.Create(root, 10, 0), Tuple.Create(root & "A", 3, 5), Tuple.Create(root & "B", 1, 7)}
        For Each p In parts
            AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('{p.Item1}','n',0,1,4,'sa','{p.Item1}')")
            AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime,weight,price) values ('{p.Item1}',1,'{p.Item1}','n',2,'通用零件','sa','2026-01-01 08:00:00',{p.Item2},{p.Item3})")
            AccessDatabase.ExecuteNonQuery($"insert into pdmfolder (containerid,goodsclsid,goodsclsname,goodsoid,goodsver,isshortcut) values ('2','PartMaster','零件','{p.Item1}','1',0)")
        Next
        AccessDatabase.ExecuteNonQuery($"insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('{root}',1,'{root}A',0,2,1,1),('{root}',1,'{root}B',0,3,2,1)")
        Return root
    End Function

    Private Shared Function OpenPsm(ByVal id As String) As FrmPSM
        Assert.True(UilPartCommFunc.ViewPS(0, id, 1, True, Nothing, False))
        Return Application.OpenForms.OfType(Of FrmPSM)().Last()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Member(ByVal frm As Object, ByVal name As String) As Object
        Return frm.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm, Nothing)
    End Function

    ''' <summary>Runs the action; a modal window it opens is handed to onDialog and closed from a timer, so the test never blocks</summary>
    Private Shared Sub WithDialogs(ByVal action As Action, ByVal onDialog As Action(Of Form))
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal Then
                                           onDialog(f)
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StructureEditorShowsTheSubPartsAndKeepsThemOnRefresh()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        Assert.Equal(root & ",1", tv.Nodes(0).Text)
        ' 图档关联, then the sub-parts in serial order
        Dim children = tv.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
        Assert.Equal({ResourceComm.GetResourceInfo("C_relateimgdoc"), root & "A,1", root & "B,1"}, children)
        CType(Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1Refresh"), ToolStripItem).PerformClick()
        Assert.Equal(3, tv.Nodes(0).Nodes.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SearchNextStepsThroughTheMatchesAndWrapsToTheFirst()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        tv.SelectedNode = tv.Nodes(0)
        Find(Of TextBox)(frm, "txtSearch").Text = root
        Find(Of Button)(frm, "cmdSearch").PerformClick()
        Dim seen As New List(Of String) From {tv.SelectedNode.Text}
        For i As Integer = 1 To 3
            Find(Of Button)(frm, "ButtonSearchNext").PerformClick()
            seen.Add(tv.SelectedNode.Text)
        Next
        Assert.Equal({root & ",1", root & "A,1", root & "B,1", root & ",1"}, seen.ToArray())
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub MaterialCostSumsWeightAndPriceTimesQuantityOfTheLeaves()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim weight As String = "", price As String = "", part As String = ""
        WithDialogs(Sub() CType(Member(frm, "mnuSum"), ToolStripMenuItem).PerformClick(),
                    Sub(d)
                        weight = Find(Of Label)(d, "lblWeight").Text
                        price = Find(Of Label)(d, "lblPrice").Text
                        part = Find(Of Label)(d, "lblPart").Text
                    End Sub)
        ' 2 × 3kg + 3 × 1kg; 2 × 5 + 3 × 7
        Assert.Equal("9", weight)
        Assert.Equal("31", price)
        Assert.Equal(root, part)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheDocumentNodeOfAnEditablePartOffersNewAndAddDocument()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        tv.SelectedNode = tv.Nodes(0).Nodes(0)
        GetType(FrmPSM).GetMethod("TvMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {tv.SelectedNode})
        Assert.Same(Member(frm, "mnupopdoc"), tv.ContextMenuStrip)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheErpExportTakesThePartsThatTookEffectInsideTheWindow()
        Dim root As String = NewStructure()
        AccessDatabase.ExecuteNonQuery($"update partrevision set status=1,effecttime='2020-05-05 10:00:00' where id='{root}'")
        Dim ids = Function(b As String, e As String) PartCommFunc.GetPartsLimitEffectTime(b, e).Cast(Of Collection)().Select(Function(c) c("EvvovoObjectId").ToString()).ToList()
        Assert.Contains(root, ids("2020-05-05 9:00:00", "2020-05-05 11:00:00"))
        Assert.DoesNotContain(root, ids("2020-05-05 10:30:00", "2020-05-05 11:00:00"))
    End Sub

    <Fact>
    Public Sub TheHolderEditsThePartAndTheSeededPropertyRightsOpenTheBatchEditCells()
        Dim root As String = NewStructure()
        Dim part As New PDMPart With {.PartID = root, .Ver = 1, .PartProperty = Define.g_GetPartProp}
        Assert.True(part.GetProperty(Nothing))
        Assert.Equal("sa", part.GetValue("holder"))
        Assert.True(part.IsEditable)
        AccessDatabase.ExecuteNonQuery($"update pmaster set holder='u1' where id='{root}'")
        Assert.True(part.GetProperty(Nothing))
        Assert.False(part.IsEditable)
        For Each prop As String In {"name", "weight", "price"}
            Assert.True(Define.g_RightClass.IfHasPropRight("part", prop, RoleRight.Browse, root, 1), prop)
        Next
        Assert.False(Define.g_RightClass.IfHasPropRight("part", "type", RoleRight.Browse, root, 1))
    End Sub
End Class

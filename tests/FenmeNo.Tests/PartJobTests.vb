' Runs the part and product-structure jobs of UIL.Part on the shared PDM.mdb as sa. These are the
' structure editor FrmPSM with its BOM panel, search, cost sum, menus and dialogs, plus the part
' list, structure compare, copy, checkout, usage report, property order and the property rights of
' RightGet. Most tests seed a fresh three-part assembly with NewStructure and open FrmPSM on it
' through OpenPsm. They reach controls by name with Find and non-public menu items with Member,
' and let WithDialogs answer modal windows. Assertions read the forms' controls or query
' partrevision, pmaster, parttopart, pdmfolder and related tables.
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
Imports Evvovo.FenmeNo.UIL.Order

''' <summary>
''' 零件与产品结构的作业（UIL.Part）：结构编辑器、结构检查、BOM 面板、结构描述、代号搜索的“下一个”、材料成本、图档节点菜单、目录中新建零件、ERP 导出的零件、批量修改的权限、零件查询、子件排序、复制零件、结构比较。
''' </summary>
<Collection("PDM.mdb")>
Public Class PartJobTests

    ''' <summary>
    ''' Function config 265, client config 0 and the program's start-up are loaded before any form
    ''' is opened.
    ''' </summary>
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
        ' A root id made from a GUID keeps parts from earlier runs out of queries that match by id
        ' or prefix, such as like 'J1a2b3c4d%'.
        Dim root As String = "J" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Each tuple is id, weight and price.
        Dim parts = {Tuple.Create(root, 10, 0), Tuple.Create(root & "A", 3, 5), Tuple.Create(root & "B", 1, 7)}
        For Each p In parts
            ' Master rows are held by sa; the holder test below relies on this.
            AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('{p.Item1}','n',0,1,4,'sa','{p.Item1}')")
            AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime,weight,price) values ('{p.Item1}',1,'{p.Item1}','n',2,'通用零件','sa','2026-01-01 08:00:00',{p.Item2},{p.Item3})")
            ' All three parts are filed in folder 2 as PartMaster items.
            AccessDatabase.ExecuteNonQuery($"insert into pdmfolder (containerid,goodsclsid,goodsclsname,goodsoid,goodsver,isshortcut) values ('2','PartMaster','零件','{p.Item1}','1',0)")
        Next
        ' Sub-links have quantities 2 and 3 and serials 1 and 2, which put A before B.
        AccessDatabase.ExecuteNonQuery($"insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('{root}',1,'{root}A',0,2,1,1),('{root}',1,'{root}B',0,3,2,1)")
        Return root
    End Function

    Private Shared Function OpenPsm(ByVal id As String) As FrmPSM
        ' ViewPS returns True once the editor is open; Last takes the most recently opened FrmPSM.
        Assert.True(UilPartCommFunc.ViewPS(0, id, 1, True, Nothing, False))
        Return Application.OpenForms.OfType(Of FrmPSM)().Last()
    End Function

    Friend Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        ' Searches the whole control tree; when no control has the name, indexing the empty result
        ' throws.
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Member(ByVal frm As Object, ByVal name As String) As Object
        ' Reads a public or non-public instance property by name; WithEvents menu items are
        ' properties in VB, so this reaches the form's menus.
        Return frm.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm, Nothing)
    End Function

    ''' <summary>Runs the action; a modal window it opens is handed to onDialog and closed from a timer, so the test never blocks</summary>
    Private Shared Sub WithDialogs(ByVal action As Action, ByVal onDialog As Action(Of Form))
        ' Per tick, the first modal form found is handed to onDialog and then closed. onDialog
        ' must do all its work synchronously, and Close has no effect on a dialog its own OK
        ' already closed.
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
            ' Disposing stops the timer even when the action throws.
            timer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StructureEditorShowsTheSubPartsAndKeepsThemOnRefresh()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        ' Nodes read "id,version".
        Assert.Equal(root & ",1", tv.Nodes(0).Text)
        ' 相关图档, then the sub-parts in serial order
        Dim children = tv.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
        Assert.Equal({ResourceComm.GetResourceInfo("C_relateimgdoc"), root & "A,1", root & "B,1"}, children)
        CType(Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1Refresh"), ToolStripItem).PerformClick()
        ' A refresh rebuilds the same three children instead of adding to them.
        Assert.Equal(3, tv.Nodes(0).Nodes.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheBomPanelListsThePropertiesAndSubPartsAndCancelClosesIt()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        ' The BOM button works on the selected node.
        tv.SelectedNode = tv.Nodes(0)
        Dim bom As ToolStripItem = Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1bom")
        bom.PerformClick()
        Dim part As DataGridView = Find(Of DataGridView)(frm, "dgvPart")
        ' The first row of the part grid is the label for the part code, then the root's value.
        Assert.Equal({"零件代号", root}, {part.Rows(0).Cells(0).Value, part.Rows(0).Cells(1).Value})
        Dim subs As DataGridView = Find(Of DataGridView)(frm, "dgvSub")
        ' Column 2 of the sub grid is the sub-part id and column 4 its name, n as seeded.
        Assert.Equal({root & "A", "n"}, {subs.Rows(0).Cells(2).Value, subs.Rows(0).Cells(4).Value})
        Find(Of Button)(frm, "cmdCancel").PerformClick()
        ' Cancel hides the BOM tab control and leaves the button enabled.
        Assert.True(bom.Enabled)
        Assert.False(Find(Of TabControl)(frm, "stBom").Visible)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheBomPanelOfAPartWithoutDocumentsListsNoneAfterOneWithADocument()
        Dim root As String = NewStructure()
        ' A random nine-digit oid keeps the new document apart from other documents.
        Dim oid As String = CStr(New Random().Next(100000000, 999999999))
        AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater) values ('{oid}','n','零件图',1,8,'',0,'a.prt','sa')")
        AccessDatabase.ExecuteNonQuery($"insert into binaryfiles (filename,docrevision,orgname,filesize) values ('{oid}','1','a.prt',2048)")
        ' The document is linked to version 1 of the root only.
        AccessDatabase.ExecuteNonQuery($"insert into parttodoc (PartID,partVersion,docID,DocVersion,typename,doccreater,docName,Viewtype) values ('{root}',1,'{oid}',1,'零件图','sa','n',1)")
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        Dim bom As ToolStripItem = Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1bom")
        Dim docs As DataGridView = Find(Of DataGridView)(frm, "dgvDoc")
        tv.SelectedNode = tv.Nodes(0)
        bom.PerformClick()
        ' Column 2 of the document grid is the file name.
        Assert.Equal("a.prt", docs.Rows(0).Cells(2).Value)
        Find(Of Button)(frm, "cmdCancel").PerformClick()
        ' 子件 A 没有图档
        tv.SelectedNode = tv.Nodes(0).Nodes(1)
        bom.PerformClick()
        ' After the root's document was shown, A's empty list must not keep that row.
        Assert.Equal(0, docs.RowCount)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheStructureAsOfAPickedTimeOf2359ShowsItsSubParts()
        Dim root As String = NewStructure()
        ' All three parts get status 1 and the same earlier effect time, and their holders are
        ' cleared.
        AccessDatabase.ExecuteNonQuery($"update partrevision set status=1,effecttime='2020-05-05 10:00:00' where id like '{root}%'")
        AccessDatabase.ExecuteNonQuery($"update pmaster set holder='' where id like '{root}%'")
        Dim frm As FrmPSM = OpenPsm(root)
        Find(Of CheckBox)(frm, "chkDate").Checked = True
        ' The picked time is a minute before midnight and later than every effect time, so the
        ' refresh shows the documents node plus A and B.
        Find(Of DateTimePicker)(frm, "txtDate").Value = New Date(2024, 3, 5, 23, 59, 0)
        CType(Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1Refresh"), ToolStripItem).PerformClick()
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        Assert.Equal(3, tv.Nodes(0).Nodes.Count)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub DecliningTheUndoOfAReferencedSubPartLeavesLaterWritesToTheDatabase()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        ' The undo targets sub-part A.
        tv.SelectedNode = tv.Nodes(0).Nodes(1)
        ' 撤销？是；子件被部件引用，仍撤销？否；其余的消息框关掉
        Dim boxes As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           boxes += 1
                                           ' The first box is answered Yes, every later one No,
                                           ' and a box without such a button is closed.
                                           Dim answer As String = If(boxes = 1, "Yes", "No")
                                           Dim button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = answer)
                                           If button IsNot Nothing Then button.PerformClick() Else f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            CType(Member(frm, "mnupoppartUndo"), ToolStripMenuItem).PerformClick()
            ' This write comes after the declined undo and must still be there after the cancel in
            ' the Finally.
            AccessDatabase.ExecuteNonQuery($"update partrevision set price=9 where id='{root}'")
        Finally
            timer.Dispose()
            AccessDatabase.CancelTransTasks()
        End Try
        Assert.Equal(9, CInt(AccessDatabase.ExecuteScalar($"select price from partrevision where id='{root}'")))
        ' A's revision is still present because the undo was declined.
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar($"select count(*) from partrevision where id='{root}A'")))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheStructureCheckWritesItsReportIntoTheWorkFolder()
        Dim root As String = NewStructure()
        ' 登录给的工作目录，不带末尾的分隔符
        Define.g_PdmSystem.WorkFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmwork" & Guid.NewGuid().ToString("N"))).FullName
        Using frm As FrmPSM = OpenPsm(root)
            Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
            tv.SelectedNode = tv.Nodes(0)
            ' 消息框关掉，不打开报告
            ViewConfigReportTests.Answering(New Dictionary(Of String, Action(Of Form)), Sub() Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1cfgcheck").PerformClick())
        End Using
        ' Single fails unless exactly one .txt report was written into the fresh work folder.
        Dim report As String = IO.File.ReadAllText(IO.Directory.GetFiles(Define.g_PdmSystem.WorkFolder, "*.txt").Single())
        ' 子件由 sa 检出
        Assert.Contains($"零件 [ {root}A ]   按  [ sa ]  已检出", report)
    End Sub

    <Fact>
    Public Sub ThePartListOfTheStructureViewHeadsEachColumnWithWhatItHolds()
        ' 代号不是内部编号的零件（如 CAD 检入的：编号 1、2，代号 EX-001）
        Dim root As String = NewStructure()
        ' Codes become C plus the id, so code and id columns hold different text and a swapped
        ' column shows.
        AccessDatabase.ExecuteNonQuery($"update partrevision set EvvovoObjectId='C' || id where id like '{root}%'")
        Dim frm As FrmPSM = OpenPsm(root)
        Find(Of TreeView)(frm, "tvPS").SelectedNode = Find(Of TreeView)(frm, "tvPS").Nodes(0)
        Dim lv As ListView = Find(Of ListView)(frm, "lvInfo")
        ' under looks a cell up by column header text rather than by position.
        Dim under = Function(row As Integer, head As String) lv.Items(row).SubItems(lv.Columns.Cast(Of ColumnHeader)().First(Function(c) c.Text = head).Index).Text
        ' Row 0 is the root; row 1 is the link to A, with A's code and the parent and child ids.
        Assert.Equal({"C" & root, "1", "C" & root & "A", root, root & "A"}, {under(0, "零件代号"), under(0, "版本"), under(1, "零件代号"), under(1, "父零件编号"), under(1, "子零件编号")})
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub EditingThePartFromTheStructureViewStoresItsWeightAndPrice()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Find(Of TreeView)(frm, "tvPS").SelectedNode = Find(Of TreeView)(frm, "tvPS").Nodes(0)
        ' The edit window opens from the root node's menu item.
        CType(Member(frm, "mnupoppartedit"), ToolStripMenuItem).PerformClick()
        Dim edit As FrmCreateData = Application.OpenForms.OfType(Of FrmCreateData)().Single()
        ' 点进数字框（值是表里读出的数），改了，离开再点回来
        For Each entry In {Tuple.Create("price", "17"), Tuple.Create("weight", "4"), Tuple.Create("price", "17")}
            Dim box As TextBox = PartDataObjectTests.Box(edit, entry.Item1)
            box.Select()
            box.Text = entry.Item2
        Next
        Find(Of Button)(edit, "cmdOK").PerformClick()
        ' Weight and price read back as 4.0 and 17.0 in the text concatenation.
        Assert.Equal("4.0|17.0", AccessDatabase.ExecuteScalar($"select weight||'|'||price from partrevision where id='{root}' and version=1"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheStructureDescriptionSavesTheQuantityAndRemarkOfTheLink()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        tv.SelectedNode = tv.Nodes(0).Nodes(1)
        ' The structure-description dialog of the selected A link is filled with quantity 5 and
        ' remark r.
        WithDialogs(Sub() CType(Member(frm, "mnupoppartstruc"), ToolStripMenuItem).PerformClick(),
                    Sub(d)
                        For Each box In {Tuple.Create("number", "5"), Tuple.Create("remark", "r")}
                            Dim txt As TextBox = Find(Of TextBox)(d, box.Item1)
                            txt.Text = box.Item2
                            ' Each box is left after typing, as a user tabbing out would leave it.
                            DocumentJobTests.Raise(txt, "OnLeave")
                        Next
                        Find(Of Button)(d, "cmdOK").PerformClick()
                    End Sub)
        ' Only a row for this link with quantity 5 holds the remark.
        Assert.Equal("r", AccessDatabase.ExecuteScalar($"select remark from parttopart where superid='{root}' and subid='{root}A' and number=5"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SearchNextStepsThroughTheMatchesAndWrapsToTheFirst()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        tv.SelectedNode = tv.Nodes(0)
        ' The root id is a prefix of all three codes, so each part matches.
        Find(Of TextBox)(frm, "txtSearch").Text = root
        Find(Of Button)(frm, "cmdSearch").PerformClick()
        Dim seen As New List(Of String) From {tv.SelectedNode.Text}
        For i As Integer = 1 To 3
            Find(Of Button)(frm, "ButtonSearchNext").PerformClick()
            seen.Add(tv.SelectedNode.Text)
        Next
        ' Search selects the root; three Next clicks go to A, B and back to the root.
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
        ' The part label names the root the sum was taken for.
        Assert.Equal(root, part)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheDocumentNodeOfAnEditablePartOffersNewAndAddDocument()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        tv.SelectedNode = tv.Nodes(0).Nodes(0)
        ' TvMouseClick is private; invoking it as a click on the documents node sets the tree's
        ' context menu.
        GetType(FrmPSM).GetMethod("TvMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {tv.SelectedNode})
        ' Same instance, since both come from the form's mnupopdoc property.
        Assert.Same(Member(frm, "mnupopdoc"), tv.ContextMenuStrip)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TheErpExportTakesThePartsThatTookEffectInsideTheWindow()
        Dim root As String = NewStructure()
        AccessDatabase.ExecuteNonQuery($"update partrevision set status=1,effecttime='2020-05-05 10:00:00' where id='{root}'")
        ' ids lists the codes of the parts GetPartsLimitEffectTime returns for the window from b
        ' to e.
        Dim ids = Function(b As String, e As String) PartCommFunc.GetPartsLimitEffectTime(b, e).Cast(Of Collection)().Select(Function(c) c("EvvovoObjectId").ToString()).ToList()
        ' The root took effect at ten o'clock, inside the first window and before the second, so
        ' it is in the one list and not the other.
        Assert.Contains(root, ids("2020-05-05 9:00:00", "2020-05-05 11:00:00"))
        Assert.DoesNotContain(root, ids("2020-05-05 10:30:00", "2020-05-05 11:00:00"))
    End Sub

    <Fact>
    Public Sub TheHolderEditsThePartAndTheSeededPropertyRightsOpenTheBatchEditCells()
        Dim root As String = NewStructure()
        ' The part is loaded with the global part property set.
        Dim part As New PDMPart With {.PartID = root, .Ver = 1, .PartProperty = Define.g_GetPartProp}
        Assert.True(part.GetProperty(Nothing))
        Assert.Equal("sa", part.GetValue("holder"))
        ' Editable while sa holds the master row; once u1 is holder, reloading makes it read-only.
        Assert.True(part.IsEditable)
        AccessDatabase.ExecuteNonQuery($"update pmaster set holder='u1' where id='{root}'")
        Assert.True(part.GetProperty(Nothing))
        Assert.False(part.IsEditable)
        For Each prop As String In {"name", "weight", "price"}
            ' Seeded rights grant browse on name, weight and price for the part, but not on type.
            Assert.True(Define.g_RightClass.IfHasPropRight("part", prop, RoleRight.Browse, root, 1), prop)
        Next
        Assert.False(Define.g_RightClass.IfHasPropRight("part", "type", RoleRight.Browse, root, 1))
    End Sub

    ' Value rules on a numeric attribute compare numbers: weight 10 is over 9.
    <Fact>
    Public Sub AValueRuleOnANumericAttributeComparesNumbers()
        Dim root As String = NewStructure()
        Dim rights As New DEL.RightClass.RightGet
        ' The create rule grants 6 for weight > 9, and the browse rule on name carries the same
        ' condition.
        rights.PartPropCol.Add(New ObjpropRights With {.PropType = "partprop", .PropId = "weight", .PropOperate = ">", .PropValue = "9", .PropRight = 6})
        rights.PropRightCol.Add(New RightsProp2 With {.PropType = "part", .Prop = "name", .PropRight = RoleRight.Browse, .PropId = "weight", .PropOperate = ">", .PropValue = "9"})
        ' Root weight 10 passes > 9 compared as numbers; compared as text, "10" sorts before "9".
        Assert.True(rights.IfHasPropRight("part", "name", RoleRight.Browse, root, 1))
        ' Weight 10 meets the rule, so the create right is 6.
        Assert.Equal(6, rights.GetPartCreateRight("partmaster", {Nothing, New ProCol With {.PropId = "weight", .PropValue = "10"}}))
    End Sub

    ' A matching rule that grants nothing keeps a later matching rule from granting anything.
    <Fact>
    Public Sub AMatchingCreateRuleOfNoRightIsNotOverriddenByALaterOne()
        Dim rights As New DEL.RightClass.RightGet
        rights.PartPropCol.Add(New ObjpropRights With {.PropType = "partprop", .PropId = "name", .PropOperate = "=", .PropValue = "n", .PropRight = 0})
        rights.PartPropCol.Add(New ObjpropRights With {.PropType = "partprop", .PropId = "name", .PropOperate = "like", .PropValue = "n*", .PropRight = 7})
        ' Both rules match name n: the = rule grants 0, the like rule 7, and the result is 0.
        Assert.Equal(0, rights.GetPartCreateRight("partmaster", {Nothing, New ProCol With {.PropId = "name", .PropValue = "n"}}))
    End Sub

    <Fact>
    Public Sub ThePartListAsksForItsConditionsFirstAndListsTheirResult()
        NewStructure()
        Dim list As FrmPartList = Nothing
        ' CmdExit closes the conditions dialog, and QueryPart then returns Nothing instead of a
        ' list.
        WithDialogs(Sub() list = UilPartCommFunc.QueryPart(Nothing, 0, False), Sub(d) Find(Of Button)(d, "CmdExit").PerformClick())
        Assert.Null(list)
        ' CmdQuery runs the conditions, and the list opens with at least one part.
        WithDialogs(Sub() list = UilPartCommFunc.QueryPart(Nothing, 0, False), Sub(d) Find(Of Button)(d, "CmdQuery").PerformClick())
        Assert.NotEmpty(Find(Of ListView)(list, "lvPart").Items)
        list.Dispose()
    End Sub

    Private Shared Function Serial(ByVal root As String, ByVal subId As String) As Integer
        Return CInt(AccessDatabase.ExecuteScalar($"select serial from parttopart where superid='{root}' and subid='{subId}'"))
    End Function

    <Fact>
    Public Sub ReorderingSubPartsInTheirDialogSavesTheNewSerials()
        Dim root As String = NewStructure()
        Dim frm As FrmPSM = OpenPsm(root)
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvPS")
        tv.SelectedNode = tv.Nodes(0)
        ' The private click handler is invoked on the root before the serial item is used.
        GetType(FrmPSM).GetMethod("TvMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {tv.SelectedNode})
        Dim inside As Boolean
        WithDialogs(Sub() CType(Member(frm, "mnupoppartserial"), ToolStripMenuItem).PerformClick(),
                    Sub(d)
                        Dim ok As Button = Find(Of Button)(d, "cmdOk")
                        ' Layout check: OK lies inside the client area and the list ends above it.
                        inside = ok.Bottom <= d.ClientSize.Height AndAlso Find(Of ListView)(d, "LvPart").Bottom < ok.Top
                        ' 第一个子件移到第 2 位
                        Find(Of TextBox)(d, "txtSerial").Text = "2"
                        ' The handler is invoked without a key event and moves the first sub-part
                        ' to position 2.
                        d.GetType().GetMethod("TxtSerialKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, Nothing)
                        ok.PerformClick()
                    End Sub)
        Assert.True(inside)
        ' A and B swap serials from 1 and 2 to 2 and 1.
        Assert.Equal({2, 1}, {Serial(root, root & "A"), Serial(root, root & "B")})
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub ACopyGoesWithItsStructureIntoTheFolderPickedInTheDialog()
        Dim root As String = NewStructure()
        ' 代号末尾不是数字时窗体加载即提示手工填写（MsgBox）
        WithDialogs(Sub() UilPartCommFunc.CopyPart(root, 1, True, False, True, ""), Sub(d) Return)
        Dim frm As FrmCreatePart = Application.OpenForms.OfType(Of FrmCreatePart)().Last()
        Dim picker As Control = Find(Of Control)(frm, "FolderTree1")
        ' The folder picker fits inside its parent.
        Assert.True(picker.Right <= picker.Parent.ClientSize.Width AndAlso picker.Bottom <= picker.Parent.ClientSize.Height)
        ' Tag takes the folder id and Text its name, which picks folder 1 without opening the
        ' picker.
        picker.Tag = "1"
        picker.Text = "目录"
        ' The copy's code is the root's with C appended, found afterwards through EvvovoObjectId.
        Find(Of TextBox)(frm, "txtPartId").Text = root & "C"
        WithDialogs(Sub() Find(Of Button)(frm, "cmdImport").PerformClick(), Sub(d) Return)
        Dim copy As String = CStr(AccessDatabase.ExecuteScalar($"select id from pmaster where EvvovoObjectId='{root}C'"))
        ' Both sub-part links come with the copy, which is filed in folder 1.
        Assert.Equal(2, CInt(AccessDatabase.ExecuteScalar($"select count(*) from parttopart where superid='{copy}'")))
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar($"select count(*) from pdmfolder where containerid='1' and goodsoid='{copy}'")))
    End Sub

    <Fact>
    Public Sub CheckingOutToANewVersionCarriesEveryConfigurationCondition()
        Dim root As String = NewStructure()
        ' Two conditions hang on version 1 of the root, one per sub-part.
        AccessDatabase.ExecuteNonQuery($"insert into cfgcondition (superid,superver,subid,listno,logicoperation,value,condition,viewtype) values ('{root}',1,'{root}A',0,'','1','C = 1',1),('{root}',1,'{root}B',0,'','2','C = 2',1)")
        ' An empty string from CheckoutPart means success, and the checkout creates version 2.
        Assert.Equal("", PartCommFunc.CheckoutPart(root, root, "n", 1, True))
        ' Both conditions are copied to superver 2.
        Assert.Equal(2, CInt(AccessDatabase.ExecuteScalar($"select count(*) from cfgcondition where superid='{root}' and superver=2")))
    End Sub

    <Fact>
    Public Sub TheSecondPartChosenInTheListIsComparedWithTheFirst()
        Dim a As String = NewStructure(), b As String = NewStructure()
        Dim list As New FrmPartList With {.strSqlSource = $"select * from partrevision join pmaster on (partrevision.id=pmaster.id) where partrevision.id in ('{a}','{b}')"}
        list.Show()
        Dim lv As ListView = Find(Of ListView)(list, "lvPart")
        ' a and b are re-read in list order, so a is the first item focused.
        a = lv.Items(0).Text : b = lv.Items(1).Text
        ' b loses B, and its A link points at a's A with quantity 5: one missing child and one
        ' changed quantity.
        AccessDatabase.ExecuteNonQuery($"delete from parttopart where superid='{b}' and subid='{b}B'")
        AccessDatabase.ExecuteNonQuery($"update parttopart set subid='{a}A',number=5 where superid='{b}' and subid='{b}A'")
        ' Each item is focused in turn and compare clicked, so a is chosen first and b second.
        For Each item As ListViewItem In lv.Items
            item.Focused = True
            Find(Of ToolStrip)(list, "Toolbar1").Items("compare").PerformClick()
        Next
        Dim frm As FrmProductStructureCompare = Application.OpenForms.OfType(Of FrmProductStructureCompare)().Last()
        Assert.Equal(b, frm.PartId2)
        ' Output asks for a style; OK in FrmPsmCompareStyle accepts it.
        WithDialogs(Sub() frm.ToolStripButtonOutput.PerformClick(), Sub(d) CType(d, FrmPsmCompareStyle).cmdOk.PerformClick())
        ' b 少了子件 aB（数量 3），子件 aA 的数量 2 在 b 中是 5
        Dim rows = Find(Of ListView)(frm, "LvChange").Items.Cast(Of ListViewItem)().Select(Function(i) $"{i.Text.Trim()}|{i.SubItems(4).Text}|{i.SubItems(5).Text}").ToList()
        Assert.Contains(a & "B||", rows)
        Assert.Contains(a & "A|5|2", rows)
        frm.Dispose()
        list.Dispose()
    End Sub

    <Fact>
    Public Sub TheAddSubPartDialogClosedAfterARefusedOkCountsAsCancelled()
        Using dlg As New FrmAddSubPart
            dlg.Show()
            ' 代号为空：提示后留在对话框，再关掉窗口
            WithDialogs(Sub() Find(Of Button)(dlg, "cmdOk").PerformClick(), Sub(d) Return)
            dlg.Close()
            ' bCancel is True after the window is closed following a refused OK.
            Assert.True(dlg.bCancel)
        End Using
    End Sub

    <Fact>
    Public Sub ThePartDialogReadsEveryPartOfTheDrawingsBom()
        ' 抽取写出的明细表：属性个数、属性名、一行空行、零件个数，然后每个零件一行 "---->" 及其值
        Dim bom As String = IO.Path.GetTempFileName()
        ' Two attributes, DrawingNo and Qty, then two parts: EX-002 with 4 and EX-003 with 1,
        ' written as UTF-8 without a byte order mark.
        IO.File.WriteAllLines(bom, {"2", "DrawingNo", "Qty", "", "2", "---->1", "EX-002", "4", "---->2", "EX-003", "1"}, New Text.UTF8Encoding(False))
        Using frm As New FrmCreatePart
            ' strFileName is private; it is set to the drawing whose BOM is read.
            GetType(FrmCreatePart).GetField("strFileName", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, "EX-001.dwg")
            Dim rows As New Collection
            WithDialogs(Sub() frm.BomGet(bom, rows), Sub(d) Return)
            Assert.Equal(2, rows.Count)
            ' Item 1 of a row is its first BOM attribute, so the second row holds EX-003.
            Assert.Equal("EX-003", CType(rows(2), Evvovo.FenmeNo.DEL.ClassProp.ColProperties).Item(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub TheUsageReportListsAVersionThatHasNoCreator()
        Dim root As String = NewStructure()
        ' A's revision loses its creator, and A must still be listed.
        AccessDatabase.ExecuteNonQuery($"update partrevision set creater=null where id='{root}A'")
        Using frm As New FrmPartmasterUsed
            frm.Show()
            Find(Of TextBox)(frm, "txtSubID").Text = root & "A"
            Find(Of Button)(frm, "cmdOK").PerformClick()
            Assert.Contains(root & "A", Find(Of ListView)(frm, "lv").Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ThePickedDateOfTheSecondSideFindsTheVersionOfAPartWhoseCodeIsNotItsId()
        Dim a As String = NewStructure(), b As String = NewStructure()
        ' Codes become C plus the id in both the master and the revision rows.
        AccessDatabase.ExecuteNonQuery($"update pmaster set EvvovoObjectId='C'||id where id in ('{a}','{b}')")
        AccessDatabase.ExecuteNonQuery($"update partrevision set EvvovoObjectId='C'||id where id in ('{a}','{b}')")
        ' Version 2 of b is given a later create time than the seeded version 1.
        AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('{b}',2,'C{b}','n',2,'通用零件','sa','2026-03-01 08:00:00')")
        ' The list holds a and version 2 of b.
        Dim list As New FrmPartList With {.strSqlSource = $"select * from partrevision join pmaster on (partrevision.id=pmaster.id) where partrevision.id='{a}' or (partrevision.id='{b}' and partrevision.version=2)"}
        list.Show()
        Dim lv As ListView = Find(Of ListView)(list, "lvPart")
        For Each code As String In {"C" & a, "C" & b}
            ' Items are picked by the code column, independent of list order.
            lv.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(lv.Columns("EvvovoObjectId").Index).Text = code).Focused = True
            Find(Of ToolStrip)(list, "Toolbar1").Items("compare").PerformClick()
        Next
        Dim frm As FrmProductStructureCompare = Application.OpenForms.OfType(Of FrmProductStructureCompare)().Last()
        ' 第二侧选在版本 2 生效之前：根节点回到版本 1，标签仍用零件的 id
        WithDialogs(Sub() Find(Of Control)(frm, "DTPicker2").Text = "2026-02-01 10:00:00", Sub(d) Return)
        ' The root node reads code__version, and its tag reads prt__id__version@.
        Assert.Equal($"C{b}__1", frm.Tv2.Nodes(0).Text)
        Assert.Equal($"prt__{b}__1@", frm.Tv2.Nodes(0).Tag)
        frm.Dispose()
        list.Dispose()
    End Sub

    <Fact>
    Public Sub SavingThePropertyOrderOfAnotherUserKeepsTheOrderOfTheLoggedInOne()
        Dim prop As String = "P" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' sa's own order row has serial 1.
        AccessDatabase.ExecuteNonQuery($"insert into FenmeNoPropOrder (pdmuserid,pdmtypeid,pdmpropid,pdmpropname,pdmserial,pdmisshow,pdmremark) values ('sa','t','{prop}','n',1,1,' ')")
        ' Saving serial 7 for another user, u plus the property id, adds that user's row and must
        ' leave sa's at 1.
        PartCommFunc.SavePartPropDisplayOrder("u" & prop, prop, 7, 0)
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar($"select pdmserial from FenmeNoPropOrder where pdmuserid='sa' and pdmpropid='{prop}'")))
        Assert.Equal(7, CInt(AccessDatabase.ExecuteScalar($"select pdmserial from FenmeNoPropOrder where pdmuserid='u{prop}' and pdmpropid='{prop}'")))
    End Sub
End Class

' Drives the folder manager, folder picker and workspace windows and the PDMFolder rules against
' the shared seeded PDM.mdb, with the full-text index checked last. The constructor resets the
' global Define.g_PdmSystem to user sa and starts the program before each test, since xUnit builds
' a new instance for every test. Most tests first write their own rows with GUID-based names
' through FolderWithPart or CreateFolder. They then open FrmFolderManage and reach its private
' controls, handlers and fields by reflection through Field, SetField and ShowFolder. Forms are
' closed in Finally blocks because several tests find the window by name in Application.OpenForms.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.FullTxtSearch
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Folder

''' <summary>目录管理、目录选择、我的工作区，在种子 PDM.mdb 上</summary>
<Collection("PDM.mdb")>
Public Class FolderJobTests

    ''' <summary>
    ''' Runs before every test, so each one starts from the same global user, server and function
    ''' configuration whatever the previous test left behind.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitFunctionConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    Private Shared Function Count(ByVal sql As String) As Integer
        ' Callers pass the table and its where clause, e.g. Count("prdfolder where folder_id=5")
        ' runs "select count(*) from prdfolder where folder_id=5"; CInt converts the scalar the
        ' database returns.
        Return CInt(AccessDatabase.ExecuteScalar("select count(*) from " & sql))
    End Function

    ''' <summary>数据目录（根 1）下的新目录，里面放一个零件</summary>
    Private Shared Function FolderWithPart(ByRef partId As String) As Integer
        Dim folder As New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}
        ' Eight hex digits of a new GUID keep folder and part names unique, so repeated runs on
        ' the same seeded database don't collide.
        Dim id As Integer = folder.CreateFolder("J" & Guid.NewGuid().ToString("N").Substring(0, 8), 1, 0, "")
        partId = "P" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The part's display code is "C-" plus its id; the tests read that code back from the
        ' list's first column.
        AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,supplier,creater,createtime) values ('{partId}',1,'C-{partId}','n',1,'通用零件','0','sa','2026-01-01 00:00:00')")
        ' The pmaster row starts with an empty holder; DeleteFolderStopsAtACheckedOutPart sets it
        ' to sa before deleting.
        AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,holder) values ('{partId}','n','')")
        ' Links the part to the new folder as a PartMaster object, which is what makes the
        ' folder's list show one row.
        folder.InsertObj(partId, 1, "PartMaster", "零件", id, "", 0)
        Return id
    End Function

    Private Shared Function Field(ByVal frm As Object, ByVal name As String) As Object
        ' Reads a property, public or non-public, by reflection; GetProperty returns Nothing for
        ' an unknown name, so a wrong name fails with a NullReferenceException.
        Return frm.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).GetValue(frm)
    End Function

    ''' <summary>用户右键点中的列表或目录</summary>
    Private Shared Sub SetField(ByVal frm As Object, ByVal name As String, ByVal value As Object)
        ' Only non-public instance fields are searched; an unknown name makes GetField return
        ' Nothing and SetValue then throws a NullReferenceException.
        frm.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, value)
    End Sub

    Private Shared Function ShowFolder(ByVal frm As FrmFolderManage, ByVal id As Integer) As DevExpress.XtraTreeList.TreeList
        ' Setting SelectedNode to the node keyed "folder_" & id runs the tree's selection
        ' handling, which the tests expect to refill tvlFolder with that folder's objects;
        ' Find(...)(0) throws if the folder is not loaded in the tree.
        Dim tree As TreeView = CType(frm.Controls.Find("tvFolder", True)(0), TreeView)
        tree.SelectedNode = tree.Nodes.Find("folder_" & id, True)(0)
        Return CType(frm.Controls.Find("tvlFolder", True)(0), DevExpress.XtraTreeList.TreeList)
    End Function

    <Fact>
    Public Sub FolderManagerFromTheMenuShowsTheDataFoldersAndTheirParts()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        ' OpenFolder with empty arguments shows FrmFolderManage, which the next line finds by form
        ' name.
        UilFolderCommFunc.OpenFolder("", "")
        Dim frm As FrmFolderManage = CType(Application.OpenForms("FrmFolderManage"), FrmFolderManage)
        Try
            Dim tree As TreeView = CType(frm.Controls.Find("tvFolder", True)(0), TreeView)
            Assert.Equal("目录", tree.Nodes(0).Text)
            Dim list As DevExpress.XtraTreeList.TreeList = ShowFolder(frm, id)
            Assert.Equal(1, list.Nodes.Count)
            ' Column 0 of the list row carries the display code written by FolderWithPart.
            Assert.Equal("C-" & partId, list.Nodes(0)(0).ToString)
            ' 零件类的页签：列表填上目录里的零件
            Dim tabs As TabControl = CType(frm.Controls.Find("TabControlListView", True)(0), TabControl)
            ' Picks the tab whose caption equals the part type stored on the row; First throws if
            ' no such tab exists.
            tabs.SelectedTab = tabs.TabPages.Cast(Of TabPage).First(Function(p) p.Text = "通用零件")
            Assert.Equal("C-" & partId, CType(tabs.SelectedTab.Controls(0), DevExpress.XtraTreeList.TreeList).Nodes(0)(0).ToString)
            tabs.SelectedIndex = 0
            ' 在列表里右键“新建零部件”，新零件的一行进入列表
            SetField(frm, "currentTreeList", list)
            ' The row's array is laid out as the list expects: the assert shows its last item
            ' becoming column 0, its first the id column and its fourth the goodsclsid column.
            UilCommFunc.delegateAddObject(New Collection From {New String() {"X1", "1", "零件", "PartMaster", "m", "2026-01-01", "检出", "sa", "", "C-X1"}}, id)
            Assert.Equal("C-X1|X1|PartMaster", $"{list.Nodes(1)(0)}|{list.Nodes(1)("id")}|{list.Nodes(1)("goodsclsid")}")
        Finally
            ' Closed in Finally so a failed assert leaves no FrmFolderManage behind for the next
            ' test's lookup by name.
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnAdministratorSavesTheFolderTreeAsATemplate()
        Dim name As String = "M" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Call is needed to invoke a method on a New expression as a statement; the new folder
        ' must appear under the saved template.
        Call New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}.CreateFolder(name, 1, 0, "")
        UilFolderCommFunc.OpenFolder("", "")
        Dim frm As FrmFolderManage = CType(Application.OpenForms("FrmFolderManage"), FrmFolderManage)
        Try
            ' 右键点根目录：sa 是管理员，菜单里有“保存当前结构”
            Dim tree As TreeView = CType(frm.Controls.Find("tvFolder", True)(0), TreeView)
            ' Clicking two pixels inside the root node's bounds makes the handler's hit test land
            ' on that node.
            Dim at As Drawing.Rectangle = tree.Nodes(0).Bounds
            ' Invokes the private mouse handler directly with a synthetic right click, so the
            ' context menu is prepared without real mouse input.
            frm.GetType.GetMethod("tvFolder_MouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {tree, New MouseEventArgs(MouseButtons.Right, 1, at.X + 2, at.Y + 2, 0)})
            Dim save As ToolStripMenuItem = CType(Field(frm, "ToolStripMenuItemSaveFolder"), ToolStripMenuItem)
            ' Available reflects the item's own setting even though the menu is not on screen,
            ' whereas Visible would be False while the parent menu is hidden.
            Assert.True(save.Available)
            ' While the save click runs, the FrmInputName dialog it opens gets the template name
            ' "T" plus the folder name and is confirmed.
            ProjectReportJobTests.Answering("FrmInputName", Sub(f)
                                                                CType(f, FrmInputName).txtPrdCate.Text = "T" & name
                                                                CType(f, FrmInputName).cmdOK.PerformClick()
                                                            End Sub, AddressOf save.PerformClick)
        Finally
            frm.Close()
        End Try
        ' The template is stored as a top-level FenmeNoDefaultFolder row (pdmsuperid=0) bearing
        ' the typed name.
        Dim template As Integer = CInt(AccessDatabase.ExecuteScalar($"select pdmid from FenmeNoDefaultFolder where pdmsuperid=0 and pdmname='T{name}'"))
        ' The saved structure must hold the folder created above directly under the template row.
        Assert.Equal(1, Count($"FenmeNoDefaultFolder where pdmsuperid={template} and pdmname='{name}'"))
    End Sub

    <Fact>
    Public Sub RightClickOnAColumnHeaderOpensTheListMenu()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        UilFolderCommFunc.OpenFolder("", "")
        Dim frm As FrmFolderManage = CType(Application.OpenForms("FrmFolderManage"), FrmFolderManage)
        Try
            ' 右键点列表的列头：没点中行，菜单照样打开，只是没有“复制”
            Dim list As DevExpress.XtraTreeList.TreeList = ShowFolder(frm, id)
            ' Calls the list's private mouse-up handler with a right click at x=40, y=2.
            frm.GetType.GetMethod("TreelistMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {list, New MouseEventArgs(MouseButtons.Right, 1, 40, 2, 0)})
            Dim menu As ContextMenuStrip = CType(Field(frm, "ContextMenuStripObj"), ContextMenuStrip)
            Assert.True(menu.Visible)
            Assert.False(CType(Field(frm, "ToolStripMenuItemCopy"), ToolStripMenuItem).Available)
            ' Closes the shown menu before the form so it is not left open.
            menu.Close()
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheNewFolderDialogRefusesAnEmptyName()
        ' The parent starts with no child folders, so the final count of zero proves the empty
        ' name created nothing.
        Dim parent As Integer = New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}.CreateFolder("E" & Guid.NewGuid().ToString("N").Substring(0, 8), 1, 0, "")
        UilFolderCommFunc.OpenFolder("", "")
        Dim frm As FrmFolderManage = CType(Application.OpenForms("FrmFolderManage"), FrmFolderManage)
        ' Set inside the dialog callback and checked only after the folder window is closed, so a
        ' failed click cannot skip closing it.
        Dim refused As Boolean
        Try
            ' 目录名称留空按确定：对话框说不能为空并留着，再取消
            ShowFolder(frm, parent)
            ' 确定放到对话框自己的消息循环里按：计时器正在响应时不再触发，答不了它弹出的提示
            ProjectReportJobTests.Answering("FrmFolderProperty", Sub(f) f.BeginInvoke(Sub()
                                                                                          CType(f, FrmFolderProperty).cmdOK.PerformClick()
                                                                                          ' The dialog still being visible right after OK is
                                                                                          ' what shows it refused the empty name.
                                                                                          refused = f.Visible
                                                                                          ' Cancel closes the dialog so the menu click, and
                                                                                          ' with it Answering, can return.
                                                                                          CType(f, FrmFolderProperty).cmdCancel.PerformClick()
                                                                                      End Sub), Sub() ProjectReportJobTests.Click(Field(frm, "ToolStripMenuItemNewFolder")))
        Finally
            frm.Close()
        End Try
        Assert.True(refused)
        Assert.Equal(0, Count($"prdfolder where super_id={parent}"))
    End Sub

    <Fact>
    Public Sub CheckInThenCheckOutInTheFolderWindowSwapsThePartIcon()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        AccessDatabase.ExecuteNonQuery($"update pmaster set attr=0 where id='{partId}'")
        UilFolderCommFunc.OpenFolder("", "")
        Dim frm As FrmFolderManage = CType(Application.OpenForms("FrmFolderManage"), FrmFolderManage)
        Try
            Dim list As DevExpress.XtraTreeList.TreeList = ShowFolder(frm, id)
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = list.Nodes(0)
            ' The icon index before any action; the expected list is built from it.
            Dim plain As Integer = node.ImageIndex
            list.Selection.Add(node)
            SetField(frm, "currentTreeList", list)
            ' 检出（升版）、检入、再检出：图标在检出与生效之间来回换
            Dim icons As New List(Of String)
            ' The order matters: checkout first, then checkin, then checkout again.
            For Each item As String In {"ToolStripMenuItemObjCheckout", "ToolStripMenuItemObjCheckin", "ToolStripMenuItemObjCheckout"}
                ' Each click runs inside AdminTests.Answering, as the other tests do for actions
                ' that open prompts.
                AdminTests.Answering(Sub() CType(Field(frm, item), ToolStripMenuItem).PerformClick())
                ' Records the node's icon index and the text in column 6 after each step.
                icons.Add($"{node.ImageIndex}|{node(6)}")
            Next
            ' Checkout raises the icon index by one and shows 检出, checkin restores it and shows
            ' 生效: starting at 4 the list must read 5|检出, 4|生效, 5|检出.
            Assert.Equal({$"{plain + 1}|检出", $"{plain}|生效", $"{plain + 1}|检出"}, icons)
            ' After the last checkout sa holds the part in pmaster.
            Assert.Equal("sa", AccessDatabase.ExecuteScalar($"select holder from pmaster where id='{partId}'").ToString)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PickerHandsTheChosenPartToItsCaller()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        Dim picked As Collection = Nothing
        ' QueryFolder shows a modal picker and blocks, so this timer, ticking in the picker's
        ' message loop, drives it.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   Dim frm As FrmFolderManage = Application.OpenForms.OfType(Of FrmFolderManage).FirstOrDefault
                                   ' Waits until the picker exists and its tree has loaded the new
                                   ' folder's node; until then the tick just returns and tries
                                   ' again 300 ms later.
                                   If frm Is Nothing OrElse CType(frm.Controls.Find("tvFolder", True)(0), TreeView).Nodes.Find("folder_" & id, True).Length = 0 Then Return
                                   ' Stopped before acting so a later tick cannot repeat the
                                   ' selection while the picker closes.
                                   timer.Stop()
                                   Dim list As DevExpress.XtraTreeList.TreeList = ShowFolder(frm, id)
                                   list.Selection.Add(list.Nodes(0))
                                   SetField(frm, "currentTreeList", list)
                                   ' Relate hands the selected rows back as QueryFolder's result.
                                   CType(Field(frm, "ToolStripMenuItemRelate"), ToolStripMenuItem).PerformClick()
                               End Sub
        timer.Start()
        Try
            picked = UilFolderCommFunc.QueryFolder("PartMaster", True, "")
        Finally
            ' Disposed in Finally so the timer does not tick on after a failure.
            timer.Dispose()
        End Try
        Assert.Equal(1, picked.Count)
        ' Each picked row is a string array: index 10 holds the part id and index 3 its class.
        Assert.Equal(partId, CType(picked(1), String())(10))
        Assert.Equal("PartMaster", CType(picked(1), String())(3))
    End Sub

    <Fact>
    Public Sub ExactSearchTakesTheConditionsTheAttributeGridBuilds()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        ' The {0} placeholder takes a date for the create-time bound.
        Dim where As String = "partrevision.name like '%n%' and partrevision.createtime >= cdate('{0}')"
        ' The first bound lies before the part's create time, so the part is found; its row
        ' carries the id at index 0 and, at index 9, the path given as the third argument.
        Dim found As Collection = New PDMFolder().GetFolderSearchObject2(id, String.Format(where, "2025-12-31"), "目录\J", "PartMaster", "通用零件")
        Assert.Equal(partId & "|目录\J", CType(found(1), String())(0) & "|" & CType(found(1), String())(9))
        ' A bound after the create time leaves no match, so the collection is empty.
        Assert.Equal(0, New PDMFolder().GetFolderSearchObject2(id, String.Format(where, "2026-06-01"), "", "PartMaster", "通用零件").Count)
    End Sub

    <Fact>
    Public Sub DockedPickerHandsThePartToTheStructureWindow()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        Dim got As Collection = Nothing
        ' The main window docks a FrmFolderManage inside one of its GroupBoxes, found below; Using
        ' disposes the main window at the end.
        Using main As New Evvovo.FenmeNo.FrmMain
            main.Show()
            ' Captures the collection the docked picker hands to the structure window.
            Evvovo.FenmeNo.UIL.Part.UilPartCommFunc.AddSubPartHandler = Sub(c) got = c
            ' With False the query does not block: it returns Nothing and the result arrives later
            ' through AddSubPartHandler.
            Assert.Null(UilCommFunc.delegateQueryFolder("PartMaster", False, "(X,1)"))
            Dim frm As FrmFolderManage = main.Controls.OfType(Of GroupBox).SelectMany(Function(g) g.Controls.OfType(Of FrmFolderManage)).First
            Dim list As DevExpress.XtraTreeList.TreeList = ShowFolder(frm, id)
            list.Selection.Add(list.Nodes(0))
            SetField(frm, "currentTreeList", list)
            CType(Field(frm, "ToolStripMenuItemRelate"), ToolStripMenuItem).PerformClick()
            ' Cleared so the shared handler does not reach into later tests.
            Evvovo.FenmeNo.UIL.Part.UilPartCommFunc.AddSubPartHandler = Nothing
            Assert.Equal(partId, CType(got(1), String())(10))
            ' The docked picker stays alive after handing the part over.
            Assert.False(frm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AUserSeesOnlyTheFoldersWithTheViewBit()
        Dim folder As New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}
        Dim seen As Integer = folder.CreateFolder("V" & Guid.NewGuid().ToString("N"), 1, 0, "")
        Dim hidden As Integer = folder.CreateFolder("H" & Guid.NewGuid().ToString("N"), 1, 0, "")
        Dim role As String = "r" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Puts user fu1 in a new, uniquely named role, the role the rights below are granted to.
        AccessDatabase.ExecuteNonQuery($"insert into funroleuser (personid,funroleid) values ('fu1','{role}')")
        ' The two folders differ only in the right value: 128 Or 2 (130) for the folder expected
        ' in the paths, 64 Or 2 (66) for the one expected to be left out.
        folder.SetFolderRight(New Collection From {"folder_" & seen}, {role}, 128 Or 2, "1")
        folder.SetFolderRight(New Collection From {"folder_" & hidden}, {role}, 64 Or 2, "1")
        Dim paths As List(Of String) = folder.GetFullLeafPath("fu1", "1")
        ' The visible folder's path starts from root 1 and the root name 目录, joined by the
        ' separators the test spells out.
        Assert.Contains(paths, Function(p) p.StartsWith("1*#$&" & seen & "@@@@目录*#$&V"))
        ' No path may contain the hidden folder's id between the separators.
        Assert.DoesNotContain(paths, Function(p) p.Contains("*#$&" & hidden & "@@@@"))
    End Sub

    <Fact>
    Public Sub PasteCopiesTheFolderTreeUnderTheTarget()
        Dim folder As New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}
        Dim name As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim source As Integer = folder.CreateFolder(name, 1, 0, "")
        folder.CreateFolder("Sub", source, 0, "")
        Dim target As Integer = folder.CreateFolder("T" & name, 1, 0, "")
        ' Built directly rather than through OpenFolder, with the root name and folder type the
        ' form needs.
        Dim frm As New FrmFolderManage With {.FolderName = "目录", .FolderType = PDMFolderType.PersonFolder}
        frm.Show()
        Try
            ShowFolder(frm, source)
            ' Copy remembers the selected source folder; Paste then works on the folder set in
            ' xNode.
            CType(Field(frm, "ToolStripMenuItemCopyFolder"), ToolStripMenuItem).PerformClick()
            ShowFolder(frm, target)
            ' Stores the target node in xNode, the field the paste reads, as a right-click would.
            SetField(frm, "xNode", CType(frm.Controls.Find("tvFolder", True)(0), TreeView).SelectedNode)
            ' The test expects Answering to return 0 here, while the refused delete below expects
            ' 1.
            Assert.Equal(0, AdminTests.Answering(Sub() CType(Field(frm, "ToolStripMenuItemPasteFolder"), ToolStripMenuItem).PerformClick()))
        Finally
            frm.Close()
        End Try
        ' The copy keeps the source's name under the target, and its child Sub is copied with it.
        Dim copy As Integer = CInt(AccessDatabase.ExecuteScalar($"select folder_id from prdfolder where super_id={target} and folder_name='{name}'"))
        Assert.Equal(1, Count($"prdfolder where super_id={copy} and folder_name='Sub'"))
        ' 移动：目录换上级
        folder.MoveFolder(source, target)
        ' After MoveFolder the target holds two children: the pasted copy and the moved source.
        Assert.Equal(2, Count($"prdfolder where super_id={target}"))
    End Sub

    <Fact>
    Public Sub DeleteFolderStopsAtACheckedOutPart()
        Dim partId As String = Nothing
        Dim id As Integer = FolderWithPart(partId)
        ' A holder of sa marks the part as checked out.
        AccessDatabase.ExecuteNonQuery($"update pmaster set holder='sa' where id='{partId}'")
        Dim ok As Boolean = True
        ' The test expects Answering to return 1 here and DeleteFolder to return False.
        Assert.Equal(1, AdminTests.Answering(Sub() ok = New PDMFolder().DeleteFolder(id)))
        Assert.False(ok)
        ' Neither the folder row nor the part row is removed.
        Assert.Equal(1, Count($"prdfolder where folder_id={id}"))
        Assert.Equal(1, Count($"partrevision where id='{partId}'"))
    End Sub

    ' 上级目录的行已删：上级链与绝对路径到缺的那一级为止
    <Fact>
    Public Sub TheParentsOfAFolderWhoseParentWasDeletedEndAtTheMissingOne()
        Dim folder As New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}
        Dim parent As Integer = folder.CreateFolder("D" & Guid.NewGuid().ToString("N").Substring(0, 8), 1, 0, "")
        Dim id As Integer = folder.CreateFolder("Sub", parent, 0, "")
        ' Deletes only the parent's row, leaving Sub pointing at a missing folder.
        AccessDatabase.ExecuteNonQuery($"delete from prdfolder where folder_id={parent}")
        Try
            ' Run on a task so that a climb that never ends fails the ten-second wait below
            ' instead of hanging the test run.
            Dim climb = Threading.Tasks.Task.Run(Function() folder.GetAllSuperID(id)(1) & "|" & folder.GetAbsolutePath(id))
            Assert.True(climb.Wait(10000))
            ' The first super id is the deleted parent's, and the path keeps only \Sub, ending at
            ' the missing level.
            Assert.Equal(parent & "|\Sub", climb.Result)
        Finally
            ' Removes the child row and the power and doc-type rows keyed by both ids, so the
            ' seeded database keeps no leftovers.
            AccessDatabase.ExecuteNonQuery($"delete from prdfolder where folder_id={id}")
            AccessDatabase.ExecuteNonQuery($"delete from FenmeNoFolderPower where pdmfolderid in ({parent},{id})")
            AccessDatabase.ExecuteNonQuery($"delete from FenmeNoFolderDocType where folderid in ({parent},{id})")
        End Try
    End Sub

    <Fact>
    Public Sub WorkspaceWindowListsTheUsersCheckedOutObjects()
        Dim id As String = "W" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The part is written with status 2 and held by sa, and the line after next adds it to
        ' sa's workspace.
        AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,supplier,creater,createtime) values ('{id}',1,'C-{id}','w',2,'通用零件','0','sa','2026-01-01 00:00:00')")
        AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,holder) values ('{id}','w','sa')")
        Call New Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace().AddNew(id, "1", "零件", "w", "sa", "", False, "2026-01-01 00:00:00")
        Dim frm As New Evvovo.FenmeNo.UIL.WorkSpace.FrmWorkSpace With {.clsId = "workspace", .clsName = "我的工作区"}
        frm.Show()
        Try
            Dim lv As ListView = CType(frm.Controls.Find("LvWorkspace", True)(0), ListView)
            ' Each item's Name joins the class, type, id and version with angle-bracket tags, and
            ' its Text is the display code.
            Assert.Contains(lv.Items.Cast(Of ListViewItem), Function(i) i.Name = $"workspace<type>PartMaster<id>{id}<ver>1" And i.Text = "C-" & id)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ReindexingADocumentReplacesItsEntryAndClearingByItsKeyRemovesIt()
        ' Empties the whole index first so entries left by other runs cannot change the counts.
        FullTxtSearchCommFunc.ClearAllIndex()
        For Each text As String In {"旧", "新"}
            Dim file As String = IO.Path.GetTempFileName()
            IO.File.WriteAllText(file, text)
            ' Both passes index a different file under the same key, so the second replaces the
            ' first.
            FullTxtSearchCommFunc.CreatedIndex("d1%%%%QX7", file, "0")
        Next
        ' Searching for QX7, the end of the key, finds a single entry, not two.
        Assert.Equal(1, FullTxtSearchCommFunc.Search("QX7").Count)
        FullTxtSearchCommFunc.ClearIndexByID("d1%%%%QX7")
        ' Clearing by the same key removes the entry.
        Assert.Equal(0, FullTxtSearchCommFunc.Search("QX7").Count)
    End Sub
End Class

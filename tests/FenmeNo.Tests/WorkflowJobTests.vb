' Exercises the workflow features through the client: the main window's menus, the designer's
' router mouse handlers, the desk's object and property menus, and the browser's context menu. It
' reuses NewInstance, Answering, Member and Click from WorkflowDeskTests, and adds Field for
' private fields and MenuItem for main-menu entries. Several tests change rows that other tests
' share, for example by filling EstEndTime on every instance and pushing createTime ahead so their
' own rows sort first. The export test writes a workbook to a fresh temp folder and reads it back
' through Excel interop.
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.WorkFlow

''' <summary>
''' C14 从客户端主窗口走：设计器连线、审批台打开步骤的图档批注与实例属性、流程浏览器暂停/恢复/导出批注/删除实例；
''' 以及提交审批所依赖的种子规则。实例由 WorkflowDeskTests.NewInstance 建（S1 已签，S2 就绪，负责人 sa）。
''' </summary>
<Collection("PDM.mdb")>
Public Class WorkflowJobTests

    ''' <summary>
    ''' Besides the shared setup, document types and the function configuration are loaded, because
    ''' the main window and its menus are opened here.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitPerson()
        Define.InitDocType()
        Define.InitFunctionConfig(265)
    End Sub

    ''' <summary>
    ''' Reads a non-public instance field, such as the designer's m_curWorkflow. Member cannot be
    ''' used for this because it looks only at properties.
    ''' </summary>
    Private Shared Function Field(ByVal obj As Object, ByVal name As String) As Object
        Return obj.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    ' 客户端主菜单中的一项
    Private Shared Function MenuItem(ByVal main As Form, ByVal id As String) As ToolStripMenuItem
        ' Searches one level below each top-level item. Every top-level item must be a
        ' ToolStripMenuItem for the cast to succeed. A missing id returns Nothing, so the caller's
        ' PerformClick then fails.
        For Each top As ToolStripMenuItem In main.MainMenuStrip.Items
            If top.DropDownItems.ContainsKey(id) Then Return CType(top.DropDownItems(id), ToolStripMenuItem)
        Next
        Return Nothing
    End Function

    ' 实例的一张图纸（对象关系挂在步骤 S1）
    Private Shared Function AddDrawing(ByVal wkfIns As String) As String
        ' Writes a master row and a drawing row for version 1, then ties the drawing to the
        ' instance through template step S1.
        Dim oid As String = "J" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AccessDatabase.ExecuteNonQuery($"INSERT INTO pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,EvvovoObjectId) VALUES ('{oid}','图{oid}','图纸',1,1,'sa',0,'D{oid}')")
        AccessDatabase.ExecuteNonQuery($"INSERT INTO drawing (oid,version,name,creater,securitylevel,status,filetype,EvvovoObjectId) VALUES ('{oid}',1,'图{oid}','sa',0,'1','dwg','D{oid}')")
        AccessDatabase.ExecuteNonQuery($"INSERT INTO pdmrelationship VALUES ('{wkfIns}',1,'工作流','{oid}',1,'图纸',2,0,'{wkfIns.Split("/"c)(0)}.S1','sa')")
        Return oid
    End Function

    <Fact>
    Public Sub TheDesignerLinksTwoStepsWhenARouterIsDraggedOntoTheNextStep()
        Dim id As String = "wkf" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim wkf As New TWorkFlow
        wkf.ChangeId(id)
        wkf.Name = "连线" : wkf.Actor = "@psn@sa" : wkf.ClassApplicable = "drawing@"
        ' The x and y arguments place the two steps apart, so their router controls do not overlap
        ' in the designer.
        wkf.AddStep("S1", "校对", "", 150, 150)
        wkf.AddStep("S2", "审核", "", 350, 150)
        Assert.Empty(WorkflowDeskTests.Answering(AddressOf wkf.dbSave))
        Using frm As New FrmWorkflow
            frm.Show()
            frm.LoadWorkflow(id)
            Dim cur As TWorkFlow = CType(Field(frm, "m_curWorkflow"), TWorkFlow)
            Dim src As PictureBox = cur.Steps.Item(id & ".S1").RouterControl(WfMgr.RouterLocationEnum.onsuccess)
            Dim dst As PictureBox = cur.Steps.Item(id & ".S2").RouterControl(WfMgr.RouterLocationEnum.Entry)
            ' 从 S1 的成功口拖到 S2 的入口（坐标相对于起点路由口）
            Dim dx As Integer = dst.Parent.Left + dst.Left + 2 - src.Parent.Left - src.Left
            Dim dy As Integer = dst.Parent.Top + dst.Top + 2 - src.Parent.Top - src.Top
            Assert.Empty(WorkflowDeskTests.Answering(Sub()
                                                          ' The handlers are called directly in down, move, up
                                                          ' order, with the move and up landing on the
                                                          ' target's entry router.
                                                          frm.PicRouterViewMouseDown(src, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                                                          frm.PicRouterViewMouseMove(src, New MouseEventArgs(MouseButtons.Left, 0, dx, dy, 0))
                                                          frm.PicRouterViewMouseUp(src, New MouseEventArgs(MouseButtons.Left, 1, dx, dy, 0))
                                                      End Sub))
            ' The connection lives only in the loaded workflow until this save writes it; the
            ' query below checks the saved row.
            WorkflowDeskTests.Answering(AddressOf cur.dbSave)
        End Using
        Assert.Equal(1L, AccessDatabase.ExecuteScalar($"SELECT count(*) FROM StepConnections WHERE step='{id}.S1' AND stepFollowing='{id}.S2' AND result=1"))
    End Sub

    <Fact>
    Public Sub TheDesignerRenamesAStepAndItsTreeNode()
        Dim id As String = "wkf" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim wkf As New TWorkFlow
        wkf.ChangeId(id)
        wkf.Name = "改名" : wkf.Actor = "@psn@sa" : wkf.ClassApplicable = "drawing@"
        wkf.AddStep("S1", "校对", "", 150, 150)
        Assert.Empty(WorkflowDeskTests.Answering(AddressOf wkf.dbSave))
        Using frm As New FrmWorkflow
            frm.Show()
            frm.LoadWorkflow(id)
            Dim cur As TWorkFlow = CType(Field(frm, "m_curWorkflow"), TWorkFlow)
            ' 设计器里改步骤标识（步骤属性或标签编辑所走的 ChangeStepShortId），树节点随之改名
            Dim ok As Boolean
            ' ChangeStepShortId is the routine that renames a step. It must succeed without
            ' raising dialogs.
            Assert.Empty(WorkflowDeskTests.Answering(Sub() ok = cur.ChangeStepShortId(cur.Steps.Item(id & ".S1"), "S9")))
            Assert.True(ok)
            Dim tv As TreeView = CType(WorkflowDeskTests.Member(frm, "tvHierarchyView"), TreeView)
            ' The step is now keyed id.S9. The tree node is found by key under the workflow node,
            ' and its text must follow the new short id.
            Assert.Equal("S9", tv.Nodes(cur.Oid).Nodes(cur.Steps.Item(id & ".S9").Oid).Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheClientsDeskOpensAStepsDrawingForAnnotationAndTheInstanceProperties()
        Dim wkfIns As String = WorkflowDeskTests.NewInstance(5)
        Dim oid As String = AddDrawing(wkfIns)
        ' Gives the instance an EstCostTime, which submission would otherwise fill, before the
        ' properties form is opened later.
        AccessDatabase.ExecuteNonQuery($"UPDATE WorkflowInstances SET EstCostTime=24 WHERE id='{wkfIns}'")
        Using main As New Evvovo.FenmeNo.FrmMain
            main.Show()
            ' The desk opens as an MDI child of the main window and is then found there.
            WorkflowDeskTests.Answering(AddressOf MenuItem(main, "mnuWorkflowDesk").PerformClick)
            Dim desk As FrmWorkFlowManager = main.MdiChildren.OfType(Of FrmWorkFlowManager)().Single()
            Dim tree As TreeList = CType(WorkflowDeskTests.Member(desk, "TreeListWkf"), TreeList)
            Dim stepNode As Nodes.TreeListNode = tree.Nodes.Cast(Of Nodes.TreeListNode)().Single(Function(n) CStr(n.Item(1)) = wkfIns & "/S2")
            ' 展开步骤列出其对象（读 stepback 列）
            stepNode.Expanded = True
            Dim leaf As Nodes.TreeListNode = stepNode.Nodes(0)
            ' The leaf Tag is "leaf" followed by the oid of the drawing that AddDrawing created.
            Assert.Equal("leaf" & oid, CStr(leaf.Tag))
            tree.FocusedNode = leaf
            CType(WorkflowDeskTests.Member(desk, "ToolStripMenuItemLeafViewPostil"), ToolStripMenuItem).PerformClick()
            Dim postil As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "FrmPostil")
            Assert.Contains(wkfIns & "/S2@drawing" & oid & "#1", CType(WorkflowDeskTests.Member(postil, "lbObj"), Label).Text)
            postil.Dispose()
            ' Viewing the annotation opens both FrmPostil and FrmDocMarkup. Both are disposed so
            ' later lookups find at most one of each.
            Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "FrmDocMarkup").Dispose()
            ' 实例属性（读 attr 列），确定后保存
            tree.FocusedNode = stepNode
            Dim boxes As New List(Of String)
            ' Answering does not handle the properties form, so this second timer clicks its OK.
            ' Both timers tick on the UI thread during the click.
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If TypeOf f Is FrmWorkFlowInstance AndAlso f.Visible Then
                                               boxes.Add(f.Name)
                                               CType(WorkflowDeskTests.Member(f, "btnOK"), Button).PerformClick()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            ' The local timer adds its entry while the click is running, and Answering's list is
            ' appended only after the click returns. So if the properties form appeared, its name
            ' comes first.
            boxes.AddRange(WorkflowDeskTests.Answering(AddressOf CType(WorkflowDeskTests.Member(desk, "ToolStripMenuItemEdit"), ToolStripMenuItem).PerformClick))
            timer.Dispose()
            Assert.True(boxes.FirstOrDefault() = "FrmWorkFlowInstance", String.Join("|", boxes))
        End Using
    End Sub

    <Fact>
    Public Sub TheClientsBrowserPausesResumesExportsAnnotationsAndDeletesInstances()
        Dim running As String = WorkflowDeskTests.NewInstance(5)
        Dim done As String = WorkflowDeskTests.NewInstance(5)
        ' Only the finished instance gets a drawing and a stored annotation to export.
        Dim oid As String = AddDrawing(done)
        AccessDatabase.ExecuteNonQuery($"INSERT INTO postil (id,docid,wkfins,wkfstepins,person,posdate,content) VALUES ('{done}/S2','{done}/S2drawing@{oid}#1','{done}','{done}/S2','sa','2024-01-01','缺尺寸')")
        Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
            ' Signing S2 completes this instance before the browser lists it.
            WorkflowDeskTests.Click(desk, done & "/S2", "ToolStripMenuItemMark")
        End Using
        ' 列表要预计结束时间（提交时总会填；其它测试直接插的实例没有）；按创建时间倒序分页，本测试的两个排在首页
        AccessDatabase.ExecuteNonQuery("UPDATE WorkflowInstances SET EstEndTime='2030-01-01' WHERE EstEndTime IS NULL")
        AccessDatabase.ExecuteNonQuery("UPDATE StepInstances SET EstEndTime='2030-01-01' WHERE EstEndTime IS NULL")
        ' A creation time far ahead places both rows on the first page of the descending list.
        AccessDatabase.ExecuteNonQuery($"UPDATE WorkflowInstances SET creator='sa',createTime='2099-01-01' WHERE id IN ('{running}','{done}')")
        Using main As New Evvovo.FenmeNo.FrmMain
            main.Show()
            WorkflowDeskTests.Answering(AddressOf MenuItem(main, "mnuWorkflowBrowser").PerformClick)
            Dim browser As FrmBrowser = main.MdiChildren.OfType(Of FrmBrowser)().Single()
            Dim classSelect As ToolStripDropDownButton = CType(WorkflowDeskTests.Member(browser, "ClassSelect"), ToolStripDropDownButton)
            Assert.True({"wkf", "wkfIns", "stpIns"}.All(Function(c) classSelect.DropDownItems.ContainsKey(c)))
            WorkflowDeskTests.Answering(AddressOf classSelect.DropDownItems("wkfIns").PerformClick)
            Dim lv As ListView = CType(WorkflowDeskTests.Member(browser, "lvBrowser"), ListView)
            ' Selects the row whose text is the instance id, calls the private right-click handler
            ' to build the context menu, then clicks the named item under Answering and returns
            ' the answered dialogs.
            Dim Menu As Func(Of String, String, List(Of String)) =
                Function(ins, item)
                    Dim it As ListViewItem = lv.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = ins)
                    lv.FocusedItem = it : it.Selected = True
                    ' 右键弹出菜单（暂停/恢复的文字随状态）
                    browser.GetType().GetMethod("lvBrowser_MouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(browser, {lv, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
                    Return WorkflowDeskTests.Answering(AddressOf CType(WorkflowDeskTests.Member(browser, item), ToolStripMenuItem).PerformClick)
                End Function
            Dim wkfState As Func(Of String, Object) = Function(ins) AccessDatabase.ExecuteScalar($"SELECT state FROM WorkflowInstances WHERE id='{ins}'")
            ' The same item pauses the instance when it is running and resumes it when it is
            ' paused.
            Menu(running, "ToolStripMenuItemPause")
            Assert.Equal("暂停", wkfState(running))
            Menu(running, "ToolStripMenuItemPause")
            Assert.Equal("运行", wkfState(running))
            ' 导出批注：列出对象名（按批注所记的 oid 取名）；按钮在窗口之内，点“输出Excel”选目录写出批注
            Dim names As New List(Of String)
            Dim inside As Boolean
            ' A new empty folder makes the single exported file easy to find with Single.
            Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If f.GetType().Name = "FrmPostilOut" Then
                                               ' The timer is stopped first. The export runs its
                                               ' own nested dialog loop, and a later tick would
                                               ' otherwise find FrmPostilOut still open and act on
                                               ' it a second time.
                                               timer.Stop()
                                               For Each i As ListViewItem In CType(WorkflowDeskTests.Member(f, "ListView1"), ListView).Items
                                                   ' Columns 2 and 5 hold the object name and the
                                                   ' annotation text. The name is found through the oid
                                                   ' stored in the annotation's docid.
                                                   names.Add(i.SubItems(2).Text & "|" & i.SubItems(5).Text)
                                               Next
                                               inside = {"cmdToExcel", "cmdCancel"}.All(Function(b) AdminTests.LiesInside(CType(WorkflowDeskTests.Member(f, b), Button)))
                                               QuickReportOrgTests.AnsweringNo(AddressOf CType(WorkflowDeskTests.Member(f, "cmdToExcel"), Button).PerformClick, folder)
                                               f.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            Menu(done, "ToolStripMenuItemOutputPostil")
            timer.Dispose()
            ' Exactly one annotation is expected, and it shows the drawing's name rather than its
            ' oid.
            Assert.Equal({"图" & oid & "|缺尺寸"}, names)
            Assert.True(inside)
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(IO.Directory.GetFiles(folder).Single()).Worksheets(1)
            ' Cell (2, 6) of the first sheet must hold the annotation text.
            Assert.Equal("缺尺寸", CType(sheet.Cells(2, 6), Microsoft.Office.Interop.Excel.Range).Text.ToString)
            Menu(running, "ToolStripMenuItemDel")
            ' Deleting the instance removes its row, so the query returns Nothing, and its step
            ' instances are removed too.
            Assert.Null(wkfState(running))
            Assert.Equal(0L, AccessDatabase.ExecuteScalar($"SELECT count(*) FROM StepInstances WHERE workflowInstance='{running}'"))
            ' 模板的“打开”在设计器中打开该模板
            Dim wkf As String = done.Split("/"c)(0)
            ' The template's createTime also puts it on the first page of the template list.
            AccessDatabase.ExecuteNonQuery($"INSERT INTO Workflows (id,name,classApplicable,actor,EstCostTime,status,securityLevel,state,createTime) VALUES ('{wkf}','审批','drawing@','@psn@sa',24,0,0,'0','2099-01-01')")
            ' 设计器存模板时总写步骤的位置（NewInstance 直接插的步骤没有）；读不全的模板不留在设计器里
            AccessDatabase.ExecuteNonQuery($"UPDATE Steps SET xLoc=10,yLoc=10 WHERE workflow='{wkf}'")
            WorkflowDeskTests.Answering(AddressOf classSelect.DropDownItems("wkf").PerformClick)
            ' Opening the template must raise no dialogs and must leave the designer open as an
            ' MDI child.
            Assert.Empty(Menu(wkf, "ToolStripMenuItemWkfOpen"))
            Dim designer As FrmWorkflow = main.MdiChildren.OfType(Of FrmWorkflow)().Single()
            Assert.Equal(wkf, CType(Field(designer, "m_curWorkflow"), TWorkFlow).Id)
        End Using
    End Sub

    <Fact>
    Public Sub AnInstanceMadeFromATemplateNeedsNoSecurityLevelOrRemarkFromTheUser()
        Dim wkf As String = WorkflowDeskTests.NewInstance(5).Split("/"c)(0)
        AccessDatabase.ExecuteNonQuery($"INSERT INTO Workflows (id,name,classApplicable,actor,EstCostTime,status,securityLevel,state) VALUES ('{wkf}','审批','drawing@','@psn@sa',24,0,0,'0')")
        Dim template As New WorkFlows
        template.DbSelect($"WHERE id='{wkf}'")
        Dim ins As New WorkFlowInstance
        ins.DbSelect("WHERE 1=2")
        ins.AddNew()
        ' The fourth argument supplies the instance id "{wkf}/9" explicitly.
        ins.InstanceFrom(template, "@drawing@", "@psn@sa", wkf & "/9")
        ins.EstCostTime = 24 ' FrmWorkFlowInstance 所填
        ins.SetDefaultValue()
        Dim ok As Boolean
        ' Validation runs under Answering, so any message box about a missing required field would
        ' be recorded and fail Assert.Empty.
        Assert.Empty(WorkflowDeskTests.Answering(Sub() ok = ClassDesign.PdmObject_Validate(ins)))
        Assert.True(ok)
        ' The security level comes from defaults rather than user input; 0 is expected.
        Assert.Equal(0, ins.SecurityLevel)
    End Sub

    <Fact>
    Public Sub AnInstanceWithoutAnIdTakesTheTemplatesFirstFreeNumber()
        Dim wkf As String = WorkflowDeskTests.NewInstance(5).Split("/"c)(0)
        AccessDatabase.ExecuteNonQuery($"INSERT INTO Workflows (id,name,classApplicable,actor,EstCostTime,status,securityLevel,state) VALUES ('{wkf}','审批','drawing@','@psn@sa',24,0,0,'0')")
        Dim template As New WorkFlows
        template.DbSelect($"WHERE id='{wkf}'")
        Dim ins As New WorkFlowInstance
        ins.DbSelect("WHERE 1=2")
        ins.AddNew()
        ' No id is passed, so the instance takes the template's first free number. NewInstance
        ' already used "/1", so the expected id is "{wkf}/2".
        ins.InstanceFrom(template, "@drawing@", "@psn@sa")
        Assert.Equal(wkf & "/2", ins.Id)
    End Sub
End Class

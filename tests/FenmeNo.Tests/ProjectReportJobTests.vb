' Drives the application's project, Excel import/export and report forms against the shared
' PDM.mdb database. Each test seeds rows with SQL, opens real WinForms forms, reaches their
' non-public controls and fields by reflection through Member and Click, and then checks database
' rows, control contents or written Excel files. Modal dialogs raised while an action runs are
' handled by Answering: a WinForms timer ticks inside the modal message loop, clicks the first
' button of any message box, and hands one named dialog to a callback. xUnit builds a fresh
' instance for every test, so the constructor resets the global system state before each one. The
' Collection attribute keeps these tests from running in parallel with other classes in the same
' "PDM.mdb" collection.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' 项目(UIL.Project)、Excel 导入(UIL.DataImportExport)、报表(UIL.Report)的作业，在种子 PDM.mdb 上；模态框由定时器回答。
''' </summary>
<Collection("PDM.mdb")>
Public Class ProjectReportJobTests

    Public Sub New()
        ' InitPdmSystem runs first, and the lines after it set fields on Define.g_PdmSystem.
        ' Because this constructor runs before every test, a test that reassigns WorkFolder or
        ' TempFolder does not leak that change into the next test.
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        ' The temp directory is the default output folder. The import and report tests point
        ' WorkFolder at their own fresh folders, so the files they then look for are the only ones
        ' there.
        Define.g_PdmSystem.WorkFolder = IO.Path.GetTempPath()
        Define.InitFunctionConfig(0)
        Define.g_ClientConfig = New Evvovo.FenmeNo.DEL.SystemParameter.ClientConfig
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    ''' <summary>
    ''' Tries a property of that name first, then a field. Both lookups cover public and non-public
    ''' instance members, so designer controls and private state can be read. If neither exists,
    ''' GetField returns Nothing and the GetValue call throws NullReferenceException, so a
    ''' misspelled name fails the test at once. Shared members are not searched.
    ''' </summary>
    Friend Shared Function Member(ByVal obj As Object, ByVal name As String) As Object
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = obj.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(obj, Nothing)
        Return obj.GetType.GetField(name, flags).GetValue(obj)
    End Function

    ''' <summary>
    ''' Calls the protected OnClick directly instead of PerformClick, so no check of the item's
    ''' state comes between. The same helper works for ToolStripItems and Buttons, because each has
    ''' an inherited non-public OnClick(EventArgs).
    ''' </summary>
    Friend Shared Sub Click(ByVal item As Object)
        item.GetType.GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(item, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs act; message boxes get their first button, the named dialog gets answer.</summary>
    Friend Shared Sub Answering(ByVal dialog As String, ByVal answer As Action(Of Form), ByVal act As Action)
        ' A WinForms Timer ticks on the UI thread through the message loop, and that loop keeps
        ' pumping inside MessageBox.Show and ShowDialog. This is why the tick can reach a modal
        ' window while act is still blocked in it.
        Dim timer As New Timer With {.Interval = 200}
        ' Remembers every dialog already passed to answer. If a dialog stays open after its
        ' callback, later ticks do not answer it a second time.
        Dim answered As New List(Of Form)
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Forms are matched by type name, so the dialog parameter
                                       ' is a class name such as "FrmTaskEdit". The message box
                                       ' takes the first Button in its Controls order; First
                                       ' throws if it has no buttons.
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           ' Exit For after one action per tick. A click that
                                           ' closes a form changes Application.OpenForms, and
                                           ' continuing the same For Each would then throw
                                           ' InvalidOperationException.
                                           f.Controls.OfType(Of Button)().First().PerformClick() : Exit For
                                       ElseIf f.GetType.Name = dialog AndAlso f.Visible AndAlso Not answered.Contains(f) Then
                                           answered.Add(f) : answer(f) : Exit For
                                       End If
                                   Next
                               End Sub
        ' The timer starts before act because act may block in a modal loop until a tick closes
        ' that loop.
        timer.Start()
        Try
            act()
        Finally
            ' Dispose stops the timer in Finally, so a failing act does not leave ticks clicking
            ' message boxes raised by later tests.
            timer.Dispose()
        End Try
    End Sub

    Private Shared Sub NewProject(ByVal prj As String, ByVal tsk As String)
        AccessDatabase.ExecuteNonQuery($"insert into Projects (id,name,manager,creator,createtime,prestarttime,preendtime,state,status,securitylevel,proorg) values ('{prj}','PJ','sa','sa','2026-01-05','2026-01-05','2026-01-20','就绪',0,4,'admin')")
        AccessDatabase.ExecuteNonQuery($"insert into Tasks (id,project,name,actor,creator,createtime,pristarttime,priendtime,state,status,securitylevel,completepercent) values ('{tsk}','{prj}','TK','sa','sa','2026-01-05','2026-01-06','2026-01-09','就绪',0,4,0)")
        AccessDatabase.ExecuteNonQuery($"insert into TaskBreakdown (task,taskchild) values ('{prj}','{tsk}')")
    End Sub

    ''' <summary>
    ''' Starts project PJ1 from the tree, then opens the Gantt chart and the report for it.
    ''' </summary>
    <Fact>
    Public Sub ProjectIsStartedFromTheTreeAndShownAsGanttChartAndReport()
        NewProject("PJ1", "TK1")
        Using frm As New Evvovo.FenmeNo.UIL.Project.FrmProjectManager With {.IsProjectManage = True}
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TreeViewProject"), TreeView)
            ' Single also proves that the project appears in the tree exactly once.
            Dim node As TreeNode = tree.Nodes.Find("@prj@PJ1", True).Single()
            ' 右击的节点：状态转换 → 开始
            frm.GetType.GetField("rightClickTreeNode", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, node)
            ' The confirmations raised by the start action are answered with their first button.
            Answering("", Nothing, Sub() Click(Member(frm, "ToolStripMenuItemStart")))
            Assert.Equal("运行", AccessDatabase.ExecuteScalar("select state from Projects where id='PJ1'").ToString)
        End Using
        Using gantt As New Evvovo.FenmeNo.UIL.Project.FrmViewGunter With {.ProjectId = "PJ1"}
            gantt.Show()
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = CType(Member(Member(gantt, "GtProject"), "GridGunter"), AxMSFlexGridLib.AxMSFlexGrid)
            ' Collects column 0 of every grid row. The project row and the task row must both be
            ' present, ending in the names 'PJ' and 'TK' that NewProject stored.
            Dim titles = Enumerable.Range(0, grid.Rows).Select(Function(r) grid.get_TextMatrix(r, 0)).ToList()
            Assert.Contains(titles, Function(t) t.EndsWith("PJ"))
            Assert.Contains(titles, Function(t) t.EndsWith("TK"))
        End Using
        Using report As New Evvovo.FenmeNo.UIL.Project.FrmProjectReport With {.ProjectId = "PJ1"}
            report.Show()
            Dim lv As ListView = CType(Member(report, "ListViewReport"), ListView)
            ' The report for PJ1 lists exactly one row, for its only task, TK1.
            Assert.EndsWith("TK1", lv.Items.Cast(Of ListViewItem).Single().Text)
            Assert.True(AdminTests.LiesInside(CType(Member(report, "ButtonCancel"), Button)))   ' 取消 lies inside the window
        End Using
    End Sub

    <Fact>
    Public Sub DeletedTaskLeavesTheTree()
        NewProject("PJ5", "TK5")
        Using frm As New Evvovo.FenmeNo.UIL.Project.FrmProjectManager With {.IsProjectManage = True}
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TreeViewProject"), TreeView)
            ' The task node is looked up only after the project node has been expanded.
            tree.Nodes.Find("@prj@PJ5", True).Single().Expand()
            tree.SelectedNode = tree.Nodes.Find("@task@TK5", True).Single()
            Answering("", Nothing, Sub() Click(Member(frm, "ToolStripButtonDel")))
            ' Deletion must reach both the Tasks table and the tree, so both are checked.
            Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from Tasks where id='TK5'")))
            Assert.Empty(tree.Nodes.Find("@task@TK5", True))
        End Using
    End Sub

    <Fact>
    Public Sub SubmitRefusedForAnOpenSubtaskKeepsTheProgress()
        ' TK6 is made running at 40% and given a ready child TK6C through TaskBreakdown, so it
        ' still has an unfinished subtask when it is submitted.
        NewProject("PJ6", "TK6")
        AccessDatabase.ExecuteNonQuery("update Tasks set state='运行', completepercent=40 where id='TK6'")
        AccessDatabase.ExecuteNonQuery("insert into Tasks (id,project,name,actor,state,status,securitylevel) values ('TK6C','PJ6','TC','sa','就绪',0,4)")
        AccessDatabase.ExecuteNonQuery("insert into TaskBreakdown (task,taskchild) values ('TK6','TK6C')")
        Using frm As New Evvovo.FenmeNo.UIL.Project.FrmProjectManager With {.IsProjectManage = True}
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TreeViewProject"), TreeView)
            tree.Nodes.Find("@prj@PJ6", True).Single().Expand()
            frm.GetType.GetField("rightClickTreeNode", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, tree.Nodes.Find("@task@TK6", True).Single())
            ' 进度改为 100%? 是；转换? 确定；有未完成的子任务，提交失败
            Answering("", Nothing, Sub() Click(Member(frm, "ToolStripMenuItemSubmit")))
        End Using
        ' These checks run after the form is disposed. The yes given to the 100% prompt must not
        ' have been stored: the state stays '运行' and completepercent stays 40.
        Assert.Equal("运行", AccessDatabase.ExecuteScalar("select state from Tasks where id='TK6'").ToString)
        Assert.Equal(40, CInt(AccessDatabase.ExecuteScalar("select completepercent from Tasks where id='TK6'")))
    End Sub

    <Fact>
    Public Sub AFilledInProjectWithARootTaskPassesValidation()
        NewProject("PJ16", "TK16")
        ' Fills every project column and sets taskroot to the existing task TK16, so Validate has
        ' a complete project with a real root task.
        AccessDatabase.ExecuteNonQuery("update Projects set prjtype='T',customer='C',contractno='N',contractprice='1',deliverytime='2026-02-01',sales='sa',estendtime='2026-01-20',beforedays=1,msgreceiver='sa',product='P',remark='R',actor='sa',branch='B',complete=0,nocomplete=1,taskroot='TK16' where id='PJ16'")
        Dim prj As New PDMProject
        prj.DbSelect("where id='PJ16'")
        Dim valid As Boolean
        ' Validate runs under Answering so that any message box it raises is closed; its result is
        ' carried out through the captured valid.
        Answering("", Nothing, Sub() valid = prj.Validate())
        Assert.True(valid)
    End Sub

    <Fact>
    Public Sub ARootTaskMadeWithoutAWBSDictionaryKeepsTheGivenDescription()
        NewProject("PJ17", "TK17")
        ' taskroot 'RT' is not an existing task, and PJ17 has no WBS dictionary. The expected root
        ' task id 'PJ17/RT' joins the project id and taskroot with a slash.
        AccessDatabase.ExecuteNonQuery("update Projects set remark='R',taskroot='RT' where id='PJ17'")
        ' 项目无 WBS 词典：提示后只建根任务 PJ17/RT
        Answering("", Nothing, Sub() Call New PDMWBS().WBStransformTASK("PJ17", "D"))
        Assert.Equal("D", AccessDatabase.ExecuteScalar("select pdm_description from Tasks where id='PJ17/RT'").ToString)
    End Sub

    <Fact>
    Public Sub ANewWBSDictionaryIsStored()
        Dim wbs As New PDMWBS With {.WBSId = "WB1", .RootID = "A01", .CompanyName = "C", .Level = 2, .Creator = "sa"}
        Answering("", Nothing, Sub() wbs.DbAddNew())
        ' The ?. makes a missing row compare Nothing with "A01", so the assertion fails instead of
        ' throwing NullReferenceException.
        Assert.Equal("A01", AccessDatabase.ExecuteScalar("select rootitemid from WBS where id='WB1'")?.ToString)
    End Sub

    <Fact>
    Public Sub NewSubtaskFromMyTasksOpensForTheTasksProject()
        NewProject("PJ7", "TK7")
        ' Both the project and the task are set to '运行' before the form opens in IsMyTask mode.
        AccessDatabase.ExecuteNonQuery("update Projects set state='运行' where id='PJ7'")
        AccessDatabase.ExecuteNonQuery("update Tasks set state='运行' where id='TK7'")
        Dim projectId As String = Nothing
        Using frm As New Evvovo.FenmeNo.UIL.Project.FrmProjectManager With {.IsMyTask = True}
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TreeViewProject"), TreeView)
            tree.SelectedNode = tree.Nodes.Find("@task@TK7", True).Single()
            ' The callback reads ProjectId from the task editor and then closes it, which ends the
            ' modal loop so that the Click on ToolStripButtonNew returns.
            Answering("FrmTaskEdit", Sub(d)
                                         projectId = CStr(Member(d, "ProjectId"))
                                         d.Close()
                                     End Sub, Sub() Click(Member(frm, "ToolStripButtonNew")))
        End Using
        ' projectId is captured in the outer scope because it is asserted only after the form has
        ' been disposed.
        Assert.Equal("PJ7", projectId)
    End Sub

    <Fact>
    Public Sub ASearchListsOnlyTheProjectsItFinds()
        ' Two projects exist, so a filter that does nothing would show PJ9 and fail the Empty
        ' check.
        NewProject("PJ8", "TK8")
        NewProject("PJ9", "TK9")
        Using frm As New Evvovo.FenmeNo.UIL.Project.FrmProjectManager With {.IsProjectManage = True}
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TreeViewProject"), TreeView)
            ' ProjectQuery 存下的条件，然后重载根节点
            frm.GetType.GetField("queryCondition", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, "where id='PJ8'")
            tree.Nodes(0).Nodes.Clear()
            frm.GetType.GetMethod("TreeViewExpand", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {tree.Nodes(0)})
            Assert.Single(tree.Nodes.Find("@prj@PJ8", True))
            Assert.Empty(tree.Nodes.Find("@prj@PJ9", True))
        End Using
    End Sub

    <Fact>
    Public Sub ViewSettingsChosenInTheDialogAreSavedForTheTree()
        Using frm As New Evvovo.FenmeNo.UIL.Project.FrmProjectManager With {.IsProjectManage = True}
            frm.Show()
            Answering("FrmProjectSet", Sub(d)
                                           Dim clb As CheckedListBox = CType(Member(d, "ClbTsk"), CheckedListBox)
                                           ' FindIndex returns -1 when no item starts with
                                           ' "state####", and SetItemChecked then throws
                                           ' ArgumentOutOfRangeException.
                                           clb.SetItemChecked(clb.Items.Cast(Of String).ToList().FindIndex(Function(s) s.StartsWith("state####")), True)
                                           Click(Member(d, "ButtonOk"))
                                       End Sub, Sub() Click(Member(frm, "ToolStripMenuItemViewSet")))
        End Using
        ' Exactly one row is expected, so saving the same option twice would also fail this check.
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from useroption where userid='system' and optid='tsk' and optvalue='state'")))
    End Sub

    <Fact>
    Public Sub PastedTaskStartsReadyAndCarriesItsDeliverables()
        NewProject("PJ2", "TK2")
        ' Copies task TK2 inside PJ2 as TK2B; the copy must start in '就绪' whatever the source
        ' state is.
        PrjCommfunc.CopyRootTask("PJ2", "PJ2", "TK2", "TK2B", False, False, False, False)
        Assert.Equal("就绪", AccessDatabase.ExecuteScalar("select state from Tasks where id='TK2B'").ToString)
        Dim task As New PDMTask
        task.DbSelect("where id='TK2B'")
        ' AddTaskSubmitObject returns "" on success. The identical second call must return a
        ' non-empty message, so a duplicate deliverable is refused.
        Assert.Equal("", task.AddTaskSubmitObject("D9", "DOC-9", "drawing", "图纸", 1, "sa", "支架图"))
        Assert.NotEqual("", task.AddTaskSubmitObject("D9", "DOC-9", "drawing", "图纸", 1, "sa", "支架图"))
        ' GetTaskObj returns a VB Collection, indexed from 1, so (1) is its first deliverable. The
        ' keys map back to the arguments given above: objId → "DOC-9", id → "D9", objName → "支架图".
        Dim obj As Collection = CType(PrjCommfunc.GetTaskObj("TK2B")(1), Collection)
        Assert.Equal({"DOC-9", "D9", "支架图"}, {CStr(obj("objId")), CStr(obj("id")), CStr(obj("objName"))})
    End Sub

    <Fact>
    Public Sub EveryPartOfAnExcelSheetIsImportedUnderItsCode()
        ' InitPartProp runs before the part import form is created.
        Define.InitPartProp()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ' The code takes eight hex characters from a new Guid, so reruns on the same database do
        ' not collide with parts imported earlier.
        Dim code As String = "XP" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using frm As New Evvovo.FenmeNo.UIL.DataImportExport.FrmExcelImport
            frm.Show()
            ' 零件的默认结构：模板发到所选文件夹（不打开），按模板填两行：必填的各列与名称、分类
            QuickReportOrgTests.AnsweringNo(Sub() CType(Member(frm, "CmbModel"), ComboBox).SelectedIndex = 1, folder)
            ' The template is the only file in the new folder, so Single finds it.
            Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(IO.Directory.GetFiles(folder).Single())
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
            Dim values As New Dictionary(Of String, String()) From {{"零件代号*", {code & "-1", code & "-2"}}, {"零件名称", {"轴", "齿轮"}}, {"零件分类", {"通用零件", "通用零件"}}}
            ' Each of the first 7 header cells is matched against the keys. For example, a header
            ' "零件名称" puts "轴" in row 2 and "齿轮" in row 3 of that column.
            For c As Integer = 1 To 7
                Dim head As String = CType(sheet.Cells(1, c), Microsoft.Office.Interop.Excel.Range).Text.ToString
                If values.ContainsKey(head) Then sheet.Cells(2, c) = values(head)(0) : sheet.Cells(3, c) = values(head)(1)
            Next
            ' 必填的零件代号只有一列（零件编号另列，不必填）
            Assert.Equal(1, Enumerable.Range(1, 7).Count(Function(c) CType(sheet.Cells(1, c), Microsoft.Office.Interop.Excel.Range).Text.ToString = "零件代号*"))
            Dim file As String = IO.Path.Combine(folder, "parts.xls")
            book.SaveAs(file) : book.Close()
            ' 打开文件(文件框选中它)，再点“数据导入”
            frm.GetType.GetField("filename", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, file)
            frm.GetType.GetMethod("DataInput", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            QuickReportOrgTests.AnsweringNo(Sub() Click(Member(frm, "TsbInput")))
            ' 同一表再导入：已有的零件更新，代号不变；工作目录如登录所设(末尾无斜杠)，“输出结果”答“是”
            Define.g_PdmSystem.WorkFolder = folder
            frm.GetType.GetMethod("DataInput", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            Answering("", Nothing, Sub() Click(Member(frm, "TsbInput")))
        End Using
        ' Both parts must be stored with id and EvvovoObjectId equal to the code from the sheet,
        ' one checked in pmaster and one in partrevision.
        Assert.Equal("轴", AccessDatabase.ExecuteScalar($"select name from pmaster where id='{code}-1' and EvvovoObjectId='{code}-1'").ToString)
        Assert.Equal("齿轮", AccessDatabase.ExecuteScalar($"select name from partrevision where id='{code}-2' and EvvovoObjectId='{code}-2'").ToString)
        ' 结果日志是工作目录里的文本文件，记着导入的各行
        Assert.Contains($"[{code}-2]", IO.File.ReadAllText(IO.Directory.GetFiles(folder, "*.txt").Single()))
    End Sub

    <Fact>
    Public Sub APartWhoseIdIsNotItsCodeIsExportedWithItsCodeUnderPartCode()
        ' 如目录里新建的零件：编号是计数器的号，代号是填的
        Dim id As String = "9" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' CreateSinglePart returns 0 on success. The part id ("9" plus hex) and its code ("R3-"
        ' plus the same hex) are deliberately different, so the export must write the code and not
        ' the id.
        Assert.Equal(0, Evvovo.FenmeNo.BRL.Part.PartCommFunc.CreateSinglePart(id, "R3-" & id, "支架", "通用零件", New Collection, New Collection))
        ' 保存框打开在自己的工作目录里，不去列别的进程随时增删文件的 /tmp
        Define.g_PdmSystem.WorkFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmwork" & id)).FullName
        Dim file As String = IO.Path.Combine(Define.g_PdmSystem.WorkFolder, id & ".xls")
        Using frm As New Evvovo.FenmeNo.UIL.DataImportExport.FrmExcelExport
            frm.Show()
            ' 零件：查询（不加条件），再“导出数据”：属性全选按确定，存到 file
            DocumentJobTests.Answer(Sub() Click(Member(frm, "TsbQuery")))
            Dim dialog As SaveFileDialog = CType(Member(frm, "SaveFile"), SaveFileDialog)
            ' Each tick clicks OK on the attribute selector if it is open, and otherwise hands
            ' file to the save dialog. The selector comes first during export, so the file is
            ' chosen only after it has closed.
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       Dim sel = Application.OpenForms.OfType(Of Evvovo.FenmeNo.UIL.DataImportExport.FrmSelAttr)().FirstOrDefault()
                                       If sel IsNot Nothing Then
                                           CType(Member(sel, "cmdOK"), Button).PerformClick()
                                       Else
                                           ConfigAdminTests.ChooseFile(dialog, file)
                                       End If
                                   End Sub
            timer.Start()
            Try
                ' The timer is disposed in Finally, as in Answering, so it stops once the export
                ' returns or throws.
                Click(Member(frm, "TsbExport"))
            Finally
                timer.Dispose()
            End Try
        End Using
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(file).Worksheets(1)
        Dim cell = Function(r As Integer, c As Integer) CType(sheet.Cells(r, c), Microsoft.Office.Interop.Excel.Range).Text.ToString
        ' First throws if none of the first 12 header cells reads "零件代号", which fails the test
        ' before any rows are read.
        Dim col As Integer = Enumerable.Range(1, 12).First(Function(c) cell(1, c) = "零件代号")
        ' Data rows run from 2 to UsedRange.Rows.Count. For example, 5 used rows give Range(2, 4),
        ' which is rows 2 to 5.
        Assert.Contains("R3-" & id, Enumerable.Range(2, sheet.UsedRange.Rows.Count - 1).Select(Function(r) cell(r, col)))
    End Sub

    <Fact>
    Public Sub DrawingCatalogueOffersTheReportWithoutClassAndImportOptionsNameTheClasses()
        ' 结构编辑器的“图纸目录”打开的向导
        Call New Evvovo.FenmeNo.UIL.Report.PDMStdReport().OutputReportDoc()
        ' OutputReportDoc has already returned, so its wizard is open without blocking. Single
        ' finds it in OpenForms, and Using disposes it afterwards.
        Using frm As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmReportOutPutDoc")
            Assert.Contains("DWGCAT", CType(Member(frm, "CmbReportID"), ComboBox).Items.Cast(Of String))
        End Using
        ' With ImportType 0, the first class offered by CboClass must read "图纸".
        Using frm As New Evvovo.FenmeNo.UIL.Folder.FrmImportSet With {.ImportType = 0}
            frm.Show()
            Dim cbo As ComboBox = CType(Member(frm, "CboClass"), ComboBox)
            Assert.Equal("图纸", cbo.GetItemText(cbo.Items(0)))
        End Using
    End Sub

    <Fact>
    Public Sub BomReportWizardWritesTheStructureIntoTheUploadedTemplate()
        For Each p As String In {"WA", "WB"}
            AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,attr,EvvovoObjectId) values ('{p}','N{p}',0,'{p}')")
            AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,name,status,EvvovoObjectId) values ('{p}',1,'N{p}',1,'{p}')")
        Next
        ' WA is made the parent of WB with number 2, so the part structure under WA has exactly
        ' one child.
        AccessDatabase.ExecuteNonQuery("insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('WA',1,'WB',1,2,1,0)")
        ' 模板经“报表模板”上传，数据写在 pdmend 处
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Add()
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
        ' A1 is a header and A2 holds the "pdmend" marker, which is where the report writes its
        ' data.
        sheet.Cells(1, 1) = "代号" : sheet.Cells(2, 1) = "pdmend"
        ' Forward slashes become backslashes so that LastIndexOf("\") can later cut out the bare
        ' file name.
        Dim template As String = IO.Path.GetTempPath().Replace("/", "\") & "wt" & Guid.NewGuid().ToString("N") & ".xls"
        book.SaveAs(template) : book.Close()
        Define.g_PdmSystem.TempFolder = IO.Directory.CreateDirectory(IO.Path.GetTempPath() & Guid.NewGuid().ToString("N")).FullName
        ' WorkFolder ends in a separator here because the output path is built further down by
        ' plain concatenation with the file name.
        Define.g_PdmSystem.WorkFolder = Define.g_PdmSystem.TempFolder & "/"
        ' SaveReportDot returns "" on success and uploads the template under the name WT. Report
        ' WR then points at WT through dotfilename and maps two fields for the partrevision class.
        Assert.Equal("", Evvovo.FenmeNo.UIL.Report.ReportParameter.ReportBrl.SaveReportDot("WT", "WT", template, "add"))
        AccessDatabase.ExecuteNonQuery("insert into reportdotinfo (oid,dotname,dotfilename,dotclassid,dotclassname,status,version) values ('WR','WR','WT','partrevision','零件',8,0)")
        AccessDatabase.ExecuteNonQuery("insert into reportfield (reportid,fieldname,fieldid,fieldorgid,classid) values ('WR','零件代号',0,'pmaster.EvvovoObjectId','partrevision'),('WR','数量',1,'preport.pdm_report_number','partrevision')")
        ' 结构编辑器的“报表”：零件 WA
        Call New Evvovo.FenmeNo.UIL.Report.PDMStdReport With {.StrId = "WA", .PrdOrPart = "prt", .StatusId = "", .Viewtype = 0}.OutputReport()
        Using frm As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmReportOutPut")
            CType(Member(frm, "CmbReportID"), ComboBox).SelectedItem = "WR"
            ' The three CmdNext clicks step the wizard to its end, and every confirmation on the
            ' way is answered with its first button.
            Answering("", Nothing, Sub()
                                       For i As Integer = 1 To 3
                                           Click(Member(frm, "CmdNext"))
                                       Next
                                   End Sub)
        End Using
        ' The filled report is expected in WorkFolder under the template's own file name.
        sheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(Define.g_PdmSystem.WorkFolder & template.Substring(template.LastIndexOf("\") + 1)).Worksheets(1)
        ' Row 1 keeps the template header. WA and then WB fill rows 2 and 3, starting at the
        ' pdmend row.
        Assert.Equal({"代号", "WA", "WB"}, Enumerable.Range(1, 3).Select(Function(r) CType(sheet.Cells(r, 1), Microsoft.Office.Interop.Excel.Range).Text.ToString).ToArray())
    End Sub

    <Fact>
    Public Sub SummaryConditionIsAddedThroughItsEditor()
        Using frm As New Evvovo.FenmeNo.UIL.Report.FrmCollectCondition
            frm.Show()
            Answering("FrmCollectConditionEdit", Sub(d)
                                                     CType(Member(d, "TextBoxConditionName"), TextBox).Text = "SC1"
                                                     ' Index 1 is chosen in each combo, so the test does
                                                     ' not depend on the text of any item.
                                                     CType(Member(d, "CmbClsID"), ComboBox).SelectedIndex = 1
                                                     CType(Member(d, "CmbPartName"), ComboBox).SelectedIndex = 1
                                                     CType(Member(d, "CmbOperator"), ComboBox).SelectedIndex = 1
                                                     Assert.True(AdminTests.LiesInside(CType(Member(d, "ButtonAdd"), Button)))   ' 增加 lies inside its group box
                                                     Click(Member(d, "ButtonAdd"))
                                                     Click(Member(d, "CmdOk"))
                                                 End Sub, Sub() Click(Member(frm, "ToolStripMenuItemAdd")))
            ' The list must hold exactly one condition, named SC1, which shows the editor's result
            ' reached the list.
            Assert.Equal("SC1", CType(Member(frm, "ListViewCollectCondition"), ListView).Items.Cast(Of ListViewItem).Single().Text)
        End Using
        ' A non-empty description means the condition row was stored in assemblytype.
        Assert.NotEqual("", AccessDatabase.ExecuteScalar("select description from assemblytype where classname='SC1'").ToString)
    End Sub

    <Fact>
    Public Sub ANumberWithAThousandsSeparatorEntersTheSummaryConditionAsANumber()
        Using frm As New Evvovo.FenmeNo.UIL.Report.FrmCollectCondition
            frm.Show()
            Answering("FrmCollectConditionEdit", Sub(d)
                                                     CType(Member(d, "TextBoxConditionName"), TextBox).Text = "SC2"
                                                     CType(Member(d, "CmbClsID"), ComboBox).SelectedItem = "零件"
                                                     CType(Member(d, "CmbPartName"), ComboBox).SelectedItem = "重量"
                                                     CType(Member(d, "CmbOperator"), ComboBox).SelectedItem = ">"
                                                     ' The value is typed with a thousands separator. The
                                                     ' stored description must end " > 1000", meaning the
                                                     ' comma was dropped and the value compared as a
                                                     ' number.
                                                     CType(Member(d, "TxtValue"), TextBox).Text = "1,000"
                                                     Click(Member(d, "ButtonAdd"))
                                                     Click(Member(d, "CmdOk"))
                                                 End Sub, Sub() Click(Member(frm, "ToolStripMenuItemAdd")))
        End Using
        Assert.EndsWith(" > 1000", AccessDatabase.ExecuteScalar("select description from assemblytype where classname='SC2'").ToString.Trim)
    End Sub

    <Fact>
    Public Sub AnExistingOrganisationIsReimportedOnlyUnderAnExistingParent()
        Dim org As String = "XO" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The organisation starts out under admin with the name '旧名'.
        AccessDatabase.ExecuteNonQuery($"insert into orgs (id,name,manager,vicemanager,TemplateName) values ('{org}','旧名','','','')")
        AccessDatabase.ExecuteNonQuery($"insert into orghierarchy (org,orgchild) values ('admin','{org}')")
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Using frm As New Evvovo.FenmeNo.UIL.DataImportExport.FrmExcelImport
            frm.Show()
            ' 组织结构的默认结构，同一组织两行：第一行的上级机构不存在(不导入)，第二行的上级是 admin(更新名称)；第三行是 admin 下的新组织
            Dim tree As TreeView = CType(Member(frm, "TvObj"), TreeView)
            tree.SelectedNode = tree.Nodes.Find("org", True).Single()
            QuickReportOrgTests.AnsweringNo(Sub() CType(Member(frm, "CmbModel"), ComboBox).SelectedIndex = 1, folder)
            Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(IO.Directory.GetFiles(folder).Single())
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
            Dim values As New Dictionary(Of String, String()) From {{"组织编号", {org, org, org & "N"}}, {"组织名称", {"错名", "新名", "新组织"}}, {"上级机构", {"NO" & org, "admin", "admin"}}}
            For c As Integer = 1 To 7
                ' Trailing asterisks that mark required columns are trimmed, so a header like
                ' "组织编号*" still matches its key.
                Dim head As String = CType(sheet.Cells(1, c), Microsoft.Office.Interop.Excel.Range).Text.ToString.TrimEnd("*"c)
                ' Row 2 names a parent that does not exist and must be skipped. Row 3 renames the
                ' organisation under admin. Row 4 adds the new organisation org & "N" under admin.
                If values.ContainsKey(head) Then sheet.Cells(2, c) = values(head)(0) : sheet.Cells(3, c) = values(head)(1) : sheet.Cells(4, c) = values(head)(2)
            Next
            Dim file As String = IO.Path.Combine(folder, "orgs.xls")
            book.SaveAs(file) : book.Close()
            frm.GetType.GetField("filename", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, file)
            frm.GetType.GetMethod("DataInput", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            QuickReportOrgTests.AnsweringNo(Sub() Click(Member(frm, "TsbInput")))
        End Using
        ' No hierarchy row may link the organisation to a parent other than admin, so the row with
        ' the missing parent created no link.
        Assert.Equal(0L, CLng(AccessDatabase.ExecuteScalar($"select count(*) from orghierarchy where orgchild='{org}' and org<>'admin'")))
        Assert.Equal("新名", AccessDatabase.ExecuteScalar($"select name from orgs where id='{org}'").ToString)
        Assert.Equal("新组织", AccessDatabase.ExecuteScalar($"select name from orgs where id='{org}N'")?.ToString)
        ' Exactly one link is expected, so a duplicated hierarchy row would also fail.
        Assert.Equal(1L, CLng(AccessDatabase.ExecuteScalar($"select count(*) from orghierarchy where org='admin' and orgchild='{org}N'")))
    End Sub

    <Fact>
    Public Sub APartOfASavedTemplateIsReadFromTheFirstSheetAndClassifiedByItsNumber()
        Define.InitPartProp()
        Dim tpl As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim code As String = "YP" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' 零件的 Excel 模板 tpl：分类列在编号列之左
        AccessDatabase.ExecuteNonQuery($"insert into newdictionary (username,sysname,doctype,type) values ('','','@{tpl}<Excelpartrevision>@','partrevision'),('零件分类','type','@{tpl}<Excelpartrevision>@','11'),('零件编号','id','@{tpl}<Excelpartrevision>@','11'),('零件代号','EvvovoObjectId','@{tpl}<Excelpartrevision>@','11'),('零件名称','name','@{tpl}<Excelpartrevision>@','11')")
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Add()
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
        sheet.Name = "零件"
        ' The header row ends with "pdmcolend" and the data ends at the "pdmend" row. The single
        ' part row leaves its classification empty and uses the number "EX-1".
        Dim cells As String()() = {New String() {"零件分类", "零件编号", "零件代号", "零件名称", "pdmcolend"}, New String() {"", "EX-1", code, "轴"}, New String() {"pdmend"}}
        For r As Integer = 0 To cells.Length - 1
            For c As Integer = 0 To cells(r).Length - 1
                sheet.Cells(r + 1, c + 1) = cells(r)(c)
            Next
        Next
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), tpl & ".xls")
        book.SaveAs(file) : book.Close()
        Using frm As New Evvovo.FenmeNo.UIL.DataImportExport.FrmExcelImport
            frm.Show()
            ' 选模板 tpl，打开文件，再点“数据导入”；空的分类按编号 EX-1 归入“通用零件”(EX*)
            Dim model As ComboBox = CType(Member(frm, "CmbModel"), ComboBox)
            ' IndexOf returns -1 if tpl is not among the offered templates, which leaves no
            ' template selected.
            model.SelectedIndex = model.Items.IndexOf(tpl)
            frm.GetType.GetField("filename", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, file)
            frm.GetType.GetMethod("DataInput", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            QuickReportOrgTests.AnsweringNo(Sub() Click(Member(frm, "TsbInput")))
        End Using
        Assert.Equal("轴", AccessDatabase.ExecuteScalar($"select name from partrevision where EvvovoObjectId='{code}'").ToString)
        ' Because the classification cell was empty, the stored type must have come from the
        ' number "EX-1".
        Assert.Equal("通用零件", AccessDatabase.ExecuteScalar($"select type from partrevision where EvvovoObjectId='{code}'").ToString)
    End Sub

    ''' <summary>图纸 oid 由 sa 检出(文件 a.dwg)，再用文档的 Excel 模板从一表导入：表里一行给出 oid 与 header 列的 value；field 不为 Nothing 时模板把 header 对到它。</summary>
    Private Shared Sub ReimportDrawing(ByVal oid As String, ByVal header As String, ByVal value As String, ByVal field As String)
        ' Each call builds its own template name, so the dictionary rows of one call never mix
        ' with those of another.
        Dim tpl As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater) values ('{oid}','支架图','图纸',1,2,'sa',0,'a.dwg','sa')")
        AccessDatabase.ExecuteNonQuery($"insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,filetype,EvvovoObjectId) values ('{oid}',1,'支架图','2024-01-01','sa','a.dwg',0,'2','dwg','{oid}')")
        ' Records the drawing in sa's workspace before the import runs.
        Call New Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace().AddNew(oid, "1", "图纸", "支架图", "sa", "", False, "2026-01-01 00:00:00")
        ' Only the oid column is always mapped. The header column is mapped to field only when
        ' field is not Nothing; otherwise the column is present in the sheet but missing from the
        ' template.
        AccessDatabase.ExecuteNonQuery($"insert into newdictionary (username,sysname,doctype,type) values ('','','@{tpl}<Exceldoc>@','doc'),('图档内部流水号','oid','@{tpl}<Exceldoc>@','11')" &
                                       If(field Is Nothing, "", $",('{header}','{field}','@{tpl}<Exceldoc>@','11')"))
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Add()
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
        Dim cells As String()() = {New String() {"图档内部流水号", header, "pdmcolend"}, New String() {oid, value}, New String() {"pdmend"}}
        For r As Integer = 0 To cells.Length - 1
            For c As Integer = 0 To cells(r).Length - 1
                sheet.Cells(r + 1, c + 1) = cells(r)(c)
            Next
        Next
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), tpl & ".xls")
        book.SaveAs(file) : book.Close()
        Using frm As New Evvovo.FenmeNo.UIL.DataImportExport.FrmExcelImport
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TvObj"), TreeView)
            ' The drawing node is selected before the template is chosen in CmbModel.
            tree.SelectedNode = tree.Nodes.Find("drawing", True).Single()
            Dim model As ComboBox = CType(Member(frm, "CmbModel"), ComboBox)
            model.SelectedIndex = model.Items.IndexOf(tpl)
            frm.GetType.GetField("filename", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, file)
            frm.GetType.GetMethod("DataInput", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            QuickReportOrgTests.AnsweringNo(Sub() Click(Member(frm, "TsbInput")))
        End Using
    End Sub

    <Fact>
    Public Sub ADrawingReimportedWithAFolderAsItsFileKeepsItsFileName()
        Dim oid As String = "XD" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' 关联图档只填了文件夹(以反斜杠结尾)
        ReimportDrawing(oid, "关联图档", "C:\docs\", Nothing)
        ' 文件名与文件类型不变
        Assert.Equal({"a.dwg", "dwg"}, {AccessDatabase.ExecuteScalar($"select filename from drawing where oid='{oid}'").ToString, AccessDatabase.ExecuteScalar($"select filetype from drawing where oid='{oid}'").ToString})
    End Sub

    <Fact>
    Public Sub ADrawingReimportedWithANameColumnTakesTheNewName()
        Dim oid As String = "XN" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Here "名称" is mapped to the name column, so the imported value must replace '支架图'.
        ReimportDrawing(oid, "名称", "底座图", "name")
        Assert.Equal("底座图", AccessDatabase.ExecuteScalar($"select name from drawing where oid='{oid}'").ToString)
    End Sub
End Class

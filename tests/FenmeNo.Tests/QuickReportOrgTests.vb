' Drives the structure editor's quick-report and drawing-catalogue wizards, the organisation and
' recipient pickers, task submission and the Gantt header against the shared PDM.mdb collection,
' seeding rows with SQL before opening each form. Dialogs raised inside a call are dismissed by
' AnsweringNo, whose Windows Forms timer ticks inside the modal message loop of any dialog the
' action opens. Private form members are reached through ProjectReportJobTests.Member and clicked
' through ProjectReportJobTests.Click. Written workbooks are checked by reading their first column
' back with Column, and NewFolder gives each export an empty, unique target so the file search
' matches exactly one workbook.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' 结构编辑器的快速报表与图纸目录（UIL.Part → UIL.Report）、组织选择（UIL.Common）、任务提交与甘特图表头（BRL.Project/UIL.Project），在种子 PDM.mdb 上；消息框答“否”。
''' </summary>
<Collection("PDM.mdb")>
Public Class QuickReportOrgTests

    ''' <summary>
    ''' xUnit creates a new instance per test, so this rebuilds the global PDM state before every
    ''' Fact: system, current user and server, then function and client configuration, then program
    ''' start-up, all before any form is created.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitFunctionConfig(265)
        Define.InitClientConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    ''' <summary>Runs act; a message box is answered “No” where it has that button, else with its first button; a folder dialog chooses folder.</summary>
    Friend Shared Sub AnsweringNo(ByVal act As Action, Optional ByVal folder As String = "")
        ' The 200 ms tick polls the open forms while act blocks in a modal dialog; a dialog that
        ' closes before any tick is never touched.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Any form holding a FolderBrowserDialog in an instance
                                       ' field, public or not, counts as the folder-choosing form:
                                       ' the dialog gets folder as its path and the form's
                                       ' DialogResult becomes OK.
                                       Dim dialog = f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Select(Function(x) x.GetValue(f)).OfType(Of FolderBrowserDialog)().FirstOrDefault()
                                       If dialog IsNot Nothing Then
                                           dialog.SelectedPath = folder : f.DialogResult = DialogResult.OK : Exit For
                                       ElseIf f.GetType.Name = "MessageBoxForm" Then
                                           ' The message box is recognised by its type name only,
                                           ' and its buttons are looked up among its direct
                                           ' controls.
                                           Dim buttons = f.Controls.OfType(Of Button)()
                                           ' No is preferred so that confirmations are declined; a
                                           ' box without No, such as one with only OK, gets its
                                           ' first button clicked.
                                           If buttons.Any(Function(b) b.DialogResult = DialogResult.No) Then
                                               buttons.First(Function(b) b.DialogResult = DialogResult.No).PerformClick()
                                           Else
                                               buttons.First().PerformClick()
                                           End If
                                           ' Only one form is answered per tick; a second dialog
                                           ' waits for the next tick.
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' Disposing the timer in Finally stops the polling even when act throws, so a later test
        ' is not answered by a stale timer.
        Try
            act()
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>The first rows of a written workbook's first column, read back through the Excel stand-in.</summary>
    Private Shared Function Column(ByVal book As String, ByVal rows As Integer) As String()
        ' The workbook is opened through the Excel interop Application and only its first
        ' worksheet is read.
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(book).Worksheets(1)
        ' Rows are 1-based and read as displayed text: Column(book, 3) returns rows 1 to 3 of
        ' column A, that is the header and two data rows.
        Return Enumerable.Range(1, rows).Select(Function(r) CType(sheet.Cells(r, 1), Microsoft.Office.Interop.Excel.Range).Text.ToString).ToArray()
    End Function

    Private Shared Function NewFolder() As String
        ' A GUID in N format, 32 hex digits with no hyphens, under the temp path gives a fresh
        ' empty folder on each call.
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
    End Function

    <Fact>
    Public Sub QuickReportMenuOffersTheQuickReportsAndItsWizardWritesEveryPart()
        ' Seeds two generic parts, QA and QB, each at revision 1.
        For Each p As String In {"QA", "QB"}
            AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('{p}','N{p}',0,0,4,'','{p}')")
            AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('{p}',1,'{p}','N{p}',1,'通用零件','sa','2026-01-01 08:00:00')")
        Next
        ' Links QB under QA revision 1 with quantity 3 in view type 1, so the parts list has a
        ' header and two rows.
        AccessDatabase.ExecuteNonQuery("insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('QA',1,'QB',0,3,1,1)")
        Dim folder As String = NewFolder()
        ' The newest FrmPSM in OpenForms is taken as the editor just opened on QA revision 1.
        Assert.True(Evvovo.FenmeNo.UIL.Part.UilPartCommFunc.ViewPS(0, "QA", 1, True, Nothing, False))
        Using psm As Form = Application.OpenForms.OfType(Of Evvovo.FenmeNo.UIL.Part.FrmPSM)().Last()
            ' 菜单只列“快速报表”的报表：种子的零件明细表，不列图纸目录
            Dim menu As ToolStripMenuItem = CType(ProjectReportJobTests.Member(psm, "mnuPartReport"), ToolStripMenuItem)
            Dim items = menu.DropDownItems.Cast(Of ToolStripItem)().ToList()
            Assert.Contains(items, Function(i) i.Text = "零件明细表")
            Assert.DoesNotContain(items, Function(i) i.Text = "图纸目录")
            ' Clicking the menu item opens the report wizard; any message box it raises is
            ' declined.
            AnsweringNo(Sub() ProjectReportJobTests.Click(items.First(Function(i) i.Text = "零件明细表")))
        End Using
        ' 向导：选中菜单的报表，选项、预览，再写无模板的默认工作簿到所选文件夹
        Using wizard As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmReportOutPut")
            Assert.Equal("零件明细表", CType(ProjectReportJobTests.Member(wizard, "CmbReportID"), ComboBox).Text)
            AnsweringNo(Sub()
                            ' Three Next clicks go through options, preview and writing; the
                            ' folder dialog at the write step receives folder.
                            For i As Integer = 1 To 3
                                ProjectReportJobTests.Click(ProjectReportJobTests.Member(wizard, "CmdNext"))
                            Next
                        End Sub, folder)
        End Using
        ' The file name starts with the report name, and Single fails if zero or several workbooks
        ' were written. The expected column is the 零件代号 header, then the parent QA, then its child
        ' QB.
        Assert.Equal({"零件代号", "QA", "QB"}, Column(IO.Directory.GetFiles(folder, "零件明细表*.xls").Single(), 3))
    End Sub

    <Fact>
    Public Sub DrawingCatalogueIsWrittenToADefaultWorkbookInTheChosenFolder()
        ' Seeds part CA revision 1, one drawing CD1 at revision 1 whose object id is DWG-CA, and
        ' the link between them in view type 1.
        AccessDatabase.ExecuteNonQuery("insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('CA','NCA',0,0,4,'','CA')")
        AccessDatabase.ExecuteNonQuery("insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('CA',1,'CA','NCA',1,'通用零件','sa','2026-01-01 08:00:00')")
        AccessDatabase.ExecuteNonQuery("insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater,EvvovoObjectId) values ('CD1','机架图','图纸',1,8,'',0,'ca.dwg','sa','DWG-CA')")
        AccessDatabase.ExecuteNonQuery("insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('CD1',1,'机架图','2024-01-01','sa','ca.dwg',0,'8','DWG-CA')")
        AccessDatabase.ExecuteNonQuery("insert into parttodoc (PartID,partVersion,docID,DocVersion,typename,doccreater,docName,Viewtype) values ('CA',1,'CD1',1,'图纸','sa','机架图',1)")
        Dim folder As String = NewFolder()
        ' 结构编辑器的“图纸目录”：零件 CA
        Call New Evvovo.FenmeNo.UIL.Report.PDMStdReport With {.StrId = "CA", .PrdOrPart = "prt", .StatusId = "", .Viewtype = 1, .IsDate = False}.OutputReportDoc()
        ' OutputReportDoc leaves its wizard open, so exactly one FrmReportOutPutDoc must be found
        ' by type name.
        Using wizard As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmReportOutPutDoc")
            ' The report is chosen by item value, so the combo must hold the plain report id
            ' DWGCAT.
            CType(ProjectReportJobTests.Member(wizard, "CmbReportID"), ComboBox).SelectedItem = "DWGCAT"
            AnsweringNo(Sub()
                            For i As Integer = 1 To 3
                                ProjectReportJobTests.Click(ProjectReportJobTests.Member(wizard, "CmdNext"))
                            Next
                        End Sub, folder)
        End Using
        ' Two rows are read: the 图档代号 header and the single drawing's object id.
        Assert.Equal({"图档代号", "DWG-CA"}, Column(IO.Directory.GetFiles(folder, "DWGCAT*.xls").Single(), 2))
    End Sub

    <Fact>
    Public Sub TaskIsSubmittedOnlyOnceItsSubtasksAreDone()
        ' RT is complete at 100% but its child RS is only at 50%; with the breakdown below, the
        ' chain is RP, then RT, then RS.
        AccessDatabase.ExecuteNonQuery("insert into Tasks (id,project,name,actor,state,completepercent) values ('RT','RP','t','sa','运行',100),('RS','RP','s','sa','运行',50)")
        AccessDatabase.ExecuteNonQuery("insert into TaskBreakdown (task,taskchild) values ('RP','RT'),('RT','RS')")
        Dim task As New Evvovo.FenmeNo.BRL.Project.PDMTask
        task.DbSelect("where id='RT'")
        ' While RS is unfinished, submitting RT returns False; any message box raised meanwhile is
        ' answered No.
        AnsweringNo(Sub() Assert.False(task.TransformState("提交")))
        AccessDatabase.ExecuteNonQuery("update Tasks set state='完成' where id='RS'")
        ' The task is reloaded after RS is marked 完成, so TransformState works on fresh data and
        ' succeeds.
        task.DbSelect("where id='RT'")
        Assert.True(task.TransformState("提交"))
        ' The new state must also be written to the Tasks table, not only held in the object.
        Assert.Equal("提交", AccessDatabase.ExecuteScalar("select state from Tasks where id='RT'").ToString)
    End Sub

    <Fact>
    Public Sub OrganisationPickerShowsTheOrganisationTab()
        ' IsSelOrg is set before Show, so the form opens on the organisation side.
        Using frm As New Evvovo.FenmeNo.UIL.Common.FrmSelRole With {.IsSelOrg = True}
            frm.Show()
            Dim tab As TabControl = CType(ProjectReportJobTests.Member(frm, "Tab"), TabControl)
            ' The organisation page must be both the selected tab and visible, and the
            ' organisation tree must have at least one node loaded.
            Assert.Same(ProjectReportJobTests.Member(frm, "TabPage2"), tab.SelectedTab)
            Assert.True(tab.SelectedTab.Visible)
            Assert.NotEmpty(CType(ProjectReportJobTests.Member(frm, "TvOrg"), TreeView).Nodes)
        End Using
    End Sub

    <Fact>
    Public Sub RecipientPickerListsEveryRoleUserAndKeepsThoseTickedInACollapsedRole()
        ' Role RGHOST has two users, ghost and sa.
        AccessDatabase.ExecuteNonQuery("insert into functionrole (id,name) values ('RGHOST','RGHOST')")
        AccessDatabase.ExecuteNonQuery("insert into funroleuser (personid,funroleid) values ('ghost','RGHOST'),('sa','RGHOST')")
        ' Finally removes the role rows even when an assertion fails, since PDM.mdb is shared by
        ' the whole collection.
        Try
            Using frm As New Evvovo.FenmeNo.UIL.Common.FrmSelRole With {.IsMessage = True}
                frm.Show()
                ' Nodes are looked up by key: a role__ prefix for roles under pdmrole, and a psn__
                ' prefix for users under a role.
                Dim role As TreeNode = CType(ProjectReportJobTests.Member(frm, "TvRole"), TreeView).Nodes("pdmrole").Nodes("role__RGHOST")
                ' A role user missing from the person list keeps its login as its name, and the others keep theirs.
                Assert.Equal(0, AdminTests.Answering(Sub() role.Expand()))
                Assert.Equal("ghost", role.Nodes("psn__ghost").Text)
                Assert.Equal(Define.g_Person.GetPsnName("sa"), role.Nodes("psn__sa").Text)
                ' A ticked role user keeps its tick when the role is collapsed and expanded again, and still counts
                ' once the role is collapsed.
                role.Nodes("psn__sa").Checked = True
                ' Collapsing and expanding again must not rebuild the user nodes in a way that
                ' drops the tick.
                role.Collapse()
                role.Expand()
                Assert.True(role.Nodes("psn__sa").Checked)
                role.Collapse()
                ' After the final collapse, OK must still collect the ticked user, so SelSend is
                ' exactly the login sa.
                CType(ProjectReportJobTests.Member(frm, "CmdOk"), Button).PerformClick()
                Assert.Equal("sa", frm.SelSend)
            End Using
        Finally
            AccessDatabase.ExecuteNonQuery("delete from funroleuser where funroleid='RGHOST'")
            AccessDatabase.ExecuteNonQuery("delete from functionrole where id='RGHOST'")
        End Try
    End Sub

    <Fact>
    Public Sub GanttHeaderShowsTheWeekStartDates()
        ' The project's planned start is the date the first header column shows, and the single
        ' task lies within the project's planned span.
        AccessDatabase.ExecuteNonQuery("insert into Projects (id,name,manager,creator,createtime,prestarttime,preendtime,state,status,securitylevel,proorg) values ('GP1','PJ','sa','sa','2026-01-05','2026-01-05','2026-01-20','就绪',0,4,'admin')")
        AccessDatabase.ExecuteNonQuery("insert into Tasks (id,project,name,actor,creator,createtime,pristarttime,priendtime,state,status,securitylevel,completepercent) values ('GT1','GP1','TK','sa','sa','2026-01-05','2026-01-06','2026-01-16','就绪',0,4,0)")
        AccessDatabase.ExecuteNonQuery("insert into TaskBreakdown (task,taskchild) values ('GP1','GT1')")
        Using gantt As New Evvovo.FenmeNo.UIL.Project.FrmViewGunter With {.ProjectId = "GP1"}
            gantt.Show()
            ' The flex grid is nested inside the GtProject control, so Member is applied twice.
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = CType(ProjectReportJobTests.Member(ProjectReportJobTests.Member(gantt, "GtProject"), "GridGunter"), AxMSFlexGridLib.AxMSFlexGrid)
            ' Header row 0, column 1 shows the week of the project start, and column 8, seven
            ' columns on, shows the next week start; each grid column is one day.
            Assert.Equal({"2026-01-05", "2026-01-12"}, {grid.get_TextMatrix(0, 1), grid.get_TextMatrix(0, 8)})
        End Using
    End Sub

    <Fact>
    Public Sub DrawingCatalogueReduceModeUnticksOnlyTheChosenType()
        ' Seeds part CR revision 1, which the loop below gives one drawing and one document.
        AccessDatabase.ExecuteNonQuery("insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('CR','NCR',0,0,4,'','CR')")
        AccessDatabase.ExecuteNonQuery("insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('CR',1,'CR','NCR',1,'通用零件','sa','2026-01-01 08:00:00')")
        ' 零件 CR 挂一张图纸、一份文档
        For Each d As String() In {New String() {"CR1", "图纸", "drawing", "DWG-CR"}, New String() {"CR2", "文档", "document", "DOC-CR"}}
            AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater,EvvovoObjectId) values ('{d(0)}','{d(0)}','{d(1)}',1,8,'',0,'{d(0)}.dwg','sa','{d(3)}')")
            AccessDatabase.ExecuteNonQuery($"insert into {d(2)} (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('{d(0)}',1,'{d(0)}','2024-01-01','sa','{d(0)}.dwg',0,'8','{d(3)}')")
            AccessDatabase.ExecuteNonQuery($"insert into parttodoc (PartID,partVersion,docID,DocVersion,typename,doccreater,docName,Viewtype) values ('CR',1,'{d(0)}',1,'{d(1)}','sa','{d(0)}',1)")
        Next
        Call New Evvovo.FenmeNo.UIL.Report.PDMStdReport With {.StrId = "CR", .PrdOrPart = "prt", .StatusId = "", .Viewtype = 1, .IsDate = False}.OutputReportDoc()
        Using wizard As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmReportOutPutDoc")
            CType(ProjectReportJobTests.Member(wizard, "CmbReportID"), ComboBox).SelectedItem = "DWGCAT"
            ' One Next click reaches the selection page, whose list shows both linked documents.
            AnsweringNo(Sub() ProjectReportJobTests.Click(ProjectReportJobTests.Member(wizard, "CmdNext")))
            Dim lv As ListView = CType(ProjectReportJobTests.Member(wizard, "LvData"), ListView)
            Dim types As ComboBox = CType(ProjectReportJobTests.Member(wizard, "CmbDocType"), ComboBox)
            ' 全选，再在“叠减”下选图纸：只去掉图纸的勾
            types.SelectedItem = Common.Resource.ResourceComm.GetResourceInfo("M_selectall")
            ' With reduce mode on, choosing 图纸 unticks only the drawing items and leaves DOC-CR
            ' ticked as the one remaining item.
            CType(ProjectReportJobTests.Member(wizard, "CheckBoxReduceSelect"), CheckBox).Checked = True
            types.SelectedItem = "图纸"
            Assert.Equal({"DOC-CR"}, lv.Items.Cast(Of ListViewItem).Where(Function(i) i.Checked).Select(Function(i) i.Text).ToArray())
        End Using
    End Sub

End Class

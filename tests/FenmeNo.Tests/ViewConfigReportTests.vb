' Drives the configuration, report and viewer forms as a user would, over the seeded database.
' Forms are shown modelessly, designer controls are reached by reflection through Member, and
' clicks are raised through Click. Actions that open modal dialogs run inside Answering. Its timer
' polls the open forms, closes message boxes and passes named dialogs to the answer for their
' type, returning what it saw for the assertions. The constructor gives each test fresh globals:
' user, host, new work and temp folders, rights, file types and document types.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' UIL.Configuration configuration variables, UIL.Report report definition/templates/BOM wizard and UIL.View viewers, driven as the user does.
''' </summary>
<Collection("PDM.mdb")>
Public Class ViewConfigReportTests

    ''' <summary>
    ''' The lines below set fields on the g_PdmSystem object that InitPdmSystem leaves, so it must
    ''' run first.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.Host = "testhost"
        ' A GUID-named folder under the system temp path gives each test instance its own work
        ' folder, so saved files such as the exported spreadsheet do not collide across tests or
        ' runs.
        Define.g_PdmSystem.WorkFolder = IO.Path.Combine(IO.Path.GetTempPath(), "pdmwork" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Define.g_PdmSystem.WorkFolder)
        ' The temp folder path is the work folder path with "tmp" appended to its name, so it is a
        ' sibling folder, not one inside it; FullName gives its absolute path.
        Define.g_PdmSystem.TempFolder = IO.Directory.CreateDirectory(Define.g_PdmSystem.WorkFolder & "tmp").FullName
        ' The right classes load here, and tests that insert funrolepower rows load them again so
        ' that those rows take effect.
        Define.InitFunctionConfig(0)
        Define.InitRightClass()
        Define.InitFileType()
        Define.InitDocType()
    End Sub

    ''' <summary>A form's designer member (Friend) by name.</summary>
    Private Shared Function Member(ByVal obj As Object, ByVal name As String) As Object
        ' Looks up an instance property, public or not, because VB exposes WithEvents designer
        ' controls as properties. For an unknown name, GetProperty returns Nothing and the call
        ' throws.
        Return obj.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(obj, Nothing)
    End Function

    ''' <summary>Runs act while a timer answers the modal forms it opens (dialog type name → answer); message boxes are closed.</summary>
    Friend Shared Function Answering(ByVal answers As Dictionary(Of String, Action(Of Form)), ByVal act As Action) As List(Of String)
        ' One list holds both the hash codes of forms already handled, so each form is answered
        ' only once, and the type names and box texts the tests assert on.
        Dim seen As New List(Of String)
        ' A Windows Forms timer raises Tick through the message loop, so it still fires every 200
        ' ms while a modal dialog opened by act is pumping messages.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' Each tick handles at most one form and then leaves the loop,
                                   ' so closing or opening forms in an answer does not disturb the
                                   ' enumeration of OpenForms.
                                   For Each f As Form In Application.OpenForms
                                       If seen.Contains(f.GetHashCode & "") Then Continue For
                                       ' Message boxes are recognised by their type name; the
                                       ' private msgbox_text field supplies their text, recorded
                                       ' as "box:" plus the text. If the field is absent, ?.
                                       ' yields Nothing and CStr turns it into an empty text.
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           seen.Add(f.GetHashCode & "") : seen.Add("box:" & CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)))
                                           f.Close() : Exit For
                                       ElseIf answers.ContainsKey(f.GetType.Name) AndAlso f.Visible Then
                                           ' Only a visible form with an answer for its type name
                                           ' reaches this branch. Its hash and type name are
                                           ' recorded before the answer runs, so a form whose
                                           ' answer throws still counts as seen.
                                           seen.Add(f.GetHashCode & "") : seen.Add(f.GetType.Name)
                                           Try
                                               answers(f.GetType.Name)(f)
                                           Catch ex As Exception
                                               ' When an answer throws, the exception text is
                                               ' recorded and the form is closed. The modal call
                                               ' then returns, and the failure shows in seen rather
                                               ' than hanging the test.
                                               seen.Add(ex.ToString)
                                               f.Close()
                                           End Try
                                           Exit For
                                       End If
                                   Next
                               End Sub
        ' The timer starts before act so that it is already running when act blocks inside a modal
        ' loop.
        timer.Start()
        Try
            act()
        Finally
            ' Stopping and disposing in Finally keeps this timer from answering forms in later
            ' tests, even when act throws.
            timer.Stop()
            timer.Dispose()
        End Try
        ' The list comes back in the order things were handled, so callers can assert that a
        ' dialog type or a message text appeared.
        Return seen
    End Function

    Friend Shared Sub Click(ByVal obj As Object, ByVal name As String)
        ' An empty name clicks obj itself, which lets a caller pass a control found some other
        ' way, such as the save button of a file dialog.
        Dim m As Object = If(name = "", obj, Member(obj, name))
        ' OnClick as a click does, also where Mono's PerformClick wants a focusable button
        m.GetType.GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub AViewTypeWithoutARemarkStillLoads()
        AccessDatabase.ExecuteNonQuery("insert into tipdmviewtype (viewtypename,viewtypevalue,viewtypedefault,securitylevel,creater) values ('无备注视图',64,'n',3,'sa')")
        Try
            Dim view As New Evvovo.FenmeNo.DEL.Viewtype.PDMViewtype
            ' GetAutoChangeViewtype loads the view types, including the new row, and
            ' GetValueFromName then maps its name to 64.
            view.GetAutoChangeViewtype()
            Assert.Equal(64, view.GetValueFromName("无备注视图"))
        Finally
            ' The row is removed in Finally so that the shared database keeps no extra view type
            ' for other tests.
            AccessDatabase.ExecuteNonQuery("delete from tipdmviewtype where viewtypename='无备注视图'")
        End Try
    End Sub

    <Fact>
    Public Sub DefineConfigAddsAGroupThroughTheEditDialog()
        ' The administrator's rights on configuration variables (FrmSetRight writes them): add group 1 … modify group 32.
        AccessDatabase.ExecuteNonQuery("insert into funrolepower (funroleid,objtype,power) values ('sa','cfgvar',63)")
        ' The rights are reloaded so that the form sees the row just inserted.
        Define.InitRightClass()
        Dim frm As New Evvovo.FenmeNo.UIL.Configuration.FrmDefineConfig
        ' Show rather than ShowDialog keeps control with the test, which can then click the form's
        ' buttons directly.
        frm.Show()
        Dim answers As New Dictionary(Of String, Action(Of Form))
        answers("FrmEditConfig") = Sub(d)
                                       ' textbox1 receives the new group's name.
                                       CType(Member(d, "textbox1"), TextBox).Text = "GRP1"
                                       Click(d, "CmdOk")
                                       ' continuous input is on for new entries: the dialog stays open for the next one
                                       Click(d, "CmdCancel")
                                   End Sub
        ' Clicking Add opens the edit dialog modally; Answering's timer fills it in and confirms
        ' it while the click is still running.
        Dim seen = Answering(answers, Sub() Click(frm, "TsbAdd"))
        ' If the dialog never appeared, the failure message lists everything seen.
        Assert.True(seen.Contains("FrmEditConfig"), String.Join("|", seen))
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from cfgspecgroup where groupname='GRP1'")))
        Dim tree As TreeView = CType(Member(frm, "TvType"), TreeView)
        ' The groups sit under the first root node, so the new group is its first child.
        Assert.Equal("GRP1", tree.Nodes(0).Nodes(0).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub CfgLedgerListsTheGroupsAndExportsAllToExcel()
        AccessDatabase.ExecuteNonQuery("insert into cfgspecgroup (groupname) values ('GRPL')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecification (groupname,cfgspecificationsid,cfgspecificationname,cfgtype,cfgnote) values ('GRPL','V1','Colour','字符','')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecificationCode (cfgspecificationid,value,code,note) values ('V1','Red','R','')")
        Dim frm As New Evvovo.FenmeNo.UIL.Configuration.FrmCfgCollection
        frm.Show()
        Dim answers As New Dictionary(Of String, Action(Of Form))
        ' CmdAll answers the export question by taking everything.
        answers("FrmMsg") = Sub(d) Click(d, "CmdAll")
        ' the save dialog proposes 配置核算.xls in the work folder: take it
        answers("DialogForm") = Sub(d) Click(d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save"), "")
        ' The save dialog is answered during the Excel click, so the file exists once Answering
        ' returns.
        Dim seen = Answering(answers, Sub() Click(frm, "TsbExcel"))
        ' A new Excel instance opens the export from the work folder; row 1 is taken as the
        ' header, and row 2 holds the seeded variable's id and name.
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(IO.Path.Combine(Define.g_PdmSystem.WorkFolder, "配置核算.xls"))
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
        Assert.Equal("V1", CType(sheet.Cells(2, 1), Microsoft.Office.Interop.Excel.Range).Text)
        Assert.Equal("Colour", CType(sheet.Cells(2, 2), Microsoft.Office.Interop.Excel.Range).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReportDefinitionAndTemplateScreensListTheirRows()
        ' rows as FrmReportDotAdd (SaveReportDot) and FrmReportView (SaveReport) write them
        AccessDatabase.ExecuteNonQuery("insert into pdmreportdot (oid,name,creater,filename,status,securitylevel,version) values ('BOMT','BOM template','sa','bom.xls','4',4,1)")
        ' The report names template BOMT in its dotfilename column, which the report list shows as
        ' its third cell.
        AccessDatabase.ExecuteNonQuery("insert into reportdotinfo (oid,dotname,dotfilename,dotclassid,dotclassname,status,version) values ('R1','BOM','BOMT','PartRevision','零件',0,1)")
        Dim report As New Evvovo.FenmeNo.UIL.Report.PDMStdReport
        ' DefineReportDot shows the template list without blocking, and the last open form is
        ' taken as the one it opened.
        report.DefineReportDot()
        Dim dots As Form = Application.OpenForms.Cast(Of Form).Last()
        Assert.Equal("BOMT", CType(Member(dots, "LvDot"), ListView).Items(0).Text)
        report.DefineReport()
        Dim reports As Form = Application.OpenForms.Cast(Of Form).Last()
        ' Single fails the test if R1 is missing or listed twice.
        Dim item As ListViewItem = CType(Member(reports, "LvReport"), ListView).Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "R1")
        ' The row's cells are id, name and template, in that order.
        Assert.Equal({"R1", "BOM", "BOMT"}, item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text).ToArray())
        dots.Close()
        reports.Close()
    End Sub

    <Fact>
    Public Sub ANewReportDefinitionKeepsItsBlankColumn()
        Define.InitClientConfig(0)   ' 登录设的客户端配置，零件类的输出项要读它
        ' A random id keeps this report apart from the ones left by other runs, and it is deleted
        ' in Finally.
        Dim id As String = "RB" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The blank-column label is read from resources, so the test matches whatever text the
        ' field list shows.
        Dim blank As String = Common.Resource.ResourceComm.GetResourceInfo("C_blankfield")
        Dim report As New Evvovo.FenmeNo.UIL.Report.PDMStdReport
        report.DefineReport()
        Dim reports As Form = Application.OpenForms.Cast(Of Form).Last()
        ' 新建：零件类，输出项为一个空白列和零件名称（在对话框自己的消息循环里做，它的消息框由计时器回答）
        Dim fill As Action(Of Form) = Sub(f)
                                          ' fill runs inside the report dialog. It types the id,
                                          ' picks the part class by its resource term, adds the
                                          ' blank field and the part name to the output, then
                                          ' presses OK.
                                          CType(Member(f, "TxtReportID"), TextBox).Text = id
                                          Dim cls As ComboBox = CType(Member(f, "CmbClsId"), ComboBox)
                                          cls.SelectedIndex = cls.Items.IndexOf(Common.Resource.ResourceComm.GetResourceInfo("l"))
                                          Dim all As ListBox = CType(Member(f, "LAll"), ListBox)
                                          For Each field As String In {blank, "零件名称"}
                                              all.SelectedIndex = all.Items.IndexOf(field)
                                              CType(Member(f, "CmdAdd"), Button).PerformClick()
                                          Next
                                          CType(Member(f, "CmdOk"), Button).PerformClick()
                                      End Sub
        Try
            ' BeginInvoke posts fill to the dialog rather than running it in the tick, so the tick
            ' returns at once and later ticks stay free to close the message boxes that fill's
            ' clicks raise.
            Dim seen As List(Of String) = Answering(New Dictionary(Of String, Action(Of Form)) From {{"FrmReportView", Sub(f) f.BeginInvoke(fill, f)}},
                                                    Sub() CType(Member(reports, "CmdNew"), Button).PerformClick())
            ' A box with the save-success text shows that OK stored the report.
            Assert.Contains("box:" & Common.Resource.ResourceComm.GetResourceInfo("M_repsavesucc"), seen)
            ' The blank column is stored with display name blank, a space and 1, and with source
            ' field blank followed directly by 1.
            Assert.Equal($"{blank}1", AccessDatabase.ExecuteScalar($"select fieldorgid from reportfield where reportid='{id}' and fieldname='{blank} 1'"))
        Finally
            reports.Close()
            ' The definition is deleted even when an assertion fails.
            Evvovo.FenmeNo.UIL.Report.ReportParameter.ReportBrl.DeleteReport(id)
        End Try
    End Sub

    <Fact>
    Public Sub BomReportRowsAreWrittenAtTheTemplatesEndMarker()
        Dim app As New Microsoft.Office.Interop.Excel.Application
        Dim book = app.Workbooks.Add()
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = book.Worksheets(1)
        ' Row 1 holds a header and row 2 holds the pdmend end marker, where output rows are to
        ' start.
        sheet.Cells(1, 1) = "编号"
        sheet.Cells(2, 1) = "pdmend"
        Dim template As String = Define.g_PdmSystem.WorkFolder & "\bom.xls"
        book.SaveAs(template)
        book.Close()
        Dim lv As New ListView
        lv.Columns.Add("id") : lv.Columns.Add("sum")
        ' Each ListView item is one output row, with the id first and then the sum.
        lv.Items.Add("P1").SubItems.Add("2")
        lv.Items.Add("P2").SubItems.Add("6")
        ' ClsOffice.RunExcel as FrmReportOutPut.OutputToExcel calls it with the downloaded template
        Dim office As Type = GetType(Evvovo.FenmeNo.UIL.Report.PDMStdReport).Assembly.GetType("Evvovo.FenmeNo.UIL.Report.ClsOffice")
        ' ClsOffice is found by name in the report assembly and its RunExcel is invoked by
        ' reflection with a null target, as a shared method.
        office.GetMethod("RunExcel").Invoke(Nothing, {lv, "", False, template, "P0", New Collection, "prt", "", ""})
        ' The template is reopened after RunExcel. The header stays in row 1, the first item
        ' replaces the marker in row 2, and the second item follows in row 3 with its sum 6 in
        ' column 2.
        sheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(template).Worksheets(1)
        Assert.Equal("编号", CType(sheet.Cells(1, 1), Microsoft.Office.Interop.Excel.Range).Text)
        Assert.Equal("P1", CType(sheet.Cells(2, 1), Microsoft.Office.Interop.Excel.Range).Text)
        Assert.Equal("6", CType(sheet.Cells(3, 2), Microsoft.Office.Interop.Excel.Range).Text)
    End Sub

    <Fact>
    Public Sub ViewingADocumentShowsItInTheViewerAndClosingRemovesTheLocalCopy()
        Dim dir As String = IO.Directory.CreateDirectory(Define.g_PdmSystem.TempFolder & "/view").FullName
        Dim file As String = dir & "\a.txt"
        IO.File.WriteAllText(file, "x")
        ' txt opens in the built-in viewer
        Evvovo.FenmeNo.UIL.View.PDMView.DocView(file, Define.g_FileType.GetFileType("txt", "ext"))
        ' GetFileType looks up the txt entry by its ext column, and the last open form is the
        ' viewer that DocView opened.
        Dim frm As Form = Application.OpenForms.Cast(Of Form).Last()
        Assert.Equal("FrmViewDoc", frm.GetType.Name)
        ' The viewer's browser control holds the path of the shown file.
        Assert.Equal(file, CType(Member(frm, "CtrlView"), Evvovo.FenmeNo.UIL.Browser.PDMBrowser).BrowserFileName)
        frm.Close()
        ' Closing the viewer deletes the local copy, so the file no longer exists.
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub AValueTickedUnderAGroupTheUserCollapsesIsSavedWithTheChoice()
        AccessDatabase.ExecuteNonQuery("insert into cfgspecgroup (groupname) values ('GRPS')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecification (groupname,cfgspecificationsid,cfgspecificationname,cfgtype,cfgnote) values ('GRPS','VS','Size','字符','')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecificationCode (cfgspecificationid,value,code,note) values ('VS','Small','S','')")
        Try
            ' the configuration choice as FrmPSM's ButtonCfg opens it
            Dim frm As New Evvovo.FenmeNo.UIL.Configuration.FrmCFGStatus
            ' IsView is set before Show, in the same order as when the choice is opened from
            ' FrmPSM.
            frm.IsView = True
            frm.Show()
            Dim tree As DevExpress.XtraTreeList.TreeList = CType(Member(frm, "TlCfgStatus"), DevExpress.XtraTreeList.TreeList)
            ' Column 0 of a top node holds the group name; Single fails if GRPS is absent or
            ' duplicated.
            Dim group As DevExpress.XtraTreeList.Nodes.TreeListNode = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n(0)) = "GRPS")
            ' A value sits two levels under its group, below the variable node, and column 2 shows
            ' the value and code together as Small(S).
            Assert.Equal("Small(S)", CStr(group.Nodes(0).Nodes(0)(2)))
            ' tick Small, fold the group away, then OK
            group.Nodes(0).Nodes(0).SetValue(3, True)
            ' Column 3, set just above, carries the tick; collapsing the group before OK is the
            ' case under test, and the ticked value must still be saved.
            group.Expanded = False
            Answering(New Dictionary(Of String, Action(Of Form)), Sub() Click(frm, "CmdOK"))
            ' The choice is saved as a usercfgcode row for user sa, variable VS and code S.
            Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from usercfgcode where statusid='sa' and specificationid='VS' and specificationcode='S'")))
        Finally
            ' Cleanup deletes child rows before parent rows: the choices, then the codes, the
            ' variables and the group.
            AccessDatabase.ExecuteNonQuery("delete from usercfgcode where specificationid='VS'")
            AccessDatabase.ExecuteNonQuery("delete from CfgSpecificationCode where cfgspecificationid='VS'")
            AccessDatabase.ExecuteNonQuery("delete from CfgSpecification where cfgspecificationsid='VS'")
            AccessDatabase.ExecuteNonQuery("delete from cfgspecgroup where groupname='GRPS'")
            ' OK keeps the "keep choices" box in the user's registry; a later view would read it
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PDMS\PDM\Forms", True)
                ' Passing False to DeleteValue lets it do nothing when the value is missing.
                If key IsNot Nothing Then key.DeleteValue("SelectedCfgValue", False)
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub ModifyingAVariableDeletedMeanwhileLeavesLaterWritesToTheDatabase()
        AccessDatabase.ExecuteNonQuery("insert into funrolepower (funroleid,objtype,power) values ('sa','cfgvar',63)")
        Define.InitRightClass()
        AccessDatabase.ExecuteNonQuery("insert into cfgspecgroup (groupname) values ('GRPM')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecification (groupname,cfgspecificationsid,cfgspecificationname,cfgtype,cfgnote) values ('GRPM','M1','Colour','字符','')")
        Dim frm As New Evvovo.FenmeNo.UIL.Configuration.FrmDefineConfig
        Try
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TvType"), TreeView)
            Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "GRPM").Nodes(0)
            tree.SelectedNode = node
            ' Invoking the click handler directly with the node makes the form take this variable
            ' as selected before its row disappears.
            frm.GetType.GetMethod("TvType_NodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {tree, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
            ' another administrator deletes the variable before Modify is clicked
            AccessDatabase.ExecuteNonQuery("delete from CfgSpecification where cfgspecificationsid='M1'")
            ' Modify then acts on a variable whose row no longer exists.
            Answering(New Dictionary(Of String, Action(Of Form)), Sub() Click(frm, "TsbModify"))
            ' A later write through a new PDMConfiguration must still reach the database, which
            ' the count checks; AddCFGGroup is given the name already quoted.
            Call New Evvovo.FenmeNo.BRL.Configuration.PDMConfiguration().AddCFGGroup("'GRPM2'")
            Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from cfgspecgroup where groupname='GRPM2'")))
        Finally
            ' CancelTransTasks runs first in cleanup, before the form closes and the test rows are
            ' deleted.
            AccessDatabase.CancelTransTasks()
            frm.Close()
            AccessDatabase.ExecuteNonQuery("delete from CfgSpecification where groupname='GRPM'")
            AccessDatabase.ExecuteNonQuery("delete from cfgspecgroup where groupname in ('GRPM','GRPM2')")
        End Try
    End Sub

    <Fact>
    Public Sub DeletingARightClickedGroupDeletesThatGroupNotTheSelectedOne()
        AccessDatabase.ExecuteNonQuery("insert into funrolepower (funroleid,objtype,power) values ('sa','cfgvar',63)")
        Define.InitRightClass()
        AccessDatabase.ExecuteNonQuery("insert into cfgspecgroup (groupname) values ('GRPA'),('GRPB')")
        Dim frm As New Evvovo.FenmeNo.UIL.Configuration.FrmDefineConfig
        Try
            frm.Show()
            Dim tree As TreeView = CType(Member(frm, "TvType"), TreeView)
            ' TreeView's protected OnNodeMouseClick raises NodeMouseClick as a real click does, so
            ' the form's own handlers run.
            Dim onNode As MethodInfo = GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim a As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "GRPA")
            Dim b As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "GRPB")
            ' GRPA is clicked, then GRPB is right-clicked and Delete is chosen from its menu
            tree.SelectedNode = a
            ' A left click on GRPA makes it the selected group.
            onNode.Invoke(tree, {New TreeNodeMouseClickEventArgs(a, MouseButtons.Left, 1, 0, 0)})
            ' The right click is aimed at the middle of GRPB's bounds, so any lookup of the node
            ' under the mouse point finds GRPB and not the selected GRPA.
            Dim at As Point = New Point(b.Bounds.X + b.Bounds.Width \ 2, b.Bounds.Y + b.Bounds.Height \ 2)
            onNode.Invoke(tree, {New TreeNodeMouseClickEventArgs(b, MouseButtons.Right, 1, at.X, at.Y)})
            ' Control's OnMouseClick is raised too, with the same point, because a real right
            ' click produces both events.
            GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tree, {New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0)})
            ' TsmDel is the Delete item that the right-click opens.
            Answering(New Dictionary(Of String, Action(Of Form)), Sub() Click(frm, "TsmDel"))
            ' GRPB is gone, while GRPA, still the selected node, remains.
            Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from cfgspecgroup where groupname='GRPB'")))
            Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from cfgspecgroup where groupname='GRPA'")))
        Finally
            frm.Close()
            AccessDatabase.ExecuteNonQuery("delete from cfgspecgroup where groupname in ('GRPA','GRPB')")
        End Try
    End Sub

    <Fact>
    Public Sub ASubConditionsChangedLogicIsSavedWithTheCondition()
        AccessDatabase.ExecuteNonQuery("insert into cfgspecgroup (groupname) values ('GRPK')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecification (groupname,cfgspecificationsid,cfgspecificationname,cfgtype,cfgnote) values ('GRPK','K1','Colour','字符',''),('GRPK','K2','Size','字符','')")
        AccessDatabase.ExecuteNonQuery("insert into CfgSpecificationCode (cfgspecificationid,value,code,note) values ('K1','Red','R',''),('K2','Large','L','')")
        Try
            ' as FrmCfgCondition's Modify opens the editor on a stored condition
            Dim frm As Form = CType(Activator.CreateInstance(GetType(Evvovo.FenmeNo.UIL.Configuration.FrmDefineConfig).Assembly.GetType("Evvovo.FenmeNo.UIL.Configuration.FrmEditCFGCondition"), True), Form)
            ' The form, created above through Activator with non-public constructors allowed,
            ' takes the stored condition through its Condition property, which is read back at the
            ' end.
            Dim cond As PropertyInfo = frm.GetType.GetProperty("Condition")
            cond.SetValue(frm, "K1 = R " & Common.Resource.ResourceComm.GetResourceInfo("C_and") & " K2 = L", Nothing)
            frm.GetType.GetProperty("IsGetValue").SetValue(frm, True, Nothing)
            ' Show runs inside Answering, so any message box raised while the form loads is
            ' closed.
            Dim seen = Answering(New Dictionary(Of String, Action(Of Form)), Sub() frm.Show())
            ' the user clicks the second row and picks "or" for it
            Dim rows As ListBox = CType(Member(frm, "LboxSubCondition"), ListBox)
            rows.ClearSelected()
            ' Index 1 is the second sub-condition, K2 = L. Its click handler is invoked directly
            ' so the form loads that row into its controls before the logic is changed.
            rows.SelectedIndex = 1
            frm.GetType.GetMethod("LboxSubCondition_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {rows, EventArgs.Empty})
            ' Index 1 of CmbLogic is the or choice, as the final assertion bears out.
            CType(Member(frm, "CmbLogic"), ComboBox).SelectedIndex = 1
            Click(frm, "CmdOk")
            ' Only the joining word changes, from the resource for and to the one for or; Trim
            ' allows for spaces around the rebuilt text.
            Assert.Equal("K1 = R " & Common.Resource.ResourceComm.GetResourceInfo("C_or") & " K2 = L", CStr(cond.GetValue(frm, Nothing)).Trim)
        Finally
            AccessDatabase.ExecuteNonQuery("delete from CfgSpecificationCode where cfgspecificationid in ('K1','K2')")
            AccessDatabase.ExecuteNonQuery("delete from CfgSpecification where groupname='GRPK'")
            AccessDatabase.ExecuteNonQuery("delete from cfgspecgroup where groupname='GRPK'")
        End Try
    End Sub
End Class

' Drives TiConfig administration screens by invoking their private handlers and members through
' ConfigJobTests.Member and ConfigJobTests.Handler. Each test then checks the rows written to the
' seeded database or the stored user options. The constructor initialises the system as user "sa"
' under function config 0, starts TiConfig and gives each test a fresh temporary folder. Answer
' runs an action while a timer clicks the first button of every message box and collects the box
' texts, and ChooseFile fills in and confirms a Mono file dialog in the same way. Several tests
' undo their inserts in Finally blocks, because the database is shared across the PDM.mdb
' collection.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' TiConfig jobs not covered by AdminTests and ConfigJobTests: a type's form template and capture mapping (A7), part-class deletion and
''' product-folder categories (A8), policy templates, security disk and the ERP switch (A9).
''' </summary>
<Collection("PDM.mdb")>
Public Class ConfigAdminTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from this initialisation.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        ' Some tests reload function config with another value (265, 2) for the screen part they
        ' exercise.
        Define.InitFunctionConfig(0)
        TiConfig.Program.StartUp()
        ' A new GUID-named folder per test means files left by one test, such as a downloaded
        ' template, can't satisfy another's check.
        Define.g_PdmSystem.TempFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmtmp" & Guid.NewGuid().ToString("N"))).FullName
    End Sub

    ''' <summary>Runs act while a timer answers each message box with its first button; returns the texts.</summary>
    Private Shared Function Answer(ByVal act As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        ' Handles at most one box per tick: clicking closes the box, which changes OpenForms while
        ' it is being enumerated, so the loop exits right after the click.
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' The box is matched by its type name and its text is read
                                       ' from the private msgbox_text field by reflection.
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           texts.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                           f.Controls.OfType(Of Button)().First().PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        ' Timer ticks come through the UI message loop, so they still fire while act is blocked
        ' inside a modal box's own loop.
        timer.Start()
        Try
            act()
        Finally
            ' Stopped and disposed in Finally so a failing action leaves no timer clicking boxes
            ' in later tests.
            timer.Stop()
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>A Word template (.docx content, as the Word stand-in reads) holding the given placeholders.</summary>
    Private Shared Function WordTemplate(ByVal name As String, ByVal ParamArray placeholders() As String) As String
        ' Built under TempFolder\src so the source can't be mistaken for the copy the screen later
        ' downloads to TempFolder itself.
        Dim file As String = IO.Path.Combine(Define.g_PdmSystem.TempFolder, "src", name)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        ' NPOI writes .docx content whatever the extension; each placeholder gets its own
        ' paragraph.
        Dim doc As New NPOI.XWPF.UserModel.XWPFDocument
        For Each p As String In placeholders
            doc.CreateParagraph().CreateRun().SetText(p)
        Next
        Using fs As New IO.FileStream(file, IO.FileMode.Create)
            doc.Write(fs)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub AFormTemplateAppliedAgainReplacesTheStoredOneWhichTheTypeThenShows()
        Using screen As New UIL.Config.FrmClassDefine("doc", PDMGlobal.OpType.Modify)
            screen.Show()
            Dim tree As TreeView = ConfigJobTests.Member(Of TreeView)(screen, "tvModel")
            ' Invokes the private double-click handler with a left double-click on node
            ' doc__document, which loads that type into the screen; it is kept to reopen the type
            ' later.
            Dim open As Action = Sub() screen.GetType.GetMethod("tvModel_NodeMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, New Object() {tree, New TreeNodeMouseClickEventArgs(tree.Nodes.Find("doc__document", True)(0), MouseButtons.Left, 2, 0, 0)})
            open()
            Dim tabs As TabControl = ConfigJobTests.Member(Of TabControl)(screen, "TabControl")
            tabs.SelectedTab = tabs.TabPages("TabPageTemplate")
            Dim view As UIL.Browser.PDMBrowser = ConfigJobTests.Member(Of UIL.Browser.PDMBrowser)(screen, "PDMView")
            Try
                ' What the file dialog of cmdTemAdd_Click hands on; the template holds one of the type's attributes.
                For Each name As String In {"first.doc", "second.doc"}
                    view.BrowserFileName = WordTemplate(name, "<fenmeno_name>")
                    ' Applied twice, once per file; the checks below show that the second apply
                    ' replaced the first one's stored template.
                    Answer(Sub() ConfigJobTests.Handler(screen, "cmdTemApply_Click"))
                Next
                Assert.Equal("second.doc", AccessDatabase.ExecuteScalar("select orgname from binaryfiles where filename='document__template'"))
                ' The placeholder <fenmeno_name> was recorded against the type's attribute name.
                Assert.Equal("name", AccessDatabase.ExecuteScalar("select sysname from newdictionary where doctype='@document@' and type='11'"))
                ' Clearing the browser path and reopening proves the path shown is loaded from the
                ' stored template, downloaded into TempFolder under its original name.
                view.BrowserFileName = ""
                open()
                ' Backslashes are replaced so the comparison holds whichever separator the screen
                ' used to build the path.
                Assert.Equal(IO.Path.Combine(Define.g_PdmSystem.TempFolder, "second.doc"), view.BrowserFileName.Replace("\", "/"))
            Finally
                ' Removes the stored template and its mapping so the document type is left as
                ' seeded.
                BRL.Config.ConfigCommFunc.DeletePDMDict("document__template", "@document@", "'11'", "1111", "document")
            End Try
        End Using
    End Sub

    ' A form's list tag (a grid column, as DocCommFunc.FormFileDownLoadFromDB hands it on) takes the rows' values in Word.
    <Fact>
    Public Sub AFormTemplateListTagInWordTakesTheRowValues()
        Dim file As String = WordTemplate("grid.docx", "审核:<fenmeno_checker>")
        Dim word As New Microsoft.Office.Interop.Word.Application
        ' Sets the static Word application and open document that OfficeCommFunc holds, for
        ' SignProcess to work on.
        BRL.OfficeSign.OfficeCommFunc.wordApp = word
        BRL.OfficeSign.OfficeCommFunc.wordDoc = word.Documents.Open(file)
        Dim app As Object = word.Name
        ' Runs on a worker task so a hang fails the test after 20 seconds through Wait, instead of
        ' blocking it. The value list holds one value followed by the <$$> separator.
        Dim sign = Threading.Tasks.Task.Run(Function() BRL.OfficeSign.SignProcess.OfficeFormGridSignForNet(file, False, "张三<$$>", "<fenmeno_checker>", "", app, True))
        Assert.True(sign.Wait(20000))
        Assert.Equal(1, sign.Result)
        Using fs As New IO.FileStream(file, IO.FileMode.Open)
            ' Reopened with NPOI to check that the placeholder in the saved file was replaced by
            ' the row's value.
            Assert.Equal("审核:张三", New NPOI.XWPF.UserModel.XWPFDocument(fs).Paragraphs(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CaptureMappingListsTheTitleAndListItemsOfAStructureFile()
        Define.InitFunctionConfig(265)
        Dim file As String = IO.Path.Combine(Define.g_PdmSystem.TempFolder, "cad.mod")
        ' Section lines split title items from list items. Each item line is a code, a label and a
        ' rectangle. The grids show the labels without the code: "TITLE1图号,10,10,60,20" appears as
        ' 图号 in DGDoc.
        IO.File.WriteAllLines(file, {"<title bar projector>", "TITLE1图号,10,10,60,20", "<明细属性>", "BOM001代号,0,0,40,10", "BOM002数量,40,0,80,10", "<结束>"})
        Using screen As New UIL.Config.FrmClassDefine("doc", PDMGlobal.OpType.Modify)
            screen.Show()
            Dim tree As TreeView = ConfigJobTests.Member(Of TreeView)(screen, "tvModel")
            screen.GetType.GetMethod("tvModel_NodeMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, New Object() {tree, New TreeNodeMouseClickEventArgs(tree.Nodes.Find("doc__drawing", True)(0), MouseButtons.Left, 2, 0, 0)})
            ' “选定”的文件框：填文件名，按打开
            Dim dialog As OpenFileDialog = ConfigJobTests.Member(Of OpenFileDialog)(screen, "OpenFileDlg")
            ' cmdCatchSel_Click shows the dialog modally, so the timer fills it and stops once
            ' ChooseFile reports that it was shown and confirmed.
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       If ChooseFile(dialog, file) Then timer.Stop()
                                   End Sub
            timer.Start()
            Try
                ConfigJobTests.Handler(screen, "cmdCatchSel_Click")
            Finally
                timer.Dispose()
            End Try
            ' Reads the first cell of each row of the named grid.
            Dim items = Function(grid As String) ConfigJobTests.Member(Of DataGridView)(screen, grid).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value))
            Assert.Equal({"图号"}, items("DGDoc"))
            Assert.Equal({"代号", "数量"}, items("DGPart"))
        End Using
    End Sub

    ' With forms on, a form type (flag 64) opens in class definition with the form kind chosen.
    <Fact>
    Public Sub AFormDocumentTypeOpensInClassDefinition()
        Define.InitFunctionConfig(2)
        ' Inserts the type and its top-level hierarchy row directly; InitDocType then reloads the
        ' cached types so the tree has node doc__f45.
        AccessDatabase.ExecuteNonQuery("insert into pdmdoctype (oid,name,datatype,viewer,template,appname,appid,apprevision,datavault,CounterID,CreateSoft) values ('f45','F45',64,'1','none','none','none','none','pdmBinVault','DocCode','')")
        AccessDatabase.ExecuteNonQuery("insert into FenmeNoClassHierachy (pdmclassid,pdmsuperclassid,pdmtype,pdmlevel,pdmremark) values ('f45','','pdmdoctype',0,'')")
        Try
            Define.InitDocType()
            Using screen As New UIL.Config.FrmClassDefine("doc", PDMGlobal.OpType.Modify)
                screen.Show()
                Dim tree As TreeView = ConfigJobTests.Member(Of TreeView)(screen, "tvModel")
                screen.GetType.GetMethod("tvModel_NodeMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, New Object() {tree, New TreeNodeMouseClickEventArgs(tree.Nodes.Find("doc__f45", True)(0), MouseButtons.Left, 2, 0, 0)})
                Assert.Equal(Common.Resource.ResourceComm.GetResourceInfo("C_form"), ConfigJobTests.Member(Of ComboBox)(screen, "cboDocType").Text)
            End Using
        Finally
            ' Removes both rows and reloads the cache so other tests don't see the extra type.
            AccessDatabase.ExecuteNonQuery("delete from FenmeNoClassHierachy where pdmclassid='f45'")
            AccessDatabase.ExecuteNonQuery("delete from pdmdoctype where oid='f45'")
            Define.InitDocType()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAPartClassTakesJustItsNameOutOfThePartTypeList()
        ' The default value of the part-type property holds the comma-terminated list of class
        ' names.
        Const sql As String = "select defaultvalue from classprops where class='partrevision' and prop='type'"
        Define.InitPartType()
        Dim before As String = CStr(AccessDatabase.ExecuteScalar(sql))
        ' Create returns "" on success and appends the name with a trailing comma: a list "A,B,"
        ' becomes "A,B,pc15,".
        Assert.Equal("", Define.g_PartTypeProcess.Create("pc15", "PC*", "", 9, 0, ""))
        Assert.Equal(before & "pc15,", CStr(AccessDatabase.ExecuteScalar(sql)))
        ' Deleting must take out exactly "pc15," and leave the list as it was before.
        Assert.Equal("", BRL.Config.ConfigCommFunc.DeletePartChildClass("pc15"))
        Assert.Equal(before, CStr(AccessDatabase.ExecuteScalar(sql)))
    End Sub

    <Fact>
    Public Sub AProductFolderCategoryIsAddedWithItsAttributesAndDeleted()
        Using screen As New UIL.Config.FrmFolderConfig
            screen.Show()
            ' The new-category handler fills TextBoxTypeId with the id the category will get.
            ConfigJobTests.Handler(screen, "ToolStripMenuItemNewFolderClass_Click")
            Dim id As String = ConfigJobTests.Member(Of TextBox)(screen, "TextBoxTypeId").Text
            ConfigJobTests.Member(Of TextBox)(screen, "TextBoxTypeName").Text = "fc15"
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonOK_Click"))
            Assert.Equal("fc15", AccessDatabase.ExecuteScalar("select name from foldertype where id=" & id))
            ' Its attributes are stored under the class name "ProductFolder__" plus the id.
            Assert.True(CInt(AccessDatabase.ExecuteScalar("select count(*) from classprops where class='ProductFolder__" & id & "'")) > 0)
            Assert.Equal("ProductFolder__" & id, ConfigJobTests.Member(Of TreeView)(screen, "tvModel").SelectedNode.Name)
            ' The delete handler acts on the tree's selected node, which the OK handler left on
            ' the new category.
            ConfigJobTests.Handler(screen, "ToolStripMenuItemDelFolderClass_Click")
            Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from foldertype where id=" & id)))
        End Using
    End Sub

    ' Unticking every attribute of a category and applying takes all its attributes away.
    <Fact>
    Public Sub AProductFolderCategoryWithNoAttributeTickedKeepsNone()
        Using screen As New UIL.Config.FrmFolderConfig
            screen.Show()
            ConfigJobTests.Handler(screen, "ToolStripMenuItemNewFolderClass_Click")
            Dim id As String = ConfigJobTests.Member(Of TextBox)(screen, "TextBoxTypeId").Text
            ConfigJobTests.Member(Of TextBox)(screen, "TextBoxTypeName").Text = "fc45"
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonOK_Click"))
            Dim count As Func(Of Integer) = Function() CInt(AccessDatabase.ExecuteScalar("select count(*) from classprops where class='ProductFolder__" & id & "'"))
            Try
                Assert.True(count() > 0)
                ' Double-clicking the selected category loads its attributes into the list; in
                ' column 2, "□" marks an unticked attribute.
                screen.GetType.GetMethod("TvDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, New Object() {ConfigJobTests.Member(Of TreeView)(screen, "tvModel").SelectedNode})
                For Each item As ListViewItem In ConfigJobTests.Member(Of ListView)(screen, "CustomListViewChildClassAttr").Items
                    item.SubItems(2).Text = "□"
                Next
                Answer(Sub() ConfigJobTests.Handler(screen, "ButtonSelectAttr_Click"))
                Assert.Equal(0, count())
            Finally
                ConfigJobTests.Handler(screen, "ToolStripMenuItemDelFolderClass_Click")
                ' Also deletes any classprops rows of the category, so none outlive the test.
                AccessDatabase.ExecuteNonQuery("delete from classprops where class='ProductFolder__" & id & "'")
            End Try
        End Using
    End Sub

    ' Taking a product out of its subcategory takes its rights away, but not those of a product whose ID begins with its ID.
    <Fact>
    Public Sub RemovingAProductFromItsSubcategoryKeepsTheRightsOfALongerId()
        ' The rights rows are keyed by "prd" plus the product id; P345 begins with P34.
        AccessDatabase.ExecuteNonQuery("insert into funrolepower (funroleid,objtype,power) values ('sa','prdP34',1),('sa','prdP345',1)")
        Try
            Assert.True(New BRL.Product.PDMProductCategory().RemovePrdFromCat("c34", {"P34@@i34"}))
            ' Only prdP345 survives, so the removal matched prdP34 exactly rather than as a
            ' prefix.
            Assert.Equal("prdP345", AccessDatabase.ExecuteScalar("select group_concat(objtype) from funrolepower where objtype like 'prdP34%'"))
        Finally
            AccessDatabase.ExecuteNonQuery("delete from funrolepower where objtype like 'prdP34%'")
        End Try
    End Sub

    <Fact>
    Public Sub APolicyTemplateDeletedFromTheListIsGoneOnceSaved()
        ' Inserted directly so the screen lists it on load, keyed by its name.
        AccessDatabase.ExecuteNonQuery("insert into TiFP_Template (name,contents) values ('p15','<policy/>')")
        Using screen As New UIL.Config.FrmPolicySet
            screen.Show()
            Dim list As ListView = ConfigJobTests.Member(Of ListView)(screen, "ListViewPolicy")
            list.Items("p15").Selected = True
            Answer(Sub() ConfigJobTests.Handler(screen, "ToolStripButtonDelete_Click"))
            ' The item leaves the list at once; the database row is only checked after Save and
            ' after the screen is disposed.
            Assert.False(list.Items.ContainsKey("p15"))
            ConfigJobTests.Handler(screen, "ToolStripButtonSave_Click")
        End Using
        Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from TiFP_Template where name='p15'")))
    End Sub

    <Fact>
    Public Sub TheSecurityDiskSizeIsSavedAndABackupUnpacksBesideItsArchive()
        ' The disk file is written under TempFolder/src and zipped. After loading, the test
        ' expects it unpacked into TempFolder, the archive's own folder.
        Dim archive As String = IO.Path.Combine(Define.g_PdmSystem.TempFolder, "bak__d15.zip")
        Dim disk As String = IO.Path.Combine(IO.Directory.CreateDirectory(Define.g_PdmSystem.TempFolder & "/src").FullName, "d15.dis")
        IO.File.WriteAllText(disk, "disk")
        Assert.True(BRL.FileService.Compress.CompressTo(disk, archive))
        Using screen As New UIL.Config.FrmSecuritySet
            screen.Show()
            ConfigJobTests.Member(Of CheckBox)(screen, "CheckBoxDiskStart").Checked = True
            ConfigJobTests.Member(Of TextBox)(screen, "TextBoxDiskSize").Text = "100"
            ' Apply stores the size and the start flag as options of user "system".
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonApply_Click"))
            ' The chosen archive path comes with '/' under Mono; the disk file is unpacked into its folder.
            ConfigJobTests.Member(Of TextBox)(screen, "TextBoxDisk").Text = archive
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonLoadDisk_Click"))
        End Using
        Assert.Equal("100", BRL.Common.BrlCommFunc.GetUserOption("system", "system", "SecurityDiskSize"))
        Assert.Equal("1", BRL.Common.BrlCommFunc.GetUserOption("system", "system", "StartSecurityDisk"))
        Assert.True(IO.File.Exists(IO.Path.Combine(Define.g_PdmSystem.TempFolder, "d15.dis")))
    End Sub

    <Fact>
    Public Sub TheErpSwitchTakesTheTableAtOnceButExcelOnlyWithAnUploadedConfigFile()
        Using screen As New UIL.Config.FrmToolsSet
            screen.Show()
            ConfigJobTests.Member(Of CheckBox)(screen, "CheckBoxStart").Checked = True
            ConfigJobTests.Member(Of RadioButton)(screen, "RadioButtonTable").Checked = True
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonApply_Click"))
            ' Choosing the table stores 3 and updates Define.IntegrateType in memory at once.
            Assert.Equal("3", BRL.Common.BrlCommFunc.GetUserOption("system", "system", "StartIntegration"))
            Assert.Equal("3", Define.IntegrateType)
            ConfigJobTests.Member(Of RadioButton)(screen, "RadioButtonK3").Checked = True
            ' With K3 chosen and no config file uploaded, exactly one message box appears and the
            ' stored value stays 3.
            Dim texts As List(Of String) = Answer(Sub() ConfigJobTests.Handler(screen, "ButtonApply_Click"))
            Assert.Equal(Common.Resource.ResourceComm.GetResourceInfo("M_nouploaderpfile"), texts.Single)
            Assert.Equal("3", BRL.Common.BrlCommFunc.GetUserOption("system", "system", "StartIntegration"))
            ConfigJobTests.Member(Of CheckBox)(screen, "CheckBoxStart").Checked = False
            ' The last apply runs with the switch unticked, before the screen closes.
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonApply_Click"))
        End Using
    End Sub

    ''' <summary>Types file into Mono's file dialog, once it is shown, and presses its open/save button; False while it isn't shown.</summary>
    Friend Shared Function ChooseFile(ByVal dialog As FileDialog, ByVal file As String) As Boolean
        ' GetField with NonPublic doesn't return private fields of base classes, so each field is
        ' read through the type that declares it: form on CommonDialog, the combo box and button
        ' on FileDialog.
        Dim field = Function(type As Type, name As String) type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
        Dim form As Form = CType(field(GetType(CommonDialog), "form"), Form)
        ' Returns False while the dialog isn't shown yet, so the caller's timer keeps ticking.
        If form Is Nothing OrElse Not form.Visible Then Return False
        CType(field(GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = file
        CType(field(GetType(FileDialog), "openSaveButton"), Button).PerformClick()
        Return True
    End Function

    ' The storage folder picked for the protected disk is saved with its size.
    <Fact>
    Public Sub TheSecurityDiskPathIsSavedWithItsSize()
        Using screen As New UIL.Config.FrmSecuritySet
            screen.Show()
            ConfigJobTests.Member(Of CheckBox)(screen, "CheckBoxDiskStart").Checked = True
            ConfigJobTests.Member(Of TextBox)(screen, "TextBoxDiskSize").Text = "100"
            ConfigJobTests.Member(Of TextBox)(screen, "TextBoxDiskPath").Text = Define.g_PdmSystem.TempFolder
            Answer(Sub() ConfigJobTests.Handler(screen, "ButtonApply_Click"))
        End Using
        Try
            Assert.Equal(Define.g_PdmSystem.TempFolder, BRL.Common.BrlCommFunc.GetUserOption("system", "system", "SecurityDiskPath"))
        Finally
            ' Resets the option to '' because its row persists in the shared database.
            AccessDatabase.ExecuteNonQuery("update useroption set optvalue='' where userid='system' and optid='SecurityDiskPath'")
        End Try
    End Sub

    ' With no feature mapping stored, an id feature picked alone is applied.
    <Fact>
    Public Sub AnIdFeaturePickedWhileNoFeatureIsStoredIsApplied()
        ' Removes the stored feature mapping first, so the screen opens with no feature stored.
        AccessDatabase.ExecuteNonQuery("delete from pdmdictionary where dictoid='PartTypeCharacter'")
        Try
            Using screen As New UIL.Config.FrmPartConfig
                screen.Show()
                Dim first As ComboBox = ConfigJobTests.Member(Of ComboBox)(screen, "ComboBoxFirstCharacter")
                ' Picks the entry for the name attribute, whose text ends with "(name)".
                first.SelectedItem = first.Items.Cast(Of Object).First(Function(item) item.ToString.EndsWith("(name)"))
                Answer(Sub() ConfigJobTests.Handler(screen, "ButtonSubClassCharacterApply_Click"))
            End Using
            Assert.Equal("name", AccessDatabase.ExecuteScalar("select systemname from pdmdictionary where dictoid='PartTypeCharacter' and customername='FirstCharacter'"))
        Finally
            AccessDatabase.ExecuteNonQuery("delete from pdmdictionary where dictoid='PartTypeCharacter'")
            ' Puts back the seeded mapping, FirstCharacter to EvvovoObjectId and SecondCharacter
            ' to remark, which part-type derivation from a code relies on.
            AccessDatabase.ExecuteNonQuery("insert into pdmdictionary (dictoid,customerName,systemname,remark,oper) values ('PartTypeCharacter','FirstCharacter','EvvovoObjectId','',''),('PartTypeCharacter','SecondCharacter','remark','','')")
        End Try
    End Sub
End Class

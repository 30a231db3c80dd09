Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.APP.FenmeNoIntegration
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Integration

''' <summary>
''' The CAD integration API (APP.FenmeNoIntegration) as examples/CadHost drives it, on the seeded PDM.mdb: the host names itself
''' Pro/ENGINEER drawing mode, logs in as sa, then each job's form is opened without ShowDialog and driven.
''' </summary>
<Collection("PDM.mdb")>
Public Class IntegrationJobTests
    Implements IDisposable

    ' The work folder is the user's registry setting: it goes again after each test.
    Public Sub Dispose() Implements IDisposable.Dispose
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PDMS\PDM", True)
            If key IsNot Nothing Then key.DeleteValue("WorkPath", False) : key.DeleteValue("workpath", False)
        End Using
        ' A check-in window remembers its folder there on closing; a later run's check-in would file into that id.
        File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FenmeNoConfig.ini"))
    End Sub

    ' Answers every message box with Yes (or OK) from a timer on this thread; counts them.
    Friend Shared Function Answering(Of T)(ByVal work As Func(Of T), ByRef boxes As Integer) As T
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           count += 1
                                           Dim yes = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK)
                                           If yes IsNot Nothing Then yes.PerformClick() Else f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            Return work()
        Finally
            timer.Stop()
            timer.Dispose()
            boxes = count
        End Try
    End Function

    Friend Shared Function Ctl(Of T)(ByVal form As Object, ByVal name As String) As T
        Return CType(form.GetType.GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(form), T)
    End Function

    Friend Shared Function Scalar(ByVal sql As String) As String
        Return CStr(AccessDatabase.ExecuteScalar(sql))
    End Function

    ' What CallPDMLogin does before its listener: the login as the host's program, then PDMSystemInit.
    Friend Shared Function LogIn() As FenmeNoIface
        ' The login reads "workpath", GetWorkfolder "WorkPath": one value on Windows, two names in Mono's registry.
        For Each name As String In {"WorkPath", "workpath"}
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", name, Work())
        Next
        Dim api As New FenmeNoIface
        api.UsedSoftName = SoftName.PROENGINEERDRW
        Dim form As New Evvovo.FenmeNo.UIL.PDMLogin.FrmLogin
        form.LoginType = PDMGlobal.LoginType.LoginTypeProE
        form.userId = "sa"
        form.userPassword = ""
        Dim config As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim saved As Byte() = File.ReadAllBytes(config)
        Try
            form.CmdOkClick()
        Finally
            File.WriteAllBytes(config, saved)
        End Try
        Assert.Equal(DialogResult.Yes, form.DialogResult)
        Assert.True(IntegrationCommFunc.PDMSystemInit())
        Return api
    End Function

    Friend Shared Function Work() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "tiwork-tests")
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    <Fact>
    Public Sub CadProgramLogsInWithItsNameAndWorkFolderAndLogsOut()
        Dim api As FenmeNoIface = LogIn()
        Assert.Equal("PROENGINEER", IntegrationCommFunc.SoftUseStyle.Soft)
        Assert.True(IntegrationCommFunc.SoftUseStyle.IsTwoDimension)
        Assert.Equal(Work(), api.GetWorkfolder())
        ' LoginOff before any listener was started (the listener is made on its own thread).
        Dim boxes As Integer
        Dim ex As Exception = Record.Exception(Sub() Answering(Function() api.CallQuit(), boxes))
        Assert.IsNotType(Of NullReferenceException)(ex)
        Assert.Equal(1, boxes)
    End Sub

    Private Shared Function WriteDrawing(ByVal name As String, ByVal bomParts As String(), Optional ByVal bomPartType As String = "通用零件") As String
        ' A Windows path, as a CAD program hands it over (Mono maps "\" in absolute paths).
        Dim dwg As String = Work() & "\" & name & ".dwg"
        File.WriteAllText(dwg, "AC1015")
        File.WriteAllLines(Path.ChangeExtension(dwg, "tle"), {"title", "", "3", "图号", name, "名称", "支架", "零件类型", "通用零件"})
        Dim bom As New List(Of String) From {"4", "图号", "名称", "数量", "零件类型", "", CStr(bomParts.Length)}
        For i As Integer = 0 To bomParts.Length - 1
            bom.AddRange({"---->" & (i + 1), bomParts(i), "件" & i, "4", bomPartType})
        Next
        File.WriteAllLines(Path.ChangeExtension(dwg, "bom"), bom)
        Return dwg
    End Function

    <Fact>
    Public Sub DrawingWithTitleBlockAndBomIsCheckedInAsDocumentPartsAndStructure()
        LogIn()
        Dim dwg As String = WriteDrawing("T-100", {"T-101", "T-102"})
        ' As PutInPDMInterface hands the files to FrmPutIn.
        Dim form As New FrmPutIn With {.docTypeSelName = "图纸", .strDocfilename = dwg,
            .strBomFileName = Path.ChangeExtension(dwg, "bom"), .strItemFilename = Path.ChangeExtension(dwg, "tle")}
        Dim boxes As Integer
        Answering(Function() form.Handle, boxes)
        Answering(Function()
                      form.Show()
                      Return True
                  End Function, boxes)
        Assert.Equal(0, boxes)
        Assert.Equal("T-100", Ctl(Of ListView)(form, "lvDoc").Items(0).Text)
        Assert.Equal({"T-100", "T-101", "T-102"}, Ctl(Of ListView)(form, "LvPart").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Assert.Equal(2, Ctl(Of TreeView)(form, "TvPSM").Nodes(0).Nodes.Count)
        Answering(Function()
                      Ctl(Of Button)(form, "cmdCatch").PerformClick()
                      Return True
                  End Function, boxes)
        Assert.True(form.CheckInSuccess)
        Dim partId As String = Scalar("select id from partrevision where EvvovoObjectId='T-100'")
        Assert.Equal("2", Scalar("select count(*) from parttopart where superid='" & partId & "' and number=4"))
        Assert.Equal("1", Scalar("select count(*) from drawing where EvvovoObjectId='T-100'"))
        Assert.Equal("1", Scalar("select count(*) from parttodoc where partid='" & partId & "'"))
    End Sub

    ' A BOM of more than 501 parts whose type can't be derived: all are listed and the structure tree is built.
    <Fact>
    Public Sub DrawingWhoseBomHoldsMoreThan501UntypedPartsIsListedWhole()
        LogIn()
        Dim parts As String() = Enumerable.Range(1, 510).Select(Function(i) "TU-" & i).ToArray()
        Dim dwg As String = WriteDrawing("TU-0", parts, "")
        Dim form As New FrmPutIn With {.docTypeSelName = "图纸", .strDocfilename = dwg,
            .strBomFileName = Path.ChangeExtension(dwg, "bom"), .strItemFilename = Path.ChangeExtension(dwg, "tle")}
        Dim boxes As Integer
        Try
            Answering(Function()
                          form.Show()
                          Return True
                      End Function, boxes)
            Assert.Equal(511, Ctl(Of ListView)(form, "LvPart").Items.Count)
            Assert.Equal(510, Ctl(Of TreeView)(form, "TvPSM").Nodes(0).Nodes.Count)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ProtelCaptureOutputIsReadAsTitleBlockAndBom()
        Dim item As New Selleno.DraveLio.PLL.Product2.CatchItem()
        item.FileName = "sch1.sch"
        item.AttrValues("DrawingNo") = "P-1"
        Dim bom As New Selleno.DraveLio.PLL.Product2.CatchBomItem()
        bom.AttrValues("PartNo") = "R1"
        item.BomItems.Add(bom)
        ' The capture writes c:\title123.tle and c:\bom123.bom, which FrmPutIn reads for a Protel schematic
        ' (off Windows the drive is a folder in the working directory; Mono finds "\" paths when absolute).
        Directory.CreateDirectory("c:")
        Dim titleFile As String = Path.Combine(Environment.CurrentDirectory, "c:\title123.tle"), bomFile As String = Path.Combine(Environment.CurrentDirectory, "c:\bom123.bom")
        File.Delete(titleFile) : File.Delete(bomFile)
        Assert.Null(Evvovo.FenmeNo.BRL.Protel.UIEntrance.CatchInfo(item))
        Dim title() As String = Nothing, count As Integer
        FrmPutIn.TitleGet(titleFile, title, count)
        Assert.Equal(2, count)
        Assert.Equal({"DrawingNo", "P-1"}, {title(2), title(3)})
        Dim content As DocContent = Nothing
        Dim form As New FrmPutIn
        form.BomGet(bomFile, content)
        Assert.Equal(1L, content.DocContentProperties.count)
    End Sub

    <Fact>
    Public Sub SavedFileGoesToThePersonalWorkspaceAndOpensFromItsFolderWindow()
        LogIn()
        Dim file As String = Work() & "\W-1.dwg"
        IO.File.WriteAllText(file, "sketch")
        Dim root As Integer = IntegrationCommFunc.GetRootId()
        ' What UploadFileToWkInterface does once FrmSelFolder has given the folder.
        Assert.True(IntegrationCommFunc.FileUploadFileToWk(file, "W-1.dwg", 0, "", root, ""))
        Assert.Equal("1", Scalar("select count(*) from cadpsnworkspace where cadfilename='W-1.dwg' and pdmpsnfolder=" & root & " and length(cadcontent)>0"))
        IO.File.Delete(file)
        Dim form As New FrmPrivateFolder
        form.Show()
        Dim tree As TreeView = Ctl(Of TreeView)(form, "tvPsn")
        tree.SelectedNode = tree.Nodes.Find("folder_" & root, True).FirstOrDefault()
        Dim list As ListView = Ctl(Of ListView)(form, "lvCadWks")
        Assert.Contains("W-1.dwg", list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Dim opened As String = Nothing
        AddHandler form.OpenPrivateFile, Sub(f) opened = f
        list.FocusedItem = list.FindItemWithText("W-1.dwg")
        Ctl(Of ToolStripMenuItem)(form, "mnuOpenCadPsnWks").PerformClick()
        Assert.Equal("sketch", IO.File.ReadAllText(opened))
    End Sub

    ' A cut file pasted into a folder that holds the same name, overwrite confirmed: it moves, the source keeps no copy.
    <Fact>
    Public Sub CutFilePastedOverTheSameNameMovesIt()
        LogIn()
        Dim root As Integer = IntegrationCommFunc.GetRootId(), other As Integer
        IntegrationCommFunc.DealMnuPsnNewFolder("cut-to", root, other)
        Dim file As String = Work() & "\W-CUT.dwg"
        IO.File.WriteAllText(file, "sketch")
        Assert.True(IntegrationCommFunc.FileUploadFileToWk(file, "W-CUT.dwg", 0, "", root, ""))
        Assert.True(IntegrationCommFunc.FileUploadFileToWk(file, "W-CUT.dwg", 0, "", other, ""))
        ' The overwrite question is answered Yes.
        Assert.Equal(1, AdminTests.Answering(Sub() IntegrationCommFunc.DealCadPaste(other, "W-CUT.dwg", root, 2)))
        Assert.Equal("0", Scalar("select count(*) from cadpsnworkspace where cadfilename='W-CUT.dwg' and pdmpsnfolder=" & root))
        Assert.Equal("1", Scalar("select count(*) from cadpsnworkspace where cadfilename='W-CUT.dwg' and pdmpsnfolder=" & other))
    End Sub

    <Fact>
    Public Sub HostSendsDocumentStructure()
        Dim api As FenmeNoIface = LogIn()
        ' "sub@->super@->partId@->bom" pairs joined by <$@$>: the first id is the sub-document.
        Assert.True(api.DealWithDocStructor("D-SUB@->D-SUP@->partId@->true<$@$>D-SUB2@->D-SUP@->partId@->false"))
        Assert.Equal("2", Scalar("select count(*) from swdocassembly where superdocoid='D-SUP'"))
        Assert.Equal("1", Scalar("select isreversed from swdocassembly where subdocoid='D-SUB'"))
    End Sub

    ' Two parts that list each other as parent: the loop is reported once and the tree stops there.
    <Fact>
    Public Sub BomWhosePartsAreEachOthersParentGivesAFiniteTree()
        Dim form As New FrmPutIn With {.strItemFilename = "P1@->a.prt<$@$>100<$@$>x<$@$><&&>P2@->b.prt<$@$>200<$@$>y<$@$>",
                                       .strBomFileName = "<$@$>P2@->P1@->3<$@$>P1@->P2@->1"}
        Dim boxes As Integer
        Answering(Function() form.GetType.GetMethod("InitTvPSM2", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing), boxes)
        Assert.Equal(1, boxes)
        Dim root As TreeNode = Ctl(Of TreeView)(form, "TvPSM").Nodes(0)
        Assert.Equal("200,3", root.Nodes(0).Text)
        Assert.Equal(0, root.Nodes(0).Nodes.Count)
    End Sub

    ' A three-dimensional host hands parts as "key@->file<$@$>number<$@$>fields<$@$>" joined by <&&> and the BOM as
    ' "<$@$>child@->parent@->quantity" entries: FrmPutIn builds the structure tree from the part numbers.
    <Fact>
    Public Sub ThreeDimensionalPartAndBomStringsBecomeTheStructureTree()
        Dim form As New FrmPutIn With {.strItemFilename = "P1@->a.prt<$@$>100<$@$>x<$@$><&&>P2@->b.prt<$@$>200<$@$>y<$@$>",
                                       .strBomFileName = "<$@$>P2@->P1@->3"}
        form.GetType.GetMethod("InitTvPSM2", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
        Dim root As TreeNode = Ctl(Of TreeView)(form, "TvPSM").Nodes(0)
        Assert.Equal("100,1", root.Text)
        Assert.Equal("200,3", root.Nodes(0).Text)
    End Sub

    ' What a UG host hands over on saving: "<$@$>child@->parent@->quantity" rows, "<@ug@>", then "name@->file" parts joined by <&&>;
    ' the folder dialog is given the personal root.
    Private Shared Sub SaveUg(ByVal api As FenmeNoIface, ByVal top As String, ByVal children As String())
        Dim parts As String() = {top}.Concat(children).ToArray()
        For Each p As String In parts : File.WriteAllText(Path.Combine(Work(), p & ".prt"), p) : Next
        Dim bom As String = String.Concat(children.Select(Function(c) "<$@$>" & c & "@->" & top & "@->1"))
        ProjectReportJobTests.Answering("FrmSelFolder", Sub(f)
                                                             Dim tree As TreeView = Ctl(Of TreeView)(f, "tvPsn")
                                                             tree.SelectedNode = tree.Nodes(0)
                                                             Ctl(Of Button)(f, "cmdOk").PerformClick()
                                                         End Sub,
                                        Sub() api.UploadFileToWkInterface(bom & "<@ug@>" & String.Join("<&&>", parts.Select(Function(p) p & "@->" & Work() & "\" & p & ".prt"))))
    End Sub

    <Fact>
    Public Sub UgAssemblySavedToThePersonalFolderGetsItsStructure()
        Dim api As FenmeNoIface = LogIn()
        api.UsedSoftName = SoftName.UNIGRAPHICS
        SaveUg(api, "UG-A", {"UG-B", "UG-C"})
        Assert.Equal("2", Scalar("select count(*) from FenmeNoPsnDocAssembly where pdmsuperdoc='UG-A.prt' and pdmsubdoc in ('UG-B.prt','UG-C.prt')"))
    End Sub

    ' Saved again in the same session without its last part, the assembly keeps only the part it still has.
    <Fact>
    Public Sub UgAssemblySavedAgainWithoutItsLastPartLosesThatLink()
        Dim api As FenmeNoIface = LogIn()
        api.UsedSoftName = SoftName.UNIGRAPHICS
        SaveUg(api, "UG-S", {"UG-S1", "UG-S2"})
        SaveUg(api, "UG-S", {"UG-S1"})
        Assert.Equal("1", Scalar("select count(*) from FenmeNoPsnDocAssembly where pdmsuperdoc='UG-S.prt'"))
    End Sub

    ' The BOM rows that FrmPutIn reads are ObjProperties; their insert text holds each value quoted.
    <Fact>
    Public Sub BomPropertyValueGoesIntoTheInsertTextQuoted()
        Dim props As New ObjProperties
        props.Add(New ObjProperty With {.name = "code", .value = "M6"})
        Dim fields As String = Nothing, values As String = Nothing
        props.InsertString(fields, values)
        Assert.Equal(",'M6'", values)
    End Sub

    ' Two drawings' parts lists read one after the other: each keeps its own parts.
    <Fact>
    Public Sub EachDrawingKeepsThePartsOfItsOwnPartsList()
        Dim first As String = Work() & "\B-1.bom", second As String = Work() & "\B-2.bom"
        File.WriteAllLines(first, {"1", "图号", "", "1", "---->1", "B-1-1"})
        File.WriteAllLines(second, {"1", "图号", "", "2", "---->1", "B-2-1", "---->2", "B-2-2"})
        Dim form As New FrmPutIn, one As DocContent = Nothing, two As DocContent = Nothing
        form.BomGet(first, one)
        form.BomGet(second, two)
        Assert.Equal(1L, one.DocContentProperties.count)
        Assert.Equal("B-1-1", one.DocContentProperties.item(1).item(1).value)
    End Sub

    ' The user cancels the type dialog that the check-in window asks when no type is given: the window closes without an error and loads nothing more.
    <Fact>
    Public Sub CancellingTheTypeDialogClosesTheCheckInWindow()
        LogIn()
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As FrmDownLoadParas = Application.OpenForms.OfType(Of FrmDownLoadParas).FirstOrDefault
                                   If dialog IsNot Nothing AndAlso dialog.Visible Then Ctl(Of Button)(dialog, "bnQuit").PerformClick()
                               End Sub
        timer.Start()
        Using form As New FrmPutIn With {.docTypeSelName = "", .strDocfilename = Work() & "\C-1.dwg"}
            Try
                Assert.Equal(DialogResult.Cancel, form.ShowDialog())
            Finally
                timer.Dispose()
            End Try
            ' The load went no further: the window's texts were never set.
            Assert.Equal("", form.Text)
        End Using
    End Sub
End Class

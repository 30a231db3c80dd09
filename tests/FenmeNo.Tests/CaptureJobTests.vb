Imports System.IO
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.APP.FenmeNoIntegration
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Integration
Imports Selleno.DraveLio.PLL.Product2

''' <summary>
''' The Protel job of examples/CadHost (a schematic captured and checked in through FrmPutIn), the supporting sheet
''' read through DataFileProvider ExcelProvider on Jet's Excel driver, and the part type that attribute edit and standard-part
''' check-in derive from a part code by the seeded rule (code characteristic EvvovoObjectId, 通用零件 for EX*).
''' </summary>
<Collection("PDM.mdb")>
Public Class CaptureJobTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PDMS\PDM2008", True)
            If key IsNot Nothing Then key.DeleteValue("APPLICATIONPATH", False)
        End Using
    End Sub

    ' A Protel 99 SE binary schematic (as in CatchItemTests) with one library part whose comment is partCode, and a
    ' title block 500 x 200 anchored by TITLE holding the drawing number code and the name BOARD; the installation's
    ' capture template and settings go beside it, named by the registry as the client's folder.
    Private Shared Function WriteSchematic(ByVal code As String, ByVal partCode As String) As String
        Dim dir As String = IntegrationJobTests.Work()
        Dim sch As String = dir & "\" & code & ".sch"
        Using w As New BinaryWriter(File.Create(sch))
            w.Write(Text.Encoding.ASCII.GetBytes("DProtel for Windows - Schematic Capture Binary File Version 1.2 - 2.0".PadRight(73)))
            w.Write(New Byte(1) {}) : w.Write(CShort(1)) : w.Write(CShort(1))
            For Each field As String In {"RES2", "R", partCode, "AXIAL0.4"}.Concat(Enumerable.Repeat("", 13))
                w.Write(field)
            Next
            w.Write(CShort(0)) : w.Write(New Byte(12 + 16 + 24 - 1) {})
            For Each line As Integer() In {New Integer() {100, 0, 100, 200}, New Integer() {0, 0, 600, 0}}
                w.Write(CByte(6)) : w.Write(New Byte(6) {}) : w.Write(CShort(2))
                For Each v As Integer In line : w.Write(CUShort(v)) : Next
            Next
            For Each label As Object() In {New Object() {550, 150, "TITLE"}, New Object() {150, 20, code}, New Object() {350, 20, "BOARD"}}
                w.Write(CByte(4)) : w.Write(CUShort(label(0))) : w.Write(CUShort(label(1))) : w.Write(New Byte(7) {}) : w.Write(CStr(label(2)))
            Next
            w.Write(CByte(255))
        End Using
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", "APPLICATIONPATH", dir)
        File.WriteAllLines(Path.Combine(dir, "ProtelImport_structure.mod"), {"SIZE,500,200", "LOCATE,TITLE,0,0", "图号,0,0,200,50", "名称,200,0,400,50"}, Text.Encoding.GetEncoding("gb2312"))
        File.WriteAllText(Path.Combine(dir, "ImportAddin.xml"), "<Protel><数量>数量</数量></Protel>")
        Return sch
    End Function

    <Fact>
    Public Sub ProtelSchematicIsCapturedIntoTheTitleBlockAndBomThatFrmPutInReads()
        Dim api As FenmeNoIface = IntegrationJobTests.LogIn()
        api.UsedSoftName = SoftName.protel
        Try
            ' The capture writes c:\title123.tle and c:\bom123.bom (off Windows a folder in the working directory, where
            ' it can't find an earlier output by that name to replace it).
            If Directory.Exists("c:") Then Directory.Delete("c:", True)
            Directory.CreateDirectory("c:")
            ' As PutInPDMInterface hands a Protel schematic to FrmPutIn.
            Dim form As New FrmPutIn With {.docTypeSelName = "图纸", .strDocfilename = WriteSchematic("EX-SCH-7", "EX-R7"), .strBomFileName = "", .strItemFilename = ""}
            Dim boxes As Integer
            IntegrationJobTests.Answering(Function()
                                              form.Show()
                                              Return True
                                          End Function, boxes)
            Assert.Equal(0, boxes)
            ' FrmPutIn lists the title block and the BOM part it reads, by their labels, from the capture's output.
            Assert.Equal({"EX-SCH-7 BOARD"}, IntegrationJobTests.Ctl(Of ListView)(form, "lvDoc").Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
            Assert.Equal({"EX-SCH-7", "EX-R7"}, IntegrationJobTests.Ctl(Of ListView)(form, "LvPart").Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            api.UsedSoftName = SoftName.PROENGINEERDRW
        End Try
    End Sub

    ' A supporting sheet <schematic>.xls beside the schematic gives the board's attributes; DataFileProvider ExcelProvider reads it
    ' through the Jet stand-in's Excel driver, which lists each sheet as "<name>$".
    <Fact>
    Public Sub SupportingSheetIsReadThroughExcelProviderAndNamesTheBoard()
        Dim dir As String = IntegrationJobTests.Work()
        Dim sch As String = Path.Combine(dir, "EX-SCH-8.sch")
        Dim sheet As New DataTable("附表")
        sheet.Columns.Add("图号") : sheet.Columns.Add("名称") : sheet.Columns.Add("父件")
        sheet.Rows.Add("EX-SCH-8", "电源板", DBNull.Value)
        Dim book As New DataSet
        book.Tables.Add(sheet)
        DataFileProvider.ExcelProvider.SetExcelData(Path.ChangeExtension(sch, "xls"), book, Nothing)
        Dim schema As ArrayList = DataFileProvider.ExcelProvider.GetExcelSchema(Path.ChangeExtension(sch, "xls"))
        Assert.Equal("附表$", CType(schema(0), Object())(0))
        Dim config As String = Path.Combine(dir, "ImportAddin.xml")
        File.WriteAllText(config, "<Protel><图号>图号</图号><附表原理图号>图号</附表原理图号><附表父件代号>父件</附表父件代号><附表列合并项 合并值列名="""" 非合并列=""图号;名称""/></Protel>")
        Dim item As New CatchItem With {.FileName = sch}
        item.AttrValues("图号") = "EX-SCH-8"
        item.AttrValues("名称") = "BOARD"
        Dim items() As CatchItem = ProtelCommon.AnalyzeSupporting.AnalyzeSupportingTable(item, config)
        Assert.Equal("电源板", items(0).AttrValues("名称"))
    End Sub

    ' A single table is written to a sheet of its own name; one without a name still gets its file.
    <Fact>
    Public Sub ASingleTableIsWrittenToASheetOfItsName()
        Dim xls As String = Path.Combine(IntegrationJobTests.Work(), "EX-TAB.xls")
        Dim sheet As New DataTable("附表")
        sheet.Columns.Add("图号")
        DataFileProvider.ExcelProvider.SetExcelData(xls, sheet)
        Assert.Equal("附表$", CType(DataFileProvider.ExcelProvider.GetExcelSchema(xls)(0), Object())(0))
        sheet.TableName = ""
        DataFileProvider.ExcelProvider.SetExcelData(xls, sheet)
        Assert.Single(DataFileProvider.ExcelProvider.GetExcelSchema(xls))
    End Sub

    ' Part-id matching (FrmImport for a schematic): each BOM row after the title part's is looked up with the SQL of the
    ' client's AddinConfig.xml, 【column】 standing for the row's value; a match is "code$$$$type".
    <Fact>
    Public Sub ProtelBomRowsAreMatchedToPartsByTheConfiguredSql()
        AccessDatabase.ExecuteNonQuery("insert into partrevision (id,version,EvvovoObjectId,name,type) values ('EX-M1',1,'EX-M1','RES2 10K','通用零件')")
        Dim dir As String = IntegrationJobTests.Work()
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", "APPLICATIONPATH", dir)
        File.WriteAllText(Path.Combine(dir, "AddinConfig.xml"), "<Addin><Sql>select EvvovoObjectId,type from partrevision where name like 【名称】</Sql>" &
                          "<EDAResultAttr>名称</EDAResultAttr><PDMResultAttr>name</PDMResultAttr></Addin>")
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        grid.Columns.Add("名称", "名称")
        grid.Rows.Add("BOARD") : grid.Rows.Add("RES2")
        Dim matches As New Collection, info As String = ""
        Evvovo.FenmeNo.BRL.Protel.SVREntrance.InitializeProTelId(grid, matches, info)
        Assert.Equal("EX-M1$$$$通用零件", CType(matches(1), Collection)(1))
    End Sub

    ' Attribute edit checks the code's uniqueness within the part class it derives from the code: the OK button hands
    ' the values back.
    <Fact>
    Public Sub AttributeEditDerivesThePartClassFromTheCode()
        IntegrationJobTests.LogIn()
        IntegrationCommFunc.DocTypeId = "drawing"
        Dim form As New FrmAttrEdit With {.attrTitle = "<$@$>图号<$@$>名称<$@$>零件类型<$@$>", .attrValue = "<$@$>EX-404<$@$>螺母<$@$><$@$>"}
        Dim boxes As Integer
        IntegrationJobTests.Answering(Function()
                                          form.Show()
                                          IntegrationJobTests.Ctl(Of Button)(form, "cmdOk").PerformClick()
                                          Return True
                                      End Function, boxes)
        Assert.Equal("<$@$>EX-404<$@$>螺母<$@$><$@$>", form.attrValue)
    End Sub

    <Fact>
    Public Sub StandardPartGetsThePartClassOfItsCodeAndIsCheckedIn()
        IntegrationJobTests.LogIn()
        IntegrationCommFunc.DocTypeId = "drawing"
        IntegrationCommFunc.DocTypeFileName = "图纸"
        Dim dwg As String = IntegrationJobTests.Work() & "\EX-STD-7.prt.1"
        File.WriteAllText(dwg, "AC1015")
        Dim form As New Evvovo.FenmeNo.UIL.StandardPartIntegration.FrmStandardPutin With {
            .AttrString = "序号@-><$@$>图号<$@$>名称<$@$><&&>1@-><$@$>EX-STD-7<$@$>标准螺栓<$@$>", .FileString = "1.-" & dwg & "<$@$>"}
        Dim boxes As Integer
        IntegrationJobTests.Answering(Function()
                                          form.Show()
                                          Return True
                                      End Function, boxes)
        Assert.Equal(0, boxes)
        Dim list As ListView = IntegrationJobTests.Ctl(Of ListView)(form, "LVSearch")
        Assert.Equal("通用零件", list.Items(0).SubItems(list.Columns.Count - 1).Text)
        Dim folder As Control = IntegrationJobTests.Ctl(Of Control)(form, "FolderTree1")
        ' The seeded root folder (its name only goes to the .ini the form keeps).
        folder.Text = "root" : folder.Tag = "1"
        list.Items(0).Checked = True
        IntegrationJobTests.Answering(Function()
                                          IntegrationJobTests.Ctl(Of ToolStripButton)(form, "ToolStripButtonOk").PerformClick()
                                          Return True
                                      End Function, boxes)
        Assert.True(form.IsChechInSuccess)
        Assert.Equal("通用零件", IntegrationJobTests.Scalar("select type from partrevision where EvvovoObjectId='EX-STD-7'"))
    End Sub
End Class

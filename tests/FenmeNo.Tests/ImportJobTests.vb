' Runs the three kinds of FrmImport import against the seeded PDM.mdb and checks the rows they
' write, plus the import window's log export, compare view, cancelled file dialog and part picker.
' Every test works in its own temporary folder named by a GUID, set up in the constructor together
' with the global user, function configuration and temp folder. The Import helper shows the
' window, clicks the import button when rows were read and returns the log lines. Dxf writes small
' DXF drawings for the capture tests, and Dispose removes the files a capture leaves on c:.
Imports System.IO
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.DataImportExport

''' <summary>
''' UIL.DataImportExport FrmImport 的三种导入（本地文件、采集、Excel属性表）放进根目录，在种子 PDM.mdb 上；采集走 CATCHLIB 替身。
''' </summary>
<Collection("PDM.mdb")>
Public Class ImportJobTests
    Implements IDisposable

    ''' <summary>
    ''' Unique per test instance, and xUnit builds one instance per test, so tests never share
    ''' files.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "imp" & Guid.NewGuid().ToString("N").Substring(0, 8))

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitFunctionConfig(265)   ' as the login leaves it (with parts)
        Evvovo.FenmeNo.Program.StartUp()
        ' The program's temp folder is moved under the work folder; CreateDirectory also makes the
        ' work folder itself.
        Define.g_PdmSystem.TempFolder = Directory.CreateDirectory(Path.Combine(work, "tmp")).FullName
    End Sub

    ''' <summary>The capture output goes (the name c:\title123.tle linking to the file c:/title123.tle, and the BOM's), as other captures expect.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each name As String In {"title123.tle", "bom123.bom"}
            ' File.Delete does nothing when the file is absent, so tests that captured nothing
            ' clean up without error.
            File.Delete("c:\" & name)
            File.Delete("c:/" & name)
        Next
    End Sub

    ''' <summary>Opens the import window as the folder manager does, clicks 导入数据 (then hands the window to export, if given) and returns the log lines.</summary>
    Private Shared Function Import(ByVal type As Integer, ByVal cls As String, ByVal clsName As String, ByVal clsType As String, ByVal files() As String, Optional ByVal createFolder As Boolean = False, Optional ByVal idMode As String = "2", Optional ByVal export As Action(Of FrmImport) = Nothing) As String()
        ' FolderId 1 is the root folder, which the tests check as containerid; all the create
        ' flags are on so documents, parts, structure and part-document links are written.
        Using frm As New FrmImport With {.ImportFile = files, .ImportType = type, .ClsId = cls, .ClsName = clsName, .ClsType = clsType,
                                         .FolderId = 1, .IDCreateMode = idMode, .IsCreateFolder = createFolder,
                                         .IsCreateDoc = True, .IsCreatePart = True, .IsCreatePartStr = True, .IsCreatePartToDoc = True}
            frm.Show()
            ' with no rows read the button only shows a message
            If PartJobTests.Find(Of DataGridView)(frm, "DataGridViewDoc").RowCount > 0 Then frm.cmdImport.PerformClick()
            ' The export callback runs while the window is still open, before Using disposes it.
            If export IsNot Nothing Then export(frm)
            ' The log is read from the LvInfo list, one string per item.
            Return PartJobTests.Find(Of ListView)(frm, "LvInfo").Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub LocalFilesLandInTheFolderUnderTheirNames()
        Dim name As String = "L" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' a CAXA drawing, the type the dialog's filter offers
        File.WriteAllText(Path.Combine(work, name & ".exb"), "text")
        ' The path is joined with a forward slash; the row must still carry the bare file name.
        Import(0, "drawing", "图纸", "doc", {work & "/" & name & ".exb"})
        Dim oid As String = IntegrationJobTests.Scalar($"select oid from drawing where EvvovoObjectId='{name}'")
        Assert.Equal(name & ".exb", IntegrationJobTests.Scalar($"select filename from drawing where oid='{oid}'"))
        Assert.Equal(name, IntegrationJobTests.Scalar($"select name from drawing where oid='{oid}'"))
        ' The stored size is the 4 bytes of "text"; the binaryfiles row is keyed by the drawing's
        ' oid in its filename column.
        Assert.Equal("4", IntegrationJobTests.Scalar($"select filesize from binaryfiles where filename='{oid}'"))
        ' The drawing is linked to root folder 1.
        Assert.Equal("1", IntegrationJobTests.Scalar($"select containerid from pdmfolder where goodsoid='{oid}'"))
    End Sub

    <Fact>
    Public Sub TheExportedLogOfALocalImportIsATextFileInTheWorkFolder()
        Dim name As String = "G" & Guid.NewGuid().ToString("N").Substring(0, 8)
        File.WriteAllText(Path.Combine(work, name & ".exb"), "text")
        ' 工作目录如登录所设(末尾无斜杠)
        Define.g_PdmSystem.WorkFolder = Directory.CreateDirectory(Path.Combine(work, "wk")).FullName
        ' 导出提醒, its prompt closed (not Yes)
        Dim lines() As String = Import(0, "drawing", "图纸", "doc", {work & "/" & name & ".exb"}, export:=Sub(f) ViewConfigReportTests.Answering(New Dictionary(Of String, Action(Of Form)), Sub() f.cmdExport.PerformClick()))
        ' The work folder is fresh, so Single finds exactly the one exported log; it is read as
        ' GB2312 and must match the window's log line for line.
        Assert.Equal(lines, File.ReadAllLines(Directory.GetFiles(Define.g_PdmSystem.WorkFolder, "*.txt").Single(), Text.Encoding.GetEncoding("gb2312")))
    End Sub

    <Fact>
    Public Sub YesToOpenTheLocalImportLogLeavesTheImportWindowOpen()
        File.WriteAllText(Path.Combine(work, "x.dxf"), "x")
        ' This time the work folder path ends with a slash, unlike the previous test.
        Define.g_PdmSystem.WorkFolder = work & "/"
        ' 导出提醒: the log is written, then Yes opens it through ShellExecute (shell32)
        Import(0, "drawing", "图纸", "doc", {work & "/x.dxf"}, export:=Sub(f)
                                                                        ' Answering must return 1, and the import window
                                                                        ' must still be visible once the log has been
                                                                        ' opened.
                                                                        Assert.Equal(1, AdminTests.Answering(Sub() f.cmdExport.PerformClick()))
                                                                        Assert.True(f.Visible)
                                                                    End Sub)
    End Sub

    <Fact>
    Public Sub ADocumentNumberedByTheDefaultRuleTakesItsTypesCounterAndShowsInTheCompareView()
        Dim txt As String = Path.Combine(work, "N" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".txt")
        File.WriteAllText(txt, "hello")
        ' idMode 1 numbers the document by rule; with the default 2 the other tests find the file
        ' name as its code.
        Import(0, "document", "文档", "doc", {txt}, idMode:="1")
        Dim oid As String = IntegrationJobTests.Scalar($"select oid from document where filename='{Path.GetFileName(txt)}'")
        ' The number is DOC- and five digits, e.g. DOC-00012.
        Assert.Matches("^DOC-\d{5}$", IntegrationJobTests.Scalar($"select EvvovoObjectId from document where oid='{oid}'"))
        ' 目录列表的“比较视图”
        ViewConfigReportTests.Answering(New Dictionary(Of String, Action(Of Form)), Sub() Evvovo.FenmeNo.UIL.View.PDMView.ComparedView(oid, "document", 1, 1))
        ' The compare window stays open after the call; it is read through PDMView.FrmCompare and
        ' closed in Finally.
        Dim compare As Form = Evvovo.FenmeNo.UIL.View.PDMView.FrmCompare
        Try
            ' The text viewer in the compare window shows the file's content, hello.
            Assert.Equal("hello", Shown(compare))
        Finally
            compare.Close()
        End Try
    End Sub

    ''' <summary>The text a viewer in the window shows.</summary>
    Private Shared Function Shown(ByVal c As Control) As String
        ' Searches depth first and returns the first non-empty TextBox text; a subtree without one
        ' yields Nothing, which VB compares equal to "", so it is skipped too, and the whole call
        ' returns Nothing if no TextBox has text.
        If TypeOf c Is TextBox Then Return c.Text
        Return c.Controls.Cast(Of Control).Select(Function(k) Shown(k)).FirstOrDefault(Function(t) t <> "")
    End Function

    <Fact>
    Public Sub CancellingTheFileDialogOfALocalImportOpensNoImport()
        Evvovo.FenmeNo.UIL.Folder.UilFolderCommFunc.OpenFolder("", "")
        Dim folders As Form = Application.OpenForms("FrmFolderManage")
        Try
            Dim answers As New Dictionary(Of String, Action(Of Form))
            ' The import settings dialog is confirmed with BtnOK, which leads on to the file
            ' dialog.
            answers("FrmImportSet") = Sub(d) ViewConfigReportTests.Click(d, "BtnOK")
            ' “打开”时没有文件名，对话框还在；再“取消”
            answers("DialogForm") = Sub(d)
                                        ' Open with no file name leaves the dialog up, then Cancel
                                        ' closes it.
                                        For Each button As String In {"Open", "Cancel"}
                                            ViewConfigReportTests.Click(d.Controls.OfType(Of Button).First(Function(b) b.Text = button), "")
                                        Next
                                    End Sub
            ' 右键根目录“本地文件导入”
            Dim seen As List(Of String) = ViewConfigReportTests.Answering(answers, Sub() folders.GetType.GetMethod("ImportFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(folders, {1}))
            ' Only the two answered forms are compared, and in this order: settings first, then
            ' the file dialog.
            Assert.Equal({"FrmImportSet", "DialogForm"}, seen.Where(Function(x) answers.ContainsKey(x)).ToArray())
            ' After the cancel no FrmImport may be open.
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is FrmImport)
        Finally
            folders.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AChosenDirectoryBecomesASubfolderHoldingItsFiles()
        Dim dir As String = Path.Combine(work, "D" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(dir)
        Dim name As String = "F" & Guid.NewGuid().ToString("N").Substring(0, 8)
        File.WriteAllText(Path.Combine(dir, name & ".txt"), "x")
        ' True is IsCreateFolder, so the chosen directory becomes a subfolder holding its file.
        Import(0, "drawing", "图纸", "doc", {dir}, True)
        Dim oid As String = IntegrationJobTests.Scalar($"select oid from drawing where EvvovoObjectId='{name}'")
        Dim folder As String = IntegrationJobTests.Scalar($"select containerid from pdmfolder where goodsoid='{oid}'")
        ' The drawing sits in a new folder, not root 1, and that folder bears the directory's
        ' name.
        Assert.NotEqual("1", folder)
        Assert.Equal(Path.GetFileName(dir), IntegrationJobTests.Scalar($"select folder_name from prdfolder where folder_id={folder}"))
    End Sub

    Private Function Dxf(ByVal top As String, ParamArray ByVal blocks()() As String) As String
        ' Each DXF line pair is a group code and a value; the file has one ENTITIES section.
        Dim g As New Text.StringBuilder("0" & vbLf & "SECTION" & vbLf & "2" & vbLf & "ENTITIES" & vbLf)
        For Each attrs As String() In blocks
            ' Each block is an INSERT whose group 66 value 1 says attributes follow, closed by
            ' SEQEND.
            g.Append("0" & vbLf & "INSERT" & vbLf & "66" & vbLf & "1" & vbLf)
            ' attrs holds tag-value pairs: attrs(i) is the tag written under group 2 and
            ' attrs(i+1) the value under group 1, so {"图号", top} gives an attribute 图号 = top; an
            ' odd length throws IndexOutOfRangeException.
            For i As Integer = 0 To attrs.Length - 1 Step 2
                g.Append($"0{vbLf}ATTRIB{vbLf}1{vbLf}{attrs(i + 1)}{vbLf}2{vbLf}{attrs(i)}{vbLf}")
            Next
            g.Append("0" & vbLf & "SEQEND" & vbLf)
        Next
        ' The file is named after the top code, so captures of different tests don't share a file.
        Dim file As String = Path.Combine(work, top & ".dxf")
        IO.File.WriteAllText(file, g.Append("0" & vbLf & "ENDSEC" & vbLf & "0" & vbLf & "EOF" & vbLf).ToString)
        Return file
    End Function

    <Fact>
    Public Sub CapturedDrawingBecomesDocumentPartsAndBom()
        Dim top As String = "C" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The first block is the top part and the second a child with quantity 4.
        Dim file As String = Dxf(top, {"图号", top, "名称", "支架", "零件类型", "通用零件"},
                                 {"图号", top & "-1", "名称", "螺钉", "数量", "4", "零件类型", "通用零件"})
        ' Type 1 is the capture import.
        Import(1, "drawing", "图纸", "doc", {file})
        Assert.Equal(top & ".dxf", IntegrationJobTests.Scalar($"select filename from drawing where EvvovoObjectId='{top}'"))
        Dim id As String = IntegrationJobTests.Scalar($"select id from partrevision where EvvovoObjectId='{top}'")
        ' The structure row under the top part carries the quantity 4 and points at 螺钉.
        Assert.Equal("4", IntegrationJobTests.Scalar($"select number from parttopart where superid='{id}'"))
        Assert.Equal("螺钉", IntegrationJobTests.Scalar($"select name from partrevision where id=(select subid from parttopart where superid='{id}')"))
        ' Exactly one part-document link is written for the top part.
        Assert.Equal("1", IntegrationJobTests.Scalar($"select count(*) from parttodoc where partid='{id}'"))
    End Sub

    <Fact>
    Public Sub CaptureOfADrawingItCannotReadIsLoggedAndImportsNothing()
        Dim file As String = Path.Combine(work, "bin.dwg")
        ' A .dwg file holding plain text, which the test expects the capture to reject.
        IO.File.WriteAllText(file, "AC1015 binary")
        ' Built directly rather than through Import, because only the log written when the window
        ' is shown is checked.
        Using frm As New FrmImport With {.ImportFile = {file}, .ImportType = 1, .ClsId = "document", .ClsName = "文档", .ClsType = "doc", .FolderId = 1}
            frm.Show()
            Dim log As ListViewItem = PartJobTests.Find(Of ListView)(frm, "LvInfo").Items(0)
            ' The first log line names DXF and is red, and no document rows are read.
            Assert.Contains("DXF", log.Text)
            Assert.Equal(Drawing.Color.Red, log.ForeColor)
            Assert.Equal(0, PartJobTests.Find(Of DataGridView)(frm, "DataGridViewDoc").RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub PartsOfAnExcelSheetLandInTheFolder()
        Dim code As String = "E" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim file As String = Path.Combine(work, "parts.xls")
        ' Builds the sheet through Excel automation: a header row of property names and one data
        ' row.
        Dim xls As New Microsoft.Office.Interop.Excel.Application
        Dim book As Microsoft.Office.Interop.Excel.Workbook = xls.Workbooks.Add
        Dim sheet As Microsoft.Office.Interop.Excel.Worksheet = CType(book.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
        Dim row()() As String = {New String() {"零件代号", "零件名称", "零件分类", "供应商", "重量", "价格"}, New String() {code, "机架", "通用零件", "甲厂", "3", "100"}}
        For r As Integer = 0 To 1
            For c As Integer = 0 To 5
                ' Excel cells are 1-based, hence r + 1 and c + 1.
                sheet.Cells(r + 1, c + 1) = row(r)(c)
            Next
        Next
        book.SaveAs(file)
        book.Close()
        ' Type 2 is the Excel property-sheet import into the partrevision class.
        Import(2, "partrevision", "零件", "partrevision", {file})
        ' Name and supplier are read in one query, joined by |.
        Assert.Equal("机架|甲厂", IntegrationJobTests.Scalar($"select name || '|' || supplier from partrevision where EvvovoObjectId='{code}'"))
        ' The part is linked to root folder 1.
        Assert.Equal("1", IntegrationJobTests.Scalar($"select containerid from pdmfolder where goodsoid=(select id from partrevision where EvvovoObjectId='{code}')"))
    End Sub

    <Fact>
    Public Sub AChosenHiddenDirectoryIsImportedAsTheFilesItHolds()
        ' a name starting with a dot: Mono gives the directory the Hidden flag beside Directory
        Dim dir As String = Path.Combine(work, ".D" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(dir)
        Dim name As String = "H" & Guid.NewGuid().ToString("N").Substring(0, 8)
        File.WriteAllText(Path.Combine(dir, name & ".txt"), "x")
        ' Without the folder flag only the drawing's file name is checked, not its folder.
        Import(0, "drawing", "图纸", "doc", {dir})
        Assert.Equal(name & ".txt", IntegrationJobTests.Scalar($"select filename from drawing where EvvovoObjectId='{name}'"))
    End Sub

    <Fact>
    Public Sub ClosingThePartPickerOfTheCodeMenuLeavesTheCapturedCodes()
        Dim top As String = "K" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim file As String = Dxf(top, {"图号", top, "名称", "支架", "零件类型", "通用零件"},
                                 {"图号", top & "-1", "名称", "螺钉", "数量", "4", "零件类型", "通用零件"})
        ' the picker the main window joins to the menu 编码
        Evvovo.FenmeNo.UIL.Common.UilCommFunc.delegateQueryFolder = AddressOf Evvovo.FenmeNo.UIL.Folder.UilFolderCommFunc.QueryFolder
        Using frm As New FrmImport With {.ImportFile = {file}, .ImportType = 1, .ClsId = "drawing", .ClsName = "图纸", .ClsType = "doc", .FolderId = 1}
            frm.Show()
            ' The part grid holding the captured codes.
            Dim parts As DataGridView = PartJobTests.Find(Of DataGridView)(frm, "DataGridViewPart")
            ' 选择框的 Load 先 DoEvents 再填目录树，树填好之前它的 FormClosing 会出错而关不掉：等填好再关
            Dim picker As Form = Nothing
            Dim closer As New Timer With {.Interval = 200}
            ' Closes the picker only once it is visible and its needDealListView member is set.
            AddHandler closer.Tick, Sub() If picker IsNot Nothing AndAlso picker.Visible AndAlso ProjectReportJobTests.Member(picker, "needDealListView") IsNot Nothing Then picker.Close()
            closer.Start()
            Dim seen As List(Of String)
            Try
                ' Records the FrmFolderManage the code menu opens, so the timer can close it.
                seen = ViewConfigReportTests.Answering(New Dictionary(Of String, Action(Of Form)) From {{"FrmFolderManage", Sub(d) picker = d}},
                                                       Sub() ViewConfigReportTests.Click(frm, "ToolStripMenuItemCode"))
            Finally
                ' Disposed in Finally so the timer stops even on failure.
                closer.Dispose()
            End Try
            Assert.Contains("FrmFolderManage", seen)
            ' After the picker closes, the grid keeps both captured codes in order; the new-row
            ' placeholder is skipped.
            Assert.Equal({top, top & "-1"}, parts.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ACapturedBomRowWithATextQuantityIsSkippedAndTheOtherRowsStay()
        Dim top As String = "Q" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The first child's quantity 4个 is not a number; the second child's 2 is.
        Dim file As String = Dxf(top, {"图号", top, "名称", "支架", "零件类型", "通用零件"},
                                 {"图号", top & "-1", "名称", "螺钉", "数量", "4个", "零件类型", "通用零件"},
                                 {"图号", top & "-2", "名称", "垫圈", "数量", "2", "零件类型", "通用零件"})
        Dim lines() As String = Import(1, "drawing", "图纸", "doc", {file})
        Dim id As String = IntegrationJobTests.Scalar($"select id from partrevision where EvvovoObjectId='{top}'")
        ' Only the second child becomes a structure row, with quantity 2 and name 垫圈.
        Assert.Equal("2", IntegrationJobTests.Scalar($"select number from parttopart where superid='{id}'"))
        Assert.Equal("垫圈", IntegrationJobTests.Scalar($"select name from partrevision where id=(select subid from parttopart where superid='{id}')"))
        ' The skipped row's code appears in the import log.
        Assert.Contains(lines, Function(l) l.Contains(top & "-1"))
    End Sub
End Class

Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

' Stand-ins from stubs/: a workbook written through the Excel stand-in reads back; comexp.exe
' compresses and expands as 073 Compress calls it; AxViewGwd reaches its stand-in viewer.
Public Class OfficeStubTests

    <Fact>
    Public Sub ExcelWorkbookWrittenReadsBack()
        Dim file As String = Path.Combine(Path.GetTempPath(), "stub" & Guid.NewGuid().ToString("N") & ".xls")
        Dim app As New Excel.Application
        Dim book As Excel._Workbook = app.Workbooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)
        Dim sheet As Excel._Worksheet = CType(book.Worksheets(1), Excel._Worksheet)
        sheet.Name = "list"
        sheet.Cells(1, 1) = "pdmend name"
        sheet.Cells(2, 2) = 42
        sheet.SaveAs(file)
        app.Quit()

        Dim again As New Excel.ApplicationClass
        Dim wb As Excel.Workbook = again.Workbooks.Open(file)
        Dim ws As Excel.Worksheet = CType(again.Sheets("LIST"), Excel.Worksheet)
        Assert.Equal("pdmend name", CType(ws.Cells(1, 1), Excel.Range).Text)
        Assert.Equal(42.0, CType(ws.Cells(2, 2), Excel.Range).Value)
        Assert.Equal(2, ws.UsedRange.Rows.Count)
        Dim hit As Excel.Range = ws.Cells.Find("pdmend*", , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False)
        Assert.Equal("$A$1", hit.Address())
        wb.Close()
        again.Quit()
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ComexpCompressExpandRoundTrip()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "cx" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim src As String = Path.Combine(dir, "a.txt")
        IO.File.WriteAllText(src, "drawing")
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "comexp.exe")
        Shell(exe & " n """ & dir & "/a.tmp"" """ & src & """", AppWinStyle.Hide, True, -1)
        Assert.True(IO.File.Exists(dir & "/a.tmp"))
        Shell(exe & " -o x """ & dir & "/a.tmp"" ""a.txt"" " & dir & "/out\", AppWinStyle.Hide, True, -1)
        Assert.Equal("drawing", IO.File.ReadAllText(dir & "/out/a.txt"))
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub AxViewGwdLoadsThroughStandIn()
        Dim file As String = Path.GetTempFileName()
        Dim ended As Integer = 0
        Dim gwd As New AxVIEWGWDLib.AxViewGwd
        AddHandler gwd.EndLoadFile, Sub(s, e) ended = e.isEnd
        gwd.SRC = file
        Assert.Equal(file, gwd.SRC)
        Assert.Equal(1, ended)
        Assert.True(gwd.TextSign("sa", "approver", 2.5))
        gwd.Dispose()
        IO.File.Delete(file)
    End Sub

End Class

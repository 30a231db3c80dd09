Imports System.Drawing
Imports System.IO
Imports Selleno.DraveLio.PLL.Product2

Public Class CatchItemTests

    <Fact>
    Public Sub CloneCopiesTablesButSharesBomLines()
        Dim item As New CatchItem()
        item.AttrValues("图号") = "A-001"
        Dim bom As New CatchBomItem()
        bom.Number = 2
        item.BomItems.Add(bom)
        Dim copy As CatchItem = item.Clone()
        copy.AttrValues("图号") = "B-002"
        Assert.Equal("A-001", item.AttrValues("图号"))
        Assert.Same(bom, copy.BomItems(0))
        Assert.NotEqual(item.Oid, copy.Oid)
        Assert.NotEqual(bom.Oid, bom.Clone().Oid)
        Assert.Equal(2D, bom.Clone().Number)
    End Sub

    ' A title block 500 x 200 whose left border is x=100 and bottom border y=0; anchor text "TITLE",
    ' and the cell of "DrawingNo" 200 x 50 at the block's left-bottom corner holds "A-001".
    <Fact>
    Public Sub Protel09TitleBlockIsReadFromItsCells()
        Dim path As String = IO.Path.GetTempFileName()
        Using w As New BinaryWriter(File.Create(path))
            For Each rec As String In {"|RECORD=13|LOCATION.X=100|LOCATION.Y=0|CORNER.X=100|CORNER.Y=200",
                                       "|RECORD=6|LOCATIONCOUNT=2|X1=0|Y1=0|X2=500|Y2=0",
                                       "|RECORD=4|LOCATION.X=400|LOCATION.Y=10|TEXT=TITLE",
                                       "|RECORD=4|LOCATION.X=150|LOCATION.Y=20|TEXT=A-001"}
                w.Write(rec.Length + 1)
                w.Write(System.Text.Encoding.ASCII.GetBytes(rec & vbNullChar))
            Next
        End Using
        Dim msg As String = Nothing
        Dim cells As New ArrayList From {New BasicProtel09API.ImpModItem With {.strName = "DrawingNo", .pRightTop = New Point(200, 50)}}
        ' Read twice with the same cells, as for a second drawing: the value is found in the same cell again.
        For Each reading As Integer In {1, 2}
            Dim values As Hashtable = New BasicProtel09API.ExtProtelTitleBlock().getTitleBolockParas(path, New Size(500, 200),
                New BasicProtel09API.ImpModItem With {.strName = "TITLE"}, cells, msg)
            Assert.Equal("success", msg)
            Assert.Equal("A-001", values("DrawingNo"))
        Next
    End Sub

    ' The same title block in a Protel 99 SE binary schematic: header, empty font table, part library and
    ' document parameters, then the sheet with two polylines and two labels.
    <Fact>
    Public Sub Protel99TitleBlockIsReadFromItsCells()
        Dim path As String = IO.Path.GetTempFileName()
        Using w As New BinaryWriter(File.Create(path))
            w.Write(System.Text.Encoding.ASCII.GetBytes("DProtel for Windows - Schematic Capture Binary File Version 1.2 - 2.0".PadRight(73, " "c)))
            w.Write(New Byte(16 + 16 + 24 - 1) {})
            For Each line As Integer() In {New Integer() {100, 0, 100, 200}, New Integer() {0, 0, 500, 0}}
                w.Write(CByte(6)) : w.Write(New Byte(6) {}) : w.Write(CShort(2))
                For Each v As Integer In line : w.Write(CUShort(v)) : Next
            Next
            For Each label As Object() In {New Object() {400, 10, "TITLE"}, New Object() {150, 20, "A-001"}}
                w.Write(CByte(4)) : w.Write(CUShort(label(0))) : w.Write(CUShort(label(1))) : w.Write(New Byte(7) {}) : w.Write(CStr(label(2)))
            Next
            w.Write(CByte(255))
        End Using
        Dim err As String = Nothing
        Dim item As CatchItem = New BasicProtel99API.ImpProtel99Sch().Process2D(path, New Size(500, 200),
            New BasicProtel99API.ImpModItem With {.strName = "TITLE"},
            New ArrayList From {New BasicProtel99API.ImpModItem With {.strName = "DrawingNo", .pRightTop = New Point(200, 50)}},
            Nothing, New ArrayList, "", "", err)
        Assert.Equal("success", err)
        Assert.Equal("A-001", item.AttrValues("DrawingNo"))
    End Sub

    ' A part in the schematic's library whose object list holds a type this reader does not know: the library is refused,
    ' and nothing after it is read from the wrong place.
    <Fact>
    Public Sub Protel99PartLibraryWithAnUnknownObjectIsRefused()
        Dim path As String = IO.Path.GetTempFileName()
        Using w As New BinaryWriter(File.Create(path))
            w.Write(System.Text.Encoding.ASCII.GetBytes("DProtel for Windows - Schematic Capture Binary File Version 1.2 - 2.0".PadRight(73, " "c)))
            w.Write(New Byte(1) {})
            w.Write(CShort(1)) : w.Write(CShort(0)) : w.Write(New Byte(15) {})
            w.Write(CShort(1)) : w.Write(New Byte(3) {}) : w.Write(CByte(99))
        End Using
        Dim err As String = Nothing
        Dim item As CatchItem = New BasicProtel99API.ImpProtel99Sch().Process2D(path, New Size(500, 200),
            New BasicProtel99API.ImpModItem With {.strName = "TITLE"}, New ArrayList, Nothing, New ArrayList, "", "", err)
        Assert.Null(item)
        Assert.Equal("文件格式错误：元件库格式不匹配", err)
    End Sub

End Class

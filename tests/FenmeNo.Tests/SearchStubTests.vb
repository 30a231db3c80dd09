Imports System.IO
Imports System.Text
Imports Evvovo.FenmeNo.BRL.Lucene.Net
Imports Evvovo.FenmeNo.BRL.IFilter

' Stand-ins from stubs/: the vendored Lucene 2.x API as 051 FullTxtSearchCommFunc calls it (over
' Lucene.Net 4.8), the IFilter text reader, and the AutoVue compare control of 049 FrmDocCompare.
Public Class SearchStubTests

    Private Shared Sub AddDoc(ByVal writer As Index.IndexWriter, ByVal partID As String, ByVal title As String, ByVal content As String)
        Dim doc As New Documents.Document()
        doc.Add(New Documents.Field("partid", partID, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
        doc.Add(New Documents.Field("title", title, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
        doc.Add(New Documents.Field("content", content, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
        doc.Add(New Documents.Field("ispart", "0", Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
        writer.AddDocument(doc)
    End Sub

    Private Shared Function Find(ByVal dir As String, ByVal text As String) As List(Of String)
        Dim searcher As New Search.IndexSearcher(dir, True)
        Dim qp As New QueryParsers.MultiFieldQueryParser(New String() {"partid", "title", "content"}, New Analysis.Standard.StandardAnalyzer())
        Dim hits As Search.Hits = searcher.Search(qp.Parse(text))
        Dim found As New List(Of String)
        For j As Integer = 0 To hits.Length() - 1
            found.Add(hits.Doc(j).Get("partid") & "&&&&" & hits.Doc(j).Get("ispart"))
        Next
        searcher.Close()
        Return found
    End Function

    <Fact>
    Public Sub LuceneIndexedDocumentsAreFoundAndAppendKeepsThem()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ix" & Guid.NewGuid().ToString("N"))
        Assert.False(Index.IndexReader.IndexExists(dir))

        Dim writer As New Index.IndexWriter(dir, New Analysis.Standard.StandardAnalyzer(), True)
        AddDoc(writer, "d1%%%%A-100", "a.txt", "齿轮箱装配图 gearbox housing")
        writer.Optimize()
        writer.Close()
        Assert.True(Index.IndexReader.IndexExists(dir))

        writer = New Index.IndexWriter(dir, New Analysis.Standard.StandardAnalyzer(), False)
        AddDoc(writer, "d2%%%%B-200", "b.txt", "电机零件清单 motor parts")
        writer.Optimize()
        writer.Close()

        Assert.Equal(New String() {"d1%%%%A-100&&&&0"}, Find(dir, "装配"))
        Assert.Equal(New String() {"d2%%%%B-200&&&&0"}, Find(dir, "Motor"))
        Assert.Empty(Find(dir, "零装"))
        Assert.Equal(2, Find(dir, "gearbox motor").Count)
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub FilterReaderReadsUtf8AndGb2312Text()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, Encoding.GetEncoding("gb2312").GetBytes("零件图 part"))
        Using r As TextReader = New FilterReader(file)
            Assert.Equal("零件图 part", r.ReadToEnd())
        End Using
        IO.File.WriteAllBytes(file, Encoding.UTF8.GetBytes("零件图 part"))
        Using r As TextReader = New FilterReader(file)
            Assert.Equal("零件图 part", r.ReadToEnd())
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AvCompareControlOpensInAFormWithTwoFiles()
        Using f As New Form()
            Dim cmp As New AxAVCOMPAREXLib.AxAvCompareX()
            CType(cmp, ComponentModel.ISupportInitialize).BeginInit()
            f.Controls.Add(cmp)
            CType(cmp, ComponentModel.ISupportInitialize).EndInit()
            f.Show()
            cmp.File1 = "a_v1.dwg"
            cmp.File2 = "a_v2.dwg"
            cmp.ZoomFit()
            Application.DoEvents()
            Assert.Equal("a_v2.dwg", cmp.File2)
            f.Close()
        End Using
    End Sub
End Class

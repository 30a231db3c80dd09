' Writes ListView report rows to Excel through Office interop, and exports the documents behind
' checked rows. OutputDocToExcel downloads a report's template into the work folder and passes it
' to RunExcel. RunExcel fills the first worksheet starting at a marker row, saves over the same
' file and then shows Excel. OutputDocument splits each checked item's Name on "__" and either
' downloads the files to a chosen folder or builds an array for signed output.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common

''' <summary>
''' 功能描述:报表的Excel输出(默认模板、按报表模板输出、多类报表的图文档输出)
''' </summary>
Friend Class ClsOffice

    ''' <summary>
    ''' 默认模板：首行为列表的列标题，其下逐行为数据
    ''' </summary>
    Public Shared Sub OutPutDefaultModel(ByVal fileName As String, ByVal lv As ListView)
        Dim msg As String = UilCommFunc.InputToExcel(fileName, lv)
        ' A non-empty return from InputToExcel is error text, raised here as an exception for the
        ' caller.
        If msg <> "" Then Throw New Exception(msg)
    End Sub

    ''' <summary>
    ''' 按报表模板输出：数据自模板中"pdmend"标记所在行起逐行写入(无标记时接在已用区域之后)，
    ''' 保存到本地模板文件并打开
    ''' </summary>
    Public Shared Sub RunExcel(ByVal lv As ListView, ByVal statusId As String, ByVal isContinuous As Boolean, ByVal reportFileName As String, ByVal objectId As String, ByVal reportFields As Collection, ByVal prdOrPart As String, ByVal prdInnercode As String, ByVal changeId As String)
        Dim xlsApp As New Excel.Application
        Dim xlsBook As Excel.Workbook = xlsApp.Workbooks.Open(reportFileName)
        Dim xlsSheet As Excel.Worksheet = xlsBook.Worksheets(1)
        Dim rowStart As Integer
        ' Searches row by row for a cell whose formula text contains "pdmend". For example, a
        ' marker in B5 makes rowStart 5 and blanks B5 so the marker does not appear in the output.
        Dim marker As Excel.Range = xlsSheet.Cells.Find("pdmend*", , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False)
        If marker Is Nothing Then
            ' With no marker, data follows the used rows. A used range of 4 rows starts the data
            ' at row 5.
            rowStart = xlsSheet.UsedRange.Rows.Count + 1
        Else
            rowStart = marker.Row
            xlsSheet.Cells(rowStart, marker.Column) = ""
        End If
        For i As Integer = 0 To lv.Items.Count - 1
            For j As Integer = 0 To lv.Items(i).SubItems.Count - 1
                ' Item i goes to row rowStart + i and sub-item j to column j + 1, so the item text
                ' (sub-item 0) lands in column A.
                xlsSheet.Cells(rowStart + i, j + 1) = lv.Items(i).SubItems(j).Text
            Next
        Next
        xlsBook.SaveAs(reportFileName)
        xlsApp.Visible = True
    End Sub

    ''' <summary>
    ''' 图纸目录：下载报表的模板到工作目录，再按模板输出
    ''' </summary>
    Public Shared Sub OutputDocToExcel(ByVal lv As ListView, ByVal dlg As OpenFileDialog, ByVal objectId As String, ByVal statusId As String, ByVal reportFields As Collection, ByVal prdOrPart As String, ByVal reportId As String, ByVal innerCode As String)
        Dim localFile As String = ""
        ' On failure, the local name produced by the download is appended to the message and
        ' nothing is written.
        If Not FileLoadFromDB.File_DownLoadFromDB(ReportParameter.ReportBrl.GetReportDotFileName(reportId), localFile, Define.g_PdmSystem.WorkFolder, "1") Then
            MsgBox(ResourceComm.GetResourceInfo("M_dwreptemfail") & localFile, MsgBoxStyle.Information)
            Exit Sub
        End If
        RunExcel(lv, statusId, True, localFile, objectId, reportFields, prdOrPart, innerCode, "")
    End Sub

    ''' <summary>
    ''' 多类报表中勾选行的图文档：不签名(1)时下载到选定目录，手写(2)、打印(3)、混合(4)时签名输出。
    ''' 行名为"类型名__类型__文档ID__版本__序号"(GetReportData的末字段加序号)
    ''' </summary>
    Public Shared Sub OutputDocument(ByVal lv As ListView, ByVal signedType As Integer)
        Dim docs As New List(Of String())
        For Each item As ListViewItem In lv.CheckedItems
            docs.Add(Split(item.Name, "__"))
        Next
        If docs.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_selexportimg"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If signedType = 1 Then
            Dim downPath As String = UilCommFunc.GetDownLoadDir(0, ResourceComm.GetResourceInfo("M_selfilepath"))
            If downPath = "" Then Exit Sub
            For Each doc As String() In docs
                DownAllFileToLocal(doc(2), doc(3), False, False, "", downPath, False, False, doc(1))
            Next
            MsgBox(ResourceComm.GetResourceInfo("M_exportComplete"), MsgBoxStyle.Information)
        Else
            ' Both dimensions are used from 1, and index 0 stays empty. Rows 1 to 5 hold the
            ' document id (field 2), version (field 3), type (field 1) and the two comma-separated
            ' parts returned by GetEvvovoObjectId.
            Dim docValue(5, docs.Count) As String
            For i As Integer = 1 To docs.Count
                docValue(1, i) = docs(i - 1)(2)
                docValue(2, i) = docs(i - 1)(3)
                docValue(3, i) = docs(i - 1)(1)
                Dim key() As String = Split(GetEvvovoObjectId(docValue(1, i)), ",")
                docValue(4, i) = key(0)
                docValue(5, i) = key(1)
            Next
            ' Signature types 2 to 4 are passed on as 1 to 3.
            FileSignature.PrintDocSign(docValue, signedType - 1)
        End If
    End Sub
End Class

' Exports and follow-up actions for the import form: it writes the message list to a text log,
' opens a part-structure window over the part grid, exports the document and part grids to a new
' Excel workbook, and removes stored sub-part links that the part grid no longer lists. Two
' buttons share OutPutExcel and pass a flag that chooses the sheet layout. DeleteSubPart reads the
' part grid's cell tags, where cell 0 holds a part id and cell 1 holds its top parent id.
Imports System.Text
Imports System.IO

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.RightClass

Partial Public Class FrmImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public Delegate Sub RefreshUser()
    Private Structure SubPartUpdate
        Dim subID As String
        Dim isUpdate As Boolean
    End Structure

    '列出需要删除的子零件
    Private Sub DeleteSubPart(ByVal superId As String, ByVal superVer As Int32, ByVal index As Int32)
        Dim blnExists As Boolean
        Dim i, j As Int32
        Dim strSql, strSubId As String

        strSql = ""
        Dim sub_part_Coll As Collection = PartCommFunc.GetPartSub(superId, superVer, Define.g_View.CurViewValue)
        For i = 1 To sub_part_Coll.Count
            blnExists = False
            ' Rows before index are never searched, so the caller decides where this parent's rows
            ' begin.
            For j = index To DataGridViewPart.RowCount - 1
                If (DataGridViewPart.Rows(j).Cells(1).Tag Is Nothing) Then
                    blnExists = False
                ElseIf (Not DataGridViewPart.Rows(j).Cells(1).Tag.ToString = superId) Then '超级父零件不一样则退出
                    blnExists = False
                Else
                    If DataGridViewPart.Rows(j).Cells(0).Tag.ToString = sub_part_Coll(i).ToString Then
                        blnExists = True
                        Exit For
                    End If
                End If
            Next
            If (Not blnExists) Then
                strSql = strSql & "," & "'" & sub_part_Coll(i).ToString & "'"
            End If
        Next

        ' An empty list means every sub-part was found, or none was stored, so no delete call is
        ' made.
        If Not strSql = "" Then
            ' Drops the leading comma added before the first id.
            strSql = Mid(strSql, 2)
            PartCommFunc.DeletePartSub(superId, superVer, strSql, Define.g_View.CurViewValue)
        End If
    End Sub

    ''' <summary>
    ''' An empty message list stops the export. Otherwise each item's text becomes one line of a
    ''' file in the work folder, and the user is offered to open the file.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        If LvInfo.Items.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_IfmN"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim i As Int32
        Dim strFileName As String

        Dim fileSW As System.IO.StreamWriter
        strFileName = Define.g_PdmSystem.WorkFolder & ResourceComm.GetResourceInfo("M_ILog") & ".txt"
        ' False overwrites any earlier log, and the text is written in GB2312.
        fileSW = My.Computer.FileSystem.OpenTextFileWriter(strFileName, False, System.Text.Encoding.GetEncoding("gb2312"))
        For i = 0 To LvInfo.Items.Count - 1
            fileSW.WriteLine(LvInfo.Items(i).Text)
        Next
        fileSW.Close()

        If MsgBox(ResourceComm.GetResourceInfo("M_IfmSvIs") & strFileName & ResourceComm.GetResourceInfo("M_CkNow"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' A null verb asks the shell for the file's default action, and 1 shows the window
            ' normally.
            PDMDeclare.ShellExecute(Me.Handle.ToInt32(), vbNullString, strFileName, vbNullString, vbNullString, 1)
        End If

    End Sub

    Private Sub cmdStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStructure.Click
        Dim f As New FrmPartStructure()
        ' Hands over the grid's row collection itself, so the window reads the rows the grid
        ' currently holds.
        f.PartRows = DataGridViewPart.Rows
        f.Show()
    End Sub

    Private Sub ButtonExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExportExcelSeparate.Click
        OutPutExcel(True)
    End Sub


    Private Sub ButtonExportExcelFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExportExcelFix.Click
        OutPutExcel(False)
    End Sub

    ''' <summary>
    ''' isSeparate True writes one document header, all document rows, a blank row, then the part
    ''' header and all part rows. False writes, for each document row, a document header, that row,
    ''' a part header and only the part rows that belong to it.
    ''' </summary>
    Private Sub OutPutExcel(ByVal isSeparate As Boolean)
        Dim strFilePath As String
        Dim i, j As Int32
        Dim xlRowIndex As Int32
        Dim partCol As New Collection
        Try
            ' An empty document grid stops the export even when parts are listed.
            If DataGridViewDoc.RowCount = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_NExp"), MsgBoxStyle.Information)
                Exit Sub
            End If

            strFilePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_ExtraRltExp"), ResourceComm.GetResourceInfo("M_ExtraRltExpF"), ResourceComm.GetResourceInfo("M_FExcel"))
            ' An empty path ends the export before Excel is started.
            If strFilePath = "" Then Exit Sub

            Dim objAppl As New Excel.Application
            objAppl.Visible = True '显示EXCEL 
            Dim objBooks As Excel.Workbooks = objAppl.Workbooks
            Dim objBook As Excel._Workbook
            objBook = objBooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)
            Dim objSheets As Excel.Sheets = objBook.Worksheets
            Dim objSheet As Excel._Worksheet
            objSheet = CType(objSheets.Item(1), Excel._Worksheet)
            If isSeparate = True Then
                '文档分开 
                '文档
                For j = 0 To Me.DataGridViewDoc.ColumnCount - 1
                    objSheet.Cells(1, j + 1) = DataGridViewDoc.Columns(j).HeaderText
                Next j
                ' Excel rows and columns start at 1, so row 1 holds headers and grid column j goes
                ' to Excel column j + 1.
                xlRowIndex = 2
                For i = 0 To DataGridViewDoc.RowCount - 1
                    For j = 0 To DataGridViewDoc.ColumnCount - 1
                        objSheet.Cells(xlRowIndex, j + 1) = DataGridViewDoc.Rows(i).Cells(j).Value
                    Next
                    xlRowIndex += 1
                Next
                ' Leaves one empty row between the document block and the part block.
                xlRowIndex += 1
                '零件
                For i = 0 To DataGridViewPart.ColumnCount - 1
                    objSheet.Cells(xlRowIndex, i + 1) = DataGridViewPart.Columns(i).HeaderText
                Next i
                xlRowIndex += 1
                For i = 0 To DataGridViewPart.RowCount - 1
                    For j = 0 To DataGridViewPart.ColumnCount - 1
                        objSheet.Cells(xlRowIndex, j + 1) = DataGridViewPart.Rows(i).Cells(j).Value
                    Next
                    xlRowIndex += 1
                Next
            Else
                '文档零件对应 
                xlRowIndex = 0
                '文档
                For i = 0 To Me.DataGridViewDoc.RowCount - 1
                    xlRowIndex += 1
                    '列名 
                    For j = 0 To DataGridViewDoc.ColumnCount - 1
                        objSheet.Cells(xlRowIndex, j + 1) = DataGridViewDoc.Columns(j).HeaderText
                    Next
                    xlRowIndex += 1
                    '文档数据 
                    For j = 0 To DataGridViewDoc.ColumnCount - 1
                        objSheet.Cells(xlRowIndex, j + 1) = DataGridViewDoc.Rows(i).Cells(j).Value
                    Next
                    xlRowIndex += 1
                    '零件列名 
                    For j = 0 To DataGridViewPart.ColumnCount - 1
                        objSheet.Cells(xlRowIndex, j + 1) = DataGridViewPart.Columns(j).HeaderText
                    Next
                    xlRowIndex += 1
                    '零件数据 
                    For j = 0 To DataGridViewPart.Rows.Count - 1
                        Dim strTmp As String
                        Dim strTmp1 As String
                        strTmp = DataGridViewPart.Rows(j).Tag.ToString
                        ' The row Tag is read as "number_version<$$>…", so "P100_2<$$>x" gives
                        ' "P100_2", then number "P100" and version "2". A Tag without the marker
                        ' makes Substring throw, which the Catch reports.
                        strTmp1 = strTmp.Substring(0, strTmp.IndexOf("<$$>"))
                        Dim partArr() As String = strTmp1.Split("_"c)
                        Dim partNumber As String = CStr(partArr(0))
                        Dim partVersion As String = CStr(partArr(1))
                        ' A part row is written only when its number equals the document row's
                        ' cell 0 tag.
                        If CStr(DataGridViewDoc.Rows(i).Cells(0).Tag) = partNumber Then
                            For k As Int32 = 0 To Me.DataGridViewPart.ColumnCount - 1
                                objSheet.Cells(xlRowIndex, k + 1) = DataGridViewPart.Rows(j).Cells(k).Value
                            Next
                            xlRowIndex += 1
                        End If
                    Next
                Next
            End If

            ' Saves the sheet to the chosen path, then opens the saved file in the same visible
            ' Excel instance.
            objSheet.SaveAs(strFilePath)
            objAppl.Workbooks.Open(strFilePath)
        Catch ex As Exception
            ' Every error during the export, including Excel errors, is shown as a message box,
            ' and the Excel instance stays open.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally

        End Try
    End Sub

  
End Class

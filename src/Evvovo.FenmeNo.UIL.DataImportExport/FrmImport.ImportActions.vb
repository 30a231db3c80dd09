' Imports documents, parts and other objects into the database from a worksheet or from files,
' logging progress in LvInfo. For Excel imports, ReadExcel runs first: it fills DataGridViewDoc
' from the first worksheet and enables cmdImport only after a successful read. The cmdImport
' handler then branches on ImportType to ImportLocalFiles, ImportCatchFiles or ImportExcel. Form
' fields carry state between these steps: ClsType and ClsId decide how rows are stored, colFolder
' and colFolderId map relative folder paths to folder IDs, and FolderId is the target folder. That
' folder is refreshed through the UilCommFunc delegates once a save reports success.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.UIL.Common

Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Partial Public Class FrmImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "导入导出文档"

#Region " 从EXCEL读取文档信息 "
    ''' <summary>
    ''' 将Excel中的数据读入，放到datagridview中
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadExcel()
        '用ImportFile数组的第一个参数作为Excel文件的路径
        Dim FilePath As String = ImportFile(0)
        ' Earlier rows are cleared before the file is opened, so they are gone even if the read
        ' then fails.
        Me.DataGridViewDoc.Rows.Clear()
        Me.Cursor = Cursors.WaitCursor

        Dim excelApp As New Excel.Application
        Dim excelBk As Excel.Workbook = Nothing
        Try
            excelBk = excelApp.Workbooks.Open(Trim(FilePath)) '打开指定路径的Excel文件
            Dim excelSheet As Excel.Worksheet '显示工作表
            excelSheet = excelBk.Worksheets.Item(1)

            Dim hasSheetProtected As Boolean '工作表是否作了保护
            Dim numRowsInSheet As Integer
            ' A protected sheet is unprotected without a password before it is read, and the flag
            ' records that this happened.
            If excelSheet.ProtectContents Then
                excelSheet.Unprotect()
                hasSheetProtected = True
            End If
            ' Row 1 is treated as a header and is not counted. For example, 11 used rows give 10
            ' data rows, read from sheet rows 2 to 11.
            numRowsInSheet = excelSheet.UsedRange().Rows.Count() - 1 '获取实际的行数
            ' On an empty sheet, Excel is closed and the user is told, and cmdImport keeps its
            ' current state.
            If numRowsInSheet < 1 Then '没有数据
                excelSheet = Nothing
                excelBk.Close()
                excelApp.Quit()
                MsgBox(ResourceComm.GetResourceInfo("C_ExcelNoD"), MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The range has as many columns as the grid, so each sheet column maps by position to
            ' the grid column with the same index.
            Dim xlRange = excelSheet.Range(excelSheet.Cells.Item(2, 1), excelSheet.Cells.Item(numRowsInSheet + 1, Me.DataGridViewDoc.ColumnCount))


            ' Range.Value returns a 1-based two-dimensional array, which is why GetValue is called
            ' with i and j starting at 1.
            Dim aryContent As Array = xlRange.Value
            ' The rows are built first in an array of numRowsInSheet elements and added in one
            ' AddRange call.
            Dim dgr_new(numRowsInSheet - 1) As DataGridViewRow
            Dim i, j As Integer
            Dim drow As DataGridViewRow
            For i = 1 To numRowsInSheet
                dgr_new(i - 1) = New DataGridViewRow
                dgr_new(i - 1).CreateCells(DataGridViewDoc)
                dgr_new(i - 1).HeaderCell.Value = CStr(i)
                For j = 1 To Me.DataGridViewDoc.ColumnCount '这个个数一定要跟上面定义数组个数一样，否则就超界了
                    ' Trim turns an empty cell into an empty string, so the blank checks below and
                    ' in CheckValidity see "" rather than Nothing.
                    dgr_new(i - 1).Cells(j - 1).Value = Trim(CStr(aryContent.GetValue(i, j)))
                Next
                ' For documents and part revisions, the first cell's Tag receives a code, while
                ' its visible value comes from the sheet.
                If ClsType = "doc" Then
                    dgr_new(i - 1).Cells(0).Tag = OrdinalCode.GetCode("2")
                ElseIf ClsType = "partrevision" Then
                    dgr_new(i - 1).Cells(0).Tag = OrdinalCode.GetCode("1")
                End If
                ' Part-structure and "psn" rows always keep the first-column value from the sheet.
                ' For the other types, partIdSet "2" overwrites every first cell with a generated
                ' code, and "3" fills only the blank ones.
                If (ClsType <> "parttopart" And ClsType <> "psn") Then
                    If partIdSet = "2" Then
                        dgr_new(i - 1).Cells(0).Value = OrdinalCode.GetCode("3")
                    ElseIf partIdSet = "3" Then
                        If CStr(dgr_new(i - 1).Cells(0).Value) = "" Then
                            dgr_new(i - 1).Cells(0).Value = OrdinalCode.GetCode("3")
                        End If
                    End If
                End If
            Next
            DataGridViewDoc.Rows.AddRange(dgr_new)

            ' Excel is closed before the SetOnlyValue pass, so that pass only reads and edits grid
            ' rows.
            excelSheet = Nothing
            excelBk.Close()
            excelApp.Quit()
            excelApp = Nothing
            '如果需要按编码生成规则生成编号
            For Each drow In Me.DataGridViewDoc.Rows
                If ClsType = "doc" Then
                    Call SetOnlyValue("2", ClsId, drow)
                End If
            Next
            Me.Cursor = Cursors.Default
            cmdImport.Enabled = True
        Catch ex As Exception
            ' On any failure the workbook is closed without saving, which discards the Unprotect.
            ' The exception is then rethrown to the caller.
            If excelApp IsNot Nothing Then
                If excelBk IsNot Nothing Then excelBk.Close(False)
                excelApp.Quit()
            End If
            Me.Cursor = Cursors.Default
            Throw
        End Try
    End Sub
#End Region
#Region " cmdExit_Click "
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
#End Region

#Region " cmdImport_Click "
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' Only DataGridViewDoc is checked, so an empty document grid blocks every import type.
        If Me.DataGridViewDoc.RowCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImpDNSlctF"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Me.Cursor = Cursors.Default
        Dim frmProgress As TaskProgress = New TaskProgress
        Try
            frmProgress.title = ResourceComm.GetResourceInfo("M_ImpingPW")
            frmProgress.BeginProgress()
            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_ImpStrt"))
            LvInfo.Refresh()
            ' Exceptions from any branch end up in the message box below. Finally closes the
            ' progress window on success and on failure.
            Select Case ImportType
                Case ImportFileTypeEmum.LocalFiles
                    ImportLocalFiles()
                Case ImportFileTypeEmum.CatchFiles
                    ImportCatchFiles()
                Case ImportFileTypeEmum.Excel
                    ImportExcel()
            End Select

            ' A blank line separates this run's messages from the end marker.
            LvInfo.Items.Add("")
            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_ImpEnd"))
            LvInfo.Refresh()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            frmProgress.EndProgress()
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region " 导入本地文件 "

    Private Sub ImportLocalFiles()
        ' Subfolders are created before documents are written, so documents can be placed into
        ' them.
        If IsCreateFolder Then
            CreateSubFolder()
        End If

        '导入文档
        Dim done As Boolean = DocToDb()
        If done Then '刷新文档窗口
            If Not (UilCommFunc.delegateRefreshFolder Is Nothing) Then
                UilCommFunc.delegateRefreshFolder.Invoke(FolderId)
            End If
            ' The folder tree is refreshed only when subfolders were collected.
            If (colFolder.Count > 0 AndAlso Not (UilCommFunc.delegateRefreshFolderTree Is Nothing)) Then
                UilCommFunc.delegateRefreshFolderTree.Invoke(FolderId)
            End If
        End If
    End Sub

#End Region

#Region " 创建子目录 "

    Private Sub CreateSubFolder()
        Dim newFolderId As Integer
        Dim foldername As String
        Dim pathname As String
        Dim parentFolderId As Integer
        Dim str As String

        ' Each parent must appear in colFolder before its children, because its ID is added to
        ' colFolderId only after it has been processed. For example, for "A\B\C" the parent key is
        ' "A\B" and the new name is "C". A parent that is not found falls back to FolderId.
        For Each str In colFolder
            '把str的最后一级去掉，再去colFolderId中查找父目录的ID，这样目录才能多级创建，而不是始终在第一层创建
            pathname = str.Substring(0, Replace(str, "/", "\").LastIndexOf("\"))
            If colFolderId.Contains(pathname) Then
                parentFolderId = CInt(colFolderId(pathname))
            Else
                parentFolderId = FolderId
            End If

            '这里获取文件名的时候一定要用LastIndexOf，用IndexOf时遇到中文浮点数之类文件的时候会报错。
            foldername = str.Substring(Replace(str, "/", "\").LastIndexOf("\") + 1)
            LvInfo.Items.Add("")
            ' An existing folder is logged in red and not created again. Either way, the ID held
            ' in newFolderId is then registered under str.
            If pdmFolder.IsFolderExist(parentFolderId, foldername, newFolderId) Then
                LvInfo.Items.Add(ResourceComm.GetResourceInfo("d") + " 【" + foldername + "】 " + ResourceComm.GetResourceInfo("M_HadNOp"))
                LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                LvInfo.Refresh()
            Else
                newFolderId = pdmFolder.CreateFolder(foldername, parentFolderId, 0, "")
                LvInfo.Items.Add(ResourceComm.GetResourceInfo("C_create") + ResourceComm.GetResourceInfo("d") + " 【" + foldername + "】 " + ResourceComm.GetResourceInfo("C_complete"))
                LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                LvInfo.Refresh()
            End If
            ' The key is the full relative path str, so later child paths can look up this folder
            ' as their parent.
            colFolderId.Add(newFolderId, str, Nothing, Nothing)
        Next
    End Sub

#End Region

#Region " 另存 "

    Private Sub ImportCatchFiles()
        ' Both checks run before anything is written, and either one stops the import.
        If Not (CheckValidity()) Then Exit Sub
        If Not (CleanUp()) Then Exit Sub

        Dim done As Boolean
        ' Part attachments skip the document step and count as success. Otherwise done stays False
        ' unless IsCreateDoc is set and DocToDb succeeds.
        If Not (isPartAttachment) Then
            If IsCreateDoc Then '只有定义了要创建文档（原来的导入功能里，只有勾选了红框框中的选项才会设置IsCreateDoc为TRUE）
                done = DocToDb()
            End If
        Else
            done = True
        End If

        If Define.g_FunctionConfig.HasPart Then '有零部件，需要处理零件BOM
            ' The parts BOM is written when documents succeeded, or when no documents were
            ' requested. If IsCreateDoc is set and DocToDb fails, the BOM is skipped.
            If (done Or Not (IsCreateDoc)) Then
                done = PartBomToDb()
            End If
        End If
        If done Then
            If Not (UilCommFunc.delegateRefreshFolder Is Nothing) Then
                UilCommFunc.delegateRefreshFolder.Invoke(FolderId)
            End If
            If (colFolder.Count > 0 AndAlso Not (UilCommFunc.delegateRefreshFolderTree Is Nothing)) Then
                UilCommFunc.delegateRefreshFolderTree.Invoke(FolderId)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 采集导入前检查：文档和零件每行都须有代号
    ''' </summary>
    Private Function CheckValidity() As Boolean
        ' Both grids are checked. The uncommitted new-row placeholder is skipped, and the first
        ' row with a blank first cell is reported with its 1-based number, which ends the check.
        For Each grid As DataGridView In New DataGridView() {DataGridViewDoc, DataGridViewPart}
            For Each drow As DataGridViewRow In grid.Rows
                If Not drow.IsNewRow AndAlso CStr(drow.Cells(0).Value) = "" Then
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (drow.Index + 1) & "  " & ResourceComm.GetResourceInfo("M_LNullNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Refresh()
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' 采集导入前整理：提交表格中正在编辑的单元格
    ''' </summary>
    Private Function CleanUp() As Boolean
        ' And rather than AndAlso makes EndEdit run on both grids even when the first call fails.
        Return DataGridViewDoc.EndEdit() And DataGridViewPart.EndEdit()
    End Function

#End Region

#Region " 导入Excel属性表 "

    ''' <summary>
    ''' FrmImport.ImportType：0 本地文件，1 采集文件，2 Excel属性表
    ''' </summary>
    Public Enum ImportFileTypeEmum
        ''' <summary>
        ''' These values must match what ImportType holds.
        ''' </summary>
        LocalFiles = 0
        CatchFiles = 1
        Excel = 2
    End Enum

    ''' <summary>
    ''' 把ReadExcel读入表格的行按类别存入数据库：文档、零件、零件结构、人员或其他对象
    ''' </summary>
    Private Sub ImportExcel()
        Dim done As Boolean
        ' EndEdit commits the cell being edited so its value is saved.
        DataGridViewDoc.EndEdit()
        Select Case ClsType
            Case "doc"
                done = DocToDb()
            Case "partrevision"
                done = PartToDb()
            Case "parttopart"
                done = BomToDb()
            ' Every other ClsType, including "psn", goes through ObjToDb with ClsId.
            Case Else
                done = ObjToDb(ClsId)
        End Select
        If Not done Then Exit Sub
        ' When ClsType is "psn" but no user-refresh delegate is set, the folder refresh runs
        ' instead.
        If ClsType = "psn" And Not (delegateRefreshUser Is Nothing) Then
            delegateRefreshUser.Invoke()
        ElseIf Not (UilCommFunc.delegateRefreshFolder Is Nothing) Then
            UilCommFunc.delegateRefreshFolder.Invoke(FolderId)
        End If
    End Sub

#End Region

#End Region

#Region " Windows 窗体设计器生成的代码 "

#End Region

End Class

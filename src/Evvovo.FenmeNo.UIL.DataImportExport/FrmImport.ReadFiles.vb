' Partial form code that fills the import grids when the form opens, according to ImportType. Type
' 0 lists local files with a computed document id, type 1 runs each file through an extraction
' step and logs the outcome, and type 2 goes to the Excel reader. FrmImport_Load must read the
' user options and dictionary rules first, then call ReadData. ReadData builds a grid's columns
' before its rows, because rows are created from the grid's column set. The counter fields set in
' ReadLocalFiles are shared with GetDataGridViewRow, which advances them once per row.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Counter
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Common
Imports System.Runtime.InteropServices

Partial Public Class FrmImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region " 与调用窗体的全局信息 "

    '文件
    '导入类型 0:本地文件;  1:抓取文件信息;   2:Excel。
    '导入文档的类型id。
    '导入文档的类型名
    '编码配置

#End Region

#Region " 全局变量 "

    ''用户选项 '零件的"+"和"-"配置值

#End Region

#Region " 初始化 "

    ''' <summary>
    ''' Reads the part-related user options and the part type character rules, chooses the panel
    ''' layout, then loads the data. It computes isPartAttachment only after ReadData has run.
    ''' </summary>
    Private Sub FrmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitText()
        partIdSet = BrlCommFunc.GetUserOption("system", "system", "PartIdSet")
        partPropSet = BrlCommFunc.GetUserOption("system", "system", "PartPropSet")

        partTypeUpdateSet = BrlCommFunc.GetUserOption("system", "system", "PartTypeUpdateSet")

        ' Both panels are used only when parts are enabled and the import type is 1; this branch
        ' also shows the structure and export buttons and reads the part type option.
        If Define.g_FunctionConfig.HasPart And ImportType = 1 Then
            GroupBox1.Text = ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_ImpList")
            GroupBox2.Text = ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_ImpList")
            cmdStructure.Visible = True
            ButtonExportExcelFix.Visible = True
            ButtonExportExcelSeparate.Visible = True
            partTypeSet = BrlCommFunc.GetUserOption("system", "system", "CatchPartTypeSet")
        Else
            ' Otherwise the second panel is collapsed: the splitter is pushed to the full height
            ' and fixed, so only the document list shows, and the first group box is retitled with
            ' the class name.
            Me.SplitContainer3.SplitterWidth = 1
            Me.SplitContainer3.SplitterDistance = SplitContainer3.Height
            Me.SplitContainer3.IsSplitterFixed = True
            GroupBox1.Text = Me.ClsName & ResourceComm.GetResourceInfo("C_ImpList")
        End If

        ' The first and second character rules come from the PartTypeCharacter dictionary.
        Dim PartTypeCharacter As New DELDictionary("PartTypeCharacter")
        firstCharacter = PartTypeCharacter.GetPdmDictionaryRule("FirstCharacter")
        secondCharacter = PartTypeCharacter.GetPdmDictionaryRule("SecondCharacter")


        ' Called once with no argument for parts and once with ClsId for documents.
        allPartOnlyProp = BrlCommFunc.GetAllOnlyProp()
        allDocOnlyProp = BrlCommFunc.GetAllOnlyProp(Me.ClsId)

        ReadData()
        isPartAttachment = Define.g_DocType.IsPartAttachment(Me.ClsId, True)
    End Sub

    ''' <summary>
    ''' 初始化窗体文本。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitText()
        ' These group box captions are the defaults; FrmImport_Load overrides GroupBox1 afterwards
        ' when the second panel is collapsed.
        GroupBox1.Text = ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_ImpList")
        GroupBox2.Text = ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_ImpList")

        ColumnHeader1.Text = ResourceComm.GetResourceInfo("C_Reminder")

        cmdStructure.Text = ResourceComm.GetResourceInfo("C_CheckS")
        cmdExport.Text = ResourceComm.GetResourceInfo("M_Export") & ResourceComm.GetResourceInfo("C_Reminder")
        cmdExit.Text = ResourceComm.GetResourceInfo("C_close")
        cmdImport.Text = ResourceComm.GetResourceInfo("C_ImpD")
        Me.ToolStripMenuItemCode.Text = ResourceComm.GetResourceInfo("C_Code")
        ButtonExportExcelSeparate.Text = ResourceComm.GetResourceInfo("C_ExpRltD")

        ButtonExportExcelFix.Text = ResourceComm.GetResourceInfo("C_ExpRltH")

        Me.Text = ResourceComm.GetResourceInfo("C_DataImport")


    End Sub

    ''' <summary>
    ''' Shows the wait cursor while loading. An ImportType other than 0, 1 or 2 adds no columns and
    ''' no rows.
    ''' </summary>
    Public Sub ReadData()
        Me.Cursor = Cursors.WaitCursor
        Select Case ImportType
            Case 0
                InitDataGridForLocal()
                ReadLocalFiles()
            Case 1
                InitDataGridForCatch()
                ReadCatchFiles()
            Case 2
                InitDataGridForExcel()
                ReadExcel()
        End Select
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' 为datagridview增加相关的列。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitDataGridForLocal()
        ' The widths below are set by index, so this column order is relied on: 0 id, 1 name, 2
        ' full path.
        DataGridViewDoc.Columns.Add("EvvovoObjectId", ResourceComm.GetResourceInfo("C_imgdocumentid"))
        DataGridViewDoc.Columns.Add("name", ResourceComm.GetResourceInfo("C_TName"))
        DataGridViewDoc.Columns(1).Width = 150
        ' This column's name and header are the same resource text.
        DataGridViewDoc.Columns.Add(ResourceComm.GetResourceInfo("C_corrimgdoc"), ResourceComm.GetResourceInfo("C_corrimgdoc"))
        DataGridViewDoc.Columns(2).Width = 500
        DataGridViewDoc.RowHeadersWidth = 52
    End Sub

    ''' <summary>
    '''  客户端导入时文件的读入过程。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadLocalFiles()
        Dim i As Integer
        Dim Count As Integer
        Dim sFile As String
        Dim rows() As DataGridViewRow
        Dim counterID As String
        Dim maxDocID As String

        ' In mode "1" ids come from a counter. counterLength is the digit width of CounterMax, and
        ' counterMax starts one above the current document maximum for the prefix.
        If IDCreateMode = "1" Then
            counterID = Define.g_DocType.GetCounterID(ClsId)
            counterPrefix = CounterCommFunc.GetCounterType(counterID)("CounterPrefix")
            maxDocID = CounterCommFunc.GetCounterType(counterID)("CounterMax")
            counterLength = maxDocID.Length

            counterMax = CInt(CounterCommFunc.GetDocMax(counterPrefix, maxDocID)) + 1
        End If

        For i = 0 To ImportFile.Length - 1
            sFile = ImportFile(i)
            ' Each entry in ImportFile can be a file or a folder; the directory attribute bit
            ' decides.
            Dim isFolder As Boolean = (FileSystem.GetAttr(sFile) And FileAttribute.Directory) = FileAttribute.Directory
            ' A chosen folder brings every file below it, a chosen file brings itself.
            Dim files As IEnumerable(Of String) = {sFile}
            If isFolder Then files = My.Computer.FileSystem.GetFiles(sFile, FileIO.SearchOption.SearchAllSubDirectories)
            Dim fileItem As String

            For Each fileItem In files
                ' With security enabled, an encrypted file is reported and skipped, so it gets no
                ' row and uses up no counter number.
                If Define.g_FunctionConfig.HasSecurity Then
                    Dim objPolicyServer As New PolicyServer
                    If objPolicyServer.FileIsEncrypt(fileItem) = 1 Then
                        MsgBox(ResourceComm.GetResourceInfo("M_file") & "：" & fileItem & ResourceComm.GetResourceInfo("C_SafeNImp"), MsgBoxStyle.Information)
                        Continue For
                    End If
                End If
                ' The array grows by one slot per accepted file. Count is both the slot index and,
                ' plus one, the row number, so skipped files leave no gaps in the numbering.
                ReDim Preserve rows(Count)
                rows(Count) = GetDataGridViewRow(fileItem, Count + 1)
                Count = Count + 1
            Next

            ' Only with IsCreateFolder set, the chosen folder and every subfolder below it are
            ' stored in colFolder, each keyed by its own path.
            If isFolder AndAlso IsCreateFolder Then
                colFolder.Add(sFile, sFile)

                '子文件夹
                Dim folderItem As String
                For Each folderItem In My.Computer.FileSystem.GetDirectories(sFile, FileIO.SearchOption.SearchAllSubDirectories)
                    colFolder.Add(folderItem, folderItem)
                Next
            End If
        Next

        ' rows stays Nothing when every file was skipped or the selection was empty, so nothing is
        ' added.
        If Not rows Is Nothing Then
            DataGridViewDoc.Rows.AddRange(rows)
        End If

        ' SetOnlyValue runs on every row now in the grid, after all rows are added.
        Dim BaseRow As DataGridViewRow
        For Each BaseRow In DataGridViewDoc.Rows
            SetOnlyValue("2", Me.ClsId, BaseRow)
        Next

    End Sub

    ''' <summary>
    ''' Builds one row: cell 0 the document id, cell 1 the name without extension, cell 2 the full
    ''' path, and the header set to index.
    ''' </summary>
    Private Function GetDataGridViewRow(ByVal localFile As String, ByVal index As Integer) As DataGridViewRow
        Dim row As New DataGridViewRow
        ' The name follows the last "\" or "/"; with neither, the whole string is taken as the name.
        Dim fileNameEx As String = localFile.Substring(Replace(localFile, "/", "\").LastIndexOf("\") + 1)

        Dim strDocNumber As String

        ' The extension is cut only when a dot appears after the first character. "a.b.txt" gives
        ' "a.b", while ".cfg" and "readme" stay whole.
        If fileNameEx.LastIndexOf(".") > 0 Then
            strDocNumber = fileNameEx.Substring(0, fileNameEx.LastIndexOf("."))
        Else
            strDocNumber = fileNameEx
        End If

        Dim docid As String
        ' Mode "1" takes the next counter value, mode "2" the name without extension, and any
        ' other mode the full file name.
        If IDCreateMode = "1" Then
            ' Zero-pads to counterLength. For example, with length 5 and counterMax 42, Space(3)
            ' becomes "000" and the id is prefix & "00042". A value that already has enough digits
            ' is appended unpadded.
            If counterLength > Len(CStr(counterMax)) Then
                docid = counterPrefix & Replace(Space(counterLength - Len(CStr(counterMax))), " ", "0") & counterMax
            Else
                docid = counterPrefix & counterMax
            End If
            ' Advanced per row, so consecutive files get consecutive numbers.
            counterMax = counterMax + 1
        ElseIf IDCreateMode = "2" Then
            docid = strDocNumber
        Else
            docid = fileNameEx
        End If

        ' CreateCells gives the row one cell per current grid column, which is why the columns
        ' must exist first.
        row.CreateCells(DataGridViewDoc)

        row.HeaderCell.Value = CType(index, String)
        row.Cells(0).Value = docid
        row.Cells(0).Tag = OrdinalCode.GetCode("2")
        row.Cells(1).Value = strDocNumber
        row.Cells(2).Value = localFile
        Return row
    End Function

    ''' <summary>
    ''' Builds the columns from arrPDMdict. Type "1" entries feed the document grid, and types "2"
    ''' and "3" feed the part grid. Scans start at index 1.
    ''' </summary>
    Private Sub InitDataGridForCatch()
        Call BrlCommFunc.NewInitPDMDict(ClsId, arrPDMdict, False, "", True, False)

        '文档。
        Dim i As Integer
        ' The EvvovoObjectId entry is added first so it becomes column 0. The next loop adds the
        ' other type "1" fields that have a system name.
        For i = 1 To UBound(arrPDMdict)
            If arrPDMdict(i).type = "1" And arrPDMdict(i).systemName = "EvvovoObjectId" Then
                DataGridViewDoc.Columns.Add("EvvovoObjectId", arrPDMdict(i).customerName)
                Exit For
            End If
        Next
        For i = 1 To UBound(arrPDMdict)
            If arrPDMdict(i).type = "1" And arrPDMdict(i).systemName <> "EvvovoObjectId" And arrPDMdict(i).systemName <> "" Then
                DataGridViewDoc.Columns.Add(arrPDMdict(i).systemName, arrPDMdict(i).customerName)
            End If
        Next
        ' The last column holds the source path and is sized through ColumnCount - 1.
        DataGridViewDoc.Columns.Add(ResourceComm.GetResourceInfo("C_corrimgdoc"), ResourceComm.GetResourceInfo("C_corrimgdoc"))
        DataGridViewDoc.Columns(DataGridViewDoc.ColumnCount - 1).Width = 400
        DataGridViewDoc.RowHeadersWidth = 52

        '零件。
        If Define.g_FunctionConfig.HasPart Then
            ' The part grid's column 0 is the type "2" id column. The type "3" id label is kept in
            ' that column's Tag, not added as a column.
            For i = 1 To UBound(arrPDMdict)
                If arrPDMdict(i).type = "2" And arrPDMdict(i).systemName = "EvvovoObjectId" Then
                    DataGridViewPart.Columns.Add("EvvovoObjectId", arrPDMdict(i).customerName)
                    Exit For
                End If
            Next
            For i = 1 To UBound(arrPDMdict)
                If arrPDMdict(i).type = "3" And arrPDMdict(i).systemName = "EvvovoObjectId" Then
                    DataGridViewPart.Columns(0).Tag = arrPDMdict(i).customerName
                    Exit For
                End If
            Next
            ' A Tag of "" marks a column that has no second label.
            DataGridViewPart.Columns.Add("superid", ResourceComm.GetResourceInfo("C_parentpartID"))
            DataGridViewPart.Columns(DataGridViewPart.ColumnCount - 1).Tag = ""
            For i = 1 To UBound(arrPDMdict)
                ' A field is added once. When it appears again, from the other type or as a
                ' repeat, its customer name goes into the existing column's Tag.
                If (arrPDMdict(i).type = "2" Or arrPDMdict(i).type = "3") And arrPDMdict(i).systemName <> "EvvovoObjectId" And arrPDMdict(i).systemName <> "" Then
                    If Not DataGridViewPart.Columns.Contains(arrPDMdict(i).systemName) Then
                        DataGridViewPart.Columns.Add(arrPDMdict(i).systemName, arrPDMdict(i).customerName)
                        DataGridViewPart.Columns(DataGridViewPart.ColumnCount - 1).Tag = ""
                    Else
                        DataGridViewPart.Columns(arrPDMdict(i).systemName).Tag = arrPDMdict(i).customerName
                    End If
                End If
            Next
            ' The type column is added only if the dictionary did not already supply one.
            If Not DataGridViewPart.Columns.Contains("type") Then
                DataGridViewPart.Columns.Add("type", ResourceComm.GetResourceInfoReplace("C_partClassify"))
                DataGridViewPart.Columns(DataGridViewPart.ColumnCount - 1).Tag = ""
            End If
            ' hasRemark records whether the dictionary supplied a remark column.
            If DataGridViewPart.Columns.Contains("remark") Then
                hasRemark = True
            End If
            DataGridViewPart.RowHeadersWidth = 52
        End If
    End Sub

    ''' <summary>
    ''' Expands folders recursively the same way the local read does and extracts each file in turn.
    ''' </summary>
    Private Sub ReadCatchFiles()
        Dim i As Integer
        For i = 0 To ImportFile.Length - 1
            Dim sFile As String = ImportFile(i)
            If (FileSystem.GetAttr(sFile) And FileAttribute.Directory) = FileAttribute.Directory Then
                Dim fileItem As String
                For Each fileItem In My.Computer.FileSystem.GetFiles(sFile, FileIO.SearchOption.SearchAllSubDirectories)
                    Call CatchAndWriteDatagrid(fileItem)
                Next
            Else
                Call CatchAndWriteDatagrid(sFile)
            End If
        Next
        ' After all files are processed, numbers the part rows 1 to n in their header cells.
        For i = 0 To Me.DataGridViewPart.RowCount - 1
            Me.DataGridViewPart.Rows(i).HeaderCell.Value = CType(i + 1, String)
        Next
    End Sub

    ''' <summary>
    ''' Logs one line per file in LvInfo and passes the results on only when extraction succeeded.
    ''' </summary>
    Private Sub CatchAndWriteDatagrid(ByVal fileName As String)
        Dim stCatchFilePath As String
        Dim arrDocList As String
        Dim message As String
        ' An empty returned message means success. arrDocList and stCatchFilePath are declared
        ' here and given to CatchProcess and then to GetCatchInfo.
        message = Evvovo.FenmeNo.UIL.Common.UilCommFunc.CatchProcess(fileName, arrDocList, stCatchFilePath, ClsId)
        If message = "" Then
            Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("C_ExtT") & " 【" & fileName & "】" & ResourceComm.GetResourceInfo("M_sucess"))
            ' Refreshing after each entry repaints the log while the loop keeps the UI thread
            ' busy.
            Me.LvInfo.Refresh()
            Call GetCatchInfo(arrDocList, stCatchFilePath, fileName)
        Else
            ' A failed file is logged in red with the returned message and contributes nothing to
            ' the grids.
            Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("C_ExtT") & " 【" & fileName & "】 " & ResourceComm.GetResourceInfo("M_deldeliverfail") & message)
            Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
            Me.LvInfo.Refresh()
        End If
    End Sub

#End Region

End Class

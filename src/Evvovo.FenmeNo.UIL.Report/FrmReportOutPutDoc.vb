' Runs a wizard that builds a drawing-catalog report for a part, product, order or list of
' documents, then exports or signs the drawings it lists. Load copies the current selection from
' ReportParameter into the fields. In step one the user picks a report ID. CmdNext_Click then runs
' the report through ReportParameter.ReportBrl, sets up the columns with InitLvCol and fills
' LvData; a second click on the same button exports to Excel. When ReportParameter.bParaCad is
' set, CadOutput does the same fill at load time and skips step one. Each list item's Name holds
' type__id__version, which DocHasExist, the signing code and the download code split apart again,
' while the type and extension combos with the add and reduce check boxes only change which items
' are checked.
Imports System.IO
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.Common.Resource

Friend Class FrmReportOutPutDoc
    Public docListDotId As String
#Region "成员变量"
    ''' <summary>
    ''' Loaded from ReportParameter in the Load handler and passed unchanged to the report, catalog
    ''' and Excel calls; in document mode it holds the whole record list, separated by "&lt;$$&gt;"
    ''' with fields separated by "&lt;$@$&gt;".
    ''' </summary>
    Private objectID As String
    ''' <summary>
    ''' Trimmed on load; an empty value turns isConfiguration off in both fill paths.
    ''' </summary>
    Private statusId As String
    ''' <summary>
    ''' Field names of the chosen report, rebuilt by InitLvCol; the same names become the LvData
    ''' column headers and are passed to GetDrawingCatalog and the Excel export.
    ''' </summary>
    Private reportFields As Collection
    Private IsSum As Boolean
    Private viewtype As Integer
    Private layerNum As Integer
    Private hasRootPart As Boolean
    Private isContinuous As Boolean
    Private isStatus As Boolean
    Private isConfiguration As Boolean
    ''' <summary>
    ''' Set from the report combo (on selection change or when Next is pressed), or from the
    ''' "C_drawmenu" resource in CAD mode; InitLvCol and the Excel export read it.
    ''' </summary>
    Private reportId As String
    Private dataCount As Long
    Private innerCode As String
    ''' <summary>
    ''' "prt", "prd" or "doc" selects how records are fetched; any other value leaves the record
    ''' count at zero, which ends in the empty-catalog message.
    ''' </summary>
    Private prdOrPart As String
    Private reportDocTypes As String
    Private effectTime As String
    ''' <summary>
    ''' A non-empty order ID makes CmdNext_Click run the order report whatever prdOrPart holds.
    ''' </summary>
    Private orderID As String
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The flag stays set while InitializeComponent runs, so the Resize handler skips
        ' FormResize until the controls exist.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

#Region "事件区"
    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    Private Sub FrmReportOutPutDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The combos and layout are prepared before the parameters are copied, but CadOutput must
        ' run last because it reads objectID, statusId, viewtype, prdOrPart and the other fields
        ' set here.
        Me.CenterToScreen()
        InitText()
        InitCmbReportID()
        FormResize()
        objectID = ReportParameter.StrId
        statusId = Trim(ReportParameter.StatusId)
        viewtype = ReportParameter.Viewtype
        prdOrPart = ReportParameter.PrdOrPart
        innerCode = ReportParameter.PrdInnercode
        orderID = ReportParameter.OrderID
        If ReportParameter.bParaCad Then '如果是CAD调用程序，则执行图纸输出操作
            CadOutput()
        End If
    End Sub

    ''' <summary>
    ''' 初始化文本
    ''' </summary>
    Private Sub InitText()
        Me.LbProcess.Text = ResourceComm.GetResourceInfo("C_orgdata")
        Me.GbStep3.Text = ResourceComm.GetResourceInfo("C_repexpdatapre")
        Me.CheckBoxAddSelect.Text = ResourceComm.GetResourceInfo("C_superposition")
        Me.LabelSelectMode.Text = ResourceComm.GetResourceInfo("C_selemode") & ":"
        Me.CmdOutputDoc.Text = ResourceComm.GetResourceInfo("C_exportimage") & "(&D)"
        Me.GbSign.Text = ResourceComm.GetResourceInfo("C_sigh")
        Me.OptMix.Text = ResourceComm.GetResourceInfo("C_mix")
        Me.OptPrint.Text = ResourceComm.GetResourceInfo("C_printed")
        Me.OptHandScript.Text = ResourceComm.GetResourceInfo("C_handwritten")
        Me.OptNotSign.Text = ResourceComm.GetResourceInfo("C_notsigh")
        Me.GbStep1.Text = ResourceComm.GetResourceInfo("C_selreptype")
        Me.GbStatus.Text = ResourceComm.GetResourceInfo("C_status")
        Me.OptAll.Text = ResourceComm.GetResourceInfo("C_all")
        Me.OptNotEffect.Text = ResourceComm.GetResourceInfo("C_noeffect")
        Me.OptEffect.Text = ResourceComm.GetResourceInfo("M_effect")
        Me.LbTxtRemark.Text = ResourceComm.GetResourceInfo("C_note") & ":"
        Me.LbReportName.Text = ResourceComm.GetResourceInfo("C_reportname") & ":"
        Me.LbReportID.Text = ResourceComm.GetResourceInfo("C_reportid") & ":"
        Me.CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        Me.CmdNext.Text = ResourceComm.GetResourceInfo("M_next") & "(&N)"
        Me.CmdPre.Text = ResourceComm.GetResourceInfo("C_back") & "(&P)"
        Me.Text = ResourceComm.GetResourceInfo("C_imgmenuexpwiz")
    End Sub

    ''' <summary>
    ''' 导出图档到本地
    ''' </summary>
    Private Sub CmdOutPutDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOutputDoc.Click
        Dim i As Integer
        Dim selectCount As Integer = 0

        ' Counts the checked rows first, so the download check and the folder prompt never run
        ' when nothing is selected.
        For i = 0 To LvData.Items.Count - 1
            If LvData.Items.Item(i).Checked Then
                selectCount = selectCount + 1
            End If
        Next
        If selectCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_selexportimg"), MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If

        Dim successCount, FailCount, withoutAthdk As Integer
        successCount = 0
        FailCount = 0
        withoutAthdk = 0

        ' Neither export path can start unless DocAllowDownload returns True.
        If Not DocAllowDownload() Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information, Nothing)
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Any sign option other than "not signed" sends the checked rows to FileSignature instead
        ' of downloading them, and the method leaves straight after.
        If Not OptNotSign.Checked Then
            On Error GoTo DownDocError
            ' Rows 1 to 5 hold id, version, type and the two parts of the key from
            ' GetEvvovoObjectId; column i + 1 belongs to list row i, so row 0, column 0 and the
            ' columns of unchecked rows stay Nothing.
            Dim docValue(,) As String = New String(5, LvData.Items.Count) {}
            For i = 0 To LvData.Items.Count - 1
                If LvData.Items.Item(i).Checked Then
                    Dim objId, objType, version, strSouFile As String
                    With LvData
                        ' Name was built by the fill code as type__id__version, so elements 0, 1
                        ' and 2 are the type, the object id and the version.
                        objType = Split(Trim(LvData.Items.Item(i).Name), "__")(0)
                        objId = Split(Trim(LvData.Items.Item(i).Name), "__")(1)
                        version = Split(Trim(LvData.Items.Item(i).Name), "__")(2)
                    End With

                    ' For types whose attribute value has bit 64 clear, a missing source file only
                    ' raises a notice; the row is still added to the signing array.
                    If (g_DocType.GetTypeAttr(objType) And 64) <> 64 Then '份数
                        Dim strReserve3 As String
                        GetDocIDSouFile(objType, objId, version, strReserve3, strSouFile)
                        If strSouFile = "" Then
                            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [" & objId & "] " & ResourceComm.GetResourceInfo("M_notorigifile"), MsgBoxStyle.Information, Nothing)
                        End If
                    End If
                    '
                    docValue(1, i + 1) = objId
                    docValue(2, i + 1) = version
                    docValue(3, i + 1) = objType
                    Dim strPrdKey As String
                    strPrdKey = GetEvvovoObjectId(objId)
                    ' The value from GetEvvovoObjectId is split on a comma into rows 4 and 5.
                    ' Without a comma the second index throws, and control goes to DownDocError,
                    ' which shows the error message.
                    docValue(4, i + 1) = Split(strPrdKey, ",")(0)
                    docValue(5, i + 1) = Split(strPrdKey, ",")(1)
                End If
            Next 'i
            '
            If OptHandScript.Checked Then
                ' The second argument is 1 for handwritten, 2 for printed and 3 for mixed signing,
                ' following the option button that is checked.
                FileSignature.PrintDocSign(docValue, 1)
            ElseIf OptPrint.Checked Then
                FileSignature.PrintDocSign(docValue, 2)
            ElseIf OptMix.Checked Then
                FileSignature.PrintDocSign(docValue, 3)
            End If
            '
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        ' An empty result means the folder dialog was cancelled, so the cursor is reset and
        ' nothing is written.
        Dim fileName As String = GetDownLoadDir(0, ResourceComm.GetResourceInfo("M_selfilepath"))
        Dim strDownloadPath As String
        If fileName = "" Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        strDownloadPath = fileName
        ' The summary file goes inside the chosen folder; a backslash is added only when the path
        ' lacks one, so "C:\out" and "C:\out\" give the same file.
        If (fileName.EndsWith("\")) Then
            fileName = Trim(fileName) & ResourceComm.GetResourceInfo("M_information") & ".txt"
        Else
            fileName = Trim(fileName) & "\" & ResourceComm.GetResourceInfo("M_information") & ".txt"
        End If
        ' The old summary is deleted first, because the writer opens in append mode and would
        ' otherwise add to the earlier contents.
        If File.Exists(fileName) Then File.Delete(fileName)

        On Error GoTo DownDocError
        Dim sReadFile As StreamWriter

        sReadFile = New StreamWriter(fileName, True)
        ' Three 1-based collections gather one message per row for the success, failure and
        ' no-permission sections written after the loop.
        Dim success, fail, withoutAuthority As New Collection()
        sReadFile.WriteLine("-----------------" & ResourceComm.GetResourceInfo("M_imgdwsitu") & "-------------------------------")

        Me.Cursor = Cursors.WaitCursor
        For i = 0 To LvData.Items.Count - 1
            If LvData.Items.Item(i).Checked Then
                Dim objId, objType, version, strSouFile As String
                With LvData
                    objType = Split(Trim(LvData.Items.Item(i).Name), "__")(0)
                    objId = Split(Trim(LvData.Items.Item(i).Name), "__")(1)
                    version = Split(Trim(LvData.Items.Item(i).Name), "__")(2)
                End With
                ' GetUsedPart's element 1 must be a string array; its first two values are passed
                ' to the PartMaster permission check.
                Dim strTemp() As String = CType(GetUsedPart(objId, version)(1), String())
                ' A row that fails the permission check is only counted and logged to the summary;
                ' no download is tried for it.
                If Not g_RightClass.IfHasObjRight("PartMaster", strTemp(0), 256, strTemp(1).ToString) Then
                    withoutAuthority.Add("[" & Trim(objId) & "," & version & "] " & ResourceComm.GetResourceInfo("M_noauthodw"))
                    withoutAthdk = withoutAthdk + 1
                Else
                    Dim retVal As Boolean
                    Dim strReserve1, strReserve3 As String
                    GetDocIDSouFile(objType, objId, version, strReserve3, strSouFile)
                    retVal = False
                    strReserve1 = ""
                    ' Types with bit 64 set are read from the database and report success as a
                    ' Boolean; the other types go through DownAllFileToLocal, and a non-empty
                    ' string returned from it counts as success.
                    If (g_DocType.GetTypeAttr(objType) And 64) = 64 Then
                        retVal = FormFileDownLoadFromDB(objId, version, objType, strDownloadPath, strReserve1)
                    ElseIf g_DocType.Is3DType(objType) Then
                        strReserve1 = DownAllFileToLocal(objId, version, False, True, "", strDownloadPath, False, False, objType)
                    Else
                        strReserve1 = DownAllFileToLocal(objId, version, False, False, "", strDownloadPath, False, False, objType)
                    End If
                    ' retVal stays False on the DownAllFileToLocal branches, and strReserve1 stays
                    ' empty on the database branch, so each branch is judged only by its own
                    ' result.
                    If retVal Or strReserve1 <> "" Then
                        success.Add(ResourceComm.GetResourceInfo("M_imgidis") & "：[" & Trim(objId) & "], " & ResourceComm.GetResourceInfo("M_reversionis") & "：" & version & "")
                        SaveToLog(objId, "", g_DocType.GetTypeName(objType), "", ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                        successCount = successCount + 1
                    Else
                        fail.Add(ResourceComm.GetResourceInfo("M_imgidis") & "：[" & Trim(objId) & "], " & ResourceComm.GetResourceInfo("M_reversionis") & "：" & version & "")
                        FailCount = FailCount + 1
                    End If
                End If
            End If
        Next 'i

        ' The completion message appears before the summary lines are written; the file is
        ' finished only after the user closes the box.
        MsgBox(ResourceComm.GetResourceInfo("M_dwcomsdwresu") & strDownloadPath & ResourceComm.GetResourceInfo("M_fileinfortxt"), MsgBoxStyle.Information, Nothing)
        '
        sReadFile.WriteLine(ResourceComm.GetResourceInfo("M_dwsuccimg") & "：[" & successCount & "]" & ResourceComm.GetResourceInfo("M_piece"))
        For i = 1 To success.Count
            sReadFile.WriteLine(success(i))
        Next
        sReadFile.WriteLine("---------------------")
        sReadFile.WriteLine("")
        sReadFile.WriteLine(ResourceComm.GetResourceInfo("M_dwfailimg") & "：[" & FailCount & "]" & ResourceComm.GetResourceInfo("M_piece"))
        For i = 1 To fail.Count
            sReadFile.WriteLine(fail(i))
        Next
        sReadFile.WriteLine("---------------------")
        sReadFile.WriteLine("")
        sReadFile.WriteLine(ResourceComm.GetResourceInfo("M_withoutauthodwimg") & "：[" & withoutAthdk & "]" & ResourceComm.GetResourceInfo("M_piece"))
        For i = 1 To withoutAuthority.Count
            sReadFile.WriteLine(withoutAuthority(i))
        Next
        sReadFile.WriteLine("")
        sReadFile.WriteLine("--------------------- " & ResourceComm.GetResourceInfo("M_imgdwcomplete") & "---------------------------")
        ' Closing flushes the writer and releases the file; DownDocError closes it too when an
        ' error occurs earlier.
        sReadFile.Close()
        '
        success = Nothing
        fail = Nothing
        withoutAuthority = Nothing
        sReadFile = Nothing
        Me.Cursor = Cursors.Default
        Exit Sub

' Both the signing and the download paths land here on any error. The writer is closed so the file
' is released, and the error is shown to the user.
DownDocError:
        Me.Cursor = Cursors.Default
        If sReadFile IsNot Nothing Then
            sReadFile.Close()
            sReadFile = Nothing
        End If
        success = Nothing
        fail = Nothing
        withoutAuthority = Nothing
        MsgBox(ResourceComm.GetResourceInfo("M_exporterror") & Err.Description, MsgBoxStyle.Information, Nothing)
    End Sub

    ''' <summary>
    ''' 上一步
    ''' </summary>
    Private Sub CmdPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPre.Click
        ' The Back button acts only from step three: it shows step one again, disables itself and
        ' restores the Next label, which stops CmdNext_Click from taking the Excel branch.
        If (GbStep3.Visible = True) Then
            GbStep1.Visible = True
            GbStep3.Visible = False
            GbStep2.Visible = False
            CmdPre.Enabled = False
            CmdNext.Text = ResourceComm.GetResourceInfo("M_next") & "(&N)"
            CmdNext.AutoSize = True
            CmdNext.TextAlign = ContentAlignment.MiddleCenter
            FormResize()
        End If
    End Sub

    ''' <summary>
    ''' 下一步
    ''' </summary>
    Private Sub CmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNext.Click
        ' CmdNext_Click has two roles, chosen by the button's current text: before the report runs
        ' it builds the report and fills LvData; once the text reads as the Excel label it exports
        ' instead.
        Dim objArray() As String
        Dim dataCount As Integer
        Dim iArray() As String
        Dim dataTmp As New Collection
        Dim retValue As String = ""
        Dim DocTypes As String = ""
        Dim SelfStrTmp As String
        Dim Inc As Long
        Dim ColInc As Integer
        Dim colIdx As Integer
        Dim LvItemTemp As ListViewItem

        Dim tmpString As String
        Dim dtSub As New DataTable
        Dim bHasFile As Boolean
        Dim colExt As New Collection
        Try
            ' After a successful fill the button carries the "C_importexcel" label with "(&E)", so
            ' this comparison is what sends the second click to the Excel export.
            If CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&E)" Then
                tmpString = ReportParameter.ReportBrl.GetReportDotFileName(reportId)
                '如果报表EXCEL模版未被清空
                Dim file_name As String

                ' An empty template name means the report has no Excel template, so a default
                ' workbook named from the report ID is written to a chosen folder; otherwise the
                ' listed rows go into the configured template.
                If tmpString = "" Then
                    '没有指定EXCEL模版
                    file_name = GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_selfilepath"))
                    ' An empty folder path means the browse dialog was cancelled.
                    If file_name = "" Then
                        Exit Sub
                    Else
                        If Not file_name.EndsWith("\") Then
                            file_name = file_name & "\"
                        End If
                    End If
                    ClsOffice.OutPutDefaultModel(file_name & CmbReportID.Text.ToString.Trim & ResourceComm.GetResourceInfo("M_defreptem") & ".xls", LvData)
                    MsgBox(ResourceComm.GetResourceInfo("M_exportComplete"), MsgBoxStyle.Information, Nothing)
                    Exit Sub
                Else
                    ClsOffice.OutputDocToExcel(LvData, OpenFile, objectID, statusId, reportFields, prdOrPart, reportId, innerCode)
                    System.GC.Collect()
                    Me.Cursor = Cursors.Default
                End If

                Exit Sub
            End If

            If Trim(CmbReportID.Text) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_pspecrepid"), MsgBoxStyle.Information, Nothing)
                Exit Sub
            End If

            ' The report options are fixed here: ten layers, summed quantities, root part
            ' included. Only configuration mode follows statusId, and the effect time is the
            ' parameter date or the current time.
            reportId = Trim(CmbReportID.Text)
            layerNum = 10
            IsSum = True
            hasRootPart = True
            If statusId = "" Then
                isConfiguration = False
            Else
                isConfiguration = True
            End If
            isContinuous = True
            isStatus = True
            If ReportParameter.IsDate Then
                ' With IsDate set, StrDate must parse as a date, otherwise CDate throws and the
                ' Catch shows the export error.
                effectTime = CDate(ReportParameter.StrDate).ToString
            Else
                effectTime = Now.ToString
            End If
            Cursor.Current = Cursors.WaitCursor
            GbStep2.Visible = True '组织数据步骤
            Call FormResize()
            ProBar.Visible = True
            LbProcess.Visible = True
            ProBar.Value = 0
            LbProcess.Text = ResourceComm.GetResourceInfo("M_sysoperawait")
            ' Resuming layout and refreshing make the progress group paint before the report runs
            ' on the UI thread.
            GbStep2.ResumeLayout(True)
            GbStep2.Refresh()
            ProBar.Value = 0
            '产生报表
            If orderID = "" Then
                If prdOrPart = "prt" Then
                    retValue = ReportParameter.ReportBrl.ExecPartReport(objectID, statusId, effectTime, IsSum, viewtype, layerNum, isConfiguration, ReportParameter.IsDate, hasRootPart, innerCode, ReportParameter.IsProduct, "")
                ElseIf prdOrPart = "prd" Then
                    retValue = ReportParameter.ReportBrl.ExecPrdReport(objectID, statusId, effectTime, IsSum, viewtype, layerNum, isConfiguration, ReportParameter.IsDate, hasRootPart)
                End If
            Else
                retValue = ReportParameter.ReportBrl.ExecOrderReport(objectID, statusId, orderID, effectTime, IsSum, viewtype, layerNum, isConfiguration, ReportParameter.IsDate, hasRootPart, innerCode, ReportParameter.IsProduct, "")
            End If

            '如果产生报表时出错
            If retValue <> "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_reperrorcheck") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & retValue, MsgBoxStyle.Information, Nothing)
                Cursor.Current = Cursors.Default
                GbStep2.Visible = False
                Exit Sub
            End If
            ' Lets pending paint messages run before step three is shown.
            System.Windows.Forms.Application.DoEvents()
            '如果产生报表时未出错，准备第三步----图样、图样目录预览
            GbStep3.Visible = True '准备第三步
            CmdPre.Enabled = True
            CmdOutputDoc.Visible = True '出现导出图档设计按钮
            CmdNext.Enabled = True
            CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&E)"
            CmdNext.AutoSize = True

            Call FormResize()
            InitLvCol()
            ' Packs the status filter as four "@@"-separated flags whose last two mirror OptEffect
            ' and OptNotEffect; with OptEffect checked this gives "0@@0@@1@@0".
            ReportParameter.ReportBrl.CheckPsm = "0@@0@@" & IIf(OptEffect.Checked, 1, 0) & "@@" & IIf(OptNotEffect.Checked, 1, 0)

            If prdOrPart = "prt" Or prdOrPart = "prd" Then
                '如果是产品BOM或部件BOM
                DocTypes = ReportParameter.ReportBrl.GetPartToDocTypes
                ReportParameter.ReportBrl.ViewType = viewtype
                dataCount = ReportParameter.ReportBrl.GetPartToDocSum()
            ElseIf prdOrPart = "doc" Then
                '如果是图样
                objArray = Split(objectID, "<$$>")
                '得到总记录数目
                dataCount = UBound(objArray) + 1
                DocTypes = ""
                Dim jLoop As Integer = 0
                For jLoop = 0 To UBound(objArray)
                    iArray = Split(objArray(jLoop), "<$@$>")
                    ' DocTypes is a "@@"-prefixed list of distinct types; records
                    ' "a<$@$>1<$@$>DRW" and "b<$@$>2<$@$>DRW" give "@@DRW" once. The check is a
                    ' substring match.
                    If Not DocTypes.Contains("@@" & iArray(2)) Then
                        DocTypes = DocTypes & "@@" & iArray(2)
                    End If
                Next jLoop
            End If
            ' With no records the list is cleared and the button still moves to the Excel label,
            ' so the next click runs the export on an empty list.
            If dataCount = 0 Then
                CmdPre.Enabled = True
                CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&E)"
                CmdNext.TextAlign = ContentAlignment.MiddleCenter
                CmdNext.Enabled = True
                LvData.Items.Clear()
                GbStep2.Visible = False
                Cursor.Current = Cursors.Default
                MsgBox(ResourceComm.GetResourceInfo("M_imgmenuisnull") & " 。", MsgBoxStyle.Information, Nothing)
                FormResize()
                Exit Sub
            End If
            LvData.Items.Clear()

            ' The progress bar's maximum is the record count; document mode steps it once per
            ' record and the catalog pass once per catalog row.
            ProBar.Maximum = dataCount

            LbProcess.Text = ResourceComm.GetResourceInfo("M_conutdata") & "[" & dataCount & "]" & ResourceComm.GetResourceInfo("M_isobtaining") & "[" & Inc & "]" & ResourceComm.GetResourceInfo("M_fewrecords")
            Inc = 0
            Dim i As Long
            For i = 0 To dataCount - 1
                Dim msCollection As New Collection
                '如果要求输出部件BOM
                If prdOrPart = "prt" Or prdOrPart = "prd" Then
                    '如果输出产品BOM或部件BOM，则采用单层获取的记录
                    SelfStrTmp = ReportParameter.ReportBrl.GetReportDoc(i)
                    ' Each report row splits on "@@"; fields 4, 0, 2 and 3 become entries 1 to 4,
                    ' which the catalog pass uses as type, id, version and category.
                    msCollection.Add(Split(SelfStrTmp, "@@")(4))
                    msCollection.Add(Split(SelfStrTmp, "@@")(0))
                    msCollection.Add(Split(SelfStrTmp, "@@")(2))
                    msCollection.Add(Split(SelfStrTmp, "@@")(3))
                    dataTmp.Add(msCollection)
                ElseIf prdOrPart = "doc" Then
                    '如果是选定图样
                    ProBar.Increment(1)
                    iArray = Split(objArray(i), "<$@$>")
                    ' Entries 1 to 4 are type, id, version and the version flag; entries 1 to 3
                    ' form the item Name in the same type__id__version order the export splits.
                    msCollection.Add(iArray(2))
                    msCollection.Add(iArray(0))
                    msCollection.Add(iArray(1))
                    msCollection.Add(iArray(3)) '版本过期标志
                    If DocTypes.Contains(msCollection(1).ToString()) Then
                        ' DocHasExist keeps one list item per object id even when the record list
                        ' repeats an id.
                        If Not (DocHasExist(msCollection(2).ToString())) Then
                            LbProcess.Text = ResourceComm.GetResourceInfo("M_conutdata") & "[" & dataCount & "]" & ResourceComm.GetResourceInfo("M_isobtaining") & "[" & i & "]" & ResourceComm.GetResourceInfo("M_fewrecords")
                            LbProcess.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            dataTmp = New Collection
                            ' GetAttribute returns a collection of collections. Entry 1's fifth
                            ' value becomes the item text and its fourth value the Tag, and every
                            ' later entry whose second value matches a column header adds its
                            ' fifth value as a subitem.
                            dataTmp = ReportParameter.GetAttribute(msCollection(1).ToString, msCollection(2).ToString, CInt(msCollection(3).ToString.Trim))

                            LvItemTemp = LvData.Items.Add(CType(dataTmp(1), Collection)(5).ToString.Trim)
                            LvItemTemp.Name = msCollection(1).ToString.Trim & "__" & msCollection(2).ToString.Trim & "__" & msCollection(3).ToString.Trim
                            LvItemTemp.Tag = CType(dataTmp(1), Collection)(4).ToString.Trim
                            For ColInc = 1 To LvData.Columns.Count - 1
                                For Inc = 2 To dataTmp.Count
                                    If CType(dataTmp(Inc), Collection)(2).ToString.Trim = LvData.Columns(ColInc).Text.Trim Then
                                        LvItemTemp.SubItems.Add(CType(dataTmp(Inc), Collection)(5).ToString.Trim)
                                    End If
                                Next
                            Next ColInc
                        End If
                    End If
                    ' In document mode every row comes from GetAttribute, so the last record jumps
                    ' past the catalog pass straight to the finishing steps.
                    If i = dataCount - 1 Then
                        GoTo LoadFinish
                    End If
                End If
            Next i

            colExt = New Collection()
            ' Gets one catalog row per drawing; each row is matched to the first unlisted record
            ' whose category equals the row's CategoryID and appears in DocTypes.
            dtSub = ReportParameter.ReportBrl.GetDrawingCatalog(reportFields, DocTypes)
            If Not dtSub Is Nothing Then
                If (dtSub.Rows.Count > 0) Then

                    ' When the catalog has a source-file column, each matched row's file extension
                    ' is collected for the extension combo.
                    If dtSub.Columns.Contains("源文件名") Then bHasFile = True
                    For Inc = 0 To dtSub.Rows.Count - 1
                        ProBar.Increment(1)
                        For ColInc = 1 To dataTmp.Count
                            If DocTypes.Contains(CType(dataTmp(ColInc), Collection)(4).ToString.Trim) Then
                                If Not DocHasExist(CType(dataTmp(ColInc), Collection)(2).ToString.Trim) Then
                                    LbProcess.Text = ResourceComm.GetResourceInfo("M_conutdata") & "[" & dataCount & "]" & ResourceComm.GetResourceInfo("M_isobtaining") & "[" & Inc & "]" & ResourceComm.GetResourceInfo("M_fewrecords")
                                    LbProcess.Refresh()
                                    System.Windows.Forms.Application.DoEvents()
                                    If (CType(dataTmp(ColInc), Collection)(4).ToString.Trim = dtSub.Rows(Inc).Item("CategoryID").ToString()) Then
                                        ' The item text is read from the catalog column named like
                                        ' the first list header, and the other columns are looked
                                        ' up by their header text, so InitLvCol's field names must
                                        ' match the catalog's column names.
                                        LvItemTemp = LvData.Items.Add(dtSub.Rows(Inc).Item(LvData.Columns(0).Text.ToString()).ToString())
                                        LvItemTemp.Name = CType(dataTmp(ColInc), Collection)(1).ToString.Trim & "__" & CType(dataTmp(ColInc), Collection)(2).ToString.Trim & "__" & CType(dataTmp(ColInc), Collection)(3).ToString.Trim
                                        LvItemTemp.Tag = CType(dataTmp(ColInc), Collection)(4).ToString.Trim
                                        For colIdx = 1 To LvData.Columns.Count - 1
                                            LvItemTemp.SubItems.Add(dtSub.Rows(Inc).Item(LvData.Columns(colIdx).Text.ToString()).ToString)
                                        Next
                                        If Not bHasFile Then
                                            ' Both branches leave the inner loop after the first
                                            ' match, so each catalog row yields at most one list
                                            ' item.
                                            Exit For
                                        Else
                                            '找到已成功生成的图档，收集图档的文件格式，如果有托图则保留文件类型供托图匹配
                                            CollectFileExt(dtSub.Rows(Inc).Item("源文件名").ToString, colExt)
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next ColInc
                    Next Inc
                End If
            End If
' Both fill paths end here. The type and extension combos are rebuilt from what was found, their
' text is cleared so no filter seems to be applied, and the report data is closed.
LoadFinish:
            LbProcess.Text = ResourceComm.GetResourceInfo("M_imgmenuprecount") & " [" & LvData.Items.Count & "] " & ResourceComm.GetResourceInfo("M_fewrecords")
            GbStep2.Visible = False
            InitCmbDoctype(DocTypes)
            InitComboBoxExt(colExt)
            CmbDocType.Text = ""
            ComboBoxExt.Text = ""
            ReportParameter.ReportBrl.CloseReportData()
            DocTypes = ""
            Cursor.Current = Cursors.Default
            GbStep2.Visible = False
            GbStep1.Visible = False
            CmdPre.Enabled = True
            CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&E)"
            CmdNext.Enabled = True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' The report data is closed on failure too, as it is on the normal path.
            ReportParameter.ReportBrl.CloseReportData()
            MsgBox(ResourceComm.GetResourceInfo("M_exporterror") & ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' 收集托图的文件类型
    ''' </summary>
    ''' <param name="fileName">图档文件全名称（带后缀名）</param>
    ''' <param name="colExt">文件后缀名集合</param>
    ''' <remarks></remarks>
    Private Sub CollectFileExt(ByVal fileName As String, ByRef colExt As Collection)
        ' Blank names are skipped. Otherwise FileInfo.Extension keeps the leading dot, so "A1.dwg"
        ' adds ".dwg", and because the extension is also the collection key each extension is
        ' stored once.
        If Trim(fileName) = "" Then Exit Sub
        Dim fileExt As String = My.Computer.FileSystem.GetFileInfo(fileName).Extension
        If Not colExt.Contains(fileExt) Then
            colExt.Add(fileExt, fileExt)
        End If
    End Sub

    ''' <summary>
    ''' 取消
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 指定报表ID改变处理
    ''' </summary>
    Private Sub CmbReportID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbReportID.SelectedIndexChanged
        ' Name and remark are loaded for display, and reportId follows the combo even before Next
        ' is pressed.
        TxtReportName.Text = ReportParameter.ReportBrl.GetReportName(CmbReportID.Text.Trim)
        TxtReportRemark.Text = ReportParameter.ReportBrl.GetReportRemark(CmbReportID.Text.Trim)
        reportId = CmbReportID.Text.Trim
    End Sub

    ''' <summary>
    ''' 图档类型下拉列表改变处理
    ''' </summary>
    Private Sub CmbDocType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDocType.SelectedIndexChanged
        Dim selfStrTmp As String = ""
        Dim Inc As Integer
        ' An empty selection clears every check. The select-all entry checks every item. Any other
        ' type runs two passes (the first is skipped in reduce mode): the first tests whether the
        ' chosen text starts with the item's category Tag, and the second, by substring, decides
        ' the final state for the current add, reduce or plain mode.
        If CmbDocType.Text = "" Then
            For Inc = 0 To LvData.Items.Count - 1
                LvData.Items(Inc).Checked = False
            Next Inc
        ElseIf CmbDocType.Text = ResourceComm.GetResourceInfo("M_selectall") Then
            For Inc = 0 To LvData.Items.Count - 1
                LvData.Items(Inc).Checked = True
            Next Inc
        Else
            ' In reduce mode the first pass is skipped, so a type selection there only unchecks
            ' matching items.
            If Not CheckBoxReduceSelect.Checked Then
                For Inc = 0 To LvData.Items.Count - 1
                    ' The chosen type text is tested with StartsWith against each item's Tag:
                    ' selecting "DRW" checks items tagged "DRW" or "DR", and without add mode
                    ' every other item is unchecked.
                    If CmbDocType.Text.Trim.StartsWith(LvData.Items(Inc).Tag.ToString.Trim) Then
                        LvData.Items(Inc).Checked = True
                    Else
                        If Not CheckBoxAddSelect.Checked Then
                            LvData.Items(Inc).Checked = False
                        End If
                    End If
                Next Inc
            End If

            For Inc = 0 To LvData.Items.Count - 1
                If CheckBoxReduceSelect.Checked Then
                    If LvData.Items(Inc).Tag.ToString.Contains(CmbDocType.Text) Then
                        LvData.Items(Inc).Checked = False
                    End If
                ElseIf CheckBoxAddSelect.Checked Then
                    If LvData.Items(Inc).Tag.ToString.Contains(CmbDocType.Text) Then
                        LvData.Items(Inc).Checked = True
                    End If
                Else
                    If LvData.Items(Inc).Tag.ToString.Contains(CmbDocType.Text) Then
                        LvData.Items(Inc).Checked = True
                    Else
                        LvData.Items(Inc).Checked = False
                    End If
                End If
            Next Inc
        End If
        ' Strips the previous count suffix: IndexOf is 0-based and Mid takes a length, so
        ' "Title（选中[3]...）" becomes "Title" before the new count is appended.
        If Trim(GbStep3.Text).IndexOf("（") > 0 Then
            GbStep3.Text = Mid(Trim(GbStep3.Text), 1, Trim(GbStep3.Text).IndexOf("（"))
        End If
        GbStep3.Text = GbStep3.Text + "（选中[" + CStr(LvData.CheckedItems.Count) + "]" + ResourceComm.GetResourceInfo("M_fewrecords") + "）"
    End Sub

    ''' <summary>
    ''' CAD启动进程中，调出窗体，设置列表中字段，展示预览界面
    ''' </summary>
    Private Sub CadOutput()
        Dim retValue As String = ""
        Dim dataCount As Long
        Dim iArray() As String
        Dim objArray() As String
        Dim dataTmp As New Collection
        Dim DocTypes As String
        Dim CatalogDt As New DataTable
        Dim selfStrTmp As String = ""
        Dim Inc As Long
        Dim i As Long
        Dim ColInc As Integer
        Dim colIdx As Integer
        Dim itemTemp As ListViewItem
        Try
            ' CAD mode enters step three directly, so Back is hidden and the report ID is fixed to
            ' the "C_drawmenu" resource instead of the user's choice.
            CmdPre.Visible = False
            reportId = ResourceComm.GetResourceInfo("C_drawmenu")
            layerNum = 10
            IsSum = True
            hasRootPart = True
            If statusId = "" Then
                isConfiguration = False
            Else
                isConfiguration = True
            End If
            isContinuous = True
            isStatus = True
            If ReportParameter.IsDate Then
                effectTime = CDate(ReportParameter.StrDate).ToString
            Else
                effectTime = Now.ToString
            End If
            Cursor.Current = Cursors.WaitCursor
            '产生报表
            If prdOrPart = "prt" Then
                ' The part report call here passes an empty inner code and False for the product
                ' flag instead of the ReportParameter values used in CmdNext_Click, and no order
                ' report is run.
                retValue = ReportParameter.ReportBrl.ExecPartReport(objectID, statusId, effectTime, IsSum, viewtype, layerNum, isConfiguration, ReportParameter.IsDate, hasRootPart, "", False, "")
            ElseIf prdOrPart = "prd" Then
                retValue = ReportParameter.ReportBrl.ExecPrdReport(objectID, statusId, effectTime, IsSum, viewtype, layerNum, isConfiguration, ReportParameter.IsDate, hasRootPart)
            End If
            If retValue <> "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_reperrorcheck") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & retValue, MsgBoxStyle.Information, Nothing)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            GbStep1.Visible = False
            GbStep3.Visible = True
            CmdPre.Enabled = True
            CmdNext.Enabled = True
            CmdNext.Text = ResourceComm.GetResourceInfo("M_next") & "(&N)"
            InitLvCol()

            DocTypes = ReportParameter.ReportBrl.GetPartToDocTypes
            ' All four status flags are zero in CAD mode.
            ReportParameter.ReportBrl.CheckPsm = "0@@0@@0@@0@@"
            If prdOrPart = "prd" Or prdOrPart = "prt" Then
                DocTypes = ReportParameter.ReportBrl.GetPartToDocTypes
                ReportParameter.ReportBrl.ViewType = viewtype
                dataCount = ReportParameter.ReportBrl.GetPartToDocSum()
            ElseIf prdOrPart = "doc" Then
                objArray = Split(objectID, "<$$>")
                dataCount = UBound(objArray) + 1
                DocTypes = ""
                Dim jLoop As Integer = 0
                For jLoop = 0 To UBound(objArray)
                    iArray = Split(objArray(jLoop), "<$@$>")
                    ' In CAD mode the type is read from field 3 of each record, and DocTypes is
                    ' built from those values.
                    If Not DocTypes.Contains("@@" & iArray(3)) Then
                        DocTypes = DocTypes & "@@" & iArray(3)
                    End If
                Next jLoop
            End If

            If dataCount = 0 Then
                CmdPre.Enabled = True
                CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&E)"
                CmdNext.Enabled = True
                Cursor.Current = Cursors.Default
                MsgBox(ResourceComm.GetResourceInfo("M_imgmenuisnull"), MsgBoxStyle.Information, Nothing)
                FormResize()
                Exit Sub
            End If
            LvData.Items.Clear()
            Inc = 0

            For i = 0 To dataCount - 1 '按查询出的记录填充数据列表中的记录
                If prdOrPart = "prd" Or prdOrPart = "prt" Then
                    Dim msCollection As New Collection
                    selfStrTmp = ReportParameter.ReportBrl.GetReportDoc(i)
                    ' Only three entries are kept here, taken from fields 3, 0 and 2; entry 1 is
                    ' used as the category when matching catalog rows and as the Tag.
                    msCollection.Add(Split(selfStrTmp, "@@")(3))
                    msCollection.Add(Split(selfStrTmp, "@@")(0))
                    msCollection.Add(Split(selfStrTmp, "@@")(2))
                    dataTmp.Add(msCollection)
                ElseIf prdOrPart = "doc" Then

                    Dim msCollection As New Collection
                    iArray = Split(objArray(i), "<$@$>")
                    msCollection.Add(iArray(3))
                    msCollection.Add(iArray(0))
                    msCollection.Add(iArray(1))
                    If DocTypes.Contains(msCollection(1).ToString()) Then
                        If Not (DocHasExist(msCollection(2).ToString())) Then
                            System.Windows.Forms.Application.DoEvents()
                            dataTmp = New Collection
                            dataTmp = ReportParameter.GetAttribute(msCollection(1).ToString, msCollection(2).ToString, CInt(msCollection(3).ToString.Trim))
                            itemTemp = LvData.Items.Add(CType(dataTmp(1), Collection)(5).ToString.Trim)
                            itemTemp.Name = msCollection(1).ToString.Trim & "__" & msCollection(2).ToString.Trim & "__" & msCollection(3).ToString.Trim
                            itemTemp.Tag = CType(dataTmp(1), Collection)(4).ToString.Trim

                            For ColInc = 1 To LvData.Columns.Count - 1
                                For Inc = 2 To dataTmp.Count
                                    If CType(dataTmp(Inc), Collection)(2).ToString.Trim = LvData.Columns(ColInc).Text.Trim Then
                                        itemTemp.SubItems.Add(CType(dataTmp(Inc), Collection)(5).ToString.Trim)
                                    End If
                                Next
                            Next ColInc
                        End If
                    End If
                    If i = dataCount - 1 Then
                        GoTo LoadFinish
                    End If
                End If
            Next
            CatalogDt = ReportParameter.ReportBrl.GetDrawingCatalog(reportFields, DocTypes)
            If Not CatalogDt Is Nothing Then
                If (CatalogDt.Rows.Count > 0) Then

                    For Inc = 0 To CatalogDt.Rows.Count - 1
                        For i = 1 To dataTmp.Count
                            If DocTypes.Contains(CType(dataTmp(i), Collection)(1).ToString.Trim) Then
                                If Not (DocHasExist(CType(dataTmp(i), Collection)(2).ToString.Trim)) Then
                                    ' Unlike the wizard path, a catalog row is listed only when
                                    ' both its CategoryID and the value under the first column
                                    ' header equal the record's type and id.
                                    If ((CType(dataTmp(i), Collection)(1).ToString.Trim = CatalogDt.Rows(Inc).Item("CategoryID").ToString().Trim) And (CType(dataTmp(i), Collection)(2).ToString.Trim = CatalogDt.Rows(Inc).Item(LvData.Columns(0).Text.Trim.ToString()).ToString.Trim)) Then
                                        itemTemp = LvData.Items.Add(CatalogDt.Rows(Inc).Item(LvData.Columns(0).Text.Trim.ToString()).ToString.Trim)
                                        itemTemp.Name = CType(dataTmp(i), Collection)(1).ToString.Trim & "__" & CType(dataTmp(i), Collection)(2).ToString.Trim & "__" & CType(dataTmp(i), Collection)(3).ToString.Trim
                                        itemTemp.Tag = CType(dataTmp(i), Collection)(1).ToString.Trim
                                        For colIdx = 1 To LvData.Columns.Count - 1
                                            itemTemp.SubItems.Add(CatalogDt.Rows(Inc).Item(LvData.Columns(colIdx).Text.Trim.ToString()).ToString.Trim)
                                        Next
                                    End If
                                End If

                            End If
                        Next i
                    Next Inc

                End If
            End If
LoadFinish:
            InitCmbDoctype(DocTypes)

            ' Selecting index 0, the empty entry, raises the type handler, which unchecks every
            ' item; the step-three caption is then replaced with the row count.
            CmbDocType.SelectedIndex = 0 '判断那个ITEM分别加载不同的DocType
            GbStep3.Text = ResourceComm.GetResourceInfo("M_imgmenuprecount") & " [" & LvData.Items.Count & "] " & ResourceComm.GetResourceInfo("M_fewrecords")
            ReportParameter.ReportBrl.CloseReportData()
            DocTypes = ""
            Cursor.Current = Cursors.Default
            CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&E)"
            CmdNext.AutoSize = True
            CmdNext.Enabled = True
            FormResize()
            GbStep3.Visible = True
            GbStep1.Visible = False
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ReportParameter.ReportBrl.CloseReportData()
            MsgBox(ResourceComm.GetResourceInfo("M_expreperror") & ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' 窗体大小变化
    ''' </summary>
    Private Sub FrmReportOutPutDoc_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Resize events raised while InitializeComponent runs are ignored, because the flag set in
        ' New is still on.
        If Me.IsInitializing Then Exit Sub
        FormResize()
    End Sub


#End Region

#Region "子程序区"
    ''' <summary>
    ''' 初始化报表图档类型CmbBox
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitCmbDoctype(ByVal DocTypes As String)
        Dim iArray() As String
        Dim Inc As Integer
        ' DocTypes begins with "@@", so element 0 of the split is empty and the loop starts at 1;
        ' "@@A@@B" gives the entries "", "A", "B" and the select-all text.
        iArray = Split(DocTypes, "@@")
        CmbDocType.Items.Clear()
        ' The leading empty entry means "no filter"; choosing it unchecks every item.
        CmbDocType.Items.Add("")
        For Inc = 1 To UBound(iArray)
            CmbDocType.Items.Add(iArray(Inc))
        Next
        CmbDocType.Items.Add(ResourceComm.GetResourceInfo("M_selectall"))
    End Sub

    ''' <summary>
    ''' 初始化ComboBoxExt
    ''' </summary>
    ''' <param name="ext">图档文件后缀名集合</param>
    ''' <remarks></remarks>
    Private Sub InitComboBoxExt(ByVal ext As Collection)
        ComboBoxExt.Items.Clear()
        ' With no extensions collected the combo is disabled, so filtering by extension is
        ' possible only when the catalog had a source-file column.
        If ext.Count() > 0 Then
            ComboBoxExt.Enabled = True
            ComboBoxExt.Items.Add("")
            For i As Integer = 1 To ext.Count
                ComboBoxExt.Items.Add(ext(i))
            Next
            ComboBoxExt.Items.Add(ResourceComm.GetResourceInfo("M_selectall")) '增加全选
        Else
            ComboBoxExt.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 判断报表导出预览界面中数据项是否已存在
    ''' </summary>
    ''' <param name="ObjId">要导出项的主键</param>
    ''' <returns>Boolean：true--存在</returns>
    ''' <remarks></remarks>
    Private Function DocHasExist(ByVal ObjId As String) As Boolean
        Dim i As Integer
        Dim objKeyId As String

        Try
            ' Linear scan over the list comparing the id part of each item's type__id__version
            ' Name; an exception is shown in a message box and the method returns False.
            For i = 0 To LvData.Items.Count - 1
                objKeyId = LvData.Items(i).Name
                objKeyId = Split(objKeyId, "__")(1)
                If objKeyId = ObjId Then
                    Return (True)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
        Return (False)
    End Function

    ''' <summary>
    ''' 初始化导出列表的字段
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitLvCol()
        Dim VarFields As Collection = New Collection()
        Dim inc As Integer
        Try
            ' Each entry of GetReportFields is a collection whose second value is the field name;
            ' that name is both the column key and the header text.
            VarFields = ReportParameter.ReportBrl.GetReportFields(reportId) '获取指定报表的字段
            reportFields = New Collection
            For inc = 1 To VarFields.Count
                reportFields.Add(CType(VarFields(inc), Collection)(2).ToString)
            Next
            LvData.Columns.Clear()
            For inc = 1 To reportFields.Count
                ' The same field text is used as key and header, so header text can later index
                ' the catalog's DataTable columns.
                LvData.Columns.Add(reportFields(inc).ToString, reportFields(inc).ToString, 100)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' 初始化报表ID下拉列表
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitCmbReportID()
        Dim ReportList As Collection
        Dim Inc As Integer
        Try
            CmbReportID.Items.Clear()
            CmbReportID.Items.Add("")
            ' Only reports whose first value equals the "C_drawmenu" resource are listed, by their
            ' second value; the leading blank item makes Next refuse to run until a report is
            ' chosen.
            ReportList = ReportParameter.ReportBrl.GetAllReportIds
            For Inc = 1 To ReportList.Count
                If CType(ReportList(Inc), Collection)(1).ToString.Trim = ResourceComm.GetResourceInfo("C_drawmenu") Then
                    CmbReportID.Items.Add(CType(ReportList(Inc), Collection)(2).ToString.Trim)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' 窗体组件大小改变时,根据当前页面状态实现自适应调整
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormResize()

        ' Each step group is laid out only while it is visible; the progress group is centred
        ' vertically on the form height.
        If (GbStep2.Visible) Then
            GbStep2.Width = SplitContainer1.Panel1.Width - 10
            ProBar.Width = GbStep2.Width - 10
            LbProcess.Left = 5
            LbProcess.Top = 13
            LbProcess.ForeColor = Color.Blue
            ProBar.Left = 5

            GbStep2.Left = 5
            GbStep2.Top = CInt(Me.Height / 2) - GbStep2.Height
        End If
        If (GbStep1.Visible) Then
            '选择报表类型
            GbStep1.Width = SplitContainer1.Panel1.Width - 10
            GbStep1.Height = SplitContainer1.Panel1.Height - 10

            GbStep1.Top = 5
            GbStep1.Left = 5

            LbReportID.Top = 32
            LbReportID.Left = 80
            CmbReportID.Top = LbReportID.Top - 3
            CmbReportID.Left = LbReportID.Left + LbReportID.Width + 5

            LbReportName.Top = LbReportID.Top + LbReportID.Height + 15
            LbReportName.Left = LbReportID.Left
            TxtReportName.Top = LbReportName.Top - 3
            TxtReportName.Left = CmbReportID.Left

            LbTxtRemark.Top = LbReportName.Top + LbReportName.Height + 15
            LbTxtRemark.Left = LbReportName.Left

            ' The remark box takes the height left in step one after the name row, the status
            ' group and a 30-pixel margin.
            TxtReportRemark.Height = GbStep1.Height - TxtReportName.Top - TxtReportName.Height - GbStatus.Height - 30
            TxtReportRemark.Top = TxtReportName.Top + TxtReportName.Height + 10
            TxtReportRemark.Left = TxtReportName.Left

            GbStatus.Top = TxtReportRemark.Top + TxtReportRemark.Height + 10
            GbStatus.Left = TxtReportRemark.Left

            TxtReportRemark.Width = GbStep1.Width - LbTxtRemark.Left - TxtReportName.Left
            GbStatus.Width = TxtReportRemark.Width
        End If
        '图档目录打印设置
        If (GbStep3.Visible) Then
            GbStep3.Refresh()
            GbStep3.Width = SplitContainer1.Panel1.Width - 10
            GbStep3.Height = SplitContainer1.Panel1.Height - 5
            GbStep3.Top = 5
            GbStep3.Left = 5

            ' With document output enabled, the sign options appear only when IsSign is set;
            ' otherwise the list grows to fill the space that the sign group and selection
            ' controls would use.
            If ReportParameter.IsOutputDoc Then
                If ReportParameter.IsSign Then
                    GbSign.Visible = True '输出选项列表高度设为最小
                    LvData.Width = GbStep3.Width - 10
                    LvData.Height = GbStep3.Height - GbSign.Height - 30

                    LvData.Top = 15
                    LvData.Left = 5

                    LbDocSelection.Top = LvData.Top + LvData.Height + 33
                    LbDocSelection.Left = LvData.Left
                    LabelSelectMode.Top = LbDocSelection.Top - 22
                    LabelSelectMode.Left = LbDocSelection.Left
                    CmbDocType.Left = LbDocSelection.Left + LbDocSelection.Width + 1
                    CmbDocType.Top = LbDocSelection.Top - 3
                    LabelPostfix.Left = CmbDocType.Left + CmbDocType.Width + 1
                    LabelPostfix.Top = LbDocSelection.Top
                    ComboBoxExt.Top = CmbDocType.Top
                    ComboBoxExt.Left = LabelPostfix.Left + LabelPostfix.Width + 1

                    CheckBoxAddSelect.Left = CmbDocType.Left
                    CheckBoxAddSelect.Top = LabelSelectMode.Top - 3
                    CheckBoxReduceSelect.Left = CheckBoxAddSelect.Left + CheckBoxAddSelect.Width + 10
                    CheckBoxReduceSelect.Top = CheckBoxAddSelect.Top

                    GbSign.Top = LvData.Top + LvData.Height + 5
                    GbSign.Left = ComboBoxExt.Left + ComboBoxExt.Width + 5
                Else
                    GbSign.Visible = False
                    LabelSelectMode.Visible = False
                    CheckBoxAddSelect.Visible = False '输出选项列表高度设为最大
                    CheckBoxReduceSelect.Visible = False

                    LvData.Width = GbStep3.Width - 10
                    LvData.Height = GbStep3.Height - CmbDocType.Height - 20

                    LvData.Top = 15
                    LvData.Left = 5

                    LbDocSelection.Top = LvData.Top + LvData.Height + 5
                    LbDocSelection.Left = LvData.Left
                    CmbDocType.Left = LbDocSelection.Left + 5 + LbDocSelection.Width
                    CmbDocType.Top = LbDocSelection.Top - 2

                End If

                CmdOutputDoc.Visible = True
            Else
                CmdOutputDoc.Visible = False
                GbSign.Visible = False
                LabelSelectMode.Visible = False
                CheckBoxAddSelect.Visible = False
                CheckBoxReduceSelect.Visible = False
                LvData.Width = GbStep3.Width - 10
                LvData.Height = GbStep3.Height - CmbDocType.Height - 20

                LvData.Top = 15
                LvData.Left = 5

                LbDocSelection.Top = LvData.Top + LvData.Height + 5
                LbDocSelection.Left = LvData.Left
                CmbDocType.Left = LbDocSelection.Left + 5 + LbDocSelection.Width
                CmbDocType.Top = LbDocSelection.Top - 2
            End If
            ' The export button is placed next to the sign group even when that group is hidden.
            CmdOutputDoc.Top = GbSign.Top + 10
            CmdOutputDoc.Left = GbSign.Left + GbSign.Width + 5
        End If

        ' The three wizard buttons are aligned to the right edge of the panel, 3 pixels apart, so
        ' their positions follow CmdNext's width when its label changes.
        CmdPre.Left = SplitContainer1.Panel1.Width - CmdPre.Width - CmdNext.Width - CmdCancel.Width - 11
        CmdNext.Left = CmdPre.Left + CmdPre.Width + 3
        CmdCancel.Left = CmdNext.Left + CmdNext.Width + 3

    End Sub

    ''' <summary>
    ''' 图档文件后缀名选择事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBoxExt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExt.SelectedIndexChanged
        Dim selfStrTmp As String = ""
        Dim Inc As Integer
        Dim SourceFileIndex As Integer
        Dim ScanIndex As Integer

        If ComboBoxExt.Text = "" Then
            For Inc = 0 To LvData.Items.Count - 1
                LvData.Items(Inc).Checked = False
            Next Inc
        ElseIf ComboBoxExt.Text = ResourceComm.GetResourceInfo("M_selectall") Then
            For Inc = 0 To LvData.Items.Count - 1
                LvData.Items(Inc).Checked = True
            Next
        Else
            ' The source-file column is found by its header; if there is none, the index stays 0
            ' and SubItems(0) is the item's own text.
            If LvData.Columns.ContainsKey("源文件名") Then
                SourceFileIndex = LvData.Columns("源文件名").Index
            End If
            For Inc = 0 To LvData.Items.Count - 1

                If CheckBoxReduceSelect.Checked Then
                    ' Matching is by substring, so ".dw" would also match names ending in ".dwg";
                    ' reduce mode only unchecks, add mode only checks, and plain mode does both.
                    If LvData.Items(Inc).SubItems.Item(SourceFileIndex).Text.Contains(ComboBoxExt.Text) Then
                        LvData.Items(Inc).Checked = False
                    End If
                ElseIf CheckBoxAddSelect.Checked Then
                    If LvData.Items(Inc).SubItems.Item(SourceFileIndex).Text.Contains(ComboBoxExt.Text) Then
                        LvData.Items(Inc).Checked = True
                    End If
                Else
                    If LvData.Items(Inc).SubItems.Item(SourceFileIndex).Text.Contains(ComboBoxExt.Text) Then
                        LvData.Items(Inc).Checked = True
                    Else
                        LvData.Items(Inc).Checked = False
                    End If
                End If
            Next Inc
        End If
        ScanIndex = 0

        If Trim(GbStep3.Text).IndexOf("（") > 0 Then
            GbStep3.Text = Mid(Trim(GbStep3.Text), 1, Trim(GbStep3.Text).IndexOf("（"))
        End If

        GbStep3.Text = GbStep3.Text + "（选中[" + CStr(LvData.CheckedItems.Count) + "]" + ResourceComm.GetResourceInfo("M_fewrecords") + "）"
    End Sub

    ''' <summary>
    ''' 叠加checkbox点击事事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBoxAddSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAddSelect.CheckedChanged
        ' Add and reduce modes exclude each other: checking one clears the other, and unchecking
        ' either one leaves plain mode.
        If CheckBoxAddSelect.Checked Then
            CheckBoxReduceSelect.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' 叠减checkbox点击事事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBoxReduceSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxReduceSelect.CheckedChanged
        If CheckBoxReduceSelect.Checked Then
            CheckBoxAddSelect.Checked = False
        End If
    End Sub

#End Region
End Class

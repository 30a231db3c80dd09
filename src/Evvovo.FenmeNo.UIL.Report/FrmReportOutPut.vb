' Runs a three-step report wizard. Step one picks a report definition and orders its fields for
' sorting. Step two gathers options: layer depth, summation of identical parts, summary condition,
' structure checks and continuous output. The business layer then builds the report, and the rows
' are previewed in LvData for export. CmdNext_Click drives the steps: page 1 turns LstFieldSorting
' into SortingProps, page 2 calls ExecPartReport, ExecPrdReport or ExecOrderReport and then
' InitLvCol and InitLvData, and page 3 exports. ActivePage is the shared state that CmdPre_Click
' and FormResize read. When ReportParameter.bParaCad is set, Load jumps to the preview through
' CadOutput with fixed options.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common


Friend Class FrmReportOutPut
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Current wizard page, 1 to 3; CmdNext_Click never raises it past 3, and FormResize and
    ''' CmdPre_Click branch on it.
    ''' </summary>
    Dim ActivePage As Integer
    Dim orderID As String
    ''' <summary>
    ''' Copied from ReportParameter in Load, like the other parameters, before CadOutput can read
    ''' them.
    ''' </summary>
    Dim ObjectID As String'主件或产品id
    Dim StatusId As String'状态id
    Dim PrdInnercode As String'产品内码
    Dim EffectDate As String'有效日期
    Dim IsSum As Boolean'汇总标志
    ''' <summary>
    ''' Passed unchanged to every Exec*Report call and to GetPartSum.
    ''' </summary>
    Dim Viewtype As Integer
    ''' <summary>
    ''' Set to 1 for a single layer, 10 for all layers, or the number typed in CmbLayer when a
    ''' specific layer count is chosen.
    ''' </summary>
    Dim LayerNum As Integer'层次数
    Dim HasRootPart As Boolean'根零件
    Dim IsContinuous As Boolean'重复输出连续标志
    Dim IsStatus As Boolean'有效控制
    ''' <summary>
    ''' True whenever StatusId is non-empty; recomputed before each report run.
    ''' </summary>
    Dim bCfg As Boolean'有效控制
    ''' <summary>
    ''' Each entry is indexed so that (1) is the field key and (2) is the display name; the lists
    ''' show names and the key is used for columns and sorting.
    ''' </summary>
    Dim ColReportFields As Collection'所有要显示的字段信息
    Dim ReportId As String'报表ID
    Dim IsDiff As Boolean'单独标识对比不一致的
    ''' <summary>
    ''' Comma-separated field keys in the order of LstFieldSorting, such as "code,name"; empty means
    ''' no sort fields were chosen.
    ''' </summary>
    Dim SortingProps As String'排序字段
    ''' <summary>
    ''' Empty, the default condition returned by GetDefaultCollection, or "description:" followed by
    ''' a condition picked in FrmCollectCondition.
    ''' </summary>
    Dim DescriptCollection As String '汇总条件
    Dim DataCount As Long
    Dim ColERP As Collection'ERP数据集合
    Dim ColItemERP As Collection
    Dim ColItemERPFilter As Collection
    Dim ColBomERPFilter As Collection
    ''' <summary>
    ''' "prt" or "prd"; when there is no order ID, it selects which part or product report is
    ''' executed.
    ''' </summary>
    Dim PrdOrPart As String
    ''' <summary>
    ''' True for multi-class reports, which show checkboxes and the sign group; FormResize shortens
    ''' LvData to leave room for them.
    ''' </summary>
    Dim IsTrans As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The Resize handler checks IsInitializing, so FormResize does not run while
        ' InitializeComponent is still creating controls.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    '初始化界面
    Private Sub InitCmbReportID()
        Dim Col As Collection = New Collection
        Dim i As Integer

        Try
            CmbReportID.Items.Clear()
            ' The leading blank entry lets the user clear the selection;
            ' CmbReportID_SelectedIndexChanged then empties the field list.
            CmbReportID.Items.Add("")
            Col = ReportParameter.ReportBrl.GetAllReportIds()
            For i = 1 To Col.Count
                ' Column 1 of each report row is compared with the C_drawmenu resource, and
                ' matching rows are left out; column 2 is the ID shown.
                If Col(i)(1).ToString().Trim() <> ResourceComm.GetResourceInfo("C_drawmenu") Then
                    CmbReportID.Items.Add(Col(i)(2).ToString().Trim())
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub InitLstFields()
        Dim i As Integer

        Try
            ' ReportId must already be set. On a failure, the catch reports the error and leaves
            ' ColReportFields as it was returned.
            ColReportFields = ReportParameter.ReportBrl.GetReportFields(ReportId.Trim())
            ' An empty field set leaves ColReportFields as Nothing, clears LstFields and returns.
            If ColReportFields.Count = 0 Then
                ColReportFields = Nothing
                LstFields.Items.Clear()
                Exit Sub
            End If
            LstFields.Items.Clear()
            For i = 1 To ColReportFields.Count
                ' Only display names go into the list; CmdNext_Click maps them back to keys
                ' through ColReportFields.
                LstFields.Items.Add(ColReportFields(i)(2).ToString().Trim())
            Next
        Catch ex As Exception
            MsgBox(ex.Message & ResourceComm.GetResourceInfo("M_loadingoperror"), MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub OutputToExcel()

        Dim ReportName As String
        Dim ReportFileName As String = ""
        Dim flag As Boolean

        Try
            ' Export needs an order ID, or a part or product context; otherwise nothing happens.
            If ReportParameter.OrderID = "" And PrdOrPart <> "prt" And PrdOrPart <> "prd" Then
                Exit Sub
            End If
            If LvData.Items.Count = 0 Then
                Exit Sub
            End If
            ' Reports without a stored template take the default-model branch. The report with a
            ' template is downloaded and filled through RunExcel.
            ReportName = ReportParameter.ReportBrl.GetReportDotFileName(ReportId)

            If Trim(ReportName) = "" Then
                Dim sPath As String = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_selfilepath"), True)
                If sPath = "" Then Exit Sub
                ' Ensures the chosen folder ends with a separator before the file name is
                ' appended.
                If Not (sPath.EndsWith("\")) Then sPath = sPath & "\"
                ' The default workbook is named after the report ID plus the M_defreptem suffix
                ' and is built straight from the ListView contents.
                ClsOffice.OutPutDefaultModel(sPath & CmbReportID.Text & ResourceComm.GetResourceInfo("M_defreptem") & ".xls", LvData)
                MsgBox(ResourceComm.GetResourceInfo("M_exportComplete"), MsgBoxStyle.Information)
                Exit Sub
            Else

                ' Fetches the report's template into the PDM work folder; ReportFileName is then
                ' used as the template path and in the failure message.
                flag = FileLoadFromDB.File_DownLoadFromDB(ReportName, ReportFileName, Define.g_PdmSystem.WorkFolder, "1")
            End If
            If flag = False Then
                MsgBox(ResourceComm.GetResourceInfo("M_dwreptemfail") & ReportFileName, MsgBoxStyle.Information)
                Exit Sub
            End If
            Try

                Me.Cursor = Cursors.WaitCursor
                ' The continuous-output checkbox and the object, status and product identifiers go
                ' with the rows so the workbook can be filled for this object.
                ClsOffice.RunExcel(LvData, StatusId, ChkConPrint.Checked, ReportFileName, ObjectID, ColReportFields, PrdOrPart, PrdInnercode, "")
                GC.Collect()
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                GC.Collect()
                Me.Cursor = Cursors.Default
                MsgBox(ResourceComm.GetResourceInfo("M_exporterror") & ex.Message, MsgBoxStyle.Information)
            End Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub InitLvCol()
        Dim i As Integer
        Try
            LvData.Columns.Clear()
            For i = 1 To ColReportFields.Count

                ' Columns are added in ColReportFields order, so subitem j of each row lines up
                ' with field j of the report data.
                LvData.Columns.Add(ColReportFields(i)(1).ToString().Trim(), ColReportFields(i)(2).ToString().Trim())
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    '加载Listview数据
    Private Sub InitLvData()
        Dim j As Integer
        Dim RecCount As Long
        Dim k As Long
        Dim ItemStr As String()
        Dim ReportData As String
        Dim ItemLv As ListViewItem
        Try
            LvData.Items.Clear()
            ' Builds four 0/1 flags joined by "@@" in the order documents, sub-items, effective,
            ' not effective. For example, documents and effective checked gives "1@@0@@1@@0".
            ' Choosing all parts leaves both effect flags at 0.
            ReportParameter.ReportBrl.CheckPsm = IIf(ChkHasDoc.Checked, 1, 0) & "@@" & IIf(ChkHasSub.Checked, 1, 0) & "@@" & IIf(OptEffect.Checked, 1, 0) & "@@" & IIf(OptNotEffect.Checked, 1, 0)
            ' Returns how many result rows exist after applying summation, effective date, summary
            ' condition and sort order; rows are then fetched one by one by index.
            DataCount = ReportParameter.ReportBrl.GetPartSum(ReportId, IsSum, EffectDate, Viewtype, DescriptCollection, SortingProps)

            ' No rows: the progress group is hidden and the preview title is reset, with LvData
            ' left empty.
            If DataCount = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_represunull"), MsgBoxStyle.Information)
                GbProcess.Visible = False
                GbStep3.Text = ResourceComm.GetResourceInfo("M_reppreview")
                Exit Sub
            End If
            GbStep3.Text = ResourceComm.GetResourceInfo("M_repprecount") & " [" & DataCount & "] " & ResourceComm.GetResourceInfo("M_fewrecords")
            ProBar.Maximum = DataCount
            ' RecCount is still 0 here, so the first label shows zero rows obtained; counting
            ' starts at 1 for the loop.
            LbProcess.Text = ResourceComm.GetResourceInfo("M_conutdata") & "[" & DataCount & "]" & ResourceComm.GetResourceInfo("M_isobataining") & "[" & RecCount & "]" & ResourceComm.GetResourceInfo("M_fewdata")
            RecCount = 1
            LvData.BeginUpdate()

            ' Rows are fetched with a zero-based index from 0 to DataCount - 1, and the progress
            ' bar advances once per row.
            For k = 0 To DataCount - 1
                ProBar.Increment(1)
                LbProcess.Text = ResourceComm.GetResourceInfo("M_conutdata") & "[" & DataCount & "]" & ResourceComm.GetResourceInfo("M_isobataining") & "[" & RecCount & "]" & ResourceComm.GetResourceInfo("M_fewdata")
                LbProcess.Refresh()
                ReportData = ReportParameter.ReportBrl.GetReportData(k)
                ' Fields are separated by "@@". The first becomes the item text and the last is
                ' used for the item's name.
                ItemStr = Split(ReportData, "@@")
                ItemLv = New ListViewItem(ItemStr(0).ToString().Trim())
                ' The name joins the last field with "__" and the running row number, so
                ' duplicates stay distinct. For example, "A@@B@@X1" as row 1 gives "X1__1".
                ItemLv.Name = ItemStr(UBound(ItemStr)) & "__" & RecCount

                RecCount = RecCount + 1
                For j = 1 To LvData.Columns.Count - 1

                    ' Each row must hold at least as many fields as there are columns; a shorter
                    ' row raises an index error that the catch reports.
                    ItemLv.SubItems.Add(Split(ReportData, "@@")(j).Trim())
                Next j
                LvData.Items.Add(ItemLv)
            Next k
            LvData.EndUpdate()
            GbProcess.Visible = False
        Catch ex As Exception
            MsgBox(ex.Message & ResourceComm.GetResourceInfo("M_loaddataerr"), MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub CadOutput()
        Dim ErrMsg As String = ""
        Try
            ' Back is hidden because this path skips steps one and two entirely.
            CmdPre.Visible = False
            ' A fixed part-detail report is used with level ordering, all 10 layers, root part
            ' included, no summation and no summary condition.
            CmbReportID.Text = ResourceComm.GetResourceInfoReplace("M_partdetail")
            ReportId = ResourceComm.GetResourceInfoReplace("M_partdetail")
            InitLstFields()
            SortingProps = "preport.pdm_report_level"
            LayerNum = 10
            IsSum = False
            DescriptCollection = ""
            HasRootPart = True
            ' With a date parameter the effective date comes from ReportParameter.StrDate;
            ' otherwise the current time is used.
            If ReportParameter.IsDate = True Then
                EffectDate = CDate(ReportParameter.StrDate).ToString()
            Else
                EffectDate = Now.ToString()
            End If
            If StatusId = "" Then
                bCfg = False
            Else
                bCfg = True
            End If

            IsContinuous = False
            IsStatus = False
            Cursor.Current = Cursors.WaitCursor
            ' No order ID: "prt" runs the part report and "prd" the product report. Any other
            ' value leaves ErrMsg empty and the preview continues. With an order ID the order
            ' report runs.
            If orderID = "" Then
                If PrdOrPart = "prt" Then
                    ErrMsg = ReportParameter.ReportBrl.ExecPartReport(ObjectID, StatusId, EffectDate, IsSum, Viewtype, LayerNum, bCfg, ReportParameter.IsDate, HasRootPart, PrdInnercode, IIf(ReportParameter.IsProduct, True, False), "")
                ElseIf PrdOrPart = "prd" Then
                    ErrMsg = ReportParameter.ReportBrl.ExecPrdReport(ObjectID, StatusId, EffectDate, IsSum, Viewtype, LayerNum, bCfg, ReportParameter.IsDate, HasRootPart)
                End If
            Else
                ErrMsg = ReportParameter.ReportBrl.ExecOrderReport(ObjectID, StatusId, ReportParameter.OrderID, EffectDate, IsSum, Viewtype, LayerNum, bCfg, ReportParameter.IsDate, HasRootPart, PrdInnercode, IIf(ReportParameter.IsProduct, True, False), "")

            End If
            ' A non-empty string from the business layer means the report failed; the form stays
            ' as it is.
            If ErrMsg <> "" Then

                MsgBox(ResourceComm.GetResourceInfo("M_reperrorcheck") & Chr(10) & ResourceComm.GetResourceInfo("M_ErrorReason") & ErrMsg, MsgBoxStyle.Information)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ' Multi-class reports get checkboxes, select-all, the sign group and the document
            ' output button; IsTrans records this for FormResize.
            If ReportParameter.ReportBrl.IsMultiClsReport(ReportId) Then
                ChkSelAll.Visible = True
                GbSign.Visible = True
                CmdOutPut.Visible = True
                IsTrans = True
                LvData.CheckBoxes = True

            Else
                ChkSelAll.Visible = False
                GbSign.Visible = False
                CmdOutPut.Visible = False
                IsTrans = False
                LvData.CheckBoxes = False
            End If
            InitLvCol()
            InitLvData()
            ' Jumps directly to page 3 and labels the Next button as the Excel export, which
            ' CmdNext_Click recognises by its caption.
            ActivePage = 3
            CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&N)"


            CmdNext.AutoSize = True
            CmdNext.Enabled = True
            FormResize()
            GbStep3.Visible = True
            GbStep2.Visible = False
            GbStep1.Visible = False
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ResourceComm.GetResourceInfo("M_exporterror") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub CmdDEl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDEl.Click
        Try
            ' Moves the selected sort field back to the end of the available list.
            If LstFieldSorting.SelectedItem Is Nothing = True Then
                Exit Sub
            End If
            Dim OldSelectIndex As Integer
            Dim OldSelectValue As String
            OldSelectValue = LstFieldSorting.SelectedItem.ToString()
            OldSelectIndex = LstFieldSorting.SelectedIndex
            If LstFieldSorting.Items.Count = 0 Then
                Exit Sub
            End If
            Dim nSel As Integer
            nSel = OldSelectIndex
            If LstFieldSorting.SelectedIndex <> -1 Then
                LstFields.Items.Add(LstFieldSorting.SelectedItem.ToString().Trim())
                LstFieldSorting.Items.RemoveAt(LstFieldSorting.SelectedIndex)
            End If
            ' Keeps the selection at the same position if an item still exists there. For example,
            ' removing index 1 of three leaves index 1 selected.
            If nSel < LstFieldSorting.Items.Count And nSel <> -1 Then
                LstFieldSorting.SelectedIndex = nSel
            End If
            If LstFields.Items.Count > 0 Then
                CmdAdd.Enabled = True
            End If
            If LstFieldSorting.Items.Count = 0 Then
                CmdDEl.Enabled = False
            End If

            If LstFields.Items.Count > 0 Then
                CmdAdd.Enabled = True
            End If
            ' The scroll bar range follows the number of sort fields; VScroll1_Scroll uses it to
            ' reorder them.
            VScroll1.Maximum = LstFieldSorting.Items.Count
            VScroll1.Minimum = 1
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ChkSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelAll.Click

        Dim i As Integer

        If ChkSelAll.Checked = True Then
            ' Checks or unchecks every row to match the select-all box; this only has a visible
            ' effect when checkboxes are shown for multi-class reports.
            For i = 0 To LvData.Items.Count - 1
                LvData.Items(i).Checked = True
            Next i
        Else
            For i = 0 To LvData.Items.Count - 1
                LvData.Items(i).Checked = False
            Next i
        End If

    End Sub

    Private Sub CmbReportID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbReportID.SelectedIndexChanged

        Try
            ' Name and remark are refreshed for any selection, including the blank entry.
            TxtReportName.Text = ReportParameter.ReportBrl.GetReportName(CmbReportID.Text.ToString().Trim())
            TxtReportRemark.Text = ReportParameter.ReportBrl.GetReportRemark(CmbReportID.Text.ToString().Trim())
            If (CmbReportID.Text.Trim() = "") Then
                LstFields.Items.Clear()
            Else
                ReportId = CmbReportID.Text.Trim()
                InitLstFields()
            End If
            ' Sort fields are always cleared, because the fields they name belong to the previous
            ' report.
            LstFieldSorting.Items.Clear()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Report data held by the business layer is closed before the form goes away.
        ReportParameter.ReportBrl.CloseReportData()
        Me.Close()
    End Sub

    Private Sub OptCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptCondition.Click
        Dim FrmCollector As FrmCollectCondition = New FrmCollectCondition()
        FrmCollector.IsSelectCondition = True
        ' The condition is stored only when the dialog returns OK; cancelling keeps the earlier
        ' DescriptCollection.
        If FrmCollector.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DescriptCollection = "description:" & FrmCollector.SelectCondition
        End If
        FrmCollector.Dispose()
    End Sub
    Private Sub CmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNext.Click
        Dim ErrMsg As String = ""
        Dim i As Integer, j As Integer
        Dim Err As String = ""
        Try
            ' On page 3 the Next button carries the export caption, so the click exports first.
            ' The page checks below then find nothing to advance, and only the page-3 layout is
            ' refreshed.
            If CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&N)" Or CmdNext.Text = ResourceComm.GetResourceInfo("M_exporttxt") & "(&N)" Then

                OutputToExcel()
            End If
            If ActivePage = 1 Then
                If CmbReportID.Text.Trim.ToString = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_pspecifyrep"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ReportId = CmbReportID.Text.Trim().ToString()
                SortingProps = ""
                ' Each sort-list entry is matched by display name to ColReportFields, and the
                ' matching key is appended with a leading comma.
                For i = 0 To LstFieldSorting.Items.Count - 1
                    For j = 1 To ColReportFields.Count
                        If LstFieldSorting.Items(i).ToString() = ColReportFields(j)(2).ToString() Then
                            SortingProps = SortingProps & "," & ColReportFields(j)(1).ToString.Trim
                        End If
                    Next
                Next
                ' Strips the leading comma. For example, ",code,name" becomes "code,name".
                SortingProps = Mid(SortingProps, 2)
                ChkDiff.Visible = False
            ElseIf ActivePage = 2 Then
                If OptOne.Checked = True Then LayerNum = 1
                If OptAll.Checked = True Then LayerNum = 10
                If OptComfirm.Checked = True Then
                    If Trim(CmbLayer.Text) = "" Then
                        MsgBox(ResourceComm.GetResourceInfo("M_psspecnumoflay"), MsgBoxStyle.Information)
                        Exit Sub
                    Else
                        ' Val reads the leading number from the text, so "3" gives 3; the list
                        ' offers 1 to 10.
                        LayerNum = Val(CmbLayer.Text.Trim)
                    End If
                End If
                If ChkSumNumber.Checked Then
                    IsSum = True
                Else
                    IsSum = False
                End If

                If ChkTopNod.Checked Then
                    HasRootPart = True
                Else
                    HasRootPart = False
                End If
                If ReportParameter.IsDate = True Then
                    EffectDate = CDate(ReportParameter.StrDate).ToString()
                Else
                    EffectDate = Now.ToString()
                End If

                If StatusId = "" Then
                    bCfg = False
                Else
                    bCfg = True
                End If

                If ChkConPrint.Checked = True Then
                    IsContinuous = True
                Else
                    IsContinuous = False
                End If
                If OptNot.Checked = True Then
                    DescriptCollection = ""
                ElseIf OptDefault.Checked = True Then
                    DescriptCollection = ReportParameter.ReportBrl.GetDefaultCollection(ReportId)
                ElseIf Not OptCondition.Checked Then
                    DescriptCollection = ""
                End If

                Me.Cursor = Cursors.WaitCursor

                ProBar.Value = 0
                ' The progress group is placed and shown, and DoEvents lets it paint before the
                ' report call blocks the UI thread.
                GbProcess.Visible = True

                GbProcess.Left = 5
                GbProcess.Top = Me.Height / 2 - GbProcess.Height
                LbProcess.Left = ProBar.Left
                LbProcess.Top = ProBar.Top - LbProcess.Height - 10
                ProBar.Visible = True
                LbProcess.Visible = True
                LbProcess.Text = ResourceComm.GetResourceInfo("M_sysoperawait")
                LbProcess.ForeColor = Color.Blue
                GbProcess.ResumeLayout(True)
                Application.DoEvents()

                ' Same dispatch as in CadOutput, now using the options collected on this page.
                If orderID = "" Then
                    If PrdOrPart = "prt" Then
                        ErrMsg = ReportParameter.ReportBrl.ExecPartReport(ObjectID, StatusId, EffectDate, IsSum, Viewtype, LayerNum, bCfg, ReportParameter.IsDate, HasRootPart, PrdInnercode, IIf(ReportParameter.IsProduct, True, False), "")
                    ElseIf PrdOrPart = "prd" Then
                        ErrMsg = ReportParameter.ReportBrl.ExecPrdReport(ObjectID, StatusId, EffectDate, IsSum, Viewtype, LayerNum, bCfg, ReportParameter.IsDate, HasRootPart)
                    End If
                Else
                    ErrMsg = ReportParameter.ReportBrl.ExecOrderReport(ObjectID, StatusId, ReportParameter.OrderID, EffectDate, IsSum, Viewtype, LayerNum, bCfg, ReportParameter.IsDate, HasRootPart, PrdInnercode, IIf(ReportParameter.IsProduct, True, False), "")

                End If

                ' On failure, Exit Sub returns before ActivePage is incremented, so the wizard
                ' stays on page 2.
                If ErrMsg <> "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_reperrorcheck") & Chr(10) & ResourceComm.GetResourceInfo("M_ErrorReason") & ErrMsg, MsgBoxStyle.Information)
                    Cursor.Current = Cursors.Default
                    Me.Cursor = Cursors.Default
                    GbProcess.Visible = False
                    Exit Sub
                End If
                If ReportParameter.ReportBrl.IsMultiClsReport(ReportId) Then
                    ChkSelAll.Visible = True
                    GbSign.Visible = True
                    CmdOutPut.Visible = True
                    LvData.CheckBoxes = True
                    IsTrans = True
                Else
                    IsTrans = False
                    ChkSelAll.Visible = False
                    GbSign.Visible = False
                    CmdOutPut.Visible = False
                    LvData.CheckBoxes = False
                    LvData.Height = GbStep3.Height - 20
                End If

                InitLvCol()
                InitLvData()

                Me.Cursor = Cursors.Default
            End If

            ' Pages only go up to 3; page 3 keeps its layout on later clicks.
            If ActivePage < 3 Then
                ActivePage = ActivePage + 1
            End If

            If ActivePage = 2 Then
                GbStep2.Visible = True
                GbStep1.Visible = False
                GbStep3.Visible = False
                ' GbStep2 is moved into the top panel of SplitContainer1 before FormResize sizes
                ' it.
                GbStep2.Parent = SplitContainer1.Panel1
                GbStep2.Top = 5
                GbStep2.Left = 10
                CmdPre.Enabled = True
                CmdNext.Enabled = True
                CmdNext.Text = ResourceComm.GetResourceInfo("M_next") & "(&N)"

            ElseIf ActivePage = 3 Then
                GbStep3.Visible = True
                GbStep2.Visible = False
                GbStep1.Visible = False
                CmdPre.Enabled = True
                CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&N)"
                CmdNext.Enabled = True
                CmdNext.Text = ResourceComm.GetResourceInfo("C_importexcel") & "(&N)"
            End If
            ' The technical-route button is hidden once the user moves forward.
            CmdTech.Visible = False
            FormResize()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            GbProcess.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' OptAll.Click is also handled by OptOne_Click; both disable and clear CmbLayer, so running
    ''' both changes nothing further.
    ''' </summary>
    Private Sub OptAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptAll.Click
        CmbLayer.Enabled = False
        CmbLayer.Text = ""
    End Sub

    Private Sub OptOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptOne.Click, OptAll.Click
        CmbLayer.Enabled = False
        CmbLayer.Text = ""
    End Sub

    Private Sub FrmReportOutPut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        Me.CenterToScreen()

        InitText()
        ' The layer combo offers 1 to 10, matching the 10 used for all layers.
        For I = 1 To 10

            CmbLayer.Items.Add(I)
        Next I
        GbStep1.Visible = True

        GbStep2.Visible = False
        GbStep3.Visible = False
        InitCmbReportID()
        CmbReportID.Text = ReportParameter.ReportId
        ActivePage = 1

        ' These copies must be made before CadOutput, which reads ObjectID, StatusId,
        ' PrdInnercode, Viewtype, PrdOrPart and orderID.
        ObjectID = ReportParameter.StrId
        StatusId = Trim(ReportParameter.StatusId)
        PrdInnercode = ReportParameter.PrdInnercode
        Viewtype = ReportParameter.Viewtype
        PrdOrPart = ReportParameter.PrdOrPart
        orderID = ReportParameter.OrderID
        CmbSAP.Visible = False
        ' CAD calls skip the wizard steps and go straight to the preview.
        If ReportParameter.bParaCad = True Then
            CadOutput()
        End If
        FormResize()
    End Sub
    Private Sub InitText()
        GbStep1.Text = ResourceComm.GetResourceInfo("C_selreptype")
        LbSort.Text = ResourceComm.GetResourceInfo("C_sortfield")
        LbOutPut.Text = ResourceComm.GetResourceInfo("C_opfield")
        LbRemark.Text = ResourceComm.GetResourceInfo("C_selsfandadjspl")
        LbReportRemark.Text = ResourceComm.GetResourceInfo("C_note") & ":"
        LbReportName.Text = ResourceComm.GetResourceInfo("C_reportname") & ":"
        LbReportID.Text = ResourceComm.GetResourceInfo("C_reportid") & ":"
        GbStep2.Text = ResourceComm.GetResourceInfo("C_repoption")
        GbStep3.Text = ResourceComm.GetResourceInfo("M_reppreview")

        ' The Next captions set here and in other handlers are compared as text in CmdNext_Click,
        ' so the resource keys and the "(&N)" suffix must stay identical.
        CmdOutPut.Text = ResourceComm.GetResourceInfo("C_exportimage") & "(&D)"
        GbSign.Text = ResourceComm.GetResourceInfo("C_sigh")
        OptMix.Text = ResourceComm.GetResourceInfo("C_mix")
        OptPrint.Text = ResourceComm.GetResourceInfo("C_printed")
        OptHandScript.Text = ResourceComm.GetResourceInfo("C_handwritten")
        OptNotSign.Text = ResourceComm.GetResourceInfo("C_notsigh")
        ChkSelAll.Text = ResourceComm.GetResourceInfo("C_selectall")
        LbProcess.Text = ResourceComm.GetResourceInfo("C_orgdata")
        GbSerial.Text = ResourceComm.GetResourceInfo("C_repoption")
        ChkDiff.Text = ResourceComm.GetResourceInfo("C_markdiffer")
        ChkTopNod.Text = ResourceComm.GetResourceInfo("C_arootoutput")
        ChkConPrint.Text = ResourceComm.GetResourceInfo("C_repidconop")
        GbChkPsm.Text = ResourceComm.GetResourceInfo("C_prostrucheck")
        OptAllPart.Text = ResourceComm.GetResourceInfo("C_all")
        OptNotEffect.Text = ResourceComm.GetResourceInfo("C_noeffect")
        OptEffect.Text = ResourceComm.GetResourceInfo("M_effect")
        ChkHasSub.Text = ResourceComm.GetResourceInfo("C_nosubitem")
        ChkHasDoc.Text = ResourceComm.GetResourceInfo("C_noimage")
        GbCollection.Text = ResourceComm.GetResourceInfo("C_summarycon")
        OptCondition.Text = ResourceComm.GetResourceInfo("C_selsumcond")
        OptDefault.Text = ResourceComm.GetResourceInfo("C_usedefsumcon")
        OptNot.Text = ResourceComm.GetResourceInfo("C_sumcondnotuse")
        GbSum.Text = ResourceComm.GetResourceInfoReplace("C_mergeofsamepart")
        ChkSumNumber.Text = ResourceComm.GetResourceInfoReplace("C_samepartncoftotal")
        GbLayer.Text = ResourceComm.GetResourceInfo("C_prostrunumoflay")
        OptComfirm.Text = ResourceComm.GetResourceInfo("C_speclay")
        OptAll.Text = ResourceComm.GetResourceInfo("C_all")
        OptOne.Text = ResourceComm.GetResourceInfo("C_singlelay")
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        CmdNext.Text = ResourceComm.GetResourceInfo("M_next") & "(&N)"
        CmdPre.Text = ResourceComm.GetResourceInfo("C_back") & "(&P)"
        CmdTech.Text = ResourceComm.GetResourceInfo("C_techroute") & "(&R)"
        Me.Text = ResourceComm.GetResourceInfo("C_repexpwiz")
    End Sub

    Private Sub CmdPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPre.Click


        ' On page 1 Back only disables itself.
        If ActivePage > 1 Then

            If ActivePage = 3 Then

                CmdNext.AutoSize = True
                ' Leaving page 3 moves the buttons back by 3 pixels, the opposite of the 3-pixel
                ' shift FormResize applies on page 3.
                CmdTech.Left = CmdTech.Left + 3
                CmdPre.Left = CmdPre.Left + 3
                CmdNext.Left = CmdNext.Left + 3
                CmdCancel.Left = CmdNext.Left + CmdNext.Width + 3
            End If

            ActivePage = ActivePage - 1
        Else
            CmdPre.Enabled = False
            Exit Sub
        End If
        If ActivePage = 1 Then
            GbStep1.Visible = True
            GbStep3.Visible = False
            GbStep2.Visible = False
            CmdPre.Enabled = False
            CmdNext.Enabled = True

            FormResize()
        ElseIf ActivePage = 2 Then
            GbStep2.Visible = True
            GbStep3.Visible = False
            GbStep1.Visible = False
            CmdPre.Enabled = True
            CmdNext.Enabled = True
            FormResize()
        End If
        ' Any backward step restores the Next caption and places Next and Back to the left of
        ' Cancel with 5-pixel gaps.
        CmdNext.Text = ResourceComm.GetResourceInfo("M_next") & "(&N)"
        CmdNext.Width = 73
        CmdNext.Left = CmdCancel.Left - CmdNext.Width - 5
        CmdPre.Left = CmdNext.Left - CmdPre.Width - 5
        CmdNext.AutoSize = True

    End Sub

    Private Sub CmdOutPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOutPut.Click


        Dim SignedType As Integer


        Try
            ' Signature type is 1 for none, 2 for handwritten, 3 for printed and 4 for mixed; it
            ' stays 0 if no option is checked.
            If OptNotSign.Checked Then
                SignedType = 1
            ElseIf OptHandScript.Checked Then
                SignedType = 2
            ElseIf OptPrint.Checked Then
                SignedType = 3
            ElseIf OptMix.Checked Then
                SignedType = 4
            End If
            ' The ListView is passed whole, so its rows and any checkboxes go with it to the
            ' document output.
            ClsOffice.OutputDocument(LvData, SignedType)

        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_expimaerror"), MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click

        Try
            If LstFields.SelectedItem Is Nothing = True Then
                Exit Sub
            End If
            Dim OldSelectIndex As Integer
            Dim OldSelectValue As String
            OldSelectValue = LstFields.SelectedItem.ToString()
            OldSelectIndex = LstFields.SelectedIndex
            If LstFields.Items.Count = 0 Then
                Exit Sub
            End If
            If OldSelectIndex < 0 Then
                Exit Sub
            End If

            ' Moves the selected field to the end of the sort list, which puts it last in sort
            ' priority.
            LstFields.Items.RemoveAt(OldSelectIndex)
            LstFieldSorting.Items.Add(OldSelectValue)
            ' The selection stays on the same index, or steps back one if the last item was moved.
            ' For example, moving index 2 of three selects index 1.
            If OldSelectIndex < LstFields.Items.Count Then
                LstFields.SelectedIndex = OldSelectIndex
            Else
                LstFields.Refresh()
                If OldSelectIndex > 0 Then LstFields.SelectedIndex = OldSelectIndex - 1
            End If
            If LstFieldSorting.Items.Count > 0 Then
                CmdDEl.Enabled = True
            End If
            If LstFields.Items.Count = 0 Then
                CmdAdd.Enabled = False
            End If

            ' The sort list's first entry is selected so the scroll bar has an item to move.
            LstFieldSorting.SelectedIndex = 0
            VScroll1.Maximum = LstFieldSorting.Items.Count
            VScroll1.Minimum = 1
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OptComfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptComfirm.Click
        If OptComfirm.Checked = True Then
            CmbLayer.Enabled = True
        Else
            CmbLayer.Enabled = False

        End If
    End Sub

    Private Sub VScroll1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        If Me.LstFieldSorting.SelectedIndex = -1 Then
            Exit Sub
        End If
        If Me.VScroll1.Value > Me.LstFieldSorting.Items.Count Then Exit Sub

        ' Only single up or down steps are acted on; the end-of-scroll event is ignored.
        If e.Type = ScrollEventType.EndScroll Then
            Exit Sub
        End If


        ' The list is disabled while two entries are swapped and re-enabled afterwards.
        Me.LstFieldSorting.Enabled = False
        Dim Field As String

        If e.Type = ScrollEventType.SmallDecrement Then
            Field = Me.LstFieldSorting.SelectedItem.ToString()

            ' Moving the first entry up swaps it with the last instead of shifting the list. For
            ' example, [A,B,C] with A selected becomes [C,B,A] with A selected.
            If Me.LstFieldSorting.SelectedIndex = 0 Then
                Me.LstFieldSorting.Items(LstFieldSorting.SelectedIndex) = Me.LstFieldSorting.Items(LstFieldSorting.Items.Count - 1)
                Me.LstFieldSorting.Items(LstFieldSorting.Items.Count - 1) = Field
                Me.LstFieldSorting.SelectedIndex = LstFieldSorting.Items.Count - 1
            Else
                Me.LstFieldSorting.Items(LstFieldSorting.SelectedIndex) = Me.LstFieldSorting.Items(LstFieldSorting.SelectedIndex - 1)
                Me.LstFieldSorting.Items(LstFieldSorting.SelectedIndex - 1) = Field
                Me.LstFieldSorting.SelectedIndex = LstFieldSorting.SelectedIndex - 1
            End If
        ElseIf e.Type = ScrollEventType.SmallIncrement Then
            Field = LstFieldSorting.SelectedItem.ToString()
            ' Moving the last entry down swaps it with the first. Otherwise, the selected entry
            ' trades places with its lower neighbour and the selection follows it.
            If LstFieldSorting.SelectedIndex = LstFieldSorting.Items.Count - 1 Then
                LstFieldSorting.Items(LstFieldSorting.SelectedIndex) = LstFieldSorting.Items(0)
                LstFieldSorting.Items(0) = Field
                LstFieldSorting.SelectedIndex = 0
            Else
                LstFieldSorting.Items(LstFieldSorting.SelectedIndex) = LstFieldSorting.Items(LstFieldSorting.SelectedIndex + 1).ToString
                LstFieldSorting.Items(LstFieldSorting.SelectedIndex + 1) = Field
                LstFieldSorting.SelectedIndex = LstFieldSorting.SelectedIndex + 1
            End If
        End If
        Me.LstFieldSorting.Enabled = True
    End Sub

    Private Sub LstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstFields.DoubleClick
        ' Double-clicking an available field adds it to the sort list.
        CmdAdd_Click(sender, e)
    End Sub

    Private Sub LstFieldSorting_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstFieldSorting.DoubleClick
        ' Double-clicking a sort field removes it back to the available list.
        CmdDEl_Click(sender, e)
    End Sub

    Private Sub FrmReportOutPut_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If IsInitializing Then Exit Sub
        FormResize()
    End Sub
    Private Sub FormResize()

        ' Only the page in ActivePage is laid out; the button row below it is recomputed for every
        ' page.
        Select Case ActivePage
            Case 3
                GbStep3.Width = Me.SplitContainer1.Panel1.Width - 10
                GbStep3.Height = Me.SplitContainer1.Panel1.Height - 10
                ' GbStep3 fills the top panel, and LvData is reparented into it so its size
                ' follows the group.
                GbStep3.Parent = Me.SplitContainer1.Panel1
                GbStep3.Top = 5
                GbStep3.Left = 5
                CmdTech.Left = CmdTech.Left - 3
                CmdPre.Left = CmdPre.Left - 3
                CmdNext.Left = CmdNext.Left - 3
                LvData.Parent = GbStep3
                ' When the sign group is shown, LvData leaves room for it and for the select-all
                ' checkbox placed under the list.
                If IsTrans = True Then
                    LvData.Height = GbStep3.Height - GbSign.Height - 30
                Else
                    LvData.Height = GbStep3.Height - 20
                End If
                LvData.Width = GbStep3.Width - 20

                LvData.Top = 15
                LvData.Left = 10

                ChkSelAll.Left = LvData.Left
                ChkSelAll.Top = LvData.Top + LvData.Height + 15
                GbSign.Top = ChkSelAll.Top - 10
                ' The sign group and output button are right-aligned inside GbStep3, with the
                ' button just right of the group.
                GbSign.Left = GbStep3.Width - GbSign.Width - CmdOutPut.Width - 15
                CmdOutPut.Top = GbSign.Top + 8
                CmdOutPut.Left = GbSign.Left + GbSign.Width + 5
            Case 2
                GbStep2.Height = Me.SplitContainer1.Panel1.Height - 10
                GbStep2.Width = Me.SplitContainer1.Panel1.Width - 10
                GbStep2.Top = 10
                GbStep2.Left = 5
                GbLayer.Width = GbStep2.Width - 60
                GbSum.Width = GbLayer.Width
                GbCollection.Width = GbLayer.Width
                GbChkPsm.Width = GbLayer.Width
                GbSerial.Width = GbLayer.Width
                ' The free height is split into six equal gaps used between the stacked groups.
                ' For example, a height of 500, a group height of 60 and a button panel of 40
                ' gives (500-240-40)/6, which rounds to a gap of 37.
                GbLayer.Top = (GbStep2.Height - 4 * GbLayer.Height - Me.SplitContainer1.Panel2.Height) / 6
                GbLayer.Left = 30
                GbSum.Left = GbLayer.Left
                GbCollection.Left = GbLayer.Left
                GbChkPsm.Left = GbLayer.Left
                GbSerial.Left = GbLayer.Left

                ' Each group sits one gap below the previous group's bottom; the last one is
                ' pulled up 5 pixels.
                GbSum.Top = GbLayer.Top + GbLayer.Height + GbLayer.Top
                GbCollection.Top = GbSum.Top + GbSum.Height + GbLayer.Top
                GbChkPsm.Top = GbCollection.Top + GbCollection.Height + GbLayer.Top
                GbSerial.Top = GbChkPsm.Top + GbChkPsm.Height + GbLayer.Top - 5
                GbProcess.Width = GbStep2.Width - 10
                GbProcess.Left = 5
                GbProcess.Top = Me.Height / 2 - GbProcess.Height
                ProBar.Width = GbProcess.Width - 10
                ProBar.Left = 5
                LbProcess.Left = ProBar.Left
            Case 1
                GbStep1.Width = Me.SplitContainer1.Panel1.Width - 10
                GbStep1.Height = Me.SplitContainer1.Panel1.Height - 10
                GbStep1.Top = 10
                GbStep1.Left = 5
                LbReportID.Top = 30
                LbReportID.Left = 30
                LbReportName.Left = LbReportID.Left
                CmbReportID.Top = LbReportID.Top
                CmbReportID.Left = LbReportID.Left + LbReportID.Width + 10
                TxtReportName.Top = CmbReportID.Top + CmbReportID.Height + 10
                LbReportName.Top = TxtReportName.Top
                TxtReportName.Left = CmbReportID.Left
                LbReportRemark.Left = LbReportID.Left
                TxtReportRemark.Top = TxtReportName.Top + TxtReportName.Height + 10
                TxtReportRemark.Left = CmbReportID.Left
                LbReportRemark.Top = TxtReportRemark.Top
                LbOutPut.Left = LbReportID.Left
                LbOutPut.Top = TxtReportRemark.Top + TxtReportRemark.Height + 20
                LstFields.Top = LbOutPut.Top
                LstFields.Left = LbOutPut.Left + LbOutPut.Width + 10
                LstFields.Height = GbStep1.Height - LstFields.Top - 10
                ' The available list and the sort list share the width left after margins, the add
                ' button and the scroll bar, half each.
                LstFields.Width = (GbStep1.Width - LstFields.Left - CmdAdd.Width - LbOutPut.Left - VScroll1.Width - 20) / 2
                CmdAdd.Left = LstFields.Left + LstFields.Width + 10
                ' The add button sits two fifths of the way down the list, with the remove button
                ' just below it.
                CmdAdd.Top = LstFields.Top + 2 * CInt(LstFields.Height / 5)
                CmdDEl.Top = CmdAdd.Top + CmdAdd.Height + 10
                CmdDEl.Left = CmdAdd.Left
                LbSort.Top = LbOutPut.Top
                LbSort.Left = CmdAdd.Left + CmdAdd.Width - LbSort.Width
                LstFieldSorting.Top = LbSort.Top
                LstFieldSorting.Left = LbSort.Left + LbSort.Width + 10
                LstFieldSorting.Width = LstFields.Width
                LstFieldSorting.Height = LstFields.Height
                VScroll1.Top = LstFieldSorting.Top
                VScroll1.Left = LstFieldSorting.Left + LstFieldSorting.Width
                LbRemark.Left = LbOutPut.Left
                LbRemark.Top = LbOutPut.Top + LbOutPut.Height + 20
                TxtReportRemark.Width = GbStep1.Width - TxtReportRemark.Left - LbReportRemark.Left
        End Select
        ' The buttons are right-aligned in the bottom panel in the order Tech, Back, Next, Cancel,
        ' with 3-pixel gaps; these absolute positions replace the earlier per-page shifts.
        CmdTech.Left = Me.SplitContainer1.Panel2.Width - CmdNext.Width - CmdPre.Width - CmdCancel.Width - CmdTech.Width - 14
        CmdPre.Left = CmdTech.Left + CmdTech.Width + 3
        CmdNext.Left = CmdPre.Left + CmdPre.Width + 3
        CmdCancel.Left = CmdNext.Left + CmdNext.Width + 3
        CmdNext.AutoSize = True
    End Sub
End Class

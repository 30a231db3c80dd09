' A form that lists system log records, pages through them, and lets the user locate, copy, export
' to Excel or text, or clear them. Load sets the captions and counts all "syslog" records, but
' leaves the list empty. Query builds a SQL string, loads it into rstDocs, and FillLv shows one
' page; the page buttons, the whole-list toggle and resizing change curPage or disByPage and call
' FillLv again. SetToolStrip2 then enables the page buttons to match curPage and totPage. The page
' buttons start disabled, so paging cannot run before a query has set rstDocs; logCount is
' compared with the rows on screen to decide whether Clear stays enabled.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.SystemLog
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Public Class FrmSystemLog
    ''' <summary>
    ''' Also the column searched by TxtLocate; set by a header click and reset to 0 on load.
    ''' </summary>
    Dim colIndex As Integer             '排序的列，从0开始
    ''' <summary>
    ''' Set on right-click to the text of the cell under the pointer, and read by the Copy menu
    ''' item.
    ''' </summary>
    Dim copyName As String              '右键菜单复制的内容
    ''' <summary>
    ''' Number of log records counted at load. Stays 0 when there are none.
    ''' </summary>
    Dim logCount As Long                '记录的条数
    ''' <summary>
    ''' True while the list shows one page at a time; ToolStrip_Whole flips it.
    ''' </summary>
    Dim disByPage As Boolean
    ''' <summary>
    ''' Rows per page; FillLv overwrites it with the recordset page size, or with the full record
    ''' count when paging is off.
    ''' </summary>
    Dim pageSize As Integer
    Dim curPage As Integer
    Dim totPage As Integer
    ''' <summary>
    ''' Recordset from the last query; it is Nothing until TsbQuery has run.
    ''' </summary>
    Dim rstDocs As Evvovo.FenmeNo.BRL.Common.PDMObjects
    Dim sqlSource As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing is True only while InitializeComponent runs.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Private Sub FrmSystemLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitText()
        Dim logProps As DEL.ClassProp.ColProperties
        Dim obj As Collection = New Collection
        logProps = New DEL.ClassProp.ColProperties
        ' All page buttons stay disabled until FillLv calls SetToolStrip2, so none can use rstDocs
        ' before a query has created it.
        ToolStrip_Top.Enabled = False
        ToolStrip_PrePage.Enabled = False
        ToolStrip_End.Enabled = False
        ToolStrip_NextPage.Enabled = False
        ToolStrip_Whole.Enabled = False
        logProps.ClsId = "syslog"
        '初始化
        logProps.ClassprosInitialize()
        '取出符合条件的记录集
        obj = logProps.GetObjColWhere("")
        ' A null or empty collection leaves logCount at 0.
        If Not obj Is Nothing AndAlso obj.Count > 0 Then
            '记录条数
            logCount = obj.Count
        End If

        ' Restores the column widths saved under the same "FrmSystemLog" key that TsbExit_Click
        ' writes.
        LvGetColumnWidth(LvLog, "FrmSystemLog")
        colIndex = 0
        '分页
        disByPage = True
        pageSize = 30
        curPage = 1
        totPage = 1
    End Sub

    Private Sub InitText()
        '初始化工具条上的说明文字
        Me.TsbQuery.Text = ResourceComm.GetResourceInfo("C_select")
        Me.TsbToExcel.Text = ResourceComm.GetResourceInfo("C_saveExcel")
        Me.TsbToTxt.Text = ResourceComm.GetResourceInfo("C_saveTxt")
        Me.TsbClear.Text = ResourceComm.GetResourceInfo("C_clear")
        Me.TsbExit.Text = ResourceComm.GetResourceInfo("C_exit")
        Me.LbLocate.Text = ResourceComm.GetResourceInfo("C_an") + ResourceComm.GetResourceInfo("C_user") + ResourceComm.GetResourceInfo("C_dingwei") + ":"
        '初始化listview中的text
        Me.who.Text = ResourceComm.GetResourceInfo("C_user")
        Me.atwhere.Text = ResourceComm.GetResourceInfo("C_computer")
        Me.atWhen.Text = ResourceComm.GetResourceInfo("M_time")
        Me.OpName.Text = ResourceComm.GetResourceInfo("C_operName")
        Me.OpObjType.Text = ResourceComm.GetResourceInfo("C_Operating") + ResourceComm.GetResourceInfo("C_oidStyle")
        Me.OpObjId.Text = ResourceComm.GetResourceInfo("C_Operating") + ResourceComm.GetResourceInfo("C_object") + ResourceComm.GetResourceInfo("C_id")
        Me.OpObjName.Text = ResourceComm.GetResourceInfo("C_Operating") + ResourceComm.GetResourceInfo("C_oidName")
        Me.result.Text = ResourceComm.GetResourceInfo("C_Operating") + ResourceComm.GetResourceInfo("C_result")
        Me.labelCount.Text = ResourceComm.GetResourceInfo("C_sysLog")
        Me.ToolStrip_End.Text = ResourceComm.GetResourceInfo("C_Bottompage")
        Me.ToolStrip_NextPage.Text = ResourceComm.GetResourceInfo("C_NextPage")
        Me.ToolStrip_PrePage.Text = ResourceComm.GetResourceInfo("C_prepage")
        Me.ToolStrip_Top.Text = ResourceComm.GetResourceInfo("C_FirstPage")
        Me.ToolStrip_Whole.Text = ResourceComm.GetResourceInfo("C_pageswitch")
        Me.TsmiCopy.Text = ResourceComm.GetResourceInfo("C_copy")
        Me.Text = ResourceComm.GetResourceInfo("C_sysLog")
        Me.TsbQuery.Image = ResourceComm.GetResourceImage("ICO_Query")
        Me.TsbToExcel.Image = ResourceComm.GetResourceImage("ICO_Excel")
        Me.TsbToTxt.Image = ResourceComm.GetResourceImage("IMA_TextSave")
        Me.TsbClear.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Me.TsbExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
        Me.ToolStrip_End.Image = ResourceComm.GetResourceImage("ICO_Bottompage")
        Me.ToolStrip_NextPage.Image = ResourceComm.GetResourceImage("ICO_NextPage")
        Me.ToolStrip_PrePage.Image = ResourceComm.GetResourceImage("ICO_PrePage")
        Me.ToolStrip_Top.Image = ResourceComm.GetResourceImage("ICO_FirstPage")
        Me.ToolStrip_Whole.Image = ResourceComm.GetResourceImage("ICO_PageDisplay")

    End Sub

    Private Sub TsmiCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiCopy.Click
        '复制
        Try
            If LvLog.FocusedItem Is Nothing Then
                Return
            End If
            ' A failure of the clipboard calls, or a copyName never set by a right-click, ends in
            ' the empty Catch, so nothing is copied and no message appears.
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(Me.copyName.Trim())
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TsbQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbQuery.Click
        '查询条件
        '首先取出符合条件的记录集
        sqlSource = QueryString("syslog", ResourceComm.GetResourceInfo("C_sysLog"), "")
        ' An empty string means no query was produced, so the list and the old recordset are left
        ' as they were.
        If sqlSource = "" Then
            Exit Sub
        End If
        Me.LvLog.Items.Clear()
        rstDocs = New Evvovo.FenmeNo.BRL.Common.PDMObjects
        ' The state is reset before filling, so every new query opens at page 1.
        rstDocs.Init(sqlSource)
        '填充listview
        pageSize = 30
        curPage = 1
        totPage = 1
        FillLv()
    End Sub


    Private Function FillLv() As Boolean
        Dim i, j As Integer
        Dim num As Integer
        num = 0

        Try
            ' The page size comes from GetDisplayLineNum for the list's current size, which is why
            ' ResizeLvLog refills the list.
            rstDocs.PageSize = GetDisplayLineNum(LvLog)

            If disByPage Then
                totPage = rstDocs.PageCount
                pageSize = rstDocs.PageSize
            Else
                totPage = 1
                curPage = 1
                ' Whole-list mode makes one page that holds every record.
                pageSize = rstDocs.Count
            End If
            ' Positions the recordset on the requested page before the loop reads from it.
            rstDocs.CurPage = curPage

            If rstDocs.Count > 0 Then
                Dim ivArray(0) As System.Windows.Forms.ListViewItem

                ' Reads at most pageSize rows. It stops early at the end of the recordset or at
                ' the first record whose "who" is blank. For example, if pageSize is 30 and only
                ' 12 rows remain, num ends at 12.
                For j = 0 To pageSize - 1
                    If rstDocs.EOF Then Exit For

                    If Trim(rstDocs.GetValue("who").ToString()) = "" Then Exit For
                    ' Grows the array by one slot per row while keeping the earlier items.
                    ReDim Preserve ivArray(num)


                    ' The first column always shows "who". Each later column reads the field named
                    ' by that column's Tag, so the Tags must match recordset field names.
                    ivArray(num) = New System.Windows.Forms.ListViewItem(Trim(CType(rstDocs.GetValue("who"), String)))
                    For i = 1 To Me.LvLog.Columns.Count - 1
                        '赋值
                        ivArray(num).SubItems.Add(Trim(CType(rstDocs.GetValue(CStr(Me.LvLog.Columns(i).Tag)), String)))
                    Next i
                    num = num + 1
                    rstDocs.MoveNext()
                Next

                ' The whole array is handed to the list control in one FillData call, with virtual
                ' mode off.
                LvLog.VirtualFillMode = False
                LvLog.FillListViewItem = ivArray
                LvLog.FillData()
            End If
            '显示
            If disByPage Then
                ' The per-page figure is num, the rows actually shown, so on a short last page it
                ' is smaller than pageSize.
                labelCount.Text = ResourceComm.GetResourceInfo("M_total") & rstDocs.Count & ResourceComm.GetResourceInfo("C_workspaceObject") & "," & ResourceComm.GetResourceInfo("M_devide") & totPage & ResourceComm.GetResourceInfo("M_EveryPage") & num & ResourceComm.GetResourceInfo("M_tiao") & "," & ResourceComm.GetResourceInfo("M_di") & curPage & ResourceComm.GetResourceInfo("M_Page")
            Else
                labelCount.Text = ResourceComm.GetResourceInfo("M_total") & rstDocs.Count & ResourceComm.GetResourceInfo("C_workspaceObject")
            End If
            ' Errors raised while filling are shown in a message box instead of being thrown on.
            Me.SetToolStrip2()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        Finally
        End Try

    End Function

    Private Sub TsbToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbToExcel.Click
        '另存为excel文件
        If Me.LvLog.Items.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_noImpdata"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Clear is disabled while the list does not hold exactly logCount rows. It is only turned
        ' back on after an export that covered all of them, so in paged mode a partial export
        ' leaves it disabled.
        If Me.LvLog.Items.Count <> Me.logCount Then
            TsbClear.Enabled = False
        End If
        ' The default file name is the log caption plus today's date. An empty result means the
        ' user cancelled, and Clear then stays as set above.
        Dim sFileName As String = GetFilePath(ResourceComm.GetResourceInfo("C_save") + ResourceComm.GetResourceInfo("M_file"), ResourceComm.GetResourceInfo("C_sysLog") + Format(Now, "yyyy_MM_dd") + ".xls", ResourceComm.GetResourceInfo("M_excel"), SaveFile, True)
        If sFileName = "" Then
            Exit Sub
        End If
        ' Exports only the rows now in the list, which in paged mode is the current page.
        InputToExcel(sFileName, Me.LvLog, True)

        MsgBox("     " & ResourceComm.GetResourceInfo("M_exportComplete"), MsgBoxStyle.Information)
        If Me.LvLog.Items.Count = Me.logCount Then
            TsbClear.Enabled = True
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub LvLog_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvLog.ColumnClick
        ' A header click only picks the column for TxtLocate and clears the search text. Sorting
        ' happens when Enter is pressed in the search box.
        Me.LbLocate.Text = ResourceComm.GetResourceInfo("C_an") + LvLog.Columns(e.Column).Text.Trim + ResourceComm.GetResourceInfo("C_dingwei") + "："
        colIndex = e.Column
        Me.TxtLocate.Text = ""
    End Sub

    Private Sub LvLog_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvLog.MouseClick
        Dim subItem As System.Windows.Forms.ListViewItem.ListViewSubItem = New Windows.Forms.ListViewItem.ListViewSubItem

        Try
            If e.Button = MouseButtons.Right Then
                Dim i As Integer
                CmsCopy.ResumeLayout(False)
                ' Takes the cell text under the pointer from the focused row. If no row is
                ' focused, the exception ends in the empty Catch and no menu appears.
                copyName = LvLog.FocusedItem.GetSubItemAt(e.X, e.Y).Text.ToString

                ' Finds the column by matching the text against each cell in order, so the first
                ' equal cell wins. For example, if the user and the object name are both "admin",
                ' the menu names the user column. If nothing matches, i runs past the last column,
                ' the lookup throws, and no menu is shown.
                For Each subItem In LvLog.FocusedItem.SubItems
                    If subItem.Text.Trim = copyName.Trim Then
                        Exit For
                    End If
                    i += 1
                Next
                CmsCopy.Items(0).Text = ResourceComm.GetResourceInfo("C_copy") + LvLog.Columns(i).Text.Trim
                CmsCopy.Show(Me.LvLog, e.X, e.Y)
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub TxtLocate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLocate.KeyPress
        Dim lvit As ListViewItem

        ' Only Enter (character code 13, equal to Keys.Enter) starts a search; other keys type
        ' normally.
        If Asc(e.KeyChar) <> Keys.Enter Then
            Exit Sub
        End If
        ' The list is sorted ascending on the search column first, so the first match found is the
        ' lowest value that fits.
        Me.LvLog.SetOrder(SortOrder.Ascending, colIndex)
        For Each lvit In Me.LvLog.Items
            ' Resets the colour of each row visited; rows after the match keep their current
            ' colour.
            lvit.BackColor = Color.White
            If colIndex = 0 Then
                ' A row matches on case-insensitive equality or on a case-sensitive prefix.
                ' "ADMIN" matches "admin", and "Adm" matches "Admin", but "adm" does not match
                ' "Admin".
                If lvit.Text.ToLower.Trim = Me.TxtLocate.Text.ToLower.Trim Or lvit.Text.Trim.StartsWith(Me.TxtLocate.Text.Trim) Then
                    Me.LvLog.FocusedItem = lvit
                    Me.LvLog.FocusedItem.Selected = True
                    lvit.EnsureVisible()
                    Me.LvLog.Focus()
                    Exit Sub
                End If

            Else
                ' Same rule as column 0, applied to the cell at colIndex.
                If lvit.SubItems(colIndex).Text.Trim.ToLower = Me.TxtLocate.Text.Trim.ToLower Or lvit.SubItems(colIndex).Text.Trim.StartsWith(Me.TxtLocate.Text.Trim) Then
                    Me.LvLog.FocusedItem = lvit
                    Me.LvLog.FocusedItem.Selected = True

                    lvit.EnsureVisible()
                    Me.LvLog.Focus()
                    Exit Sub
                End If
            End If
        Next
        ' Reached only when no row matched; the box is cleared and refocused for a new entry.
        MsgBox(ResourceComm.GetResourceInfo("M_noSpecItem"), MsgBoxStyle.Information)
        Me.TxtLocate.Text = ""
        Me.TxtLocate.Focus()
    End Sub

    Private Sub TsbToTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbToTxt.Click
        Dim sFileName As String                                                    '目标文档的文件名称
        Dim iLine As Integer
        Dim strWrite As String                                                     '每次写入的内容
        Dim sw As IO.StreamWriter = Nothing
        '将Listview中的内容另存为txt文件
        Try
            If Me.LvLog.Items.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_noImpdata"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Same Clear-button rule as the Excel export.
            If Me.LvLog.Items.Count <> Me.logCount Then
                TsbClear.Enabled = False
            End If
            sFileName = GetFilePath(ResourceComm.GetResourceInfo("C_save") + ResourceComm.GetResourceInfo("M_file"), ResourceComm.GetResourceInfo("C_sysLog") + Format(Now, "yyyy_MM_dd") + ".txt", ResourceComm.GetResourceInfo("M_txtFile"), SaveFile, True)
            If sFileName = "" Then
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
            sw = IO.File.CreateText(sFileName)
            ' Writes one line per list row, fields joined by ";" in this order: row text, subitem
            ' 2 formatted as a date with resource text before it, subitem 1 wrapped in resource
            ' text, then subitems 3, 4, 6, 5 and 7. Empty cells come out as empty fields.
            For iLine = 0 To Me.LvLog.Items.Count - 1
                strWrite = ""
                ' CDate throws if subitem 2 is not a date. The Catch then only closes the writer,
                ' so the export stops with no message and the file keeps the lines already
                ' written.
                strWrite = Trim(Me.LvLog.Items.Item(iLine).Text).ToString & ";" _
                    & ResourceComm.GetResourceInfo("M_yu") & Format(CDate(Me.LvLog.Items.Item(iLine).SubItems(2).Text.ToString.Trim), "yyyy/MM/dd HH:mm") & ";" & ResourceComm.GetResourceInfo("M_zaiDaidao") & Trim(Me.LvLog.Items.Item(iLine).SubItems(1).Text).ToString & ResourceComm.GetResourceInfo("M_deComputer") & ";" _
                    & Trim(Me.LvLog.Items.Item(iLine).SubItems(3).Text).ToString & ";" _
                    & Trim(Me.LvLog.Items.Item(iLine).SubItems(4).Text).ToString & ";" _
                    & IIf(Me.LvLog.Items.Item(iLine).SubItems(6).Text = Nothing, "", Trim(Me.LvLog.Items.Item(iLine).SubItems(6).Text)).ToString & ";" _
                    & IIf(Me.LvLog.Items.Item(iLine).SubItems(5).Text = Nothing, "", Me.LvLog.Items.Item(iLine).SubItems(5).Text.ToString.Trim()).ToString & ";" _
                    & Me.LvLog.Items.Item(iLine).SubItems(7).Text.ToString.Trim
                sw.WriteLine(strWrite)
            Next
            sw.Close()
            sw = Nothing
            ' The export itself is recorded through SaveToLog, with the file name and the current
            ' user.
            Call SaveToLog(sFileName, sFileName, ResourceComm.GetResourceInfo("M_logging"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_logsave"), True, "")
            If Me.LvLog.Items.Count = Me.logCount Then
                TsbClear.Enabled = True
            End If
            Me.Cursor = Cursors.Default
            MsgBox(ResourceComm.GetResourceInfo("M_exportComplete"), MsgBoxStyle.Information)
        Catch ex As Exception
            ' Closes a writer left open by a failed export, so the file is released.
            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If
        End Try

    End Sub

    Private Sub TsbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbClear.Click
        Dim logTable As SysLog = New SysLog
        Try
            If Me.LvLog.Items.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_noImpdata"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Nothing is deleted unless the user answers Yes.
            If MsgBox(ResourceComm.GetResourceInfo("M_confclear"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                ' DbDelete is given an empty condition; this is the call that empties the log.
                logTable.DbDelete("")                                             '清空日志
                Me.labelCount.Text = ResourceComm.GetResourceInfo("M_current") + ResourceComm.GetResourceInfo("M_logging") + "：0  " + ResourceComm.GetResourceInfo("M_tiao")
                ' SaveToLog runs after DbDelete, so whatever it records is not removed by the
                ' delete.
                Call SaveToLog("", "", ResourceComm.GetResourceInfo("M_logging"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_logClear"), True, g_PdmSystem.Host)
            Else
                Exit Sub
            End If
            Me.LvLog.Items.Clear()
            ' Clear stays disabled after clearing until an export of all the rows turns it back
            ' on.
            TsbClear.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExit.Click
        ' Saves the column widths under the key that Load reads, before the form is disposed.
        LvSaveColumnWidth(LvLog, "FrmSystemLog")
        Me.Dispose()
    End Sub

    Private Sub TxtLocate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLocate.LostFocus
        ' Gray marks the search box as inactive; a mouse press turns it white again.
        Me.TxtLocate.BackColor = Color.LightGray
    End Sub

    Private Sub TxtLocate_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtLocate.MouseDown
        Me.TxtLocate.BackColor = Color.White
    End Sub

    Private Sub LvLog_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvLog.MouseUp
        If Not LvLog.FocusedItem Is Nothing Then
            ' Keeps the focused row selected after a mouse release, so it stays highlighted for
            ' the Copy menu.
            LvLog.FocusedItem.Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Turns on all page buttons, then turns off the ones that cannot move. For example, with
    ''' curPage 1 and totPage 1 only ToolStrip_Whole stays enabled; with curPage 2 and totPage 4 all
    ''' five are enabled.
    ''' </summary>
    Private Sub SetToolStrip2()
        ToolStrip_Top.Enabled = True
        ToolStrip_PrePage.Enabled = True
        ToolStrip_End.Enabled = True
        ToolStrip_NextPage.Enabled = True
        ToolStrip_Whole.Enabled = True
        If curPage = 1 Then
            ToolStrip_Top.Enabled = False
            ToolStrip_PrePage.Enabled = False
        End If
        If curPage = totPage Then
            ToolStrip_End.Enabled = False
            ToolStrip_NextPage.Enabled = False
        End If
    End Sub

    Private Sub ToolStrip_Top_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_Top.Click
        curPage = 1
        FillLv()
        SetToolStrip2()
    End Sub

    Private Sub ToolStrip_PrePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_PrePage.Click
        ' Previous and Next keep curPage within 1 to totPage; FillLv still runs even at a
        ' boundary.
        If curPage > 1 Then curPage -= 1
        FillLv()
        SetToolStrip2()
    End Sub

    Private Sub ToolStrip_NextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_NextPage.Click
        If curPage < totPage Then curPage += 1
        FillLv()
        SetToolStrip2()
    End Sub

    Private Sub ToolStrip_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_End.Click
        ' Uses totPage from the last FillLv, which is the page count before the refill.
        curPage = totPage
        FillLv()
        SetToolStrip2()
    End Sub

    Private Sub ToolStrip_Whole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_Whole.Click
        ' The tooltip names the mode the next click switches to. While paged it offers showing
        ' all; in whole-list mode it offers paging. Both directions restart at page 1.
        disByPage = Not disByPage
        If disByPage Then
            curPage = 1
            ToolStrip_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        Else
            curPage = 1
            totPage = 1
            ToolStrip_Whole.ToolTipText = ResourceComm.GetResourceInfo("M_pageview")
        End If
        FillLv()
        SetToolStrip2()
    End Sub

    Private Sub FrmSystemLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeLvLog()
    End Sub
    Public Sub ResizeLvLog()
        ' Errors during a resize are ignored so that resizing never stops the form.
        On Error Resume Next
        ' Refills only when something is shown, so resizing before the first query does not touch
        ' the unset rstDocs. The new size changes the rows per page, so the view goes back to page
        ' 1.
        If LvLog.Items.Count > 0 Then
            curPage = 1
            FillLv()
            SetToolStrip2()
        End If
    End Sub

End Class

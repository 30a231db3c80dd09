' Draws a project's schedule as a Gantt-style chart in an MSFlexGrid and shows a detail popup for
' a clicked row. GunterPaint loads the project and draws it with DrawRootCell. It then walks the
' PDMTaskBreakdown children depth-first through PaintTask, which draws each task with DrawCell and
' recurses into that task's own children. ShowDate labels the two header rows last, over whatever
' column count the drawing produced. The fields taskNum and taskLevel carry the row position and
' indent depth through the recursion, and strTaskInfo keeps each item's detail text at the index
' of its grid row, which the mouse handlers show and hide in TxtInfo.
Imports MSFlexGridLib
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Resource

Public Class Gunter

    ''' <summary>
    ''' Background colour for planned-span cells; the mouse-down handler compares a clicked cell
    ''' against it to decide whether to show details.
    ''' </summary>
    Private m_fillColor As Color
    '任务的进度信息
    Dim strTaskInfo() As String
    '任务的缩进量
    Dim taskLevel As Integer
    '任务起始高度
    Dim taskNum As Integer = 1

    ''' <summary>
    ''' Maps a Weekday result (1 = Sunday through 7 = Saturday when Sunday is the first day) to a
    ''' resource string; any other value falls through and returns Nothing.
    ''' </summary>
    Private Function DayName(ByVal weekday As Integer) As String
        '获取星期
        '输入：日期
        '输出：返回其对应的中文的星期表示
        Select Case weekday
            Case 7
                Return ResourceComm.GetResourceInfo("C_Saturday") '"星期六"
            Case 1
                Return ResourceComm.GetResourceInfo("C_Sunday") '"星期日"
            Case 2
                Return ResourceComm.GetResourceInfo("C_Monday") '"星期一"
            Case 3
                Return ResourceComm.GetResourceInfo("C_Tuesday") '"星期二"
            Case 4
                Return ResourceComm.GetResourceInfo("C_Wednesday") '"星期三"
            Case 5
                Return ResourceComm.GetResourceInfo("C_Thursday") '"星期四"
            Case 6
                Return ResourceComm.GetResourceInfo("C_Friday") '"星期五"
        End Select
    End Function

    '描绘进度条
    Public Sub GunterPaint(ByVal prjId As String)
        ' Any exception here, including from the database reads, is shown in a message box and the
        ' drawing stops where it was.
        Try
            ' Clear empties cell contents but keeps the row and column counts, so both are set
            ' again below.
            GridGunter.Clear()

            ReDim strTaskInfo(0)
            With GridGunter
                ' Starting width of 35 day columns plus the name column; DrawCell and DrawRootCell
                ' widen it when a bar runs past the last column.
                .Cols = 36
                .ScrollBars = ScrollBarsSettings.flexScrollBarBoth
            End With
            ' FromWin32 reads the integer in Win32 colour layout; the same value is compared in
            ' the mouse-down handler, so the two must stay in step.
            m_fillColor = ColorTranslator.FromWin32(10315605)
            taskLevel = 0 '任务的缩进量
            taskNum = 1
            '1.每个任务占2行
            '2.1.默认的第一行是用于标尺
            '2.0.第二行是任务的标题描述
            '2.2README：目前GridGunter.Rows表示目前已经画过的行数
            GridGunter.Rows = 3

            '项目的时间
            Dim prj As New PDMProject
            ' Quotes in the id are doubled so it stays inside the quoted SQL literal.
            prj.DbSelect(" where id='" & Replace(prjId, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
            ' Formatting to a date-only string and converting back drops the time of day, so every
            ' day offset is counted from midnight of the creation date.
            Dim taskCreateTime As DateTime = Format(prj.CreateTime, "yyyy-MM-dd")

            '设置初始值
            ReDim Preserve strTaskInfo(GridGunter.Rows)
            '如果是第一行，前面已保留，所以指标无效\
            strTaskInfo(taskNum + 2) = ResourceComm.GetResourceInfo("C_ProjectId") & "：" & prj.Id & vbCrLf & ResourceComm.GetResourceInfo("C_TaskName") & "：" & prj.Name & vbCrLf & ResourceComm.GetResourceInfo("C_CurrStatus") & "：" & prj.State & vbCrLf & ResourceComm.GetResourceInfo("C_Executor") & "：" & prj.Manager & vbCrLf & ResourceComm.GetResourceInfo("C_planstarttime") & "：" & Format(prj.PreStartTime, ResourceComm.GetResourceInfo("C_YearMonthDay")) & vbCrLf & ResourceComm.GetResourceInfo("C_planendtime") & "：" & Format(prj.PreEndTime, ResourceComm.GetResourceInfo("C_YearMonthDay"))
            ' The actual-start line is added for every state except not started; IIf evaluates
            ' both branches before choosing.
            If prj.State <> ResourceComm.GetResourceInfo("C_inorder") Then
                strTaskInfo(taskNum + 2) = strTaskInfo(taskNum + 2) & vbCrLf & ResourceComm.GetResourceInfo("C_actualstarttime") & "：" & IIf(prj.StartTime.ToString = "", ResourceComm.GetResourceInfo("C_NotStart"), Format(prj.StartTime, ResourceComm.GetResourceInfo("C_YearMonthDay"))).ToString
            End If

            If prj.State = ResourceComm.GetResourceInfo("C_complete") Then
                strTaskInfo(taskNum + 2) = strTaskInfo(taskNum + 2) & vbCrLf & ResourceComm.GetResourceInfo("C_actualendtime") & "：" & IIf(prj.EndTime.ToString = "", ResourceComm.GetResourceInfo("C_NotComplete"), Format(CDate(prj.EndTime), ResourceComm.GetResourceInfo("C_YearMonthDay"))).ToString
            End If

            '绘制项目节点行(只需要标尺)
            Call DrawRootCell(taskCreateTime, prj, taskNum, taskLevel)

            ' Moves the cursor past the project's spacer and bar rows; with taskNum = 3 the first
            ' child's bar lands on row 5.
            taskNum = taskNum + 2
            '2.检索子任务
            taskLevel = taskLevel + 1

            Dim ts As New PDMTaskBreakdown
            ts.DbSelect("where task = '" & Replace(prjId, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)

            ' After each top-level child (and all its descendants) the cursor steps two rows;
            ' PaintTask takes those two rows back when the child record is missing.
            Do While Not ts.EOF
                Call PaintTask(taskCreateTime, ts.TaskChild)
                taskNum = taskNum + 2

                ts.MoveNext()
            Loop

            '设置GridGunter的标题行
            taskLevel = taskLevel - 1
            '2015.1 显示日期
            Call ShowDate(taskCreateTime)

        Catch ex As Exception
            ' Errors are only reported; whatever was drawn before the failure stays on screen.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    '清除进度条
    Public Sub GunterClear()
        ' Only cell contents are cleared; strTaskInfo and the counters are reset by the next
        ' GunterPaint.
        GridGunter.Clear()
    End Sub
    '显示日期
    Private Sub ShowDate(ByVal RootTaskCreateTime As DateTime)
        Try
            With GridGunter
                .Visible = True
                .ScrollBars = ScrollBarsSettings.flexScrollBarBoth
                ' Merging row 0 lets the seven identical week-start labels written below join into
                ' one cell per week.
                .set_MergeRow(0, True)
            End With

            Dim intColCount As Integer = GridGunter.Cols
            Dim weekStart As DateTime = Nothing
            ' Column 0 holds the indented names, so it is much wider than the 250-twip day
            ' columns.
            GridGunter.set_ColWidth(0, 1600)
            Dim dayText As String
            ' Column 0 is skipped; columns 1 to Cols - 1 are the day columns.
            For i As Integer = 1 To intColCount - 1
                GridGunter.GridLines = GridLineSettings.flexGridNone
                GridGunter.Row = 1
                GridGunter.Col = i
                GridGunter.set_ColWidth(i, 250)
                ' Column i shows day i - 1, so column 1 is the creation date itself and column 8
                ' is one week later.
                Dim currentDate As DateTime = DateAdd("d", i - 1, RootTaskCreateTime)
                ' weekStart changes only every seventh column, so row 0 repeats the same week-start date
                ' across seven cells. MergeRow(0) then joins them into one label; for example,
                ' columns 1–7 show the date of column 1 and columns 8–14 the date of column 8.
                If (i - 1) Mod 7 = 0 Then
                    weekStart = currentDate
                    GridGunter.set_ColAlignment(i, AlignmentSettings.flexAlignLeftCenter)
                End If
                ' Sunday as the first day gives 1 to 7, matching the cases in DayName.
                dayText = DayName(Weekday(currentDate, FirstDayOfWeek.Sunday))
                GridGunter.set_TextMatrix(1, i, dayText)
                GridGunter.set_TextMatrix(0, i, Format(weekStart, ResourceComm.GetResourceInfo("C_YearMonthDay"))) '不跨边现实完整日期
            Next
        Catch ex As Exception
        End Try
    End Sub

    '绘制任务
    Private Sub DrawCell(ByVal RootTaskCreateTime As DateTime, ByVal rs As PDMTask, ByVal top As Integer, ByVal level As Integer)
        ' Draws one task across two new rows: a 50-high spacer and a 200-high bar row. The planned
        ' span (PriStartTime to PriEndTime) becomes cell background, and a span chosen by state
        ' becomes a coloured "━" line on top of it.
        Try
            Dim PriStartTime As DateTime = Nothing
            Dim PriEndTime As DateTime = Nothing
            Dim storeStartTime As DateTime = Nothing
            Dim storeEndTime As DateTime = Nothing
            Dim state As String
            Dim fillColor As System.Drawing.Color
            ' An empty planned time leaves the DateTime default, whose day offset is far negative,
            ' so that end of the planned span gets no cells.
            If rs.GetPropValue("PriStartTime") <> "" Then
                PriStartTime = CDate(rs.GetPropValue("PriStartTime"))

            End If
            If rs.GetPropValue("PriEndTime") <> "" Then
                PriEndTime = CDate(rs.GetPropValue("PriEndTime"))

            End If
            ' top is passed by value, so this only picks the bar row locally; the caller moves
            ' taskNum itself.
            top = top + 2
            GridGunter.Rows = GridGunter.Rows + 2
            ' DateDiff with "d" counts day boundaries from the creation date; offset 0 draws in
            ' column 1.
            Dim actColBegin As Integer = DateDiff("d", RootTaskCreateTime, PriStartTime, FirstDayOfWeek.Sunday)
            Dim actColEnd As Integer = DateDiff("d", RootTaskCreateTime, PriEndTime, FirstDayOfWeek.Sunday)


            ' Example: with 36 columns and a planned end at offset 40, column 41 is needed, so
            ' Cols becomes 47 and leaves spare room after the bar.
            If (actColEnd + 1) >= GridGunter.Cols Then
                GridGunter.Cols = actColEnd + 7 '说明添加的任务的天数超出了现有的表格的容量
            End If
            state = rs.State
            ' Not started uses the planned dates; complete uses the recorded start and end;
            ' running, paused, cancelled and submitted run from the recorded start up to now. A
            ' state matching no case keeps both times at the default, giving a negative offset
            ' that draws no line.
            Select Case state
                Case ResourceComm.GetResourceInfo("C_inorder") '未开始
                    fillColor = System.Drawing.Color.Yellow
                    '关键设置
                    storeEndTime = PriEndTime
                    storeStartTime = PriStartTime
                Case ResourceComm.GetResourceInfo("C_run") '执行中
                    fillColor = System.Drawing.Color.DarkRed
                    storeStartTime = CDate(rs.GetPropValue("StartTime"))
                    '周观察报告时会有取值问题
                    storeEndTime = Now
                Case ResourceComm.GetResourceInfo("C_complete") '已完成
                    storeStartTime = rs.StartTime
                    storeEndTime = CDate(rs.GetPropValue("EndTime"))
                    fillColor = System.Drawing.Color.LightGreen
                Case ResourceComm.GetResourceInfo("C_pause") '已暂停
                    storeStartTime = rs.StartTime
                    storeEndTime = Now
                    fillColor = System.Drawing.Color.Gray
                Case ResourceComm.GetResourceInfo("C_cancel") '已取消
                    fillColor = System.Drawing.Color.Orange
                    storeStartTime = rs.StartTime
                    storeEndTime = Now
                Case "提交" '已提交
                    fillColor = System.Drawing.Color.Violet
                    storeStartTime = rs.StartTime
                    storeEndTime = Now
            End Select
            Dim preColBegin As Integer = DateDiff("d", RootTaskCreateTime, storeStartTime, FirstDayOfWeek.Sunday)
            Dim preColEnd As Integer = DateDiff("d", RootTaskCreateTime, storeEndTime, FirstDayOfWeek.Sunday)

            ' The state span can reach further than the planned one, for example a task still
            ' running today, so the width is checked again.
            If (preColEnd + 1) >= GridGunter.Cols Then
                GridGunter.Cols = preColEnd + 7
            End If

            With GridGunter
                '根据前面的设置添加任务条
                '1.设置行高
                .set_RowHeight(top - 1, 50)
                .Row = top
                .set_RowHeight(top, 200)
                .Col = 0
                .CellAlignment = AlignmentSettings.flexAlignLeftTop
                .set_TextMatrix(.Row, 0, GetRowTitle(level) & rs.Name)

                '绘制计划竖向行===工具上方的竖线
                For i As Integer = preColBegin To preColEnd
                    ' Negative offsets fall before the creation date and have no column, so they
                    ' are skipped.
                    If i >= 0 Then
                        .Col = i + 1
                        .set_TextMatrix(.Row, .Col, "━")
                        .FillStyle = FillStyleSettings.flexFillRepeat
                        .CellAlignment = AlignmentSettings.flexAlignCenterCenter
                        .CellFontSize = 30
                        .CellForeColor = fillColor
                        .CellFontBold = True
                        .CellFontStrikeThrough = True
                        .CellFontWidth = 885
                    End If
                Next

                '绘制计划开始时间与完成时间之间的差额===工具上
                For i As Integer = actColBegin To actColEnd
                    If i >= 0 Then
                        .Col = i + 1
                        .CellBackColor = m_fillColor
                    End If

                Next

            End With
        Catch ex As Exception
            ' Errors are shown with source, stack trace and failing method, and this one item
            ' stays partly drawn.
            MsgBox(ex.Source.ToString & ex.StackTrace.ToString & ex.TargetSite.ToString)
        End Try
    End Sub

    '绘制项目根节点
    Private Sub DrawRootCell(ByVal RootTaskCreateTime As DateTime, ByVal rs As PDMProject, ByVal top As Integer, ByVal level As Integer)
        ' Same drawing as DrawCell, but for the project row: the planned span comes from
        ' PreStartTime and PreEndTime of the PDMProject record.
        Try
            Dim PriStartTime As DateTime
            Dim PriEndTime As DateTime
            Dim storeStartTime As DateTime
            Dim storeEndTime As DateTime
            Dim state As String
            Dim fillColor As System.Drawing.Color

            If rs.GetPropValue("PreStartTime") <> "" Then
                PriStartTime = CDate(rs.GetPropValue("PreStartTime"))
            End If
            If rs.GetPropValue("PreEndTime") <> "" Then
                PriEndTime = CDate(rs.GetPropValue("PreEndTime"))
            End If
            ' Called with top = 1 from GunterPaint, so the project bar goes on row 3 and its
            ' spacer on row 2.
            top = top + 2
            GridGunter.Rows = GridGunter.Rows + 2

            Dim actColBegin As Integer = DateDiff("d", RootTaskCreateTime, PriStartTime, FirstDayOfWeek.Sunday)
            Dim actColEnd As Integer = DateDiff("d", RootTaskCreateTime, PriEndTime, FirstDayOfWeek.Sunday)

            '设置项目任务条数(右侧的数量)
            If (actColEnd + 1) >= GridGunter.Cols Then
                GridGunter.Cols = actColEnd + 7 '说明添加的任务的天数超出了现有的表格的容量
            End If
            state = rs.State
            Select Case state
                Case ResourceComm.GetResourceInfo("C_inorder") '未开始
                    fillColor = System.Drawing.Color.Yellow
                    '体现预期
                    storeEndTime = PriEndTime
                    storeStartTime = PriStartTime
                Case ResourceComm.GetResourceInfo("C_run") '执行中
                    fillColor = System.Drawing.Color.DarkRed
                    storeStartTime = CDate(rs.GetPropValue("StartTime"))
                    '周观察报告时会有取值问题
                    storeEndTime = Now
                Case ResourceComm.GetResourceInfo("C_complete") '已完成
                    storeStartTime = rs.StartTime
                    storeEndTime = CDate(rs.GetPropValue("EndTime"))
                    fillColor = System.Drawing.Color.LightGreen
                Case ResourceComm.GetResourceInfo("C_pause") '已暂停
                    storeStartTime = rs.StartTime
                    storeEndTime = Now
                    fillColor = System.Drawing.Color.Gray
                Case ResourceComm.GetResourceInfo("C_cancel") '已取消
                    fillColor = System.Drawing.Color.Orange
                    storeStartTime = rs.StartTime
                    storeEndTime = Now
                Case "提交" '已提交
                    fillColor = System.Drawing.Color.Violet
                    storeStartTime = rs.StartTime
                    storeEndTime = Now

            End Select
            Dim preColBegin As Integer = DateDiff("d", RootTaskCreateTime, storeStartTime, FirstDayOfWeek.Sunday)
            Dim preColEnd As Integer = DateDiff("d", RootTaskCreateTime, storeEndTime, FirstDayOfWeek.Sunday)

            ' A still-running project extends the line to today, which can pass the planned end
            ' and need more columns.
            If (preColEnd + 1) >= GridGunter.Cols Then
                GridGunter.Cols = preColEnd + 7
            End If

            With GridGunter
                '1.设置行高
                .set_RowHeight(top - 1, 50)
                .Row = top
                .set_RowHeight(top, 200)
                .Col = 0
                .CellAlignment = AlignmentSettings.flexAlignLeftTop
                '2.设置任务名称
                .set_TextMatrix(.Row, 0, GetRowTitle(level) & rs.Name)

                '3.绘制计划进度表的两端位置===工具下方的线
                For i As Integer = preColBegin To preColEnd
                    If i >= 0 Then
                        .Col = i + 1
                        .set_TextMatrix(.Row, .Col, "━")
                        .FillStyle = FillStyleSettings.flexFillRepeat
                        .CellAlignment = AlignmentSettings.flexAlignCenterCenter
                        .CellFontSize = 30
                        .CellForeColor = fillColor
                        .CellFontBold = True
                        .CellFontStrikeThrough = True
                        .CellFontWidth = 885
                    End If
                Next

                '4.绘制计划开始时间与完成时间之间的差额===标尺位置1
                For i As Integer = actColBegin To actColEnd
                    If i >= 0 Then
                        .Col = i + 1
                        .CellBackColor = m_fillColor
                    End If
                Next

            End With
        Catch ex As Exception
            MsgBox(ex.Source.ToString & ex.StackTrace.ToString & ex.TargetSite.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the indent prefix from one dot per level; level 0 gives an empty string and level 2
    ''' gives "··".
    ''' </summary>
    Private Function GetRowTitle(ByVal level As Integer) As String
        '获取每个任务名的前引导符号
        'level:引导符号的个数
        Dim title As String = ""
        For i As Integer = 0 To level - 1
            title = title & "·"
        Next
        Return title
    End Function

    ''' <summary>
    ''' Draws the task with the given id, then recurses into its breakdown children one level
    ''' deeper. It shares taskNum and taskLevel with its callers, so the order of increments here
    ''' fixes which row each task is drawn on.
    ''' </summary>
    Private Sub PaintTask(ByVal rootTaskCreateTime As DateTime, ByVal taskOid As String)
        Try
            Dim task As New PDMTask
            task.DbSelect(" where id='" & Replace(taskOid, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
            If Not task.EOF Then
                '写入任务的基本信息
                ReDim Preserve strTaskInfo(GridGunter.Rows)
                strTaskInfo(taskNum + 2) = ResourceComm.GetResourceInfo("C_TaskId") & "：" & task.Id & vbCrLf & ResourceComm.GetResourceInfo("C_TaskName") & "：" & task.Name & vbCrLf & ResourceComm.GetResourceInfo("C_CurrStatus") & "：" & task.State.ToString.Trim & vbCrLf & ResourceComm.GetResourceInfo("C_Executor") & "：" & task.Actor & vbCrLf & ResourceComm.GetResourceInfo("C_planstarttime") & "：" & Format(task.PreStartTime, ResourceComm.GetResourceInfo("C_YearMonthDay")) & vbCrLf & ResourceComm.GetResourceInfo("C_planendtime") & "：" & Format(task.PreEndTime, ResourceComm.GetResourceInfo("C_YearMonthDay"))

                ' State is trimmed before comparing, unlike the project state in GunterPaint.
                If task.State.ToString.Trim <> ResourceComm.GetResourceInfo("C_inorder") Then
                    strTaskInfo(taskNum + 2) = strTaskInfo(taskNum + 2) & vbCrLf & ResourceComm.GetResourceInfo("C_actualstarttime") & "：" & IIf(task.StartTime.ToString = "", ResourceComm.GetResourceInfo("C_NotStart"), Format(task.StartTime, ResourceComm.GetResourceInfo("C_YearMonthDay"))).ToString
                End If

                If task.State.ToString.Trim = ResourceComm.GetResourceInfo("C_complete") Then
                    strTaskInfo(taskNum + 2) = strTaskInfo(taskNum + 2) & vbCrLf & ResourceComm.GetResourceInfo("C_actualendtime") & "：" & IIf(task.EndTime.ToString = "", ResourceComm.GetResourceInfo("C_NotComplete"), Format(CDate(task.EndTime), ResourceComm.GetResourceInfo("C_YearMonthDay"))).ToString
                End If

                '先画每个任务
                DrawCell(rootTaskCreateTime, task, taskNum, taskLevel)
            Else
                '任务不存在时未添加行，收回调用方的步进
                taskNum = taskNum - 2
            End If

            '再重新调整任务的位置(缩进)
            Dim ts As New PDMTaskBreakdown
            ' Children are looked up even when the task itself was not found, so its subtree is
            ' still drawn one level deeper.
            ts.DbSelect(" where task='" & Replace(taskOid, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
            taskLevel = taskLevel + 1 '画子任务时，都需要往后缩进

            Do While Not ts.EOF
                ' The cursor moves two rows before each child call; a missing child gives them
                ' back inside its own call.
                taskNum = taskNum + 2
                ' Depth-first: a child's whole subtree is drawn before its next sibling, so
                ' descendants appear directly under their parent.
                PaintTask(rootTaskCreateTime, ts.TaskChild)
                ts.MoveNext()
            Loop
            ' Restores the depth so the caller's later siblings keep their own indent.
            taskLevel = taskLevel - 1

        Catch ex As Exception
            MsgBox(ex.Message.ToString & ex.StackTrace.ToString & ex.TargetSite.ToString & "a")

        End Try
    End Sub

    ''' <summary>
    ''' Reads the grid's current Row and Col as the clicked cell.
    ''' </summary>
    Private Sub GridGunter_MouseDownEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles GridGunter.MouseDownEvent
        ' Details are shown for a cell with the planned background or with any text, such as a
        ' name, a bar line or a header label.
        If GridGunter.CellBackColor = m_fillColor Or GridGunter.get_TextMatrix(GridGunter.Row, GridGunter.Col).ToString.Trim <> "" Then
            With TxtInfo
                ' The row number indexes strTaskInfo directly because each item's text was stored
                ' at its bar row.
                .Text = strTaskInfo(GridGunter.Row)
                .Left = GridGunter.get_ColPos(GridGunter.Col)
                .Top = GridGunter.get_RowPos(GridGunter.Row)
                .Location = New System.Drawing.Point(e.x, e.y)
                .Visible = True
            End With
        End If

    End Sub

    ''' <summary>
    ''' Hides the popup when the button is released, so details show only while the mouse is held
    ''' down.
    ''' </summary>
    Private Sub GridGunter_MouseUpEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles GridGunter.MouseUpEvent
        TxtInfo.Visible = False
    End Sub

End Class

' Loads projects and tasks for the current user, warns about deadlines, copies and deletes project
' and task trees, and writes completion statistics to Excel workbooks. Task hierarchy lives in
' taskbreakdown rows linking a parent id (task) to a child id (taskchild), so several methods
' recurse over those links. The deadline warning depends on call order: GetPrjNotice calls
' GetDateLine to fill the shared pDateLine threshold, and GetTaskNotice reuses that value
' afterwards. Report generation reads per-branch counts into keyed Collections, and the two Excel
' writers turn them into sheets. Generic inserts and updates are built as SQL text from a
' ColProperties list and a value Collection keyed by property name.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.AccessDatabase
Imports Evvovo.FenmeNo.DEL.Common.DelCommFunc
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.User.UserCommFunc
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm


Public Class PrjCommfunc
    ''' <summary>
    ''' Warning threshold in days, kept as a string. GetDateLine sets it from the current user's
    ''' person record, and GetNotice converts it with CInt. If GetDateLine finds no matching user,
    ''' the value from an earlier call is kept.
    ''' </summary>
    Public Shared pDateLine As String
    ''' <summary>
    ''' Last id produced by CopyTask. It is shared across all calls and recursion levels, so two
    ''' children copied within the same millisecond cannot get the same id.
    ''' </summary>
    Private Shared pLastChildId As String = ""
    ''' <summary>
    ''' Shows at most one information box. It lists the projects section, the tasks section, or
    ''' both, and stays silent when neither list has entries. Projects are gathered first because
    ''' GetPrjNotice is what loads pDateLine, and GetTaskNotice's GetNotice checks use it.
    ''' </summary>
    Public Shared Sub GetOverTimeMessage()
        Dim prjMessage As String = GetPrjNotice()
        Dim strTaskNotice As String = GetTaskNotice()
        ' Each notice string is a run of "id(name)" entries separated by CRLF, so a non-empty
        ' string means at least one item is overdue or near its deadline.
        If prjMessage <> "" And strTaskNotice <> "" Then
            MsgBox(GetResourceInfo("C_Project") & "：" & vbCrLf & prjMessage & vbCrLf & GetResourceInfo("C_task") & "：" & vbCrLf & strTaskNotice & vbCrLf & GetResourceInfo("M_ExtendedOrWillExpireSoon"), MsgBoxStyle.Information)
        ElseIf prjMessage <> "" And strTaskNotice = "" Then
            MsgBox(GetResourceInfo("C_Project") & "：" & vbCrLf & prjMessage & vbCrLf & GetResourceInfo("M_ExtendedOrWillExpireSoon"), MsgBoxStyle.Information)
        ElseIf prjMessage = "" And strTaskNotice <> "" Then
            MsgBox(GetResourceInfo("C_task") & "：" & vbCrLf & strTaskNotice & vbCrLf & GetResourceInfo("M_ExtendedOrWillExpireSoon"), MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Collects deadline notices for running tasks of the current user that belong to running
    ''' projects, plus their direct running child tasks. Child tasks are looked up one level deep
    ''' through taskbreakdown, not recursively. Any error is shown in a box and yields an empty
    ''' string, so the caller treats it as having nothing to report.
    ''' </summary>
    Private Shared Function GetTaskNotice() As String
        Try
            Dim tmpTask As New PDMTask
            Dim tmpTaskChd As New PDMTask
            Dim tmpTaskBrk As PDMTaskBreakdown
            Dim notice As String
            ' A task counts as the user's when actor is the plain user name or the name prefixed
            ' with "@psn@". Quotes are doubled so a name containing an apostrophe still forms
            ' valid SQL.
            tmpTask.DbSelect("WHERE (actor='" & Replace(g_PdmSystem.CurUser, "'", "''") & "'OR actor='@psn@" & _
                             Replace(g_PdmSystem.CurUser, "'", "''") & "') AND state='运行' AND project IN(SELECT id FROM projects WHERE state='运行')")
            While tmpTask.EOF = False
                notice = GetNotice(tmpTask.Id, tmpTask.Name, tmpTask.PreEndTime)
                If notice <> "" Then
                    GetTaskNotice = GetTaskNotice & GetNotice(tmpTask.Id, tmpTask.Name, tmpTask.PreEndTime) & vbCrLf
                End If
                ' A fresh breakdown reader is created for each parent task so its cursor starts at
                ' the first child link of that task.
                tmpTaskBrk = New PDMTaskBreakdown
                tmpTaskBrk.DbSelect("  where task='" & Replace(tmpTask.Id, "'", "''") & "'")
                While tmpTaskBrk.EOF = False
                    ' tmpTaskChd is reused for every child. Each DbSelect reloads it by id before
                    ' its state is checked.
                    tmpTaskChd.DbSelect(" where id='" & Replace(tmpTaskBrk.TaskChild, "'", "''") & "'")
                    If tmpTaskChd.State = "运行" Then
                        notice = GetNotice(tmpTaskChd.Id, tmpTaskChd.Name, tmpTaskChd.PreEndTime)
                        If notice <> "" Then
                            GetTaskNotice = GetTaskNotice & GetNotice(tmpTaskChd.Id, tmpTaskChd.Name, tmpTaskChd.PreEndTime) & vbCrLf
                        End If
                    End If
                    tmpTaskBrk.MoveNext()
                End While
                tmpTask.MoveNext()
            End While
            Return GetTaskNotice
        Catch ex As Exception
            MsgBox(ex.Message)
            GetTaskNotice = ""
        End Try
    End Function

    ''' <summary>
    ''' Collects notices for running projects whose manager is the current user. Unlike
    ''' GetTaskNotice, errors are swallowed silently and return an empty string.
    ''' </summary>
    Private Shared Function GetPrjNotice() As String
        Try
            Dim tmpProject As New PDMProject
            Dim notice As String
            tmpProject.DbSelect("WHERE (manager='" & Replace(g_PdmSystem.CurUser, "'", "''") & "' AND (state='运行'))")
            ' This must run before the first GetNotice call because it loads pDateLine. It also
            ' runs when the user manages no projects, so the later task checks still get the
            ' threshold.
            GetDateLine()
            While tmpProject.EOF = False
                notice = GetNotice(tmpProject.Id, tmpProject.Name, tmpProject.PreEndTime)
                If notice <> "" Then
                    GetPrjNotice = GetPrjNotice & GetNotice(tmpProject.Id, tmpProject.Name, tmpProject.PreEndTime) & vbCrLf
                End If
                tmpProject.MoveNext()
            End While
            Return GetPrjNotice
        Catch ex As Exception
            GetPrjNotice = ""
        End Try
    End Function

    ''' <summary>
    ''' Looks up the current user in the g_Person.ColPerson table. Row 0 holds the name and row 3
    ''' holds the threshold, and each column is one person. Names are compared after trimming and
    ''' lower-casing, and the search stops at the first match.
    ''' </summary>
    Private Shared Sub GetDateLine()
        Try
            Dim colPerson(,) As String = g_Person.ColPerson
            Dim i As Integer
            ' The loop starts at column 1, so column 0 of the person array is never examined.
            For i = 1 To UBound(colPerson, 2)
                If colPerson(0, i).Trim.ToLower = g_PdmSystem.CurUser.Trim.ToLower Then
                    ' A missing value falls back to "7". For example, a person whose row 3 is
                    ' Nothing gets a 7-day warning window.
                    pDateLine = IIf(colPerson(3, i) = Nothing, "7", colPerson(3, i)).ToString
                    Return
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
   
    ''' <summary>
    ''' Returns "id(name)" when the deadline has already passed or falls within pDateLine days of
    ''' today, and otherwise returns an unassigned (Nothing) result, which callers treat as "". With
    ''' pDateLine = "7": 3 days left gives 3 &lt; 7, so the item is reported; 10 days left gives
    ''' nothing; 2 days overdue gives -2 &lt; 0, so it is reported by the first branch.
    ''' </summary>
    Private Overloads Shared Function GetNotice(ByVal id As String, ByVal name As String, ByVal time As Date) As String
        Try
            ' DateDiff with "d" counts day boundaries from now to the deadline, so a negative
            ' result means the deadline day is already behind.
            If DateDiff("d", DatNow(), time) < 0 Then
                GetNotice = GetNotice & id & "(" & name & ")"
            ElseIf CInt(DateDiff("d", DatNow(), time)) < CInt(pDateLine) Then
                GetNotice = GetNotice & id & "(" & name & ")"
            End If
            Return GetNotice
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Depth-first walk of taskbreakdown that appends every descendant id of taskId to taskChild.
    ''' Each child is added before its own children. For example, with root R, child A and
    ''' grandchild B, the order is A then B. taskId itself is not added.
    ''' </summary>
    Private Shared Sub GetTaskChild(ByVal taskId As String, ByRef taskChild As Collection)
        Dim taskBreakdown As New PDMTaskBreakdown
        taskBreakdown.DbSelect("WHERE task='" & Replace(taskId, "'", "''") & "'")
        While taskBreakdown.EOF = False
            taskChild.Add(taskBreakdown.TaskChild)
            GetTaskChild(taskBreakdown.TaskChild, taskChild)
            taskBreakdown.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Deletes a task together with its whole subtree. Each deletion is logged, and all of it
    ''' happens inside one global transaction.
    ''' </summary>
    Public Shared Sub DeleteTask(ByVal taskId As String)
        Dim temTask As New PDMTask
        Dim taskIdString As String = ""
        Dim allChildTask As New Collection
        ' The subtree is collected before the transaction starts, so those lookups are not part of
        ' the rollback scope.
        GetTaskChild(taskId, allChildTask)
        Dim i As Integer
        ' Builds a quoted IN list with quotes doubled. For children A and B of R, the final text
        ' is "'A','B','R'". The root is appended last without a trailing comma, which keeps the
        ' list well formed even when there are no children.
        For i = 1 To allChildTask.Count
            taskIdString = taskIdString & "'" & Replace(allChildTask.Item(i).ToString, "'", "''") & "',"
        Next i
        taskIdString = taskIdString & "'" & Replace(taskId, "'", "''") & "'"
        ' The log writes and deletes share this transaction. On any exception everything is rolled
        ' back and the reason is shown in a box, so no partial subtree deletion is committed.
        StartGlobalTransaction()
        Try
            temTask.DbSelect("WHERE id IN (" & taskIdString & ")")
            While temTask.EOF = False
                ' The first five characters of Oid are stripped before logging. The log entry
                ' records the task name, the task type label and the current user.
                SaveToLog(Right(temTask.Oid, Len(temTask.Oid) - 5), temTask.Name, GetResourceInfo("C_task"), g_PdmSystem.CurUser, GetResourceInfo("M_DelTask"), True, "")
                temTask.Delete()
            End While
            CommitGlobalTransaction()
        Catch ex As Exception
            RollbackGlobalTransaction()
            MsgBox(GetResourceInfo("M_DelTaskFailedErrorReason") & ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' 复制项目
    ''' </summary>
    Public Shared Sub CopyProject(ByVal oldProjectId As String, ByVal newProjectId As String, ByVal isClearActor As Boolean, ByVal isClearPreStartTime As Boolean, ByVal isClearPreEndTime As Boolean, ByVal isClearRemark As Boolean)
        Dim temProject As New PDMProject
        Dim oldProject As New PDMProject
        Dim tem As String
        ' If oldProjectId matches no row, the copied fields come from an empty record.
        oldProject.DbSelect("where id = '" & Replace(oldProjectId, "'", "''") & "'")
        With temProject
            ' A query that can never match yields an empty, writable record set, so AddNew starts
            ' a blank row for the new project.
            .DbSelect("WHERE 1=2")
            .AddNew()
            .Id = newProjectId
            .Name = oldProject.Name
            If isClearActor = True Then
                .Manager = ""
            Else
                .Manager = oldProject.Manager
            End If
            .ProOrg = oldProject.ProOrg
            ' When the flag is set, PreStartTime is simply never assigned, so SetDefaultValue
            ' decides its value. Otherwise the stored text is converted with CDate, and an empty
            ' value leaves the field unset.
            If isClearPreStartTime = True Then
            Else
                tem = oldProject.GetPropValue("prestarttime")
                If tem <> "" Then
                    .PreStartTime = CDate(tem)
                End If
            End If
            If isClearPreEndTime = True Then
            Else
                ' The raw property text is only used to test for emptiness. The typed PreEndTime
                ' value is what gets copied.
                tem = oldProject.GetPropValue("preendtime")
                If tem <> "" Then
                    .PreEndTime = oldProject.PreEndTime
                End If
            End If
            If isClearRemark = True Then
                .Remark = ""
            Else
                .Remark = oldProject.Remark
            End If
            ' Defaults are applied after the explicit fields are assigned and before Update writes
            ' the row.
            .SetDefaultValue()
            .Update()
        End With
    End Sub

    ''' <summary>
    ''' 复制根任务
    ''' </summary>
    Public Shared Sub CopyRootTask(ByVal newProjectId As String, ByVal newSuperTaskId As String, ByVal oldTaskId As String, ByVal newTaskId As String, ByVal isClearActor As Boolean, ByVal isClearPreStartTime As Boolean, ByVal isClearPreEndTime As Boolean, ByVal isClearRemark As Boolean)
        Dim tem As String
        Dim taskBreakdown As New PDMTaskBreakdown
        ' The breakdown link is written before the task row, and the two writes are not wrapped in
        ' a transaction here.
        With taskBreakdown
            .DbSelect("WHERE 1=2")
            .AddNew()
            .Task = newSuperTaskId
            .TaskChild = newTaskId
            .Update()
        End With
        Dim temOldTask As New PDMTask
        Dim temNewTask As New PDMTask
        temOldTask.DbSelect("where id ='" & Replace(oldTaskId, "'", "''") & "'")
        With temNewTask
            .DbSelect("WHERE 1=2")
            .AddNew()
            .Id = newTaskId
            .Project = newProjectId
            .Name = temOldTask.Name
            If isClearActor = True Then
                .Actor = ""
            Else
                .Actor = temOldTask.Actor
            End If
            If isClearPreStartTime = True Then
            Else
                ' Task start and end are read through the "pristarttime" and "priendtime" property
                ' names. Empty text leaves the field for SetDefaultValue to fill.
                tem = temOldTask.GetPropValue("pristarttime")
                If tem <> "" Then
                    .PreStartTime = CDate(tem)
                End If
            End If
            If isClearPreEndTime = True Then
            Else
                tem = temOldTask.GetPropValue("priendtime")
                If tem <> "" Then
                    .PreEndTime = temOldTask.PreEndTime
                End If
            End If
            If isClearRemark = True Then
                .Remark = ""
            Else
                .Remark = temOldTask.Remark
            End If
            .SetDefaultValue()
            .Update()
        End With
    End Sub
    ''' <summary>
    ''' 新建任务或项目
    ''' </summary>
    Public Shared Function CreatePrjOrTsk(ByVal prop As ColProperties, ByVal valueColl As Collection, ByVal strTable As String) As Boolean
        Try
            ' Result starts as False so every failure path returns False unless the insert
            ' completes.
            CreatePrjOrTsk = False
            Dim propField, valueField As String '字段名，字段值
            Dim prpty As ClassProperty
            ' Each branch first appends the column name, comma-separated after the first, then
            ' appends the matching value in the same way. Empty-string tests on the two
            ' accumulators decide whether a leading comma is needed.
            For Each prpty In prop
                Dim strPropName As String = LCase$(prpty.Name)
                ' Reserved properties ignore valueColl and receive fixed values: the current user
                ' for creator, '0' for status, '就绪' for state, '4' for securitylevel, the current
                ' time for createtime, and NULL for starttime and endtime.
                Select Case strPropName
                    Case "creator"
                        If propField = "" Then
                            propField = prpty.Name
                        Else
                            propField = propField & "," & prpty.Name
                        End If

                        If valueField = "" Then
                            valueField = "'" & Replace(g_PdmSystem.CurUser, "'", "''") & "'"
                        Else
                            valueField = valueField & ",'" & Replace(g_PdmSystem.CurUser, "'", "''") & "'"
                        End If
                    Case "status"
                        If propField = "" Then
                            propField = prpty.Name
                        Else
                            propField = propField & "," & prpty.Name
                        End If

                        If valueField = "" Then
                            valueField = "'0'"
                        Else
                            valueField = valueField & ",'0'"
                        End If
                    Case "state"
                        If propField = "" Then
                            propField = prpty.Name
                        Else
                            propField = propField & "," & prpty.Name
                        End If

                        If valueField = "" Then
                            valueField = "'就绪'"
                        Else
                            valueField = valueField & ",'就绪'"
                        End If
                    Case "securitylevel"
                        If propField = "" Then
                            propField = prpty.Name
                        Else
                            propField = propField & "," & prpty.Name
                        End If

                        If valueField = "" Then
                            valueField = "'4'"
                        Else
                            valueField = valueField & ",'4'"
                        End If
                    Case "createtime"
                        If propField = "" Then
                            propField = prpty.Name
                        Else
                            propField = propField & "," & prpty.Name
                        End If

                        If valueField = "" Then
                            ' Now is written as text in the current culture's date format inside
                            ' quotes, and the database has to parse that string.
                            valueField = "'" & Now & "'"
                        Else
                            valueField = valueField & ",'" & Now & "'"
                        End If
                    Case "starttime", "endtime"
                        If propField = "" Then
                            propField = prpty.Name
                        Else
                            propField = propField & "," & prpty.Name
                        End If

                        If valueField = "" Then
                            valueField = "NULL"
                        Else
                            valueField = valueField & ",NULL"
                        End If
                    ' Every other property takes its value from valueColl by property name,
                    ' formatted according to its data type.
                    Case Else
                        ' Date-like values become NULL when empty, otherwise cdate('text') with
                        ' quotes doubled. For example, "2/3/2020" produces cdate('2/3/2020').
                        If prpty.IsGenerateTime Or prpty.DataType = "datetime" Then
                            If valueColl.Item(prpty.Name).ToString = "" Then
                                If propField = "" Then
                                    propField = prpty.Name
                                Else
                                    propField = propField & "," & prpty.Name
                                End If

                                If valueField = "" Then
                                    valueField = "NULL"
                                Else
                                    valueField = valueField & ",NULL"
                                End If
                            Else
                                If propField = "" Then
                                    propField = prpty.Name
                                Else
                                    propField = propField & "," & prpty.Name
                                End If

                                If valueField = "" Then
                                    valueField = "cdate('" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "')" 'cdate
                                Else
                                    valueField = valueField & ",cdate('" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "')" 'cdate
                                End If
                            End If
                        ElseIf prpty.DataType = "float" Then
                            If valueColl.Item(prpty.Name).ToString = "" Then
                                If propField = "" Then
                                    propField = prpty.Name
                                Else
                                    propField = propField & "," & prpty.Name
                                End If

                                If valueField = "" Then
                                    valueField = "NULL"
                                Else
                                    valueField = valueField & ",NULL"
                                End If
                            Else
                                If propField = "" Then
                                    propField = prpty.Name
                                Else
                                    propField = propField & "," & prpty.Name
                                End If

                                If valueField = "" Then
                                    ' Float values pass through Val, which reads the leading
                                    ' number and ignores the rest. For example, "12.5kg" becomes
                                    ' 12.5, and text with no leading digits becomes 0.
                                    valueField = Val(valueColl.Item(prpty.Name).ToString) & ""
                                Else
                                    valueField = valueField & "," & Val(valueColl.Item(prpty.Name).ToString) & ""
                                End If
                            End If
                        Else
                            If propField = "" Then
                                propField = prpty.Name
                            Else
                                propField = propField & "," & prpty.Name
                            End If

                            If valueField = "" Then
                                ' All remaining types are written as quoted strings with embedded
                                ' quotes doubled. For example, O'Neil becomes 'O''Neil'.
                                valueField = "'" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "'"
                            Else
                                valueField = valueField & ",'" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "'"
                            End If
                        End If
                End Select
            Next
            Dim sSql As String
            ' With properties Id, Name and Creator, this yields insert into T(Id,Name,Creator)
            ' values ('P1','Alpha','user').
            sSql = "insert into " & strTable & "(" & propField & ") values (" & valueField & ")"
            ExecuteNonQuery(sSql)
            CreatePrjOrTsk = True
        Catch ex As Exception
            ' No message is shown here, so the caller must act on the False result itself.
            CreatePrjOrTsk = False
        End Try
    End Function
    ''' <summary>
    ''' 修改工程任务
    ''' </summary>
    Public Shared Function ModifyPrjOrTsk(ByVal modifyID As String, ByVal prop As ColProperties, ByVal valueColl As Collection, ByVal strTable As String) As Boolean
        Try
            ModifyPrjOrTsk = False
            Dim propValuePair As String '字段名，字段值
            Dim prpty As ClassProperty
            For Each prpty In prop
                Dim strPropName As String = LCase$(prpty.Name)
                ' The empty Case arms exist only to skip those properties. When every property in
                ' prop is skipped, the SET list stays empty.
                Select Case strPropName
                    Case "id"
                    Case "creator"
                    Case "createtime"
                    Case "status"
                    Case "state"
                    Case "securitylevel"
                    Case "starttime"
                    Case "endtime"
                    ' Formatting matches CreatePrjOrTsk: NULL for empty dates or floats,
                    ' cdate('...') for dates, Val for floats, and doubled-quote strings otherwise.
                    ' Here each item is "name= value" joined by commas.
                    Case Else
                        If prpty.IsGenerateTime Or prpty.DataType = "datetime" Then
                            If propValuePair = "" Then
                                If valueColl.Item(prpty.Name).ToString = "" Then
                                    propValuePair = prpty.Name & "= NULL"
                                Else
                                    propValuePair = prpty.Name & "= cdate('" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "')" 'cdate
                                End If
                            Else
                                If valueColl.Item(prpty.Name).ToString = "" Then
                                    propValuePair = propValuePair & "," & prpty.Name & "= NULL"
                                Else
                                    propValuePair = propValuePair & "," & prpty.Name & "= cdate('" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "')" 'cdate
                                End If
                            End If
                        ElseIf prpty.DataType = "float" Then
                            If propValuePair = "" Then
                                If valueColl.Item(prpty.Name).ToString = "" Then
                                    propValuePair = prpty.Name & "= NULL"
                                Else
                                    propValuePair = prpty.Name & "= " & Val(valueColl.Item(prpty.Name).ToString) & ""
                                End If
                            Else
                                If valueColl.Item(prpty.Name).ToString = "" Then
                                    propValuePair = propValuePair & "," & prpty.Name & "= NULL"
                                Else
                                    propValuePair = propValuePair & "," & prpty.Name & "= " & Val(valueColl.Item(prpty.Name).ToString) & ""
                                End If
                            End If
                        Else
                            If propValuePair = "" Then
                                propValuePair = prpty.Name & "='" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "'"
                            Else
                                propValuePair = propValuePair & "," & prpty.Name & "='" & Replace(valueColl.Item(prpty.Name).ToString, "'", "''") & "'"
                            End If
                        End If
                End Select
            Next
            Dim sSql As String
            ' For example, Name and Budget produce: update T set Name='X',Budget= 12 where
            ' id='P1'.
            sSql = "update " & strTable & " set " & propValuePair & " where id='" & Replace(modifyID, "'", "''") & "'"
            ExecuteNonQuery(sSql)
            ModifyPrjOrTsk = True
        Catch ex As Exception
            ModifyPrjOrTsk = False
        End Try
    End Function
    ''' <summary>
    ''' 复制任务的时候
    ''' </summary>
    Public Shared Sub CopyTask(ByVal newProjectId As String, ByVal newSuperTaskId As String, ByVal oldSuperTaskId As String, ByVal isClearActor As Boolean, ByVal isClearPreStartTime As Boolean, ByVal isClearPreEndTime As Boolean, ByVal isClearRemark As Boolean)
        Dim oldTaskBreken As New PDMTaskBreakdown
        Dim temOldTaskId As String
        Dim newChildId As String
        Dim addSql As String
        oldTaskBreken.DbSelect("where task = '" & Replace(oldSuperTaskId, "'", "''") & "'")
        While oldTaskBreken.EOF = False
            temOldTaskId = oldTaskBreken.TaskChild
            ' Ids take the form "TASK" followed by 17 digits of server time down to milliseconds.
            ' The loop spins until the clock moves past the last issued id, so back-to-back copies
            ' inside one millisecond get distinct ids.
            Do
                newChildId = "TASK" & Format(GetServerTime(), "yyyyMMddHHmmssfff")
            Loop While newChildId = pLastChildId
            ' This is stored before the recursive call so nested levels also compare against the
            ' latest id.
            pLastChildId = newChildId
            ' The link is inserted before the child task row exists. newChildId is generated text
            ' of digits and needs no quote escaping.
            addSql = "insert into taskbreakdown(task,taskchild) values('" & Replace(newSuperTaskId, "'", "''") & "','" & newChildId & "')"
            ExecuteNonQuery(addSql)
            Dim temOldTask As New PDMTask
            Dim temNewTask As New PDMTask
            Dim tem As String
            temOldTask.DbSelect("where id ='" & Replace(temOldTaskId, "'", "''") & "'")
            With temNewTask
                .DbSelect("WHERE 1=2")
                .AddNew()
                .Id = newChildId
                .Project = newProjectId
                .Name = temOldTask.Name
                If isClearActor = True Then
                    .Actor = ""
                Else
                    .Actor = temOldTask.Actor
                End If
                If isClearPreStartTime = True Then
                Else
                    tem = temOldTask.GetPropValue("pristarttime")
                    If tem <> "" Then
                        .PreStartTime = CDate(tem)
                    End If
                End If
                If isClearPreEndTime = True Then
                Else
                    tem = temOldTask.GetPropValue("priendtime")
                    If tem <> "" Then
                        .PreEndTime = temOldTask.PreEndTime
                    End If
                End If
                If isClearRemark = True Then
                    .Remark = ""
                Else
                    .Remark = temOldTask.Remark
                End If
                .SetDefaultValue()
                .Update()
            End With
            ' Recursion descends into the old child's own children and attaches their copies under
            ' the new child, reproducing the original tree shape depth-first.
            CopyTask(newProjectId, newChildId, temOldTaskId, isClearActor, isClearPreStartTime, isClearPreEndTime, isClearRemark)
            oldTaskBreken.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Reads rows of FenmeNoTaskRelation into a Collection of per-row Collections. Each row is
    ''' keyed so callers can read fields by name instead of column position.
    ''' </summary>
    Public Shared Function GetTaskRelation(ByVal queryCondition As String) As Collection
        Dim sql As String
        Dim taskRelationColl As New Collection
        ' queryCondition is appended verbatim after the table name, so callers pass a full clause
        ' such as "where pdmtaskid='T1'", or "" to read every row.
        sql = "select * from  FenmeNoTaskRelation " & queryCondition
        Dim temReader As New BaseDataReader(sql)
        While temReader.Read()
            Dim taskTem As New Collection
            ' Column-to-key mapping: pdmtaskid to taskId, pdmobjcls to objType, pdmobjid to objId,
            ' pdmmust to objVer, pdmremark to objTypeName, pdmcreator to objCreator,
            ' pdmdescription to objName, and pdmWkf to id. Values are trimmed.
            taskTem.Add(Trim((temReader.Item("pdmtaskid")).ToString), "taskId")
            taskTem.Add(Trim((temReader.Item("pdmobjcls")).ToString), "objType")
            taskTem.Add(Trim((temReader.Item("pdmobjid")).ToString), "objId")
            taskTem.Add(Trim((temReader.Item("pdmmust")).ToString), "objVer")
            taskTem.Add(Trim((temReader.Item("pdmremark")).ToString), "objTypeName")
            taskTem.Add(Trim((temReader.Item("pdmcreator")).ToString), "objCreator")
            taskTem.Add(Trim((temReader.Item("pdmdescription")).ToString), "objName")
            taskTem.Add(Trim((temReader.Item("pdmWkf")).ToString), "id")
            taskRelationColl.Add(taskTem)
        End While
        temReader.Close()
        Return taskRelationColl
    End Function

    ''' <summary>
    ''' Returns every descendant id of superTaskId as a comma-terminated quoted list, with deeper
    ''' descendants before their parent. For example, R with child A and grandchild B gives
    ''' "'B','A',". A task with no children gives "". The trailing comma must be handled by the
    ''' caller before use in an IN list.
    ''' </summary>
    Public Shared Function GetSubTaskId(ByVal superTaskId As String) As String
        GetSubTaskId = ""
        Dim taskBreakdown As New PDMTaskBreakdown
        taskBreakdown.DbSelect("where task = '" & Replace(superTaskId, "'", "''") & "'")
        While taskBreakdown.EOF = False
            ' The recursive result is prepended before the child itself, which is why
            ' grandchildren come first in the output.
            GetSubTaskId = GetSubTaskId & GetSubTaskId(taskBreakdown.TaskChild)
            GetSubTaskId = GetSubTaskId & "'" & taskBreakdown.TaskChild & "',"
            taskBreakdown.MoveNext()
        End While
    End Function

    ''' <summary>
    ''' Returns the project id stored on the task row selected by taskId.
    ''' </summary>
    Public Shared Function GetProjectId(ByVal taskId As String) As String
        Dim temTask As New PDMTask
        temTask.DbSelect("where id ='" & Replace(taskId, "'", "''") & "'")
        GetProjectId = temTask.Project
    End Function

    ''' <summary>
    ''' 在任务里面根据关联对象信息找打相应的任务名称
    ''' </summary>
    Public Shared Function GetTaskName(ByVal objectTypeId As String, ByVal id As String, ByVal ver As String) As String
        GetTaskName = ""
        Dim temSql As String
        ' The object id is matched against pdmwkf and the version against pdmmust as a number. Val
        ' with InvariantCulture gives "2" the form 2, and always uses "." as the decimal
        ' separator.
        temSql = "select t.id,t.name from FenmeNoTaskRelation r,tasks t where r.pdmtaskid = t.id and r.pdmobjcls='" & Replace(objectTypeId, "'", "''") & "' and r.pdmwkf = '" & Replace(id, "'", "''") & "' and pdmmust = " & Val(ver).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim temReader As New BaseDataReader(temSql)
        If temReader.Read() Then
            ' Column 1 is the name and column 0 is the id, following the select list order.
            GetTaskName = temReader(1).ToString & "(" & temReader(0).ToString & ")"
        End If
        temReader.Close()
    End Function

    ''' <summary>
    ''' 根据部门的ID找到对应的部门名称
    ''' </summary>
    Public Shared Function GetOrgNameById(ByVal OrgId As String) As String
        GetOrgNameById = ""
        Dim temSql As String
        temSql = "select name from orgs where id='" & Replace(OrgId, "'", "''") & "'"
        Dim temReader As New BaseDataReader(temSql)
        If temReader.Read() Then
            GetOrgNameById = temReader(0).ToString
        End If
        temReader.Close()
    End Function

    ''' <summary>
    ''' Returns True when at least one project already uses the contract number. This is an
    ''' existence check, not a lookup.
    ''' </summary>
    Public Shared Function GetContractNo(ByVal contractNo As String) As Boolean
        GetContractNo = False
        Dim temSql As String
        temSql = "select * from Projects where contractno='" & Replace(contractNo, "'", "''") & "'"
        Dim temReader As New BaseDataReader(temSql)
        If temReader.Read() Then
            GetContractNo = True
        End If
        temReader.Close()
    End Function
    ''' <summary>
    ''' 项目计划统计表
    ''' </summary>
    ''' <param name="pathName">路径</param>
    ''' <param name="branchId">公司ID</param>
    ''' <param name="startTime">开始时间</param>
    ''' <param name="endTime">结束时间</param>
    ''' <param name="isAll">是否全部公司</param>
    ''' <param name="prop">统计依据的项</param>
    Public Shared Sub ProjectReport(ByVal pathName As String, ByVal branchId As String, ByVal startTime As Date, ByVal endTime As Date, ByVal isAll As Boolean, ByVal prop As ClassProp.ClassProperty)
        Try
            If Not isAll Then
                Dim branch As String
                branch = GetBranchNameById(branchId)
                pathName = pathName & "\" & branch & "公司" _
                                & Format(startTime, "yyyy-MM-dd") & "至" _
                                & Format(endTime, "yyyy-MM-dd") _
                                & "项目完成情况统计表.xls"
                Dim collBranch As New Collection
                collBranch = GetOneBranchColl(branchId, startTime, endTime, prop)
                ExcelProjectBranch(pathName, branch, startTime, endTime, collBranch, prop)
            Else
                ' The branch list is fetched once and drives both the group summary and the
                ' per-branch loop, so both cover the same branches in the same order.
                Dim allBranch As Collection = GetAllBranchId()
                Dim filePath As String = pathName & "\集团公司" _
                                   & Format(startTime, "yyyy-MM-dd") & "至" _
                                   & Format(endTime, "yyyy-MM-dd") _
                                   & "项目完成情况统计表.xls"
                Dim collBranch As New Collection
                ' The group summary is written before any per-branch file.
                collBranch = GetAllBranchColl(allBranch, startTime, endTime)
                ExcelProjectAll(filePath, startTime, endTime, collBranch)
                Dim i As Integer
                Dim temId As String
                Dim branch As String
                For i = 1 To allBranch.Count
                    temId = allBranch.Item(i).ToString.Trim
                    ' For type-dependent multi-select properties, a branch gets its own file only
                    ' if its id occurs as a substring of prop.DefaultValue. Other property kinds
                    ' produce a file for every branch.
                    If prop.IsTypeMultiCombox Then
                        If InStr(prop.DefaultValue, temId) > 0 Then
                            collBranch = New Collection
                            collBranch = GetOneBranchColl(temId, startTime, endTime, prop)
                        Else
                            Continue For
                        End If

                    Else
                        collBranch = New Collection
                        collBranch = GetOneBranchColl(temId, startTime, endTime, prop)
                    End If
                    branch = GetBranchNameById(temId)
                    filePath = pathName & "\" & branch & "公司" _
                                    & Format(startTime, "yyyy-MM-dd") & "至" _
                                    & Format(endTime, "yyyy-MM-dd") _
                                    & "项目完成情况统计表.xls"
                    ExcelProjectBranch(filePath, branch, startTime, endTime, collBranch, prop)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' 获取集团公司的全部信息
    ''' </summary>
    Private Shared Function GetAllBranchColl(ByVal allBranch As Collection, ByVal startTime As Date, ByVal endTime As Date) As Collection

        Dim allBranchColl As New Collection
        Dim branchId As String
        Dim branchColl As Collection
        For Each branchId In allBranch
            branchColl = New Collection
            ' 通过branchId，找到公司的项目总数
            branchColl = GetBranchTotol(branchId, startTime, endTime)
            allBranchColl.Add(branchColl)
        Next
        Return allBranchColl
    End Function
    ''' <summary>
    ''' 获取单个公司所有的记录
    ''' </summary>
    Private Shared Function GetOneBranchColl(ByVal branchId As String, ByVal startTime As Date, ByVal endTime As Date, ByVal prop As ClassProp.ClassProperty) As Collection
        Dim oneBrancheColl As New Collection '存放单个公司的总数
        Dim typeTotals As Collection
        Try
            Dim values() As String
            Dim temValue As String

            Dim arr() As String
            Dim strs As String
            ' Plain combo and multi-select properties use the whole DefaultValue as the
            ' comma-separated value list for every branch.
            If prop.IsMultiCombox Or prop.IsCombox(arr) Then '没有类型问题
                temValue = prop.DefaultValue.Trim
            ElseIf prop.IsTypeMultiCombox Then
                arr = Split(prop.DefaultValue.Trim, ".")
                For Each strs In arr
                    If strs.StartsWith(branchId & "=") Then
                        ' Keeps everything after the first "=" in the matching segment.
                        temValue = Right(strs, Len(strs) - InStr(strs, "="))
                        Exit For
                    End If
                Next
            End If
            ' Each comma-separated value becomes one row of the branch sheet, so "a,b" produces
            ' two collections.
            values = Split(temValue, ",")
            Dim value As String
            For Each value In values
                typeTotals = New Collection
                ' The property name becomes the filtered column in GetBranchTypeTotol, and the
                ' value becomes the compared text.
                typeTotals = GetBranchTypeTotol(branchId, startTime, endTime, prop.Name, value)
                oneBrancheColl.Add(typeTotals)
            Next
        Catch ex As Exception
            Throw
        End Try
        Return oneBrancheColl
    End Function
    ''' <summary>
    ''' 将公司项目统计信息导出到EXCEL表中
    ''' </summary>
    Public Shared Sub ExcelProjectBranch(ByVal fileName As String, ByVal branch As String, ByVal startTime As Date, ByVal endTime As Date, ByVal content As Collection, ByVal prop As ClassProp.ClassProperty)
        Dim xlApp As Excel.ApplicationClass = Nothing
        Try
            Dim xlBeginRow As Integer = 1
            xlApp = New Excel.ApplicationClass
            xlApp.Visible = False
            Dim xlBooks As Excel.Workbooks = xlApp.Workbooks
            ' xlWBATWorksheet creates a workbook that contains exactly one worksheet, which is the
            ' sheet filled below.
            Dim xlBook As Excel._Workbook = xlBooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)
            Dim xlSheets As Excel.Sheets = xlBook.Worksheets
            Dim xlSheet1 As Excel._Worksheet = xlSheets.Item(1)

            xlSheet1.Name = "" & branch & "公司"
            xlSheet1.Cells(1, 4) = branch & "公司" & Format(startTime, "yyyy-MM-dd") & "至" & Format(endTime, "yyyy-MM-dd") & "项目完成情况统计表"

            xlSheet1.Cells(2, 1) = prop.PdmAlias
            xlSheet1.Cells(2, 2) = "计划数"
            xlSheet1.Cells(2, 3) = "完成数"
            xlSheet1.Cells(2, 4) = "未完成数"
            xlSheet1.Cells(2, 5) = "完成率(％)"
            xlSheet1.Cells(2, 6) = "未完成原因"
            xlSheet1.Cells(2, 7) = "备注"
            Dim j As Integer = 3
            Dim prjSum, completeSum, nocompleteSum As Long
            Dim coll As Collection
            Dim prjValue As Long '计划数
            Dim completeValue As Long '完成数
            Dim nocompleteValue As Long '未完成数
            For Each coll In content
                ' Collection keys are case-insensitive, so "Complete" and "NoComplete" read the
                ' lower-case keys added by GetBranchTypeTotol. The string counts are converted
                ' implicitly to Long.
                prjValue = coll("prj").ToString
                completeValue = coll("Complete").ToString
                nocompleteValue = coll("NoComplete").ToString

                xlSheet1.Cells(j, 1) = coll("type").ToString
                xlSheet1.Cells(j, 2) = prjValue '计划数

                xlSheet1.Cells(j, 3) = completeValue '完成数

                xlSheet1.Cells(j, 4) = nocompleteValue '未完成数
                ' Completion rate is a percentage rounded by Math.Round, which rounds halves to
                ' even. For example, 6 of 8 gives 75, and 3 of 8 gives 37.5, which rounds to 38. A
                ' zero plan or zero completed count writes 0 and avoids division by zero.
                xlSheet1.Cells(j, 5) = IIf(completeValue = 0 Or prjValue = 0, 0, Math.Round((completeValue / prjValue) * 100)) '完成率 

                prjSum = prjSum + prjValue
                completeSum = completeSum + completeValue
                nocompleteSum = nocompleteSum + nocompleteValue
                j = j + 1
            Next
            ' The extra increment leaves one empty row between the data rows and the totals row.
            j = j + 1
            xlSheet1.Cells(j, 1) = "合计"
            xlSheet1.Cells(j, 2) = prjSum ' 计划数

            xlSheet1.Cells(j, 3) = completeSum ' 完成数

            xlSheet1.Cells(j, 4) = nocompleteSum ' 未完成数

            xlSheet1.Cells(j, 5) = IIf(completeSum = 0 Or prjSum = 0, 0, Math.Round((completeSum / prjSum) * 100)) ' 完成率

            ' SaveAs writes to the exact path built by the caller.
            xlSheet1.SaveAs(fileName)
            xlSheet1 = Nothing
            xlSheets = Nothing
            xlBook = Nothing
            xlBooks = Nothing
            xlApp.Quit()
            ' COM references are cleared and a collection is forced after Quit, so the hidden
            ' Excel process can exit.
            GC.Collect()
        Catch ex As Exception
            If xlApp IsNot Nothing Then xlApp.Quit()
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' 将所有公司的信息导出到EXCEL表中
    ''' </summary>
    Public Shared Sub ExcelProjectAll(ByVal filePath As String, ByVal startTime As Date, ByVal endTime As Date, ByVal content As Collection)
        Dim xlApp As Excel.ApplicationClass = Nothing
        Try
            Dim xlBeginRow As Integer = 1
            xlApp = New Excel.ApplicationClass
            xlApp.Visible = False
            Dim xlBooks As Excel.Workbooks = xlApp.Workbooks
            Dim xlBook As Excel._Workbook = xlBooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)
            Dim xlSheets As Excel.Sheets = xlBook.Worksheets
            Dim xlSheet1 As Excel._Worksheet = xlSheets.Item(1)

            xlSheet1.Name = "集团公司"
            xlSheet1.Cells(1, 4) = "集团公司" & Format(startTime, "yyyy-MM-dd") & "至" & Format(endTime, "yyyy-MM-dd") & "项目完成情况统计表"

            xlSheet1.Cells(2, 1) = "公司名称"
            xlSheet1.Cells(2, 2) = "计划数"
            xlSheet1.Cells(2, 3) = "完成数"
            xlSheet1.Cells(2, 4) = "未完成数"
            xlSheet1.Cells(2, 5) = "完成率(％)"
            xlSheet1.Cells(2, 6) = "未完成原因"
            xlSheet1.Cells(2, 7) = "备注"
            Dim j As Integer = 3
            Dim prjSum, completeSum, nocompleteSum As Long
            Dim coll As Collection
            Dim prjValue As Long '计划数
            Dim completeValue As Long '完成数
            Dim nocompleteValue As Long '未完成数
            ' Each item comes from GetBranchTotol and carries the keys branchName, prj, complete
            ' and nocomplete. Key lookup ignores case.
            For Each coll In content
                prjValue = coll("prj").ToString
                completeValue = coll("Complete").ToString
                nocompleteValue = coll("NoComplete").ToString

                xlSheet1.Cells(j, 1) = coll("branchName").ToString
                xlSheet1.Cells(j, 2) = prjValue '计划数

                xlSheet1.Cells(j, 3) = completeValue '完成数

                xlSheet1.Cells(j, 4) = nocompleteValue '未完成数
                xlSheet1.Cells(j, 5) = IIf(completeValue = 0 Or prjValue = 0, 0, Math.Round((completeValue / prjValue) * 100)) '完成率 

                prjSum = prjSum + prjValue
                completeSum = completeSum + completeValue
                nocompleteSum = nocompleteSum + nocompleteValue
                j = j + 1
            Next
            j = j + 1
            xlSheet1.Cells(j, 1) = "合计"
            xlSheet1.Cells(j, 2) = prjSum ' 计划数

            xlSheet1.Cells(j, 3) = completeSum ' 完成数

            xlSheet1.Cells(j, 4) = nocompleteSum ' 未完成数

            xlSheet1.Cells(j, 5) = IIf(completeSum = 0 Or prjSum = 0, 0, Math.Round((completeSum / prjSum) * 100)) ' 完成率

            xlSheet1.SaveAs(filePath)
            xlSheet1 = Nothing
            xlSheets = Nothing
            xlBook = Nothing
            xlBooks = Nothing
            xlApp.Quit()
            GC.Collect()
        Catch ex As Exception
            If xlApp IsNot Nothing Then xlApp.Quit()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 获取项目总数，完成数，未完成数
    ''' </summary>
    ''' <param name="branchId">公司ID</param>
    ''' <param name="startTime">开始时间</param>
    ''' <param name="endTime">结束时间</param>
    Private Shared Function GetBranchTotol(ByVal branchId As String, ByVal startTime As Date, ByVal endTime As Date) As Collection
        Dim returnColl As New Collection
        Dim branchOrg As String
        Dim sql As String
        Dim branch As String
        ' 通过branchId，找到公司的项目总数
        branchOrg = GetBranchOrgByBranchID(branchId)
        branch = GetBranchNameById(branchId)
        ' Bounds are whole days in yyyy-MM-dd form and compared with >= and <=, so both end dates
        ' are included.
        Dim sqlDate As String = "preendtime>='" & Format(startTime, "yyyy-MM-dd") & "' and preendtime<='" & Format(endTime, "yyyy-MM-dd") & "'"
        ' Three counting subqueries are joined with UNION ALL, and each fills one column with
        ' zeros in the others. The outer sums collapse them into one row. Completed means state
        ' '完成'. Rows with a NULL state fail both the = and <> tests, so complete plus nocomplete
        ' can be less than prj.
        sql = "select sum(prj)as prj,sum(complete) as complete ,sum(nocomplete) as nocomplete " & _
         " from ( select count(*) as prj,0 as complete,0 as nocomplete  from Projects where proorg in (" & branchOrg & ") and " & sqlDate & _
         " union all " & _
         "select 0 as prj,count(*) as complete,0 as nocomplete from Projects where proorg in (" & branchOrg & ") and " & sqlDate & " and state='完成'" & _
         " union all select 0 as prj,0 as complete,count(*) as nocomplete from Projects where proorg in (" & branchOrg & ") and " & sqlDate & " and state<>'完成' ) as a"
        Dim temReader As New BaseDataReader(sql)
        If temReader.Read() Then
            returnColl.Add(branch, "branchName")
            returnColl.Add((temReader.Item("prj")).ToString, "prj")
            returnColl.Add((temReader.Item("complete")).ToString, "complete")
            returnColl.Add((temReader.Item("nocomplete")).ToString, "nocomplete")
        Else
            returnColl.Add(branch, "branchName")
            returnColl.Add("0", "prj")
            returnColl.Add("0", "complete")
            returnColl.Add("0", "nocomplete")
        End If
        temReader.Close()
        Return returnColl
    End Function
    ''' <summary>
    ''' 获取单个公司中某个属性的总数，完成数，未完成数
    ''' </summary>
    ''' <param name="branchId">公司ID</param>
    ''' <param name="startTime">开始时间</param>
    ''' <param name="endTime">结束时间</param>
    Private Shared Function GetBranchTypeTotol(ByVal branchId As String, ByVal startTime As Date, ByVal endTime As Date, ByVal type As String, ByVal typeValue As String) As Collection
        Dim returnColl As New Collection
        Dim branchOrg As String
        Dim sql As String
        ' 通过branchId，找到公司的项目总数
        branchOrg = GetBranchOrgByBranchID(branchId)
        Dim sqlDate As String = "preendtime>='" & Format(startTime, "yyyy-MM-dd") & "' and preendtime<='" & Format(endTime, "yyyy-MM-dd") & "'"
        ' Only the value has its quotes doubled. The column name in type is inserted as-is, so it
        ' must be a valid column of Projects.
        Dim sqlTypeValue As String = Replace(typeValue, "'", "''")
        sql = "select sum(prj)as prj,sum(complete) as complete ,sum(nocomplete) as nocomplete " & _
         " from ( select count(*) as prj,0 as complete,0 as nocomplete  from Projects where proorg in (" & branchOrg & ") and " & sqlDate & _
         "and " & type & "='" & sqlTypeValue & "' " & _
         " union all " & _
         "select 0 as prj,count(*) as complete,0 as nocomplete from Projects where proorg in (" & branchOrg & ") and " & sqlDate & " and " & type & "='" & sqlTypeValue & "' and state='完成'" & _
         " union all select 0 as prj,0 as complete,count(*) as nocomplete from Projects where proorg in (" & branchOrg & ") and " & sqlDate & " and " & type & "='" & sqlTypeValue & "' and state<>'完成' ) as a"
        Dim temReader As New BaseDataReader(sql)
        If temReader.Read() Then
            returnColl.Add(typeValue, "type")
            returnColl.Add((temReader.Item("prj")).ToString, "prj")
            returnColl.Add((temReader.Item("complete")).ToString, "complete")
            returnColl.Add((temReader.Item("nocomplete")).ToString, "nocomplete")
        Else
            returnColl.Add(typeValue, "type")
            returnColl.Add("0", "prj")
            returnColl.Add("0", "complete")
            returnColl.Add("0", "nocomplete")
        End If
        temReader.Close()
        Return returnColl
    End Function


    ''' <summary>
    ''' 将工程任务视图的显示顺序保存到数据库
    ''' </summary>
    Public Shared Function SetTreeView(ByVal viewSet As Collection, ByVal setType As String) As Boolean
        Try
            ' Options are stored under the fixed "system" owner, so the order is shared by all
            ' users.
            Dim userOpt As New Rule.UserOption("system", "system")
            SetTreeView = False
            Dim strSql As String
            Select Case LCase$(setType)
                ' For "prj" and "tsk", stored entries are replaced wholesale: all old rows for the
                ' id are deleted, then the viewSet items are inserted in collection order.
                Case "prj"
                    userOpt.DeleteByOptId("prj")
                    Dim I As Integer
                    For I = 1 To viewSet.Count
                        userOpt.InsertValue("prj", viewSet.Item(I).ToString)
                    Next I
                Case "tsk"
                    userOpt.DeleteByOptId("tsk")
                    Dim I As Integer
                    For I = 1 To viewSet.Count
                        userOpt.InsertValue("tsk", viewSet.Item(I).ToString)
                    Next I
                ' Each item has the form "prop####alias". An item without "####" makes
                ' nameAndAlias(1) out of range, which throws, and the function returns False.
                Case "tskviewprj"
                    strSql = "delete from classprops where class='tskviewprj'"
                    ExecuteNonQuery(strSql)
                    Dim I As Integer
                    Dim nameAndAlias() As String
                    For I = 1 To viewSet.Count
                        nameAndAlias = Split(viewSet.Item(I).ToString, "####")
                        Select Case LCase$(nameAndAlias(0))
                            Case "name", "status"
                                strSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('tskviewprj','" & Replace(nameAndAlias(0), "'", "''") & "','" & Replace(nameAndAlias(1), "'", "''") & "','varchar','32','','256','','" & I & "','','','','','','',1) "
                            Case Else
                                ' Other properties copy datatype, attr and isonly from the
                                ' matching 'prj' definition. If the 'prj' class has no such
                                ' property, the insert-select adds no row.
                                strSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) select 'tskviewprj',prop,'" & Replace(nameAndAlias(1), "'", "''") & "',datatype,'32','',attr,'','" & I & "','','','','','','',isonly from classprops where class='prj' and prop='" & Replace(nameAndAlias(0), "'", "''") & "'"
                        End Select
                        ExecuteNonQuery(strSql)
                    Next I
            End Select
            SetTreeView = True
        Catch ex As Exception
            SetTreeView = False
        End Try
    End Function
    ''' <summary>
    ''' Same row shape as GetTaskRelation, plus part status, supplier and document status pulled
    ''' through left joins. Attachments with no matching part or document still appear, with those
    ''' three fields set to "".
    ''' </summary>
    Public Shared Function GetSearchTaskObj(ByVal queryCondition As String) As Collection
        Dim sql As String
        Dim taskRelationColl As New Collection
        ' Parts are matched on pdmWkf = id and pdmMust = version, and documents on pdmWkf = oid
        ' and pdmMust = currevision. queryCondition is appended after the joins, so it must be a
        ' full where clause or "".
        sql = "select t.*,p.status as partstatus,p.supplier,d.status as docstatus " & _
        "from (FenmeNoTaskRelation t  " & _
        "left join partrevision p  " & _
        "on t.pdmWkf=p.id and t.pdmMust=p.version)  " & _
        "left join pdmDocmaster d  " & _
        "on t.pdmWkf=d.oid and t.pdmMust=d.currevision " & queryCondition
        Dim temReader As New BaseDataReader(sql)
        While temReader.Read()
            Dim taskTem As New Collection
            taskTem.Add(Trim((temReader.Item("pdmtaskid")).ToString), "taskId")
            taskTem.Add(Trim((temReader.Item("pdmobjcls")).ToString), "objType")
            taskTem.Add(Trim((temReader.Item("pdmobjid")).ToString), "objId")
            taskTem.Add(Trim((temReader.Item("pdmmust")).ToString), "objVer")
            taskTem.Add(Trim((temReader.Item("pdmremark")).ToString), "objTypeName")
            taskTem.Add(Trim((temReader.Item("pdmcreator")).ToString), "objCreator")
            taskTem.Add(Trim((temReader.Item("pdmdescription")).ToString), "objName")
            taskTem.Add(Trim((temReader.Item("pdmWkf")).ToString), "id")
            taskTem.Add(Trim((temReader.Item("partstatus")).ToString), "partstatus") ''为了过滤下个任务新添加的属性
            taskTem.Add(Trim((temReader.Item("supplier")).ToString), "supplier")
            taskTem.Add(Trim((temReader.Item("docstatus")).ToString), "docstatus") ''文档的状态
            taskRelationColl.Add(taskTem)
        End While
        temReader.Close()
        Return taskRelationColl
    End Function
    ''' <summary>
    ''' 根据任务标识获取任务贴上对象信息
    ''' </summary>
    ''' <param name="taskId">任务标识</param>
    Public Shared Function GetTaskObj(ByVal taskId As String) As Collection
        Dim sql As String
        Dim taskRelationColl As New Collection '二维数组
        '增加部件的状态来过滤
        sql = "select t.*,p.status as partstatus,p.supplier,d.status as docstatus " & _
                "from (FenmeNoTaskRelation t  " & _
                "left join partrevision p  " & _
                "on t.pdmWkf=p.id and t.pdmMust=p.version)  " & _
                "left join pdmDocmaster d  " & _
                "on t.pdmWkf=d.oid and t.pdmMust=d.currevision  " & _
                "where   pdmtaskid='" & Replace(taskId, "'", "''") & "'"
        ' Column-to-key mapping is the same as in GetSearchTaskObj, so callers can read either
        ' result through the same keys.
        Dim temReader As New BaseDataReader(sql)
        While temReader.Read()
            Dim taskTem As New Collection '一行数据,零时数组，记录一行的信息
            taskTem.Add(Trim((temReader.Item("pdmtaskid")).ToString), "taskId")
            taskTem.Add(Trim((temReader.Item("pdmobjcls")).ToString), "objType")
            taskTem.Add(Trim((temReader.Item("pdmobjid")).ToString), "objId")
            taskTem.Add(Trim((temReader.Item("pdmmust")).ToString), "objVer")
            taskTem.Add(Trim((temReader.Item("pdmremark")).ToString), "objTypeName")
            taskTem.Add(Trim((temReader.Item("pdmcreator")).ToString), "objCreator")
            taskTem.Add(Trim((temReader.Item("pdmdescription")).ToString), "objName")
            taskTem.Add(Trim((temReader.Item("pdmWkf")).ToString), "id")
            taskTem.Add(Trim((temReader.Item("partstatus")).ToString), "partstatus") ''为了过滤下个任务新添加的属性
            taskTem.Add(Trim((temReader.Item("supplier")).ToString), "supplier")
            taskTem.Add(Trim((temReader.Item("docstatus")).ToString), "docstatus") ''文档的状态
            taskRelationColl.Add(taskTem) '一行的记录，二维数组中的一行
        End While '一个任务的各个对象记录
        temReader.Close()
        Return taskRelationColl  '返回一个任务的所有对象信息
    End Function

End Class

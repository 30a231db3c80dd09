' Wraps a single row of the Tasks table, selected through the inherited CurrentRow, and exposes
' its columns as typed properties with DBNull fallbacks. TransformState is the central flow. It
' runs per-message checks against plan dates, the parent task or project, and open subtasks, and
' sends notifications through BrlCommFunc. It then looks up a StateTransform row keyed by class,
' current state and message, writes the destination state, records history and calls Update. A
' second group of methods reads and writes FenmeNoTaskRelation rows keyed by pdmtaskid = Id, and
' CheckTaskRelation later uses those rows to decide whether required submissions are filled.
' GetMyTask and GetParentState follow taskbreakdown links upward to hide tasks under a cancelled
' or paused ancestor.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.BRL.GlobalDefine

''' <summary>
''' One Tasks row, addressed through CurrentRow. Holds state transitions with schedule and
''' parent checks, notifications, and the FenmeNoTaskRelation rows that list what a task must
''' submit.
''' </summary>
Public Class PDMTask
    Inherits BaseDataSet

    Implements IPdmObject, IManageable, IStateable

    Private Const moduleName As String = "Class.Task"
    ''' <summary>
    ''' Class code used by ClsId, by Oid through ClassDesign.MakeOid, and as the class filter in the
    ''' StateTransform lookup.
    ''' </summary>
    Private Const classId As String = "tsk"
    ''' <summary>
    ''' Name of the table handed to the base constructor; every column property indexes
    ''' Tables(defDB) with it.
    ''' </summary>
    Private Const defDB As String = "Tasks"

    Public Sub New()
        MyBase.New(defDB)
    End Sub

    ''' <summary>
    ''' IsInitDB is never read. The base class is built with its parameterless constructor, so this
    ''' overload does not pass defDB the way the default constructor does.
    ''' </summary>
    Public Sub New(ByVal IsInitDB As Boolean)
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal or DataTable
    ''' filter, for example a'b becomes a''b. A Nothing input is returned unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

#Region "IStateable"

    Public Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform Implements IStateable.AvailableTransform
        Return ClassDesign.Stateable_AvailableTransform(Me, otherConditions)
    End Function
    Public Property Progress() As Integer
        Get
            ' A DBNull completePercent reads as 0. Both IIf branches are evaluated, which is
            ' harmless here because reading the column does not throw.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("completePercent")), 0, Tables(defDB).Rows(CurrentRow)("completePercent"))

        End Get
        Set(ByVal value As Integer)
            Tables(defDB).Rows(CurrentRow)("completePercent") = value
        End Set
    End Property
    Public Property EndTime() As String Implements IStateable.EndTime
        Get
            ' A DBNull EndTime reads as an empty string, not as a date.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("EndTime")), "", Tables(defDB).Rows(CurrentRow)("EndTime"))
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("EndTime") = value

        End Set
    End Property

    ''' <summary>
    ''' Default indexed property. It queries the earliest createtime of all tasks in project prjID
    ''' and reads the result from Tables(0) afterwards. When there is no row or the minimum is NULL,
    ''' it assigns Nothing, which for a DateTime means 0001-01-01 00:00.
    ''' </summary>
    Default Public ReadOnly Property MinTime(ByVal prjID As String) As DateTime
        Get
            DbSelectFullSql("select min(createtime) as minTime from Tasks where project='" & SqlText(prjID) & "'")
            If Not EOF Then
                If Not IsDBNull(Tables(0).Rows(0)(0)) Then
                    MinTime = Tables(0).Rows(0)(0)
                Else
                    MinTime = Nothing
                End If
            Else
                MinTime = Nothing
            End If
        End Get
    End Property
    Public Property EstEndTime() As String Implements IStateable.EstEndTime
        Get
            Return Tables(defDB).Rows(CurrentRow)("EstEndTime")
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("EstEndTime") = value
        End Set
    End Property
    Public Property StartTime() As DateTime Implements IStateable.StartTime
        Get
            ' A DBNull start time falls back to the string "1900-01-01", which converts implicitly
            ' to midnight of that date.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("startTime")), "1900-01-01", Tables(defDB).Rows(CurrentRow)("startTime"))

        End Get
        Set(ByVal value As DateTime)
            Tables(defDB).Rows(CurrentRow)("startTime") = value
        End Set
    End Property

    Public Property State() As String Implements IStateable.State
        Get
            ' The state name is compared in TransformState against literal Chinese names and used
            ' as the state key of the StateTransform lookup.
            Return Tables(defDB).Rows(CurrentRow)("State").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("State") = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False with a message box on any failed check. On success, State holds the
    ''' transition's destination, history is written and the row is saved. The Select block runs
    ''' before the transition lookup. Its side effects (StartTime, plan shifts, messages sent to the
    ''' server) therefore happen even if no StateTransform row matches afterwards.
    ''' </summary>
    Public Function TransformState(ByVal msg As String) As Boolean Implements IStateable.TransformState

        ' Actor is trimmed on read, so an actor of only spaces also counts as missing and blocks
        ' every message.
        If Actor = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_task") & " [" + Name + "] " + ResourceComm.GetResourceInfo("M_NoSpecialChargePersonStatusSwitchFailure"), MsgBoxStyle.Information)
            Return False
        End If
        '检查流程控制
        Select Case msg
            Case "开始" '自己的任务开始时流程控制需检查的项目：1、是否填写计划开始时间；2、是否填写计划结束时间；3、上层任务（即父任务或工程）状态是否为“运行”，如果为“运行”才可开始。4、计划开始时间不能早于上层任务（即父任务或工程）的计划开始时间；5、计划结束时间不能晚于上层任务（即父任务或工程）的计划结束时间；6、是否按照系统的默认开始时间开始，即系统当前时间，但任务真正开始时间不全是按照系统的默认开始时间开始，有时设计人员在这个时候开始，而不会在当时登陆软件来变为开始状态，而是延迟一天或多天来开始，所以如果实际开始时间与任务中的计划开始时间不一致时，提示用户是否系统按照所输入的实际开始时间自动调整计划的开始时间和结束时间。
                ' GetPropValue gives "" for a NULL column and a yyyy-MM-dd string for a date, so
                ' the empty test below catches an unset plan start.
                Dim pristarttime As String = GetPropValue("pristarttime")
                If (pristarttime = "") Then
                    MsgBox(ResourceComm.GetResourceInfo("C_task") + " [" + Name + "]" + ResourceComm.GetResourceInfo("M_NoPlanStartTimeStartFailed"), MsgBoxStyle.Information)
                    Return False
                End If

                Dim priEndTime As String = GetPropValue("priendtime")
                If (priEndTime = "") Then
                    MsgBox(ResourceComm.GetResourceInfo("C_task") + " [" + Name + "]" + ResourceComm.GetResourceInfo("M_NoPlanEndTimeStartFailed"), MsgBoxStyle.Information)
                    Return False
                End If

                Dim prjId As String = Project

                '获得当前任务的母任务或项目
                Dim parentLink As New PDMTaskBreakdown
                ' Loads the breakdown row whose child is this task; parentLink.Task then holds the
                ' parent's id, which is either a task id or the project id.
                parentLink.DbSelect("where taskchild = '" & SqlText(Id) & "'")
                Dim parentPreStart As DateTime
                Dim parentPreEnd As DateTime
                Dim parentState As String
                ' A parent id equal to this task's project means the task sits directly under the
                ' project. In that case the parent's dates and state come from PDMProject instead
                ' of another task.
                If parentLink.Task = prjId Then '上层任务为工程
                    Dim parentProject As New PDMProject
                    parentProject.DbSelect("where id = '" & SqlText(prjId) & "'")
                    parentPreStart = parentProject.PreStartTime
                    parentPreEnd = parentProject.PreEndTime
                    parentState = parentProject.State
                Else
                    Dim parentTask As New PDMTask
                    parentTask.DbSelect("where id = '" & SqlText(parentLink.Task) & "'")
                    parentPreStart = parentTask.PreStartTime
                    parentPreEnd = parentTask.PreEndTime
                    parentState = parentTask.State
                End If

                If parentState <> "运行" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_HigherLevelNotRunStatusStartFail"), MsgBoxStyle.Information)
                    Return False
                End If

                ' DateDiff(DayOfYear, a, b) is positive when b is later than a. For example, a
                ' plan start on day 3 with a parent start on day 5 gives 2, so the start is
                ' refused.
                If (DateDiff(DateInterval.DayOfYear, CDate(pristarttime), parentPreStart)) > 0 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_PlanStartTimeNotEarlierHigherLevelStartFail"), MsgBoxStyle.Information)
                    Return False
                End If

                ' Positive when the task's planned end falls after the parent's planned end. A
                ' parent with a NULL plan end reads as 0001-01-01 through PreEndTime, so any real
                ' end date fails here.
                If (DateDiff(DateInterval.DayOfYear, parentPreEnd, CDate(priEndTime))) > 0 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_PlanEndTimeNotLaterHigherLevelStartFail"), MsgBoxStyle.Information)
                    Return False
                End If
                '   检查通过，更改状态，保存实际开始时间

                StartTime = Format(CDate(DatNow()), "yyyy/MM/dd HH:mm:ss")

                ' Formatting to yyyy-MM-dd and converting back drops the time of day, so the
                ' difference below counts whole calendar days.
                Dim dtNow As Date = Format(CDate(DatNow()), "yyyy-MM-dd")


                ' Days from the planned start to today; positive when the task starts late. For
                ' example, a plan start three days ago gives 3. On Yes, both PreStartTime and
                ' PreEndTime move forward 3 days, which keeps the planned length.
                Dim interval As Long = DateDiff(DateInterval.Day, CDate(pristarttime), dtNow)
                If (interval <> 0) Then
                    If (MsgBox(ResourceComm.GetResourceInfo("M_CurrentStartTimeNotSameWithPlanIfAutoChangePlanTime"), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes) Then
                        PreStartTime = DateAdd(DateInterval.Day, interval, PreStartTime)
                        PreEndTime = DateAdd(DateInterval.Day, interval, PreEndTime)
                    End If
                End If
                BrlCommFunc.SaveAndSendMessageToServer(Actor, ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadStart"), ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadStart"))


            ' Completion only stamps EndTime; unlike the other messages it sends no notification.
            Case "完成"
                EndTime = Format(CDate(DatNow()), "yyyy/MM/dd HH:mm:ss")
            Case "取消"
                BrlCommFunc.SaveAndSendMessageToServer(Actor, ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadBeCancel"), ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadBeCancel"))
            Case "暂停"
                BrlCommFunc.SaveAndSendMessageToServer(Actor, ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + "已被暂停", ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + "已被暂停")
            Case "恢复"
                BrlCommFunc.SaveAndSendMessageToServer(Actor, ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadBeRestored"), ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadBeRestored"))
            Case "提交"
                '检查流程控制
                '   任务包含的子任务中有没有没完成的子任务，如果有，则不能提交
                Dim tmpTask As New PDMTask
                ' Finds child tasks, linked via taskBreakdown, whose state is neither done (完成)
                ' nor cancelled (取消). Any such child blocks the submit.
                tmpTask.DbSelect("WHERE state<>'完成' AND state<>'取消' AND id IN(SELECT taskChild FROM taskBreakdown WHERE task='" & SqlText(Id) & "')")
                If tmpTask.RecordCount <> 0 Then
                    MsgBox(ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HaveUnfinishSubtaskSubmitFailed"), MsgBoxStyle.Information)
                    tmpTask.Dispose()
                    Return False
                End If
                tmpTask = New PDMTask
                ' Looks up the direct parent only when it is a Tasks row in the running (运行)
                ' state. That parent's actor, not this task's actor, receives the submit notice.
                tmpTask.DbSelect("WHERE state='运行' AND id=(SELECT task FROM taskBreakdown WHERE taskchild='" & SqlText(Id) & "')")
                If Not tmpTask.EOF Then
                    BrlCommFunc.SaveAndSendMessageToServer(tmpTask.Actor, ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadSubmitPDealWith"), ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadSubmit"))
                End If
                tmpTask.Dispose()
            Case "退回"
                BrlCommFunc.SaveAndSendMessageToServer(Actor, ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadBeReturn"), ResourceComm.GetResourceInfo("C_task") + " [" + Name + "] " + ResourceComm.GetResourceInfo("M_HadBeReturn"))
        End Select

        '----------各状态转移

        Dim trans As New StateTransform

        ' When the current state already equals the message text, it returns True without a lookup
        ' or Update. Changes made in the Select block are then left unsaved by this call.
        If State = msg Then
            Return True
        End If

        ' The transition table is keyed by class code, current state and message. More than one
        ' matching row is accepted, and StateDest is read from trans as loaded.
        trans.DbSelect("WHERE class='" & ClsId & "' AND state='" & SqlText(State) & "' AND message='" & SqlText(msg) & "'")

        ' With no matching transition, the state stays as it was; values such as StartTime set
        ' above remain in the in-memory row.
        If trans.RecordCount <= 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_IdIs") & "【" & Id & "】" & ResourceComm.GetResourceInfo("M_TaskStatusSwitchTo") & "【" & msg & "】" & ResourceComm.GetResourceInfo("M_FailPCheck"), MsgBoxStyle.Information)
            Return False
        End If

        ' State is set before the history call, so ClassDesign.Stateable_TransformHistory sees the
        ' destination state along with trans.
        State = trans.StateDest
        ClassDesign.Stateable_TransformHistory(Me, trans)

        Update()

        Return True
    End Function

#End Region

#Region "IManageable"

    Public ReadOnly Property ClsId() As String Implements IPdmObject.ClsId
        Get
            Return classId
        End Get
    End Property

    Public Property CreateTime() As DateTime Implements IPdmObject.CreateTime
        Get
            Return Tables(defDB).Rows(CurrentRow)("createTime")
        End Get
        Set(ByVal value As DateTime)
            Tables(defDB).Rows(CurrentRow)("createTime") = value
        End Set
    End Property

    Public Property Creator() As String Implements IPdmObject.Creator
        Get
            Return Tables(defDB).Rows(CurrentRow)("creator").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("creator") = value
        End Set
    End Property

    ''' <summary>
    ''' Removes dependants first: the task's FenmeNoTaskRelation rows, then every breakdown link
    ''' where this task is the parent or the child. Only after that is the Tasks row marked deleted
    ''' and saved with Update. Child tasks themselves are not deleted, only their links.
    ''' </summary>
    Public Sub Delete() Implements IPdmObject.Delete
        Dim sql As String
        Dim taskbkDB As New PDMTaskBreakdown  '子任务关系数据库

        '删除Tasks数据库中的记录
        Try
            sql = "delete from FenmeNoTaskRelation where pdmtaskid='" + SqlText(Id) + "'"
            AccessDatabase.ExecuteNonQuery(sql)
            taskbkDB.DbDelete("WHERE task='" & SqlText(Id) & "' OR taskchild='" & SqlText(Id) & "'")


            Tables(defDB).Rows(CurrentRow).Delete()
            Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Property Name() As String Implements IPdmObject.Name
        Get
            Return Tables(defDB).Rows(CurrentRow)("name").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("name") = value
        End Set
    End Property

    Public ReadOnly Property Oid() As String Implements IPdmObject.Oid
        Get
            ' The object id is built from the fixed class code plus this row's id, so it changes
            ' if Id is reassigned.
            Return ClassDesign.MakeOid(classId, Id)
        End Get
    End Property

#End Region

#Region "IPdmObject"

    Public Property MsgReceiver() As String
        Get
            ' A NULL column reads as an empty string. The setter stores the value as given.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("msgreceiver")), "", Tables(defDB).Rows(CurrentRow)("msgreceiver")).ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("msgreceiver") = value
        End Set
    End Property

    Public Property BeforeDays() As String
        Get
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("beforedays")), "", Tables(defDB).Rows(CurrentRow)("beforedays")).ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("beforedays") = value
        End Set
    End Property

    Public Property Remark() As String Implements IPdmObject.Remark
        Get
            Return Tables(defDB).Rows(CurrentRow)("remark").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("remark") = value
        End Set
    End Property

    Public Sub SetDefaultValue() Implements IPdmObject.SetDefaultValue
        ' Both defaulting and validation are delegated to ClassDesign with this instance, so their
        ' rules live there rather than in this class.
        ClassDesign.PdmObject_SetDefaultValue(Me)
    End Sub

    Public Property Status() As String Implements IPdmObject.Status
        Get
            Return Tables(defDB).Rows(CurrentRow)("status").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("status") = value
        End Set
    End Property

    Public Function Validate() As Boolean Implements IPdmObject.Validate
        Return ClassDesign.PdmObject_Validate(Me)
    End Function

    Public Property SecurityLevel() As Integer Implements IManageable.SecurityLevel
        Get
            Return Tables(defDB).Rows(CurrentRow)("securityLevel")
        End Get
        Set(ByVal value As Integer)
            Tables(defDB).Rows(CurrentRow)("securityLevel") = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' 数据库中“Tasks”的“id”字段
    ''' </summary>
    Public Property Id() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("id").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("id") = value
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“project”字段
    ''' </summary>
    Public Overloads Property [Project]() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("project").ToString()
        End Get
        Set(ByVal value As String)
            ' Trimmed on write only. The value read back is whatever the column holds, and
            ' TransformState compares it with the parent id from taskbreakdown.
            Tables(defDB).Rows(CurrentRow)("project") = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“actor”字段
    ''' </summary>
    Public Property Actor() As String
        Get
            ' Trimmed on both read and write, which the empty-actor check in TransformState and
            ' the actor match in GetMyTask rely on.
            Return Trim(Tables(defDB).Rows(CurrentRow)("actor").ToString)
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("actor") = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“wbsItem”字段
    ''' </summary>
    Public Property WBSItem() As String
        Get
            Return Trim(Tables(defDB).Rows(CurrentRow)("wbsItem").ToString)
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("wbsItem") = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“pdm_description”字段
    ''' </summary>
    Public Property Description() As String
        Get
            Return Trim(IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("pdm_description")), "", Tables(defDB).Rows(CurrentRow)("pdm_description")).ToString)
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("pdm_description") = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“priendtime”字段
    ''' </summary>
    Public Property PreEndTime() As DateTime
        Get
            ' A NULL plan end converts from the time-only string "00:00:00" to midnight of
            ' 0001-01-01, the DateTime minimum.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("priendtime")), "00:00:00", Tables(defDB).Rows(CurrentRow)("priendtime"))
        End Get
        Set(ByVal value As DateTime)
            Tables(defDB).Rows(CurrentRow)("priendtime") = value
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“pristarttime”字段
    ''' </summary>
    Public Property PreStartTime() As DateTime
        Get
            ' Same fallback as PreEndTime. TransformState reads the parent's value through this
            ' property when the parent is a task, and shifts this task's own value when the start
            ' is late.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)("pristarttime")), "00:00:00", Tables(defDB).Rows(CurrentRow)("pristarttime"))
        End Get
        Set(ByVal value As DateTime)
            Tables(defDB).Rows(CurrentRow)("pristarttime") = value
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“FenmenoTaskRelation”中数据(添加任务前后置关系中的数据)
    ''' </summary>
    Public Sub AddTaskRelation(ByVal Index As Integer, ByVal objCls As String, ByVal objWkf As String, ByVal des As String, Optional ByVal objID As String = "", Optional ByVal ismust As Boolean = True)

        ' tmp acts as a found flag. It gets the task id when a row with this task and Index
        ' already exists, and that row is then deleted before the insert. Each call therefore
        ' leaves at most one row per task and index.
        Dim tmp As String = ""
        Dim sqlString As String

        sqlString = "select * from  FenmeNoTaskRelation where pdmtaskid='" & SqlText(Id) & "' and pdmindex=" & Index
        Dim dreader As New BaseDataReader(sqlString)
        If dreader.HasRows Then
            tmp = Id
        End If
        dreader.Close()
        '存在则删除
        If tmp <> "" Then
            sqlString = "delete from FenmeNoTaskRelation where pdmtaskid='" & SqlText(Id) & "' and pdmindex=" & Index
            AccessDatabase.ExecuteNonQuery(sqlString)
        End If

        ' ismust is stored as 1 or 0 in pdmmust, which CheckTaskRelation later tests as the text
        ' "1".
        If ismust = True Then
            sqlString = "insert into FenmeNoTaskRelation(pdmtaskid, pdmindex,pdmdescription,pdmobjcls,pdmwkf,pdmobjid,pdmmust) " & _
                          " values('" & SqlText(Id) & "'," & Index & ",'" & SqlText(des) & "','" & SqlText(objCls) & "','" & SqlText(objWkf) & "','" & SqlText(objID) & "',1)"
        Else
            sqlString = "insert into FenmeNoTaskRelation(pdmtaskid, pdmindex,pdmdescription,pdmobjcls,pdmwkf,pdmobjid,pdmmust) " & _
                          " values('" & SqlText(Id) & "'," & Index & ",'" & SqlText(des) & "','" & SqlText(objCls) & "','" & SqlText(objWkf) & "','" & SqlText(objID) & "',0)"
        End If


        AccessDatabase.ExecuteNonQuery(sqlString)

    End Sub

    ''' <summary>
    '''添加任务提交对象
    ''' </summary>
    Public Function AddTaskSubmitObject(ByVal id As String, ByVal objId As String, ByVal objType As String, ByVal objTypeName As String, ByVal ver As Integer, ByVal creator As String, ByVal name As String) As String


        Try


            ' The parameter id hides the property Id, since names are case-insensitive, so Me.Id
            ' is used for the task. The duplicate test is on task, object type (pdmobjcls) and the
            ' id argument, which is stored in pdmwkf.
            Dim sqlCmd As String = "select pdmtaskid from FenmeNoTaskRelation " & _
                                    "where pdmtaskid = '" & SqlText(Me.Id) & "' and pdmobjcls = '" & SqlText(objType) & _
                                    "' and pdmwkf = '" & SqlText(id) & "'"

            Dim br As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlCmd)

            If br.HasRows Then
                br.Close()
                Return ResourceComm.GetResourceInfo("M_ObjHadExistPReselect")
            End If
            br.Close()


            ' Submit objects always get pdmindex 0, and ver is written into pdmmust.
            ' GetTaskRelation() returns that column as objVer, and CheckTaskRelation treats a
            ' value of 1 there as a required entry.
            sqlCmd = "insert into FenmeNoTaskRelation" & _
                                  "(pdmtaskid, pdmindex,pdmwkf,pdmdescription,pdmobjcls,pdmcreator,pdmcreatetime,pdmobjid,pdmmust,pdmremark) " & _
                                  " values('" & SqlText(Me.Id) & "',0,'" & SqlText(id) & "','" & SqlText(name) & "','" & SqlText(objType) & "','" & SqlText(creator) & "','" & DatNow() & _
                                  "','" & SqlText(objId) & "', " & ver & ",'" & SqlText(objTypeName) & "')"
            AccessDatabase.ExecuteNonQuery(sqlCmd)

            ' An empty string means success; a non-empty return is either the duplicate message or
            ' an exception message, never an exception.
            Return ""


        Catch ex As Exception

            Return ex.Message

        End Try
    End Function


    Public Function DeleteTaskSubmitObject(ByVal id As String, ByVal objType As String) As String

        Try


            ' Matches the same three keys as the duplicate check in AddTaskSubmitObject; removing
            ' a missing entry still returns "".
            Dim sqlCmd As String = "delete from FenmeNoTaskRelation where pdmtaskid='" & SqlText(Me.Id) & _
                                    "' and pdmwkf= '" & SqlText(id) & "' and pdmobjcls = '" & SqlText(objType) & "'"


            AccessDatabase.ExecuteNonQuery(sqlCmd)

            Return ""


        Catch ex As Exception

            Return ex.Message

        End Try
    End Function


    ''' <summary>
    ''' 删除相应于Index的数据库中的记录，数据库中“FenmenoTaskRelation”中数据
    ''' </summary>
    Public Function DelTaskRelation(ByVal Index As Integer) As Boolean

        Dim sqlString As String

        ' Removes only the row at this exact index. It always returns True; a database error
        ' surfaces as an exception instead of False.
        sqlString = "delete from FenmeNoTaskRelation where pdmtaskid='" & SqlText(Id) & "' and pdmindex=" & Index
        AccessDatabase.ExecuteNonQuery(sqlString)

        Return True

    End Function

    ''' <summary>
    ''' 数据库中“Tasks”中相应于“fieldName”字段的的值
    ''' </summary>
    Public Property Item(ByVal fieldName As String) As String
        Get
            ' A NULL value reads as ""; any other value is converted to String on return, so dates
            ' come back in the current culture's format.
            Return IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)(fieldName)), "", Tables(defDB).Rows(CurrentRow)(fieldName))
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)(fieldName) = value
        End Set
    End Property

    ''' <summary>
    ''' 删除相应于Index的值及其以后的“FenmenoTaskRelation”中数据
    ''' </summary>
    Public Function DelTaskRelations(ByVal Index As Integer) As Boolean

        Dim sqlString As String

        ' Removes this index and all higher ones: Index 3 deletes rows 3, 4, 5 and so on, and
        ' keeps rows 0 to 2.
        sqlString = "delete from FenmeNoTaskRelation where pdmtaskid='" & SqlText(Id) & "' and pdmindex>=" & Index
        AccessDatabase.ExecuteNonQuery(sqlString)

        Return True

    End Function

    ''' <summary>
    ''' 获取数据库中“FenmenoTaskRelation”中数据
    ''' </summary>
    Public Function GetTaskRelation() As Collection

        ' Always returns a collection, which is empty when the task has no relation rows; the
        ' overload below sets its list to Nothing instead.
        Dim RelationColl As Collection = New Collection
        Dim sqlString As String

        sqlString = "select * from  FenmeNoTaskRelation where pdmtaskid='" & SqlText(Id) & "'"
        Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlString)
        While dr.Read
            Dim coll As Collection = New Collection
            ' Each inner Collection is keyed by the names the caller uses. pdmwkf is returned
            ' under "id" and pdmmust under "objVer", matching how AddTaskSubmitObject stores them.
            coll.Add(Id, "taskId")
            coll.Add(Trim(dr("pdmobjcls").ToString), "objType")
            coll.Add(Trim(dr("pdmwkf").ToString), "id")
            coll.Add(Trim(dr("pdmobjid").ToString), "objId")
            coll.Add(Trim(dr("pdmmust").ToString), "objVer")
            coll.Add(Trim(dr("pdmremark").ToString), "objTypeName")
            coll.Add(Trim(dr("pdmcreator").ToString), "objCreator")
            coll.Add(Trim(dr("pdmdescription").ToString), "objName")
            RelationColl.Add(coll)

        End While
        dr.Close()
        Return RelationColl

    End Function

    ''' <summary>
    ''' 自动获得任务下的文档
    ''' </summary>
    Public Sub GetTaskRelation(ByVal AndClause As String, ByRef arr As System.Collections.ArrayList)
        Dim RelationColl As Collection

        Dim sqlString As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        ' AndClause is appended right after the table name, so it must carry its own WHERE
        ' keyword; an empty clause reads every relation row.
        sqlString = "select * from  FenmeNoTaskRelation  " & AndClause

        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlString)
        If dr.HasRows = True Then
            ' arr is replaced, not appended to. It becomes Nothing when the query returns no rows,
            ' so callers must test for Nothing before use.
            arr = New System.Collections.ArrayList()

            While dr.Read
                RelationColl = New Collection()
                RelationColl.Add(Trim(dr("pdmtaskid").ToString), "pdmtaskid")
                RelationColl.Add(Trim(dr("pdmindex").ToString), "pdmindex")
                RelationColl.Add(Trim(dr("pdmobjcls").ToString), "pdmobjcls")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmwkf")), "", dr("pdmwkf")).ToString), "pdmwkf")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmdescription")), "", dr("pdmdescription")).ToString), "pdmdescription")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmobjid")), "", dr("pdmobjid")).ToString), "pdmobjid")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmwkfins")), "", dr("pdmwkfins")).ToString), "pdmwkfins")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmcreator")), "", dr("pdmcreator")).ToString), "pdmcreator")
                ' The key is the lower-case pdmcreatetime although the column is read as
                ' pdmcreateTime; Collection keys ignore case, so either spelling finds it.
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmcreateTime")), "", dr("pdmcreateTime")).ToString), "pdmcreatetime")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmmust")), "", dr("pdmmust")).ToString), "pdmmust")
                RelationColl.Add(Trim(IIf(IsDBNull(dr("pdmremark")), "", dr("pdmremark")).ToString), "pdmremark")
                arr.Add(RelationColl)
            End While
        Else
            arr = Nothing
        End If
        dr.Close()
        RelationColl = Nothing

    End Sub


    ''' <summary>
    ''' 获取actor为当前用户，并且状态为运行的任务集合
    ''' </summary>
    ''' <param name="actor">actor为当前用户的名字</param>
    Public Function GetMyTask(ByVal actor As String) As Boolean

        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim sqlString As String

        ' Matches the actor stored either bare or with the @psn@ prefix. It requires both the task
        ' and its project to be in the state named by resource C_run, and applies no ancestor
        ' check.
        sqlString = "select * from tasks WHERE (actor='" & SqlText(actor) & "' OR actor='@psn@" & _
                    SqlText(actor) & "') AND state='" & ResourceComm.GetResourceInfo("C_run") & "'" & _
                    " AND project IN(SELECT id FROM projects WHERE state='" & ResourceComm.GetResourceInfo("C_run") & "')"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlString)
        If dr.HasRows Then
            GetMyTask = True
        Else
            GetMyTask = False
        End If

        dr.Close()

    End Function



    ''' <summary>
    ''' 获取actor为当前用户，并且状态为运行的任务集合
    ''' </summary>
    ''' <param name="actor">actor为当前用户的名字</param>
    ''' <param name="arr">元素为任务id的arrayList</param>
    Public Function GetMyTask(ByVal actor As String, ByRef arr As System.Collections.ArrayList) As Boolean

        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim sqlString As String

        Dim parent As New PDMTaskBreakdown
        Dim taskInfo As System.Collections.ArrayList

        Try


            ' Same filter as the overload above, ordered by creation time so that arr lists older
            ' tasks first.
            sqlString = "select * from tasks WHERE (actor='" & SqlText(actor) & "' OR actor='@psn@" & _
                        SqlText(actor) & "') AND state='" & ResourceComm.GetResourceInfo("C_run") & "'" & _
                        " AND project IN(SELECT id FROM projects WHERE state='" & ResourceComm.GetResourceInfo("C_run") & "') order by createtime"
            dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlString)
            If Not dr.HasRows Then
                ' No matching tasks gives False with arr set to Nothing.
                arr = Nothing
                dr.Close()
                Return False
            End If


            arr = New System.Collections.ArrayList

            While dr.Read

                '如果该任务有状态取消，或暂停的父任务，则不会显示
                If GetParentState(String.Concat(dr("project")).Trim, String.Concat(dr("id")).Trim) Then
                    Continue While
                End If

                taskInfo = New System.Collections.ArrayList
                taskInfo.Add(String.Concat(dr("id")).Trim)
                taskInfo.Add(String.Concat(dr("name")).Trim)
                ' Each entry holds id, name and the raw priendtime value, which may be DBNull.
                taskInfo.Add(dr("priendtime"))
                arr.Add(taskInfo)

            End While
            dr.Close()


            taskInfo = Nothing

            Return True

        Catch ex As Exception
            ' dr is still Nothing if the failure happened before the reader was created. arr keeps
            ' whatever entries were already added.
            If dr IsNot Nothing AndAlso dr.IsClosed = False Then
                dr.Close()
            End If

            Return False
        End Try

    End Function

    Private Function GetParentState(ByVal projectId As String, ByVal child As String) As Boolean

        Try


            ' Joins each parent task to the breakdown row naming child, limited to the same
            ' project. Only the first row is read, so one parent is followed per level.
            Dim sqlString As String = "select a.state, a.project, a.id " & _
                                     " from tasks a, taskbreakdown b" & _
                                     " where a.id=b.task and a.project='" & SqlText(projectId) & "' and b.taskchild='" & SqlText(child) & "' "
            Dim dr As New BaseDataReader(sqlString)

            If dr.HasRows Then
                dr.Read()

                ' Cancelled (取消) or paused (暂停) at this level ends the walk with True; otherwise
                ' it recurses with the parent as the new child.
                If String.Concat(dr("state")).Trim = "取消" Or String.Concat(dr("state")).Trim = "暂停" Then
                    dr.Close()
                    Return True
                End If

                ' The recursion stops when the join finds no parent row in Tasks. The function
                ' then reaches its end without a Return and yields False, and any exception also
                ' yields False.
                If GetParentState(String.Concat(dr("project")).Trim, String.Concat(dr("id"))) Then
                    dr.Close()
                    Return True
                End If

            End If
            dr.Close()

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 更新数据库中“FenmenoTaskRelation”中数据
    ''' </summary>
    Public Function UpdateTaskRelation(ByVal serial As Integer, Optional ByVal objID As String = "", Optional ByVal objWkfIns As String = "") As Boolean

        Dim sqlString As String = ""
        Dim ret As Boolean = False

        ' objID takes precedence. It stores the object together with the current user and time as
        ' creator, and objWkfIns is ignored when both are given.
        If objID <> "" Then

            sqlString = "update FenmeNoTaskRelation set pdmobjId='" & SqlText(objID) & "',pdmcreator='" & _
                        SqlText(Define.g_PdmSystem.CurUser) & "',pdmcreateTime='" & DatNow() & "' where pdmtaskid='" & SqlText(Id) & "' and pdmindex=" & serial
        ElseIf objWkfIns <> "" Then

            sqlString = "update FenmeNoTaskRelation set pdmwkfins='" & SqlText(objWkfIns) & "' where pdmtaskid='" & SqlText(Id) & "' and pdmindex=" & serial
        End If

        AccessDatabase.ExecuteNonQuery(sqlString)
        ret = True
        UpdateTaskRelation = ret

    End Function

    ''' <summary>
    ''' 检查流程控制“指定提交对象或提交对象实例”
    ''' </summary>
    Public Function CheckTaskRelation() As Boolean

        Dim sqlString As String
        Dim dr As BaseDataReader
        Dim ismust As String
        Dim objID As String
        Dim objWkfIns As String
        Dim objWkf As String
        Dim flagRet As Boolean = False

        ' Rows are walked in pdmindex order and the first failing required row stops the scan; a
        ' task with no relation rows passes.
        sqlString = "select * from  FenmeNoTaskRelation where pdmtaskid='" & SqlText(Id) & "' order by pdmindex"
        dr = New BaseDataReader(sqlString)
        While dr.Read
            objWkf = Trim(IIf(IsDBNull(dr("pdmwkf")), "", dr("pdmwkf")).ToString)
            objID = Trim(IIf(IsDBNull(dr("pdmobjid")), "", dr("pdmobjid")).ToString)
            objWkfIns = Trim(IIf(IsDBNull(dr("pdmwkfins")), "", dr("pdmwkfins")).ToString)
            ismust = Trim(IIf(IsDBNull(dr("pdmmust")), "", dr("pdmmust")).ToString)

            ' Only rows whose pdmmust reads exactly "1" are checked; 0 or NULL rows never fail.
            If ismust = "1" Then
                If objID = "" Then
                    flagRet = False
                    dr.Close()
                    Return False
                Else
                    ' Not binds tighter than And here, so this means a workflow is named but no
                    ' workflow instance is recorded. For example, pdmwkf "W" with an empty
                    ' pdmwkfins fails.
                    If Not objWkf = "" And objWkfIns = "" Then
                        dr.Close()
                        Return False
                    End If
                End If
            End If

        End While
        dr.Close()

        Return True
    End Function

    ''' <summary>
    '''任务类中的属性“defDB”中的数据
    ''' </summary>
    ''' <param name="arr">arr中包含“defDB”的“prjID”字段为SchId的所有数据</param>
    Public Sub GetTask(ByVal prjID As String, ByRef arr As System.Collections.ArrayList)

        Dim taskInfo As System.Collections.ArrayList

        Try

            ' Filters rows already held in Tables(defDB) rather than querying the database, so it
            ' sees only tasks loaded by an earlier select. Doubled quotes are also the escape rule
            ' in DataTable filter expressions.
            Dim rows As System.Data.DataRow() = Tables(defDB).Select("project='" & SqlText(prjID) & "'")

            ' No matching rows sets arr to Nothing; otherwise each entry holds id and name in that
            ' order.
            If rows.Length = 0 Then
                arr = Nothing
                Exit Sub
            End If
            arr = New System.Collections.ArrayList

            For Each row As System.Data.DataRow In rows
                taskInfo = New System.Collections.ArrayList

                taskInfo.Add(row("id").ToString())
                taskInfo.Add(row("name").ToString())

                arr.Add(taskInfo)
            Next

            taskInfo = Nothing
        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown, which leaves arr as Nothing or
            ' partly filled.
            MsgBox(ex.Message)
            taskInfo = Nothing
        End Try
    End Sub

    Public Function GetPropValue(ByVal prop As String) As String
        Dim proValue As String = IIf(IsDBNull(Tables(defDB).Rows(CurrentRow)(prop)), "", Tables(defDB).Rows(CurrentRow)(prop)).ToString
        ' A value that parses as a date is reformatted: createTime keeps its time (yyyy-MM-dd
        ' HH:mm:ss), every other column keeps only yyyy-MM-dd. For example, a plan start at 14:30
        ' loses the time. The check on prop is an exact string match against "createTime".
        If IsDate(proValue) Then
            If prop = "createTime" Then
                proValue = Format(CDate(proValue), "yyyy-MM-dd HH:mm:ss")
            Else
                proValue = Format(CDate(proValue), "yyyy-MM-dd")
            End If

        End If

        GetPropValue = proValue
    End Function

#Region "属性"

    ''' <summary>
    ''' 数据库中“Tasks”的“jobcontent”字段
    ''' </summary>
    Public Property JobContent() As String
        Get
            ' A NULL column reads as "" through ToString, and the setter stores the text
            ' untrimmed, unlike Actor or WBSItem.
            Return Tables(defDB).Rows(CurrentRow)("jobcontent").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("jobcontent") = value
        End Set
    End Property

    ''' <summary>
    ''' 数据库中“Tasks”的“jobdetail”字段
    ''' </summary>
    Public Property JobDetail() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("jobdetail").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("jobdetail") = value
        End Set
    End Property

#End Region

End Class

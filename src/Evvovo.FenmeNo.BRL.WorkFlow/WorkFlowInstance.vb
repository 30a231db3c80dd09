' Drives one workflow instance row through its state machine and routes its step instances
' forward. TransformState looks up the workflow-level transition, writes the new state straight to
' the database and, on 开始, readies the entry step. StepInsStateTransform does the same for one
' step, and PostStepInsStateTransform then does one of four things: auto-starts the step,
' auto-finishes it, readies its successors through NextStepIns_ReadyToRun, or ends the whole
' workflow through ExitStepIns_Finished. These calls recurse, so one transition can advance a
' chain of auto-processed steps before it returns. Every column property reads and writes the base
' dataset row at CurrentRow, so the caller must position that row first.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.AccessDatabase
Imports Evvovo.FenmeNo.Common.Declare.Resources
Imports Evvovo.FenmeNo.DEL.Common.DelCommFunc
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.Common.Function.CommFunc
Imports Evvovo.FenmeNo.Common.Function.HandleErrors
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.Common.Function

''' <summary>
''' 工作流实例
''' </summary>

Public Class WorkFlowInstance
    Inherits BaseDataSet
    Implements IPdmObject, IManageable, IStateable

    ''' <summary>
    ''' Passed to RaiseErr as the error source for both step and workflow transition failures.
    ''' </summary>
    Const moduleName = "Class.WorkflowInstance"

    ''' <summary>
    ''' Class id used in Oid and returned by ClsId; step transitions are looked up under the
    ''' separate class 'stpIns'.
    ''' </summary>
    Const defClsId As String = "wkfIns"
    Const defDB As String = "WorkflowInstances"
    ''' <summary>
    ''' Replaced with a freshly queried set on every read of StepInstances, so it holds whatever the
    ''' last read loaded.
    ''' </summary>
    Private m_StepIns As StepInstance
    ''' <summary>
    ''' Loaded once, on first access to StepInsConnections, and reused for the life of this object.
    ''' </summary>
    Private m_StepConn As StepInstanceConnection
    ''' <summary>
    ''' Holds the name of the last successor step for which a notice was sent; it is left unchanged
    ''' when no notice goes out.
    ''' </summary>
    Public m_NextstepName As String

    ''' <summary>
    ''' Binds the base dataset to the WorkflowInstances table, which every row property below reads
    ''' through defDB.
    ''' </summary>
    Public Sub New()
        MyBase.New(defDB)
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Shared Function SqlQuote(ByVal value As String) As String
        SqlQuote = Replace(value, "'", "''")
    End Function

    Public Property Id() As String
        Get
            Id = Me.Tables(defDB).Rows(CurrentRow).Item("id").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("id") = Value
        End Set
    End Property
    Public Property Workflow() As String
        Get
            Workflow = Me.Tables(defDB).Rows(CurrentRow).Item("Workflow").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("Workflow") = Value
        End Set
    End Property
    Public Property ObjProcessing() As String
        Get
            ObjProcessing = Me.Tables(defDB).Rows(CurrentRow).Item("objProcessing").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("objProcessing") = Value
        End Set
    End Property
    Public Property Actor() As String
        Get
            Actor = Me.Tables(defDB).Rows(CurrentRow).Item("Actor").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("Actor") = Value
        End Set
    End Property
    Public Property UntreadSel() As Integer
        Get
            UntreadSel = Me.Tables(defDB).Rows(CurrentRow).Item("UntreadSel")
        End Get
        Set(ByVal Value As Integer)
            Me.Tables(defDB).Rows(CurrentRow).Item("UntreadSel") = Value
        End Set
    End Property
    ''' <summary>
    ''' Both directions pass through FormatDate, unlike the other time properties, which store the
    ''' value as given.
    ''' </summary>
    Public Property EstStartTime() As Date
        Get
            EstStartTime = FormatDate(Tables(defDB).Rows(CurrentRow).Item("EstStartTime"))
        End Get
        Set(ByVal Value As Date)
            Tables(defDB).Rows(CurrentRow).Item("EstStartTime") = FormatDate(Value)
        End Set
    End Property
    Public Property StartTime() As Date
        Get
            StartTime = Me.Tables(defDB).Rows(CurrentRow).Item("startTime")
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow).Item("startTime") = Value
        End Set
    End Property
    Public Property EstEndTime() As Date
        Get
            EstEndTime = Me.Tables(defDB).Rows(CurrentRow).Item("EstEndTime")
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow).Item("EstEndTime") = Value
        End Set
    End Property
    Public Property EstCostTime() As Integer
        Get
            EstCostTime = Me.Tables(defDB).Rows(CurrentRow).Item("EstCostTime")
        End Get
        Set(ByVal Value As Integer)
            Me.Tables(defDB).Rows(CurrentRow).Item("EstCostTime") = Value
        End Set
    End Property
    Public Property CostTime() As Long
        Get

        End Get
        Set(ByVal Value As Long)

        End Set
    End Property
    Public Property Requester() As String
        Get
            Requester = Me.Tables(defDB).Rows(CurrentRow).Item("requester").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("requester") = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the current row from a workflow template: copies its id, name, status and remark,
    ''' records the processed object and the actor, and takes the untread option from
    ''' WfMgr.b_UntreadSelect.
    ''' </summary>
    Public Sub InstanceFrom(ByVal wkf As WorkFlows, _
                ByVal obj As String, _
                Optional ByVal actor As String = "", _
                Optional ByVal wkfInsId As String = "")

        With Me
            ' An explicit wkfInsId always wins; otherwise an id already on the row is kept, and
            ' only a blank one gets a free id from WfMgr under the template id plus a slash.
            If wkfInsId <> "" Then
                .Id = wkfInsId
            Else
                If Me.Id = "" Then
                    .Id = WfMgr.FreeWorkflowInstanceId(wkf.Id & "/")
                End If
            End If
            .Workflow = wkf.Id
            .Requester = " "
            .Actor = actor
            .ObjProcessing = obj
            .UntreadSel = WfMgr.b_UntreadSelect
            .Name = wkf.Name
            .Status = wkf.Status
            .Remark = wkf.Remark

        End With
    End Sub
    Public ReadOnly Property StepInstances() As StepInstance ''得到子表的记录和；状态，每个步骤实例以不同状态出现
        Get
            ' Each read runs a new query for this instance's steps, so callers see states written
            ' by earlier transitions; callers take a Copy before filtering.
            m_StepIns = New StepInstance
            m_StepIns.DbSelect("WHERE workflowInstance='" & SqlQuote(Id) & "'")
            StepInstances = m_StepIns
        End Get
    End Property
    Public ReadOnly Property StepInsConnections() As StepInstanceConnection  ''每个步骤行的状态变换；
        Get
            ' Connections are loaded for this instance's Id only on first use and then reused.
            If m_StepConn Is Nothing Then
                m_StepConn = New StepInstanceConnection
                m_StepConn.dbSelectBelongingTo(Id)
            End If
            StepInsConnections = m_StepConn
        End Get
    End Property
    ''' <summary>
    ''' The entry step's id is the workflowInstance value of the loaded step rows followed by
    ''' "/Entry". Moving it to 准备运行 goes through StepInsStateTransform, so an auto-processing entry
    ''' step continues on its own.
    ''' </summary>
    Private Sub EntryStepIns_ReadyToRun()
        '入口步骤的状态变换
        StepInsStateTransform(StepInstances.WorkflowInstance & "/Entry", "准备运行")
    End Sub

    ' 参数:stepIns: 实例工作步骤；stateTrans:状态转换
    ' 得到当前工作步骤的后继工作步骤 ，将后继工作步骤中的有前趋步骤中的工作步骤都运行完毕，则将后面的工作步骤设置为，运行
    Private Sub NextStepIns_ReadyToRun(ByVal stepIns As StepInstance, ByVal stateTrans As StateTransform) ''
        ' Walks each outgoing connection of the finished step that matches its outcome, decides
        ' whether the target step may run, readies it, then notifies the target's actor. Only
        ' nextStepIns_Name is cleared per connection; CurrentStepName, ActorName and ActorOid are
        ' set once before the loop and keep values from earlier iterations.
        Dim stpIns As StepInstance
        Dim rs As StepInstance
        Dim flag As IsNextStepReadyToRunEnum
        Dim nextStepIns_Name As String
        Dim CurrentStepName, ActorName As String
        Dim ActorOid As String
        Dim NextStepActor As String
        Dim myConnections As StepInstanceConnection
        myConnections = StepInsConnections.Copy
        ' The outcome picks the connection kind: a step whose destination is 完成 follows
        ' connections whose result is onsuccess, and any other destination follows onFailure ones.
        ' Only connections with InWhichOrBranch 4 are taken.
        myConnections.Filter("stepInstance='" & stepIns.Id & "' AND result=" & CInt(IIf(stateTrans.StateDest = "完成", WfMgr.RouterLocationEnum.onsuccess, WfMgr.RouterLocationEnum.onFailure)) & " AND InWhichOrBranch=4")
        nextStepIns_Name = ""
        CurrentStepName = ""
        ActorName = ""
        ActorOid = ""

        While Not myConnections.EOF '对除loop以外的所有后继步骤
            flag = IsNextStepReadyToRunEnum.Ready
            nextStepIns_Name = ""
            '*检查所有非loop前趋的状态
            stpIns = StepInstances.Copy

            ' Copy then Filter leaves the shared step data unfiltered; stpIns is now the target
            ' step of this connection.
            stpIns.Filter("id='" & myConnections.StepInstanceFollowing & "'")
            ' A target still 已初始化, or one earlier 取消, can be readied; a target already 完成 falls to
            ' the empty branch below and is left alone.
            If stpIns.State = "已初始化" Or stpIns.State = "取消" Then
                ' With MaxBranch 1, the target runs only when every other incoming connection with
                ' result=1 comes from a step that is 完成 or 取消.
                If stpIns.MaxBranch = 1 Then '并
                    '*所有前趋状态为"完成"或"取消"才能运行
                    Dim sqlfilter As String
                    Dim myCons As StepInstanceConnection
                    myCons = StepInsConnections.Copy
                    ' Excludes the step that just finished, since its own outcome triggered this
                    ' call; InWhichOrBranch here is always 4 because of the outer filter.
                    sqlfilter = "stepInstance <> '" & stepIns.Id & _
                                "' AND stepInstanceFollowing = '" & stpIns.Id & "' and result=1  AND InWhichOrBranch =" & myConnections.InWhichOrBranch
                    myCons.Filter(sqlfilter)

                    ' Stops at the first unfinished predecessor, so the message box appears at
                    ' most once per target.
                    While Not (myCons.EOF Or flag = IsNextStepReadyToRunEnum.notReady)
                        rs = StepInstances.Copy
                        rs.Filter("id='" & myCons.StepInstance & "'")

                        '必须等到以完成状态结束的工作步骤完全执行成功，其后继才可以运行
                        If (rs.State = "完成" And myCons.Result = WfMgr.RouterLocationEnum.onsuccess) Or _
                            (rs.State = "取消" And myCons.Result = WfMgr.RouterLocationEnum.onsuccess) Then
                            flag = IsNextStepReadyToRunEnum.Ready
                        Else
                            MsgBox("当前工作流中有并列的与分支还没有完成，请等待。", MsgBoxStyle.Information)
                            ' Example: predecessors A, B and C join into the target; A finishes
                            ' while B is 完成 and C is 就绪, so B passes, C sets notReady, and the
                            ' target stays 已初始化 until C finishes.
                            flag = IsNextStepReadyToRunEnum.notReady
                        End If
                        myCons.MoveNext()
                    End While
                Else
                    ' Any other MaxBranch readies the target at once, and every other predecessor
                    ' still 就绪 on an onsuccess connection into it is moved to 终结.
                    Dim sqlfilter As String
                    Dim myCons As StepInstanceConnection
                    myCons = StepInsConnections.Copy
                    sqlfilter = "stepInstance <> '" & stepIns.Id & _
                                "' AND stepInstanceFollowing = '" & stpIns.Id & "'AND InWhichOrBranch='4'"
                    myCons.Filter(sqlfilter)
                    While Not myCons.EOF
                        rs = StepInstances.Copy
                        ' Predecessors already 取消 are dropped by the filter, so RecordCount is 0
                        ' for them.
                        rs.Filter("id='" & myCons.StepInstance & "'and state <> '取消'")
                        If rs.RecordCount <> 0 Then
                            If rs.State = "就绪" And myCons.Result = WfMgr.RouterLocationEnum.onsuccess Then
                                StepInsStateTransform(rs.Id, "终结")
                            End If
                        End If
                        myCons.MoveNext()
                    End While
                End If


                If flag = IsNextStepReadyToRunEnum.Ready Then '所有条件都满足才能将下一步骤的状态设置为准备运行
                    ' This can cascade: if the target auto-processes, it starts, finishes and
                    ' readies its own successors before this loop moves on.
                    StepInsStateTransform(stpIns.Id, "准备运行")
                    WfMgr.GetStepName(stepIns.WorkFlowStep, CurrentStepName) '获取当前的工作步骤名称方便调用发信函数
                    ' Reaching the step whose id is this instance id plus "/success", compared
                    ' case-insensitively, raises the shared WfMgr.b_SuccessWkfIns flag.
                    If LCase(stpIns.Id) = LCase(Id & "/success") Then
                        WfMgr.b_SuccessWkfIns = True
                    End If
                    WfMgr.GetStepName(stpIns.WorkFlowStep, nextStepIns_Name) '获取下一个工作步骤的名称
                    If Trim(stpIns.Actor) <> "" Then
                        ' Only the name part of the actor oid is used as the message recipient; a
                        ' blank actor leaves ActorName as it was.
                        ClassDesign.SplitOid(stpIns.Actor, ActorOid, ActorName) '获取下一个工作步骤的执行人更方便的调用发信函数
                    End If

                End If

            ElseIf stpIns.State = "完成" Or stpIns.State = "取消" Then
            Else
                ' Any target state other than 已初始化, 取消 or 完成 stops routing with an error.
                RaiseErr(MsgNumberEnum.State_InvalidStateOfStepIns, "Class.WorkflowInstance: " & stepIns.WorkflowInstance)
            End If
            ' Notices go only to work steps: Success, Entry and Failure are skipped, and so is a
            ' target that was not readied, since its name stays empty.
            If (nextStepIns_Name <> "") And (nextStepIns_Name <> "Success") And (nextStepIns_Name <> "Entry") And (nextStepIns_Name <> "Failure") Then
                If CurrentStepName = "Entry" Then
                    ' The entry step is shown to users as 初始化 in the notice text.
                    CurrentStepName = "初始化"
                End If
                BrlCommFunc.SaveAndSendMessageToServer(ActorName, "流程 [" & stepIns.WorkflowInstance & "] 的步骤 [" & CurrentStepName & "] 的审批工作已经完成,请进行" & nextStepIns_Name & "的工作", "流程 [" & stepIns.WorkflowInstance & "] 的步骤 [" & CurrentStepName & "] 的审批工作已经完成,请进行" & nextStepIns_Name & "的工作")

                '根据授权关系，发送消息
                NextStepActor = WorkFlowCommFunc.GetAuthorizeUser(ActorName)
                ' The same notice also goes to the user ActorName has authorized, when
                ' GetAuthorizeUser returns a name.
                If NextStepActor <> "" Then
                    BrlCommFunc.SaveAndSendMessageToServer(NextStepActor, "流程 [" & stepIns.WorkflowInstance & "] 的步骤 [" & CurrentStepName & "] 的审批工作已经完成,请进行" & nextStepIns_Name & "的工作", "流程 [" & stepIns.WorkflowInstance & "] 的步骤 [" & CurrentStepName & "] 的审批工作已经完成,请进行" & nextStepIns_Name & "的工作")
                End If
                m_NextstepName = nextStepIns_Name
            End If
            myConnections.MoveNext()
        End While

    End Sub

    '退出步骤状态变换完成
    Private Sub ExitStepIns_Finished(ByVal stepIns As StepInstance, _
                                     ByVal stateTrans As StateTransform)

        ' A destination of 完成 sends the workflow message 完成 and every other destination sends 取消,
        ' which runs TransformState with its requester hooks.
        TransformState(IIf(stateTrans.StateDest = "完成", "完成", "取消").ToString())
    End Sub

    ''' <summary>
    ''' Restarts steps left in 就绪 by sending each 开始 through the step's own TransformState, so the
    ''' Pre and Post step hooks of this class do not run for them.
    ''' </summary>
    Private Sub OnResume()
        Dim steps As StepInstance
        steps = StepInstances
        steps.Filter("state='就绪'")
        While Not steps.EOF
            If steps.State = "就绪" Then
                steps.TransformState("开始")
            End If
            steps.MoveNext()
        End While
    End Sub
    ''' <summary>
    ''' True when exactly one connection leads into stepIns with the same loopFlag as stepconn; zero
    ''' or several give False.
    ''' </summary>
    Private Function IsLoopBack(ByVal stepIns As StepInstance, ByVal stepconn As StepInstanceConnection) As Boolean
        Dim myconns As StepInstanceConnection
        myconns = StepInsConnections
        myconns.Filter("stepInstanceFollowing='" & stepIns.Id & "' AND loopFlag=" & stepconn.LoopFlag)
        IsLoopBack = (myconns.RecordCount = 1)
    End Function

    Private Sub PreStepInsStateTransform(ByVal stepIns As StepInstance, _
                                         ByVal stateTrans As StateTransform)
        ' A step may enter 运行 only while the workflow itself is 运行; otherwise the transition is
        ' rejected before the step state changes.
        If State <> "运行" And stateTrans.StateDest = "运行" Then
            RaiseErr(MsgNumberEnum.State_WkfDbStateTransInvalid, moduleName)
        End If
    End Sub

    ' 参数:  stepIns: 实例工作步骤 ，stateTrans:状态转换
    Private Sub PostStepInsStateTransform(ByVal stepIns As StepInstance, _
                                          ByVal stateTrans As StateTransform)

        ' With the workflow 运行, an auto-processing step goes from 准备运行 straight to 开始, and from 开始
        ' to 完成 or 取消 according to the Boolean from AutoProcess.
        If stateTrans.Message = "准备运行" Then
            If stepIns.CanAutoProcess And State = "运行" Then
                '进入准备运行状态如果可以自动处理将直接开始工作
                StepInsStateTransform(stepIns.Id, "开始")
            End If
        ElseIf stateTrans.Message = "开始" Then
            If stepIns.CanAutoProcess And State = "运行" Then
                StepInsStateTransform(stepIns.Id, IIf(stepIns.AutoProcess(), "完成", "取消").ToString())
            End If
        ElseIf stateTrans.Message = "终结" Then
        ElseIf stateTrans.Message = "完成" Or stateTrans.Message = "取消" Then
            ' A step whose Location is onsuccess or onFailure ends the workflow; any other
            ' finished step hands routing to its successors.
            If stepIns.Location = WfMgr.RouterLocationEnum.onsuccess Or
                stepIns.Location = WfMgr.RouterLocationEnum.onFailure Then
                ExitStepIns_Finished(stepIns, stateTrans)
            Else
                NextStepIns_ReadyToRun(stepIns, stateTrans) ''
            End If
        End If
    End Sub


    ''' <summary>
    ''' The transition row is looked up by class stpIns, the step's current state and msg, and its
    ''' absence raises an error before anything changes. Pre runs before the state is written and
    ''' Post after, so Post sees the step in its new state.
    ''' </summary>
    Public Sub StepInsStateTransform(ByVal stepInsId As String, _
                                     ByVal msg As String)
        Dim stepIns As StepInstance, stateTrans As StateTransform

        stepIns = StepInstances.Copy
        stepIns.Filter("id='" & stepInsId & "'")

        stateTrans = New StateTransform
        ' Example: a step in 已初始化 receiving 准备运行 needs a stpIns row with that state and message,
        ' and that row's StateDest becomes the step's new state.
        stateTrans.DbSelect("WHERE class='stpIns' AND state='" & SqlQuote(stepIns.State) & "' AND message='" & SqlQuote(msg) & "'")
        If stateTrans.RecordCount <= 0 Then
            RaiseErr(MsgNumberEnum.State_StpInsStateTransInvalid, moduleName)
        End If
        PreStepInsStateTransform(stepIns, stateTrans)
        stepIns.TransformState(stateTrans)
        PostStepInsStateTransform(stepIns, stateTrans)
    End Sub



#Region " IPdmObject 成员 "

    Public ReadOnly Property ClsId() As String Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.ClsId
        Get
            ClsId = defClsId
        End Get
    End Property
    Public Property CreateTime() As Date Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.CreateTime
        Get
            CreateTime = Me.Tables(defDB).Rows(CurrentRow).Item("createTime")
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow).Item("createTime") = Value
        End Set
    End Property
    Public Property Creator() As String Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Creator
        Get
            Creator = Me.Tables(defDB).Rows(CurrentRow).Item("Creator").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("Creator") = Value
        End Set
    End Property
    Public Property Name() As String Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Name
        Get
            Name = Me.Tables(defDB).Rows(CurrentRow).Item("name").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("name") = Value
        End Set
    End Property
    Public ReadOnly Property Oid() As String Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Oid
        Get
            ' Built from the fixed class id and the row id, so it follows any change to Id.
            Oid = ClassDesign.MakeOid(defClsId, Id)
        End Get
    End Property


    Public Property Remark() As String Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Remark
        Get
            Remark = Me.Tables(defDB).Rows(CurrentRow).Item("remark").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("remark") = Value
        End Set
    End Property
    Public Property Status() As String Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Status
        Get
            Status = Me.Tables(defDB).Rows(CurrentRow).Item("status").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("status") = Value
        End Set
    End Property

    ''' <summary>
    ''' Validation and defaults are delegated to ClassDesign with this object as the IPdmObject.
    ''' </summary>
    Public Overloads Function Validate() As Boolean Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Validate
        Validate = ClassDesign.PdmObject_Validate(Me)
    End Function

    Public Sub SetDefaultValue() Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.SetDefaultValue
        ClassDesign.PdmObject_SetDefaultValue(Me)
    End Sub

    ''' <summary>
    ''' Removes, in this order, the step rows, the notices, the instance row, the signature rows and
    ''' the stored step state history.
    ''' </summary>
    Public Overloads Sub Delete() Implements Evvovo.FenmeNo.DEL.InterFace.IPdmObject.Delete
        Dim [step] As New StepInstance
        Dim sql As String
        Dim wkftplid As String
        wkftplid = ""
        ' Captured before the row is deleted, because a deleted DataRow's values can no longer be
        ' read through Id.
        wkftplid = Id
        Dim reminder As MessageCustom
        [step].DbSelect("WHERE workflowInstance='" & SqlQuote(Id) & "'")
        Dim msgCount As Integer
        ' Marks each loaded step row deleted in turn; Update then writes all the deletions.
        For msgCount = 0 To [step].RecordCount - 1
            [step].Delete()
            [step].MoveNext()
        Next
        [step].Update()
        '删除通知
        reminder = New MessageCustom
        ' Only notices with msgSource '1' whose msgId is this instance id are removed.
        reminder.DbDelete("where msgId = '" & SqlQuote(Id) & "' and msgSource = '1'")

        DeleteCurrentDataRow()
        Update()
        sql = ""
        Dim sigID As String
        sigID = ""
        Dim result As Integer
        result = 0


        ' Signature rows are keyed by wfTplid, matched here against the instance id.
        sql = "delete from signature where wfTplid ='" & SqlQuote(wkftplid) & "'"
        ExecuteNonQuery(CommandType.Text, sql)

        '*删除当前工作流模板对象的所有状态记录
        sql = "delete from stateablestates where stateable like '@stpIns@" & SqlQuote(wkftplid) & "%' "

        ' Step state history rows are matched by prefix: any stateable beginning with '@stpIns@'
        ' followed by the instance id.
        ExecuteNonQuery(CommandType.Text, sql)
    End Sub
    Public Property SecurityLevel() As Integer Implements Evvovo.FenmeNo.DEL.InterFace.IManageable.SecurityLevel
        Get
            ' A null securityLevel reads as 0.
            SecurityLevel = IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow).Item("securityLevel")), 0, Me.Tables(defDB).Rows(CurrentRow).Item("securityLevel"))
        End Get
        Set(ByVal Value As Integer)
            Me.Tables(defDB).Rows(CurrentRow).Item("securityLevel") = Value
        End Set
    End Property

#End Region
    Public Property EndTime() As String Implements Evvovo.FenmeNo.DEL.InterFace.IStateable.EndTime
        Get
            EndTime = Me.Tables(defDB).Rows(CurrentRow).Item("EndTime").ToString
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("EndTime") = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the same EstEndTime column as the Date property EstEndTime, typed as String for
    ''' IStateable.
    ''' </summary>
    Private Property IStateable_EstEndTime() As String Implements Evvovo.FenmeNo.DEL.InterFace.IStateable.EstEndTime
        Get
            IStateable_EstEndTime = Me.Tables(defDB).Rows(CurrentRow).Item("EstEndTime")
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("EstEndTime") = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps to the same startTime column as the public StartTime property.
    ''' </summary>
    Private Property IStateable_StartTime() As Date Implements Evvovo.FenmeNo.DEL.InterFace.IStateable.StartTime
        Get
            IStateable_StartTime = Me.Tables(defDB).Rows(CurrentRow).Item("startTime")
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow).Item("startTime") = Value
        End Set
    End Property
    Public Property State() As String Implements Evvovo.FenmeNo.DEL.InterFace.IStateable.State
        Get
            ' Trimmed so comparisons with the literal state names in this class are not thrown off
            ' by padding.
            State = Trim(Me.Tables(defDB).Rows(CurrentRow).Item("state"))
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow).Item("state") = Value
        End Set
    End Property
    Public Overloads Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform Implements Evvovo.FenmeNo.DEL.InterFace.IStateable.AvailableTransform
        AvailableTransform = ClassDesign.Stateable_AvailableTransform(Me, otherConditions)
    End Function

    ''' <summary>
    ''' The transition row is looked up by class wkfIns, the current State and msg, and a missing
    ''' row raises an error before anything changes.
    ''' </summary>
    Public Overloads Function TransformState(ByVal msg As String) As Boolean Implements Evvovo.FenmeNo.DEL.InterFace.IStateable.TransformState
        Dim sqlText As String

        Dim stateTrans As StateTransform
        stateTrans = New StateTransform
        stateTrans.DbSelect("WHERE class='wkfIns' AND state='" & SqlQuote(State) & "' AND message='" & SqlQuote(msg) & "'")

        If stateTrans.RecordCount <= 0 Then
            RaiseErr(MsgNumberEnum.State_StpInsStateTransInvalid, moduleName)
        End If

        Dim wkfReq As IWfRequester
        wkfReq = Nothing
        ' Any non-empty Requester, including the single space InstanceFrom writes, is resolved
        ' through ObjectFactoryFromOID; the hooks run only when that yields an object.
        If Requester <> "" Then
            wkfReq = ClassDesign.ObjectFactoryFromOID(Requester)
        End If
        If Not (wkfReq Is Nothing) Then
            ' The pre hook runs while State still holds the old value.
            wkfReq.PreWkfInsStateTransform(Me, stateTrans)
        End If
        State = stateTrans.StateDest
        ClassDesign.Stateable_TransformHistory(Me, stateTrans)
        ' The new state is written straight to the database, keyed by id and workflow, so it
        ' persists without a later Update.
        sqlText = "UPDATE WorkflowInstances Set State='" & SqlQuote(State) & "' Where (id='" & SqlQuote(Id) & "') and (workflow='" & SqlQuote(Workflow) & "')"
        ExecuteNonQuery(CommandType.Text, sqlText)


        '更新完成时间
        If State = "完成" Then
            ' The end time is written only when the workflow reaches 完成, and only in the database.
            sqlText = "UPDATE WorkflowInstances Set EndTime='" & DatNow.ToString & "' Where (id='" & SqlQuote(Id) & "')and(workflow='" & SqlQuote(Workflow) & "')"
            ExecuteNonQuery(CommandType.Text, sqlText)
        End If

        ' The entry step is readied after State holds the new value, because the step hooks check
        ' the workflow state before entering 运行 or auto-processing.
        If stateTrans.Message = "开始" Then
            EntryStepIns_ReadyToRun()
        ElseIf stateTrans.Message = "恢复" Then
        End If


        If Not (wkfReq Is Nothing) Then
            ' The post hook runs after any entry-step cascade, so it sees the workflow as that
            ' cascade left it.
            wkfReq.PostWkfInsStateTransform(Me, stateTrans)
        End If

        ' Always True on return; failures surface through RaiseErr instead.
        TransformState = True
    End Function

End Class

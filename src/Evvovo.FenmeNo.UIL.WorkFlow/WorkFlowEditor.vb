' Saves and loads a workflow definition (header, steps, step connections and per-owner custom
' messages), advances running workflow instances, and opens the dialogs for check-in, object
' browsing, annotation and instance viewing. Every edited item carries an EditModeEnum value, and
' the save routines act on it: None skips the row, Create adds a row, Delete removes it, and any
' other value updates it. Loading reverses the saves and resets every loaded item to None, so a
' save right after a load writes nothing. Mark serialises instance advancement through the
' workflow's current-user field: it claims that field at the start and clears it on every exit
' after a successful claim.
Imports System.Windows.Forms

Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.UIL.Common

''' <summary>
''' Holds only shared members, so no editor state is kept between calls; all state lives in the
''' TWorkFlow passed in or in the database.
''' </summary>
Public Class WorkFlowEditor

    ' 步骤ID分隔符
    Public Const ShortIdSeperator As String = "."

    ''' <summary>
    ''' Passed to HandleErrors.RaiseErr as the source of errors raised while saving.
    ''' </summary>
    Private Const moduleName As String = "Module.WorkflowEditor"

    ''' <summary>
    ''' Doubles each single quote so a value placed between quotes in a WHERE clause stays inside
    ''' its literal, for example O'Neil becomes O''Neil; every query in this class built from an id
    ''' or prefix passes it through here.
    ''' </summary>
    Private Shared Function SqlValue(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Writes the workflow header row, then reconciles its custom messages; callers that already
    ''' hold the WorkFlows record set can pass it in to skip the lookup by id.
    ''' </summary>
    Public Shared Sub TWorkFlowSaveToDB( _
        ByVal wkf As TWorkFlow, _
        Optional ByVal dbWkf As Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows = Nothing)
        If dbWkf Is Nothing Then
            dbWkf = New Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows
            dbWkf.DbSelect("WHERE id='" & SqlValue(wkf.Id) & "'")
        End If
        'New\Change\Delete
        Dim i As Integer
        With wkf
            ' A header in mode None is left untouched, but its messages below are still
            ' reconciled.
            If .EditMode <> PDMGlobal.EditModeEnum.None Then
                If .EditMode = PDMGlobal.EditModeEnum.Create Then
                    dbWkf.AddNew()
                    dbWkf.Id = .Id
                End If
                dbWkf.Actor = .Actor
                dbWkf.ClassApplicable = .ClassApplicable
                dbWkf.Name = .Name
                ' A missing description is stored as a single space rather than as empty.
                dbWkf.Remark = IIf(IsNothing(.Description), " ", .Description).ToString()
                dbWkf.SecurityLevel = 0
                dbWkf.Status = .Status
                dbWkf.State = .State
                dbWkf.EstCostTime = .EstCostTime
                dbWkf.OverTimeProcess = .OverTimeProcess
                ' A failed validation is reported through HandleErrors.RaiseErr before the
                ' defaults are filled and the row is updated.
                If Not dbWkf.Validate() Then
                    Call HandleErrors.RaiseErr(Resources.MsgNumberEnum.eErrorDim, moduleName, "", "", 0)
                End If
                dbWkf.SetDefaultValue()
                dbWkf.Update()
            End If
        End With


        Dim msg As Evvovo.FenmeNo.DEL.Message.MessageCustom = New Evvovo.FenmeNo.DEL.Message.MessageCustom
        ' Message slot i is keyed to msgType i - 1 and msgSource '0'. For example, item 1 maps to
        ' type '0' and item 3 to type '2', so the order of WorkFlowMsg determines which database
        ' row each item owns.
        For i = 1 To wkf.WorkFlowMsg.Count
            'get the msg object from database
            msg.DbSelect("where msgId = '" & SqlValue(wkf.Id) & "' and msgSource = '0' and msgType = '" & CStr(i - 1) & "'")

            'get the mat object from the memory with specified index
            With wkf.WorkFlowMsg
                ' A message in mode None means the slot is unused, so any stored row for that slot
                ' is deleted; every other mode adds a row or overwrites the existing one.
                If CType(.Item(i), TMsgCustom).EditMode = PDMGlobal.EditModeEnum.None Then
                    If Not msg.EOF Then
                        msg.DbDelete("where msgId = '" & SqlValue(wkf.Id) & "' and msgSource = '0' and msgType = '" & CStr(i - 1) & "'")
                    End If
                Else
                    ' The same MessageCustom object is reused for every slot; each DbSelect
                    ' reloads it, so EOF reflects only the current slot.
                    If msg.EOF Then 'data not found;add new
                        msg.AddNew()
                        msg.MsgId = CType(.Item(i), TMsgCustom).MsgId
                    End If
                    msg.MsgInceptor = CType(.Item(i), TMsgCustom).MsgInceptor
                    msg.MsgProcess = CType(.Item(i), TMsgCustom).MsgProcess
                    msg.MsgContent = CType(.Item(i), TMsgCustom).MsgContent

                    msg.MsgType = CType(.Item(i), TMsgCustom).MsgType
                    msg.MsgSource = "0"
                    msg.Update()
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Loads every step row of the workflow once and hands each in-memory step to TStepSaveToDB.
    ''' Steps marked Delete are then dropped from wkf.Steps so the collection matches the database.
    ''' </summary>
    Public Shared Sub TWorkFlowSaveStepsToDB(ByVal wkf As TWorkFlow)
        Dim dbSteps As New Evvovo.FenmeNo.BRL.WorkFlow.Steps
        dbSteps.DbSelect("WHERE workflow='" & SqlValue(wkf.Id) & "'")
        Dim workStep As TStep
        Dim stepEnumerator As System.Collections.IEnumerator = wkf.Steps.GetEnumerator()
        While (stepEnumerator.MoveNext())
            workStep = stepEnumerator.Current
            Call TStepSaveToDB(workStep, dbSteps)
            ' Removal happens only after TStepSaveToDB has deleted the row and cleared the step's
            ' messages.
            If workStep.EditMode = PDMGlobal.EditModeEnum.Delete Then
                wkf.Steps.Remove(workStep.id)
            End If
        End While
    End Sub

    Private Shared Sub TStepSaveToDB( _
    ByVal workStep As TStep, _
    Optional ByVal steps As Evvovo.FenmeNo.BRL.WorkFlow.Steps = Nothing)
        ' Looks the step up again by its own id. The Create branch uses AddNew on this set, and
        ' the update branches write into the row this lookup found.
        Dim dbSteps As New Evvovo.FenmeNo.BRL.WorkFlow.Steps
        dbSteps.DbSelect("where id='" & SqlValue(workStep.id) & "'")
        Dim i As Integer

        Dim msg As Evvovo.FenmeNo.DEL.Message.MessageCustom

        With workStep
            ' Deleting a step resets all of its messages to None, so the message loop at the end
            ' deletes every stored message row for the step.
            If .EditMode = PDMGlobal.EditModeEnum.Delete Then
                'delete all things
                dbSteps.DbDelete("WHERE id='" & SqlValue(workStep.id) & "'")
                For i = 1 To .WorkFlowStepMsg.Count
                    CType(.WorkFlowStepMsg(i), TMsgCustom).EditMode = PDMGlobal.EditModeEnum.None
                Next
            ElseIf .EditMode <> PDMGlobal.EditModeEnum.None Then
                If .EditMode = PDMGlobal.EditModeEnum.Create Then
                    dbSteps.AddNew()
                    dbSteps.Id = workStep.id
                End If

                dbSteps.Workflow = .Workflow
                dbSteps.Location = .Location
                dbSteps.Process = .Process
                ' Empty Actor, Description and Name values are stored as a single space; Remark
                ' receives the same text as Description.
                If (.Actor <> "") Then
                    dbSteps.Actor = .Actor
                Else
                    dbSteps.Actor = " "
                End If
                If (.Description <> "") Then
                    dbSteps.Description = .Description
                Else
                    dbSteps.Description = " "
                End If
                dbSteps.Attr = .Attr
                dbSteps.LoopFlag = .LoopFlag
                dbSteps.MaxBranch = .MaxBranch
                dbSteps.ShortId = .ShortId
                dbSteps.Left = .Left
                dbSteps.Top = .Top
                ' Each saved step gets the same fixed estimated start time, and its status is
                ' reset to waiting to commence, whatever values the in-memory step carries.
                dbSteps.EstStartTime = CDate("2000-01-01 00:00:00")
                dbSteps.PopeDom = .PopeDom
                dbSteps.Argument = .Argument
                dbSteps.EstCostTime = .EstCostTime
                ' The three router slots are indexed by RouterLocationEnum and are read back into
                ' the same slots by TWorkflowLoadStepsFromDB.
                dbSteps.RouterOnEntry = workStep.Routers(BRL.WorkFlow.WfMgr.RouterLocationEnum.RouterOnEntry)
                dbSteps.RouterOnSuccess = workStep.Routers(BRL.WorkFlow.WfMgr.RouterLocationEnum.RouterOnSuccess)
                dbSteps.RouterOnFailure = workStep.Routers(BRL.WorkFlow.WfMgr.RouterLocationEnum.RouterOnFailure)

                If (.Name <> "") Then
                    dbSteps.Name = .Name
                Else
                    dbSteps.Name = " "
                End If
                dbSteps.Status = PDMGlobal.WorkflowStepStatusEnum.eitWaitCommence

                If (.Description <> "") Then
                    dbSteps.Remark = .Description
                Else
                    dbSteps.Remark = " "
                End If
                dbSteps.SecurityLevel = 0

                dbSteps.Validate()
                dbSteps.SetDefaultValue()
                dbSteps.Update()
            End If

        End With

        ' Uses the same slot-to-msgType mapping as the workflow messages, keyed here by the step
        ' id instead of the workflow id.
        For i = 1 To workStep.WorkFlowStepMsg.Count

            msg = New Evvovo.FenmeNo.DEL.Message.MessageCustom
            msg.DbSelect("where msgId = '" & SqlValue(workStep.id) & "' and msgSource = '0' and msgType = '" & CStr(i - 1) & "'")

            With workStep.WorkFlowStepMsg
                If CType(.Item(i), TMsgCustom).EditMode = PDMGlobal.EditModeEnum.None Then
                    If Not msg.EOF Then
                        msg.DbDelete("where msgId = '" & SqlValue(workStep.id) & "' and msgSource = '0' and msgType = '" & CStr(i - 1) & "'")
                    End If
                Else
                    If msg.EOF Then
                        msg.AddNew()
                        msg.MsgId = CType(.Item(i), TMsgCustom).MsgId
                    End If
                    msg.MsgInceptor = CType(.Item(i), TMsgCustom).MsgInceptor
                    msg.MsgProcess = CType(.Item(i), TMsgCustom).MsgProcess
                    msg.MsgContent = CType(.Item(i), TMsgCustom).MsgContent
                    msg.MsgType = CType(.Item(i), TMsgCustom).MsgType
                    msg.MsgSource = "0"
                    msg.Update()
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Saves the connection rows held in wkf.StepConnections one at a time, reloading all stored
    ''' connections of the workflow before each save. Deleted rows are removed from memory, and the
    ''' in-memory set is then committed.
    ''' </summary>
    Public Shared Sub TWorkFlowSaveStepConnectionsToDB(ByVal wkf As TWorkFlow)
        Dim stepConns As Evvovo.FenmeNo.BRL.WorkFlow.TStepConnection = wkf.StepConnections
        ' The walk starts from the last record and moves backwards, so a row deleted in this pass
        ' always sits after every row still to be visited. For example, with 3 records, i runs 2,
        ' 1, 0.
        stepConns.MoveLast()
        Dim i As Integer
        For i = stepConns.RecordCount - 1 To 0 Step -1
            Dim dbStepConns As New Evvovo.FenmeNo.BRL.WorkFlow.StepConnection
            dbStepConns.dbSelectBelongingTo(wkf.Id, "dbSelectAll")
            Call TStepConnectionSaveToDB(stepConns, dbStepConns)
            ' The row is removed from memory only after TStepConnectionSaveToDB has issued the
            ' database delete for it.
            If stepConns.EditMode = PDMGlobal.EditModeEnum.Delete Then
                stepConns.DeleteCurrentDataRow()
            End If
            stepConns.MovePrevious()
        Next i
        ' AcceptChanges runs once, after every row has been saved or removed.
        stepConns.AcceptChanges()
    End Sub

    Private Shared Sub TStepConnectionSaveToDB( _
                            ByVal StepConn As Evvovo.FenmeNo.BRL.WorkFlow.TStepConnection, _
                            Optional ByVal DbStepConn As Evvovo.FenmeNo.BRL.WorkFlow.StepConnection = Nothing)
        ' IndexString is used both as a SQL condition and as a DataTable filter, so it must be
        ' valid in both forms.
        If DbStepConn Is Nothing Then
            DbStepConn = New Evvovo.FenmeNo.BRL.WorkFlow.StepConnection
            DbStepConn.DbSelect("WHERE " & StepConn.IndexString)
        End If

        Dim rs As Data.DataRow()
        With StepConn
            ' rs holds the loaded rows that match this connection. It is used only in the modify
            ' branch, which expects at least one match at rs(0).
            rs = DbStepConn.DataRowSelect(.IndexString)
            'Now Save this record to DataBase.
            If .EditMode = PDMGlobal.EditModeEnum.Delete Then '删除
                DbStepConn.DbDelete("WHERE " & StepConn.IndexString)
            ElseIf .EditMode <> PDMGlobal.EditModeEnum.None Then
                ' A new connection copies its step, result, following step and loop flag, and
                ' always gets InWhichOrBranch 4.
                If .EditMode = PDMGlobal.EditModeEnum.Create Then '新建
                    DbStepConn.AddNew()
                    DbStepConn.WorkFlowStep = .WorkFlowStep
                    DbStepConn.Result = .Result
                    DbStepConn.StepFollowing = .StepFollowing
                    DbStepConn.LoopFlag = .LoopFlag
                    ' A modified connection only changes LoopFlag and resets InWhichOrBranch to 4.
                    ' Step, result and following step identify the row and are not rewritten.
                    DbStepConn.InWhichOrBranch = 4
                Else '修改
                    rs(0)("LoopFlag") = .LoopFlag
                    rs(0)("InWhichOrBranch") = 4
                End If
                DbStepConn.Update()
            End If
        End With
    End Sub

    ''' <summary>
    ''' 工作流中的步骤标记该工作流的开始点时,自动推动工作流运行
    ''' </summary>
    Public Shared Sub DoFirstStep(ByVal wkfId As String)
        ' Moves the workflow instance into the "开始" state, then marks the first step that follows
        ' the instance's Entry node. If nothing follows Entry, no step is marked.
        Dim RelatedStep As Collection
        Dim wkfInst As New Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowInstance
        wkfInst.DbSelect("where id= '" & SqlValue(wkfId) & "'")
        Dim Objstate As DEL.InterFace.IStateable
        Objstate = wkfInst
        Objstate.TransformState("开始")
        ' The Entry node id is the workflow instance id with "/Entry" appended. Only the first
        ' follower, Item(1), is passed to Mark.
        RelatedStep = Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.GetFollowStep(wkfId & "/Entry")
        If RelatedStep.Count > 0 Then
            Call Mark(wkfId, RelatedStep.Item(1))
        End If

    End Sub

    ''' <summary>
    ''' 牵引工作流,流转到下一步骤.
    ''' </summary>
    ''' <param name="wkfInsId">工作流实例ID</param>
    ''' <param name="stepInsId">步骤实例ID</param>
    ''' <remarks>
    ''' 更新工作流、步骤的"流程步骤状态"。
    ''' </remarks>
    Public Shared Function Mark(ByVal wkfInsId As String, ByVal stepInsId As String) As Boolean
        ' Tracks whether this call owns the current-user claim, so the Catch block releases the
        ' claim only when it was taken here.
        Dim claimed As Boolean = False
        Try
            Dim errMsg As String = ""
            Dim stepIns As New Evvovo.FenmeNo.BRL.WorkFlow.StepInstance
            stepIns.DbSelect("WHERE id= '" & SqlValue(stepInsId) & "'")
            ' Only one actor may advance an instance at a time. An empty current user lets
            ' this step's actor claim it, and any other actor gets a notice and False. The
            ' claim is released when the pass ends, whether it succeeds, is cancelled or fails.
            Dim CurrentUser As String = Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowCurrentUser(wkfInsId)
            If CurrentUser = "" Then
                Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, stepIns.Actor)
            Else
                If CurrentUser <> stepIns.Actor Then
                    MsgBox(ResourceComm.GetResourceInfo("M_othusersignwait"), MsgBoxStyle.Information)
                    Return False
                End If
            End If
            claimed = True

            ' 获取该步骤的随后步骤！
            Dim followStep As Collection = Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.GetFollowStep(stepIns.Id)

            '提示选择下一步骤.同时是出现选择后续步骤提示框的地方！
            If followStep.Count > 1 Then
                ' When more than one step follows this one, the user picks the destination in
                ' FrmWorkFlowChooseDest before the step is completed.
                Dim DialogChoose As New FrmWorkFlowChooseDest
                DialogChoose.Tstepins = stepIns

                DialogChoose.ConnectionResult = 1
                DialogChoose.UntreadSelect = Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowUntreadMode(wkfInsId)
                DialogChoose.ShowDialog()
                ' The dialog reports a cancel through its Tag. In that case the claim is released
                ' and no signature or state change is made.
                If CStr(DialogChoose.Tag) = "cancel" Then
                    DialogChoose.Dispose()
                    Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, "")
                    Return False
                Else
                    DialogChoose.Dispose()
                End If
            End If

            ' The signature is recorded before the step moves to the "完成" state.
            Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.Signature("", wkfInsId, stepInsId, "", "")

            ' The shared completion flag is cleared before the step transition. Only a value set
            ' during the transition or the following object query can make the branch below treat
            ' the whole instance as finished.
            BRL.WorkFlow.WfMgr.b_SuccessWkfIns = False
            Dim stepState As DEL.InterFace.IStateable
            stepState = stepIns
            stepState.TransformState("完成")

            ' Each correlated object is a string array. Judging from the matching ObjDirectCheckIn
            ' call in ObjCheckIn, index 0 holds the id, 1 the version and 2 the type name; index 3
            ' is "1" for parts, and index 4 holds the step it belongs to.
            Dim stepCorrelativeObjs As Collection = Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(wkfInsId, 1, 0)

            ' When the instance has finished, every correlated object is checked in directly and
            ' the registered folder views are told of its new status.
            If BRL.WorkFlow.WfMgr.b_SuccessWkfIns = True Then
                'When workflow was closed,changed the main object and all of correlational doc's state.
                For Each objectId As String() In stepCorrelativeObjs

                    Dim objTypeName As String
                    If objectId(3) = "1" Then
                        objTypeName = "PartMaster"
                    Else
                        objTypeName = BRL.GlobalDefine.Define.g_DocType.GetTypeId(objectId(2))
                    End If

                    ' The first failed check-in throws errMsg. The Catch block then returns False
                    ' and releases the claim, but objects already checked in earlier in the loop
                    ' stay checked in.
                    If Common.UilCommFunc.ObjDirectCheckIn(objTypeName, objectId(2), objectId(0), objectId(1), errMsg) > 0 Then
                        Mark = True

                        '更新Part
                        If Not UilCommFunc.delegateDeleteObject Is Nothing Then
                            UilCommFunc.delegateDeleteObject(objectId(0), objTypeName, objectId(1))

                        End If

                        '更新结构管理中的"状态"和"操作名称"列。
                        If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                            UilCommFunc.delegateUpdateStatusInFolder(objectId(0), objTypeName, ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                        End If

                    Else
                        Mark = False
                        Throw New Exception(errMsg)
                    End If

                Next
            Else
                '推动工作流处于未完成这个状态时
                '更新Part的State为"submit_volatile"
                Dim stepObj As String()
                Dim workSpace As New DEL.Rule.PdmWorkSpace
                For Each stepObj In stepCorrelativeObjs
                    Dim objTypeId As String
                    Dim ClsNameId As String
                    ' While the instance is still running, objects of the step just completed are
                    ' unlocked. Objects of a following step are marked as waiting to be checked
                    ' in.
                    If stepObj(4) = stepIns.WorkFlowStep Then

                        If stepObj(3) = "1" Then
                            objTypeId = "PartMaster"
                            ClsNameId = ResourceComm.GetResourceInfo("l") '依附零件 "文件实例"
                        Else
                            objTypeId = BRL.GlobalDefine.Define.g_DocType.GetTypeId(stepObj(2))
                            ClsNameId = stepObj(2)
                        End If

                        ' Part objects are passed under the class name read from resource "l", and
                        ' other objects under their own type name.
                        workSpace.UpdateStatus(stepObj(0), ClsNameId, PDMGlobal.CheckStates.Unlocked, False, 3)

                        '更新结构管理中的"状态"列。
                        If Not UilCommFunc.delegateUpdateStatus Is Nothing Then
                            UilCommFunc.delegateUpdateStatus(stepObj(0), objTypeId, stepObj(1), ResourceComm.GetResourceInfo("C_submitUnEdit"))
                        End If

                    Else
                        '如果不是当前步骤，那么找下一步步骤中的所有对象，并更新状态。
                        Dim followName As String = ""
                        Dim j As String
                        ' followStep holds the ids of the steps after this one; only the text
                        ' after the last "/" is compared.
                        For Each j In followStep 'followStep 是本步骤的下一步步骤的集合
                            followName = j.Substring(j.LastIndexOf("/") + 1)
                            ' A match needs the object's step to end with "." plus followName,
                            ' after its first character. Only the first matching following
                            ' step is used.
                            If stepObj(4).LastIndexOf("." & followName) > 0 AndAlso stepObj(4).EndsWith("." & followName) Then
                                If stepObj(3) = "1" Then
                                    ClsNameId = ResourceComm.GetResourceInfo("l") '依附零件 "文件实例"
                                Else
                                    ClsNameId = stepObj(2)
                                End If

                                workSpace.UpdateStatus(stepObj(0), ClsNameId, PDMGlobal.CheckStates.ToBeCheckIn, False, 3)

                                ' Leaves only the inner loop, so each object is updated for at
                                ' most one following step.
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

            ' On success the claim is released before returning True, so the next actor can
            ' advance the instance.
            Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, "")
            Mark = True
        Catch ex As Exception
            ' Any failure after the claim is reported in a message box instead of being passed to
            ' the caller, and Mark returns False.
            Mark = False
            If claimed Then
                Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, "")
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds wkf from the stored header, then loads its steps and connections. Each loaded item
    ''' is set to mode None, so the object starts unmodified.
    ''' </summary>
    Public Shared Sub TWorkflowLoadFromDB( _
        ByVal wkf As TWorkFlow, _
        ByVal Id As String)
        Dim dbWkf As New Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows
        dbWkf.DbSelect("WHERE id='" & SqlValue(Id) & "'")
        With wkf
            'Discard the contents of steps and stepConnections
            .StepConnections.Clear()
            ' Both collections are emptied first, so loading into a reused TWorkFlow never mixes
            ' in items from a previous workflow.
            .Steps.Clear()
            'clear everything about the class instance
            .Tag = False
            ' Tag is reset to False above and is set to True only by TWorkflowLoadStepsFromDB when
            ' the workflow has no stored steps.
            .Id = dbWkf.Id
            .Actor = dbWkf.Actor
            .ClassApplicable = dbWkf.ClassApplicable
            .Name = dbWkf.Name
            .Description = IIf(IsDBNull(dbWkf.Remark), "", dbWkf.Remark).ToString()
            .EditMode = PDMGlobal.EditModeEnum.None
            .Status = dbWkf.Status
            '获取数据库该字段的值的时候，如果为空，给赋值0
            .State = IIf(dbWkf.State.ToString() = "", 0, dbWkf.State)
            .OverTimeProcess = IIf(dbWkf.OverTimeProcess = "", 2, dbWkf.OverTimeProcess).ToString()
            .EstCostTime = dbWkf.EstCostTime
        End With
        ' Steps are loaded before connections. Connections are still loaded when no steps were
        ' found.
        Call TWorkflowLoadStepsFromDB(wkf)
        Call TWorkflowLoadConnectionsFromDB(wkf)
    End Sub


    Private Shared Sub TWorkflowLoadStepsFromDB(ByVal Wkf As TWorkFlow)
        Dim Steps As New Evvovo.FenmeNo.BRL.WorkFlow.Steps
        Steps.DbSelect("WHERE workflow='" & SqlValue(Wkf.Id) & "'")
        ' A workflow with no stored steps gets a prompt, default steps from InitSteps and Tag =
        ' True, and its step loop is skipped.
        If Steps.RecordCount = 0 Then
            Call HandleErrors.MsgPrompt(Resources.MsgNumberEnum.eWorkflowNoStep, MsgBoxStyle.Information, "")
            Call Wkf.InitSteps()
            Wkf.Tag = True
            Exit Sub
        End If
        Dim workStep As TStep
        While Not Steps.EOF
            With Steps
                workStep = New TStep
                workStep.Workflow = .Workflow
                workStep.Location = .Location
                workStep.Process = .Process
                workStep.Actor = .Actor
                workStep.Argument = .Argument
                workStep.EstCostTime = .EstCostTime
                workStep.Description = .Description
                workStep.PopeDom = .PopeDom
                workStep.Attr = .Attr
                workStep.LoopFlag = .LoopFlag
                workStep.MaxBranch = .MaxBranch
                workStep.ShortId = .ShortId
                workStep.Left = .Left
                workStep.Top = .Top
                workStep.Name = .Name

                workStep.EditMode = PDMGlobal.EditModeEnum.None
                workStep.Routers(BRL.WorkFlow.WfMgr.RouterLocationEnum.RouterOnEntry) = .RouterOnEntry
                workStep.Routers(BRL.WorkFlow.WfMgr.RouterLocationEnum.RouterOnSuccess) = .RouterOnSuccess
                workStep.Routers(BRL.WorkFlow.WfMgr.RouterLocationEnum.RouterOnFailure) = .RouterOnFailure
                ' Each record becomes a new TStep in mode None, in the order the database returns
                ' them.
                Wkf.Steps.addItem(workStep)
                Steps.MoveNext()
            End With
        End While
    End Sub

    ''' <summary>
    ''' Appends one in-memory connection per stored connection of the workflow, copying
    ''' InWhichOrBranch as stored.
    ''' </summary>
    Private Shared Sub TWorkflowLoadConnectionsFromDB(ByVal Wkf As TWorkFlow)
        Dim DbStepConns As New Evvovo.FenmeNo.BRL.WorkFlow.StepConnection
        DbStepConns.dbSelectBelongingTo(Wkf.Id, "dbSelectAll")
        With DbStepConns
            Dim StepConns As Evvovo.FenmeNo.BRL.WorkFlow.TStepConnection = Wkf.StepConnections
            While Not .EOF
                ' StepConns refers to Wkf.StepConnections itself, so the fields set below go into
                ' the row AddNew has just added.
                Wkf.StepConnections.AddNew()
                StepConns.WorkFlowStep = .WorkFlowStep
                StepConns.Result = .Result
                StepConns.StepFollowing = .StepFollowing
                StepConns.LoopFlag = .LoopFlag
                StepConns.InWhichOrBranch = .InWhichOrBranch
                StepConns.EditMode = PDMGlobal.EditModeEnum.None
                .MoveNext()
            End While
        End With
    End Sub

    ''' <summary>
    ''' Returns the first id made of preFix followed by 1, 2, 3 and so on that is used neither by
    ''' the in-memory workflows nor by a stored workflow.
    ''' </summary>
    Public Shared Function FreeWorkflowId(ByVal preFix As String, ByVal wkfs As TWorkFlows) As String
        Dim rs2 As Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows = New Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows
        ' Stored ids with this prefix, ignoring case, are read once, and each candidate is then
        ' tested against that table instead of being queried again.
        rs2.DbSelect("WHERE lower(id) LIKE '" & SqlValue(LCase(preFix)) & "%'")
        Dim wkfId As String
        Dim suffix As Integer = 1
        Dim rs As Data.DataRow()
        While True
            wkfId = preFix & suffix
            ' For example, with prefix "WF", "WF1" stored and "WF2" only in memory, WF1 and WF2
            ' are rejected and "WF3" is returned.
            If wkfs.Item(wkfId) Is Nothing Then
                rs = rs2.Tables(0).Select("id='" & SqlValue(wkfId) & "'")
                If rs.Length = 0 Then Exit While
            End If
            suffix = suffix + 1
        End While
        FreeWorkflowId = wkfId
    End Function

    '创建一个TStepId
    Public Shared Function MakeTStepId(ByVal wkfId As String, ByVal shortId As String) As String
        ' Joins the workflow id and the short id with ShortIdSeperator, for example "WF1" and "S2"
        ' become "WF1.S2". The follow-step match in Mark looks for step names after such a "."
        ' separator.
        MakeTStepId = wkfId & WorkFlowEditor.ShortIdSeperator & shortId
    End Function

    '判断两个TStepConnection是否同一个.
    '判断标准是步骤、动作号和后续步骤是否相同
    Public Shared Function IsTheSameOne(ByVal stepConn1 As Evvovo.FenmeNo.BRL.WorkFlow.TStepConnection, ByVal stepConn2 As Evvovo.FenmeNo.BRL.WorkFlow.TStepConnection) As Boolean
        ' Two Nothing values count as the same connection, and a single Nothing counts as
        ' different. Otherwise only step, result and following step are compared, so LoopFlag and
        ' InWhichOrBranch differences are ignored.
        If (stepConn1 Is Nothing And stepConn2 Is Nothing) Then
            IsTheSameOne = True
        ElseIf (stepConn1 Is Nothing Or stepConn2 Is Nothing) Then
            IsTheSameOne = False
        Else
            IsTheSameOne = stepConn1.WorkFlowStep = stepConn2.WorkFlowStep And stepConn1.Result = stepConn2.Result And stepConn1.StepFollowing = stepConn2.StepFollowing
        End If
    End Function

    Public Shared Function CreateWorkflowInstance(ByVal checkInObj As Collection, ByVal wkfInsId As String) As Boolean
        CreateWorkflowInstance = False
        Dim InitDlg As New FrmWorkFlowInstance
        Dim InitOk As Boolean
        ' If Init fails, the dialog is disposed without being shown and False is returned.
        InitOk = InitDlg.Init(checkInObj, wkfInsId)
        If InitOk = False Then
            InitDlg.Dispose()
            Exit Function
        End If
        InitDlg.ShowDialog()
        Dim CancelSetWith As Windows.Forms.DialogResult = InitDlg.DialogResult
        ' Only a Cancel result returns False; any other dialog result counts as creating the
        ' instance.
        If CancelSetWith = Windows.Forms.DialogResult.Cancel Then
            CreateWorkflowInstance = False
        Else
            CreateWorkflowInstance = True
        End If
        InitDlg.Dispose()
        InitDlg = Nothing
    End Function

    ''' <summary>
    ''' Collects one type per object to check in, asks WfMgr for workflows that apply to those
    ''' types, and starts an instance of the first one. With no match it fills errMsg and returns
    ''' False.
    ''' </summary>
    Public Shared Function InitWorkflowInstance(ByVal checkInObj As Collection, ByRef errMsg As String) As Boolean
        Dim wkfs As Collection = New Collection
        Dim checkInObjType As Collection = New Collection
        Dim oneObj As Collection
        For Each oneObj In checkInObj
            ' Parts are classified by their objTypeName and other objects by their objType.
            checkInObjType.Add(IIf(CStr(oneObj.Item("objType")) = "PartMaster", oneObj.Item("objTypeName"), oneObj.Item("objType")))
        Next
        wkfs = BRL.WorkFlow.WfMgr.GetAvailableWkf(checkInObjType)
        If wkfs.Count > 0 Then
            InitWorkflowInstance = CreateWorkflowInstance(checkInObj, wkfs.Item(1))
        Else
            ' The message differs between a batch of objects and a single object with no usable
            ' workflow.
            If checkInObjType.Count > 1 Then
                errMsg = ResourceComm.GetResourceInfo("M_bulkdatanotemcheck")
            Else
                errMsg = ResourceComm.GetResourceInfo("M_objnousetemcheck")
            End If
        End If
    End Function

    ''' <summary>
    ''' 首次入库，肯定是没有工作流的对象
    ''' </summary>
    Public Shared Function ObjCheckIn(ByVal directEffective As Boolean, _
                        ByVal checkInObj As Collection, _
                        ByRef errMsg As String) As Integer
        ' With direct effect, each object is checked in straight away and the loop stops at the
        ' first failure, returning 0. An empty collection also returns 0 because the loop never
        ' sets a result.
        If directEffective Then
            Dim oneObj As Collection

            For Each oneObj In checkInObj
                If UilCommFunc.ObjDirectCheckIn(oneObj.Item("objType"), oneObj.Item("objTypeName"), oneObj.Item("id"), oneObj.Item("ver"), errMsg) > 0 Then
                    ObjCheckIn = 1
                Else
                    ObjCheckIn = 0
                    Exit Function
                End If
            Next
        Else
            ' Without direct effect, the result is 1 only when a workflow instance was started for
            ' the objects.
            If InitWorkflowInstance(checkInObj, errMsg) Then
                ObjCheckIn = 1
            Else
                ObjCheckIn = 0
            End If
        End If
    End Function


    ' 查询：对象缺省窗口为树状窗口，选择方式为对象选择，查看方式为缩图
    Public Shared Function SelectObjects(ByVal classesWhereClause As String, Optional ByVal whereClause As String = "", Optional ByVal Options As PDMGlobal.BrowserFormOptions = PDMGlobal.BrowserFormOptions.IsListViewShown, Optional ByVal selectMode As Boolean = False, Optional ByVal editMode As PDMGlobal.EditModeEnum = PDMGlobal.EditModeEnum.None, Optional ByVal popMenu As Boolean = False, Optional ByVal requestQuery As Boolean = False, Optional ByVal doubleClick As Boolean = False, Optional ByVal mdiParent As Form = Nothing, Optional ByVal delegateInstance As FrmBrowser.MarkDocDelegate = Nothing) As Collection
        ' Reads the class matched by classesWhereClause and uses its id and name for the optional
        ' query and for the browser caption.
        Dim CurClass As Evvovo.FenmeNo.DEL.ClassProp.ClassDef
        CurClass = New Evvovo.FenmeNo.DEL.ClassProp.ClassDef()
        Call CurClass.DbSelect(classesWhereClause)
        Dim clsIdForQuery As String = CurClass.Id
        Dim clsName As String = CurClass.Name

        If requestQuery Then
            Dim clsClassName As String = BrlCommFunc.GetClassName(clsIdForQuery)
            whereClause = UilCommFunc.QueryString(clsIdForQuery, clsClassName, "")
            ' An empty query string makes the function return Nothing without opening the browser.
            If whereClause = "" Then
                Exit Function
            End If
        End If

        Dim selectedObjs As New Collection

        Dim DialogBrowse As New FrmBrowser
        DialogBrowse.RegisterDelegateForCallback(delegateInstance)
        ' The returned collection is the same instance given to the browser form. With a modeless
        ' form it is returned before the user has chosen anything.
        DialogBrowse.m_SelectedObjects = selectedObjs
        DialogBrowse.b_query = requestQuery
        DialogBrowse.ClassId = clsIdForQuery
        DialogBrowse.Text = clsName & ResourceComm.GetResourceInfo("C_select") '选择文档
        DialogBrowse.SelectMod = selectMode
        DialogBrowse.m_editmode = editMode
        DialogBrowse.bPopMenu = popMenu
        DialogBrowse.Init(classesWhereClause, whereClause, Options, doubleClick)
        ' Options is a bit set: IsDblClose is tested here and IsModal below.
        DialogBrowse.m_dblColse = ((Options And PDMGlobal.BrowserFormOptions.IsDblClose) = PDMGlobal.BrowserFormOptions.IsDblClose)
        If ((Options And PDMGlobal.BrowserFormOptions.IsModal) = 0) Then 'This form is not modal
            If Not mdiParent Is Nothing Then
                DialogBrowse.MdiParent = mdiParent
            End If
            Call DialogBrowse.Show()
            ' A form that is already maximized gets no window-state change, so its list view is
            ' resized directly.
            If Not (DialogBrowse.WindowState = FormWindowState.Maximized) Then
                DialogBrowse.WindowState = FormWindowState.Maximized
            Else
                Call DialogBrowse.ResizeLvBrowser()
            End If
        Else
            ' A modal browser is disposed as soon as it closes, and the selection is read from the
            ' shared collection afterwards.
            Call DialogBrowse.ShowDialog()
            DialogBrowse.Dispose()
        End If
        SelectObjects = selectedObjs

        DialogBrowse = Nothing

    End Function

    ''' <summary>
    ''' Opens the annotation form minimized for one object version within a workflow step instance,
    ''' owned by parentForm when one is given.
    ''' </summary>
    Public Shared Sub CallTextPostil(ByVal id As String, ByVal wkfId As String, ByVal wkfStepId As String, ByVal clsId As String, ByVal ver As String, Optional ByVal parentForm As Form = Nothing)
        Dim myPostil As New FrmPostil
        With myPostil
            .m_PosOBJ = id
            .m_WkfIns = wkfId
            .m_WkfStepIns = wkfStepId
            .m_ClsID = clsId
            .m_ObjVer = ver
            .WindowState = FormWindowState.Minimized

            If parentForm Is Nothing Then
                .Show()
            Else
                .Show(parentForm)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Opens the instance view without an MDI parent.
    ''' </summary>
    Public Shared Sub WorkFlowInstanceView(ByVal workFlowInstanceId As String, ByVal delegateInstance As FrmBrowser.MarkDocDelegate, ByVal clsId As String, ByVal objId As String)
        WorkFlowInstanceView(workFlowInstanceId, delegateInstance, clsId, objId, Nothing)
    End Sub

    Public Shared Sub WorkFlowInstanceView(ByVal workFlowInstanceId As String, ByVal delegateInstance As FrmBrowser.MarkDocDelegate, ByVal clsId As String, ByVal objId As String, ByVal mdiParent As Form)
        Dim wkInsView As New FrmWorkFlowInstanceView
        wkInsView.WkfInsId = workFlowInstanceId
        wkInsView.currentObjId = objId
        wkInsView.currentObjTypeId = clsId
        wkInsView.RegisterDelegateForCallback(delegateInstance)
        ' Inside an MDI parent the view opens maximized; otherwise it opens as a separate window
        ' with its default state.
        If Not mdiParent Is Nothing Then
            wkInsView.MdiParent = mdiParent
            wkInsView.WindowState = FormWindowState.Maximized
        End If
        wkInsView.Show()
    End Sub

End Class

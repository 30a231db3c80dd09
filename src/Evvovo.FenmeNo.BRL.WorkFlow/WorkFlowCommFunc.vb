' Data-access helpers for a workflow engine. They read and write workflow templates (Steps,
' StepConnections), running instances (WorkflowInstances, StepInstances, StepInstanceConnections),
' signatures, delegations and PDM relationships through AccessDatabase and BaseDataReader. Most
' methods build SQL text from their arguments and run one statement. Name, remark, description and
' message content are bound as parameters; every other value is spliced into the SQL text.
' Template traversal goes through the recursive GetWorkFlowFollowStep, which GetWorkFlowStepList
' and GetAllFollowStep call. An instance row is written by SaveWorkFlowInstance with an empty
' currentUser and an UntreadSel value, which SetWorkFlowCurrentUser, GetWorkFlowCurrentUser and
' GetWorkFlowUntreadMode later work on.
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Postil
Public Class WorkFlowCommFunc

    ''' <summary>
    ''' Each value is a distinct power of two (1, 2, 4), so several step options can be combined
    ''' with Or and tested with And.
    ''' </summary>
    Public Enum StepPara
        AllowChangeObject = 1
        AllowDownReferenceDoc = 2
        AllowNoUserStep = 4
    End Enum

    ''' <summary>
    ''' Returns True when a template row with this id exists. Any exception, including a database
    ''' failure, also yields False, so callers cannot tell an error from an absent template.
    ''' </summary>
    Public Shared Function WorkFlowIsExist(ByVal workFlowId As String) As Boolean
        Try
            Dim sql As String = "select * from workflows where id='" & workFlowId & "'"
            Dim dr As New BaseDataReader(sql)
            If dr.HasRows Then
                WorkFlowIsExist = True
            Else
                WorkFlowIsExist = False
            End If
            dr.Close()
        Catch ex As Exception
            WorkFlowIsExist = False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as WorkFlowIsExist, but checks the instance table, so a failed query reads as
    ''' "no instance".
    ''' </summary>
    Public Shared Function WorkFlowInstanceIsExist(ByVal workFlowInstanceId As String) As Boolean
        Try
            Dim sql As String = "select id from WorkflowInstances where id='" & workFlowInstanceId & "'"
            Dim dr As New BaseDataReader(sql)
            If dr.HasRows Then
                WorkFlowInstanceIsExist = True
            Else
                WorkFlowInstanceIsExist = False
            End If
            dr.Close()
        Catch ex As Exception
            WorkFlowInstanceIsExist = False
        End Try
    End Function
    ''' <summary>
    ''' The scalar count is converted implicitly to Integer, and any failure returns 0.
    ''' </summary>
    Public Shared Function GetWorkFlowCount() As Integer
        Try
            Dim sql As String = "select count(id) from workflows "
            GetWorkFlowCount = AccessDatabase.ExecuteScalar(sql)
        Catch ex As Exception
            GetWorkFlowCount = 0
        End Try
    End Function
    ''' <summary>
    ''' Loads every instance whose requester equals Oid into one WorkFlowInstance record set. The
    ''' caller navigates its rows; an unmatched Oid gives an empty set.
    ''' </summary>
    Public Shared Function WfRequester_WorkflowInstances(ByVal Oid As String) As WorkFlowInstance
        Dim wkfIns As New WorkFlowInstance
        wkfIns.DbSelect("WHERE requester='" & Oid & "'")
        Return wkfIns
    End Function
    ''' <summary>
    ''' Values are appended in exactly the order of the column list above, so a column added to one
    ''' must be added to the other at the same position. An empty Requester or Actor is stored as a
    ''' single space rather than an empty string. StartTime fills both startTime and createTime.
    ''' currentUser starts as an empty string until SetWorkFlowCurrentUser writes it.
    ''' </summary>
    Public Shared Sub SaveWorkFlowInstance(ByVal wkfIns As WorkFlowInstance, ByVal untreadSelect As Integer)
        Dim sql As String = "INSERT INTO WorkflowInstances(id,workflow,objProcessing" _
        & ",requester,actor,startTime,name,status" _
        & ",remark,creator,createTime,securityLevel,state,UntreadSel,currentUser,EstEndTime,EstCostTime) Values("
        With wkfIns
            sql &= "'" & .Id & "'"
            sql &= ",'" & .Workflow & "'"
            sql &= ",'" & .ObjProcessing & "'"
            If .Requester <> "" Then
                sql &= ",'" & .Requester & "'"
            Else
                sql &= ",' '"
            End If
            If .Actor <> "" Then
                sql &= ",'" & .Actor & "'"
            Else
                sql &= ",' '"
            End If
            sql &= ",'" & .StartTime & "'"
            sql &= ",@name"
            sql &= "," & .Status
            sql &= ",@remark"
            sql &= ",'" & .Creator & "'"
            sql &= ",'" & .StartTime & "'"
            sql &= "," & .SecurityLevel
            sql &= ",'" & .State & "'"
            ' Stored in UntreadSel; GetWorkFlowUntreadMode later reads 0 or NULL here as mode 1.
            sql &= "," & untreadSelect
            sql &= ",''"
            sql &= ",'" & .EstEndTime & "'"
            sql &= "," & .EstCostTime & ")"
        End With
        ' The @name and @remark placeholders in the text must each get a parameter here, or the
        ' command has an unbound placeholder.
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand(sql)
        AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(wkfIns.Name))
        AccessDatabase.AddInParameter(cmd, "@remark", DbType.String, CObj(wkfIns.Remark))
        AccessDatabase.ExecuteNonQuery(cmd)
    End Sub

    ''' <summary>
    ''' Writes one message row. Only msgContent is parameterised, so it may hold arbitrary text; the
    ''' other five values become quoted literals in the statement.
    ''' </summary>
    Public Shared Sub SaveWorkFlowMsgCustom(ByVal msgSource As String, ByVal msgId As String, ByVal msgType As String, ByVal msgProcess As String, ByVal msgInceptor As String, ByVal msgContent As String)
        Dim str As String
        str = "insert into FenmeNoMsgCustom(msgSource,msgId,msgType,msgProcess,msgInceptor,msgContent) values("
        str = str & "'" & msgSource & "'"
        str = str & ",'" & msgId & "'"
        str = str & ",'" & msgType & "'"
        str = str & ",'" & msgProcess & "'"
        str = str & ",'" & msgInceptor & "'"
        str = str & ",@msgContent)"
        Dim cmd As System.Data.Common.DbCommand = Evvovo.FenmeNo.DEL.Common.AccessDatabase.GetSqlStringCommand(str)
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.AddInParameter(cmd, "@msgContent", DbType.String, CObj(msgContent))
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(cmd)
    End Sub

    ''' <summary>
    ''' The INSERT has no column list, so the values bind to the StepInstances columns purely by
    ''' position. Any change to that table's column order or count breaks this statement. The
    ''' literals null, 0 and the trailing null are fixed placeholders for columns the caller does
    ''' not supply. objProcess is written into the fifth position in place of a property of stepIns.
    ''' </summary>
    Public Shared Sub SaveStepInstance(ByVal stepIns As StepInstance, ByVal objProcess As String)
        Dim sql As String
        With stepIns
            sql = "INSERT INTO StepInstances Values('" & .Id & "'"
            sql &= ",'" & .WorkflowInstance & "'"
            sql &= ",'" & .WorkFlowStep & "'"
            sql &= "," & .Location
            sql &= ",'" & objProcess & "'"
            sql &= "," & .Process
            sql &= ",'" & .Argument & "'"
            If .Actor <> "" Then
                sql &= ",'" & .Actor & "'"
            Else
                sql &= ",' '"
            End If
            ' An empty Description is written as a single space and no @description placeholder is
            ' emitted. The parameter call below is guarded by the same test so placeholders and
            ' parameters stay in step.
            If .Description <> "" Then
                sql &= ",@description"
            Else
                sql &= ",' '"
            End If
            sql &= ",null"
            sql &= "," & .EstCostTime
            sql &= ",'" & .StartTime & "'"
            sql &= ",0"
            sql &= "," & .RouterOnEntry
            sql &= "," & .RouterOnSuccess
            sql &= "," & .RouterOnFailure
            sql &= "," & .Attr
            sql &= "," & .LoopFlag
            sql &= ",@name"
            sql &= "," & .Status
            sql &= ",@remark"
            sql &= ",'" & .Creator & "'"
            sql &= ",'" & CommFunc.FormatDate(.CreateTime) & "'"
            sql &= "," & .SecurityLevel
            sql &= ",'" & .State & "'"
            ' The Boolean PopeDom is stored as the integer 1 or 0.
            If .PopeDom Then
                sql &= ",1"
            Else
                sql &= ",0"
            End If
            sql &= "," & .MaxBranch
            sql &= ",null,'" & .EstEndTime & "','" & .EndTime & "')"
        End With
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand(sql)
        If stepIns.Description <> "" Then AccessDatabase.AddInParameter(cmd, "@description", DbType.String, CObj(stepIns.Description))
        AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(stepIns.Name))
        AccessDatabase.AddInParameter(cmd, "@remark", DbType.String, CObj(stepIns.Remark))
        AccessDatabase.ExecuteNonQuery(cmd)
    End Sub

    ''' <summary>
    ''' Changes only the state column of one step instance.
    ''' </summary>
    Public Shared Sub UpdateStepInstance(ByVal id As String, ByVal state As String)
        Dim sql As String
        sql = "update stepinstances set " _
        & "state='" & state _
        & "' where id='" & id & " '"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub
    ''' <summary>
    ''' Sets state and maxbranch together in one statement. GetFollowStepMaxBranch and
    ''' GetFollowStepIdAndMaxBranch read maxbranch back.
    ''' </summary>
    Public Shared Sub UpdateStepInstance(ByVal id As String, ByVal state As String, ByVal maxBranch As Integer)
        Dim sql As String
        sql = "update stepinstances set " _
        & "state='" & state _
        & "', maxbranch= " & maxBranch _
        & " where id='" & id & " '"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub
    ''' <summary>
    ''' Besides storing the stepback value, resets starttime to the current time from
    ''' DelCommFunc.DatNow, so the step's timing restarts.
    ''' </summary>
    Public Shared Sub UpdateStepInstanceStepBack(ByVal id As String, ByVal stepBack As String)
        Dim sql As String
        Dim startTime As String
        startTime = DelCommFunc.DatNow
        sql = "Update stepinstances set stepback = '" & stepBack & "',starttime = '" & startTime & "' where id='" & id & "'"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub
    ''' <summary>
    ''' Same as the two-argument overload but also sets state in the same statement.
    ''' </summary>
    Public Shared Sub UpdateStepInstanceStepBack(ByVal id As String, ByVal stepBack As String, ByVal state As String)
        Dim sql As String
        Dim startTime As String
        startTime = DelCommFunc.DatNow
        sql = "Update stepinstances set state = '" & state & "', stepback = '" & stepBack & "',starttime = '" & startTime & "' where id='" & id & "'"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub
    ''' <summary>
    ''' Positional insert of the five connection columns: source step instance, result, following
    ''' step instance, loop flag and branch number. The column order must match the table.
    ''' </summary>
    Public Shared Sub SaveStepInstanceConnections(ByVal stepInsConn As StepInstanceConnection)
        Dim sql As String
        With stepInsConn
            sql = "INSERT INTO StepInstanceConnections Values('" & .StepInstance & "'"
            sql &= "," & .Result
            sql &= ",'" & .StepInstanceFollowing & "'"
            sql &= "," & .LoopFlag
            sql &= "," & .InWhichOrBranch & ")"
        End With
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub

    ''' <summary>
    ''' Changes the branch number of the single edge identified by its source and following step
    ''' instances.
    ''' </summary>
    Public Shared Sub UpdateStepInstanceConnections(ByVal inWhichOrBranch As Integer, ByVal stepInstance As String, ByVal stepInstanceFollowing As String)
        Dim sql As String
        sql = "update stepinstanceConnections set InWhichOrBranch = " & inWhichOrBranch & " where stepinstance='" & stepInstance & "' and StepInstanceFollowing ='" & stepInstanceFollowing & "'"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub

    ''' <summary>
    ''' Returns True when at least one StepInstanceConnection leads directly from id to followId. It
    ''' tests for a direct edge between the two, not for the first step of a flow.
    ''' </summary>
    Public Shared Function IsFirstStep(ByVal id As String, ByVal followId As String) As Boolean
        Dim obj As StepInstanceConnection
        obj = New StepInstanceConnection
        obj.DbSelect(" where stepinstancefollowing='" & followId & "' and stepinstance= '" & id & "'")
        If obj.RecordCount > 0 Then
            IsFirstStep = True
        Else
            IsFirstStep = False
        End If
    End Function

    ''' <summary>
    ''' Checks whether a template step with this short id already exists in the given workflow, for
    ''' example before a rename through ModifyStepID.
    ''' </summary>
    Public Shared Function IsHasStepID(ByVal stepID As String, ByVal workFlowID As String) As Boolean
        Dim sql As String
        sql = "select shortid from steps where shortid ='" & stepID & "' and workflow='" & workFlowID & "'"
        Dim dbR As New BaseDataReader(sql)
        If dbR.HasRows Then
            IsHasStepID = True
        Else
            IsHasStepID = False
        End If

    End Function

    ''' <summary>
    ''' Renames a template step and rewrites every reference to the old id in the tables handled
    ''' here: both ends of StepConnections and msgID in FenmeNoMsgCustom. A new table that stores
    ''' step ids would also need an update here.
    ''' </summary>
    Public Shared Sub ModifyStepID(ByVal newStepID As String, ByVal oldStepId As String, ByVal newShortID As String)
        Dim sql As String
        sql = "update Steps set id ='" & newStepID & "',shortid='" & newShortID & "' where id='" & oldStepId & "'"
        AccessDatabase.ExecuteNonQuery(sql)
        sql = "update StepConnections set stepFollowing='" & newStepID & "' where stepFollowing='" & oldStepId & "'"
        AccessDatabase.ExecuteNonQuery(sql)
        sql = "update StepConnections set step='" & newStepID & "' where step='" & oldStepId & "'"
        AccessDatabase.ExecuteNonQuery(sql)
        sql = "update FenmeNoMsgCustom set msgID='" & newStepID & "' where msgID='" & oldStepId & "'"
        AccessDatabase.ExecuteNonQuery(sql)

    End Sub

    ''' <summary>
    ''' Lists the instance steps reached from currentStep through edges with result=1. Values are
    ''' trimmed because stored ids may carry trailing blanks.
    ''' </summary>
    Public Shared Function GetFollowStep(ByVal currentStep As String) As Collection
        GetFollowStep = New Collection
        Dim sql As String
        sql = "select stepinstancefollowing from stepInstanceconnections where stepinstance='" & currentStep & "'and result=1"
        Dim dbR As New BaseDataReader(sql)
        Do While dbR.Read
            GetFollowStep.Add(Trim(dbR("stepinstancefollowing").ToString))
        Loop
        dbR.Close()
    End Function

    ''' <summary>
    ''' Collects every template step reachable from Step1 in depth-first order, then keeps those
    ''' that come before Step2. Example: with the traversal [A, B, C] and Step2 = B, the result is
    ''' [A]. If Step2 is never reached, all reachable steps are returned.
    ''' </summary>
    Public Shared Function GetAllFollowStep(ByVal Step1 As String, ByVal Step2 As String) As Collection
        Dim allFollowSteps As New List(Of String)
        Dim stepsBefore As New Collection
        GetWorkFlowFollowStep(Step1, allFollowSteps)
        For i As Integer = 0 To allFollowSteps.Count - 1
            If allFollowSteps(i) = Step2 Then
                Exit For
            Else
                stepsBefore.Add(allFollowSteps(i))
            End If
        Next
        Return stepsBefore
    End Function

    ''' <summary>
    ''' Like the one-argument overload, but filters on the given result and branch number. Both
    ''' arrive as strings and go through CInt, so non-numeric text throws before any query runs.
    ''' </summary>
    Public Shared Function GetFollowStep(ByVal currentStep As String, ByVal result As String, ByVal inwhichorbranch As String) As Collection
        Dim sql As String
        Dim dbR As BaseDataReader
        GetFollowStep = New Collection
        sql = "select stepinstancefollowing from stepInstanceconnections where stepinstance='" & currentStep & "'and result=" & CInt(result) & " and inwhichorbranch = " & CInt(inwhichorbranch) & ""
        dbR = New BaseDataReader(sql)
        Do While dbR.Read
            GetFollowStep.Add(Trim(dbR("stepinstancefollowing").ToString))
        Loop
        dbR.Close()
    End Function
    ''' <summary>
    ''' Each element is a nested Collection (1-based): item 1 is the following step instance id and
    ''' item 2 is its actor. Followers whose actor is empty are left out by the join condition.
    ''' </summary>
    Public Shared Function GetFollowStepAndActor(ByVal currentStep As String) As Collection
        Dim sql As String
        GetFollowStepAndActor = New Collection
        sql = "SELECT a.stepInstanceFollowing, b.actor FROM StepInstanceConnections a INNER JOIN StepInstances b ON b.id = a.stepInstanceFollowing and a.stepInstance='" & currentStep & "' and result=1 and b.actor<>''"
        Dim dbR As New BaseDataReader(sql)
        Do While dbR.Read
            Dim newCollection As New Collection
            newCollection.Add(dbR(0).ToString.Trim)
            newCollection.Add(dbR(1).ToString.Trim)
            GetFollowStepAndActor.Add(newCollection)
        Loop
        dbR.Close()
    End Function

    ''' <summary>
    ''' Returns following step instances in the given workflow instance that have an empty actor and
    ''' location -1. These are the successors not yet assigned to anyone, the counterpart of
    ''' GetFollowStepAndActor.
    ''' </summary>
    Public Shared Function GetNoActorStep(ByVal strInstance As String) As Collection
        Dim sql As String
        GetNoActorStep = New Collection
        sql = "SELECT a.stepInstanceFollowing FROM StepInstanceConnections a,StepInstances b where  b.id = " _
        & "a.stepInstanceFollowing  and result=1 and b.actor='' and b.location=-1 and workflowinstance='" & strInstance & "'"
        Dim dbR As New BaseDataReader(sql)
        Do While dbR.Read
            GetNoActorStep.Add(dbR(0).ToString.Trim)
        Loop
        dbR.Close()
    End Function

    ''' <summary>
    ''' The subquery is compared with =, so the query expects exactly one successful follower. When
    ''' no row comes back the function returns the Integer default, 0.
    ''' </summary>
    Public Shared Function GetFollowStepMaxBranch(ByVal id As String) As Integer
        Dim sql As String
        sql = "SELECT maxbranch FROM StepInstances WHERE (id = " _
        & "(SELECT stepinstancefollowing FROM stepinstanceconnections WHERE stepinstance = '" & id & "' and result=1))"
        Dim dbR As New BaseDataReader(sql)
        If dbR.Read Then
            GetFollowStepMaxBranch = CInt(dbR(0))
        End If
        dbR.Close()
    End Function
    ''' <summary>
    ''' Only the first matching row is read. Item 1 is that follower's id and item 2 is its
    ''' maxbranch as Integer; with no follower the collection is empty.
    ''' </summary>
    Public Shared Function GetFollowStepIdAndMaxBranch(ByVal id As String) As Collection
        GetFollowStepIdAndMaxBranch = New Collection
        Dim sql As String
        sql = "SELECT id,maxbranch FROM StepInstances WHERE (id in " _
        & "(SELECT stepinstancefollowing FROM stepinstanceconnections WHERE stepinstance = '" & id & "' and result=1))"
        Dim dbR As New BaseDataReader(sql)
        If dbR.Read Then
            GetFollowStepIdAndMaxBranch.Add(dbR(0).ToString.Trim)
            GetFollowStepIdAndMaxBranch.Add(CInt(dbR(1)))
        End If
        dbR.Close()
    End Function


    ''' <summary>
    ''' Finds the predecessor of a step instance along an edge whose branch number is 4. Only the
    ''' first such predecessor is returned, as a one-item collection, or an empty one if there is
    ''' none.
    ''' </summary>
    Public Shared Function GetStepInstance(ByVal stepInstanceFollow As String) As Collection
        Dim sql As String
        GetStepInstance = New Collection
        sql = "select stepinstance from stepinstanceconnections where " _
        & "stepinstancefollowing='" & stepInstanceFollow & "'and inwhichorbranch=4"
        Dim dbR As New BaseDataReader(sql)
        If dbR.Read Then
            GetStepInstance.Add(dbR(0).ToString.Trim)
        End If
        dbR.Close()
    End Function

    ''' <summary>
    ''' idLike is a prefix: the LIKE pattern appends %, so every step instance whose id starts with
    ''' it and has the given state is listed. Each element is a nested Collection of id and actor.
    ''' </summary>
    Public Shared Function GetStepInstanceForState(ByVal idLike As String, ByVal state As String) As Collection
        Dim sql As String
        Dim newCollection As Collection
        GetStepInstanceForState = New Collection
        sql = "select id,actor from stepinstances where id like '" & idLike & "%' and state='" & state & "'"
        Dim dbR As New BaseDataReader(sql)
        Do While dbR.Read
            newCollection = New Collection
            newCollection.Add((dbR(0).ToString.Trim))
            newCollection.Add(dbR(1).ToString.Trim)
            GetStepInstanceForState.Add(newCollection)
        Loop
        dbR.Close()
    End Function

    ''' <summary>
    ''' Two queries are joined by UNION. Relationships with reltype 1 take name and EvvovoObjectId
    ''' from pmaster matched on id; those with reltype 2 take them from pdmdocmaster matched on oid.
    ''' correlativeObjectType filters on isroot. Both halves select pdmrelationship.* plus the same
    ''' two columns so their shapes match.
    ''' </summary>
    Public Shared Function GetWorkFlowInstanceCorrelativeObject(ByVal workflowInstanceId As String, ByVal workflowInstanceVer As Integer, ByVal correlativeObjectType As Integer) As Collection
        Dim ar() As String
        Dim sql As String
        Dim newCollection As New Collection
        Dim dbR As BaseDataReader

        sql = "select pdmrelationship.*,p.name,p.EvvovoObjectId from pdmrelationship,pmaster p where soutypename='工作流'  and isroot = " _
        & correlativeObjectType & " and source='" & workflowInstanceId _
        & "' and souver=" & workflowInstanceVer & " and reltype=1 and target = p.id union select pdmrelationship.*,p.name,p.EvvovoObjectId from pdmrelationship,pdmdocmaster p where soutypename='工作流'  and isroot = " _
        & correlativeObjectType & " and source='" & workflowInstanceId _
        & "' and souver=" & workflowInstanceVer & " and reltype=2 and target = p.oid"

        dbR = New BaseDataReader(sql)
        Do While dbR.Read
            ' ReDim without Preserve makes a fresh eight-element array (indexes 0 to 7) on every
            ' row. Each collection entry therefore keeps its own values instead of all entries
            ' pointing at one shared array.
            ReDim ar(7)
            ar(0) = ((dbR("target")).ToString)
            ar(1) = ((dbR("tarver")).ToString)
            ar(2) = ((dbR("tartypename")).ToString)
            ar(3) = ((dbR("reltype")).ToString)
            ar(4) = ((dbR("StepInstanceId")).ToString)
            ar(5) = ((dbR("creator")).ToString)
            ar(6) = ((dbR("name")).ToString)
            ar(7) = ((dbR("EvvovoObjectId")).ToString)
            newCollection.Add(ar)
        Loop
        dbR.Close()
        Return newCollection
    End Function

    ''' <summary>
    ''' Returns the stored currentUser or "" when there is no row. A NULL column cannot convert to
    ''' String, so that case throws and also ends in the Catch that returns "".
    ''' </summary>
    Public Shared Function GetWorkFlowCurrentUser(ByVal workFlowId As String) As String

        Try
            Dim sql As String = "Select currentUser From workflowinstances Where  id= '" & workFlowId & "'"
            Dim dr As New BaseDataReader(sql)
            If dr.Read() Then
                GetWorkFlowCurrentUser = dr("currentuser")
            Else
                GetWorkFlowCurrentUser = ""
            End If
            dr.Close()

        Catch ex As Exception
            GetWorkFlowCurrentUser = ""
        End Try

    End Function

    ''' <summary>
    ''' Overwrites currentUser, which SaveWorkFlowInstance leaves empty at creation.
    ''' </summary>
    Public Shared Sub SetWorkFlowCurrentUser(ByVal workFlowId As String, ByVal currentUser As String)

        Dim sql As String = "UPDATE workflowinstances set currentUser='" & currentUser & "' Where  id= '" & workFlowId & "'"
        AccessDatabase.ExecuteNonQuery(sql)

    End Sub

    ''' <summary>
    ''' Keeps one signature per object, document type, workflow, step and version. Any existing
    ''' match is deleted first, then a new row is inserted with the current user and the current
    ''' time. An empty ver is treated as version 0, and non-numeric ver makes CInt throw.
    ''' </summary>
    Public Shared Sub Signature(ByVal objId As String, ByVal workFlowId As String, ByVal stepId As String, ByVal objTypeId As String, ByVal ver As String)
        Dim sql As String
        sql = "SELECT id FROM signature WHERE id = '" & objId & "' AND docType = '" & objTypeId & "' AND wfTplId = '" & workFlowId & "' AND wfStepId = '" & stepId & "' AND Version = " & CInt(IIf(ver = "", "0", ver)) & ""
        Dim dbR As New BaseDataReader(sql)
        If dbR.HasRows Then
            DeleteSignature(objId, workFlowId, stepId, objTypeId, ver)
        End If
        dbR.Close()
        sql = "insert into signature(id,doctype,wfTplId,wfStepId,signame,version,sigTime) values( '" & objId _
        & "','" & objTypeId & "','" & workFlowId & "','" & stepId _
        & "','" & GlobalDefine.Define.g_PdmSystem.CurUser _
        & "'," & CInt(IIf(ver = "", "0", ver)) _
        & ",'" & DelCommFunc.DatNow() & "')"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub

    ''' <summary>
    ''' Uses the same five-part key and empty-version-to-0 rule as Signature, so both address the
    ''' same row.
    ''' </summary>
    Public Shared Sub DeleteSignature(ByVal objId As String, ByVal workFlowId As String, ByVal stepId As String, ByVal objTypeId As String, ByVal ver As String)
        Dim sql As String
        sql = "Delete FROM signature WHERE id = '" & objId & "' AND docType = '" & objTypeId & "' AND wfTplId = '" & workFlowId & "' AND wfStepId = '" & stepId & "' AND Version = " & CInt(IIf(ver = "", "0", ver)) & ""
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub

    ''' <summary>
    ''' Removes an instance and what hangs off it, in this order: the instance row, its
    ''' relationships with isroot 0 and then 1 (source version "1", source type '工作流'), its text
    ''' postils, stored files whose key starts with the instance id, and finally a log entry. The
    ''' isroot 0 pass also resets workspace status through ClearRelationship.
    ''' </summary>
    Public Shared Sub DeleteWorkFlowInstance(ByVal wkfInsId As String)
        Try
            Dim wkfIns As New WorkFlowInstance
            wkfIns.DbSelect("where id='" & wkfInsId & "'")
            wkfIns.Delete()
            ClearRelationship(wkfInsId, "1", "工作流", 0)
            ClearRelationship(wkfInsId, "1", "工作流", 1)

            Dim objPostil As New TextPostil
            objPostil.DbDelete("where wkfins = '" & wkfInsId & "'")
            '删除预览文件
            Evvovo.FenmeNo.BRL.FileService.FileLoadFromDB.FileDelete(wkfInsId & "%", "9999", True)
            '删除签名文件
            Evvovo.FenmeNo.BRL.FileService.FileLoadFromDB.FileDelete(wkfInsId & "%", "8888", True)

            Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(wkfInsId, "", "工作流实例", Define.g_PdmSystem.CurUser, "删除流程实例", True, "")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Maps a NULL or 0 UntreadSel to mode 1 and returns any other stored value unchanged. If the
    ''' instance row is missing, the Integer default 0 is returned.
    ''' </summary>
    Public Shared Function GetWorkFlowUntreadMode(ByVal workFlowId As String) As Integer
        Dim sql As String = "SELECT Untreadsel FROM workflowinstances WHERE id='" & workFlowId & "'"
        Dim dr As New BaseDataReader(sql)
        If dr.Read Then
            If IsDBNull(dr("UntreadSel")) OrElse CInt(dr("UntreadSel")) = 0 Then
                GetWorkFlowUntreadMode = 1
            Else
                GetWorkFlowUntreadMode = dr("UntreadSel")
            End If
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' Lists the signatures on one object within one workflow, limited to step instances whose
    ''' state is '完成' and ordered by signing time. Each element is a nested Collection of step id,
    ''' signer and time, kept as raw reader values. Exceptions are swallowed, so a failure yields
    ''' the rows read so far or an empty collection.
    ''' </summary>
    Public Shared Function GetWorkFlowStepMarkedInfo(ByVal id As String, ByVal objTypeId As String, ByVal workFlowId As String) As Collection
        GetWorkFlowStepMarkedInfo = New Collection
        Dim sql As String
        Dim dr As BaseDataReader
        Dim newCollection As Collection
        Try
            sql = "SELECT wfstepid,signame,sigTime FROM signature a,stepinstances b  WHERE a.id = '" & id & "' AND a.docType = '" & objTypeId & "' and a.wfstepid = b.id and b.state = '完成' AND a.wfTplId = '" & workFlowId & "' order by sigtime"
            dr = New BaseDataReader(sql)
            If dr.HasRows Then
                While dr.Read()
                    newCollection = New Collection
                    newCollection.Add(dr("wfstepid"))
                    newCollection.Add(dr("signame"))
                    newCollection.Add(dr("sigTime"))
                    GetWorkFlowStepMarkedInfo.Add(newCollection)
                End While
            End If
            dr.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Same as the three-argument overload but covers every signed object of the workflow rather
    ''' than one object and type.
    ''' </summary>
    Public Shared Function GetWorkFlowStepMarkedInfo(ByVal workFlowId As String) As Collection
        GetWorkFlowStepMarkedInfo = New Collection
        Dim sql As String
        Dim dr As BaseDataReader
        Dim newCollection As Collection
        Try
            sql = "SELECT wfstepid,signame,sigTime FROM signature a,stepinstances b  WHERE  a.wfstepid = b.id and b.state = '完成' AND a.wfTplId = '" & workFlowId & "' order by sigtime"
            dr = New BaseDataReader(sql)
            If dr.HasRows Then
                While dr.Read()
                    newCollection = New Collection
                    newCollection.Add(dr("wfstepid"))
                    newCollection.Add(dr("signame"))
                    newCollection.Add(dr("sigTime"))
                    GetWorkFlowStepMarkedInfo.Add(newCollection)
                End While
            End If
            dr.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Lists every step instance of the workflow instance with status &gt;= 0 and left-joins its
    ''' signature. Rows without a signature still appear. Signer and time are shown only when the
    ''' step state is '完成' and are NULL otherwise. Each NULL is turned into "", and rows are ordered
    ''' by status and then signing time.
    ''' </summary>
    Public Shared Function GetWorkFlowSignatureInfo(ByVal id As String) As Collection
        GetWorkFlowSignatureInfo = New Collection
        Dim sql As String
        Dim dr As BaseDataReader
        Dim newCollection As Collection
        Try

            sql = " SELECT a.id,a.actor, iif(a.state='完成',b.signame,null)as signame, a.state, iif(a.state='完成',b.sigtime,null)as sigtime from stepinstances a  left join signature b  " _
            & "on a.id=b.wfstepid and a.workflowinstance = b.wftplid where workflowinstance='" & id _
            & "' and status >=0 order by status,sigtime"

            dr = New BaseDataReader(sql)
            If dr.HasRows Then
                While dr.Read()
                    newCollection = New Collection
                    newCollection.Add(IIf(IsDBNull(dr(0)), "", dr(0)))
                    newCollection.Add(IIf(IsDBNull(dr(1)), "", dr(1)))
                    newCollection.Add(IIf(IsDBNull(dr(2)), "", dr(2)))
                    newCollection.Add(IIf(IsDBNull(dr(3)), "", dr(3)))
                    newCollection.Add(IIf(IsDBNull(dr(4)), "", dr(4)))
                    GetWorkFlowSignatureInfo.Add(newCollection)
                End While
            End If
            dr.Close()
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns a loaded record set for the class key "wkf", "wkfIns" or "stpIns"; any other key
    ''' leaves the result Nothing. Only "wkf" rewrites its clause. The first occurrence of in('','
    ''' is found case-insensitively and the list after it becomes a contains match. Example: "where
    ''' name in('','abc')" becomes "where name like '%abc%'" (text after the 7-character marker,
    ''' minus the trailing two characters).
    ''' </summary>
    Public Shared Function ObjectFactory(ByVal clsId As String, ByVal whereClause As String) As BaseDataSet
        Dim objWorkFlows As WorkFlows
        Dim objWorkFlowInstance As WorkFlowInstance
        Dim objStepInstance As StepInstance
        Dim likeSql As String
        Dim containsSql As String
        Dim location As Integer
        Select Case clsId
            Case "wkf"
                objWorkFlows = New WorkFlows
                If whereClause = "" Then
                    containsSql = ""
                Else
                    location = InStr(1, whereClause, "in('','", CompareMethod.Text)
                    If location = 0 Then
                        containsSql = whereClause
                    Else
                        containsSql = Left(whereClause, location - 1)
                        likeSql = Mid(whereClause, location + 7)
                        likeSql = Left(likeSql, Len(likeSql) - 2)
                        containsSql = containsSql & "like '%" & likeSql & "%'"
                    End If
                End If
                ' A clause containing "select" anywhere is treated as a complete statement;
                ' anything else is passed as a WHERE fragment.
                If InStr(LCase(containsSql), "select") > 0 Then
                    objWorkFlows.DbSelectFullSql(containsSql)
                Else
                    objWorkFlows.DbSelect(containsSql)
                End If
                ObjectFactory = objWorkFlows

            Case "wkfIns"
                objWorkFlowInstance = New WorkFlowInstance
                objWorkFlowInstance.DbSelect(whereClause)
                ObjectFactory = objWorkFlowInstance
            Case "stpIns"
                objStepInstance = New StepInstance
                objStepInstance.DbSelect(whereClause)
                ObjectFactory = objStepInstance

        End Select
    End Function

    ''' <summary>
    ''' Returns True when any instance has been created from this template, whatever its state.
    ''' </summary>
    Public Shared Function IsExistWorkFlowInstance(ByVal workFlowId As String) As Boolean
        Dim sql As String = "SELECT * FROM workflowinstances where workflow='" & workFlowId & "'"
        Dim dr As New BaseDataReader(sql)
        If dr.HasRows Then
            IsExistWorkFlowInstance = True
        Else
            IsExistWorkFlowInstance = False
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' Like IsExistWorkFlowInstance but counts only instances whose state is not '完成'.
    ''' </summary>
    Public Shared Function IsExistRunningWorkFlowInstance(ByVal workFlowId As String) As Boolean
        Dim sql As String = "SELECT * FROM workflowinstances where workflow='" & workFlowId & "'" & "and state <> '完成'"
        Dim dr As New BaseDataReader(sql)
        If dr.HasRows Then
            IsExistRunningWorkFlowInstance = True
        Else
            IsExistRunningWorkFlowInstance = False
        End If
        dr.Close()
    End Function


    ''' <summary>
    ''' Looks up the workflow a versioned object is attached to, using the relationship row with
    ''' isroot 0. If several match, the Source of the current (first) row is returned; with none, ""
    ''' is returned.
    ''' </summary>
    Public Shared Function GetWorkFlowId(ByVal clsName As String, ByVal objId As String, ByVal objVer As Integer) As String
        GetWorkFlowId = ""
        Dim rsRel As New PdmRelationShip
        rsRel.DbSelect("where soutypename = '工作流' and target = '" & objId & "' and tarver = " & objVer & " and tartypename = '" & clsName & "' and isroot = 0")
        If rsRel.RecordCount > 0 Then
            GetWorkFlowId = rsRel.Source
        End If
    End Function

    Public Shared Function GetAuthorizeUser(ByVal currentUser As String) As String
        GetAuthorizeUser = ""
        Dim rsAuth As New Authorize
        rsAuth.DbSelect("where author='" & currentUser & "'")
        If rsAuth.RecordCount > 0 Then
            GetAuthorizeUser = Mid(rsAuth.Authorized, InStr(rsAuth.Authorized, "@psn@", CompareMethod.Binary) + 5)
        End If
    End Function

    ''' <summary>
    ''' Deletes only the current row of the selection, the first one, and then writes the change
    ''' back.
    ''' </summary>
    Public Shared Sub DeleteAuthorize(ByVal currentUser As String)
        Try
            Dim rsAuth As New Authorize
            rsAuth.DbSelect("where author='" & currentUser & "'")
            If rsAuth.RecordCount > 0 Then
                rsAuth.DeleteCurrentDataRow()
                rsAuth.Update()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Shared Sub SetAuthorizeUser(ByVal currentUser As String, ByVal authorizeUser As String)
        Try
            Dim rsAuth As New Authorize
            rsAuth.DbSelect("where author='" & currentUser & "'")
            If rsAuth.RecordCount > 0 Then
                rsAuth.Authorized = "@psn@" & authorizeUser
            Else
                rsAuth.AddNew()
                rsAuth.Author = currentUser
                rsAuth.Authorized = "@psn@" & authorizeUser
            End If
            rsAuth.Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the actor of one step instance; WorkFlowStepIsMultiPsn later inspects this value.
    ''' </summary>
    Public Shared Sub UpdateStepInstanceActor(ByVal stepId As String, ByVal actor As String)
        Dim sql As String
        sql = "update stepinstances set " _
        & "actor='" & actor _
        & "' where id='" & stepId & " '"
        AccessDatabase.ExecuteNonQuery(sql)
    End Sub


    Public Shared Function WorkFlowStepIsMultiPsn(ByVal stepId As String) As Boolean
        Dim sql As String
        Dim actor As String
        Dim sActor As String
        sql = "select actor from stepinstances where id = '" & stepId & "'"
        actor = AccessDatabase.ExecuteScalar(sql).ToString

        sActor = Mid(actor, 2, 3)

        Select Case sActor
            Case "psn"
                WorkFlowStepIsMultiPsn = False
            Case "org"
                WorkFlowStepIsMultiPsn = True
            Case "rol"
                WorkFlowStepIsMultiPsn = True
            Case Else
                WorkFlowStepIsMultiPsn = False
        End Select
    End Function

    ''' <summary>
    ''' Shorthand for the full overload, with an empty step instance id and creator.
    ''' </summary>
    Public Shared Sub NewPdmRelationShip(ByVal source As String, ByVal sourceVer As Integer, ByVal sourceTypeName As String, ByVal target As String, ByVal targetVer As Integer, ByVal targetTypeName As String, ByVal relationType As Integer, ByVal isRoot As Integer)
        Try
            NewPdmRelationShip(source, sourceVer, sourceTypeName, target, targetVer, targetTypeName, relationType, isRoot, "", "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Selecting with the always-false WHERE 1=2 loads the table shape with no rows. AddNew can
    ''' then build a row that Update inserts.
    ''' </summary>
    Public Shared Sub NewPdmRelationShip(ByVal source As String, ByVal sourceVer As Integer, ByVal sourceTypeName As String, ByVal target As String, ByVal targetVer As Integer, ByVal targetTypeName As String, ByVal relationType As Integer, ByVal isRoot As Integer, ByVal stepInstanceId As String, ByVal creator As String)
        Try
            Dim rsRel As New PdmRelationShip
            rsRel.DbSelect("WHERE 1=2")
            rsRel.AddNew()
            rsRel.Source = source
            rsRel.SourceVer = sourceVer
            rsRel.SourceTypeName = sourceTypeName
            rsRel.Target = target
            rsRel.TargetVer = targetVer
            rsRel.TargetTypeName = targetTypeName
            rsRel.RelationType = relationType
            rsRel.IsRoot = isRoot
            rsRel.StepInstanceId = stepInstanceId
            rsRel.Creator = creator
            rsRel.Update()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Clears relationships without limiting them to a step instance, by passing "" to the
    ''' five-argument overload.
    ''' </summary>
    Public Shared Function ClearRelationship(ByVal source As String, ByVal souVer As String, ByVal souTypeName As String, ByVal relationshipType As Integer) As Boolean
        ClearRelationship(source, souVer, souTypeName, "", relationshipType)
    End Function

    ''' <summary>
    ''' relationshipType is compared with the isroot column. For 0, workspace items linked by these
    ''' relationships are first set to status 2: '零件' entries through reltype 1 links and all other
    ''' types through reltype 2 links. That update does not filter on isroot. A non-empty
    ''' stepInstanceId narrows every statement to that step. Any exception returns False.
    ''' </summary>
    Public Shared Function ClearRelationship(ByVal source As String, ByVal souVer As String, ByVal souTypeName As String, ByVal stepInstanceId As String, ByVal relationshipType As Integer) As Boolean

        Try
            Dim sql As String
            If relationshipType = 0 Then
                If stepInstanceId = "" Then
                    sql = "UPDATE pdmworkspace Set status = 2 WHERE (type='零件') and (oid in (select target from pdmrelationship where source='" & source & "' and souver=" & Val(souVer) & " and soutypename='" & souTypeName & "' and  reltype=1))"
                Else
                    sql = "UPDATE pdmworkspace Set status = 2 WHERE (type='零件') and (oid in (select target from pdmrelationship where source='" & source & "' and souver=" & Val(souVer) & " and soutypename='" & souTypeName & "' and stepinstanceid = '" & stepInstanceId & "' and  reltype=1))"
                End If
                AccessDatabase.ExecuteNonQuery(sql)

                If stepInstanceId = "" Then
                    sql = "UPDATE pdmworkspace Set status = 2 WHERE (type<>'零件') and (oid in (select target from pdmrelationship where source='" & source & "' and souver=" & Val(souVer) & " and soutypename='" & souTypeName & "' and reltype=2))"
                Else
                    sql = "UPDATE pdmworkspace Set status = 2 WHERE (type<>'零件') and (oid in (select target from pdmrelationship where source='" & source & "' and souver=" & Val(souVer) & " and soutypename='" & souTypeName & "' and stepinstanceid = '" & stepInstanceId & "' and reltype=2))"
                End If
                AccessDatabase.ExecuteNonQuery(sql)
            End If

            If stepInstanceId = "" Then
                sql = "delete from pdmrelationship where source='" & source & "' and souver=" & CInt(souVer) & " and soutypename='" & souTypeName & "' and isroot = " & relationshipType
            Else
                sql = "delete from pdmrelationship where source='" & source & "' and souver=" & CInt(souVer) & " and soutypename='" & souTypeName & "' and stepinstanceid = '" & stepInstanceId & "' and isroot = " & relationshipType
            End If

            AccessDatabase.ExecuteNonQuery(sql)

            Return True

        Catch ex As Exception
            Return False
        End Try



    End Function

    ''' <summary>
    ''' Walks the template from its entry step, whose id is the workflow id plus ".Entry". The
    ''' result is the reachable steps in depth-first order, stopping where a Success step is met.
    ''' </summary>
    Public Shared Function GetWorkFlowStepList(ByVal workFlowId As String) As List(Of String)
        Dim entry As String = workFlowId & ".Entry"
        Dim stepCollection As New List(Of String)
        GetWorkFlowFollowStep(entry, stepCollection)
        Return stepCollection
    End Function


    ''' <summary>
    ''' Returns the trimmed instance name, or "" when no row is found or the query fails.
    ''' </summary>
    Public Shared Function GetWorkFlowInstanceName(ByVal workFlowInstanceId As String) As String
        Try
            Dim sql As String = "select name from workflowinstances where id='" & workFlowInstanceId & "'"
            Dim objName As Object = AccessDatabase.ExecuteScalar(sql)
            If objName Is Nothing Then
                GetWorkFlowInstanceName = ""
                Exit Function
            Else
                GetWorkFlowInstanceName = Trim(objName)
            End If
        Catch ex As Exception
            GetWorkFlowInstanceName = ""
        End Try
    End Function

    ''' <summary>
    ''' Recursive depth-first walk over template edges with result=1, appending each new follower to
    ''' the shared list passed ByRef. A follower already in the list is not added again, but the
    ''' walk still descends into it. Example: Entry → A → B → "wf.Success" yields [A, B].
    ''' </summary>
    Public Shared Sub GetWorkFlowFollowStep(ByVal stepId As String, ByRef followStepCollection As List(Of String))
        Dim rsConn As New StepConnection
        Dim bFind As Boolean
        bFind = False
        rsConn.DbSelect("where step ='" & stepId & "' and result = 1")
        While (Not rsConn.EOF)
            bFind = False
            ' A follower whose id contains "Success" after its first character ends this level's
            ' loop entirely, so the remaining edges of this step are not visited.
            If rsConn.StepFollowing.IndexOf("Success") > 0 Then
                Exit Sub
            End If

            For i As Integer = 0 To followStepCollection.Count - 1
                If followStepCollection(i) = rsConn.StepFollowing Then
                    bFind = True
                End If
            Next
            If Not bFind Then
                followStepCollection.Add(rsConn.StepFollowing)
            End If
            Call GetWorkFlowFollowStep(rsConn.StepFollowing, followStepCollection)
            rsConn.MoveNext()
        End While
        rsConn.MoveFirst()
    End Sub

    ''' <summary>
    ''' Returns the template step id and the workflow instance id joined by "@@", so callers split
    ''' on that separator. When the step instance is missing, the result is Nothing.
    ''' </summary>
    Public Shared Function GetTemplateStep(ByVal stepID As String) As String
        Dim sql As String = "select step,workFlowInstance from StepInstances where id='" & stepID & "' "
        Dim dbR As New BaseDataReader(sql)
        If dbR.Read Then
            GetTemplateStep = Trim(dbR("step").ToString) & "@@" & Trim(dbR("workFlowInstance").ToString)
        End If
        dbR.Close()
    End Function
    ''' <summary>
    ''' The inverse of GetTemplateStep: it finds the step instance created from a template step
    ''' within one workflow instance. With no match the result is Nothing.
    ''' </summary>
    Public Shared Function GetInstanceStep(ByVal stepID As String, ByVal stepInstance As String) As String
        Dim sql As String
        sql = "select id from StepInstances where step ='" & stepID & "' and workFlowInstance='" & stepInstance & "'"
        Dim dbR As New BaseDataReader(sql)
        If dbR.Read Then
            GetInstanceStep = Trim(dbR("id").ToString)
        End If
        dbR.Close()
    End Function
    ''' <summary>
    ''' The argument is matched against the workflow column. The function returns that workflow's
    ''' template steps ordered by xloc, leaving out the Entry, Failure and Success markers.
    ''' </summary>
    Public Shared Function GetAllStep(ByVal stepID As String) As List(Of String)
        Dim sql As String
        GetAllStep = New List(Of String)
        sql = "select * from steps where shortid<>'Entry' and shortid<>'Failure'and shortid<>'Success' and workflow='" & stepID & "' order by xloc"
        Dim dbR As New BaseDataReader(sql)
        If dbR.HasRows Then
            Do While dbR.Read
                GetAllStep.Add(Trim(dbR("id").ToString))
            Loop
        End If
        dbR.Close()

    End Function

    ''' <summary>
    ''' Returns every follower of every step that leads into stepID, which includes stepID itself. A
    ''' follower shared by two such parents appears once per edge.
    ''' </summary>
    Public Shared Function GetSameLevelAllStep(ByVal stepID As String) As Collection
        Dim sql As String
        GetSameLevelAllStep = New Collection
        sql = "select * from StepConnections where  step in (select step from dbo.StepConnections where stepFollowing='" & stepID & "')"
        Dim dbR As New BaseDataReader(sql)
        If dbR.HasRows Then
            Do While dbR.Read
                GetSameLevelAllStep.Add(Trim(dbR("stepFollowing").ToString))
            Loop
        End If
        dbR.Close()

    End Function

End Class

' Integration tests that drive the workflow engine against the shared PDM database. NewInstance
' builds a throwaway workflow under a random id, saves one step instance per step, wires the
' step-instance connections and starts the instance. The routing tests then sign steps through
' Sign and read the resulting states back with raw SQL. The remaining tests check that apostrophes
' in names, remarks and message text reach the database intact, and that an instance can be found
' by its object and version.
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.InterFace

''' <summary>
''' The workflow engine on the seeded PDM.mdb: template Entry → S1 → S2 → Success on success routes, S2 → S1 and
''' S1 → Failure on return/failure routes; step instances made by StepInstance.InstanceFrom and SaveStepInstance.
''' </summary>
<Collection("PDM.mdb")>
Public Class WorkflowTests

    ''' <summary>
    ''' Each test runs on a new class instance, so the global system is set up again before every
    ''' test, with user sa as the acting user.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
    End Sub

    ''' <summary>
    ''' The eight hex characters from a new Guid give each call its own workflow name, so tests
    ''' sharing the database do not collide on ids.
    ''' </summary>
    Private Shared Function NewInstance() As WorkFlowInstance
        Dim wkf As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Each entry is "shortId,location,process", and the step id becomes workflow.shortId.
        For Each s As String In {"Entry,0,0", "S1,-1,1", "S2,-1,1", "Success,1,0", "Failure,2,0"}
            Dim p() As String = s.Split(","c)
            AccessDatabase.ExecuteNonQuery($"INSERT INTO Steps (id,workflow,shortId,location,process,argument,actor,description,EstCostTime,routerOnEntry,routerOnSuccess,routerOnFailure,attr,loopFlag,name,status,remark,securityLevel,PopeDom,MaxBranch) VALUES ('{wkf}.{p(0)}','{wkf}','{p(0)}',{p(1)},{p(2)},'','@psn@sa','',0,0,0,0,0,0,'{p(0)}',0,'',0,0,0)")
        Next
        ' The instance id is the workflow name plus "/1", which is the prefix of every step
        ' instance id and connection endpoint built below.
        AccessDatabase.ExecuteNonQuery($"INSERT INTO WorkflowInstances (id,workflow,objProcessing,requester,actor,startTime,name,status,securityLevel,state) VALUES ('{wkf}/1','{wkf}','@drawing@',' ','@psn@sa','2024-01-01','x',0,0,'已初始化')")
        Dim wkfIns As New WorkFlowInstance
        wkfIns.DbSelect($"WHERE id='{wkf}/1'")
        Dim steps As New Steps
        steps.DbSelect($"WHERE workflow='{wkf}'")
        Dim stepIns As New StepInstance
        ' The impossible condition returns an empty recordset, so AddNew can append rows without
        ' loading any existing ones.
        stepIns.DbSelect("WHERE 1=2")
        While Not steps.EOF
            stepIns.AddNew()
            stepIns.InstanceFrom(wkfIns, steps, "", "", "", True, -1, 0)
            stepIns.SetDefaultValue()
            ' Step instances are saved before the connections are inserted because each connection
            ' names instance ids of the form wkf/1/shortId.
            WorkFlowCommFunc.SaveStepInstance(stepIns, wkfIns.ObjProcessing)
            steps.MoveNext()
        End While
        ' Each entry is "from,kind,to": kind 1 gives the success routes and kind 2 the return and
        ' failure routes.
        For Each c As String In {"Entry,1,S1", "S1,1,S2", "S2,1,Success", "S2,2,S1", "S1,2,Failure"}
            Dim p() As String = c.Split(","c)
            AccessDatabase.ExecuteNonQuery($"INSERT INTO StepInstanceConnections VALUES ('{wkf}/1/{p(0)}',{p(1)},'{wkf}/1/{p(2)}',0,4)")
        Next
        ' Starting the instance has to come last, once the steps and routes exist; the first test
        ' expects it to complete Entry and ready S1.
        CType(wkfIns, IStateable).TransformState("开始")
        Return wkfIns
    End Function

    Private Shared Function State(ByVal id As String) As String
        Return AccessDatabase.ExecuteScalar($"SELECT state FROM StepInstances WHERE id='{id}'").ToString()
    End Function

    ''' <summary>
    ''' Loads the step instance fresh by its full id (instance id + "/" + shortId), so the
    ''' transition acts on the stored state rather than on a cached object.
    ''' </summary>
    Private Shared Sub Sign(ByVal wkfIns As WorkFlowInstance, ByVal stepShortId As String, ByVal msg As String)
        Dim stepIns As New StepInstance
        stepIns.DbSelect($"WHERE id='{wkfIns.Id}/{stepShortId}'")
        CType(stepIns, IStateable).TransformState(msg)
    End Sub

    <Fact>
    Public Sub StartingRunsTheEntryStepReadiesTheFirstStepAndRecordsHistory()
        Dim wkfIns As WorkFlowInstance = NewInstance()
        Assert.Equal("运行", AccessDatabase.ExecuteScalar($"SELECT state FROM WorkflowInstances WHERE id='{wkfIns.Id}'"))
        Assert.Equal("完成", State(wkfIns.Id & "/Entry"))
        Assert.Equal("就绪", State(wkfIns.Id & "/S1"))
        Assert.Equal("已初始化", State(wkfIns.Id & "/S2"))
        ' The ordered subquery joins Entry's state history rows oldest first, so the expected
        ' string is 就绪, then 运行, then 完成.
        Assert.Equal("就绪运行完成", AccessDatabase.ExecuteScalar($"SELECT group_concat(state,'') FROM (SELECT state FROM StateableStates WHERE stateable='@stpIns@{wkfIns.Id}/Entry' ORDER BY time)"))
    End Sub

    <Fact>
    Public Sub SigningRoutesToTheNextStepAndTheSuccessStepEndsTheInstance()
        Dim wkfIns As WorkFlowInstance = NewInstance()
        Sign(wkfIns, "S1", "完成")
        Assert.Equal("就绪", State(wkfIns.Id & "/S2"))
        ' b_SuccessWkfIns is shared and survives across tests, so it is cleared first to show that
        ' this sign sets it.
        WfMgr.b_SuccessWkfIns = False
        Sign(wkfIns, "S2", "完成")
        Assert.True(WfMgr.b_SuccessWkfIns)
        Assert.Equal("完成", State(wkfIns.Id & "/Success"))
        Assert.Equal("完成", AccessDatabase.ExecuteScalar($"SELECT state FROM WorkflowInstances WHERE id='{wkfIns.Id}'"))
    End Sub

    <Fact>
    Public Sub ReturningRoutesBackToTheEarlierStep()
        Dim wkfIns As WorkFlowInstance = NewInstance()
        Sign(wkfIns, "S1", "完成")
        ' The step-back record from S1 to S2 is written before S2 is signed with 取消, and the
        ' asserts then expect S1 to be ready again.
        WorkFlowCommFunc.UpdateStepInstanceStepBack(wkfIns.Id & "/S1", wkfIns.Id & "/S2", "取消")
        Sign(wkfIns, "S2", "取消")
        Assert.Equal("取消", State(wkfIns.Id & "/S2"))
        Assert.Equal("就绪", State(wkfIns.Id & "/S1"))
    End Sub

    <Fact>
    Public Sub FailureRouteRunsTheFailureStepAndEndsTheInstanceWithoutSuccess()
        Dim wkfIns As WorkFlowInstance = NewInstance()
        WfMgr.b_SuccessWkfIns = False
        ' Signing S1 with 取消 follows the kind 2 route from S1 to Failure.
        Sign(wkfIns, "S1", "取消")
        Assert.Equal("完成", State(wkfIns.Id & "/Failure"))
        Assert.False(WfMgr.b_SuccessWkfIns)
        Assert.NotEqual("运行", AccessDatabase.ExecuteScalar($"SELECT state FROM WorkflowInstances WHERE id='{wkfIns.Id}'"))
    End Sub

    <Fact>
    Public Sub TransitionWithoutAStateTransformRowIsRefused()
        Dim wkfIns As WorkFlowInstance = NewInstance()
        ' S2 is still 已初始化, and the transform is expected to throw without changing the stored
        ' state.
        Assert.ThrowsAny(Of Exception)(Sub() wkfIns.StepInsStateTransform(wkfIns.Id & "/S2", "完成"))
        Assert.Equal("已初始化", State(wkfIns.Id & "/S2"))
    End Sub

    <Fact>
    Public Sub AnInstanceNameAndRemarkWithAnApostropheAreSaved()
        Dim ins As New WorkFlowInstance
        ins.DbSelect("WHERE 1=2")
        ins.AddNew()
        ins.Id = "T" & Guid.NewGuid().ToString("N").Substring(0, 8) & "/1"
        ins.Workflow = "T" : ins.ObjProcessing = "@drawing@" : ins.Status = "0" : ins.State = "已初始化"
        ins.StartTime = Now : ins.EstEndTime = Now : ins.EstCostTime = 0 : ins.SecurityLevel = 0
        ' The apostrophes would end an SQL string literal if they were put into a statement
        ' unescaped, so the stored values are compared after the save.
        ins.Name = "O'Neil" : ins.Remark = "O'Neil's"
        WorkFlowCommFunc.SaveWorkFlowInstance(ins, 0)
        ' Joining the columns with '|' lets one scalar query check both columns.
        Assert.Equal("O'Neil|O'Neil's", AccessDatabase.ExecuteScalar($"SELECT name || '|' || remark FROM WorkflowInstances WHERE id='{ins.Id}'"))
    End Sub

    <Fact>
    Public Sub AMessageContentWithAnApostropheIsSaved()
        Dim id As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        WorkFlowCommFunc.SaveWorkFlowMsgCustom("1", id, "0", "1", "@psn@sa", "O'Neil")
        Assert.Equal("O'Neil", AccessDatabase.ExecuteScalar($"SELECT msgContent FROM FenmeNoMsgCustom WHERE msgId='{id}'"))
    End Sub

    <Fact>
    Public Sub AnObjectsOwnInstanceIsFoundByItsIdAndVersion()
        Dim oid As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The id pairs the object id with "<ver>1", and objProcessing carries the "@drawing@"
        ' prefix that GetWkfIns is given as "drawing".
        AccessDatabase.ExecuteNonQuery($"INSERT INTO WorkflowInstances (id,workflow,objProcessing,requester,actor,startTime,name,status,securityLevel,state) VALUES ('{oid}<ver>1','T','@drawing@{oid}',' ','@psn@sa','2024-01-01','x',0,0,'运行')")
        Assert.Equal(oid & "<ver>1", WfMgr.GetWkfIns("drawing", oid, 1))
    End Sub

    <Fact>
    Public Sub AStepNameDescriptionAndRemarkWithAnApostropheAreSaved()
        Dim wkfIns As WorkFlowInstance = NewInstance()
        Dim steps As New Steps
        steps.DbSelect($"WHERE id='{wkfIns.Workflow}.S1'")
        Dim stepIns As New StepInstance
        stepIns.DbSelect("WHERE 1=2")
        stepIns.AddNew()
        stepIns.InstanceFrom(wkfIns, steps, "O'Neil", "", "O'Neil's", True, 0, 0)
        ' Adding "b" keeps this row apart from the S1 instance that NewInstance has already saved.
        stepIns.Id &= "b" : stepIns.Remark = "O'Neil's"
        stepIns.SetDefaultValue()
        WorkFlowCommFunc.SaveStepInstance(stepIns, wkfIns.ObjProcessing)
        Assert.Equal("O'Neil|O'Neil's|O'Neil's", AccessDatabase.ExecuteScalar($"SELECT name || '|' || description || '|' || remark FROM StepInstances WHERE id='{stepIns.Id}'"))
    End Sub
End Class

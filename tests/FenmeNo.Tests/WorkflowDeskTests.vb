' Drives the workflow forms against the shared PDM.mdb database: NewInstance writes a five-step
' template and one instance straight into the tables, then pushes it past its first step, and each
' test opens the approval desk, designer, annotation or submission form on that data. Any modal
' dialog raised during an action is answered by a WinForms timer that polls Application.OpenForms
' every 200 ms, so no test waits for input. Every template gets a random id, so tests sharing the
' database do not collide. Results are checked afterwards by querying StepInstances,
' WorkflowInstances and related tables.
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.UIL.WorkFlow

''' <summary>
''' UIL.WorkFlow 的流程界面在种子 PDM.mdb 上：设计器保存模板、提交审批、审批台三种方式、签字、退回（FrmWorkFlowChooseDest）、
''' 转给（FrmSendPackTo）、文本批注。模板 Entry → S1 → S2 → Success，S2 退回 S1，步骤负责人 sa；弹框由定时器回答。
''' </summary>
<Collection("PDM.mdb")>
Public Class WorkflowDeskTests

    ''' <summary>
    ''' Runs before every test and resets the global system to user sa. A test may switch CurUser
    ''' (the forwarding test moves to u2), so without this reset the next test would start as the
    ''' wrong user.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitPerson()
    End Sub

    ''' <summary>
    ''' Returns the instance id "{wkf}/1". For example, wkf "D1a2b3c4d" gives template steps
    ''' "D1a2b3c4d.S1" and step instances "D1a2b3c4d/1/S1". untreadSel is stored as the instance's
    ''' UntreadSel column.
    ''' </summary>
    Friend Shared Function NewInstance(ByVal untreadSel As Integer) As String
        Dim wkf As String = "D" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Each entry is "shortId,location,process" for the Steps row. All five steps get actor
        ' @psn@sa, so the current user sa owns every step.
        For Each s As String In {"Entry,0,0", "S1,-1,1", "S2,-1,1", "Success,1,0", "Failure,2,0"}
            Dim p() As String = s.Split(","c)
            AccessDatabase.ExecuteNonQuery($"INSERT INTO Steps (id,workflow,shortId,location,process,argument,actor,description,EstCostTime,routerOnEntry,routerOnSuccess,routerOnFailure,attr,loopFlag,name,status,remark,securityLevel,PopeDom,MaxBranch) VALUES ('{wkf}.{p(0)}','{wkf}','{p(0)}',{p(1)},{p(2)},'','@psn@sa','',0,0,0,0,0,0,'{p(0)}',0,'',0,0,0)")
        Next
        ' Each entry is "from,result,to". Result 1 builds the path Entry → S1 → S2 → Success, and
        ' result 2 routes S2 back to S1 and S1 to Failure. Every row carries InWhichOrBranch 4.
        For Each c As String In {"Entry,1,S1", "S1,1,S2", "S2,1,Success", "S2,2,S1", "S1,2,Failure"}
            Dim p() As String = c.Split(","c)
            AccessDatabase.ExecuteNonQuery($"INSERT INTO StepConnections (step,result,stepFollowing,loopFlag,InWhichOrBranch) VALUES ('{wkf}.{p(0)}',{p(1)},'{wkf}.{p(2)}',0,4)")
        Next
        ' The instance row is inserted directly. It is then read back through WorkFlowInstance so
        ' that InstanceFrom receives a business object rather than raw columns.
        AccessDatabase.ExecuteNonQuery($"INSERT INTO WorkflowInstances (id,workflow,objProcessing,requester,actor,startTime,name,status,securityLevel,state,UntreadSel) VALUES ('{wkf}/1','{wkf}','@drawing@',' ','@psn@sa','2024-01-01','x',0,0,'已初始化',{untreadSel})")
        Dim wkfIns As New WorkFlowInstance
        wkfIns.DbSelect($"WHERE id='{wkf}/1'")
        Dim steps As New Steps
        steps.DbSelect($"WHERE workflow='{wkf}'")
        Dim stepIns As New StepInstance
        ' The condition matches no rows, so this opens an empty recordset that AddNew can append
        ' to.
        stepIns.DbSelect("WHERE 1=2")
        While Not steps.EOF
            stepIns.AddNew()
            ' Each template step is turned into a step instance of wkfIns and saved on its own
            ' before the cursor moves to the next step.
            stepIns.InstanceFrom(wkfIns, steps, "", "", "", True, -1, 0)
            stepIns.SetDefaultValue()
            WorkFlowCommFunc.SaveStepInstance(stepIns, wkfIns.ObjProcessing)
            steps.MoveNext()
        End While
        Dim conns As New StepConnection
        conns.dbSelectBelongingTo(wkf, "dbSelectAll")
        While Not conns.EOF
            ' The Substring cuts the "{wkf}." prefix from the template step id, so "D1a2b3c4d.S2"
            ' becomes "S2" and the row key becomes "D1a2b3c4d/1/S2". As a result, the instance
            ' connections mirror the template connections one for one.
            AccessDatabase.ExecuteNonQuery($"INSERT INTO StepInstanceConnections VALUES ('{wkf}/1/{conns.WorkFlowStep.Substring(wkf.Length + 1)}',{CInt(conns.Result)},'{wkf}/1/{conns.StepFollowing.Substring(wkf.Length + 1)}',0,4)")
            conns.MoveNext()
        End While
        ' 提交后推动第一步（FrmFolderManage 提交审批之后所做）
        WorkFlowEditor.DoFirstStep(wkf & "/1")
        ' DoFirstStep has already run at this point. As the first test asserts, S1 is then
        ' complete and S2 is waiting for sa.
        Return wkf & "/1"
    End Function

    ''' <summary>
    ''' Reads the state column of one step instance, where id has the form "{wkf}/1/S2".
    ''' </summary>
    Friend Shared Function State(ByVal id As String) As String
        Return AccessDatabase.ExecuteScalar($"SELECT state FROM StepInstances WHERE id='{id}'").ToString()
    End Function

    ''' <summary>
    ''' Looks up a property, public or not, by name. Controls are read through properties here
    ''' because the tests reach form controls such as TreeListWkf this way. A missing name fails
    ''' with a null reference.
    ''' </summary>
    Friend Shared Function Member(ByVal form As Object, ByVal name As String) As Object
        Return form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form, Nothing)
    End Function

    ''' <summary>
    ''' 在审批台选中步骤 stepId 的节点并点菜单 menu。
    ''' </summary>
    Friend Shared Function Click(ByVal desk As Form, ByVal stepId As String, ByVal menu As String) As List(Of String)
        ' The work runs inside Answering so that dialogs raised by the menu handler are answered.
        ' Only top-level nodes are searched, and column 1 holds the step instance id. The Assert
        ' stops the test before the click if no node matched, so the menu never acts on whatever
        ' node already had focus.
        Return Answering(Sub()
                             desk.Show()
                             Dim tree As TreeList = CType(Member(desk, "TreeListWkf"), TreeList)
                             For Each node As Nodes.TreeListNode In tree.Nodes
                                 If CStr(node.Item(1)) = stepId Then tree.FocusedNode = node
                             Next
                             Assert.Equal(stepId, CStr(tree.FocusedNode.Item(1)))
                             CType(Member(desk, menu), ToolStripMenuItem).PerformClick()
                         End Sub)
    End Function

    ''' <summary>
    ''' 运行 action；其间弹出的确认框答"是"，步骤选择框点确定，转给框选第一人确定。返回答过的框。
    ''' </summary>
    Friend Shared Function Answering(ByVal action As Action) As List(Of String)
        ' The timer ticks through the message loop on the UI thread. Ticks therefore happen only
        ' while action is pumping messages, for example inside a modal dialog. If action opens no
        ' dialog, the returned list is empty.
        Dim boxes As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' The message box form is matched by its type name. Its
                                       ' text is read from the non-public field msgbox_text, and
                                       ' setting DialogResult to Yes closes the modal dialog.
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           boxes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                                           f.DialogResult = DialogResult.Yes
                                           ' Only one dialog is handled per tick, and the loop is
                                           ' left before the closing form changes OpenForms.
                                           Exit For
                                       ElseIf TypeOf f Is FrmWorkFlowChooseDest OrElse TypeOf f Is FrmSendPackTo Then
                                           boxes.Add(f.Name)
                                           ' Find searches nested controls. When the form has no
                                           ' cmbPsn, the loop simply does nothing, so the chooser
                                           ' form gets only its OK click.
                                           For Each psn As ComboBox In f.Controls.Find("cmbPsn", True)
                                               psn.SelectedIndex = 0
                                           Next
                                           ' Both chooser forms must contain a btnOk, otherwise
                                           ' indexing the empty result throws inside the tick.
                                           CType(f.Controls.Find("btnOk", True)(0), Button).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' The timer is disposed in Finally, so it cannot tick into a later test even if action
        ' throws.
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        ' Holds message box texts and chooser form names, in the order they were answered.
        Return boxes
    End Function

    <Fact>
    Public Sub TheDeskListsMyStepAndSigningTheLastStepEndsTheInstance()
        ' 提交时 DoFirstStep 已签过第一步 S1，S2 在当前任务中
        Dim wkfIns As String = NewInstance(5)
        ' NewInstance has already signed S1, so S2 is the only open step for sa.
        Assert.Equal("完成", State(wkfIns & "/S1"))
        Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
            Click(desk, wkfIns & "/S2", "ToolStripMenuItemMark")
            Dim tree As TreeList = CType(Member(desk, "TreeListWkf"), TreeList)
            ' After signing, the desk no longer lists S2.
            Assert.DoesNotContain(tree.Nodes.Cast(Of Nodes.TreeListNode)(), Function(n) CStr(n.Item(1)) = wkfIns & "/S2")
        End Using
        Assert.Equal("完成", State(wkfIns & "/S2"))
        ' Signing S2 also completes the Success step and the whole instance, with no extra user
        ' action.
        Assert.Equal("完成", State(wkfIns & "/Success"))
        Assert.Equal("完成", AccessDatabase.ExecuteScalar($"SELECT state FROM WorkflowInstances WHERE id='{wkfIns}'"))
    End Sub

    <Fact>
    Public Sub CancellingTheNextStepChoiceLeavesTheInstanceFreeForOtherActors()
        ' S2 之后有两条成功连线（Success、Failure），签字时弹出后续步骤选择框；在框里取消
        Dim wkfIns As String = NewInstance(5)
        ' A second result-1 connection from S2 gives two possible successors (Success and
        ' Failure). Signing S2 therefore opens the successor choice form.
        AccessDatabase.ExecuteNonQuery($"INSERT INTO StepInstanceConnections VALUES ('{wkfIns}/S2',1,'{wkfIns}/Failure',0,4)")
        ' A custom timer replaces Answering here, because Answering would click OK on the choice
        ' form instead of Cancel.
        Dim cancelling As New Timer With {.Interval = 200}
        AddHandler cancelling.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If f.GetType.Name = "MessageBoxForm" Then
                                                f.DialogResult = DialogResult.Yes
                                                Exit For
                                            ElseIf TypeOf f Is FrmWorkFlowChooseDest AndAlso f.Visible Then
                                                CType(f.Controls.Find("btnCancel", True)(0), Button).PerformClick()
                                                Exit For
                                            End If
                                        Next
                                    End Sub
        cancelling.Start()
        Try
            ' 审批台签字
            Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
                desk.Show()
                Dim tree As TreeList = CType(Member(desk, "TreeListWkf"), TreeList)
                ' Single fails unless exactly one node for S2 is listed.
                tree.FocusedNode = tree.Nodes.Cast(Of Nodes.TreeListNode)().Single(Function(n) CStr(n.Item(1)) = wkfIns & "/S2")
                CType(Member(desk, "ToolStripMenuItemMark"), ToolStripMenuItem).PerformClick()
            End Using
            ' After the cancel, no user holds the instance, so other actors can still pick it up.
            Assert.Equal("", WorkFlowCommFunc.GetWorkFlowCurrentUser(wkfIns))
            ' 其它入口（WorkFlowEditor.Mark）
            Assert.False(WorkFlowEditor.Mark(wkfIns, wkfIns & "/S2"))
            Assert.Equal("", WorkFlowCommFunc.GetWorkFlowCurrentUser(wkfIns))
        Finally
            cancelling.Dispose()
        End Try
        ' S2 keeps its ready state; nothing was signed.
        Assert.Equal("就绪", State(wkfIns & "/S2"))
    End Sub

    <Fact>
    Public Sub ReturningFromTheDeskSendsTheTaskBackToTheChosenStep()
        Dim wkfIns As String = NewInstance(5)
        Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
            ' 确认退回，再在选择框中确定模板定制的退回步骤 S1
            Assert.Contains("FrmWorkFlowChooseDest", Click(desk, wkfIns & "/S2", "ToolStripMenuItemBack"))
        End Using
        ' The returned-from step S2 is cancelled and the target S1 is reopened.
        Assert.Equal("取消", State(wkfIns & "/S2"))
        Assert.Equal("就绪", State(wkfIns & "/S1"))
        ' stepback on S1 records which step the task came back from.
        Assert.Equal(wkfIns & "/S2", AccessDatabase.ExecuteScalar($"SELECT stepback FROM StepInstances WHERE id='{wkfIns}/S1'"))
    End Sub

    <Fact>
    Public Sub ReturningToS1LeavesTheObjectsOfStepS10Alone()
        ' 实例挂着模板步骤 S10 的一张图纸（工作区状态 1）；从 S2 退回到 S1 只动 S1 的对象
        Dim wkfIns As String = NewInstance(5)
        Dim oid As String = "J" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AccessDatabase.ExecuteNonQuery($"INSERT INTO pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,EvvovoObjectId) VALUES ('{oid}','图{oid}','图纸',1,1,'sa',0,'D{oid}')")
        ' The columns are positional. The second-to-last value ties the drawing to template step
        ' S10, whose id begins with the same text as S1's id. The test shows that returning to S1
        ' does not touch objects of S10.
        AccessDatabase.ExecuteNonQuery($"INSERT INTO pdmrelationship VALUES ('{wkfIns}',1,'工作流','{oid}',1,'图纸',2,0,'{wkfIns.Split("/"c)(0)}.S10','sa')")
        AccessDatabase.ExecuteNonQuery($"INSERT INTO pdmworkspace (oid,rev,type,name,owner,status) VALUES ('{oid}',1,'图纸','图{oid}','sa',1)")
        Try
            Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
                Assert.Contains("FrmWorkFlowChooseDest", Click(desk, wkfIns & "/S2", "ToolStripMenuItemBack"))
            End Using
            Assert.Equal("就绪", State(wkfIns & "/S1"))
            ' Workspace status 1 is unchanged, so the S10 drawing was left alone.
            Assert.Equal(1L, AccessDatabase.ExecuteScalar($"SELECT status FROM pdmworkspace WHERE oid='{oid}'"))
        Finally
            ' 工作区窗口的测试列出 sa 的全部工作区对象
            AccessDatabase.ExecuteNonQuery($"DELETE FROM pdmworkspace WHERE oid='{oid}'")
        End Try
    End Sub

    <Fact>
    Public Sub ADesignedTemplateIsSavedWithItsStepsAndConnectionsAndLoadsBack()
        ' 设计器（FrmWorkflow）所做：新模板带入口/成功/失败步骤，加步骤、连线，保存
        Dim id As String = "wkf" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' A new TWorkFlow comes with Entry, Success and Failure steps. ChangeId renames them with
        ' the template id, which the count below relies on.
        Dim wkf As New TWorkFlow
        wkf.ChangeId(id)
        wkf.Name = "校对审批" : wkf.Actor = "@psn@sa" : wkf.ClassApplicable = "drawing@"
        Dim s1 As TStep = wkf.AddStep("S1", "校对", "")
        ' Two success connections are built: Entry → S1 and S1 → Success.
        For Each c As String() In {New String() {id & ".Entry", s1.id}, New String() {s1.id, id & ".Success"}}
            Dim conn As New TStepConnection
            conn.AddNew()
            conn.WorkFlowStep = c(0) : conn.Result = WfMgr.RouterLocationEnum.onsuccess : conn.StepFollowing = c(1)
            conn.LoopFlag = 0 : conn.Tag = 0
            wkf.AddConnection(conn)
        Next
        ' 设计器不填的属性（模板备注与时间、入口/成功/失败步骤的负责人）不作必填检查：种子 classprops 这几行的 attr 应带 &H100（见报告）
        AccessDatabase.ExecuteNonQuery("UPDATE classprops SET attr=attr|256 WHERE (class='wkf' AND prop IN('remark','startTime','EndTime','EstEndTime')) OR (class='stp' AND prop IN('actor','description','remark'))")
        ' dbSave runs under Answering. Any validation message box is caught, recorded and shown in
        ' the assertion message.
        Dim boxes As List(Of String) = Answering(AddressOf wkf.dbSave)
        Assert.True(boxes.Count = 0, String.Join("|", boxes))
        ' 入口/成功/失败步骤随模板编号改名（ChangeId）
        Assert.Equal(4L, AccessDatabase.ExecuteScalar($"SELECT count(*) FROM Steps WHERE workflow='{id}' AND id IN('{id}.Entry','{id}.S1','{id}.Success','{id}.Failure')"))
        ' Saved connections carry InWhichOrBranch 4, the same value NewInstance writes.
        Assert.Equal(2L, AccessDatabase.ExecuteScalar($"SELECT count(*) FROM StepConnections WHERE step LIKE '{id}%' AND InWhichOrBranch=4"))
        Dim loaded As New TWorkFlow
        ' Loading must raise no dialogs.
        Assert.Empty(Answering(Sub() loaded.dbOpen(id)))
        Assert.Equal("校对审批", loaded.Name)
        Assert.Equal("校对", loaded.Steps.Item(s1.id).Name)
        ' Exactly the two connections saved above come back.
        Assert.Equal(2, loaded.StepConnections.RecordCount)
    End Sub

    <Fact>
    Public Sub MyProcessesAndFutureTasksListTheInstanceAndItsWaitingStep()
        Dim wkfIns As String = NewInstance(5)
        ' Each entry is manager type, expected text and tree column. ManagerWkf lists the instance
        ' id in column 0, and FutureStep lists the Success step instance, which has not been
        ' reached yet.
        For Each mode As String() In {New String() {"ManagerWkf", wkfIns, "0"}, New String() {"FutureStep", wkfIns & "/Success", "0"}}
            Using desk As New FrmWorkFlowManager With {.ManagerType = mode(0)}
                ' Show runs under Answering because loading the list may raise dialogs.
                Answering(AddressOf desk.Show)
                Dim tree As TreeList = CType(Member(desk, "TreeListWkf"), TreeList)
                Assert.Contains(tree.Nodes.Cast(Of Nodes.TreeListNode)(), Function(n) CStr(n.Item(CInt(mode(2)))) = mode(1))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub AStepWritesATextAnnotationOnAnObjectOfTheInstance()
        Dim wkfIns As String = NewInstance(5)
        ' Opens the annotation form for object D1, version 1, of type drawing on step S2. The form
        ' stays open, so it is found afterwards in OpenForms.
        WorkFlowEditor.CallTextPostil("D1", wkfIns, wkfIns & "/S2", "drawing", "1")
        Dim postil As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = "FrmPostil")
        Dim toolbar As ToolStrip = CType(Member(postil, "Toolbar1"), ToolStrip)
        toolbar.Items("write").PerformClick()
        CType(Member(postil, "txtPos"), TextBox).Text = "尺寸标注不全"
        ' Saving must raise exactly one dialog, and Answering answers it.
        Assert.Single(Answering(AddressOf toolbar.Items("save").PerformClick))
        ' The stored docid ends in "drawing@D1#1", built from the object type, id and version
        ' passed above.
        Assert.Equal("尺寸标注不全", AccessDatabase.ExecuteScalar($"SELECT content FROM postil WHERE wkfIns='{wkfIns}' AND wkfStepIns='{wkfIns}/S2' AND docid LIKE '%drawing@D1#1'"))
        ' Disposing the form keeps later Single lookups for FrmPostil from finding two forms.
        postil.Dispose()
    End Sub

    <Fact>
    Public Sub ForwardingAStepLetsTheSecondUserSignItToTheEnd()
        ' Adds user u2 only if missing, so repeated runs on the same database do not fail on a
        ' duplicate id. InitPerson then reloads the person list that FrmSendPackTo offers.
        AccessDatabase.ExecuteNonQuery("INSERT INTO persons (id,name,status,securitylevel,endlinetime) SELECT 'u2','二审',0,3,0 WHERE NOT EXISTS (SELECT 1 FROM persons WHERE id='u2')")
        Define.InitPerson()
        Dim wkfIns As String = NewInstance(5)
        Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
            ' Answering selects index 0 in cmbPsn. The actor assertion below shows that this entry
            ' is u2.
            Assert.Contains("FrmSendPackTo", Click(desk, wkfIns & "/S2", "ToolStripMenuItemSend"))
        End Using
        Assert.Equal("@psn@u2", AccessDatabase.ExecuteScalar($"SELECT actor FROM StepInstances WHERE id='{wkfIns}/S2'"))
        ' Signing must now happen as u2, since S2 has moved to u2. The constructor restores sa for
        ' the next test.
        Define.g_PdmSystem.CurUser = "u2"
        Using desk As New FrmWorkFlowManager With {.ManagerType = "ExamineWkf"}
            Click(desk, wkfIns & "/S2", "ToolStripMenuItemMark")
        End Using
        Assert.Equal("完成", AccessDatabase.ExecuteScalar($"SELECT state FROM WorkflowInstances WHERE id='{wkfIns}'"))
    End Sub

    <Fact>
    Public Sub SubmittingADocumentCreatesTheInstanceWithItsStepsAndTiesTheDocumentToIt()
        ' 模板步骤和连线借用 NewInstance 建好的，模板行另加
        Dim wkf As String = NewInstance(5).Split("/"c)(0)
        AccessDatabase.ExecuteNonQuery($"INSERT INTO Workflows (id,name,classApplicable,actor,EstCostTime,OverTimeProcess,status,remark,securityLevel,state) VALUES ('{wkf}','审批','drawing@','@psn@sa',24,'2',0,'',0,'0')")
        Dim obj As New Collection
        ' Collection.Add takes the item first and the key second, so kv(1) is stored under key
        ' kv(0).
        For Each kv As String() In {New String() {"objectId", "D1"}, New String() {"id", "D1"}, New String() {"objType", "drawing"}, New String() {"name", "图1"}, New String() {"ver", "1"}, New String() {"objTypeName", "drawing"}}
            obj.Add(kv(1), kv(0))
        Next
        Using frm As New FrmWorkFlowInstance
            Dim ok As Boolean
            ' Init returns whether the form accepted the objects and template. Any dialogs it
            ' raises are answered.
            Answering(Sub() ok = frm.Init(New Collection From {obj}, wkf))
            Assert.True(ok)
            Dim boxes As List(Of String) = Answering(Sub()
                                                         frm.Show()
                                                         CType(Member(frm, "btnOK"), Button).PerformClick()
                                                     End Sub)
            ' The answered dialogs are joined into the failure message, so a refused submission
            ' shows why.
            Assert.True(frm.DialogResult = DialogResult.OK, String.Join("|", boxes))
        End Using
        ' This is the instance id the test expects the submission to produce for D1 version 1.
        Dim wkfIns As String = "D-D1<ver>1"
        ' Five step instances, one for each of the five template steps.
        Assert.Equal(5L, AccessDatabase.ExecuteScalar($"SELECT count(*) FROM StepInstances WHERE workflowInstance='{wkfIns}'"))
        Assert.Equal(1L, AccessDatabase.ExecuteScalar($"SELECT count(*) FROM pdmrelationship WHERE source='{wkfIns}' AND soutypename='工作流' AND target='D1'"))
    End Sub
End Class

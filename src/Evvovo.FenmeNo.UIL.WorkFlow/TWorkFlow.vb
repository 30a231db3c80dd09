' Holds one workflow being edited in the designer: its properties, a TSteps collection of steps,
' and a cursor-based TStepConnection set that links step routers. Property setters mark the
' workflow dirty, which moves EditMode from Browse to Modify; setting IsDirty False returns it to
' Browse and clears every step's and connection's dirty flag. When bound to a FrmWorkflow, it
' paints connections onto picWorkplace and mirrors its steps under a tvHierarchyView node keyed by
' Oid, so every rename re-keys both the collections and the tree nodes. Adding a connection
' searches for a cycle and stamps a free power-of-two loop bit on the cycle's steps and
' connections; removals clear the bits they are key to.
Option Strict Off

Imports System.Data
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports Evvovo.FenmeNo.BRL.WorkFlow.WfMgr
Imports Evvovo.FenmeNo.BRL.Common

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare.Resources
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Message

Public Class TWorkFlow
    Implements IDisposable
    Private Const moduleName As String = "Class.TWorkflow"
    ''' <summary>
    ''' Three short-id suffixes, filled in New. PredefinedStepId indexes this array directly with a
    ''' RouterLocationEnum value, so only enum values 0 to 2 map to a suffix.
    ''' </summary>
    Private PredefinedStepShortIdSuffix(2) As String '保留字：入口步骤标识后缀
    ''' <summary>
    ''' Only stored and returned through CanNewID; nothing else in this class reads it.
    ''' </summary>
    Private m_canNewId As Boolean
    ''' <summary>
    ''' The trimmed workflow id. Oid, PredefinedStepId, FreeStepShortId and the step keys are all
    ''' derived from it.
    ''' </summary>
    Private m_Id As String = "" ' 工作流标识
    Private m_name As String = ""
    Private m_description As String = ""
    Private m_classApplicable As String = ""
    Private m_actor As String = ""
    ''' <summary>
    ''' Written through EstStartTime without marking the workflow dirty.
    ''' </summary>
    Private m_estStartTime As Date
    Private m_status As Integer
    Private m_state As Integer
    Private m_OverTimeProcess As String
    Private m_EstcostTime As Integer
    ''' <summary>
    ''' Steps, looked up by full step id. A removed step that was not new stays in here flagged DEL,
    ''' so the loop search and loop-bit bookkeeping below skip DEL entries.
    ''' </summary>
    Private m_steps As New TSteps
    ''' <summary>
    ''' Connection rows with a current-row cursor. Code that walks this object directly
    ''' (HitTestConnections, IsDirty False, RemoveLoop) moves the shared cursor, while the other
    ''' walks go through Copy or StepClone.
    ''' </summary>
    Private m_StepConn As New TStepConnection
    ''' <summary>
    ''' The current step. The SelectedStep setter keeps it in step with the step's Selected flag and
    ''' with the tree selection.
    ''' </summary>
    Private m_SelectedStep As TStep
    Private m_SelectedRouterLocation As RouterLocationEnum = RouterLocationEnum.none
    ''' <summary>
    ''' A separate one-row connection built in the SelectedConnection setter, not a row of
    ''' m_StepConn.
    ''' </summary>
    Private m_SelectedConn As TStepConnection
    ''' <summary>
    ''' Starts as ADDNEW. The IsDirty setter promotes Browse to Modify and resets the mode to
    ''' Browse.
    ''' </summary>
    Private m_editmode As Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.ADDNEW
    ''' <summary>
    ''' Nothing while unbound. Most UI updates below check for that, while BindToTreeView and
    ''' StepConnection_Paint expect it to be set.
    ''' </summary>
    Private m_Form As FrmWorkflow
    Private m_tag As Object
    ''' <summary>
    ''' OLE colour of the workplace background, captured in BindToForm. It becomes the pen colour
    ''' when StepConnection_Paint is called with its flag set.
    ''' </summary>
    Private m_BackColor As Integer
    ''全局变量，用于保存工作流配置信息
    Private m_WorkFlowMsg As Collection

    ''' <summary>
    ''' An integer pixel point. Double arithmetic assigned to its fields is rounded to whole pixels
    ''' under Option Strict Off.
    ''' </summary>
    Private Structure TPoint
        Public X As Integer
        Public Y As Integer
    End Structure
    ''' <summary>
    ''' Pixel distance with two uses: DrawSimpleArrow takes it as the half-height of a chevron, and
    ''' StepConnection_Paint uses it to place the chevron's open side to the left or right of its
    ''' tip.
    ''' </summary>
    Private arrowOffset As Integer = 10


    ''' <summary>
    ''' Recomputed from m_Id on every read. Code that renames the workflow must therefore read it
    ''' before changing Id, to find the old tree node.
    ''' </summary>
    Public ReadOnly Property Oid() As String
        Get
            Oid = Evvovo.FenmeNo.BRL.Common.ClassDesign.MakeOid("wkf", m_Id)
        End Get
    End Property

    Public Property Id() As String
        Get
            Id = m_Id
        End Get
        Set(ByVal Value As String)
            ' The single message record (msgType 0) is reloaded before the unchanged-id check, so
            ' even assigning the same id rebuilds WorkFlowMsg. Only a real change re-keys the
            ' steps and marks the workflow dirty.
            Dim strId As String
            strId = Trim(Value)
            '获取工作流对应步骤列表

            Dim iStep As TStep
            Dim MsgQuery As MessageCustom
            Dim msgi As TMsgCustom
            Dim tempi As Integer

            ' A fresh collection each time; after the loop it holds exactly one TMsgCustom, at
            ' index 1.
            m_WorkFlowMsg = New Collection()

            For tempi = 0 To 0
                MsgQuery = New MessageCustom()
                ' Single quotes in the id are doubled so the id stays inside the SQL literal; for
                ' example, a'b becomes a''b.
                MsgQuery.DbSelect("where msgSource = '0' and msgId = '" & Replace(strId, "'", "''") & "' and msgType = '" & tempi & "'")

                ' A found row is copied in Modify mode. Otherwise a blank Browse-mode placeholder
                ' keeps the collection count at one.
                If Not MsgQuery.EOF Then
                    With MsgQuery
                        msgi = New TMsgCustom()
                        msgi.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Modify
                        msgi.MsgId = .MsgId
                        msgi.MsgContent = .MsgContent
                        msgi.MsgInceptor = .MsgInceptor
                        msgi.MsgProcess = .MsgProcess
                        msgi.MsgSource = .MsgSource
                        msgi.MsgType = .MsgType
                    End With
                Else
                    msgi = New TMsgCustom()
                    msgi.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Browse
                    msgi.MsgId = ""
                    msgi.MsgContent = ""
                    msgi.MsgInceptor = ""
                    msgi.MsgProcess = ""
                    msgi.MsgSource = ""
                    msgi.MsgType = ""
                End If
                m_WorkFlowMsg.Add(msgi, , , )
                MsgQuery = Nothing
            Next

            ' Leaving here skips IsDirty, so an unchanged id never moves EditMode out of Browse.
            If m_Id = strId Then
                Exit Property
            End If

            ' Each step still tied to another workflow id is removed under its old key, given the
            ' new workflow id, and re-added with addItem. This is also how the predefined steps
            ' created in New get re-keyed on the first assignment.
            For Each iStep In m_steps
                If iStep.Workflow = strId Then

                Else
                    m_steps.Remove(iStep.id)
                    iStep.Workflow = strId
                    ' Step message collections are 1-based. Each message's MsgId is set to the
                    ' step id as read after the Workflow change.
                    For tempi = 1 To iStep.WorkFlowStepMsg.Count
                        CType(iStep.WorkFlowStepMsg(tempi), TMsgCustom).MsgId = iStep.id
                    Next
                    m_steps.addItem(iStep)
                End If
            Next

            m_Id = strId
            ' Promotes Browse to Modify through the IsDirty setter.
            IsDirty = True
        End Set
    End Property

    Public Property WorkFlowMsg() As Collection
        Get
            ' Returns the collection built by the Id setter.
            WorkFlowMsg = m_WorkFlowMsg
        End Get
        Set(ByVal Value As Collection)

        End Set
    End Property

    Public Property Name() As String
        Get
            Name = m_name
        End Get
        Set(ByVal Value As String)
            ' Values are compared after trimming, so assigning " Foo " when the name is already
            ' "Foo" neither changes it nor marks the workflow dirty. Description, Actor,
            ' ClassApplicable and OverTimeProcess follow the same rule.
            If m_name = Trim(Value) Then
                Exit Property
            End If
            m_name = Trim(Value)
            IsDirty = True
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = m_description
        End Get
        Set(ByVal Value As String)
            If m_description = Trim(Value) Then
                Exit Property
            End If
            m_description = Trim(Value)
            IsDirty = True
        End Set
    End Property

    Public Property Actor() As String
        Get
            Actor = m_actor
        End Get
        Set(ByVal Value As String)
            If m_actor = Trim(Value) Then
                Exit Property
            End If
            m_actor = Trim(Value)
            IsDirty = True
        End Set
    End Property

    Public Property CanNewID() As Boolean
        Get
            CanNewID = m_canNewId
        End Get
        Set(ByVal Value As Boolean)
            ' Stored without marking the workflow dirty.
            m_canNewId = Value
        End Set
    End Property

    Public Property ClassApplicable() As String
        Get
            ClassApplicable = m_classApplicable
        End Get
        Set(ByVal Value As String)
            If m_classApplicable = Trim(Value) Then
                Exit Property
            End If
            m_classApplicable = Trim(Value)
            IsDirty = True
        End Set
    End Property

    Public Property EstStartTime() As Date
        Get
            EstStartTime = m_estStartTime
        End Get
        Set(ByVal Value As Date)
            ' Stored without marking the workflow dirty, unlike the properties around it.
            m_estStartTime = Value
        End Set
    End Property

    Public Property SelectedStep() As TStep
        Get
            SelectedStep = m_SelectedStep
        End Get
        Set(ByVal Value As TStep)
            ' Reassigning the current step returns early, leaving the tree selection untouched.
            If m_SelectedStep Is Value Then
                Exit Property
            End If
            ' The previous step loses both its selection flag and its highlighted router before
            ' the new step is selected.
            If m_SelectedStep IsNot Nothing Then
                m_SelectedStep.Selected = False
                m_SelectedStep.SelectedRouter = RouterLocationEnum.none
            End If
            m_SelectedStep = Value
            If m_SelectedStep IsNot Nothing Then
                If Not m_SelectedStep.Selected Then
                    m_SelectedStep.Selected = True
                End If
            End If
            ' The tree is synced only while the workflow node is expanded. Nothing selects the
            ' workflow node itself; otherwise the child keyed by the step's Oid is selected. The
            ' workflow node must exist whenever a form is bound.
            If m_Form IsNot Nothing Then
                With m_Form.tvHierarchyView
                    If .Nodes(Oid).IsExpanded Then
                        If Value Is Nothing Then
                            .SelectedNode = .Nodes(Oid)
                        Else
                            .SelectedNode = .Nodes(Oid).Nodes(Value.Oid)
                        End If
                    End If
                End With
            End If
        End Set
    End Property

    Public Property SelectedRouter() As RouterLocationEnum
        Get
            ' Reads through the selected step. The setter has no such guard and needs SelectedStep
            ' to be set.
            If SelectedStep Is Nothing Then
                SelectedRouter = RouterLocationEnum.none
            Else
                SelectedRouter = SelectedStep.SelectedRouter
            End If
        End Get
        Set(ByVal Value As RouterLocationEnum)
            SelectedStep.SelectedRouter = Value
        End Set
    End Property

    Public Property SelectedConnection() As TStepConnection
        Get
            SelectedConnection = m_SelectedConn
        End Get
        Set(ByVal Value As TStepConnection)
            ' Identity is judged by WorkFlowEditor.IsTheSameOne because the stored value is never
            ' the caller's object.
            If WorkFlowEditor.IsTheSameOne(m_SelectedConn, Value) Then
                Exit Property
            End If
            'Unhighlight old one.
            If m_SelectedConn IsNot Nothing Then
                ' The old highlight is removed first, so its routers and line are redrawn before
                ' the new connection takes over.
                UnHighlightConnection(m_SelectedConn)
            End If
            'Highlight new one.
            If Value Is Nothing Then
                m_SelectedConn = Nothing
            Else
                ' The selection is a separate TStepConnection filled through AddNew and StepCopy,
                ' rather than the passed object.
                m_SelectedConn = New TStepConnection
                m_SelectedConn.AddNew()
                m_SelectedConn.StepCopy(Value)
            End If
            If m_SelectedConn IsNot Nothing Then
                HighlightConnection(m_SelectedConn)
            End If
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Tag = m_tag
        End Get
        Set(ByVal Value As Object)
            m_tag = Value
        End Set
    End Property

    Default Public Property PredefinedStepId(ByVal Index As RouterLocationEnum) As String
        Get
            ' Example: with Id "W1" and an index whose value is 1, the result is "W1Success".
            PredefinedStepId = Id & PredefinedStepShortIdSuffix(Index)
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property PredefinedStep(ByVal Index As RouterLocationEnum) As TStep
        Get
            ' Looks up the step by the id PredefinedStepId builds, so the result follows the
            ' workflow's current Id.
            PredefinedStep = m_steps.Item(PredefinedStepId(Index))
        End Get
        Set(ByVal Value As TStep)

        End Set
    End Property

    Public Property Steps() As TSteps
        Get
            Steps = m_steps
        End Get
        Set(ByVal Value As TSteps)

        End Set
    End Property

    Public Property StepConnections() As TStepConnection
        Get
            StepConnections = m_StepConn
        End Get
        Set(ByVal Value As TStepConnection)

        End Set
    End Property

    Public ReadOnly Property FreeStepShortId() As String
        Get
            ' Probes the full ids Id & "." & n for n = 1, 2, 3 and so on, and returns the first n
            ' with no step. With W1.1 and W1.2 present it returns Str(3); Str gives positive
            ' numbers a leading space for the sign, so the text is " 3".
            Dim iCount As Integer '临时用于循环的变量

            iCount = 1
            Do While True
                If Steps.Item(Id & "." & iCount) Is Nothing Then
                    FreeStepShortId = Str(iCount)
                    Exit Do
                End If
                iCount = iCount + 1
            Loop
        End Get
    End Property

    Public Property EditMode() As Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum
        Get
            EditMode = m_editmode
        End Get
        Set(ByVal Value As Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum)
            m_editmode = Value
        End Set
    End Property


    Public Property Status() As Integer
        Get
            '" 2:未审核,1:已批准,0:否又被检出参加修改"
            Status = m_status
        End Get
        Set(ByVal Value As Integer)
            If m_status = Value Then
                Exit Property
            End If
            m_status = Value
            IsDirty = True
        End Set
    End Property

    Public Property State() As Integer
        Get
            State = m_state
        End Get
        Set(ByVal Value As Integer)
            If m_state = Value Then
                Exit Property
            End If
            m_state = Value
            IsDirty = True
        End Set
    End Property
    Public Property EstCostTime() As Integer
        Get
            EstCostTime = m_EstcostTime
        End Get
        Set(ByVal Value As Integer)
            If m_EstcostTime = Value Then
                Exit Property
            End If
            m_EstcostTime = Value
            IsDirty = True
        End Set
    End Property

    Public Property OverTimeProcess() As String
        Get
            OverTimeProcess = m_OverTimeProcess
        End Get
        Set(ByVal Value As String)
            If m_OverTimeProcess = Trim(Value) Then
                Exit Property
            End If
            m_OverTimeProcess = Trim(Value)
            IsDirty = True
        End Set
    End Property



    Public Property IsDirty() As Boolean
        Get
            Dim workStep As TStep
            Dim workflowStepConnections As TStepConnection

            ' Outside Browse mode the getter always reports dirty. In Browse it reports dirty if
            ' any step or any connection row says so.
            IsDirty = True
            If EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Browse Then
                For Each workStep In Steps
                    If workStep.IsDirty Then
                        Exit Property
                    End If
                Next
                ' Rows are visited by reading IsDirty on the current first row, then deleting that
                ' row from Tables(0) of the StepClone result, until RecordCount reaches zero.
                workflowStepConnections = StepConnections.StepClone()
                Do While workflowStepConnections.RecordCount > 0
                    If workflowStepConnections.IsDirty Then
                        Exit Property
                    End If
                    workflowStepConnections.Tables(0).Rows.RemoveAt(0)
                Loop
                IsDirty = False
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim workStep As TStep
            Dim workflowStepConnections As TStepConnection
            Dim i As Integer

            ' True only promotes Browse to Modify. ADDNEW and the other modes are left as they
            ' are, so a new workflow stays ADDNEW.
            If Value Then
                If EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Browse Then
                    EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Modify
                End If
            Else
                ' False forces Browse and clears the flag on every step. It then walks
                ' m_StepConn's own cursor from the first row, leaving it past the last row.
                EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Browse

                For Each workStep In Steps
                    workStep.IsDirty = False
                Next
                workflowStepConnections = StepConnections
                workflowStepConnections.MoveFirst()

                For i = 0 To workflowStepConnections.RecordCount - 1
                    workflowStepConnections.IsDirty = False
                    workflowStepConnections.MoveNext()
                Next
            End If
        End Set
    End Property


    Public ReadOnly Property NewLoopNumber() As Double
        Get
            ' Builds a mask of every loop bit used by any step, then returns the lowest power of
            ' two not in it, trying 1, 2, 4 and so on for 80 candidates. For example, step flags 1
            ' and 4 give mask 5; 1 is taken, so 2 is returned. Returns 0 when all 80 bits are in
            ' use.
            Dim existingLoops As Double = 0
            Dim newLoop As Double
            Dim stemp As TStep
            Dim lngCount As Long '临时用于循环的变量

            For Each stemp In Me.Steps
                existingLoops = PDMOr(existingLoops, stemp.LoopFlag)
            Next
            stemp = Nothing
            NewLoopNumber = 1
            lngCount = 0
            Do While lngCount <= 79
                If (PDMAnd(NewLoopNumber, existingLoops) = 0) Then
                    Exit Property
                Else
                    NewLoopNumber = NewLoopNumber * 2
                End If
                lngCount = lngCount + 1
            Loop
            NewLoopNumber = 0
        End Get
    End Property

    Public ReadOnly Property LoopNumberBase(ByVal steps As TSteps) As Double
        Get
            Dim stemp As TStep

            ' Starts at -1 and ANDs in every step's LoopFlag, giving the bits shared by all of
            ' them; flags 3 and 6 give 2. An empty collection leaves -1.
            LoopNumberBase = -1
            For Each stemp In steps
                If LoopNumberBase = -1 Then
                    LoopNumberBase = stemp.LoopFlag
                Else
                    LoopNumberBase = PDMAnd(LoopNumberBase, stemp.LoopFlag)
                End If
            Next

        End Get
    End Property

    Public Sub Paint()
        Dim workStep As TStep

        ' Nothing is drawn while unbound.
        If m_Form Is Nothing Then
            Exit Sub
        End If

        ' Every step's Tag is reset to NotSearched, the same marker the loop search sets, before
        ' the connections are redrawn.
        For Each workStep In m_steps
            workStep.Tag = TSteps.EnumTag.NotSearched
        Next
        PaintConnection()
    End Sub

    Public Function HitTest(ByVal X As Integer, ByVal Y As Integer, Optional ByRef routerIndex As RouterLocationEnum = -1) As TStep
        Dim stepItem As TStep
        ' Steps are tried in collection order. The first whose own HitTest does not report
        ' onOutside wins, and its router comes back through routerIndex.
        For Each stepItem In m_steps
            routerIndex = stepItem.HitTest(X, Y)
            If routerIndex <> RouterLocationEnum.onOutside Then
                Exit For
            End If
        Next
        ' A For Each that ends without Exit For leaves the loop variable holding the last step, so
        ' the variable is cleared here when nothing was hit. With no steps, routerIndex keeps its
        ' incoming value.
        If routerIndex = RouterLocationEnum.onOutside Then
            stepItem = Nothing
        End If
        HitTest = stepItem
    End Function

    Public Function HitTestConnections(ByVal X As Integer, ByVal Y As Integer) As TStepConnection
        Dim xB, xF, yB, yF As Integer
        Dim workflowStepConnection As TStepConnection

        ' Walks m_StepConn itself. On a hit, the returned object is that shared instance with its
        ' cursor on the matching row, and any caller iterating m_StepConn loses its position.
        workflowStepConnection = m_StepConn
        workflowStepConnection.MoveFirst()
        Do While Not workflowStepConnection.EOF
            With workflowStepConnection
                If .EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL Then
                    'Already deleted.
                Else
                    ' The hit zone is the straight segment from the source step's Result router to
                    ' the target's router 0, not the elbow path that StepConnection_Paint draws.
                    m_steps.Item(.WorkFlowStep).ConnectionPoint(.Result, xB, yB)
                    m_steps.Item(.StepFollowing).ConnectionPoint(0, xF, yF)

                    If IsPointAtLine(X, Y, xB, yB, xF, yF) Then
                        Exit Do
                    End If
                End If
            End With
            workflowStepConnection.MoveNext()
        Loop
        ' Reaching EOF means no row matched, so Nothing is returned.
        If workflowStepConnection.EOF Then
            workflowStepConnection = Nothing
        Else
            'workflowStepConnection returns found one.
        End If
        HitTestConnections = workflowStepConnection
    End Function


    Public Function Edit(ByVal isSaveAs As Boolean) As Boolean
        Dim dlg As FrmWorkFlowWkfProp

        ' The dialog is shown again until ChangeId accepts the typed id. The method therefore
        ' returns only after a successful rename followed by PutData, with the id applied before
        ' the other fields.
        dlg = New FrmWorkFlowWkfProp
        With dlg
            .IsSaveAs = isSaveAs
            .InitForm()
            .GetData(Me)
            Do
                .Tag = ""
                .ShowDialog()
                If Me.ChangeId(Trim(.txtID.Text)) Then
                    .PutData(Me)
                    Edit = True
                    Exit Do
                End If
            Loop
            .Tag = "2"
        End With
        dlg.Close()
    End Function

    Public Function ChangeId(ByVal newID As String) As Boolean
        Dim oldOid As String
        Dim oldId As String

        ' Rules: an empty id is refused. The same id is accepted with no side effects. An id
        ' already registered in the bound form's m_Workflows is refused.
        If newID = "" Then
            ChangeId = False
        ElseIf m_Id = newID Then
            ChangeId = True
        ElseIf m_Form IsNot Nothing AndAlso m_Form.m_Workflows(newID) IsNot Nothing Then
            ChangeId = False
        Else
            ' The old Oid and Id are captured before Id is assigned, because Oid is recomputed
            ' from Id while the tree node and the workflow list are still keyed by the old values.
            oldOid = Me.Oid
            oldId = m_Id
            Id = newID
            If m_Form IsNot Nothing Then
                With m_Form.tvHierarchyView.Nodes(oldOid)
                    .Text = newID
                    .Name = Oid
                End With

                ' The workflow is re-registered under the new id only if it was listed under the
                ' old one.
                With m_Form.m_Workflows
                    If .Item(oldId) IsNot Nothing Then
                        .Remove(oldId)
                        .AddItem(Me)
                    End If
                End With
            End If
            ' Every successful rename also resets OverTimeProcess to "2" and sets EstCostTime from
            ' the system option wksovertime, or 0 when that option is empty. The text-to-Integer
            ' conversion relies on Option Strict Off.
            Dim timeOut As String
            OverTimeProcess = "2" '默认为预警
            timeOut = Evvovo.FenmeNo.BRL.Common.BrlCommFunc.GetUserOption("system", "system", "wksovertime")
            If timeOut = "" Then
                EstCostTime = 0
            Else
                EstCostTime = timeOut
            End If


            ChangeId = True
        End If
    End Function

    Public Sub BindToForm(ByVal frm As FrmWorkflow)
        Dim workStep As TStep

        ' A previous form is released first, so its steps stop referring to it.
        If m_Form IsNot Nothing Then UnBindToForm()
        m_Form = frm
        ' ToOle stores the background as an OLE colour integer, the same form that
        ' StepConnection_Paint converts back with FromOle.
        m_BackColor = System.Drawing.ColorTranslator.ToOle(frm.picWorkplace.BackColor)

        For Each workStep In m_steps
            workStep.Form = frm
            workStep.Visible = True
        Next

        ' Cleared only after m_Form and m_BackColor are set, because unhighlighting the old
        ' selection paints onto the bound form.
        SelectedConnection = Nothing
    End Sub

    Public Sub UnBindToForm()
        Dim workStep As TStep

        If Not m_Form Is Nothing Then
            ' Steps lose their form reference, while the selection and the tree node are left
            ' alone; Dispose therefore removes the tree node before calling this.
            For Each workStep In m_steps
                workStep.Form = Nothing
            Next

            m_Form = Nothing
        End If
    End Sub

    Public Sub BindToTreeView()
        Dim tvItem As TreeNode
        Dim workStep As TStep

        ' Needs a bound form. An existing node keyed by Oid is reused; otherwise one is added with
        ' text Id, image key "ico_Workflow" and Tag "wkf". Each step then attaches beneath that
        ' node.
        With m_Form.tvHierarchyView
            If .Nodes.Item(Oid) Is Nothing Then
                tvItem = .Nodes.Add(Oid, Me.Id, "ico_Workflow")
                tvItem.Tag = "wkf"
            Else
                tvItem = .Nodes.Item(Oid)
            End If
            For Each workStep In m_steps
                workStep.BindToTreeView(m_Form.tvHierarchyView, tvItem)
            Next
        End With
    End Sub

    Public Sub UnBindToTreeView()
        If m_Form IsNot Nothing Then
            ' Removing the workflow node takes its step child nodes with it.
            m_Form.tvHierarchyView.Nodes.Item(Oid).Remove()
        End If
    End Sub
    ''' <summary>
    '''添加起始步骤，成功结束步骤，失败结束步骤
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitSteps()
        ' Entry sits at (0,0), success at (100,0) and failure at (100,100), and each gets a
        ' Location. A non-negative Location marks a predefined step: RemoveStep refuses to delete
        ' it, and FindPath and FindPathBetween treat it as a dead end.
        With m_steps
            .Add(Me.PredefinedStepId(RouterLocationEnum.location_enter), ResourceComm.GetResourceInfo("C_entrance"), CStr(Me.Id), "", 0, 0).Location = RouterLocationEnum.location_enter
            .Add(Me.PredefinedStepId(RouterLocationEnum.location_success), ResourceComm.GetResourceInfo("C_succexit"), CStr(Me.Id), "", 100, 0).Location = RouterLocationEnum.location_success
            .Add(Me.PredefinedStepId(RouterLocationEnum.location_failure), ResourceComm.GetResourceInfo("C_failexit"), CStr(Me.Id), "", 100, 100).Location = RouterLocationEnum.location_failure
        End With
    End Sub

    Public Function AddStep(ByVal shortId As String, ByVal Name As String, ByVal description As String, Optional ByVal Left As Integer = 0, Optional ByVal Top As Integer = 0) As TStep
        ' Adds the step under the current Id and sets its Workflow. If a form is bound, the step
        ' becomes visible and is attached under the workflow's tree node, which must already
        ' exist.
        AddStep = m_steps.Add(shortId, Name, Me.Id, description, Left, Top)
        AddStep.Workflow = Me.Id
        If Me.m_Form IsNot Nothing Then
            With Me.m_Form.tvHierarchyView
                With AddStep
                    .Form = m_Form
                    .Visible = True
                    .BindToTreeView(m_Form.tvHierarchyView, m_Form.tvHierarchyView.Nodes.Item(Me.Oid))
                End With
            End With
        End If
    End Function

    Public Sub RemoveStep(ByVal workStep As TStep)

        ' Predefined steps have a non-negative Location and are never removed.
        If workStep.Location >= 0 Then
            Exit Sub
        End If

        If Not Me.m_Form Is Nothing Then workStep.UnBindToTreeView(m_Form.tvHierarchyView)
        ' The field is cleared directly, bypassing the SelectedStep setter, so no tree reselection
        ' happens.
        If m_SelectedStep Is workStep Then m_SelectedStep = Nothing

        ' Loop bits are cleared before OnRemoveStep because IsKeyLoopStep counts this step's
        ' connections that are not yet DEL.
        RemoveLoopStep(workStep)

        m_StepConn.OnRemoveStep(workStep.id)

        ' A step never saved (ADDNEW) leaves the collection. Any other step stays in it flagged
        ' DEL, which the loop and search code skips.
        If workStep.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.ADDNEW Then
            m_steps.Remove(workStep.id)
        Else
            workStep.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL
        End If

        workStep.Dispose()
    End Sub

    Public Sub MoveStep(ByVal workStep As TStep, ByVal X As Integer, ByVal Y As Integer)
        ' The whole connection set is repainted after every move.
        workStep.Move(X, Y)
        Me.Paint()
    End Sub

    Public Function ModifyStepID(ByVal vntIndexKey As String) As Boolean
        Dim frmModifyStepID As FrmModifyStepID
        Dim workStep As TStep

        Dim strOldStepId As String
        Dim colMsg As Collection

        Dim stepIdWorkFlow As String

        frmModifyStepID = New FrmModifyStepID()
        workStep = Me.Steps.Item(vntIndexKey)

        ' Steps still in ADDNEW mode are renamed through EditStep instead, and the method returns
        ' False.
        If workStep.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.ADDNEW Then   '新加的可以修改
            EditStep(vntIndexKey)
            Return False
        End If

        With frmModifyStepID
            .lblOldStep.Text = workStep.ShortId.Trim
            .lblOldStep.Tag = workStep.id.Trim
            .ShowDialog()
            ' Tag "1" from FrmModifyStepID is read as confirmation; any other value leaves the
            ' step unchanged.
            If .Tag.ToString.Trim = "1" Then
                ' The new short id is checked against the existing steps of the same workflow
                ' before anything changes.
                If WorkFlowCommFunc.IsHasStepID(frmModifyStepID.TxtNewStepID.Text.Trim, workStep.Workflow) Then
                    MsgBox("步骤：" & frmModifyStepID.TxtNewStepID.Text.Trim & "已经存在。", MsgBoxStyle.Information)
                Else
                    colMsg = New Collection()
                    stepIdWorkFlow = WorkFlowEditor.MakeTStepId(workStep.Workflow, frmModifyStepID.TxtNewStepID.Text.Trim)
                    ' WorkFlowCommFunc.ModifyStepID receives the new full id, the old full id kept
                    ' in lblOldStep.Tag, and the new short id.
                    WorkFlowCommFunc.ModifyStepID(stepIdWorkFlow, frmModifyStepID.lblOldStep.Tag.ToString().Trim, frmModifyStepID.TxtNewStepID.Text.Trim)
                    strOldStepId = workStep.Oid
                    ' The message collection is held across ChangeShortId and put back. The step
                    ' is marked clean before it is re-added under its new id.
                    colMsg = workStep.WorkFlowStepMsg
                    Me.Steps.Remove(frmModifyStepID.lblOldStep.Tag.ToString())
                    workStep.ChangeShortId(frmModifyStepID.TxtNewStepID.Text.Trim)
                    workStep.WorkFlowStepMsg = colMsg
                    workStep.IsDirty = False
                    Me.Steps.addItem(workStep)
                    ' The connections are given the old and new ids so their step references
                    ' follow the rename.
                    m_StepConn.OnStepIdChanged(frmModifyStepID.lblOldStep.Tag.ToString().Trim, workStep.id)
                    If m_Form IsNot Nothing Then
                        Dim ii As Integer
                        ' The workflow node is found by comparing each top-level node's Text with
                        ' the workflow id; its child keyed by the old step Oid is then renamed.
                        For ii = 0 To m_Form.tvHierarchyView.Nodes.Count - 1
                            If m_Form.tvHierarchyView.Nodes.Item(ii).Text = workStep.Workflow Then
                                With m_Form.tvHierarchyView.Nodes.Item(ii).Nodes.Item(strOldStepId)
                                    .Name = workStep.Oid
                                    .Text = workStep.ShortId
                                End With
                            End If
                        Next
                    End If
                End If
            End If
        End With
    End Function

    Public Function EditStep(ByVal vntIndexKey As String) As Boolean
        Dim dlg As FrmWorkFlowStepProp
        Dim workStep As TStep

        Dim strOldStepId As String

        dlg = New FrmWorkFlowStepProp
        ' The dialog is shown once. Its fields are written back only when ChangeStepShortId
        ' accepts the typed short id, so a rejected id discards every edit made in that showing.
        workStep = Me.Steps.Item(vntIndexKey)
        strOldStepId = workStep.id()
        With dlg
            .InitForm()
            .GetData(workStep)
            .Tag = ""
            .ShowDialog()
            If ChangeStepShortId(workStep, Trim(.txtShortID.Text)) Then
                .PutData(workStep)
                EditStep = True
            End If
            .Tag = "2"
        End With
        dlg.Close()
    End Function

    Public Function ChangeStepShortId(ByVal workStep As TStep, ByVal newShortID As String) As Boolean
        Dim oldOid As String
        Dim oldStepId As String

        ' An empty short id shows message 10016 and is refused; the same short id is accepted
        ' unchanged.
        If newShortID = "" Then
            HandleErrors.MsgPrompt(MsgNumberEnum.MsgNumber10016 - MsgNumberEnum.HCBase, MsgBoxStyle.Information, "")
            ChangeStepShortId = False
        ElseIf workStep.ShortId = newShortID Then
            ChangeStepShortId = True
        ElseIf m_Form IsNot Nothing AndAlso m_Form.m_Workflows.SearchStep(WorkFlowEditor.MakeTStepId(workStep.Workflow, newShortID)) IsNot Nothing Then
            HandleErrors.MsgPrompt(MsgNumberEnum.MsgNumber10015 - MsgNumberEnum.HCBase, MsgBoxStyle.Information, "")
            ChangeStepShortId = False
        Else
            ' The old Oid and id are read first because both follow the short id. The step is
            ' removed under its old key and re-added after ChangeShortId.
            oldOid = workStep.Oid
            oldStepId = workStep.id()
            m_steps.Remove(workStep.id)
            workStep.ChangeShortId(newShortID)
            m_steps.addItem(workStep)

            If m_Form IsNot Nothing Then
                Dim ii As Integer
                For ii = 0 To m_Form.tvHierarchyView.Nodes.Count - 1
                    If m_Form.tvHierarchyView.Nodes.Item(ii).Text = workStep.Workflow Then
                        With m_Form.tvHierarchyView.Nodes.Item(ii).Nodes.Item(oldOid)
                            .Name = workStep.Oid
                            .Text = workStep.ShortId
                        End With
                    End If
                Next

            End If

            ChangeStepShortId = True
            ' Connections are notified last, once the collection and the tree already use the new
            ' id.
            m_StepConn.OnStepIdChanged(oldStepId, workStep.id)
        End If
    End Function

    Public Sub AddConnection(ByVal stepconn As TStepConnection)
        Dim stepsInLoop As TSteps
        Dim stepConnsBookmarkArray() As Object ' Collection的取出项可能是Object或TStepConnection.Bookmark，不能以变体代替，否则崩溃。

        ' FindPath checks whether an existing path leads from the new connection's target back to
        ' its source. If so, the steps on that path plus the new connection form a loop.
        stepsInLoop = New TSteps
        If FindPath(stepconn, stepsInLoop, stepConnsBookmarkArray) Then
            Dim loopNum As Double
            loopNum = Me.NewLoopNumber
            ' With no free bit, the connection is not added at all.
            If loopNum = 0 Then
                MsgBox("Too much loops (31 at most)")
                Exit Sub
            End If
            Me.AddLoop(loopNum, stepsInLoop, stepConnsBookmarkArray)
            ' AddLoop ran before Add, so the new connection is not yet in m_StepConn and receives
            ' the bit here directly.
            stepconn.LoopFlag = loopNum
        End If
        m_StepConn.Add(stepconn)
    End Sub

    Public Sub RemoveConnection(ByVal stepconn As TStepConnection)
        ' The selection is cleared first, so its highlight is erased while the connection still
        ' exists.
        If WorkFlowEditor.IsTheSameOne(stepconn, SelectedConnection) Then
            SelectedConnection = Nothing
        End If
        ' Loop bits for which this connection is key are removed before the row itself is.
        Me.RemoveLoopConn(stepconn)
        m_StepConn.Remove(stepconn)
    End Sub

    Public Sub PaintConnection()
        Dim workflowStepConnection As TStepConnection
        ' Each row of the StepClone result is painted, with True passed for the row matching
        ' SelectedConnection.
        workflowStepConnection = m_StepConn.StepClone()
        Do While Not workflowStepConnection.EOF
            Me.StepConnection_Paint(workflowStepConnection, WorkFlowEditor.IsTheSameOne(workflowStepConnection, SelectedConnection))
            workflowStepConnection.MoveNext()
        Loop
    End Sub

    Public Sub HighlightConnection(ByVal StepConnection As TStepConnection)
        With StepConnection
            ' The source step's router at index Result and the target's entry router 0 are
            ' highlighted. The line is painted only when both ends are set, with the flag on,
            ' which StepConnection_Paint draws in the stored background colour.
            If .WorkFlowStep <> "" Then Steps(.WorkFlowStep).HighlightRouter(.Result)
            If .StepFollowing <> "" Then Steps(.StepFollowing).HighlightRouter(0)
            If (.WorkFlowStep <> "") And (.StepFollowing <> "") Then
                StepConnection_Paint(StepConnection, True)
            End If
        End With
    End Sub

    Public Sub UnHighlightConnection(ByVal StepConnection As TStepConnection)
        Dim workStep As TStep

        With StepConnection
            If .WorkFlowStep <> "" Then
                workStep = Steps(.WorkFlowStep)
                ' A router that is the step's SelectedRouter keeps its highlight; only other
                ' routers are unhighlighted.
                If workStep.SelectedRouter = .Result Then
                Else
                    workStep.UnhighlightRouter(.Result)
                End If
            End If
            If .StepFollowing <> "" Then
                workStep = Steps(.StepFollowing)
                If workStep.SelectedRouter = 0 Then
                Else
                    workStep.UnhighlightRouter(0)
                End If
            End If
            ' Painted with the flag off, which draws the line in the source router's colour.
            If (.WorkFlowStep <> "") And (.StepFollowing <> "") Then
                StepConnection_Paint(StepConnection, False)
            End If
        End With
    End Sub


    Public Sub dbOpen(ByVal id As String)
        ' After loading, the dirty state comes from Tag converted to Boolean. False or Nothing
        ' returns the workflow to Browse and clears its parts' dirty flags; a non-zero Tag leaves
        ' it marked modified.
        WorkFlowEditor.TWorkflowLoadFromDB(Me, id)
        IsDirty = Tag
    End Sub

    Public Sub dbSave()
        ' Saves the workflow row first, then its connections, then its steps, all through
        ' WorkFlowEditor.
        WorkFlowEditor.TWorkFlowSaveToDB(Me, Nothing)
        WorkFlowEditor.TWorkFlowSaveStepConnectionsToDB(Me)
        WorkFlowEditor.TWorkFlowSaveStepsToDB(Me)
    End Sub

    Private Function PDMOr(ByVal dbl1 As Double, ByVal dbl2 As Double) As Double '进行位操作
        Dim bytFirst(81) As Byte
        Dim bytSecond(81) As Byte
        Dim i As Integer
        ' Operands below 2147483647 use a native Long Or, for example 5 Or 3 = 7. Larger values
        ' are split into bits 0 to 79, stored at array positions 1 to 80, by subtracting powers of
        ' two from 2^79 downwards, then recombined; 2^31 OR 1 gives 2147483649 this way. Operands
        ' are expected to be non-negative whole numbers.
        If dbl1 < 2147483647.0# And dbl2 < 2147483647.0# Then
            PDMOr = CLng(dbl1) Or CLng(dbl2)
        Else
            For i = 79 To 0 Step -1
                If dbl1 >= 2 ^ CDbl(i) Then
                    bytFirst(i + 1) = 1
                    dbl1 = dbl1 - 2 ^ CDbl(i)
                Else
                    bytFirst(i + 1) = 0
                End If
            Next
            For i = 79 To 0 Step -1
                If dbl2 >= 2 ^ CDbl(i) Then
                    bytSecond(i + 1) = 1
                    dbl2 = dbl2 - 2 ^ CDbl(i)
                Else
                    bytSecond(i + 1) = 0
                End If
            Next

            For i = 79 To 0 Step -1
                PDMOr = (bytFirst(i + 1) Or bytSecond(i + 1)) * 2 ^ i + PDMOr
            Next

        End If

    End Function

    Private Function PDMAnd(ByVal dbl1 As Double, ByVal dbl2 As Double) As Double '进行位操作
        Dim bytFirst(81) As Byte
        Dim bytSecond(81) As Byte
        Dim i As Integer

        ' Same split as PDMOr, with And applied per bit; 6 And 3 = 2 on the Long path. RemoveLoop
        ' passes Not loopNumber, a negative Long, which with a small flag takes the Long path and
        ' clears just that bit.
        If dbl1 < 2147483647.0# And dbl2 < 2147483647.0# Then
            PDMAnd = CLng(dbl1) And CLng(dbl2)
        Else
            For i = 79 To 0 Step -1
                If dbl1 >= 2 ^ CDbl(i) Then
                    bytFirst(i + 1) = 1
                    dbl1 = dbl1 - 2 ^ CDbl(i)
                Else
                    bytFirst(i + 1) = 0
                End If
            Next
            For i = 79 To 0 Step -1
                If dbl2 >= 2 ^ CDbl(i) Then
                    bytSecond(i + 1) = 1
                    dbl2 = dbl2 - 2 ^ CDbl(i)
                Else
                    bytSecond(i + 1) = 0
                End If
            Next

            For i = 79 To 0 Step -1
                PDMAnd = (bytFirst(i + 1) And bytSecond(i + 1)) * 2 ^ i + PDMAnd
            Next

        End If
    End Function


    Private Sub StepConnection_Paint(ByVal StepConnection As TStepConnection, Optional ByVal opXor As Boolean = False)
        Dim drawingSurface As System.Drawing.Graphics
        Dim drawPen As System.Drawing.Pen
        Dim arrowHeadSize As Integer = 26
        Dim beginPoint, endPoint As TPoint
        Dim x1, y1, x2, y2 As Integer
        Dim branchNo As Integer
        Dim color As Integer

        With StepConnection
            ' Deleted rows draw nothing. The endpoints come from the source's Result router and
            ' the target's router 0. The pen is the background colour when opXor is set, and
            ' otherwise the source step's colour for that router.
            If .EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL Then
                'Already deleted.
                Exit Sub
            End If
            m_steps.Item(.WorkFlowStep).ConnectionPoint(.Result, x1, y1)
            m_steps.Item(.StepFollowing).ConnectionPoint(0, x2, y2)

            'IF THE STEP IN A "IF" OR "OR" BRANCH
            branchNo = StepConnection.InWhichOrBranch
            color = IIf(opXor, m_BackColor, m_steps.Item(.WorkFlowStep).Color(.Result))
        End With

        drawingSurface = m_Form.picWorkplace.CreateGraphics
        drawPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(color))

        ' Result 0 draws an elbow through a vertical leg 26 px left of whichever endpoint has the
        ' smaller x. For example, (100,50) to (300,120) runs (100,50)-(74,50)-(74,120)-(300,120).
        ' Results 1 and 2 are routed below; any other Result draws nothing.
        Select Case StepConnection.Result

            Case 0 'Normal
                If x1 <= x2 Then 'Forward connection
                    drawingSurface.DrawLine(drawPen, x1, y1, x1 - arrowHeadSize, y1)
                    drawingSurface.DrawLine(drawPen, x1 - arrowHeadSize, y1, x1 - arrowHeadSize, y2)
                    drawingSurface.DrawLine(drawPen, x1 - arrowHeadSize, y2, x2, y2)
                Else 'Backward connection
                    drawingSurface.DrawLine(drawPen, x2, y2, x2 - arrowHeadSize, y2)
                    drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y2, x2 - arrowHeadSize, y1)
                    drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y1, x1, y1)
                End If
            ' When the target is at or left of the source's x, the line drops 30 px below the
            ' lower endpoint, runs to one pixel before the target's x and rises to it, with a
            ' chevron at the middle of the horizontal run. A target to the right and not lower
            ' takes the same route with the chevron flipped. A target lower-right gets a straight
            ' line with a DrawArrow head.
            Case 2
                Dim forwardLengh As Integer = 30
                arrowHeadSize = 1
                If x1 >= x2 Then 'Backward connection
                    If y2 >= y1 Then
                        drawingSurface.DrawLine(drawPen, x1, y1, x1, y2 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x1, y2 + forwardLengh, x2 - arrowHeadSize, y2 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y2 + forwardLengh, x2 - arrowHeadSize, y2)
                        beginPoint.X = (x1 + x2 - arrowHeadSize) / 2
                        beginPoint.Y = y2 + forwardLengh
                        endPoint.X = ((x1 + x2 - arrowHeadSize) / 2) + arrowOffset
                        endPoint.Y = (y2 + forwardLengh)
                        DrawSimpleArrow(drawingSurface, drawPen, beginPoint, endPoint)
                    Else
                        drawingSurface.DrawLine(drawPen, x1, y1, x1, y1 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x1, y1 + forwardLengh, x2 - arrowHeadSize, y1 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y1 + forwardLengh, x2 - arrowHeadSize, y2)
                        beginPoint.X = (x1 + x2 - arrowHeadSize) / 2
                        beginPoint.Y = y1 + forwardLengh
                        endPoint.X = ((x1 + x2 - arrowHeadSize) / 2) + arrowOffset
                        endPoint.Y = (y1 + forwardLengh)
                        DrawSimpleArrow(drawingSurface, drawPen, beginPoint, endPoint)
                    End If
                ElseIf y1 >= y2 Then
                    drawingSurface.DrawLine(drawPen, x1, y1, x1, y1 + forwardLengh)
                    drawingSurface.DrawLine(drawPen, x1, y1 + forwardLengh, x2 - arrowHeadSize, y1 + forwardLengh)
                    drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y1 + forwardLengh, x2 - arrowHeadSize, y2)
                    beginPoint.X = (x1 + x2 - arrowHeadSize) / 2
                    beginPoint.Y = y1 + forwardLengh
                    endPoint.X = ((x1 + x2 - arrowHeadSize) / 2) - arrowOffset
                    endPoint.Y = y1 + forwardLengh
                    DrawSimpleArrow(drawingSurface, drawPen, beginPoint, endPoint)
                Else '这段代码是3.61添加的，用于向前的或支路，不能走直线，否则标准路和非标准路的箭头方向会相反。
                    drawingSurface.DrawLine(drawPen, x1, y1, x2, y2)
                    beginPoint.X = x1
                    beginPoint.Y = y1
                    endPoint.X = x2
                    endPoint.Y = y2
                    DrawArrow(drawingSurface, drawPen, beginPoint, endPoint)
                End If
            ' The elbow routes are used only when the target is at or left of the source's x, with
            ' a 2 px inset and no chevron. Any target to the right gets a straight line with a
            ' DrawArrow head.
            Case 1
                Dim forwardLengh As Integer = 30
                arrowHeadSize = 2
                If x1 >= x2 Then 'Backward connection
                    If y2 >= y1 Then
                        drawingSurface.DrawLine(drawPen, x1, y1, x1, y2 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x1, y2 + forwardLengh, x2 - arrowHeadSize, y2 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y2 + forwardLengh, x2 - arrowHeadSize, y2)
                    Else
                        drawingSurface.DrawLine(drawPen, x1, y1, x1, y1 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x1, y1 + forwardLengh, x2 - arrowHeadSize, y1 + forwardLengh)
                        drawingSurface.DrawLine(drawPen, x2 - arrowHeadSize, y1 + forwardLengh, x2 - arrowHeadSize, y2)
                    End If
                Else '这段代码是3.61添加的，用于向前的或支路，不能走直线，否则标准路和非标准路的箭头方向会相反。
                    drawingSurface.DrawLine(drawPen, x1, y1, x2, y2)
                    beginPoint.X = x1
                    beginPoint.Y = y1
                    endPoint.X = x2
                    endPoint.Y = y2
                    DrawArrow(drawingSurface, drawPen, beginPoint, endPoint)
                End If
        End Select

        drawPen.Dispose()
        drawingSurface.Dispose()
    End Sub

    Private Function IsPointAtLine(ByVal X As Single, ByVal Y As Single, ByVal xLineStart As Single, ByVal yLineStart As Single, ByVal xLineEnd As Single, ByVal yLineEnd As Single) As Boolean
        Dim s As Single, lLine As Single

        ' Points more than 10 px outside the line's bounding box are rejected first, so points far
        ' along the line's extension never count.
        If IIf(xLineStart >= xLineEnd, (X > xLineStart + 10) Or (X < xLineEnd - 10), (X < xLineStart - 10) Or (X > xLineEnd + 10)) Then
            Exit Function 'The point X,Y isn't between xLinEnd and xLineBegin
        End If
        If IIf(yLineStart >= yLineEnd, (Y > yLineStart + 10) Or (Y < yLineEnd - 10), (Y < yLineStart - 10) Or (Y > yLineEnd + 10)) Then
            Exit Function 'The point X,Y isn't between ylinEnd and yLineBegin.
        End If

        ' s is twice the area of the triangle formed by the point and the segment ends, and lLine
        ' is the squared length, so distance = s / sqrt(lLine). Testing s squared < 100 times
        ' lLine therefore means a distance under 10 px, without a square root. Example: segment
        ' (0,0)-(100,0) and point (50,5) give s = 500 and lLine = 10000; 250000 < 1000000, so it
        ' is a hit. A zero-length segment gives s = 0 and never hits.
        s = Math.Abs(X * (yLineEnd - yLineStart) + xLineStart * (Y - yLineEnd) + xLineEnd * (yLineStart - Y))
        lLine = (xLineEnd - xLineStart) * (xLineEnd - xLineStart) + (yLineEnd - yLineStart) * (yLineEnd - yLineStart)
        IsPointAtLine = (s * s < 100 * lLine)
    End Function

    Private Sub CollectionToArray(ByVal colFrom As Collection, ByVal arrayTo As Object())
        ' Items go to indices 1 through Count; index 0 is left empty.
        ReDim arrayTo(colFrom.Count)
        Dim i As Integer
        Dim item As Object

        i = 1
        For Each item In colFrom
            arrayTo(i) = item
            i = i + 1
        Next
        Exit Sub
    End Sub

    Private Function FindPath(ByVal stepconn As TStepConnection, ByVal steps As TSteps, ByVal stepConnsBookmarkArray As Object()) As Boolean
        Dim iStep As TStep
        Dim workflowStepConnection As TStepConnection ' Copy with filtering.
        Dim stepConns As Collection

        ' A workflow Tag of 1 means no loop was found. FindPathBetween sets it to 3 when it
        ' reaches the goal, and that value is what is tested below.
        Me.Tag = 1 '默认为没有回路
        '考虑新步骤在删除时，不加入数据库的情况
        For Each iStep In Me.Steps
            iStep.Tag = TSteps.EnumTag.NotSearched
        Next
        ' Connection tags are reset on a Copy before the search.
        workflowStepConnection = StepConnections.Copy
        Do While Not workflowStepConnection.EOF
            workflowStepConnection.Tag = TSteps.EnumTag.NotSearched
            workflowStepConnection.MoveNext()
        Loop
        workflowStepConnection.MoveFirst()
        iStep = Me.Steps.Item(stepconn.StepFollowing)
        ' A predefined target (Location not -1) is never part of a loop, so the search is not run.
        If iStep.Location <> -1 Then ' 不是直线型的步骤
            FindPath = False  '回路失败
            Exit Function
        End If
        ' The target is pre-marked HasCycle as the goal marker and the source is reset to
        ' NotSearched. The search then starts at the target and looks for a way back to the
        ' source.
        iStep.Tag = TSteps.EnumTag.HasCycle '添加一个末端元素标记为3的步骤
        iStep = Me.Steps.Item(stepconn.WorkFlowStep)
        iStep.Tag = TSteps.EnumTag.NotSearched
        iStep = Nothing
        stepConns = New Collection
        ' 塞入tag为3的步骤
        FindPathBetween(stepconn.StepFollowing, stepconn.WorkFlowStep, steps, stepConns)
        ' On success, if any row in this copy carries tag 1, ReCheckLoop is run from each
        ' collected step to pull in the steps feeding it. The collected markers are then copied
        ' into the array.
        If CInt(Me.Tag) = 3 Then
            workflowStepConnection.Filter("tag=1") 'Connections in loops has been found out.
            If workflowStepConnection.RecordCount > 0 Then
                For Each iStep In steps
                    Me.ReCheckLoop(iStep.id, steps)
                Next
            End If
            Me.CollectionToArray(stepConns, stepConnsBookmarkArray)
            FindPath = True
        Else
            FindPath = False
        End If

    End Function

    Private Sub FindPathBetween(ByVal stepIdFrom As String, ByVal stepIdTo As String, ByVal steps As TSteps, ByVal stepConnCollection As Collection)
        Dim workflowStepConnection As TStepConnection ' Copy with filtering.
        Dim iStepFrom As TStep
        Dim iStepFollowing As TStep

        ' A depth-first search over a fresh Copy, filtered to the connections leaving stepIdFrom;
        ' connections or targets flagged DEL are ignored. Step Tags carry the state: NotSearched,
        ' WasSearched once entered, HasCycle when on a path to the goal, and 2 when the goal was
        ' not reached from that step.
        workflowStepConnection = StepConnections.Copy
        workflowStepConnection.Filter("step='" & stepIdFrom & "'")
        iStepFrom = Me.Steps.Item(stepIdFrom)
        Do While Not workflowStepConnection.EOF
            iStepFollowing = Me.Steps.Item(workflowStepConnection.StepFollowing)
            If workflowStepConnection.EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL And iStepFollowing.EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL Then
                With iStepFollowing
                    ' Reaching a HasCycle step or the goal itself sets the workflow Tag to 3 and
                    ' marks the current step HasCycle. The goal is then marked and searched
                    ' onward, so steps beyond it that lead back are found too.
                    If .Tag = TSteps.EnumTag.HasCycle Or .id = stepIdTo Then '找到路径
                        Me.Tag = 3  '回路成功
                        iStepFrom.Tag = TSteps.EnumTag.HasCycle
                        ' Only the integer 1 is added, so the collection's Count is the number of
                        ' path edges recorded, not a set of bookmarks.
                        stepConnCollection.Add(1)
                        If .Tag <> TSteps.EnumTag.HasCycle Then
                            .Tag = TSteps.EnumTag.HasCycle
                            Me.FindPathBetween(iStepFollowing.id, stepIdTo, steps, stepConnCollection)
                        End If
                    ' Predefined steps, and steps already marked 2, become dead ends.
                    ElseIf .Tag = 2 Or .Location <> -1 Then '直线的启示节点或结束节点
                        iStepFollowing.Tag = 2
                    ' A step already entered is not re-entered, which keeps the search from going
                    ' round an existing cycle forever.
                    ElseIf .Tag = TSteps.EnumTag.WasSearched Then ' 搜索过
                        If iStepFrom.Tag = TSteps.EnumTag.NotSearched Then
                            iStepFrom.Tag = TSteps.EnumTag.WasSearched '不会进入这一级，直接返回
                        End If
                    ElseIf .Tag = TSteps.EnumTag.NotSearched Then ' 没有搜索过
                        If iStepFrom.Tag = TSteps.EnumTag.NotSearched Then
                            iStepFrom.Tag = TSteps.EnumTag.WasSearched
                        End If
                        Me.FindPathBetween(.id, stepIdTo, steps, stepConnCollection)
                        ' After recursing, a HasCycle result spreads to the current step and
                        ' records an edge. A dead end sets the current step to 0 unless it is
                        ' already on a path. Any other outcome tags this connection row 1 for
                        ' ReCheckLoop.
                        If .Tag = TSteps.EnumTag.HasCycle Then
                            iStepFrom.Tag = TSteps.EnumTag.HasCycle
                            stepConnCollection.Add(1)
                        ElseIf .Tag = 2 Then
                            If iStepFrom.Tag <> TSteps.EnumTag.HasCycle Then
                                iStepFrom.Tag = 0
                            End If
                        Else
                            workflowStepConnection.Tag = 1 ' 添加节点
                        End If
                    End If
                End With
            End If
            workflowStepConnection.MoveNext()
        Loop
        ' A step on a path joins the result set. A step still NotSearched after all its outgoing
        ' connections is marked 2.
        If iStepFrom.Tag = TSteps.EnumTag.HasCycle Then
            steps.addItem(iStepFrom)
        ElseIf iStepFrom.Tag = TSteps.EnumTag.NotSearched Then
            iStepFrom.Tag = 2 '回路失败
        End If

    End Sub

    Private Sub ReCheckLoop(ByVal stepIdFrom As String, ByVal steps As TSteps)
        Dim iStep As TStep
        Dim workflowStepConnection As TStepConnection

        workflowStepConnection = StepConnections.Copy
        ' For each connection tagged 1 that arrives at stepIdFrom, a source step still WasSearched
        ' is promoted to HasCycle, added to the result set and searched from in turn. Because
        ' promotion happens before recursing, each step is handled once and the recursion ends.
        workflowStepConnection.Filter("stepFollowing='" & stepIdFrom & "' AND tag=1")
        Do While Not workflowStepConnection.EOF
            iStep = Me.Steps.Item(workflowStepConnection.WorkFlowStep)
            If iStep.Tag = TSteps.EnumTag.WasSearched Then
                iStep.Tag = TSteps.EnumTag.HasCycle '标记为回路中步骤
                steps.addItem(iStep)
                workflowStepConnection.Tag = TSteps.EnumTag.NotSearched '表示是回路中的一条线
                iStep = Nothing
                ReCheckLoop(workflowStepConnection.WorkFlowStep, steps)
            End If
            workflowStepConnection.MoveNext()
        Loop
    End Sub

    Private Function IsKeyLoopStep(ByVal workStep As TStep, ByVal loopNum As Long) As Boolean
        Dim steporder As Integer
        Dim step_stepconn As TStepConnection

        step_stepconn = StepConnections.Copy
        steporder = 0
        ' A step is key to a loop when fewer than two of its live incoming connections carry the
        ' loop bit; failing that, it is key when fewer than two of its live outgoing ones do. Only
        ' a step with two or more of each is not key. For example, a step reached by a single loop
        ' connection is key, so removing it removes the whole loop.
        step_stepconn.Filter("stepFollowing='" & workStep.id() & "' AND editMode<>" & Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL)
        Do While Not step_stepconn.EOF
            ' The loop-bit test is a non-zero bitwise And between LoopFlag and loopNum.
            If step_stepconn.LoopFlag And loopNum Then
                If steporder >= 1 Then Exit Do
                steporder = 1
            End If
            step_stepconn.MoveNext()
        Loop
        If step_stepconn.EOF Then
            IsKeyLoopStep = True ' 是关键步骤
        Else
            steporder = 0
            step_stepconn.Filter("step='" & workStep.id() & "' AND editMode<>" & Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL)
            Do While Not step_stepconn.EOF
                If step_stepconn.LoopFlag And loopNum Then
                    If steporder >= 1 Then Exit Do
                    steporder = 1
                End If
                step_stepconn.MoveNext()
            Loop
            If step_stepconn.EOF Then
                IsKeyLoopStep = True ' 是关键步骤
            End If
        End If
    End Function

    Private Function IsKeyLoopConn(ByVal stepconn As TStepConnection, ByVal loopNum As Long) As Boolean '用于判断一个环是否为关键环
        Dim workflowStepConnection As TStepConnection 'Copy with filtering.

        workflowStepConnection = StepConnections.Copy
        ' Returns False as soon as another live connection from the same source to a different
        ' target, or into the same target from a different source, carries the loop bit. True
        ' means neither end has a parallel loop connection, and RemoveLoopConn then drops the
        ' loop.
        workflowStepConnection.Filter("step='" & stepconn.WorkFlowStep & "' AND stepFollowing<>'" & stepconn.StepFollowing & "' AND editMode<>" & Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL)
        Do While Not workflowStepConnection.EOF
            If workflowStepConnection.LoopFlag And loopNum Then
                Exit Function  '是关键环
            End If
            workflowStepConnection.MoveNext()
        Loop
        workflowStepConnection = StepConnections.Copy
        workflowStepConnection.Filter("stepFollowing='" & stepconn.StepFollowing & "' AND step<>'" & stepconn.WorkFlowStep & "' AND editMode<>" & Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL)
        Do While Not workflowStepConnection.EOF
            If workflowStepConnection.LoopFlag And loopNum Then
                Exit Function '是关键环
            End If
            workflowStepConnection.MoveNext()
        Loop
        IsKeyLoopConn = True '最后的结果是一个非关键环
    End Function

    Private Sub RemoveLoopConn(ByVal stepconn As TStepConnection)
        Dim loopNum As Long
        Dim loopFlag As Long

        ' Walks the bits of LoopFlag from the lowest upwards, shifting with integer division by 2;
        ' flag 5 tests loop 1, then loop 4.
        loopFlag = stepconn.LoopFlag
        loopNum = 1
        Do While loopFlag
            If loopFlag And 1 Then
                If IsKeyLoopConn(stepconn, loopNum) Then Me.RemoveLoop(loopNum)
            End If
            loopFlag = loopFlag \ 2
            loopNum = loopNum * 2
        Loop
    End Sub

    Private Sub RemoveLoopStep(ByVal workStep As TStep)
        Dim loopNum As Long
        Dim loopFlag As Long

        ' The same bit walk for a step. Each loop for which the step is key is removed from every
        ' step and connection.
        loopFlag = workStep.LoopFlag
        loopNum = 1
        Do While loopFlag
            If loopFlag And 1 Then
                If IsKeyLoopStep(workStep, loopNum) Then Me.RemoveLoop(loopNum)
            End If
            loopFlag = loopFlag \ 2
            loopNum = loopNum * 2
        Loop
    End Sub

    Private Sub AddLoop(ByVal loopNum As Double, ByVal steps As TSteps, ByVal stepConnsBMArray As Object())
        Dim stepItem As TStep
        Dim stepconns As TStepConnection

        ' The bit is ORed into each live step of the loop set, then into each live connection
        ' whose ends are both in the set. steps.Item returns Nothing for absent ids, which leaves
        ' out connections that leave the loop.
        For Each stepItem In steps
            With stepItem
                If .EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL Then
                    .LoopFlag = Me.PDMOr(.LoopFlag, loopNum)
                End If
            End With
        Next
        stepconns = StepConnections.StepClone()
        Do While Not stepconns.EOF
            With stepconns
                If .EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL AndAlso steps.Item(.WorkFlowStep) IsNot Nothing AndAlso steps.Item(.StepFollowing) IsNot Nothing Then
                    .LoopFlag = Me.PDMOr(.LoopFlag, loopNum)
                End If
            End With
            stepconns.MoveNext()
        Loop

    End Sub

    Private Sub RemoveLoop(ByVal loopNumber As Long)
        Dim workStep As TStep
        Dim workflowStepConnection As TStepConnection

        ' Non-positive numbers are ignored. The bit is cleared from every live step through PDMAnd
        ' with Not loopNumber (flag 7 with loop 4 becomes 3), and from every live connection with
        ' a plain Long And Not. This walks m_StepConn's own cursor and rewinds it to the first row
        ' afterwards.
        If loopNumber <= 0 Then
            Exit Sub
        End If

        For Each workStep In Me.Steps
            With workStep
                If .EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL Then
                    .LoopFlag = Me.PDMAnd(.LoopFlag, Not loopNumber)
                End If
            End With
        Next

        workflowStepConnection = StepConnections
        workflowStepConnection.MoveFirst()

        Do While Not workflowStepConnection.EOF
            With workflowStepConnection
                If .EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.DEL Then
                    .LoopFlag = (workflowStepConnection.LoopFlag And Not loopNumber)
                End If
            End With
            workflowStepConnection.MoveNext()
        Loop
        workflowStepConnection.MoveFirst()
    End Sub


    Private Sub DrawSimpleArrow(ByVal drawingSurface As System.Drawing.Graphics, ByVal drawPen As System.Drawing.Pen, ByVal beginPoint As TPoint, ByVal endPoint As TPoint)
        Dim sideP1 As TPoint, sideP2 As TPoint

        ' Draws a chevron whose tip is beginPoint and whose arms end arrowOffset above and below
        ' endPoint.X. For example, begin (200,150) and end (210,150) give arms to (210,140) and
        ' (210,160), so the chevron points left.
        sideP1.X = endPoint.X
        sideP1.Y = endPoint.Y - arrowOffset
        sideP2.X = endPoint.X
        sideP2.Y = endPoint.Y + arrowOffset

        drawingSurface.DrawLine(drawPen, beginPoint.X, beginPoint.Y, sideP1.X, sideP1.Y)
        drawingSurface.DrawLine(drawPen, beginPoint.X, beginPoint.Y, sideP2.X, sideP2.Y)
    End Sub
    Private Sub DrawArrowNew(ByVal drawingSurface As System.Drawing.Graphics, ByVal drawPen As System.Drawing.Pen, ByVal BeginPoint As TPoint, ByVal EndPoint As TPoint)
        Dim angle As Double '用来计算箭头的倾斜角
        Dim arrowSideLength As Integer = 2 '用于确定箭头的角度
        Dim arrowHeight As Integer = 4 '用于确定箭头的高度
        Dim arrowPoint As TPoint '箭头预定交点
        Dim slope As Double
        Dim centerPoint, lefttPoint, rightPoint As TPoint
        Dim TrainglerBreadth As Double '箭头底边的宽度
        Dim tempBreadth As Double
        tempBreadth = 8
        Dim halfArrowBreadth As Integer
        halfArrowBreadth = 3 '箭头底边长度的一半

        '首先，确定箭头的中心点
        centerPoint.X = (BeginPoint.X + EndPoint.X) / 2
        centerPoint.Y = (BeginPoint.Y + EndPoint.Y) / 2
        If BeginPoint.Y = EndPoint.Y Then '确定由于上下关系而产生的向前以及向后的关系
            lefttPoint.Y = BeginPoint.Y - halfArrowBreadth
            rightPoint.Y = BeginPoint.Y + halfArrowBreadth
            lefttPoint.X = Math.Sign(BeginPoint.X - EndPoint.X) * tempBreadth + centerPoint.X
            rightPoint.X = lefttPoint.X
        ElseIf BeginPoint.X = EndPoint.X Then '确定由于左右关系而产生向前和向后的关系
            lefttPoint.X = BeginPoint.X - halfArrowBreadth
            rightPoint.X = BeginPoint.X + halfArrowBreadth
            lefttPoint.Y = centerPoint.Y + Math.Sign(BeginPoint.Y - EndPoint.Y) * tempBreadth
            rightPoint.Y = lefttPoint.Y
        Else
            slope = (BeginPoint.Y - EndPoint.Y) / (BeginPoint.X - EndPoint.X) '计算出箭头的斜率
            angle = Math.Atan(slope) '由斜率获得箭头与X轴之间的倾斜角，注意：斜率与倾斜角不等价
            Dim tempPoint As TPoint
            Dim topTowardSide As Integer = 100
            Dim Height As Integer
            Dim TrainBreadth As Integer
            Height = Math.Sqrt((Math.Pow(topTowardSide, 2)) / 2)
            TrainBreadth = Math.Sqrt(Math.Pow(Height, 2) / 2)
            tempPoint.X = (centerPoint.X - TrainBreadth)
            tempPoint.Y = (centerPoint.Y - TrainBreadth)
            lefttPoint.X = tempPoint.X + Height * Math.Sin(angle)
            lefttPoint.Y = tempPoint.Y - Height * Math.Cos(angle)

            arrowPoint.X = centerPoint.X + Math.Abs(Math.Cos(angle)) * arrowHeight * Math.Sign(BeginPoint.X - EndPoint.X)
            arrowPoint.Y = centerPoint.Y + Math.Abs(Math.Sin(angle)) * arrowHeight * Math.Sign(BeginPoint.Y - EndPoint.Y)
            rightPoint.X = arrowPoint.X - Math.Sign(slope) * arrowHeight * Math.Tan(arrowSideLength) * (Math.Abs(Math.Sin(angle)))
            rightPoint.Y = arrowPoint.Y - Math.Sign(slope) * arrowHeight * Math.Tan(arrowSideLength) * (Math.Abs(Math.Cos(angle)))
        End If
        drawingSurface.DrawLine(drawPen, centerPoint.X, centerPoint.Y, lefttPoint.X, lefttPoint.Y)
        drawingSurface.DrawLine(drawPen, centerPoint.X, centerPoint.Y, rightPoint.X, rightPoint.Y)
    End Sub

    Private Sub DrawArrow(ByVal drawingSurface As System.Drawing.Graphics, ByVal drawPen As System.Drawing.Pen, ByVal beginPoint As TPoint, ByVal endPoint As TPoint)
        Dim angle As Double '用来计算箭头的倾斜角
        Dim arrowSideLength As Integer = 2 '用于确定箭头的角度
        Dim arrowHeight As Integer = 4 '用于确定箭头的高度
        Dim arrowPoint As TPoint '箭头预定交点
        Dim slope As Double
        Dim centerPoint, lefttPoint, rightPoint As TPoint
        Dim TrainglerBreadth As Double '箭头底边的宽度
        Dim tempBreadth As Double
        tempBreadth = 8
        Dim halfArrowBreadth As Integer
        halfArrowBreadth = 3 '箭头底边长度的一半

        '首先，确定箭头的中心点
        centerPoint.X = (beginPoint.X + endPoint.X) / 2
        centerPoint.Y = (beginPoint.Y + endPoint.Y) / 2
        ' The arrow's tip is the midpoint of the segment. Horizontal or vertical segments get arms
        ' 8 px back toward beginPoint, 3 px either side: (100,50) to (300,50) gives tip (200,50)
        ' and arms to (192,47) and (192,53), pointing toward endPoint.
        If beginPoint.Y = endPoint.Y Then '确定由于上下关系而产生的向前以及向后的关系
            lefttPoint.Y = beginPoint.Y - halfArrowBreadth
            rightPoint.Y = beginPoint.Y + halfArrowBreadth
            lefttPoint.X = Math.Sign(beginPoint.X - endPoint.X) * tempBreadth + centerPoint.X
            rightPoint.X = lefttPoint.X
        ElseIf beginPoint.X = endPoint.X Then '确定由于左右关系而产生向前和向后的关系
            lefttPoint.X = beginPoint.X - halfArrowBreadth
            rightPoint.X = beginPoint.X + halfArrowBreadth
            lefttPoint.Y = centerPoint.Y + Math.Sign(beginPoint.Y - endPoint.Y) * tempBreadth
            rightPoint.Y = lefttPoint.Y
        Else
            ' For sloped segments, the arm base lies arrowHeight pixels from the tip toward
            ' beginPoint along the line. The two arms are offset from that base in opposite
            ' directions by a length scaled with Math.Tan(arrowSideLength), which takes radians.
            ' The results are rounded into the Integer TPoint fields.
            slope = (beginPoint.Y - endPoint.Y) / (beginPoint.X - endPoint.X) '计算出箭头的斜率
            angle = Math.Atan(slope) '由斜率获得箭头与X轴之间的倾斜角，注意：斜率与倾斜角不等价

            arrowPoint.X = (centerPoint.X + Math.Abs(Math.Cos(angle)) * arrowHeight * Math.Sign(beginPoint.X - endPoint.X))
            arrowPoint.Y = (centerPoint.Y + Math.Abs(Math.Sin(angle)) * arrowHeight * Math.Sign(beginPoint.Y - endPoint.Y))
            lefttPoint.X = (arrowPoint.X + Math.Sign(slope) * arrowHeight * Math.Tan(arrowSideLength) * Math.Abs(Math.Sin(angle)))
            rightPoint.X = (arrowPoint.X - Math.Sign(slope) * arrowHeight * Math.Tan(arrowSideLength) * Math.Abs(Math.Sin(angle)))
            lefttPoint.Y = (arrowPoint.Y + Math.Sign(slope) * arrowHeight * Math.Tan(arrowSideLength) * Math.Abs(Math.Cos(angle)))
            rightPoint.Y = (arrowPoint.Y - Math.Sign(slope) * arrowHeight * Math.Tan(arrowSideLength) * Math.Abs(Math.Cos(angle)))
        End If
        drawingSurface.DrawLine(drawPen, centerPoint.X, centerPoint.Y, lefttPoint.X, lefttPoint.Y)
        drawingSurface.DrawLine(drawPen, centerPoint.X, centerPoint.Y, rightPoint.X, rightPoint.Y)
    End Sub

    Private Sub DrawBranchNo(ByVal BeginPoint As TPoint, ByVal EndPoint As TPoint, ByVal intBranchNo As Integer)
        Dim sText As String

        If intBranchNo = 0 Then
            sText = ""
        ElseIf intBranchNo = 1 Then
            sText = ResourceComm.GetResourceInfo("C_union")
        ElseIf intBranchNo = 2 Then
            sText = ResourceComm.GetResourceInfo("C_or")
        End If
    End Sub

    Private disposedValue As Boolean = False        ' 检测冗余的调用

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The tree node is removed before UnBindToForm because UnBindToTreeView needs m_Form. Once
        ' disposedValue is set, later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                UnBindToTreeView()
                UnBindToForm()
                m_SelectedStep = Nothing
                m_SelectedConn = Nothing
                m_steps = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic 添加此代码是为了正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Sub New()
        ' The suffixes are filled before InitSteps, which reads them through PredefinedStepId. Id
        ' has not been assigned yet, so the three predefined step ids hold only their suffix until
        ' the first Id assignment re-keys them.
        PredefinedStepShortIdSuffix(0) = "Entry"
        PredefinedStepShortIdSuffix(1) = "Success"
        PredefinedStepShortIdSuffix(2) = "Failure"
        Call InitSteps()
    End Sub
End Class

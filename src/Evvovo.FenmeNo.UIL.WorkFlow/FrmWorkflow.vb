' Provides a graphical editor for workflow templates. Several workflows can be open at once: each
' is a root node in tvHierarchyView with its steps as child nodes, and only m_curWorkflow is bound
' to the drawing surface picWorkplace and to the tree. Switching workflows unbinds the current one
' before the next is bound, and m_Workflows holds every loaded instance keyed by id. Steps are
' moved by dragging their pictures. Connections are drawn by dragging from a router picture on one
' step to a router on another, with rubber-band and highlight feedback until the button is
' released. Saving checks required fields, persists through dbSave and writes a log entry,
' unloading or closing asks about unsaved changes, and IsShowPopup turns the form into a mode
' where editing commands are disabled or hidden and no save prompt appears.
#Region "引用"

Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.WorkFlow.WfMgr
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource

#End Region

Public Class FrmWorkflow
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm


#Region "常数 窗体变量"
#Region "被初始化常数"
    Private Const moduleName As String = "Form.WorkflowEditor" '子例程名

    Private Const BorderWidth As Short = 120
    Private Const BorderHeight As Short = 405

    '连接标记
    Private Const clsidRouter As String = "rou"
    Private Const clsidStepConnection As String = "sc"
#End Region

#Region "工具栏"
    '工具栏：
    ' ** Workflow
    Private Const keyWkfNew As String = "WkfNew"
    Private Const keyWkfOpen As String = "WkfOpen"
    Private Const keyWkfSave As String = "WkfSave"
    ''' <summary>
    ''' Besides naming the toolbar button, this key is used with tbWorkflow.Items to enable the Save
    ''' As button after a successful save and disable it after a failed save or a Save As.
    ''' </summary>
    Private Const keyWkfSaveAs As String = "WkfSaveAs"
    Private Const keyWkfClose As String = "WkfClose"
    Private Const keyWkfReload As String = "WkfReload"
    Private Const keyWkfProp As String = "WkfProp"
    ' ** Step
    Private Const keyStepNew As String = "StepNew"
    Private Const keyStepDelete As String = "StepDelete"
    Private Const keyStepProp As String = "StepProp"

    Private Const keyWorkFlow As String = "Workflow"
    Private Const keyStep As String = "Step"

    Private Const keyExit As String = "exit"
#End Region

#End Region

#Region "窗体变量"
    ''' <summary>
    ''' Workflow bound to the form and tree, or Nothing when none is loaded. Most menu handlers exit
    ''' early when it is Nothing. WorkflowUnLoad reassigns it to another loaded workflow, which is
    ''' why the closing loop can keep reading it until it becomes Nothing.
    ''' </summary>
    Private m_curWorkflow As TWorkFlow

    ''' <summary>
    ''' Shared by several handlers with different meanings. While a step is dragged it holds the
    ''' grab offset inside the step picture. While a connection is dragged it holds the last
    ''' rubber-band end point in workplace coordinates. After a right-click on the workplace it
    ''' holds the click point, which StepNew_Click uses as the position of the new step.
    ''' </summary>
    Private m_xMoveSave As Integer
    Private m_yMoveSave As Integer

    ''' <summary>
    ''' Connection being drawn by a router drag. It is created on left MouseDown over a router,
    ''' updated on each MouseMove and set to Nothing on left MouseUp. PicRouterViewMouseMove does
    ''' nothing while it is Nothing.
    ''' </summary>
    Private m_StepConn As TStepConnection

    ''' <summary>
    ''' True after WorkflowNew and False after WorkflowOpen. WorkFlowSave reads it to choose the
    ''' "create" or the "edit" log message.
    ''' </summary>
    Private ifCreate As Boolean

    Public SaveAsName As String
#End Region

#Region "成员变量"
    ' Workflow instances
    Public m_Workflows As New TWorkFlows
    ''' <summary>
    ''' When False the form only displays workflows: SetCtrlEnabled disables the editing buttons,
    ''' the context menus hide their editing items, closing skips the unload loop, and
    ''' WorkflowUnLoad does not ask about unsaved data.
    ''' </summary>
    Public IsShowPopup As Boolean = True
    ''' <summary>
    ''' picStepView and lblStepId are indexed by the same integer, which a step label carries in its
    ''' Tag. The Tag of each step picture holds the key used with m_curWorkflow.Steps.
    ''' </summary>
    Public picStepView As New Collection
    Public picRouterView As New Collection
    Public lblStepId As New Collection
#End Region

#Region "相关事件"

    ''' <summary>
    ''' SetCtrlEnabled reads IsShowPopup only here, so a caller must set IsShowPopup before the form
    ''' loads for the toolbar state to match.
    ''' </summary>
    Private Sub frmWorkflow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        InitText()
        Evvovo.FenmeNo.UIL.Common.UilCommFunc.InitTreeView(tvHierarchyView)
        SetCtrlEnabled()
    End Sub
    ''' <summary>
    ''' Loads captions, tooltips and icons from the resource store. Several tooltips are built by
    ''' joining a verb resource with the "workflow template" noun resource, so both keys must exist.
    ''' </summary>
    Private Sub InitText()
        StepNew.Text = ResourceComm.GetResourceInfo("C_newstep")
        StepNew.ToolTipText = ResourceComm.GetResourceInfo("C_currtemnewstep")

        StepDelete.Text = ResourceComm.GetResourceInfo("C_delstep")
        StepDelete.ToolTipText = ResourceComm.GetResourceInfo("C_delcurrtemstep")

        StepProp.Text = ResourceComm.GetResourceInfo("C_steppro")
        StepProp.ToolTipText = ResourceComm.GetResourceInfo("C_currsteppro")

        ExitToolStripButton.Text = ResourceComm.GetResourceInfo("C_exit")
        ExitToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_exitwftemeditor")

        WkfNew.Text = ResourceComm.GetResourceInfo("C_New")
        WkfNew.ToolTipText = ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("C_workprotem")

        WkfOpen.Text = ResourceComm.GetResourceInfo("C_open")
        WkfOpen.ToolTipText = ResourceComm.GetResourceInfo("C_open") + ResourceComm.GetResourceInfo("C_workprotem")

        WkfSave.Text = ResourceComm.GetResourceInfo("C_save")
        WkfSave.ToolTipText = ResourceComm.GetResourceInfo("C_save") + ResourceComm.GetResourceInfo("C_workprotem")

        WkfSaveAs.Text = ResourceComm.GetResourceInfo("C_saveas")
        WkfSaveAs.ToolTipText = ResourceComm.GetResourceInfo("C_saveas") + ResourceComm.GetResourceInfo("C_workprotem")

        WkfClose.Text = ResourceComm.GetResourceInfo("C_close")
        WkfClose.ToolTipText = ResourceComm.GetResourceInfo("C_closcurrwftem")

        WkfReload.Text = ResourceComm.GetResourceInfo("C_heavy")
        WkfReload.ToolTipText = ResourceComm.GetResourceInfo("C_reloadcurrwftem")

        WkfProp.Text = ResourceComm.GetResourceInfo("C_property")
        WkfProp.ToolTipText = ResourceComm.GetResourceInfo("C_wftempro")

        ToolStripMenuItemNewStep.Text = ResourceComm.GetResourceInfo("C_newstep")
        ToolStripMenuItemWkfProp.Text = ResourceComm.GetResourceInfo("C_temproperty")
        ToolStripMenuItemReload.Text = ResourceComm.GetResourceInfo("C_reload")
        ToolStripMenuItemSave.Text = ResourceComm.GetResourceInfo("C_save")
        ToolStripMenuItemClose.Text = ResourceComm.GetResourceInfo("C_close")
        ToolStripMenuItemStepConnectionDelete.Text = ResourceComm.GetResourceInfo("C_deljoin")
        ToolStripMenuItemNewWorkFlow.Text = ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("M_workflowTem")
        ToolStripMenuItemOpenWorkFlow.Text = ResourceComm.GetResourceInfo("C_open") + ResourceComm.GetResourceInfo("M_workflowTem")
        OrToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_or")
        AndToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_union")
        ToolStripMenuItemDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemProp.Text = ResourceComm.GetResourceInfo("C_property")

        Me.Text = ResourceComm.GetResourceInfo("T_wftemedit")

        WkfNew.Image = ResourceComm.GetResourceImage("ICO_NewWorkFlow")
        WkfOpen.Image = ResourceComm.GetResourceImage("ICO_Open")
        WkfSave.Image = ResourceComm.GetResourceImage("IMA_Save")
        WkfSaveAs.Image = ResourceComm.GetResourceImage("IMA_SaveAs")
        WkfClose.Image = ResourceComm.GetResourceImage("ICO_CloseWorkFlow")
        WkfReload.Image = ResourceComm.GetResourceImage("ICO_ReloadWorkFlow")
        WkfProp.Image = ResourceComm.GetResourceImage("ICO_WorkFlowProperty")

        StepNew.Image = ResourceComm.GetResourceImage("ICO_NewStep")
        StepDelete.Image = ResourceComm.GetResourceImage("ICO_DeleteStep")
        StepProp.Image = ResourceComm.GetResourceImage("ICO_StepProperty")

        ExitToolStripButton.Image = ResourceComm.GetResourceImage("ICO_DeleteBK")
    End Sub

    ''' <summary>
    ''' Edit-capable buttons and menu items simply mirror IsShowPopup. Exit stays enabled in every
    ''' mode.
    ''' </summary>
    Private Sub SetCtrlEnabled()
        WkfNew.Enabled = IsShowPopup
        WkfOpen.Enabled = IsShowPopup
        WkfClose.Enabled = IsShowPopup
        WkfProp.Enabled = IsShowPopup
        WkfSave.Enabled = IsShowPopup
        WkfSaveAs.Enabled = IsShowPopup
        WkfReload.Enabled = IsShowPopup
        StepDelete.Enabled = IsShowPopup
        StepNew.Enabled = IsShowPopup
        StepProp.Enabled = IsShowPopup
        ToolStripMenuItemDel.Enabled = IsShowPopup
        ToolStripMenuItemNewWorkFlow.Enabled = IsShowPopup
        ToolStripMenuItemOpenWorkFlow.Enabled = IsShowPopup
    End Sub

    ''' <summary>
    ''' Unloads the open workflows one by one so that each dirty one gets its own save prompt. If
    ''' any unload is refused, the form stays open.
    ''' </summary>
    Private Sub frmWorkflow_FormClosing(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If IsShowPopup = False Then Exit Sub

        ' On the click of the X -> Close QueryUnload!
        Dim wkfId As String

        ' With IsShowPopup True and no workflow loaded, the loop is skipped and the form closes
        ' without prompting.
        If (m_curWorkflow Is Nothing) Then Exit Sub
        Do While Not m_curWorkflow Is Nothing
            ' The id is captured before the unload because WorkflowUnLoad may replace
            ' m_curWorkflow with another loaded workflow.
            wkfId = m_curWorkflow.Id
            WorkflowUnLoad()
            ' The workflow is still in m_Workflows only when WorkflowUnLoad returned early: the
            ' user chose Cancel, or Yes was chosen but the workflow stayed dirty after the save
            ' attempt.
            If m_Workflows(wkfId) Is Nothing = False Then
                ' m_curWorkflow if workflow was not unloaded:
                ' ie   cancel was clicked or save failed
                e.Cancel = True
                Exit Sub
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Drops the references once closing has gone ahead, so no handler on this instance works on
    ''' stale workflows.
    ''' </summary>
    Private Sub frmWorkflow_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        m_curWorkflow = Nothing
        m_Workflows = Nothing
    End Sub

    ''' <summary>
    ''' Creates an empty workflow with a generated id, adds it to the open set, binds it, then makes
    ''' the user confirm a unique id through the property dialog.
    ''' </summary>
    Private Sub WorkflowNew()
        ifCreate = True
        ' When g_FunctionConfig.HasSecurity is set, creation is refused once the count from
        ' GetWorkFlowCount reaches 3. ifCreate has already been set, so a save of the
        ' still-current workflow would be logged as a creation.
        If Define.g_FunctionConfig.HasSecurity AndAlso WorkFlowCommFunc.GetWorkFlowCount() >= 3 Then '免费版限制
            MsgBox(ResourceComm.GetResourceInfo("M_currversup3ft"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Only the form binding is released. The previous workflow stays in m_Workflows and keeps
        ' its tree node.
        If Not (m_curWorkflow Is Nothing) Then
            ' If browsing already: release the data.
            m_curWorkflow.UnBindToForm()
        End If

        m_curWorkflow = New TWorkFlow
        With m_curWorkflow
            ' FreeWorkflowId builds an id from the "wkf" prefix that does not clash with the
            ' workflows already in m_Workflows. Clashes with the database are checked afterwards
            ' in SetNewID.
            .ChangeId(FreeWorkflowId("wkf", m_Workflows))

            m_Workflows.AddItem(m_curWorkflow)
            .BindToForm(Me)
            .BindToTreeView()

            ' CanNewID is True only while SetNewID runs, which is when the property dialog is
            ' opened for a brand-new workflow.
            .CanNewID = True
            SetNewID()
            .CanNewID = False
        End With
    End Sub

    ''' <summary>
    ''' Opens the workflow property dialog and repeats it, recursively, for as long as the chosen id
    ''' already exists in the database, warning each time.
    ''' </summary>
    Private Sub SetNewID()
        m_curWorkflow.Edit(False)
        If WorkFlowCommFunc.WorkFlowIsExist(m_curWorkflow.Id) Then
            MsgBox(ResourceComm.GetResourceInfo("M_wfexistupdid"), MsgBoxStyle.Information)
            SetNewID()
        End If
    End Sub

    ''' <summary>
    ''' Starts a step drag and selects the clicked step, clearing any selected connection. The step
    ''' is selected for every button, but the grab point is recorded only for the left button.
    ''' </summary>
    Public Sub picStepViewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim picStep As System.Windows.Forms.PictureBox
        picStep = sender
        With m_curWorkflow
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' Coordinates are relative to the step picture, so they are the grab offset used
                ' by picStepViewMouseMove.
                m_xMoveSave = e.X
                m_yMoveSave = e.Y
            End If
            ' Selected...
            .SelectedStep = .Steps(picStep.Tag.ToString)
            .SelectedConnection = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Moves the step under the left button so that the grab point stays under the cursor.
    ''' </summary>
    Public Sub picStepViewMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newX As Integer
        Dim newY As Integer
        Dim picStep As System.Windows.Forms.PictureBox
        Dim curStep As TStep

        picStep = sender
        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub

        curStep = m_curWorkflow.Steps(picStep.Tag.ToString)
        ' e.X is relative to the picture, which has already been moved, so Left + e.X - offset
        ' gives the new left edge. Example: Left 200, grab offset 15, cursor now at x = 25 inside
        ' the picture, so newX = 210.
        newX = curStep.Left + e.X - m_xMoveSave
        newY = curStep.Top + e.Y - m_yMoveSave

        m_curWorkflow.MoveStep(curStep, newX, newY)

        ' Repaints the workplace so that connection lines follow the moved step.
        picWorkplace.Refresh()
    End Sub
    ''' <summary>
    ''' Closes the current workflow and binds the next open one, if any. Callers detect a refused
    ''' unload by checking whether the workflow is still in m_Workflows, or is still current.
    ''' </summary>
    Private Sub WorkflowUnLoad()
        If (m_curWorkflow Is Nothing) Then Exit Sub

        ' Check data before unload...
        If (m_curWorkflow.IsDirty) AndAlso IsShowPopup Then
            Dim answer As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfo("M_dataalrupdwhesave"), MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel)

            Select Case answer
                Case MsgBoxResult.Yes
                    WorkFlowSave()
                    ' WorkFlowSave leaves IsDirty set when validation fails or an exception
                    ' occurs, so the unload stops here.
                    If m_curWorkflow.IsDirty Then Exit Sub
                Case MsgBoxResult.Cancel
                    ' Cancel unload (and next statement not done!)
                    Exit Sub
            End Select
        End If
        With m_curWorkflow
            .UnBindToTreeView()
            .UnBindToForm()
            Dim node As System.Windows.Forms.TreeNode
            ' Removing by .Id relies on m_Workflows being keyed by workflow id.
            m_Workflows.Remove(.Id)
            ' The instance is disposed only when it was the last one open. In the other branch the
            ' removed instance is simply replaced.
            If m_Workflows.count = 0 Then
                .Dispose()
                m_curWorkflow = Nothing
            Else
                ' Walks from the selected tree node up to its root, whose text is a workflow id,
                ' and makes that workflow current. This expects a node to be selected at this
                ' point.
                node = tvHierarchyView.SelectedNode
                Do Until node.Parent Is Nothing
                    node = node.Parent
                Loop
                m_curWorkflow = m_Workflows.Item(node.Text)
            End If
            If Not (m_curWorkflow Is Nothing) Then
                m_curWorkflow.BindToForm(Me)
                m_curWorkflow.BindToTreeView()
            End If
        End With
        picWorkplace.Refresh()
    End Sub
    ''' <summary>
    ''' Lets the user pick templates in the object browser and loads each choice. Workflows that are
    ''' already open are skipped inside LoadWorkflow.
    ''' </summary>
    Private Sub WorkflowOpen()
        Dim sWhere As String
        Dim nIndex As Integer
        Dim Objects As Collection

        ' The first filter limits the browser to workflow objects and the second matches every id,
        ' so all templates are offered.
        sWhere = "WHERE id like '%'"
        Objects = SelectObjects("WHERE id='wkf'", sWhere, Evvovo.FenmeNo.Common.Declare.PDMGlobal.BrowserFormOptions.Ocloselist _
            + Evvovo.FenmeNo.Common.Declare.PDMGlobal.BrowserFormOptions.ShowIDDESCRIPTION, True, Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.em_none, True, False, False, Nothing, Nothing)
        ' Marks the session as editing existing templates for the save log message.
        ifCreate = False
        For nIndex = 1 To Objects.Count
            LoadWorkflow(Objects(nIndex).ToString)
        Next
    End Sub
    ''' <summary>
    ''' Validates and persists the current workflow, logs the action, then clears IsDirty.
    ''' WorkflowUnLoad and WkfSaveAs_Click rely on IsDirty staying set whenever the save did not
    ''' complete.
    ''' </summary>
    Private Sub WorkFlowSave()
        Try
            If (m_curWorkflow Is Nothing) Then Exit Sub
            If Not m_curWorkflow.IsDirty Then Exit Sub
            ' Both the applicable class and the actor are required. If either is blank, the save
            ' stops with IsDirty still True.
            If Trim(m_curWorkflow.ClassApplicable) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_confwftemforobj"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If Trim(m_curWorkflow.Actor) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_confwftemleader"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' dbSave runs first, so when it throws, nothing is logged and the Catch block reports
            ' the error.
            m_curWorkflow.dbSave()
            If ifCreate Then
                Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(m_curWorkflow.Id, m_curWorkflow.Name, ResourceComm.GetResourceInfo("M_workflowTem"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_createtem") + m_curWorkflow.Name, True, "")
            Else
                Evvovo.FenmeNo.BRL.Common.BrlCommFunc.SaveToLog(m_curWorkflow.Id, m_curWorkflow.Name, ResourceComm.GetResourceInfo("M_workflowTem"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_edittem") + m_curWorkflow.Name, True, "")
            End If

            ' Cleared only after dbSave and the log entry have both succeeded.
            m_curWorkflow.IsDirty = False
            tbWorkflow.Items(keyWkfSaveAs).Enabled = True
            MsgBox(ResourceComm.GetResourceInfo("M_savesucc"), MsgBoxStyle.Information)
        Catch ex As Exception
            ' Any failure, including in the log call, disables Save As until a later save
            ' succeeds.
            tbWorkflow.Items(keyWkfSaveAs).Enabled = False
            MsgBox(ResourceComm.GetResourceInfo("M_savefail") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Starts drawing a connection from a router. It selects the owning step and router, then seeds
    ''' m_StepConn with whichever end the router stands for.
    ''' </summary>
    Public Sub PicRouterViewMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim picStep As System.Windows.Forms.PictureBox
        Dim picRouter As System.Windows.Forms.PictureBox
        picRouter = sender
        ' The router picture is a child of the step picture, so its parent's Tag identifies the
        ' step.
        picStep = picRouter.Parent
        With m_curWorkflow
            ' Selected...
            .SelectedStep = .Steps.Item(picStep.Tag.ToString)
            .SelectedRouter = picRouter.Tag
            .SelectedConnection = Nothing
        End With

        If e.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub

        ' Converts the point from router coordinates to workplace coordinates by adding both
        ' offsets. Example: step Left 100, router Left 40 inside it, e.X 5, so the point is 145.
        m_xMoveSave = e.X + picStep.Left + picRouter.Left
        m_yMoveSave = e.Y + picStep.Top + picRouter.Top

        ' Only the left button starts a connection; a right-click only selects the router for its
        ' context menu in PicRouterViewMouseUp.
        m_StepConn = New TStepConnection
        m_StepConn.AddNew()
        With m_StepConn
            .Result = m_curWorkflow.SelectedRouter
            ' Dragging from an Entry router fixes the downstream step, StepFollowing, and the
            ' upstream end is found while dragging. Dragging from any other router fixes the
            ' upstream step, WorkFlowStep, and its Result is that router.
            If .Result = RouterLocationEnum.Entry Then
                .StepFollowing = m_curWorkflow.SelectedStep.id
            Else
                .WorkFlowStep = m_curWorkflow.SelectedStep.id
            End If
            ' CInt of a Boolean gives -1 for True and 0 for False, so Tag is non-zero exactly when
            ' the drag began at an Entry router. The later handlers test Tag rather than Result
            ' because the move handler overwrites Result.
            .Tag = CInt(.Result = RouterLocationEnum.Entry)
        End With
    End Sub
    ''' <summary>
    ''' Updates the connection being dragged. When the cursor is over a suitable router of another
    ''' step, the candidate connection is highlighted; otherwise a reversible rubber-band line
    ''' follows the cursor.
    ''' </summary>
    Public Sub PicRouterViewMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim nStep As Integer
        Try
            Dim Upstream As Integer
            Dim newLoc As RouterLocationEnum
            Dim curHit As TStep
            Dim curStepId As String
            Dim StepConn As TStepConnection
            Dim OnTheFly As Boolean
            Dim picStep As System.Windows.Forms.PictureBox
            Dim picRouter As System.Windows.Forms.PictureBox
            Dim lastX As Integer
            Dim lastY As Integer
            Dim moveX As Integer
            Dim moveY As Integer
            Dim newstep As TStep
            If e.Button <> System.Windows.Forms.MouseButtons.Left Then
                Exit Sub
            End If
            ' nStep only records progress, and the catch block appends it to the error message.
            nStep = 1

            If m_StepConn Is Nothing Then Exit Sub
            nStep = 2

            picRouter = sender
            picStep = picRouter.Parent
            nStep = 3

            moveX = e.X + picStep.Left + picRouter.Left
            moveY = e.Y + picStep.Top + picRouter.Top
            nStep = 4
            nStep = 5

            ' HitTest returns the step under the workplace point and reports through newLoc which
            ' part of the step was hit. onInside means the body rather than a router.
            curHit = m_curWorkflow.HitTest(moveX, moveY, newLoc)
            If curHit Is Nothing = True Then
                curStepId = ""
            Else
                curStepId = curHit.id
            End If
            nStep = 6
            ' The candidate is built on a copy so that m_StepConn still describes what is drawn
            ' now, which the erase step below needs.
            StepConn = New TStepConnection
            StepConn.AddNew()
            StepConn.StepCopy(m_StepConn)

            OnTheFly = False
            nStep = 7

            With StepConn
                ' A target counts only when the cursor is on a router of a step, not inside its
                ' body.
                If curStepId <> "" And newLoc <> RouterLocationEnum.onInside Then
                    ' The drag began at an Entry router, so the other end must be a non-Entry
                    ' router on a step other than the fixed downstream one.
                    If .Tag <> 0 Then
                        If Not newLoc = RouterLocationEnum.Entry Then
                            If Not curStepId = .StepFollowing Then
                                OnTheFly = True
                            End If
                        End If
                    Else
                        ' The drag began at an exit router, so the other end must be the Entry
                        ' router of a step other than the fixed upstream one.
                        If newLoc = RouterLocationEnum.Entry Then
                            If Not curStepId = .WorkFlowStep Then
                                OnTheFly = True
                            End If
                        End If
                    End If
                End If

                ' The open end is filled with the hit step or cleared to "". For an Entry-started
                ' drag, Result also takes the hit router so that the connection records which exit
                ' it leaves from.
                If .Tag <> 0 Then
                    .WorkFlowStep = CStr(IIf(OnTheFly, curStepId, ""))
                    .Result = CInt(IIf(OnTheFly, newLoc, .Result))
                Else
                    .StepFollowing = CStr(IIf(OnTheFly, curStepId, ""))
                End If

                If OnTheFly = True Then
                    ' If the candidate matches the connection already highlighted, nothing is
                    ' redrawn, which avoids flicker while the cursor stays on the same router.
                    If (StepConn.WorkFlowStep = m_StepConn.WorkFlowStep And StepConn.Result = m_StepConn.Result And StepConn.StepFollowing = m_StepConn.StepFollowing) = True Then
                        Exit Sub
                    End If
                End If
            End With
            nStep = 8
            nStep = 9

            ' Last known point:
            '   in 1st time ==> routing line starts from last step reference point
            '   otherwise ==> last move position
            With m_curWorkflow
                ' The connection point of the router where the drag began is the fixed start of
                ' the rubber-band line. Upstream receives the router's colour but is not used
                ' further here.
                newstep = .Steps(picStep.Tag.ToString)
                newstep.ConnectionPoint(picRouter.Tag, lastX, lastY)
                Upstream = newstep.Color(picRouter.Tag)
            End With
            nStep = 10

            ' Erases the previous feedback. A reversible line is removed by drawing it again with
            ' the same end points, and a highlighted connection is removed with
            ' UnHighlightConnection.
            If m_StepConn.WorkFlowStep = "" Or m_StepConn.StepFollowing = "" Then
                System.Windows.Forms.ControlPaint.DrawReversibleLine(picWorkplace.PointToScreen(New System.Drawing.Point(lastX, lastY)), picWorkplace.PointToScreen(New System.Drawing.Point(m_xMoveSave, m_yMoveSave)), ColorTranslator.FromWin32(16776960))
            Else
                m_curWorkflow.UnHighlightConnection(m_StepConn)
            End If
            nStep = 3

            ' m_StepConn now describes the feedback drawn below, so the next move can erase it.
            m_StepConn.StepCopy(StepConn)
            ' Draw the newly found line (usefull over a step)
            If OnTheFly = True Then
                m_curWorkflow.HighlightConnection(m_StepConn)
            Else
                ' Draws the new rubber-band line and stores its end, which the next move needs to
                ' erase it.
                System.Windows.Forms.ControlPaint.DrawReversibleLine(picWorkplace.PointToScreen(New System.Drawing.Point(lastX, lastY)), picWorkplace.PointToScreen(New System.Drawing.Point(moveX, moveY)), ColorTranslator.FromWin32(16776960))
                m_xMoveSave = moveX
                m_yMoveSave = moveY
            End If
            nStep = 4
        Catch ex As Exception
            MsgBox(ex.Message & CStr(nStep), MsgBoxStyle.OkOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Left button: commits the dragged connection when it is complete, then clears all drag
    ''' feedback. Right button: prepares the And/Or menu for the router.
    ''' </summary>
    Public Sub PicRouterViewMouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Mode As RouterTriggerModeEnum
        Dim picRouter As System.Windows.Forms.PictureBox

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' left button
            If m_StepConn Is Nothing Then Exit Sub

            ' A connection is stored only when both steps are set and the upstream router is not
            ' an Entry router.
            If Not (m_StepConn.WorkFlowStep = "" Or m_StepConn.Result = RouterLocationEnum.Entry Or m_StepConn.StepFollowing = "") Then
                ' The check runs on a copy so that filtering does not disturb the workflow's own
                ' connection cursor.
                Dim sConns As TStepConnection = CType(m_curWorkflow.StepConnections.Copy, TStepConnection)
                With sConns
                    .Filter(m_StepConn.IndexString)
                    ' The connection is added when no record with the same index exists, or when
                    ' the matching record is marked deleted, so a connection removed earlier can
                    ' be drawn again. Any other existing match is not duplicated.
                    If .RecordCount = 0 Then
                        m_curWorkflow.AddConnection(m_StepConn)
                    ElseIf .EditMode = EditModeEnum.em_deleted Then
                        m_curWorkflow.AddConnection(m_StepConn)
                    End If
                End With

            End If

            ' Runs even when nothing was added, so a highlight left from the last move is removed.
            ' The Refresh below repaints away any rubber-band line.
            m_curWorkflow.UnHighlightConnection(m_StepConn)

            m_StepConn = Nothing
            picWorkplace.Refresh()
        Else
            ' Reads the trigger mode of the selected router, which PicRouterViewMouseDown set for
            ' every button.
            With m_curWorkflow
                Mode = .SelectedStep.Routers(.SelectedRouter)
            End With
            ' right button
            AndToolStripMenuItem.Enabled = m_curWorkflow.SelectedRouter = RouterLocationEnum.Entry
            ' The checks compare Mode with 0 and 1; the menu handlers store
            ' RouterTriggerModeEnum.Or and .And and set MaxBranch to 0 and 1 together with them.
            OrToolStripMenuItem.Checked = Mode = 0
            AndToolStripMenuItem.Checked = Mode = 1

            picRouter = sender
            ' Assigning the menu to the router picture lets the control show it on right-click.
            picRouter.ContextMenuStrip = RouterOp
        End If
    End Sub
    ''' <summary>
    ''' Starts in-place renaming of a step from a click on its label. The label's Tag is the shared
    ''' index into lblStepId and picStepView.
    ''' </summary>
    Public Sub lblStepIdClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        Dim lblCurLabel As System.Windows.Forms.Label
        lblCurLabel = sender
        Index = lblCurLabel.Tag
        ' An edit that is already open is committed first. If the box is still visible, the
        ' previous name was rejected and the new edit does not start.
        If txtEditBox.Visible = True Then
            txtEditBox_Leave(txtEditBox, New EventArgs())
            If txtEditBox.Visible Then Exit Sub
        End If

        With m_curWorkflow
            ' Selected...
            .SelectedStep = .Steps.Item(CType(picStepView.Item(Index), System.Windows.Forms.PictureBox).Tag.ToString)
            ' Only steps still in add mode, not yet saved, can be renamed here.
            If .SelectedStep.EditMode <> EditModeEnum.em_add Then Exit Sub
        End With

        With lblCurLabel
            ' The edit box covers the label and is 1.5 times its width with integer division.
            ' Example: a label 61 wide gives (3 * 61) \ 2 = 91.
            txtEditBox.SetBounds(.Left, .Top, (3 * .Width) \ 2, .Height)
            txtEditBox.Text = .Text
        End With

        With txtEditBox
            ' The index is kept in the box's Tag so that Escape and Leave can find the step and
            ' label it belongs to.
            .Tag = Index
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Visible = True
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Same behaviour as the label-click overload, for callers that have only the index.
    ''' </summary>
    Public Sub lblStepIdClick(ByVal index As Integer)
        Dim lblCurLabel As System.Windows.Forms.Label
        lblCurLabel = lblStepId.Item(index)

        If txtEditBox.Visible Then
            txtEditBox_Leave(txtEditBox, New EventArgs())
            If txtEditBox.Visible Then Exit Sub
        End If

        With m_curWorkflow
            ' Selected...
            .SelectedStep = .Steps.Item(CType(picStepView.Item(index), System.Windows.Forms.PictureBox).Tag.ToString)
            If .SelectedStep.EditMode <> EditModeEnum.em_add Then Exit Sub
        End With

        With lblCurLabel
            txtEditBox.SetBounds(.Left, .Top, (3 * .Width) \ 2, .Height)
            txtEditBox.Text = .Text
        End With

        With txtEditBox
            .Tag = index
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Visible = True
            .Focus()
        End With
    End Sub
#End Region

#Region "相关事件-树 文本框状态"

    ''' <summary>
    ''' Shows the workflow context menu. Over empty space it offers opening or creating a workflow;
    ''' over a node it selects that node and offers the workflow commands.
    ''' </summary>
    Private Sub tvHierarchyView_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvHierarchyView.MouseUp
        If e.Button <> MouseButtons.Right Then Exit Sub
        With tvHierarchyView
            Dim curNode As TreeNode
            curNode = .GetNodeAt(e.X, e.Y)
            If curNode Is Nothing Then
                ToolStripMenuItemOpenWorkFlow.Visible = IsShowPopup
                ToolStripMenuItemNewWorkFlow.Visible = IsShowPopup
                ToolStripMenuItemStepConnectionDelete.Visible = False
                ToolStripMenuItemReload.Visible = False
                ToolStripMenuItemSave.Visible = False
                ToolStripMenuItemWkfProp.Visible = False
                ToolStripSeparator1.Visible = False
                ToolStripSeparator2.Visible = False
                ToolStripMenuItemClose.Visible = False
                ToolStripMenuItemNewStep.Visible = False
            Else
                .SelectedNode = curNode
                ToolStripMenuItemReload.Visible = IsShowPopup
                ToolStripMenuItemSave.Visible = IsShowPopup
                ToolStripMenuItemWkfProp.Visible = IsShowPopup
                ToolStripSeparator1.Visible = IsShowPopup
                ToolStripSeparator2.Visible = IsShowPopup
                ToolStripMenuItemClose.Visible = IsShowPopup
                ToolStripMenuItemNewStep.Visible = IsShowPopup
                ToolStripMenuItemOpenWorkFlow.Visible = False
                ToolStripMenuItemNewWorkFlow.Visible = False
                ToolStripMenuItemStepConnectionDelete.Visible = False
            End If
        End With

        ' The menu is shown even in display mode, with its editing items hidden.
        ContextMenuStripWorkFlow.Show(tvHierarchyView, e.Location)
    End Sub
    ''' <summary>
    ''' Makes the clicked workflow current, binding it if it differs from the current one, and
    ''' selects the step when a step node was clicked.
    ''' </summary>
    Private Sub tvHierarchyView_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvHierarchyView.NodeMouseClick
        Dim curNode As TreeNode
        Dim swap As Boolean

        curNode = eventArgs.Node

        ' Step nodes are tagged "stp" and sit under their workflow's root node, whose text is the
        ' workflow id.
        If CStr(curNode.Tag) = "stp" Then curNode = curNode.Parent

        swap = False
        If m_curWorkflow Is Nothing Then
            swap = True
        ElseIf Not (m_curWorkflow.Id = curNode.Text) Then
            swap = True
        End If

        If swap Then
            If Not (m_curWorkflow Is Nothing) Then
                m_curWorkflow.UnBindToForm()
            End If

            m_curWorkflow = m_Workflows.Item(curNode.Text)
            m_curWorkflow.BindToForm(Me)
            m_curWorkflow.BindToTreeView()
        End If

        ' curNode was moved to the parent above, so the clicked node is read again to decide
        ' whether a step is selected.
        curNode = eventArgs.Node

        With m_curWorkflow
            .SelectedConnection = Nothing
            If CStr(curNode.Tag) = "stp" Then
                ' The step key is built from the workflow id and the step's short id shown in the
                ' node.
                .SelectedStep = m_curWorkflow.Steps.Item(MakeTStepId(curNode.Parent.Text, curNode.Text))
            End If
        End With
    End Sub
    Private Sub txtEditBox_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEditBox.TextChanged
        With txtEditBox
            ' Grows the box with the text: Space(n).Length is n, so the width is ten pixels per
            ' character plus two. Example: "S12" gives (3 + 2) * 10 = 50.
            .Width = Space(Len(.Text & "  ")).Length * 10
            .BringToFront()
        End With
    End Sub
    ''' <summary>
    ''' Escape restores the label's text and hides the box, and Return hides it with the typed text
    ''' kept.
    ''' </summary>
    Private Sub txtEditBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtEditBox.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        With txtEditBox
            If KeyAscii = System.Windows.Forms.Keys.Escape Then
                .Text = CType(lblStepId.Item(.Tag), System.Windows.Forms.Label).Text
                .Visible = False
            ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
                .Visible = False
            End If
        End With
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Commits an in-place rename. When ChangeStepShortId refuses the new id, the box keeps focus
    ''' and stays visible, which the label-click handlers check before starting another edit.
    ''' </summary>
    Private Sub txtEditBox_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEditBox.Leave
        ' Any error in this handler is skipped and the next statement runs.
        On Error Resume Next

        With txtEditBox
            If Not (m_curWorkflow.SelectedStep Is Nothing) Then
                ' For Workflow
                ' If entry label changes -> other propagate in StepConnection table (id done by the procedure below)
                If Not m_curWorkflow.ChangeStepShortId(m_curWorkflow.Steps.Item(CType(picStepView.Item(.Tag), System.Windows.Forms.PictureBox).Tag.ToString), Trim(txtEditBox.Text)) Then
                    .Focus()
                Else
                    .Visible = False
                End If
            Else
                .Visible = False
            End If
        End With
    End Sub
#End Region

#Region "相关菜单"
    ''' <summary>
    ''' Opens a workflow from the database by id and makes it current, unless it is already loaded.
    ''' Errors from loading or binding are only shown to the user.
    ''' </summary>
    Public Sub LoadWorkflow(ByRef wkfId As String)
        Try
            ' A workflow already in m_Workflows is neither reloaded nor made current.
            If m_Workflows(wkfId) Is Nothing = False Then Exit Sub

            Dim newWorkflow As New TWorkFlow
            newWorkflow.dbOpen(wkfId)

            If Not (m_curWorkflow Is Nothing) Then
                m_curWorkflow.UnBindToForm() ' Release previous
            End If

            m_curWorkflow = newWorkflow
            m_Workflows.AddItem(m_curWorkflow)
            With m_curWorkflow
                .BindToForm(Me)
                .BindToTreeView()
            End With

            With tvHierarchyView
                ' Selects the new workflow's root node, which is looked up by the workflow's Oid.
                .SelectedNode = .Nodes.Item(m_curWorkflow.Oid)
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' New Workflow
    Private Sub WkfNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfNew.Click, ToolStripMenuItemNewWorkFlow.Click
        Call WorkflowNew()
    End Sub

    ' New Step
    Private Sub StepNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepNew.Click, ToolStripMenuItemNewStep.Click
        If m_curWorkflow Is Nothing Then Exit Sub

        ' The new step takes the first free short id and is placed at m_xMoveSave/m_yMoveSave,
        ' which a right-click on the workplace sets to the click point. It is selected and its
        ' label opens for editing straight away.
        With m_curWorkflow
            ' Add step with first id available
            .SelectedStep = .AddStep(.FreeStepShortId(), "", "", m_xMoveSave, m_yMoveSave)
            ' Label directly changeable
            .SelectedStep.StartLabelEdit()
        End With
    End Sub

    Private Sub picWorkplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picWorkplace.Click
        picWorkplace.Focus()
    End Sub
    ''' <summary>
    ''' Clicking empty workplace clears the step selection and selects the connection under the
    ''' cursor, or none.
    ''' </summary>
    Private Sub picWorkplace_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picWorkplace.MouseDown
        If (m_curWorkflow Is Nothing) Then Exit Sub
        ' The box is hidden without going through txtEditBox_Leave, so an unfinished rename may
        ' not be applied.
        If txtEditBox.Visible = True Then txtEditBox.Visible = False

        With m_curWorkflow
            .SelectedStep = Nothing
            .SelectedConnection = .HitTestConnections(e.X, e.Y)
        End With
    End Sub
    Private Sub picWorkplace_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picWorkplace.MouseUp
        If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub

        ' The point is stored even when no workflow is loaded, and a "new step" chosen from the
        ' menu uses it as the position.
        m_xMoveSave = e.X
        m_yMoveSave = e.Y

        If (m_curWorkflow Is Nothing = False) Then ' option popup-menu
            If Not m_curWorkflow.HitTestConnections(e.X, e.Y) Is Nothing Then
                ToolStripMenuItemStepConnectionDelete.Visible = IsShowPopup
                ToolStripMenuItemReload.Visible = False
                ToolStripMenuItemSave.Visible = False
                ToolStripMenuItemWkfProp.Visible = False
                ToolStripSeparator1.Visible = False
                ToolStripSeparator2.Visible = False
                ToolStripMenuItemClose.Visible = False
                ToolStripMenuItemNewStep.Visible = False
                ToolStripMenuItemOpenWorkFlow.Visible = False
                ToolStripMenuItemNewWorkFlow.Visible = False
            Else
                ToolStripMenuItemReload.Visible = IsShowPopup
                ToolStripMenuItemSave.Visible = IsShowPopup
                ToolStripMenuItemWkfProp.Visible = IsShowPopup
                ToolStripSeparator1.Visible = IsShowPopup
                ToolStripSeparator2.Visible = IsShowPopup
                ToolStripMenuItemClose.Visible = IsShowPopup
                ToolStripMenuItemNewStep.Visible = IsShowPopup
                ToolStripMenuItemStepConnectionDelete.Visible = False
                ToolStripMenuItemOpenWorkFlow.Visible = False
                ToolStripMenuItemNewWorkFlow.Visible = False
            End If

            ContextMenuStripWorkFlow.Show(picWorkplace, e.Location)
        End If

    End Sub
    ''' <summary>
    ''' Clears the workplace with a separate Graphics object, then lets the workflow draw its own
    ''' steps and connections.
    ''' </summary>
    Private Sub picWorkplace_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles picWorkplace.Paint
        Dim hWorkDC As System.Drawing.Graphics
        hWorkDC = picWorkplace.CreateGraphics
        hWorkDC.Clear(picWorkplace.BackColor)
        hWorkDC.Dispose()
        If Not m_curWorkflow Is Nothing Then
            m_curWorkflow.Paint()
        End If
    End Sub
    ' Workflow properties
    Private Sub WkfProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfProp.Click, ToolStripMenuItemWkfProp.Click
        If m_curWorkflow Is Nothing Then Exit Sub
        m_curWorkflow.Edit(False)
    End Sub
    ' Step Edit
    Private Sub StepProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepProp.Click, ToolStripMenuItemProp.Click
        If m_curWorkflow Is Nothing Then Exit Sub

        With m_curWorkflow
            If .SelectedStep Is Nothing Then Exit Sub
            ' Opens the editor for the selected step by its id; nothing happens when no step is
            ' selected.
            .EditStep(.SelectedStep.id)
        End With
    End Sub
    ' Step Delete
    Private Sub StepDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StepDelete.Click, ToolStripMenuItemDel.Click
        ' Deletes the selected step after confirmation. Steps whose Location is Entry or higher
        ' are the fixed Entry, Success and Failure steps and are refused.
        If m_curWorkflow Is Nothing Then Exit Sub

        If m_curWorkflow.SelectedStep Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_seledelstep"), MsgBoxStyle.Information)
            Exit Sub
        ElseIf m_curWorkflow.SelectedStep.Location >= RouterLocationEnum.Entry Then
            MsgBox("[Entry]、[Success]、[Failure] " & ResourceComm.GetResourceInfo("M_stepnotalldel"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim answer As MsgBoxResult
        answer = MsgBox(ResourceComm.GetResourceInfo("M_confdelthisstep"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)

        ' The dialog offers only Yes and No, so any answer other than No deletes. The Location
        ' test is repeated before RemoveStep.
        If answer <> MsgBoxResult.No Then

            With m_curWorkflow
                If .SelectedStep.Location < RouterLocationEnum.Entry Then .RemoveStep(.SelectedStep)
            End With
        End If
    End Sub
    ' Close Workflow
    Private Sub WkfClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfClose.Click, ToolStripMenuItemClose.Click
        WorkflowUnLoad()
    End Sub
    ' Save Workflow
    Private Sub WkfSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfSave.Click, ToolStripMenuItemSave.Click
        ' The wait cursor stays until the save and any message box it shows have finished.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        WorkFlowSave()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ' Open Workflow
    Private Sub WkfOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfOpen.Click, ToolStripMenuItemOpenWorkFlow.Click
        WorkflowOpen()
    End Sub
    ' Reload Workflow
    Private Sub WkfReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfReload.Click, ToolStripMenuItemReload.Click
        ' Reloads the current workflow from the database, discarding unsaved edits after the usual
        ' prompt.
        Dim wkfId As String
        If m_curWorkflow Is Nothing Then Exit Sub
        ' A workflow that has never been saved has nothing to reload.
        If m_curWorkflow.EditMode = EditModeEnum.em_add Then Exit Sub
        wkfId = m_curWorkflow.Id
        WorkflowUnLoad()

        ' If the same workflow is still current, the unload was cancelled or the save failed, so
        ' nothing is reloaded.
        If (Not m_curWorkflow Is Nothing) AndAlso (m_curWorkflow.Id = wkfId) = True Then
            Exit Sub ' Not saved don't reload
        End If

        LoadWorkflow(wkfId)
    End Sub
    ' Close
    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
        Me.Close()
    End Sub

    Private Sub OrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrToolStripMenuItem.Click
        If m_curWorkflow Is Nothing Then Exit Sub

        With m_curWorkflow
            ' The trigger mode and MaxBranch are set together: Or pairs with 0 and And pairs with
            ' 1.
            .SelectedStep.Routers(.SelectedRouter) = RouterTriggerModeEnum.Or
            .SelectedStep.MaxBranch = 0
        End With
    End Sub
    Private Sub AndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AndToolStripMenuItem.Click
        If m_curWorkflow Is Nothing Then Exit Sub

        With m_curWorkflow
            .SelectedStep.Routers(.SelectedRouter) = RouterTriggerModeEnum.And
            .SelectedStep.MaxBranch = 1
        End With
    End Sub
    Private Sub mnupopWEStepConnectionDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemStepConnectionDelete.Click

        If m_curWorkflow Is Nothing Then Exit Sub

        With m_curWorkflow
            If Not .SelectedConnection Is Nothing Then
                .RemoveConnection(.SelectedConnection)
            End If
        End With
        picWorkplace.Refresh()
    End Sub

    ''' <summary>
    ''' Saves the current workflow as a new template under an id chosen in the property dialog, by
    ''' marking the workflow, its steps and its connections as new and then saving.
    ''' </summary>
    Private Sub WkfSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WkfSaveAs.Click
        Dim dotPos As Integer
        Dim oSteps As New TStep
        Dim oConns As TStepConnection
        If m_curWorkflow Is Nothing Then Exit Sub

        ' Edit(True) opens the property dialog. Only when the user changed something, leaving
        ' IsDirty set, does Save As go ahead.
        m_curWorkflow.Edit(True)
        If m_curWorkflow.IsDirty Then
            ' The new id must not already exist in the database.
            If WorkFlowCommFunc.WorkFlowIsExist(m_curWorkflow.Id) Then
                MsgBox(ResourceComm.GetResourceInfo("M_wfidexistnosaveas"), MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim wkfId1 As String = m_curWorkflow.Id
            ' Every object is marked for insertion, and steps are marked dirty so that dbSave
            ' writes them again under the new id.
            m_curWorkflow.EditMode = EditModeEnum.em_add
            For Each oSteps In m_curWorkflow.Steps
                oSteps.EditMode = EditModeEnum.em_add
                oSteps.IsDirty = True
            Next
            oConns = New TStepConnection
            ' The connections are the workflow's own set, so the edits below change the workflow
            ' directly.
            oConns = m_curWorkflow.StepConnections
            If Not oConns Is Nothing Then
                With oConns
                    .MoveFirst()
                    Do Until .EOF
                        With oConns
                            dotPos = InStr(1, oConns.WorkFlowStep, ".")
                            If Not dotPos = 0 Then
                                ' Replaces everything up to the first "." with the new workflow
                                ' id. Example: "wkf1.S2" with new id "wkf7" gives dotPos = 5,
                                ' Right(..., 7 - 5) = "S2", result "wkf7.S2". Ids without a "."
                                ' are left unchanged.
                                oConns.WorkFlowStep = wkfId1 & "." & Microsoft.VisualBasic.Right(oConns.WorkFlowStep, Len(oConns.WorkFlowStep) - dotPos)
                            End If

                            dotPos = InStr(1, oConns.StepFollowing, ".")
                            If Not dotPos = 0 Then
                                oConns.StepFollowing = wkfId1 & "." & Microsoft.VisualBasic.Right(oConns.StepFollowing, Len(oConns.StepFollowing) - dotPos)
                            End If

                            ' Each connection is marked for insertion whether or not its step ids
                            ' were rewritten.
                            oConns.EditMode = EditModeEnum.em_add
                        End With
                        .MoveNext()
                    Loop
                End With
            End If

            ' The save runs its usual checks, so Save As can stop on a missing class or actor,
            ' leaving everything marked as new and dirty.
            WorkFlowSave()

            m_StepConn = m_curWorkflow.StepConnections
            ' Save As stays disabled until a later save succeeds.
            tbWorkflow.Items(keyWkfSaveAs).Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Lets the workflow change the id of the selected step; nothing happens when no step is
    ''' selected.
    ''' </summary>
    Private Sub ToolStripMenuItemModifyId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemModifyId.Click
        If m_curWorkflow Is Nothing Then Exit Sub
        With m_curWorkflow
            If .SelectedStep Is Nothing Then Exit Sub
            .ModifyStepID(.SelectedStep.id)
        End With

    End Sub

#End Region

End Class

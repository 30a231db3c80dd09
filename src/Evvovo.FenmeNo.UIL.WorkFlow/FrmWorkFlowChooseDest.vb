' Lets the user choose where a step instance goes next by rewriting the result codes of its
' connections. Load lists the connections of Tstepins whose result equals ConnectionResult. For a
' free return, it instead lists instances of template steps from Entry. On OK a forward move marks
' each listed step 4 if selected and 0 if not. A return marks the chosen connection the same way,
' adds it if missing, and sets the chosen step and steps up to this one back to 取消.
Imports Evvovo.FenmeNo.BRL.WorkFlow

''' <summary>
''' 选择流转的目标步骤：ConnectionResult 1 为签字时选后续步骤（多选，UntreadSelect 含 8 时才允许改选），
''' 2 为退回时选退回步骤（单选；UntreadSelect 含 1 用模板定制的退回连线，否则可退回到此前任一步骤）。
''' Tag 为 "cancel" 表示取消；退回时 BackStepId 为所选步骤的短标识。
''' </summary>
Public Class FrmWorkFlowChooseDest

    Public Tstepins As StepInstance
    Public ConnectionResult As Integer
    Public UntreadSelect As Integer
    Public BackStepId As String = ""

    Private m_Conns As StepInstanceConnection

    Private Sub FrmWorkFlowChooseDest_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays "cancel" unless OK finishes, so any other way of closing counts as cancelled.
        Me.Tag = "cancel"
        m_Conns = New StepInstanceConnection
        m_Conns.dbSelectBelongingTo(Tstepins.WorkflowInstance)
        ' Keeps only connections from this step that carry the requested result; quotes in the id
        ' are doubled for the literal.
        m_Conns.Filter("stepInstance='" & Replace(Tstepins.Id, "'", "''") & "' AND result=" & ConnectionResult)
        If ConnectionResult = 1 Then
            lstStep.SelectionMode = SelectionMode.MultiSimple
            While Not m_Conns.EOF
                lstStep.Items.Add(m_Conns.StepInstanceFollowing)
                ' Every following step starts selected; with bit 8 of UntreadSelect clear the list
                ' is disabled, so all of them go on.
                lstStep.SetSelected(lstStep.Items.Count - 1, True)
                m_Conns.MoveNext()
            End While
            lstStep.Enabled = (UntreadSelect And 8) <> 0
        ElseIf (UntreadSelect And 1) <> 0 Then
            While Not m_Conns.EOF
                lstStep.Items.Add(m_Conns.StepInstanceFollowing)
                m_Conns.MoveNext()
            End While
        Else
            '自由退回：模板中从入口到本步骤之前的所有步骤
            Dim wkfId As String = Tstepins.WorkFlowStep.Substring(0, Tstepins.WorkFlowStep.LastIndexOf("."))
            For Each tplStep As String In WorkFlowCommFunc.GetAllFollowStep(wkfId & ".Entry", Tstepins.WorkFlowStep)
                lstStep.Items.Add(WorkFlowCommFunc.GetInstanceStep(tplStep, Tstepins.WorkflowInstance))
            Next
        End If
        ' A return takes one step, so the first entry is preselected; an empty list leaves nothing
        ' selected and OK then does nothing.
        If ConnectionResult <> 1 And lstStep.Items.Count > 0 Then lstStep.SelectedIndex = 0
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If lstStep.SelectedItems.Count = 0 Then Exit Sub
        If ConnectionResult = 1 Then
            '未选中的后续步骤不参与流转
            For Each stepFollowing As String In lstStep.Items
                ' Result 4 marks a chosen connection and 0 an unchosen one.
                WorkFlowCommFunc.UpdateStepInstanceConnections(IIf(lstStep.SelectedItems.Contains(stepFollowing), 4, 0), Tstepins.Id, stepFollowing)
            Next
        Else
            Dim dest As String = lstStep.SelectedItem.ToString()
            ' Load left m_Conns at EOF, so it is rewound before the connection to dest gets 4 and
            ' every other gets 0.
            m_Conns.MoveFirst()
            Dim found As Boolean = False
            While Not m_Conns.EOF
                found = found Or m_Conns.StepInstanceFollowing = dest
                WorkFlowCommFunc.UpdateStepInstanceConnections(IIf(m_Conns.StepInstanceFollowing = dest, 4, 0), Tstepins.Id, m_Conns.StepInstanceFollowing)
                m_Conns.MoveNext()
            End While
            ' A free return may pick a step with no existing connection, so one is added with
            ' result 2 and the 4 marking.
            If Not found Then
                m_Conns.AddNew()
                m_Conns.StepInstance = Tstepins.Id
                m_Conns.Result = 2
                m_Conns.StepInstanceFollowing = dest
                m_Conns.LoopFlag = 0
                m_Conns.InWhichOrBranch = 4
                WorkFlowCommFunc.SaveStepInstanceConnections(m_Conns)
            End If
            ' Text after the last "/" is kept, e.g. "X/S2" gives "S2"; with no "/" the whole
            ' string is kept.
            BackStepId = dest.Substring(dest.LastIndexOf("/") + 1)
            '退回的步骤及其与本步骤之间的步骤重新置为"取消"，以便再次流转
            Dim tplPrefix As String = Tstepins.WorkFlowStep.Substring(0, Tstepins.WorkFlowStep.LastIndexOf(".") + 1)
            For Each tplStep As String In WorkFlowCommFunc.GetAllFollowStep(tplPrefix & BackStepId, Tstepins.WorkFlowStep)
                WorkFlowCommFunc.UpdateStepInstanceStepBack(WorkFlowCommFunc.GetInstanceStep(tplStep, Tstepins.WorkflowInstance), Tstepins.Id, "取消")
            Next
            WorkFlowCommFunc.UpdateStepInstanceStepBack(dest, Tstepins.Id, "取消")
            Tstepins.TransformState("取消")
        End If
        ' "ok" is set only after every update above has run.
        Me.Tag = "ok"
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class

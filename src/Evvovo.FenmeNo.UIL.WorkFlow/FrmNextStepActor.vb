' Lets the user reassign who performs the next step of a workflow step instance, identified by
' StepInsId, which must be set before the form loads. Load calls Init, which reads the following
' step and its actor, then SelectOrgFromPsn fills the group list and SelectPsnFromOrg fills the
' person list for the chosen group. Picking a person stores their id in myActor. OK writes that id
' back as the next step's actor. When the following step is an end step (Success/Failure), only a
' fixed system entry is shown and nothing is saved.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Friend Class FrmNextStepActor
    Inherits CustomForm
    Public StepInsId As String
    ''' <summary>
    ''' True only when the following step is a normal step whose actor may be changed; it gates
    ''' group-change lookups and the save in OKButton_Click.
    ''' </summary>
    Private m_DisPlay As Boolean

    Private stpIns As StepInstance
    Private orgPsnRel As OrgPerRel
    Private rolePsnRel As FunRole

    ''' <summary>
    ''' One-based columns: row 1 holds the group id and row 2 its display name; SelectPsnFromOrg
    ''' maps the shown name back to the id through it.
    ''' </summary>
    Private myArrOrg(,) As String
    ''' <summary>
    ''' Row 1 person id, row 2 person name, one column per member of the selected organization.
    ''' </summary>
    Private myArrPsn(,) As String
    Private rolePsn() As String

    Private myActor As String
    Private myGroup As String

    Private psnNOorg As Boolean    '负责人不属于任何组织
    Private isRole As Boolean      '执行角色

    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        Me.Close()
    End Sub

    Private Sub ChkSetPsn_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSetPsn.CheckStateChanged
        If ChkSetPsn.CheckState = System.Windows.Forms.CheckState.Checked Then
            cmbNextStepActor.Enabled = True
            cmbNextGroup.Enabled = True
        Else
            cmbNextStepActor.Enabled = False
            cmbNextGroup.Enabled = False
        End If
    End Sub

    Private Sub cmbNextGroup_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbNextGroup.SelectedIndexChanged

        ' When m_DisPlay is False, myArrOrg is never filled, so this guard keeps SelectPsnFromOrg
        ' from running when Load selects the fixed system entry.
        If m_DisPlay Then
            Call SelectPsnFromOrg()
        End If

    End Sub

    Private Sub cmbNextStepActor_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbNextStepActor.SelectedIndexChanged
        Dim intPos As Integer
        ' Keeps only the id before the first "(", e.g. "u01( name )" gives "u01"; text without "("
        ' leaves myActor unchanged.
        intPos = InStr(1, cmbNextStepActor.Text, "(")
        If intPos > 0 Then
            myActor = Mid(cmbNextStepActor.Text, 1, intPos - 1)
        End If
    End Sub

    Private Sub FrmNextStepActor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call InitText()
        Call Init()

        ' The no-organization branch has already shown the single responsible person, so no
        ' further setup is needed.
        If psnNOorg Then
            Exit Sub
        End If

        If Not m_DisPlay Then
            '不能自动传递
            Call cmbNextGroup.Items.Clear()
            cmbNextGroup.Items.Add(ResourceComm.GetResourceInfo("M_nextstepsysop"))
            cmbNextGroup.SelectedIndex = 0
            cmbNextStepActor.Items.Add(" ")
            cmbNextStepActor.SelectedIndex = 0
            ChkSetPsn.Enabled = False
        Else
            ' For anything but an org actor, shows the current actor as "id( name )" so the
            ' default choice is visible.
            If Microsoft.VisualBasic.Left(myActor, 5) <> "@org@" Then
                cmbNextStepActor.Text = myActor & "( " & Define.g_Person.GetPsnName(myActor) & " )"
            End If
        End If

    End Sub

    Private Sub InitText()
        ChkSetPsn.Text = ResourceComm.GetResourceInfo("C_resetnestpleader")
        CancelButton_Renamed.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        OKButton.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        lbNextGroup.Text = ResourceComm.GetResourceInfo("C_nextsteporg") & ":"
        lbNextActor.Text = ResourceComm.GetResourceInfo("C_nextstepleader") & ":"
        Label2.Text = ResourceComm.GetResourceInfo("C_nextstepid") & ":"
        Me.Text = ResourceComm.GetResourceInfo("T_nextstep") & ":"
    End Sub

    Private Sub Init()
        ' With no step instance id, m_DisPlay stays False and Load falls into the system-entry
        ' branch.
        If Trim(StepInsId) = "" Then
            Exit Sub
        End If

        stpIns = New StepInstance

        Dim stpInscon As New StepInstanceConnection
        ' Single quotes are doubled so the id stays inside the SQL string literal.
        stpInscon.DbSelect("WHERE stepInstance='" & Replace(StepInsId, "'", "''") & "'")

        LabelNextStepId.Text = stpInscon.StepInstanceFollowing

        ' A following-step value containing "Success" or "Failure" marks the flow's end, so there
        ' is no actor to reassign.
        If InStr(1, stpInscon.StepInstanceFollowing, "Success") > 0 Or InStr(1, stpInscon.StepInstanceFollowing, "Failure") > 0 Then
            m_DisPlay = False
            Exit Sub
        Else
            m_DisPlay = True

            stpIns.DbSelect("WHERE id='" & Replace(stpInscon.StepInstanceFollowing, "'", "''") & "' and actor<>''")

            orgPsnRel = New OrgPerRel
            rolePsnRel = New FunRole

            ' No matching row with a non-empty actor leaves Actor blank; the flow is reported as
            ' faulty and treated as non-reassignable.
            If Trim(stpIns.Actor) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_thisflowhaveerr"), MsgBoxStyle.Information)
                m_DisPlay = False
                Exit Sub
            End If

            If Mid(Trim(stpIns.Actor), 1, 5) = "@psn@" Then
                ' Strips the five-character prefix, e.g. "@psn@u01" becomes "u01".
                myActor = Mid(Trim(stpIns.Actor), 6, Len(Trim(stpIns.Actor)) - 5)
            ElseIf Mid(Trim(stpIns.Actor), 1, 5) = "@org@" Then
                myActor = Trim(stpIns.Actor)
            ElseIf Mid(Trim(stpIns.Actor), 1, 6) = "@role@" Then
                myActor = Trim(stpIns.Actor)
                isRole = True
                lbNextGroup.Text = ResourceComm.GetResourceInfo("M_nextsteprole")
            End If

            Call SelectOrgFromPsn()

            Call SelectPsnFromOrg()
        End If

    End Sub


    Private Sub SelectOrgFromPsn()
        cmbNextGroup.Items.Clear()
        If Trim(myActor) = "" Then
            Exit Sub
        End If

        Dim i As Integer
        If Microsoft.VisualBasic.Left(myActor, 5) = "@org@" Then

            ReDim myArrOrg(2, 1)
            myArrOrg(1, 1) = Mid(myActor, 6)
            myArrOrg(2, 1) = Mid(myActor, 6)
            cmbNextGroup.Items.Add(myArrOrg(1, 1))
            cmbNextGroup.SelectedIndex = 0

        ElseIf Microsoft.VisualBasic.Left(myActor, 6) = "@role@" Then

            ReDim myArrOrg(2, 1)
            myArrOrg(1, 1) = Mid(myActor, 7)
            myArrOrg(2, 1) = Mid(myActor, 7)
            cmbNextGroup.Items.Add(myArrOrg(1, 1))
            cmbNextGroup.SelectedIndex = 0

        Else
            orgPsnRel.ObjectTwo = myActor
            If orgPsnRel.GetOneObject(myArrOrg) Then
                For i = 1 To UBound(myArrOrg, 2)
                    cmbNextGroup.Items.Add((myArrOrg(2, i)))
                Next
            End If
            '负责人所属的部门
            If i > 0 Then
                cmbNextGroup.Text = myArrOrg(2, 1)
                psnNOorg = False
            Else
                psnNOorg = True
                cmbNextGroup.Items.Add(ResourceComm.GetResourceInfo("M_thispernotbelorg"))
                cmbNextGroup.SelectedIndex = 0
                ' DropDown style lets the combo show text that is not one of its items.
                cmbNextStepActor.DropDownStyle = ComboBoxStyle.DropDown
                cmbNextStepActor.Text = myActor & "(" & Define.g_Person.GetPsnName(myActor) & ")"
                ChkSetPsn.Enabled = False
            End If
        End If
    End Sub


    Private Sub SelectPsnFromOrg()
        If psnNOorg Then
            Exit Sub
        End If

        cmbNextStepActor.Items.Clear()
       
        myGroup = ""

        Dim i As Integer
        ' Matches the trimmed group text against the name row to recover the group id.
        For i = 1 To UBound(myArrOrg, 2)
            If Trim(cmbNextGroup.Text) = (myArrOrg(2, i)) Then
                myGroup = myArrOrg(1, i)
                Exit For
            End If
        Next
        If Trim(myGroup) = "" Then '部门名称没有找到
            Exit Sub
        End If

        ' For role actors the group list holds the role, so members come from the role relation
        ' instead of the organization relation.
        If isRole Then
            rolePsnRel.ObjectTwo = Trim(myGroup)
            If rolePsnRel.GetOneObject(rolePsn) Then
                For i = 1 To UBound(rolePsn)
                    cmbNextStepActor.Items.Add(rolePsn(i) & "( " & Define.g_Person.GetPsnName(rolePsn(i)) & " )")
                Next
            End If
        Else
            orgPsnRel.ObjectOne = Trim(myGroup)
            If orgPsnRel.GetTwoObject(myArrPsn) Then
                For i = 1 To UBound(myArrPsn, 2)
                    cmbNextStepActor.Items.Add(myArrPsn(1, i) & "( " & myArrPsn(2, i) & " )")
                Next
            End If
        End If
    End Sub

    

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click

        ' An empty actor choice closes the form without changing the step.
        If cmbNextStepActor.Text = "" Then
            Me.Close()
            Exit Sub
        End If

        If m_DisPlay Then
            ' Always stores a person-type id, so the next step is bound to the single chosen
            ' person.
            stpIns.Actor = ClassDesign.MakeOid("psn", Trim(myActor))
            stpIns.Update()
            MsgBox(ResourceComm.GetResourceInfo("M_nextstepsucctrans") & Trim(myActor), MsgBoxStyle.Information)
        End If

        stpIns = Nothing
        Me.Close()

    End Sub

End Class

' A workflow properties dialog that loads a TWorkFlow into its controls with GetData, lets the
' user edit them, and writes them back with PutData, while DataChanged compares the controls with
' a TWorkFlow without changing it. InitForm and InitText both read IsSaveAs, so it must be set
' before the form is set up and shown. The two combo boxes and the applicable-object box keep
' their stored codes in Tag, which PutData and DataChanged read. Their SelectedIndexChanged
' handlers and ButtonSelectObjectType_Click keep those Tags current. cmdOK_Click sets the form's
' Tag to "1" only after every check passes.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports VB = Microsoft.VisualBasic
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Message

Public Class FrmWorkFlowWkfProp
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Const moduleName As String = "Form.WorkflowEditor.WorkflowProp"
    ''' <summary>
    ''' When True, the ID box is always editable, the title and OK button show save-as text, and OK
    ''' rejects an ID equal to the one loaded.
    ''' </summary>
    Public IsSaveAs As Boolean
    ''' <summary>
    ''' The ID shown when GetData last ran; cmdOK_Click compares against it in save-as mode.
    ''' </summary>
    Private oldWkfId As String
    ''' <summary>
    ''' Checks run in order: ID present, save-as ID changed, at least one overdue box filled,
    ''' overdue total numeric and at least one hour. Any failure shows a message and leaves the form
    ''' open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If txtID.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_inputworkflowid"), MsgBoxStyle.Information)
            txtID.Focus()
            Exit Sub
        ElseIf IsSaveAs And txtID.Text = oldWkfId Then
            MsgBox(ResourceComm.GetResourceInfo("M_saveasupdwfid"), MsgBoxStyle.Information)
            txtID.Focus()
            Exit Sub
        ElseIf (txtOverTimeDay.Text = "") And (txtOverTimeHour.Text = "") Then
            MsgBox(ResourceComm.GetResourceInfo("M_overtimeonehreset"))
            Exit Sub
        Else
            Dim intvalue As Integer
            ' Overdue time is stored in hours as days * 24 + hours. For example, 2 days and 5
            ' hours gives 53. Text that is not a number is answered with a message.
            Try
                ' Days go through CInt and hours through CShort, so an hour value outside the
                ' Short range, or a day count whose product with 24 overflows, also lands in the
                ' Catch.
                intvalue = (CInt(VB.IIf(txtOverTimeDay.Text = "", 0, txtOverTimeDay.Text)) * 24) + CShort(VB.IIf(txtOverTimeHour.Text = "", 0, txtOverTimeHour.Text))
            Catch ex As Exception
                MsgBox(ResourceComm.GetResourceInfo("M_overtimeonehreset"))
                Exit Sub
            End Try
            ' Catches zero and negative totals. For example, 0 days and 0 hours gives 0, while 1
            ' day and -20 hours gives 4 and passes.
            If intvalue < 1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_overtimeonehreset"))
                Exit Sub
            End If
            ' Reaching this line is the only path in this class that sets the form's Tag.
            Me.Tag = "1"
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Copies the edited values into wkf; txtID is not copied. The overdue sum is recomputed
    ''' without a Try, so it relies on the text having passed cmdOK_Click's checks.
    ''' </summary>
    Public Sub PutData(ByRef wkf As TWorkFlow)
        Dim IntTimeOver As Integer
        With wkf
            .Name = Trim(txtName.Text)
            .Description = Trim(txtDescription.Text)
            .Actor = Trim(txtActor.Text)
            ' The box's Tag holds comma-separated codes, while ClassApplicable uses "@". For
            ' example, "A,B," is stored as "A@B@".
            .ClassApplicable = (Replace(RichTextBoxFitObject.Tag, ",", "@"))

            ' Status packs two choices: value 2 is set when the all-steps option is chosen instead
            ' of the single one, and value 1 when the step checkbox is checked. For example,
            ' optStepAll with chkStepSel checked gives 3.
            If optStepSingle.Checked = True Then
                If chkStepSel.CheckState = CheckState.Unchecked Then
                    .Status = 0
                Else
                    .Status = 1
                End If
            Else
                If chkStepSel.CheckState = CheckState.Unchecked Then
                    .Status = 2
                Else
                    .Status = 3
                End If
            End If
            ' State uses the same two-bit scheme for the rollback option and checkbox.
            If optBackSingle.Checked = True Then
                If chkBackSel.CheckState = CheckState.Unchecked Then
                    .State = 0
                Else
                    .State = 1
                End If
            Else
                If chkBackSel.CheckState = CheckState.Unchecked Then
                    .State = 2
                Else
                    .State = 3
                End If
            End If
            ' Tag is "1" or "2", as kept by the OverTimeProcess selection handler.
            .OverTimeProcess = OverTimeProcess.Tag
            IntTimeOver = (CInt(VB.IIf(txtOverTimeDay.Text = "", 0, txtOverTimeDay.Text)) * 24) + CShort(VB.IIf(txtOverTimeHour.Text = "", 0, txtOverTimeHour.Text))

            .EstCostTime = IntTimeOver
            Dim objMsg As TMsgCustom
            Dim AlertTime As Int16
            ' Only the message at index 1 is read or written by this form.
            objMsg = .WorkFlowMsg(1)

            ' An enabled overdue message is marked Update and takes the workflow ID as its MsgId,
            ' an empty content, and "0" as its source.
            If chkMsgType.CheckState = CheckState.Checked Then
                objMsg.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.Update
                objMsg.MsgId = wkf.ID
                objMsg.MsgType = AlertTime
                objMsg.MsgContent = ""
                objMsg.MsgProcess = ComBoxMsgProcess.Tag
                objMsg.MsgInceptor = Trim(txtMsgRec.Text)
                objMsg.MsgSource = "0"
            Else
                ' A disabled message keeps its other fields; GetData and DataChanged treat
                ' EditMode None as "no overdue message".
                objMsg.EditMode = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.None
            End If
            ' Set on every call, whether or not any value differs; DataChanged is the way to test
            ' for real differences.
            .IsDirty = True

        End With
    End Sub
    ''' <summary>
    ''' Returns True at the first difference, checking in order ID, name, description, actor,
    ''' applicable objects, step and rollback bits, overdue handling, overdue hours, then the
    ''' message. Text fields are trimmed before comparing, so added outer spaces alone do not count
    ''' as a change.
    ''' </summary>
    Public Function DataChanged(ByRef wkf As TWorkFlow) As Boolean
        Dim IntTimeOver As Integer
        With wkf
            If .ID <> Trim(txtID.Text) Then
                DataChanged = True
                Exit Function
            End If
            If .Name <> Trim(txtName.Text) Then
                DataChanged = True
                Exit Function
            End If
            If .Description <> Trim(txtDescription.Text) Then
                DataChanged = True
                Exit Function
            End If
            If .Actor <> Trim(txtActor.Text) Then
                DataChanged = True
                Exit Function
            End If
            If .ClassApplicable <> (Replace(RichTextBoxFitObject.Tag, ",", "@")) Then
                DataChanged = True
                Exit Function
            End If
            ' Each bit is checked against its control. For example, Status 2 with optStepSingle
            ' checked counts as changed, and Status 1 with chkStepSel unchecked does too.
            If (((.Status And 2) <> 0) And (optStepSingle.Checked = True)) _
                Or (((.Status And 2) = 0) And (optStepSingle.Checked <> True)) _
                Or (((.Status And 1) <> 0) And (chkStepSel.CheckState = CheckState.Unchecked)) _
                Or (((.Status And 1) = 0) And (chkStepSel.CheckState = CheckState.Checked)) Then

                DataChanged = True
                Exit Function
            End If
            If (((.State And 2) <> 0) And (optBackSingle.Checked = True)) _
                Or (((.State And 2) = 0) And (optBackSingle.Checked <> True)) _
                Or (((.State And 1) <> 0) And (chkBackSel.CheckState = CheckState.Unchecked)) _
                Or (((.State And 1) = 0) And (chkBackSel.CheckState = CheckState.Checked)) Then
                DataChanged = True
                Exit Function
            End If
            If .OverTimeProcess <> OverTimeProcess.Tag.ToString Then
                DataChanged = True
                Exit Function
            End If
            ' Unlike PutData, days go through CShort here, and nothing catches text that fails to
            ' convert.
            IntTimeOver = CShort(VB.IIf(txtOverTimeDay.Text = "", 0, txtOverTimeDay.Text)) * 24 + CShort(VB.IIf(txtOverTimeHour.Text = "", 0, txtOverTimeHour.Text))
            If .EstCostTime <> IntTimeOver Then
                DataChanged = True
                Exit Function
            End If
            Dim objMsg As TMsgCustom
            objMsg = .WorkFlowMsg(1)
            ' Compares only whether a message is enabled on each side; the details are compared
            ' next, and only when it is enabled.
            If (objMsg.EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.None) <> (chkMsgType.CheckState = CheckState.Checked) Then
                DataChanged = True
                Exit Function
            End If
            If chkMsgType.CheckState = CheckState.Checked Then
                If objMsg.MsgProcess <> CStr(ComBoxMsgProcess.Tag) Or objMsg.MsgInceptor <> Trim(txtMsgRec.Text) Then
                    DataChanged = True
                    Exit Function
                End If
            End If
            DataChanged = False
            Exit Function
        End With
    End Function

    ''' <summary>
    ''' Fills the controls from wkf and must run before PutData or DataChanged, because those read
    ''' the Tags it sets.
    ''' </summary>
    Public Sub GetData(ByRef wkf As TWorkFlow)
        With wkf
            txtID.Text = .ID
            txtID.Enabled = .CanNewID
            If IsSaveAs Then
                txtID.Enabled = True
            End If
            txtName.Text = .Name
            txtDescription.Text = .Description
            ' An empty actor shows the current user, so a later PutData writes that user into
            ' Actor.
            txtActor.Text = VB.IIf(Trim(.Actor) = "", g_PdmSystem.CurUser, .Actor)

            ' ClassApplicable is expected to end with "@", so the loop stops one short of the last
            ' piece. For example, "A@B@" splits into "A", "B" and "", and only A and B are shown.
            Dim strFitObjectTypeNames As String() = Split(.ClassApplicable, "@")
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To UBound(strFitObjectTypeNames) - 1
                Dim strTypeName As String = g_DocType.GetTypeName(strFitObjectTypeNames(i))
                ' A code with no type name is shown as the raw code.
                If strTypeName = "" Then
                    sb = sb.Append(strFitObjectTypeNames(i) & ",")
                Else
                    sb = sb.Append(strTypeName & ",")
                End If
            Next
            RichTextBoxFitObject.Tag = (Replace(.ClassApplicable, "@", ","))
            RichTextBoxFitObject.Text = sb.ToString

            If (.Status And 2) = 0 Then
                optStepSingle.Checked = True
            Else
                optStepAll.Checked = True
            End If
            If (.Status And 1) = 0 Then
                chkStepSel.CheckState = CheckState.Unchecked
            Else
                chkStepSel.CheckState = CheckState.Checked
            End If
            If (.State And 2) = 0 Then
                optBackSingle.Checked = True
            Else
                optBackAll.Checked = True
            End If
            If (.State And 1) = 0 Then
                chkBackSel.CheckState = CheckState.Unchecked
            Else
                chkBackSel.CheckState = CheckState.Checked
            End If
            ' An empty value defaults to "2", which maps to list index 1.
            If .OverTimeProcess = "" Then
                OverTimeProcess.Tag = "2"
            Else
                OverTimeProcess.Tag = .OverTimeProcess
            End If

            ' Setting SelectedIndex fires the selection handler, which rewrites Tag with the same
            ' value.
            If OverTimeProcess.Tag.ToString = "1" Then
                OverTimeProcess.SelectedIndex = 0
            Else
                OverTimeProcess.SelectedIndex = 1
            End If

            ' Splits stored hours back into days and hours. For example, 53 gives Int(53/24) = 2
            ' days and 53 Mod 24 = 5 hours.
            txtOverTimeDay.Text = Int(.EstCostTime / 24)
            txtOverTimeHour.Text = .EstCostTime Mod 24

            Dim objMsg As TMsgCustom

            objMsg = .WorkFlowMsg(1)
            If objMsg.EditMode <> Evvovo.FenmeNo.Common.Declare.PDMGlobal.EditModeEnum.None Then
                ' Checking the box raises CheckedChanged, which enables the process combo and the
                ' receiver button.
                chkMsgType.CheckState = CheckState.Checked
                If objMsg.MsgProcess = "" Then
                    ComBoxMsgProcess.Tag = "2"
                Else
                    ComBoxMsgProcess.Tag = objMsg.MsgProcess
                End If

                If objMsg.MsgProcess = "1" Then
                    ComBoxMsgProcess.SelectedIndex = 0
                Else
                    ComBoxMsgProcess.SelectedIndex = 1
                End If
                txtMsgRec.Text = objMsg.MsgInceptor
            Else
                chkMsgType.CheckState = CheckState.Unchecked
            End If
            ' Recorded after the ID is shown, so save-as checks compare against the loaded value.
            oldWkfId = txtID.Text
        End With
    End Sub
    ''' <summary>
    ''' Shows the missing-ID message, but e.Cancel is left unset, so the form still closes.
    ''' </summary>
    Private Sub FrmWorkflowWkfProp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If txtID.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_inputworkflowid"), MsgBoxStyle.Information)
            txtID.Focus()
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Items are added on every call, and their order fixes the mapping used by the selection
    ''' handlers: index 0 means "1" and index 1 means "2". The message controls start disabled until
    ''' chkMsgType is checked.
    ''' </summary>
    Public Sub InitForm()
        If IsSaveAs Then
            Me.Text = ResourceComm.GetResourceInfo("M_workflowsaveas")
            cmdOK.Text = ResourceComm.GetResourceInfo("C_save")
        End If
        OverTimeProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsallupdot"))
        OverTimeProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsnotallupdot"))
        ComBoxMsgProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsallupdmr"))
        ComBoxMsgProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsnotallupdmr"))
        CtlControl(False)
        txtActor.Enabled = False
        Me.CenterToScreen()
    End Sub
    Private Sub CtlControl(ByRef bPara As Boolean)
        ComBoxMsgProcess.Enabled = bPara
        cmdSelect.Enabled = bPara
    End Sub
    Private Sub chkMsgType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMsgType.CheckedChanged
        With chkMsgType
            CtlControl(.Checked)
        End With
    End Sub
    ''' <summary>
    ''' Opens the role picker for message receivers; an empty selection keeps the current receivers.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click

        Dim selPerson As New Evvovo.FenmeNo.UIL.Common.FrmSelRole
        selPerson.IsMessage = True
        selPerson.IsRight = False
        selPerson.ShowDialog(Me)
        If selPerson.SelSend <> "" Then
            txtMsgRec.Text = selPerson.SelSend
        End If
        selPerson.Close()
        selPerson.Dispose()
    End Sub

    Private Sub ComBoxMsgProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComBoxMsgProcess.SelectedIndexChanged
        If ComBoxMsgProcess.SelectedIndex = 0 Then
            ComBoxMsgProcess.Tag = "1"
        Else
            ComBoxMsgProcess.Tag = "2"
        End If
    End Sub


    Private Sub OverTimeProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverTimeProcess.SelectedIndexChanged
        If OverTimeProcess.SelectedIndex = 0 Then
            OverTimeProcess.Tag = "1"
        Else
            OverTimeProcess.Tag = "2"
        End If
    End Sub

    ''' <summary>
    ''' Builds codes for Tag and display text for the box, each entry followed by a comma in the
    ''' same trailing-separator form GetData produces. Document types are shown by name and part
    ''' types by their raw value. Cancelling the picker leaves both unchanged.
    ''' </summary>
    Private Sub ButtonSelectObjectType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectObjectType.Click
        Try
            Dim frmFitObjectSel As New FrmWorkFlowApplyObjectSelect
            frmFitObjectSel.FitObjectTypeString = RichTextBoxFitObject.Tag
            If frmFitObjectSel.ShowDialog = Windows.Forms.DialogResult.OK Then


                Dim sb As New System.Text.StringBuilder
                Dim sbName As New System.Text.StringBuilder

                Dim colDocType As Collection
                colDocType = frmFitObjectSel.SelectDocType
                For i As Integer = 1 To colDocType.Count
                    sb = sb.Append(colDocType(i) & ",")
                    sbName = sbName.Append(g_DocType.GetTypeName(colDocType(i)) & ",")
                Next
                colDocType = frmFitObjectSel.SelectPartType
                For i As Integer = 1 To colDocType.Count
                    sb = sb.Append(colDocType(i) & ",")
                    sbName = sbName.Append(colDocType(i) & ",")
                Next
                RichTextBoxFitObject.Text = sbName.ToString
                RichTextBoxFitObject.Tag = sb.ToString
            End If
            frmFitObjectSel.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub FrmWorkFlowWkfProp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
    End Sub

    ''' <summary>
    ''' Runs on Load, after InitForm, so it overwrites the OK caption; the save-as branch is
    ''' repeated at the end so the save-as title and button text win.
    ''' </summary>
    Private Sub InitText()
        cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"

        _SSTab1_TabPage0.Text = ResourceComm.GetResourceInfo("C_baseProperty")
        Label2.Text = ResourceComm.GetResourceInfo("C_fallbackmode")
        Label3.Text = ResourceComm.GetResourceInfo("C_stepselect")
        _Label1_3.Text = ResourceComm.GetResourceInfo("C_appliobj")
        _Label1_0.Text = ResourceComm.GetResourceInfo("C_id")
        _Label1_1.Text = ResourceComm.GetResourceInfo("C_name")
        _Label1_2.Text = ResourceComm.GetResourceInfo("C_workdescrip")
        _Label1_5.Text = ResourceComm.GetResourceInfo("C_chargeperson")
        optStepSingle.Text = ResourceComm.GetResourceInfo("C_flowinstset")
        optStepAll.Text = ResourceComm.GetResourceInfo("C_uniset")
        chkStepSel.Text = ResourceComm.GetResourceInfo("C_alwfrunstepsele")
        optBackSingle.Text = ResourceComm.GetResourceInfo("C_flowinstset")
        optBackAll.Text = ResourceComm.GetResourceInfo("C_uniset")
        chkBackSel.Text = ResourceComm.GetResourceInfo("C_freerollback")

        _SSTab1_TabPage1.Text = ResourceComm.GetResourceInfo("C_overtimeset")
        Label5.Text = ResourceComm.GetResourceInfo("C_hour")
        Label4.Text = ResourceComm.GetResourceInfo("C_day")
        Label6.Text = ResourceComm.GetResourceInfo("C_overtime")
        Label7.Text = ResourceComm.GetResourceInfo("C_approach")

        _SSTab1_TabPage2.Text = ResourceComm.GetResourceInfo("C_messageset")
        FrmOverTimeMsg.Text = ResourceComm.GetResourceInfo("C_overtmesset")
        chkMsgType.Text = ResourceComm.GetResourceInfo("C_overtimemes")
        cmdSelect.Text = ResourceComm.GetResourceInfo("C_selereceiver")
        Label8.Text = ResourceComm.GetResourceInfo("C_approach")


        Me.Text = ResourceComm.GetResourceInfo("T_workflowpro")
        If IsSaveAs Then
            Me.Text = ResourceComm.GetResourceInfo("M_workflowsaveas")
            cmdOK.Text = ResourceComm.GetResourceInfo("C_save")
        End If
    End Sub
End Class

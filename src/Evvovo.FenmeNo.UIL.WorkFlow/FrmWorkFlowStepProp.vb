' Edits one workflow step in a dialog: the caller fills the form from a TStep with GetData, the
' user edits the basic, overtime and message tabs, and PutData writes the control values back onto
' the step. InitForm must run before GetData, because GetData selects combo entries by index and
' the combos have no items until InitForm adds two to each. Several control Tag properties carry
' the coded values (process 1 or 7, handling 1 or 2, the prefixed actor string) while the visible
' text shows localized labels. Closing only hides the form unless Tag is "2", and cmdOK sets Tag
' to "1", so afterwards the caller can still read the controls and tell OK from Cancel.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Common


Friend Class FrmWorkFlowStepProp
    Inherits BRL.UserControl.CustomForm

    Const moduleName As String = "Form.WorkflowEditor.StepProp"

    ''' <summary>
    ''' Lets the user pick the step's responsible person, organisation or role through FrmSelRole
    ''' with role selection allowed. The raw result keeps its type prefix in txtActor.Tag, which
    ''' PutData saves as the step's Actor, while the text box shows the name with the prefix cut off
    ''' and a localized type label appended.
    ''' </summary>
    Private Sub cmdSelectActor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectActor.Click
        Dim selRoleForm As FrmSelRole = New FrmSelRole

        selRoleForm.IsMessage = False
        selRoleForm.IsRight = False
        selRoleForm.IsAllowSelectRole = True
        selRoleForm.ShowDialog(Me)
        '取出选择结果

        If selRoleForm.SelSend <> "" Then
            Dim sTmp As String = selRoleForm.SelSend
            If InStr(sTmp, "@psn@") > 0 Then
                ' "@psn@" and "@org@" are five characters, so Mid from position 6 drops them;
                ' "@role@" is six, hence position 7 below. For example "@role@Admin" is shown as
                ' "Admin(" plus the role label plus ")".
                txtActor.Text = Mid(sTmp, 6) + "(" + ResourceComm.GetResourceInfo("M_staff") + ")"
            ElseIf InStr(sTmp, "@org@") > 0 Then
                txtActor.Text = Mid(sTmp, 6) + "(" + ResourceComm.GetResourceInfo("M_org") + ")"
            ElseIf InStr(sTmp, "@role@") > 0 Then
                txtActor.Text = Mid(sTmp, 7) + "(" + ResourceComm.GetResourceInfo("M_role") + ")"
            End If
            ' The Tag is updated even when no known prefix matched, in which case the visible text
            ' keeps its previous value.
            txtActor.Tag = sTmp
        End If

        selRoleForm.Close()
    End Sub

    ''' <summary>
    ''' Only warns when the specified-leader handling is chosen without an actor; the form closes
    ''' either way and this handler leaves Tag untouched, so it does not mark the dialog as
    ''' confirmed.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If Trim(cboStepProcess.Text) = ResourceComm.GetResourceInfo("M_intemspecleader") And Trim(txtActor.Text) = "" Then MsgBox(ResourceComm.GetResourceInfo("M_nospecleader"), MsgBoxStyle.Information)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the edits and, if they pass, marks the dialog as confirmed by setting Tag to "1"
    ''' before closing. The Entry, Success and Failure steps skip every check; this comparison is
    ''' case-sensitive, unlike the lowercase test in GetData.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim Tmp As Integer

        If txtShortID.Text <> "Entry" And txtShortID.Text <> "Success" And txtShortID.Text <> "Failure" Then

            ' Process code 1 means a named responsible person is required, so an empty actor is
            ' rejected and the no-responsible-person option cannot be ticked at the same time.
            If CInt(cboStepProcess.Tag) = 1 Then
                If Trim(txtActor.Text) = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_spetemleader"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                '处理方式中选择<指定步骤负责人>,那么该步骤必须有负责人,不能同时勾选<允许不选负责人>
                If chkNoUser.Checked = True Then
                    MsgBox("处理方式中选择<指定步骤负责人>,那么该步骤必须有负责人,不能同时勾选<允许不选负责人>!", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            ' The overtime limit is counted in hours as days times 24 plus hours, and must total
            ' at least one hour. For example days "" and hours "0" give 0 and are rejected, while
            ' days "1" and hours "" give 24 and pass.
            If txtOverTimeDay.Text = "" And txtOverTimeHour.Text = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_overtmesonehreset"), MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                Tmp = CType(IIf(txtOverTimeDay.Text = "", 0, txtOverTimeDay.Text), Integer) * 24 + CType(IIf(txtOverTimeHour.Text = "", 0, txtOverTimeHour.Text), Short)

                If Tmp < 1 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_overtmesonehreset"), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

            End If

        End If

        ' Close is intercepted by the FormClosing handler, which hides the form, so this Tag stays
        ' readable by the caller.
        Me.Tag = "1"

        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads a step into the controls. Order matters: setting SelectedIndex raises the combo
    ''' handlers, and choosing the first process entry clears txtActor, so the actor is filled only
    ''' after the process combo has been set.
    ''' </summary>
    Public Sub GetData(ByRef workStep As TStep)

        Dim work_Step As TStep

        work_Step = workStep
        txtShortID.Text = work_Step.ShortId

        ' The three fixed steps keep their IDs; other IDs are editable only while the step is
        ' being inserted.
        If work_Step.ShortId = "Entry" Or work_Step.ShortId = "Success" Or work_Step.ShortId = "Failure" Then
            txtShortID.Enabled = False
        Else
            txtShortID.Enabled = work_Step.EditMode = PDMGlobal.EditModeEnum.Insert
        End If

        txtName.Text = work_Step.Name
        txtDescription.Text = work_Step.Description

        ' The fixed steps have no process, overtime or message settings, so those controls are
        ' disabled and the process Tag is 0, which also disables the actor controls below.
        If LCase(work_Step.ShortId) = "entry" Or LCase(work_Step.ShortId) = "success" Or LCase(work_Step.ShortId) = "failure" Then
        
            cboStepProcess.Tag = 0
            cboStepProcess.Enabled = False
            CboStepOverTimeProcess.Tag = 0
            CboStepOverTimeProcess.Enabled = False
            txtOverTimeDay.Enabled = False
            txtOverTimeHour.Enabled = False
            frmFinishMsg.Enabled = False
            FrmOverTimeMsg.Enabled = False
            CheckBoxChangeObject.Enabled = False
            CheckBoxDownReferenceDoc.Enabled = False

        Else

            ' A process of 0 is treated as 1. Code 1 selects the second entry and 7 the first,
            ' matching the order InitForm adds them; any other code leaves the selection and the
            ' Tag as they are.
            cboStepProcess.Tag = work_Step.Process
  
            If CInt(cboStepProcess.Tag) = 0 Then
                cboStepProcess.Tag = 1
            End If

            If CInt(cboStepProcess.Tag) = 1 Then
                cboStepProcess.SelectedIndex = 1
            ElseIf CInt(cboStepProcess.Tag) = 7 Then
                cboStepProcess.SelectedIndex = 0
            End If

            ' An empty Argument defaults to "2". Only "1" selects the first overtime entry;
            ' anything else selects the second, and the change handler then sets the Tag to index
            ' plus one.
            If work_Step.Argument = "" Then
                CboStepOverTimeProcess.Tag = "2"
            Else
                CboStepOverTimeProcess.Tag = work_Step.Argument
            End If

            If CboStepOverTimeProcess.Tag.ToString = "1" Then
                CboStepOverTimeProcess.SelectedIndex = 0
            Else
                CboStepOverTimeProcess.SelectedIndex = 1
            End If

            ' The stored value is split as hours into whole days and remaining hours: 50 gives 2
            ' days and 2 hours, and PutData rebuilds 2*24+2 = 50.
            Dim minutes As Integer = work_Step.EstCostTime
            txtOverTimeDay.Text = Int(minutes / 24)
            txtOverTimeHour.Text = minutes Mod 24

            ' Message item 1 holds the overtime message and item 2 the completion message; an
            ' EditMode other than None means the message is enabled. Checking the box raises
            ' CheckedChanged, which re-enables the controls InitForm disabled.
            If CType(work_Step.WorkFlowStepMsg.Item(1), TMsgCustom).EditMode <> PDMGlobal.EditModeEnum.None Then
                ChkOverTimeMsg.CheckState = CheckState.Checked
                ' An empty MsgProcess defaults to "2"; only "1" picks the first handling entry.
                If CType(work_Step.WorkFlowStepMsg.Item(1), TMsgCustom).MsgProcess = "" Then
                    ChkOverTimeMsg.Tag = "2"
                Else
                    ChkOverTimeMsg.Tag = CType(work_Step.WorkFlowStepMsg.Item(1), TMsgCustom).MsgProcess
                End If

                If CType(work_Step.WorkFlowStepMsg.Item(1), TMsgCustom).MsgProcess = "1" Then
                    CboOverTimeMsgProcess.SelectedIndex = 0
                Else
                    CboOverTimeMsgProcess.SelectedIndex = 1
                End If

                TxtOverTimeMsgRec.Text = CType(work_Step.WorkFlowStepMsg.Item(1), TMsgCustom).MsgInceptor
            Else
                ChkOverTimeMsg.CheckState = CheckState.Unchecked

            End If

            ' Same rules as the overtime message, applied to the completion message in item 2.
            If CType(work_Step.WorkFlowStepMsg.Item(2), TMsgCustom).EditMode <> PDMGlobal.EditModeEnum.None Then
                ChkFinishMsg.CheckState = CheckState.Checked

                If CType(work_Step.WorkFlowStepMsg.Item(2), TMsgCustom).MsgProcess = "" Then
                    ChkFinishMsg.Tag = "2"
                Else
                    ChkFinishMsg.Tag = CType(work_Step.WorkFlowStepMsg.Item(2), TMsgCustom).MsgProcess
                End If

                If CType(work_Step.WorkFlowStepMsg.Item(2), TMsgCustom).MsgProcess = "1" Then
                    CboFinishMsgProcess.SelectedIndex = 0
                Else
                    CboFinishMsgProcess.SelectedIndex = 1
                End If

                TxtFinishMsgRec.Text = CType(work_Step.WorkFlowStepMsg.Item(2), TMsgCustom).MsgInceptor
            Else
                ChkFinishMsg.CheckState = CheckState.Unchecked
            End If

        End If

        ' Tag may hold an Integer (from the step or the fixed-step branch) or a String (from the
        ' combo handler), so it is compared through ToString; only code 1 enables the actor label,
        ' text box and select button.
        lblProcess.Enabled = cboStepProcess.Enabled
        With lblActor
            If cboStepProcess.Tag.ToString = "1" Then
                .Enabled = True
            Else
                .Enabled = False
            End If
            txtActor.Enabled = .Enabled
            cmdSelectActor.Enabled = .Enabled
        End With

        ' Same prefix handling as cmdSelectActor_Click; the raw Actor goes to the Tag in every
        ' case, so DataChanged and PutData work with the prefixed form.
        If work_Step.Actor = "" Then
            txtActor.Text = ""
        Else
            If InStr(work_Step.Actor, "@psn@") > 0 Then
                txtActor.Text = Mid(work_Step.Actor, 6) + "(" + ResourceComm.GetResourceInfo("M_staff") + ")"
            ElseIf InStr(work_Step.Actor, "@org@") > 0 Then
                txtActor.Text = Mid(work_Step.Actor, 6) + "(" + ResourceComm.GetResourceInfo("M_org") + ")"
            ElseIf InStr(work_Step.Actor, "@role@") > 0 Then
                txtActor.Text = Mid(work_Step.Actor, 7) + "(" + ResourceComm.GetResourceInfo("M_role") + ")"
            End If
        End If
        txtActor.Tag = work_Step.Actor

        '步骤属性
        '调整实例化对象
        If (work_Step.Attr And 1) = 1 Then
            ' Attr is read as independent bits 1, 2 and 4, one per check box; for example Attr 5
            ' (1 Or 4) ticks this box and chkNoUser but not the download box.
            CheckBoxChangeObject.Checked = True
        Else
            CheckBoxChangeObject.Checked = False
        End If
        '允许下载参考文档
        If (work_Step.Attr And 2) = 2 Then
            CheckBoxDownReferenceDoc.Checked = True
        Else
            CheckBoxDownReferenceDoc.Checked = False
        End If
        '允许不选负责人
        If (work_Step.Attr And 4) = 4 Then
            chkNoUser.Checked = True
        Else
            chkNoUser.Checked = False
        End If

        work_Step = Nothing

    End Sub

    ''' <summary>
    ''' Returns True when ShortId, Name, Description, process code or actor differ from the
    ''' controls, otherwise False; overtime, message and attribute settings are not compared. Text
    ''' is trimmed before comparing, and a loaded process of 0 counts as a change because GetData
    ''' shows it as 1.
    ''' </summary>
    Public Function DataChanged(ByRef workStep As TStep) As Boolean

        Dim work_Step As TStep

        work_Step = workStep
        If work_Step.ShortId <> Trim(txtShortID.Text) Then DataChanged = True
        If work_Step.Name <> Trim(txtName.Text) Then DataChanged = True
        If work_Step.Description <> Trim(txtDescription.Text) Then DataChanged = True
        If CStr(work_Step.Process) <> cboStepProcess.Tag.ToString Then DataChanged = True
        If work_Step.Actor <> Trim(If(IsNothing(txtActor.Tag), "", txtActor.Tag.ToString)) Then DataChanged = True

        work_Step = Nothing

    End Function

    ''' <summary>
    ''' Copies the control values onto the step. ShortId is not written here, PopeDom is always
    ''' cleared, and the attribute bits are rebuilt from the three check boxes rather than merged
    ''' with the old value; all three ticked give 1 Or 2 Or 4 = 7.
    ''' </summary>
    Public Sub PutData(ByRef workStep As TStep)

        Dim work_Step As TStep

        work_Step = workStep
        work_Step.Name = Trim(txtName.Text)
        work_Step.Description = Trim(txtDescription.Text)

        work_Step.Process = CType(cboStepProcess.Tag, BRL.WorkFlow.WfMgr.ObjectProcessEnum)
        ' txtActor.Tag is read with ToString, so it must already be set; GetData sets it for every
        ' step.
        work_Step.Actor = Trim(txtActor.Tag.ToString)

        work_Step.PopeDom = False

        Dim Tmp As Integer

        ' Same days-times-24-plus-hours total as cmdOK, stored as EstCostTime.
        Tmp = CType(IIf(txtOverTimeDay.Text = "", 0, txtOverTimeDay.Text), Integer) * 24 + CType(IIf(txtOverTimeHour.Text = "", 0, txtOverTimeHour.Text), Integer)
        work_Step.EstCostTime = Tmp


        ' The overtime handling code comes from the combo Tag: 1 for the first entry, 2 for the
        ' second.
        work_Step.Argument = CboStepOverTimeProcess.Tag.ToString

        ' A ticked box saves the message in Update mode with type "0" for overtime ("1" for
        ' completion below), the step Id as MsgId and the receiver text; an unticked box sets
        ' None, which GetData reads back as disabled.
        With CType(work_Step.WorkFlowStepMsg.Item(1), TMsgCustom)
            If ChkOverTimeMsg.CheckState = CheckState.Checked Then
                .EditMode = PDMGlobal.EditModeEnum.Update
                .MsgId = work_Step.Id
                .MsgType = "0"
                .MsgContent = ""
                .MsgProcess = CboOverTimeMsgProcess.Tag
                .MsgInceptor = Trim(TxtOverTimeMsgRec.Text)
                .MsgSource = "0"
            Else
                .EditMode = PDMGlobal.EditModeEnum.None
            End If

        End With

        With CType(work_Step.WorkFlowStepMsg.Item(2), TMsgCustom)
            If ChkFinishMsg.CheckState = CheckState.Checked Then
                .EditMode = PDMGlobal.EditModeEnum.Update
                .MsgId = work_Step.Id
                .MsgType = "1"
                .MsgContent = ""
                .MsgProcess = If(IsNothing(CboFinishMsgProcess.Tag), "", CboFinishMsgProcess.Tag.ToString)
                .MsgInceptor = Trim(TxtFinishMsgRec.Text)
                .MsgSource = "0"
            Else
                .EditMode = PDMGlobal.EditModeEnum.None
            End If
        End With


        '步骤属性
        work_Step.Attr = 0
        '调整实例化对象
        If CheckBoxChangeObject.Checked Then work_Step.Attr = 1
        '下载参考文档
        If CheckBoxDownReferenceDoc.Checked Then work_Step.Attr = work_Step.Attr Or 2
        '允许不选中负责人
        If chkNoUser.Checked Then work_Step.Attr = work_Step.Attr Or 4

        work_Step = Nothing
    End Sub

    ''' <summary>
    ''' Fills each combo with two localized entries whose order fixes the codes used elsewhere: in
    ''' cboStepProcess the first entry means 7 and the second 1, and in the other three the code is
    ''' the index plus one. The message controls start disabled until their check boxes are ticked.
    ''' </summary>
    Public Sub InitForm()
        '窗体居中
        Me.CenterToScreen()
        cboStepProcess.Items.Clear()
        cboStepProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsspeleader"))
        cboStepProcess.Items.Add(ResourceComm.GetResourceInfo("M_intemspecleader"))

        CboStepOverTimeProcess.Items.Clear()
        CboStepOverTimeProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsallupdot"))
        CboStepOverTimeProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsnotallupdot"))

        CboOverTimeMsgProcess.Items.Clear()
        CboOverTimeMsgProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsallupdmr"))
        CboOverTimeMsgProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsnotallupdmr"))

        CboFinishMsgProcess.Items.Clear()
        CboFinishMsgProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsallupdmr"))
        CboFinishMsgProcess.Items.Add(ResourceComm.GetResourceInfo("M_crewfinsnotallupdmr"))

        CtlControl("all", False)

    End Sub
    ''' <summary>
    ''' Cancels every close unless Tag is "2" and hides the form instead, so one instance can be
    ''' shown again and its controls read after OK or Cancel.
    ''' </summary>
    Private Sub frmWorkflowStepProp_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Unloadmode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        'Don't allow this form to unload unless it has been
        'closed properly
        If CStr(Me.Tag) <> "2" Then
            Cancel = True
            Me.Visible = False
        End If

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Converts the key to its character code, passes it to TxtEdit with type "1", and marks the
    ''' key handled when the code is 0.
    ''' </summary>
    Private Sub txtOverTimeDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        Call TxtEdit("1", KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit filter for the hours box.
    ''' </summary>
    Private Sub txtOverTimeHour_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        Call TxtEdit("1", KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' For type "1" only the digits 0 to 9 and backspace (character 8) are accepted; any other
    ''' character sets KeyAscii to 0. Other types accept every key.
    ''' </summary>
    Private Sub TxtEdit(ByVal sType As String, ByVal KeyAscii As Integer)

        If sType = "1" Then
            If InStr("0123456789" + Chr(&H8S), Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the message controls of one group, "overtime", "finish" or "all"; any
    ''' other string changes nothing.
    ''' </summary>
    Private Sub CtlControl(ByVal controlType As String, ByRef bPara As Boolean)
        If controlType = "overtime" Then

            CboOverTimeMsgProcess.Enabled = bPara
            CmdOverTimeSelectPsn.Enabled = bPara

        ElseIf controlType = "finish" Then

            CboFinishMsgProcess.Enabled = bPara
            CmdFinishSelectPsn.Enabled = bPara

        ElseIf controlType = "all" Then

            CboOverTimeMsgProcess.Enabled = bPara
            CmdOverTimeSelectPsn.Enabled = bPara
            CboFinishMsgProcess.Enabled = bPara
            CmdFinishSelectPsn.Enabled = bPara

        End If

    End Sub

    ''' <summary>
    ''' Stores the handling code as index plus one, 1 for the first entry and 2 for the second;
    ''' PutData saves it as MsgProcess.
    ''' </summary>
    Private Sub CboOverTimeMsgProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOverTimeMsgProcess.SelectedIndexChanged

        CboOverTimeMsgProcess.Tag = CboOverTimeMsgProcess.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Same index-plus-one code for the completion message handling.
    ''' </summary>
    Private Sub CboFinishMsgProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFinishMsgProcess.SelectedIndexChanged

        CboFinishMsgProcess.Tag = CboFinishMsgProcess.SelectedIndex + 1

    End Sub

    ''' <summary>
    ''' Picks receivers for the overtime message; unlike the actor selection the raw result is shown
    ''' unchanged, and an empty result keeps the previous receivers.
    ''' </summary>
    Private Sub CmdOverTimeSelectPsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOverTimeSelectPsn.Click

        Dim selRoleForm As FrmSelRole = New FrmSelRole

        selRoleForm.IsMessage = True
        selRoleForm.IsRight = False
        selRoleForm.ShowDialog(Me)

        '取出选择结果
        If selRoleForm.SelSend <> "" Then
            TxtOverTimeMsgRec.Text = selRoleForm.SelSend
        End If
        selRoleForm.Close()

    End Sub

    
    ''' <summary>
    ''' Same as the overtime receiver selection, for the completion message.
    ''' </summary>
    Private Sub CmdFinishSelectPsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinishSelectPsn.Click

        Dim selRoleForm As FrmSelRole = New FrmSelRole

        selRoleForm.IsMessage = True
        selRoleForm.IsRight = False
        selRoleForm.ShowDialog(Me)

        '取出选择结果
        If selRoleForm.SelSend <> "" Then
            TxtFinishMsgRec.Text = selRoleForm.SelSend
        End If
        selRoleForm.Close()

    End Sub

  
    ''' <summary>
    ''' Maps the entry to its process code: the first entry is 7, any other index (including -1) is
    ''' 1. Code 7 has no responsible person, so the actor is cleared in both text and Tag and its
    ''' controls are disabled; code 1 re-enables them.
    ''' </summary>
    Private Sub cboStepProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStepProcess.SelectedIndexChanged
        With cboStepProcess
            If .SelectedIndex = 0 Then
                .Tag = "7"
            Else
                .Tag = "1"
            End If
            If CInt(.Tag) = 7 Then
                txtActor.Text = ""
                txtActor.Tag = ""
                txtActor.Enabled = False
                lblActor.Enabled = False
                cmdSelectActor.Enabled = False
            ElseIf CInt(.Tag) = 1 Then
                txtActor.Enabled = True
                lblActor.Enabled = True
                cmdSelectActor.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' The overtime handling code is index plus one, which PutData copies into the step's Argument.
    ''' </summary>
    Private Sub CboStepOverTimeProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStepOverTimeProcess.SelectedIndexChanged

        CboStepOverTimeProcess.Tag = CboStepOverTimeProcess.SelectedIndex + 1

    End Sub


    ''' <summary>
    ''' Also runs when GetData sets CheckState, keeping the combo and select button enabled only
    ''' while the message is on.
    ''' </summary>
    Private Sub ChkOverTimeMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOverTimeMsg.CheckedChanged
        CboOverTimeMsgProcess.Enabled = ChkOverTimeMsg.CheckState = CheckState.Checked
        CmdOverTimeSelectPsn.Enabled = ChkOverTimeMsg.CheckState = CheckState.Checked
    End Sub

    Private Sub ChkFinishMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkFinishMsg.CheckedChanged
        CboFinishMsgProcess.Enabled = ChkFinishMsg.CheckState = CheckState.Checked
        CmdFinishSelectPsn.Enabled = ChkFinishMsg.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' Captions are set on load, separately from the step data filled by GetData.
    ''' </summary>
    Private Sub FrmWorkFlowStepProp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
    End Sub

    ''' <summary>
    ''' Captions come from resource keys; the "(&amp;C)" and "(&amp;O)" suffixes give the Cancel and
    ''' OK buttons Alt+C and Alt+O access keys.
    ''' </summary>
    Private Sub InitText()
        '根据资源文件初始化所有文字
        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        Me.cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"

        Me._SSTab1_TabPage0.Text = ResourceComm.GetResourceInfo("C_baseProperty")
        Me.lblActor.Text = ResourceComm.GetResourceInfo("C_chargeperson")
        Me.lblProcess.Text = ResourceComm.GetResourceInfo("C_approach")
        Me._Label1_2.Text = ResourceComm.GetResourceInfo("C_workdescrip")
        Me._Label1_1.Text = ResourceComm.GetResourceInfo("C_name")
        Me._Label1_0.Text = ResourceComm.GetResourceInfo("C_id")

        Me._SSTab1_TabPage1.Text = ResourceComm.GetResourceInfo("C_overtimeset")
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_approach")
        Me.Label3.Text = ResourceComm.GetResourceInfo("C_overtime")
        Me.Label4.Text = ResourceComm.GetResourceInfo("C_day")
        Me.Label5.Text = ResourceComm.GetResourceInfo("C_hour")
        Me._SSTab1_TabPage2.Text = ResourceComm.GetResourceInfo("C_messageset")
        Me.FrmOverTimeMsg.Text = ResourceComm.GetResourceInfo("C_overtmesset")
        Me.CmdOverTimeSelectPsn.Text = ResourceComm.GetResourceInfo("C_selereceiver")
        Me.ChkOverTimeMsg.Text = ResourceComm.GetResourceInfo("C_overtimemes")
        Me.Label6.Text = ResourceComm.GetResourceInfo("C_approach")

        Me.frmFinishMsg.Text = ResourceComm.GetResourceInfo("C_commesset")
        Me.ChkFinishMsg.Text = ResourceComm.GetResourceInfo("C_commes")
        Me.CmdFinishSelectPsn.Text = ResourceComm.GetResourceInfo("C_selereceiver")
        Me.Label7.Text = ResourceComm.GetResourceInfo("C_approach")
        Me.CheckBoxChangeObject.Text = ResourceComm.GetResourceInfo("C_allwfinsabjobj")

        Me.Text = ResourceComm.GetResourceInfo("C_steppro")

        Me.CheckBoxDownReferenceDoc.Text = ResourceComm.GetResourceInfo("C_AllowDownReferenceDoc")
    End Sub

End Class

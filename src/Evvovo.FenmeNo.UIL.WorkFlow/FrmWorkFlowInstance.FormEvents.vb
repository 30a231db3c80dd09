' Runs the dialog that starts a workflow instance on the selected objects. It also edits an
' existing instance's objects and referenced documents. The step list (lvStepIns) is both the
' display and the working store: lvStepInsGetData fills one row per template step, with columns in
' the order InitlvStepInsColumn creates. The actor buttons and the text boxes then write into the
' focused row, and btnOK_Click reads the rows back to validate them before SaveData. btnOK.Tag is
' shared with the closing handler and marks a confirmed close, so the cancel prompt is skipped.
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.DEL.InterFace

Partial Public Class FrmWorkFlowInstance
    Inherits CustomForm

    ''' <summary>
    ''' In edit mode only the object list and referenced documents are saved, and no step checks
    ''' run. In new mode every check must pass before SaveData is called. Any failed check exits
    ''' while the form stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Dim lv As ListViewItem
        Dim j As Integer
        Dim ShareLevel As Integer
        Dim HaveActor As Integer
        ' Edit mode skips all the step and overtime checks below and goes straight to the
        ' confirmed close at the end.
        If IsPropEditWindows Then
            '编辑状态
            '由于编辑主流程时，选择子流程后，取消了就会将子流程也删除，导致报错，所以又增加判断
            If IsEditObj Then
                If SaveWorkFlowObject(txtWkfInsId.Text) = False Then Exit Sub
            End If
            '添加完对象则添加相关文档引用
            If SaveReferencedObject(txtWkfInsId.Text) = False Then Exit Sub
        Else
            '新增状态
            txtWkfInsId.Text = CommFunc.ReplaceApp(txtWkfInsId.Text)
            If CustomListViewObject.Items.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_CurrWFInstanceNoObjCheck"), MsgBoxStyle.Information)
                Return
            End If

            If WorkFlowCommFunc.WorkFlowInstanceIsExist(txtWkfInsId.Text) Then
                MsgBox(ResourceComm.GetResourceInfo("M_ExistWFofSameIdCheck"), MsgBoxStyle.Information)
                Exit Sub
            End If

            If txtWkfId.Text = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_SeleWorkFlowTemId"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' A template with exactly one step is refused, because that single step is always
            ' assigned to the current user by lvStepInsGetData.
            If lvStepIns.Items.Count = 1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_CurrWFOnlyOneStepNotCreateWFInstance"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The loop starts at row 1 because row 0 already has the current user as its actor.
            ' Column 12 holds the step's Attr value. When bit 4 is clear, the step must have an
            ' actor in column 3.
            Dim colSameLevelStep As New Collection
            For j = 1 To lvStepIns.Items.Count - 1
                lv = lvStepIns.Items(j)

                If (CInt(lv.SubItems(12).Text) And 4) <> 4 Then
                    If Trim(lv.SubItems(3).Text) = "" Then
                        ' The message shows the step number counting from one, so row j is
                        ' reported as j + 1.
                        MsgBox(ResourceComm.GetResourceInfo("M_WorkFlowThe") & "  [" & j + 1 & "]  " & ResourceComm.GetResourceInfo("M_SpecExecutorNotCreateWF"), MsgBoxStyle.Information)
                        Exit Sub
                    End If

                End If

                ' Firebrick rows are steps whose Attr has bit 4 set, as coloured in
                ' lvStepInsGetData. A run of consecutive Firebrick rows is treated as one parallel
                ' group. ShareLevel counts the rows in the run, and HaveActor counts blank actors
                ' since the last filled one. HaveActor therefore equals ShareLevel only when every
                ' row in the run is blank.
                If lv.ForeColor = Color.Firebrick Then
                    If Trim(lv.SubItems(3).Text) = "" Then
                        HaveActor = HaveActor + 1
                    Else
                        HaveActor = 0
                    End If
                    ' The set of same-level steps is fetched once per run, from the run's first
                    ' row, and is compared with the run length.
                    If colSameLevelStep.Count = 0 Then
                        colSameLevelStep = WorkFlowCommFunc.GetSameLevelAllStep(lv.Text.ToString)
                    End If
                    ShareLevel = ShareLevel + 1
                    ' A run that reaches the last row has no following row to close it, so the
                    ' same check is repeated here. Example: three parallel rows that are all
                    ' blank, where GetSameLevelAllStep returns 3 steps, give ShareLevel = 3,
                    ' HaveActor = 3 and count = 3, and the dialog refuses.
                    If j = lvStepIns.Items.Count - 1 Then
                        If Not ShareLevel = 1 And Not ShareLevel = 0 AndAlso HaveActor = ShareLevel AndAlso ShareLevel = colSameLevelStep.Count Then
                            MsgBox("并列流程不允许都不选择负责人。", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                Else
                    ' A non-Firebrick row ends the current run. A run of two or more rows with no
                    ' actor at all, covering the whole same-level set, is refused. The counters
                    ' are then reset for the next run.
                    If Not ShareLevel = 1 And Not ShareLevel = 0 AndAlso HaveActor = ShareLevel AndAlso ShareLevel = colSameLevelStep.Count Then
                        MsgBox("并列流程不允许都不选择负责人。", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    colSameLevelStep = New Collection
                    HaveActor = 0
                    ShareLevel = 0
                End If

            Next

            ' At least one overtime box must be filled. The total must also reach one hour.
            ' Example: 1 day and 0 hours gives 24 and passes, while 0 days and 0 hours gives 0 and
            ' is refused.
            If txtWkfOverTimeDay.Text = "" And txtWkfOverTimeHour.Text = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_overtmesonehreset"), MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim nTotalHour As Integer
            nTotalHour = CInt(IIf(txtWkfOverTimeDay.Text = "", 0, txtWkfOverTimeDay.Text)) * 24 + CShort(IIf(txtWkfOverTimeHour.Text = "", 0, txtWkfOverTimeHour.Text))
            If nTotalHour < 1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_overtmesonehreset"), MsgBoxStyle.Information)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' When SaveData fails, the form closes without setting btnOK.Tag. The closing handler
            ' therefore still asks the user to confirm the cancel.
            If SaveData() = False Then
                Me.Cursor = Cursors.Default
                Me.Close()
                Exit Sub
            End If
        End If
        ' Setting the Tag lets frmWorkflowInstance_FormClosing close the form without asking.
        btnOK.Tag = True
        Me.Cursor = Cursors.Default
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the 13 step columns, each sized as a fraction of the list width. Their order must
    ''' match the subitems that lvStepInsGetData adds. The last, zero-width column (index 12) is
    ''' hidden and holds the step's Attr value, which btnOK_Click reads.
    ''' </summary>
    Private Sub InitlvStepInsColumn()
        'lvStepIns
        Dim col As ListView.ColumnHeaderCollection
        col = lvStepIns.Columns
        col.Clear()

        col.Add(ResourceComm.GetResourceInfo("C_step"), CInt(lvStepIns.Width / 4))
        col.Add(ResourceComm.GetResourceInfo("C_name"), CInt(lvStepIns.Width / 7))
        col.Add(ResourceComm.GetResourceInfo("C_LeaderApproach"), CInt(lvStepIns.Width / 7))
        col.Add(ResourceComm.GetResourceInfo("C_LeaderId"), CInt(lvStepIns.Width / 6))
        col.Add(ResourceComm.GetResourceInfo("C_LeaderName"), CInt(lvStepIns.Width / 6))
        col.Add(ResourceComm.GetResourceInfo("C_workdescrip"), CInt(lvStepIns.Width / 8))
        col.Add(ResourceComm.GetResourceInfo("C_OverTimeApproach"), CInt(lvStepIns.Width / 7))
        col.Add(ResourceComm.GetResourceInfo("C_overtime"), CInt(lvStepIns.Width / 6))
        col.Add(ResourceComm.GetResourceInfo("C_OverTimeReceiverApproach"), CInt(lvStepIns.Width / 7))
        col.Add(ResourceComm.GetResourceInfo("C_OverTimeReceiver"), CInt(lvStepIns.Width / 7))
        col.Add(ResourceComm.GetResourceInfo("C_CompleteMessReceiverApproach"), CInt(lvStepIns.Width / 7))
        col.Add(ResourceComm.GetResourceInfo("C_CompleteMessReceiver"), CInt(lvStepIns.Width / 7))
        col.Add("", 0)
        col = Nothing
    End Sub
    Private Sub btnSelectStepActor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectStepActor.Click
        Dim frm As New FrmSelRole
        Dim sSelSend As String
        frm.IsMessage = False
        frm.IsRight = False
        frm.IsAllowSelectRole = True
        frm.ShowDialog(Me)
        If frm.SelSend <> "" Then
            sSelSend = frm.SelSend
            lvStepIns.FocusedItem.SubItems(4).Text = ""
            If InStr(sSelSend, "@psn@") > 0 Then
                btnSelectStepActor.Text = Mid(sSelSend, 6) & "(" & ResourceComm.GetResourceInfo("M_staff") & ")"
                lvStepIns.FocusedItem.SubItems(4).Text = Define.g_Person.GetPsnName(Mid(sSelSend, 6))
            ElseIf InStr(sSelSend, "@org@") > 0 Then
                btnSelectStepActor.Text = Mid(sSelSend, 6) & "(" & ResourceComm.GetResourceInfo("M_org") & ")"
            ElseIf InStr(sSelSend, "@role@") > 0 Then
                btnSelectStepActor.Text = Mid(sSelSend, 7) & "(" & ResourceComm.GetResourceInfo("M_role") & ")"
            End If
            ' The raw selection string is kept in the button's Tag, and the same string goes into
            ' column 3.
            btnSelectStepActor.Tag = sSelSend

            lvStepIns.FocusedItem.SubItems(3).Text = sSelSend
        Else
            lvStepIns.FocusedItem.SubItems(3).Text = ""
            lvStepIns.FocusedItem.SubItems(4).Text = ""
        End If
        frm.Dispose()
    End Sub
    '选择模板
    Private Sub btnSelectWorkflow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectWorkflow.Click
        Dim lv As ListViewItem
        Dim sCondition As String = "WHERE"
        Dim colWorkFlow As Collection
        Dim objIDReturn As String
        For Each lv In CustomListViewObject.Items
            sCondition = sCondition + " classApplicable like '%" + Replace(CStr(IIf(CStr(lv.Tag) = "PartMaster", lv.SubItems(3).Text, lv.Tag)), "'", "''") + "@%' and"
        Next

        ' This drops the trailing "and" left by the last loop pass. With no object every
        ' template is listed; the browser in select mode needs a whole WHERE clause.
        If CustomListViewObject.Items.Count > 0 Then
            sCondition = Mid(sCondition, 1, sCondition.Length - 3)
        Else
            sCondition = "WHERE 1=1"
        End If
        colWorkFlow = WorkFlowEditor.SelectObjects("WHERE id='wkf'", sCondition, PDMGlobal.BrowserFormOptions.WorkFlow, True, PDMGlobal.EditModeEnum.Browse, True, False, True, Nothing, Nothing)
        ' Only the first selected template is used. OnSelectWorkflow runs only when the id
        ' actually changes, so reselecting the current template leaves the step rows untouched.
        If colWorkFlow.Count > 0 Then
            objIDReturn = colWorkFlow.Item(1).ToString
            If txtWkfId.Text <> objIDReturn Then
                txtWkfId.Text = objIDReturn
                OnSelectWorkflow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the estimated start to the current date from DelCommFunc.DatNow and centres the dialog.
    ''' It then applies the localised captions.
    ''' </summary>
    Private Sub frmWorkflowInstance_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        dtpWkfInsEstStartTime.Value = CDate(DelCommFunc.DatNow)
        Me.CenterToScreen()
        InitText()
    End Sub
    ''' <summary>
    ''' Every caption comes from a resource key. The "(&amp;C)" and "(&amp;O)" suffixes make Alt+C
    ''' and Alt+O mnemonics for Cancel and OK.
    ''' </summary>
    Private Sub InitText()
        TabPageWorkFlowInstance.Text = ResourceComm.GetResourceInfo("C_property")
        _Label1_5.Text = ResourceComm.GetResourceInfo("C_chargeperson")
        _Label1_4.Text = ResourceComm.GetResourceInfo("C_StartTime")
        _Label1_2.Text = ResourceComm.GetResourceInfo("C_id")
        _Label1_0.Text = ResourceComm.GetResourceInfo("C_WorkFlowId")
        _Label1_3.Text = ResourceComm.GetResourceInfo("C_name")
        Label2.Text = ResourceComm.GetResourceInfo("C_fallbackmode")
        Label3.Text = ResourceComm.GetResourceInfo("C_stepselect")
        Label5.Text = ResourceComm.GetResourceInfo("C_overtime")
        Label9.Text = ResourceComm.GetResourceInfo("C_overtimemes")
        OptSel.Text = ResourceComm.GetResourceInfo("C_SelectBackmode")
        OptModule.Text = ResourceComm.GetResourceInfo("C_UseTemCustomRollback")
        chkStepSel.Text = ResourceComm.GetResourceInfo("C_alwfrunstepsele")
        Label7.Text = ResourceComm.GetResourceInfo("C_hour")
        Label6.Text = ResourceComm.GetResourceInfo("C_day")
        CmdChangeWksOverTimeMsgInceptor.Text = ResourceComm.GetResourceInfo("C_AdjuReceiver")
        TabPageStepInstance.Text = ResourceComm.GetResourceInfo("C_step")
        lbname.Text = ResourceComm.GetResourceInfo("C_name")
        lbDes.Text = ResourceComm.GetResourceInfo("C_workdescrip")
        lbOvertime.Text = ResourceComm.GetResourceInfo("C_overtime")
        lbOverTimeHour.Text = ResourceComm.GetResourceInfo("C_hour")
        lbOverTimeDay.Text = ResourceComm.GetResourceInfo("C_day")
        lbMsgForOverTime.Text = ResourceComm.GetResourceInfo("C_overtimemes")
        Label8.Text = ResourceComm.GetResourceInfo("C_commes")
        btnSelectStepActor.Text = ResourceComm.GetResourceInfo("C_AdjuStepsLeader")
        CmdChangeStepOverTimeMsgInceptor.Text = ResourceComm.GetResourceInfo("C_AdjuMessReceiver")
        CmdChangeStepFinishMsgInceptor.Text = ResourceComm.GetResourceInfo("C_AdjuMessReceiver")
        TabPageObj.Text = ResourceComm.GetResourceInfo("C_object")
        objId.Text = ResourceComm.GetResourceInfo("C_id")
        objName.Text = ResourceComm.GetResourceInfo("C_name")
        objVer.Text = ResourceComm.GetResourceInfo("C_rev")
        objType.Text = ResourceComm.GetResourceInfo("M_TypeNm")
        stepInstanceId.Text = ResourceComm.GetResourceInfo("C_StepsId")
        creator.Text = ResourceComm.GetResourceInfo("C_AddPerson")
        ToolStripMenuItemAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemDelete.Text = ResourceComm.GetResourceInfo("C_delete")
        TabPageReferencedDoc.Text = ResourceComm.GetResourceInfo("C_referencedoc")
        ColumnHeader1.Text = ResourceComm.GetResourceInfo("C_id")
        ColumnHeader2.Text = ResourceComm.GetResourceInfo("C_name")
        ColumnHeader3.Text = ResourceComm.GetResourceInfo("C_rev")
        ColumnHeader4.Text = ResourceComm.GetResourceInfo("M_TypeNm")
        ColumnHeader5.Text = ResourceComm.GetResourceInfo("C_StepsId")
        ColumnHeader6.Text = ResourceComm.GetResourceInfo("C_AddPerson")
        ToolStripMenuItemReferencedObjectAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemReferencedObjectDelete.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemReferencedObjectView.Text = ResourceComm.GetResourceInfo("C_view")
        btnCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        btnOK.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        ToolStripMenuItemReferencedObjectDown.Text = ResourceComm.GetResourceInfo("C_download")
        Me.Text = ResourceComm.GetResourceInfo("T_SubmitFlow")
    End Sub
    ''' <summary>
    ''' Any close that comes before a successful OK asks the user to confirm the cancel. Answering
    ''' No cancels the close and keeps the dialog open.
    ''' </summary>
    Private Sub frmWorkflowInstance_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim nResult As MsgBoxResult
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        '增加工作流实例化界面单击关闭按钮时的验证
        If CBool(btnOK.Tag) Then
            Exit Sub
        End If
        nResult = MsgBox(ResourceComm.GetResourceInfo("M_CancelCurrOperation"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If nResult = MsgBoxResult.Yes Then
            Cancel = False
        ElseIf nResult = MsgBoxResult.No Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel

    End Sub
    ''' <summary>
    ''' Adds one row per step id, keyed by the id. Rows are red when Attr bit 4 is clear, which
    ''' means an actor is required, and Firebrick when the bit is set. Subitems are appended in the
    ''' same order as the columns in InitlvStepInsColumn.
    ''' </summary>
    Private Sub lvStepInsGetData(ByVal stepArrayList As List(Of String))
        Dim nloop As Integer
        Dim step1 As Steps
        Dim msg As MessageCustom
        Dim i As Integer
        For nloop = 0 To stepArrayList.Count - 1
            step1 = New Steps
            step1.DbSelect("where id = '" & Replace(stepArrayList(nloop), "'", "''") & "'", BaseDataSet.SelectType.Normal)
            Dim lv As ListViewItem = lvStepIns.Items.Add(step1.Id, step1.Id, "")
            If (CInt(step1.Attr.ToString) And 4) <> 4 Then
                lv.SubItems(0).ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            Else
                lv.SubItems(0).ForeColor = Color.Firebrick
            End If

            lv.SubItems.Add(step1.Name)
            lv.SubItems.Add(CInt(step1.Process).ToString)
            lv.SubItems.Add(step1.Actor)
            ' Only a person actor ("@psn@" prefix) gets a display name; organisations and roles
            ' leave column 4 blank.
            If Strings.Left(step1.Actor, 5) = "@psn@" Then
                lv.SubItems.Add(Define.g_Person.GetPsnName(Mid(step1.Actor, 6)))
            Else
                lv.SubItems.Add("")
            End If
            lv.SubItems.Add(step1.Description)
            lv.SubItems.Add(step1.Argument)
            lv.SubItems.Add(step1.EstCostTime.ToString)
            ' Columns 8 to 11 start blank and are filled from the step's message records below.
            lv.SubItems.Add("")
            lv.SubItems.Add("")
            lv.SubItems.Add("")
            lv.SubItems.Add("")
            lv.SubItems.Add(step1.Attr.ToString)

            msg = New MessageCustom
            msg.DbSelect("where msgId = '" & Replace(step1.Id, "'", "''") & "' and msgSource = '0'", BaseDataSet.SelectType.Normal)

            ' Message type "0" fills the overtime-receiver columns 8 and 9, and type "1" fills the
            ' completion-receiver columns. When several records have the same type, the last one
            ' read wins.
            While Not msg.EOF
                If msg.MsgType = "0" Then
                    lv.SubItems(8).Text = msg.MsgProcess
                    lv.SubItems(9).Text = msg.MsgInceptor
                ElseIf msg.MsgType = "1" Then
                    lv.SubItems(keyMsgForWksFinishProcess).Text = msg.MsgProcess
                    lv.SubItems(keyMsgForWksFinish).Text = msg.MsgInceptor
                End If
                msg.MoveNext()
            End While
            msg = Nothing

            ' After the add, a count of 1 means this is the first step. It defaults to the current
            ' user, and every selected object is tied to this step and user through object columns
            ' 4 and 5.
            If lvStepIns.Items.Count = 1 Then
                '如果只有一个步骤就默认为选择自己
                lv.SubItems(3).Text = "@psn@" & Define.g_PdmSystem.CurUser
                lv.SubItems(4).Text = Define.g_Person.GetPsnName(Define.g_PdmSystem.CurUser)
                IsEditingStepInstanceId = step1.Id
                '设置所选对象的步骤实例
                For i = 0 To CustomListViewObject.Items.Count - 1
                    CustomListViewObject.Items.Item(i).SubItems.Item(4).Text = step1.Id
                    CustomListViewObject.Items.Item(i).SubItems.Item(5).Text = Define.g_PdmSystem.CurUser
                Next

            End If
            lv = Nothing
        Next
        lvStepInsClick()

    End Sub
    ''' <summary>
    ''' If txtEdit leaves KeyAscii at 0, the key is marked handled and never reaches the box.
    ''' </summary>
    Private Sub txtOverTimeDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOverTimeDay.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        txtEdit("1", KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the same key filtering as the day box, so the hour box also accepts only what txtEdit
    ''' keeps.
    ''' </summary>
    Private Sub txtOverTimeHour_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOverTimeHour.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        txtEdit("1", KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TxtTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOverTimeHour.TextChanged, txtOverTimeDay.TextChanged, txtStepDesp.TextChanged
        ' 只在修改值时进行处理，防止因动态添加而触发事件
        If IsNothing(eventSender) Then Exit Sub
        ' Each text box's Tag holds the column index it writes in the focused row.
        If IsInitializing Then Exit Sub
        Dim tb As TextBox = eventSender
        ' Column 7 stores the step overtime as total hours, built from both boxes. Example: 1 day
        ' and 3 hours gives 27.
        If tb.Tag.ToString() = "7" Then
            lvStepIns.FocusedItem.SubItems(CInt(tb.Tag)).Text = CInt(IIf(txtOverTimeDay.Text = "", 0, txtOverTimeDay.Text)) * 24 + CInt(IIf(txtOverTimeHour.Text = "", 0, txtOverTimeHour.Text))
        Else

            lvStepIns.FocusedItem.SubItems(CInt(tb.Tag)).Text = tb.Text
        End If
    End Sub
End Class

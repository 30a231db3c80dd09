' Fills the workflow-instance dialog in one of two modes: showing a stored instance read-only, or
' preparing a new instance for a set of checked-in objects and a workflow template. The first Init
' reads the instance, its step instances and their messages, and its related objects, and then
' disables the editing tabs. The second Init lists the objects, builds a default instance id and
' name, and calls OnSelectWorkflow. OnSelectWorkflow loads the template and its steps into m_wkf
' and m_steps and sets the option controls from the template's flags.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Partial Public Class FrmWorkFlowInstance
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public WithEvents CustomListViewObject As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents CustomListViewReferenceDoc As Evvovo.FenmeNo.BRL.UserControl.CustomListView


    ''' <summary>
    ''' Returns False if any step throws, so a failure can leave the form partly filled; True is
    ''' returned only after every list and control state has been set.
    ''' </summary>
    Public Function Init(ByVal wkfInsId As String) As Boolean
        Init = False
        Try
            Me.btnCancel.Text = ResourceComm.GetResourceInfo("C_close") & "(&C)"
            InitlvStepInsColumn()

            Dim wkf As New Evvovo.FenmeNo.BRL.WorkFlow.WorkFlowInstance
            ' Single quotes are doubled so the id stays one SQL literal; the same escaping is used
            ' on every id placed in a query below.
            wkf.DbSelect("where id ='" & Replace(wkfInsId, "'", "''") & "'")
            Me.txtWkfInsId.Text = wkf.Id
            Me.txtWkfInsName.Text = wkf.Name
            Me.txtActor.Text = wkf.Actor
            Me.txtWkfId.Text = wkf.Workflow

            Me.dtpWkfInsEstStartTime.Value = wkf.StartTime

            ' Only the values 5, 6, 9 and 10 are handled: 5 and 9 pick OptModule, 6 and 10 pick
            ' OptSel, and 9 and 10 also tick chkStepSel. Any other value leaves these controls
            ' unchanged.
            Select Case wkf.UntreadSel
                Case 5
                    Me.OptModule.Checked = True
                    chkStepSel.Checked = False
                Case 6
                    Me.OptSel.Checked = True
                    chkStepSel.Checked = False
                Case 9
                    Me.OptModule.Checked = True
                    chkStepSel.Checked = True
                Case 10
                    Me.OptSel.Checked = True
                    chkStepSel.Checked = True
            End Select

            ' EstCostTime is split into whole days and remaining hours; for example, 50 gives
            ' Int(50 / 24) = 2 days and 50 Mod 24 = 2 hours.
            Me.txtWkfOverTimeDay.Text = Int(wkf.EstCostTime / 24)
            Me.txtWkfOverTimeHour.Text = wkf.EstCostTime Mod 24

            Dim msg As New Evvovo.FenmeNo.DEL.Message.MessageCustom
            msg.DbSelect("where msgId = '" & Replace(wkf.Id, "'", "''") & "' and msgType = 0")
            If msg.RecordCount > 0 Then
                Me.TxtWksOverTimeMsgInceptor.Text = msg.MsgInceptor
            End If

            Dim stepIns As New Evvovo.FenmeNo.BRL.WorkFlow.StepInstance
            ' Only step instances with status 0 or above are listed, in ascending status order.
            stepIns.DbSelect("where workflowinstance = '" & Replace(wkf.Id, "'", "''") & "' and status >=0 order by status")
            Dim item As ListViewItem
            Do While stepIns.EOF = False
                ' Sub-items are added in a fixed order (id, name, process, actor, person name,
                ' description, argument, cost time, two columns for each of the two message types,
                ' and name again), which must stay matched to the columns that InitlvStepInsColumn
                ' creates.
                item = Me.lvStepIns.Items.Add(stepIns.Id)
                item.SubItems.Add(stepIns.Name)
                item.SubItems.Add(stepIns.Process)
                item.SubItems.Add(stepIns.Actor)
                ' An actor such as "@psn@abc" is a person reference; Mid$ from position 6 drops
                ' the five-character prefix and looks up the name of "abc".
                If Microsoft.VisualBasic.Left(stepIns.Actor, 5) = "@psn@" Then
                    item.SubItems.Add(Define.g_Person.GetPsnName(Mid$(stepIns.Actor, 6)))
                Else
                    item.SubItems.Add("")
                End If
                item.SubItems.Add(stepIns.Description)
                item.SubItems.Add(stepIns.Argument)
                item.SubItems.Add(stepIns.EstCostTime)

                ' A new MessageCustom is made for each query so the result of the previous lookup
                ' is not read again; empty strings keep the column count the same when no message
                ' is found.
                msg = New Evvovo.FenmeNo.DEL.Message.MessageCustom
                msg.DbSelect("where msgId = '" & Replace(stepIns.Id, "'", "''") & "' and msgType = 0")
                If msg.RecordCount > 0 Then
                    item.SubItems.Add(msg.MsgProcess)
                    item.SubItems.Add(msg.MsgInceptor)
                Else
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                End If

                msg = New Evvovo.FenmeNo.DEL.Message.MessageCustom
                msg.DbSelect("where msgId = '" & Replace(stepIns.Id, "'", "''") & "' and msgType = 1")
                If msg.RecordCount > 0 Then
                    item.SubItems.Add(msg.MsgProcess)
                    item.SubItems.Add(msg.MsgInceptor)
                Else
                    item.SubItems.Add("")
                    item.SubItems.Add("")
                End If
                item.SubItems.Add(stepIns.Name)
                stepIns.MoveNext()
            Loop

            Dim cls As String = ""
            ' The third argument selects the list: 0 fills the related-object list here and 1
            ' fills the reference-document list below. Each entry is a string array whose element
            ' 7 is the row text and element 0 the item key.
            Dim c As Collection = BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(wkf.Id, 1, 0)
            For Each objEntry As String() In c
                item = Me.CustomListViewObject.Items.Add(objEntry(7))
                Dim relType As String = objEntry(3)
                Dim typeName As String = objEntry(2)
                Dim clsId As String
                ' Relationship type "1" marks a part, which maps to PartMaster without a lookup.
                ' Other objects get the class id of their type name, and it is kept in Tag.
                If relType = "1" Then
                    clsId = "PartMaster"
                Else
                    clsId = BRL.Common.BrlCommFunc.GetClassID(typeName)
                End If
                item.Tag = clsId
                item.Name = objEntry(0)
                item.SubItems.Add(objEntry(6))
                item.SubItems.Add(objEntry(1))   'ver
                item.SubItems.Add(typeName)
                item.SubItems.Add(objEntry(4))
                item.SubItems.Add(objEntry(5))

            Next

            c = BRL.WorkFlow.WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(wkf.Id, 1, 1)
            For Each objEntry As String() In c
                item = Me.CustomListViewReferenceDoc.Items.Add(objEntry(7))
                Dim relType As String = objEntry(3)
                Dim typeName As String = objEntry(2)
                Dim clsId As String
                If relType = "1" Then
                    clsId = "PartMaster"
                Else
                    clsId = BRL.Common.BrlCommFunc.GetClassID(typeName)
                End If
                item.Tag = clsId
                item.Name = objEntry(0)
                item.SubItems.Add(objEntry(6))
                item.SubItems.Add(objEntry(1))   'ver
                item.SubItems.Add(typeName)
                item.SubItems.Add(objEntry(4))
                item.SubItems.Add(objEntry(5))

            Next

            Me.Text = ResourceComm.GetResourceInfo("C_property") '"属性"
            Dim i As Integer
            ' All controls on the instance and step tabs are disabled to make the view read-only;
            ' lvStepIns is then re-enabled so its rows can still be used.
            For i = 0 To Me.TabPageWorkFlowInstance.Controls.Count - 1
                Me.TabPageWorkFlowInstance.Controls(i).Enabled = False
            Next
            For i = 0 To Me.TabPageStepInstance.Controls.Count - 1
                Me.TabPageStepInstance.Controls(i).Enabled = False
            Next
            Me.lvStepIns.Enabled = True

            ' The object tab stays editable only when IsEditObj is set.
            If Me.IsEditObj = False Then
                For i = 0 To Me.TabPageObj.Controls.Count - 1
                    Me.TabPageObj.Controls(i).Enabled = False
                Next
            End If
            ' The download menu item for referenced objects is shown only when IsDownReferenceDoc
            ' is set.
            Me.ToolStripMenuItemReferencedObjectDown.Visible = Me.IsDownReferenceDoc
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' checkInObj holds one keyed Collection per object ("objType", "objectId", "ver", "id",
    ''' "name", "objTypeName"). An empty wkfId skips loading the template and still returns True.
    ''' </summary>
    Public Function Init(ByVal checkInObj As Collection, ByVal wkfId As String) As Boolean
        Me.InitlvStepInsColumn()

        InitLvObj(checkInObj)
        ' For one object the id is built from its fields; for example, a PartMaster with objectId
        ' "A1" and ver "2" gives "P-A1<ver>2". A count of zero also takes the multi-object branch.
        If checkInObj.Count = 1 Then
            Dim c As Collection = checkInObj.Item(1)
            If c("objType").ToString = "PartMaster" Then
                txtWkfInsId.Text = "P-" & c("objectId").ToString & "<ver>" & c("ver").ToString
            Else
                txtWkfInsId.Text = "D-" & c("objectId").ToString & "<ver>" & c("ver").ToString
            End If
            txtWkfInsName.Text = txtWkfInsId.Text
        Else
            ' A multi-object id uses the server time down to fractions of a second, so two calls
            ' within the same tick get the same id.
            txtWkfInsId.Text = "M-" & Format(DelCommFunc.GetServerTime(), "yyyyMMddHHmmssFFF")
            txtWkfInsName.Text = ResourceComm.GetResourceInfo("M_MultiObject")
        End If

        txtWkfId.Text = wkfId
        ' The starting actor is the current user in "psn" form, so OnSelectWorkflow's fallback to
        ' the template actor does not apply on this path.
        txtActor.Text = BRL.Common.ClassDesign.MakeOid("psn", Define.g_PdmSystem.CurUser)

        If wkfId <> "" Then
            Dim workflowLoaded As Boolean = OnSelectWorkflow()
            If workflowLoaded = False Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Mirrors the first Init's object rows: the object id is the text, "id" is the key, objType
    ''' goes to Tag, and the last two columns are left blank.
    ''' </summary>
    Private Sub InitLvObj(ByVal checkInObj As Collection)

        Dim [cObj] As Collection
        For Each [cObj] In checkInObj
            Dim item As ListViewItem = Me.CustomListViewObject.Items.Add(CStr([cObj]("objectId")))
            item.Name = [cObj]("id")
            item.Tag = [cObj]("objType")
            item.SubItems.Add(CStr([cObj]("name")))
            item.SubItems.Add(CStr([cObj]("ver")))
            item.SubItems.Add(CStr([cObj]("objTypeName")))
            item.SubItems.Add("")
            item.SubItems.Add("")
        Next

    End Sub
#Region " tabWorkFlowInstance.vb "

    'WorkFlow Instance

    Private Function OnSelectWorkflow() As Boolean
        ' The previous template, steps and step rows are cleared first. A blank id (for example "
        ' " after Trim) then exits with the default result False.
        m_wkf = Nothing
        m_steps = Nothing
        Me.lvStepIns.Items.Clear()
        Dim strWkfId As String
        strWkfId = Trim(txtWkfId.Text)
        If strWkfId = "" Then
            Exit Function
        End If

        ' The template is checked together with its "<id>.Entry" step; if it is unavailable, the
        ' user is told and nothing is loaded.
        Dim isAvailable As Boolean = Evvovo.FenmeNo.BRL.WorkFlow.WfMgr.IsAvailableWkf(strWkfId, strWkfId & ".Entry")
        If isAvailable = False Then
            MsgBox(strWkfId & ResourceComm.GetResourceInfo("M_WFTemplateIsNotAvailable"), MsgBoxStyle.Information)
            Return False
        End If
        m_wkf = New Evvovo.FenmeNo.BRL.WorkFlow.WorkFlows
        m_wkf.DbSelect("WHERE id='" & Replace(strWkfId, "'", "''") & "'")
        ' The class check applies only when both the template's ClassApplicable and m_ClsID are
        ' non-empty; a mismatch returns False without a message and leaves m_wkf set.
        If m_wkf.ClassApplicable <> "" Then
            If m_ClsID <> "" Then
                If Not m_wkf.ClassApplicable = m_ClsID Then Return False
            End If
        End If

        m_steps = New Evvovo.FenmeNo.BRL.WorkFlow.Steps
        m_steps.DbSelect("WHERE workflow='" & Replace(strWkfId, "'", "''") & "' ORDER BY xloc")  '按xloc排序 用来画界面
        If m_steps.RecordCount <= 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_SeleWFStepIsnullNoCreateIns"), MsgBoxStyle.OkOnly, Nothing) '"所选的工作流没有工作步，不能创建实例!"
            Return False
        End If

        Dim allStepList As List(Of String) = BRL.WorkFlow.WorkFlowCommFunc.GetAllStep(strWkfId)

        ' Step rows are built from the full step list of the template; m_steps is used here only
        ' to reject a template that has no steps.
        lvStepInsGetData(allStepList)
        If Trim(txtActor.Text) = "" Then
            If m_wkf.Actor <> "" Then txtActor.Text = m_wkf.Actor
        End If

        ' Status bit &H2 locks Frame2 and bit &H1 ticks chkStepSel; for example, Status 3 disables
        ' Frame2 and checks the box. State uses the same two bits for Frame1 and the
        ' OptModule/OptSel choice.
        If (CInt(m_wkf.Status) And &H2) = 0 Then
            Me.Frame2.Enabled = True
        Else
            Me.Frame2.Enabled = False
        End If


        If (CInt(m_wkf.Status) And &H1) = 0 Then
            Me.chkStepSel.CheckState = CheckState.Unchecked
        Else
            Me.chkStepSel.CheckState = CheckState.Checked
        End If

        If (CInt(m_wkf.State) And &H2) = 0 Then
            Me.Frame1.Enabled = True
        Else
            Me.Frame1.Enabled = False
        End If

        If (CInt(m_wkf.State) And &H1) = 0 Then
            Me.OptModule.Checked = True
        Else
            Me.OptSel.Checked = True
        End If


        ' The overtime frame can be edited only when OverTimeProcess is exactly 1.
        If m_wkf.OverTimeProcess = 1 Then
            Me.frmOverTime.Enabled = True
        Else
            Me.frmOverTime.Enabled = False
        End If

        Me.txtWkfOverTimeDay.Text = Int(m_wkf.EstCostTime / 24)
        Me.txtWkfOverTimeHour.Text = m_wkf.EstCostTime Mod 24

        Dim msg As New Evvovo.FenmeNo.DEL.Message.MessageCustom
        ' Unlike the query in the first Init, this one also requires msgSource '0', and it tests
        ' EOF instead of RecordCount.
        msg.DbSelect("where msgId = '" & Replace(m_wkf.Id, "'", "''") & "' and msgSource = '0' and msgtype = '0'")
        If Not msg.EOF Then
            Me.TxtWksOverTimeMsgInceptor.Text = msg.MsgInceptor
            ' The recipient can be changed only when the stored message has MsgProcess "1"; with
            ' no message, the recipient box is cleared and the button is disabled.
            If msg.MsgProcess = "1" Then
                Me.CmdChangeWksOverTimeMsgInceptor.Enabled = True
            Else
                Me.CmdChangeWksOverTimeMsgInceptor.Enabled = False
            End If
        Else
            Me.CmdChangeWksOverTimeMsgInceptor.Enabled = False
            Me.TxtWksOverTimeMsgInceptor.Text = ""
        End If
        msg = Nothing

        Return True
    End Function


#End Region

End Class

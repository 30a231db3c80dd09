' Saves a drafted workflow instance and manages the editor for the properties of each of its
' steps. SaveData builds one WorkFlowInstance from the template m_wkf and the form fields, and
' saves it. It then saves the aggregated objects and reference documents as relationships, creates
' step instances from m_steps and the rows of lvStepIns, and finally turns template step
' connections into step instance connections. The rows of lvStepIns act as shared storage:
' lvStepInsClick copies the focused row into the property controls, and the TextChanged handlers
' write edits back into the same sub-item columns that SaveData reads later. The object and
' reference saves must both succeed before any step instance is created.
#Region "Imports"
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
#End Region


Partial Public Class FrmWorkFlowInstance
    Inherits CustomForm

    '保存拟制的工作流实例
    Private Function SaveData() As Boolean
        Dim ObjWkfIns As WorkFlowInstance
        Dim objStepIns As StepInstance
        Dim objStepInsConn As StepInstanceConnection
        Dim objStep As Steps
        Dim objStepConns As StepConnection
        Dim stepItem As ListViewItem
        Dim untreadSelect As Integer
        Dim strWkfInsId As String

        ' Every early Exit Function returns False; only reaching the end returns True. The
        ' instance and its overtime message are already saved before the relationship saves can
        ' fail.
        SaveData = False

        ' A blank name falls back to the instance id, so the saved Name is never empty.
        If Trim(txtWkfInsName.Text) = "" Then
            txtWkfInsName.Text = txtWkfInsId.Text
        End If

        '以拟制实例新建工作流实例
        strWkfInsId = Trim(txtWkfInsId.Text)

        ' Radio choice and step checkbox map to 9, 5, 10 or 6; with neither option checked, or an
        ' indeterminate checkbox, untreadSelect stays 0.
        If OptModule.Checked And chkStepSel.CheckState = CheckState.Checked Then
            untreadSelect = 9
        ElseIf OptModule.Checked And chkStepSel.CheckState = CheckState.Unchecked Then
            untreadSelect = 5
        ElseIf OptSel.Checked And chkStepSel.CheckState = CheckState.Checked Then
            untreadSelect = 10
        ElseIf OptSel.Checked And chkStepSel.CheckState = CheckState.Unchecked Then
            untreadSelect = 6
        End If

        ObjWkfIns = New WorkFlowInstance
        ' The filter "WHERE 1=2" matches no rows. This yields an empty table with the schema, so
        ' the AddNew below appends the only row.
        ObjWkfIns.DbSelect("WHERE 1=2", BaseDataSet.SelectType.OnlyThisTable)

        ObjWkfIns.AddNew()
        With ObjWkfIns
            ' Reads the Tag of the first aggregated object row, wrapped in "@", so
            ' CustomListViewObject must have at least one item when this runs. The creator is the
            ' current user's oid, built with the "psn" prefix.
            .InstanceFrom(m_wkf, "@" & CStr(CustomListViewObject.Items(0).Tag) & "@", ClassDesign.MakeOid("psn", BRL.GlobalDefine.Define.g_PdmSystem.CurUser), strWkfInsId)
            .StartTime = CommFunc.FormatDate(dtpWkfInsEstStartTime.Value)
            ' The estimated cost is in hours, and an empty field counts as 0. For example, day "2"
            ' and hour "5" give 2*24+5 = 53. A non-numeric text would make CType throw, which is
            ' why the KeyPress handlers allow digits only.
            .EstCostTime = CType(IIf(txtWkfOverTimeDay.Text = "", 0, txtWkfOverTimeDay.Text), Integer) * 24 + CType(IIf(txtWkfOverTimeHour.Text = "", 0, txtWkfOverTimeHour.Text), Integer)
            ' The end time is the start time plus the hour total, so the 53 hours above put the
            ' end 2 days and 5 hours after the start.
            .EstEndTime = DateAdd(DateInterval.Hour, .EstCostTime, .StartTime)
            .Name = txtWkfInsName.Text
            .SetDefaultValue()
            .Validate()
        End With

        WorkFlowCommFunc.SaveWorkFlowInstance(ObjWkfIns, untreadSelect)

        '保存信息
        Dim strMsgModel As String
        ' The overtime message is stored only when a recipient is filled in. The model is "1"
        ' while the change button is enabled and "2" otherwise. The "0" argument marks the
        ' overtime kind, as opposed to "1" for the finish kind used further down.
        If TxtWksOverTimeMsgInceptor.Text <> "" Then
            If CmdChangeWksOverTimeMsgInceptor.Enabled Then
                strMsgModel = "1"
            Else
                strMsgModel = "2"
            End If
            WorkFlowCommFunc.SaveWorkFlowMsgCustom("1", ObjWkfIns.Id, "0", strMsgModel, Trim(TxtWksOverTimeMsgInceptor.Text), "")
        End If

        '保存工作流相关聚合的对象信息和参考文档信息
        '这些内容保存在Pdm_Relationship中，保存时的相关工作流信息为工作流实例Id
        If Not SaveWorkFlowObject(strWkfInsId) Then Exit Function '保存工作流关联的聚合对象信息
        If Not SaveReferencedObject(strWkfInsId) Then Exit Function '保存工作流参考的文档信息

        '以相对应的工作流步骤定义，生成相关的步骤实例
        objStepIns = New StepInstance
        objStepIns.DbSelect("WHERE 1=2", BaseDataSet.SelectType.OnlyThisTable)

        Dim intOrder As Integer

        Dim objTmpStepIns As StepInstance

        '步骤实例的顺序
        intOrder = 0

        '汇集工作流根步骤，不包含流程办理步骤
        m_steps.MoveFirst()
        ' Every template step whose Location is not -1 becomes a step instance. It is given empty
        ' name, actor and description, is checked, and gets order -1, which sets these rows apart
        ' from the ordered rows added from lvStepIns below.
        Do While Not m_steps.EOF
            '保存工作流实例根步骤信息
            If m_steps.Location <> CType(-1, WfMgr.RouterLocationEnum) Then
                objStepIns.AddNew()
                '2、根据相应模版步骤的信息，填充步骤实例信息（稍后设置步骤实例的执行者、重要性、版本升级策略、发布模式）
                objStepIns.InstanceFrom(ObjWkfIns, m_steps, "", "", "", True, -1, 0)

                ' objTmpStepIns refers to the same object as objStepIns, so SetDefaultValue and
                ' Validate act on the row that was just added.
                objTmpStepIns = objStepIns

                With objTmpStepIns
                    .SetDefaultValue()
                    .Validate()
                End With
                '工作流实例与其版本的根节点同生同灭，因而建立工作流实例时建立
                WorkFlowCommFunc.SaveStepInstance(objStepIns, ObjWkfIns.ObjProcessing)
            End If

            m_steps.MoveNext()
        Loop

        '遍历所有的步骤实例，根据相应的步骤定义信息，填充步骤实例的执行者、重要性、版本升级方式、发布模式等
        '仅填充了前半部分内容，后半部分是否有流程分支需要进行判断（需要遍历寻找某步骤有流程分支需要判断条件时，才加载相关的描述信息）
        For Each stepItem In lvStepIns.Items

            '不为选定步骤的流程办理步骤不向数据库添加，仅为选定步骤的流程也包含在内，但其步骤名称为空
            If stepItem.SubItems(3).Text.Trim = "" Then
            Else
                ' Columns read from each row: Text holds the step definition id, 1 the name, 3 the
                ' actor, 5 the description, 7 the overtime in hours, and 8 and 9 the overtime
                ' message mode and recipient. intOrder only advances for rows that are saved, so
                ' the saved steps get orders 0, 1, 2 and so on with no gaps.
                objStepIns.AddNew()
                objStep = New Steps
                '如果来源为"工作流实例拟制"，则从相对应的步骤定义信息中获取步骤的信息
                objStep.DbSelect("where id='" & Replace(stepItem.Text, "'", "''") & "'", BaseDataSet.SelectType.OnlyThisTable) '可能有循环

                '2、根据相应模版步骤的信息，填充步骤实例信息（稍后设置步骤实例的执行者、重要性、版本升级策略、发布模式）
                objStepIns.InstanceFrom(ObjWkfIns, objStep, stepItem.SubItems(1).Text, stepItem.SubItems(3).Text, stepItem.SubItems(5).Text, stepItem.Checked, intOrder, CType(stepItem.SubItems(7).Text, Integer))
                intOrder += 1

                '工作流实例与其版本的根节点同生同灭，因而建立工作流实例时建立
                objTmpStepIns = objStepIns

                With objTmpStepIns
                    '错误校验
                    .SetDefaultValue()
                    .Validate()
                End With

                WorkFlowCommFunc.SaveStepInstance(objStepIns, ObjWkfIns.ObjProcessing)

                With stepItem
                    ' An empty mode column means no custom message. Otherwise the message is
                    ' attached to the new step instance's Id with kind "0" for overtime; the next
                    ' block uses kind "1" for finish.
                    If .SubItems(8).Text <> "" Then
                        '工作流步骤实例相关时，工作流实例的Id作为工作流Id入库，而工作流的消息入口由工作流实例的消息初始定义，因此为保存单独的消息
                        WorkFlowCommFunc.SaveWorkFlowMsgCustom("1", objStepIns.Id, "0", .SubItems(8).Text, .SubItems(9).Text, "")
                    End If

                    If .SubItems(keyMsgForWksFinishProcess).Text <> "" Then
                        '工作流步骤实例相关时，工作流实例的Id作为工作流Id入库，而工作流的消息入口由工作流实例的消息初始定义，因此为保存单独的消息
                        WorkFlowCommFunc.SaveWorkFlowMsgCustom("1", objStepIns.Id, "1", .SubItems(keyMsgForWksFinishProcess).Text, .SubItems(keyMsgForWksFinish).Text, "")
                    End If
                End With
            End If
        Next

        '将步骤实例连接关系添加到数据库中
        '获得某工作流的步骤相关信息
        objStepConns = New StepConnection
        ' Loads every connection defined for the template workflow. Each one is translated into
        ' one instance connection by looking up the step instances of its two ends.
        objStepConns.dbSelectBelongingTo(m_wkf.Id, "dbSelectAll")

        objStepInsConn = New StepInstanceConnection
        objStepInsConn.DbSelect("WHERE 1=2", BaseDataSet.SelectType.OnlyThisTable)
        '遍历所有的步骤连接信息，并记录相同步骤相应关系的信息，而且相同的步骤是相对应的
        Do While Not objStepConns.EOF
            ' objStepIns now holds every step instance row added in this call, both root and
            ' listed. Each step is matched by WorkFlowStep, and when several instances share a
            ' WorkFlowStep the last one scanned wins.
            objStepInsConn.AddNew()

            '遍历Steps和StepConnections来查找相同的Step其对应的StepInstance的Key
            objStepIns.MoveFirst()
            Do While Not objStepIns.EOF
                '在Steps中，不可能有两项其WorkFlowStep值是相同的
                '1、处理跳转所设置的后继
                '满足条件：跳转后继步骤不为空(因只有最后一步才有可能调整后继为"",且不能没有后继，因此第一个条件就满足了)
                If objStepIns.WorkFlowStep = objStepConns.StepFollowing Then
                    objStepInsConn.StepInstanceFollowing = objStepIns.Id
                End If
                '2、处理本身的步骤
                If objStepIns.WorkFlowStep = objStepConns.WorkFlowStep Then
                    objStepInsConn.StepInstance = objStepIns.Id
                End If
                objStepIns.MoveNext()
            Loop
            '将其他的值填好
            objStepInsConn.Result = objStepConns.Result
            ' Result, LoopFlag and InWhichOrBranch are copied unchanged from the template
            ' connection.
            objStepInsConn.LoopFlag = objStepConns.LoopFlag
            objStepInsConn.InWhichOrBranch = objStepConns.InWhichOrBranch

            ' Suppose a connection's following step was skipped because its actor was blank.
            ' StepInstanceFollowing then stays "", so the connection is not saved, and the next
            ' iteration adds a fresh row.
            If objStepInsConn.StepInstanceFollowing = "" Or objStepInsConn.StepInstance = "" Then
                '不写入未填写的，写入将报怨所填信息不是有效的关键字
                objStepConns.MoveNext()
                Continue Do
            End If

            WorkFlowCommFunc.SaveStepInstanceConnections(objStepInsConn)
            objStepConns.MoveNext()
        Loop

        SaveData = True
    End Function

    'UPGRADE_WARNING: 事件 txtStepName.TextChanged 可能在窗体初始化期间触发。 
    Private Sub txtStepName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStepName.TextChanged
        ' Writes the trimmed name back to column 1 of the focused row, which SaveData passes to
        ' InstanceFrom as the step name.
        lvStepIns.FocusedItem.SubItems(1).Text = Trim(txtStepName.Text)
    End Sub

    'UPGRADE_WARNING: 事件 txtWkfOverTimeDay.KeyPress 可能在窗体初始化期间触发。 
    Private Sub txtWkfOverTimeDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtWkfOverTimeDay.KeyPress
        ' txtEdit sets KeyAscii to 0 for anything except a digit or backspace. The key then
        ' becomes Chr(0) and Handled suppresses it, so only digits reach the field.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call txtEdit("1", KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    'UPGRADE_WARNING: 事件 txtWkfOverTimeHour.KeyPress 可能在窗体初始化期间触发。 
    Private Sub txtWkfOverTimeHour_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtWkfOverTimeHour.KeyPress
        ' Uses the same digit-only filter as the day field, which keeps the CType in SaveData from
        ' failing on letters.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call txtEdit("1", KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '保存工作流相关聚合的对象信息，这些信息作为Pdm_Relationship
    Private Function SaveWorkFlowObject(ByVal wkfInsId As String) As Boolean
        Dim objCustomListViewObjectItem As ListViewItem
        Dim ObjType As Integer
        Dim strClass As String

        Try
            '工作流实例必须附加有关联的聚合对象
            If CustomListViewObject.Items.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_FlowInstanNoObjAddObjSave"), MsgBoxStyle.Information)
                Return False '没有附加工作流的聚合对象
            End If

            Cursor = System.Windows.Forms.Cursors.WaitCursor
            '删除现存的工作流的聚合对象信息，将保存所有工作流涉及的聚合对象
            Call WorkFlowCommFunc.ClearRelationship(wkfInsId, "1", "工作流", IsEditingStepInstanceId, 0)


            '将工作流实例附加的聚合对象入库
            '对于聚合的对象，对应的工作流被其锁定
            Dim workSpace As New PdmWorkSpace
            For Each objCustomListViewObjectItem In CustomListViewObject.Items
                ' Only rows whose column 4 equals IsEditingStepInstanceId are stored. A PartMaster
                ' row uses object type 1 and the class from resource "l"; any other row uses type
                ' 2 and the class from column 3.
                If objCustomListViewObjectItem.SubItems(4).Text = IsEditingStepInstanceId Then
                    If CStr(objCustomListViewObjectItem.Tag) = "PartMaster" Then
                        ObjType = 1
                        strClass = ResourceComm.GetResourceInfo("l")
                    Else
                        ObjType = 2
                        strClass = objCustomListViewObjectItem.SubItems(3).Text
                    End If
                    WorkFlowCommFunc.NewPdmRelationShip(wkfInsId, _
                        1, _
                        "工作流", _
                        objCustomListViewObjectItem.Name, _
                        CType(objCustomListViewObjectItem.SubItems(2).Text, Integer), _
                        objCustomListViewObjectItem.SubItems(3).Text, _
                        ObjType, _
                        0, _
                        objCustomListViewObjectItem.SubItems(4).Text, _
                        objCustomListViewObjectItem.SubItems(5).Text)


                    ' Status is updated only for aggregated objects. SaveReferencedObject writes
                    ' its relationships but does not call UpdateStatus.
                    workSpace.UpdateStatus(objCustomListViewObjectItem.Name, strClass, 3, False, 3)
                End If
            Next

            Return True
        Catch ex As Exception
            ' Any exception is shown and turned into False. Finally restores the cursor whether
            ' the save succeeded or not.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    '保存工作流相关聚合的参考文档信息，这些信息作为Pdm_Relationship
    Private Function SaveReferencedObject(ByVal wkfInsId As String) As Boolean
        Dim objCustomListViewReferenceItem As ListViewItem
        Dim ObjType As Integer
        Dim strClass As String

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor '修改鼠标形状
            '由于被工作流锁定，清除工作流相关的信息，包括聚合和参考以及创建的任务
            Call WorkFlowCommFunc.ClearRelationship(wkfInsId, "1", "工作流", IsEditingStepInstanceId, 1)
            For Each objCustomListViewReferenceItem In CustomListViewReferenceDoc.Items
                If objCustomListViewReferenceItem.SubItems(4).Text = IsEditingStepInstanceId Then
                    If CStr(objCustomListViewReferenceItem.Tag) = "PartMaster" Then
                        ObjType = 1
                        strClass = ResourceComm.GetResourceInfo("l")
                    Else
                        ObjType = 2
                        strClass = objCustomListViewReferenceItem.SubItems(3).Text
                    End If
                    ' Built like the aggregated case, except that the relationship kind argument
                    ' is 1 instead of 0, which marks the row as a reference document.
                    WorkFlowCommFunc.NewPdmRelationShip(wkfInsId, _
                        1, _
                        "工作流", _
                        objCustomListViewReferenceItem.Name, _
                        CType(objCustomListViewReferenceItem.SubItems(2).Text, Integer), _
                        objCustomListViewReferenceItem.SubItems(3).Text, _
                        ObjType, _
                        1, _
                        objCustomListViewReferenceItem.SubItems(4).Text, _
                        objCustomListViewReferenceItem.SubItems(5).Text)
                End If
            Next

            Return True
        Catch ex As Exception
            ' Failures are reported and returned as False, which makes SaveData stop before any
            ' step instance is created.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    'UPGRADE_WARNING: 事件 lvStepIns.Click 可能在窗体初始化期间触发。 
    Private Sub lvStepIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvStepIns.Click
        lvStepInsClick()
    End Sub

    '选定步骤显示属性
    Private Sub lvStepInsClick()
        Dim intTrimPos As Integer
        Dim lItemNum As Integer
        Dim lvStepItem As ListViewItem
        lvStepItem = lvStepIns.FocusedItem
        ' With no focused row, every step property control is disabled and no values are loaded.
        If lvStepItem Is Nothing Then
            txtStepName.Enabled = False
            btnSelectStepActor.Enabled = False
            txtStepDesp.Enabled = False
            txtOverTimeDay.Enabled = False
            txtOverTimeHour.Enabled = False
            CmdChangeStepFinishMsgInceptor.Enabled = False
            CmdChangeStepOverTimeMsgInceptor.Enabled = False
            Exit Sub
        End If
        With lvStepItem
            '选定的仅为部分步骤
            txtStepName.Text = .SubItems(1).Text
            txtStepName.Enabled = True
            If Len(Trim(.SubItems(3).Text)) > 0 Then
                ' The actor text starts with either "@psn@" for a person or "@org@" for an
                ' organization. Mid(...,6) drops that five-character prefix, so "@psn@abc" shows
                ' as "abc" followed by the staff label. Text with neither prefix leaves the button
                ' caption as it was.
                intTrimPos = InStr(1, Trim(.SubItems(3).Text), "@psn@", CompareMethod.Text)
                If intTrimPos = 1 Then
                    btnSelectStepActor.Text = Mid(.SubItems(3).Text, 6) & "(" & ResourceComm.GetResourceInfo("M_staff") & ")"
                ElseIf intTrimPos = 0 Then
                    intTrimPos = InStr(1, Trim(.SubItems(3).Text), "@org@", CompareMethod.Text)
                    If intTrimPos = 1 Then
                        btnSelectStepActor.Text = Mid(.SubItems(3).Text, 6) & "(" & ResourceComm.GetResourceInfo("M_org") & ")"
                    End If
                End If
            Else
                btnSelectStepActor.Text = ResourceComm.GetResourceInfo("C_AdjuStepsLeader")
            End If


            ' The first row's actor can never be changed here. For other rows, column 2 holds the
            ' process type, and WfMgr decides whether that type needs an actor.
            If lvStepItem.Index = 0 Then
                btnSelectStepActor.Enabled = False
            Else
                btnSelectStepActor.Enabled = WfMgr.ProcessNeedActor(CType(CInt(.SubItems(2).Text), WfMgr.ObjectProcessEnum))
            End If

            txtStepDesp.Text = .SubItems(5).Text
            txtStepDesp.Enabled = True
            lItemNum = CType(.SubItems(7).Text, Integer)
            ' The stored hours are split back into days and hours. For example, 53 becomes 53 \ 24
            ' = 2 days and 53 Mod 24 = 5 hours. Column 6 equal to "1" allows editing them.
            txtOverTimeDay.Text = CStr(lItemNum \ 24)
            txtOverTimeHour.Text = CStr(lItemNum Mod 24)
            If .SubItems(6).Text = "1" Then
                txtOverTimeDay.Enabled = True
                txtOverTimeHour.Enabled = True
            Else
                txtOverTimeDay.Enabled = False
                txtOverTimeHour.Enabled = False
            End If
            TxtStepOverTimeMsgInceptor.Text = .SubItems(9).Text
            TxtStepFinishMsgInceptor.Text = .SubItems(11).Text
            ' Each message button is enabled only when its mode column is "1": column 8 for
            ' overtime and keyMsgForWksFinishProcess for finish.
            If .SubItems(8).Text = "1" Then
                CmdChangeStepOverTimeMsgInceptor.Enabled = True
            Else
                CmdChangeStepOverTimeMsgInceptor.Enabled = False
            End If
            If .SubItems(keyMsgForWksFinishProcess).Text = "1" Then
                CmdChangeStepFinishMsgInceptor.Enabled = True
            Else
                CmdChangeStepFinishMsgInceptor.Enabled = False
            End If
        End With

        ' In the property-view window the values stay loaded but every control is locked, and this
        ' overrides the enabling done above.
        If IsPropEditWindows Then
            txtStepName.Enabled = False
            btnSelectStepActor.Enabled = False
            txtStepDesp.Enabled = False
            txtOverTimeDay.Enabled = False
            txtOverTimeHour.Enabled = False
            CmdChangeStepFinishMsgInceptor.Enabled = False
            CmdChangeStepOverTimeMsgInceptor.Enabled = False
        End If
    End Sub

    ' ********************************************************
    ' 描述: 输入控制过程
    '
    ' 参数:  sType = 0--输入控制为字符（不包括引号）
    '        sType = 1--输入控制为数字
    ' ********************************************************
    Sub txtEdit(ByVal sType As String, ByRef KeyAscii As Integer)
        ' With sType "1", only 0 to 9 and backspace (Chr(8)) pass; any other key sets KeyAscii to
        ' 0. Any other sType leaves the key unchanged.
        If sType = "1" Then '输入控制为数字
            If InStr("0123456789" & Chr(8), Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
                Exit Sub
            End If
        End If
    End Sub

    'UPGRADE_WARNING: 事件 TxtStepOverTimeMsgInceptor.TextChanged 可能在窗体初始化期间触发。 
    Private Sub TxtStepOverTimeMsgInceptor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStepOverTimeMsgInceptor.TextChanged
        ' Keeps column 9 of the focused row in step with the textbox; SaveData reads this column
        ' as the overtime message recipient.
        lvStepIns.FocusedItem.SubItems(9).Text = Trim(TxtStepOverTimeMsgInceptor.Text)
    End Sub

    'UPGRADE_WARNING: 事件 TxtStepFinishMsgInceptor.TextChanged 可能在窗体初始化期间触发。 
    Private Sub TxtStepFinishMsgInceptor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStepFinishMsgInceptor.TextChanged
        ' Keeps column 11 of the focused row in step with the textbox, so that lvStepInsClick
        ' shows the same value again when the row is reselected.
        lvStepIns.FocusedItem.SubItems(11).Text = Trim(TxtStepFinishMsgInceptor.Text)
    End Sub


    '获得消息接收者
    Private Function GetMsgInceptor() As String
        Dim ObjSelRole As FrmSelRole
        ObjSelRole = New FrmSelRole
        ObjSelRole.IsMessage = True
        ObjSelRole.IsRight = False
        ObjSelRole.ShowDialog()
        ' If the dialog returns an empty selection, the function result stays Nothing. Assigning
        ' that to a TextBox's Text empties it, so cancelling clears the recipient.
        If ObjSelRole.SelSend <> "" Then
            GetMsgInceptor = ObjSelRole.SelSend
        End If
        ObjSelRole.Dispose()
    End Function
    'UPGRADE_WARNING: 事件 CmdChangeWksOverTimeMsgInceptor.Click 可能在窗体初始化期间触发。 
    Private Sub CmdChangeWksOverTimeMsgInceptor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChangeWksOverTimeMsgInceptor.Click
        TxtWksOverTimeMsgInceptor.Text = GetMsgInceptor()
    End Sub
    'UPGRADE_WARNING: 事件 CmdChangeStepOverTimeMsgInceptor.Click 可能在窗体初始化期间触发。 
    Private Sub CmdChangeStepOverTimeMsgInceptor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChangeStepOverTimeMsgInceptor.Click
        ' Setting the textbox also fires its TextChanged handler, which copies the value into
        ' column 9 of the focused row.
        TxtStepOverTimeMsgInceptor.Text = GetMsgInceptor()
    End Sub
    'UPGRADE_WARNING: 事件 CmdChangeStepFinishMsgInceptor.Click 可能在窗体初始化期间触发。 
    Private Sub CmdChangeStepFinishMsgInceptor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChangeStepFinishMsgInceptor.Click
        TxtStepFinishMsgInceptor.Text = GetMsgInceptor()
    End Sub

    Private Sub ButtonAddObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lvItem As ListViewItem
        Dim objName As String, objType As String '聚合的类型
        Dim bChkoutStatus As Boolean, bIncreaseStatus As Boolean
        Dim lngProcessingStep As Integer = 0

        ' Objects cannot be added in the property-view window.
        If IsPropEditWindows Then '由工具栏标识的重负编辑所决定的
            Exit Sub
        End If

        Dim wkfId As String
        wkfId = txtWkfId.Text

        Dim objSel As Collection
        '值规划: 名称、类型（名称"类型列表"、类型文档"系统类别"、物料"系统对象"）、版本号
        objSel = UilCommFunc.delegateQueryFolder.Invoke("", True, "")
        If objSel Is Nothing Then Exit Sub '没有选择任何对象

        Dim objInfo As String() '第一个元素为类的名称
        Dim strClass As String

        For Each objInfo In objSel
            '将被选定的对象信息显示在聚合对象关联栏目中
            '包括类型和名称

            objName = objInfo(0) '对象名称
            strClass = objInfo(3) '获得对象所属得类的内部名称
            objType = objInfo(6)

            '可能等到检入时，将删除检出对象，因此，可以将检出对象这么早保存在数据库中
            '检查对象的检出状态
            If strClass = "PartMaster" Then
                Call PartCommFunc.PartChkOutNoIncreateVer(objInfo(0), objInfo(1), bIncreaseStatus, bChkoutStatus, ResourceComm.GetResourceInfo("l"), lngProcessingStep)
            Else
                Call PartCommFunc.PartChkOutNoIncreateVer(objInfo(0), objInfo(1), bIncreaseStatus, bChkoutStatus, objType, lngProcessingStep)
            End If

            ' lngProcessingStep is read after the checkout check. The value 9999 is treated the
            ' same as 0, meaning the object has no effect and is refused.
            If lngProcessingStep = 9999 Then
                lngProcessingStep = 0
            End If

            '判断不同的选择结果
            If lngProcessingStep = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") _
                & "【" & objInfo(0) & "】" & ResourceComm.GetResourceInfo("M_NoEffectCantAddReselect"), MsgBoxStyle.Information)
                Return '没有任何作用
            End If
            ' Bit 1 means the object was already submitted to a flow. For example, 3 And 1 = 1 is
            ' refused, while 2 passes. Return ends the whole loop, so objects added earlier in
            ' this selection stay in the list.
            If (lngProcessingStep And 1) = 1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") _
                & "【" & objInfo(0) & "】" & ResourceComm.GetResourceInfo("M_AlreadySubmitFlowReselect"), MsgBoxStyle.Information) '提交流程
                Return '提交流程（更新状态除外）
            End If

            '检查是否已经添加了对象
            For Each lvItem In CustomListViewObject.Items
                ' An object counts as a duplicate when its name, number and type all match an
                ' existing row.
                If lvItem.Text = objInfo(0) And lvItem.SubItems(2).Text = objInfo(1) And lvItem.SubItems(3).Text = objType Then
                    MsgBox(ResourceComm.GetResourceInfo("M_SelectedObject") _
                    & "【" & objInfo(0) & "】" _
                    & ResourceComm.GetResourceInfo("M_AlreadyAddCurrWorkFlowReselect"), MsgBoxStyle.Information) '已经添加当前工作流
                    Return
                End If
            Next

            '聚合对象要求同步存在，而所有实例的同一步骤和其对应的失效步骤也需要同步存在
            If WfMgr.IsFitObject(wkfId, strClass) = False Then
                MsgBox(ResourceComm.GetResourceInfo("M_CurrFlowInstanSetTemNoObtainObj") _
                & "【" & objInfo(0) & "】" _
                & ResourceComm.GetResourceInfo("M_OfTypeNotAddCheck"), MsgBoxStyle.Information)
                Return
            End If

            ' The row layout is: Text is the name, column 1 the title, column 2 the number and
            ' column 3 the type. The Tag holds the class, which SaveData and the relationship
            ' saves read back.
            lvItem = CustomListViewObject.Items.Add(objInfo(0))
            lvItem.Tag = strClass '类的名称
            lvItem.SubItems.Add(objInfo(2)) '对象标题
            lvItem.SubItems.Add(objInfo(1)) '对象号
            lvItem.SubItems.Add(objType) '对象类型
        Next
    End Sub

    Private Sub ButtonDeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lvItem As ListViewItem
        If CustomListViewObject.SelectedItems.Count > 0 Then
            ' Selected rows are removed only after the user confirms with OK; Cancel leaves the
            ' list unchanged.
            If MsgBox(ResourceComm.GetResourceInfo("M_ConfDelSelectObj"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                For Each lvItem In CustomListViewObject.SelectedItems
                    lvItem.Remove()
                Next
            Else
                Return
            End If
        End If
    End Sub

    '添加聚合对象到相应的工作流实例
    'UPGRADE_WARNING: 事件 ToolStripMenuItemAdd.Click 可能在窗体初始化期间触发。 
    Private Sub ToolStripMenuItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAdd.Click
        AddObject()
    End Sub

    '删除聚合对象关联
    'UPGRADE_WARNING: 事件 ToolStripMenuItemDelete.Click 可能在窗体初始化期间触发。 
    Private Sub ToolStripMenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelete.Click
        DeleteObject()
    End Sub

End Class

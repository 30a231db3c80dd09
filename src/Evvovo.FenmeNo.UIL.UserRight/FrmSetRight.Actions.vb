' Saves a role's permissions for the focused document form class, for the checked system document
' classes and for part masters, and fills the part rights list. Each rights list item holds one
' permission flag as a string in its Tag, and a save adds up the Tags of the checked items into
' one integer. When that total is zero, CheckRolePower is asked first and can refuse the save
' before anything is written. SaveDocFormPower and SavePartPower wrap their writes in the
' AccessDatabase StartTransTasks, ExecuteTransTasks and CancelTransTasks sequence, write field
' rights from further list views, and log each change through SaveToLog. The methods share the
' form's m_roleId, m_roleName, objRight, isRepower and colAttr.
Imports System.Data.OleDb
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.User.User
Imports Evvovo.FenmeNo.UIL.DataImportExport
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.OfficeSign
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.DEL.RightClass

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Returns True only after the class right and both field right lists are committed together.
    ''' It returns False when the commit fails, and also on the early exits, where no value is
    ''' assigned and the default False is returned.
    ''' </summary>
    Private Function SaveDocFormPower() As Boolean
        If lvDocForm.FocusedItem Is Nothing Then
            Exit Function
        End If
        Dim i As Integer
        Dim ownerId As String
        Dim item As ListViewItem = lvDocForm.FocusedItem

        '将权限相加得到权限数
        Dim lngRights As Integer = 0

        ' Tags are added, not ORed, so each checked Tag should be a distinct flag: checked Tags 1
        ' and 4 give 5, but the same flag counted twice would carry into another bit.
        For i = 0 To lvDocFormRight.Items.Count - 1 Step 1
            If lvDocFormRight.Items(i).Checked Then
                lngRights = lngRights + CInt(lvDocFormRight.Items(i).Tag)
            End If
        Next

        ' Removing all rights is refused when CheckRolePower returns False. ownerId is then shown
        ' in the message, and nothing has been written yet.
        If lngRights = 0 Then
            If Not g_RightClass.CheckRolePower(Me.m_roleId, Trim(item.Text), Trim(item.SubItems(1).Text), lngRights, ownerId) Then
                MsgBox(GetResourceInfo("C_user") + " [" + ownerId + "] " + GetResourceInfo("M_editobjclass") + Trim(item.SubItems(1).Text) + GetResourceInfo("M_someinstance"), MsgBoxStyle.Exclamation)
                Exit Function
            End If
        End If

        ' Runs before the Try, so an exception raised here is not caught by this method and no
        ' transaction has been started yet.
        ChangeDocPower(Me.lvDocForm, Me.lvDocFormRight)

        Try
            ' Later writes are queued in this transaction and take effect together at
            ' ExecuteTransTasks, or are dropped by CancelTransTasks in the Catch.
            Call AccessDatabase.StartTransTasks()

            '更新角色权限
            g_RightClass.UpdateRoleRight(Me.m_roleId, item.Text, lngRights)

            ' The log text names the right set by passing the summed value through GetRightName,
            ' so it shows the total and not the individual checked items.
            Call BrlCommFunc.SaveToLog(Trim(item.Text), Trim(item.SubItems(1).Text), GetResourceInfo("t") + GetResourceInfo("M_class"), g_PdmSystem.CurUser, GetResourceInfo("M_assRole") + Me.m_roleName + GetResourceInfo("C_for") + GetResourceInfo("C_formDocclass") + "[" + Trim(item.SubItems(1).Text) + "] " + g_RightClass.GetRightName(lngRights) + GetResourceInfo("M_permission"), True, "")

            ' UpdateDocFormPropPower passes its exceptions on. A failure in the field rights
            ' therefore reaches the Catch below, and the transaction is cancelled.
            UpdateDocFormPropPower(item.Text, 0, Me.lvFormAttr)
            ' The field list is passed with 0 and the flow list with 2; UpdateDocFormPropPower
            ' picks its log message from that number.
            UpdateDocFormPropPower(item.Text, 2, Me.lvFormFlow)

            ' Only reached when every queued write and log call above ran without an exception.
            AccessDatabase.ExecuteTransTasks()
            SaveDocFormPower = True
        Catch ex As Exception
            MsgBox(ex.Message)
            AccessDatabase.CancelTransTasks()
            SaveDocFormPower = False
        End Try
    End Function

    '保存系统文档对象
    Private Function SaveSysDocPower() As Boolean
        ' Needs a focused item, but the rights that follow are applied to every checked item in
        ' lvChangeDoc, not only to the focused one.
        If lvChangeDoc.FocusedItem Is Nothing Then Exit Function
        Dim lngRights As Integer = 0
        Dim ownerId As String

        ' The same total is later given to each checked document class, so all of them get
        ' identical rights.
        For i As Integer = 0 To lvChDocRight.Items.Count - 1 Step 1
            If lvChDocRight.Items(i).Checked Then
                lngRights = lngRights + CInt(lvChDocRight.Items(i).Tag)
            End If
        Next

        ' With a zero total, each checked class is checked in turn, and the first refusal returns
        ' False before any class is updated.
        If lngRights = 0 Then
            For Each item As ListViewItem In lvChangeDoc.Items
                If item.Checked Then
                    If Not g_RightClass.CheckRolePower(Me.m_roleId, Trim(item.Text), Trim(item.SubItems(1).Text), lngRights, ownerId) Then
                        MsgBox(GetResourceInfo("C_user") + " [" + ownerId + "]" + GetResourceInfo("M_editobjclass") + Trim(item.SubItems(1).Text) + GetResourceInfo("M_someinstance"), MsgBoxStyle.Exclamation)
                        Return False
                    End If
                End If
            Next
        End If

        ' Called before the Try, so an exception from it is not handled by this method's Catch.
        ChangeDocPower(Me.lvChangeDoc, Me.lvChDocRight)

        Try
            ' No transaction is started here: each UpdateRoleRight runs as it is reached, and an
            ' exception only shows its message and returns False.
            For Each item As ListViewItem In lvChangeDoc.Items
                If item.Checked Then
                    '更新角色权限
                    g_RightClass.UpdateRoleRight(Me.m_roleId, item.Text, lngRights)
                    Call BrlCommFunc.SaveToLog(Trim(item.Text), Trim(item.SubItems(1).Text), GetResourceInfo("M_sysDoucument") + GetResourceInfo("M_class"), g_PdmSystem.CurUser, GetResourceInfo("M_assRole") + Me.m_roleName + GetResourceInfo("C_for") + GetResourceInfo("M_sysDoucument") + GetResourceInfo("M_class") + "[" + Trim(item.SubItems(1).Text) + "] " + g_RightClass.GetRightName(lngRights) + GetResourceInfo("M_permission"), True, "")
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds lvPartRight with one checkable row for each part permission flag, using the same
    ''' Tag convention that SavePartPower sums.
    ''' </summary>
    Private Sub FillPartRight()
        Dim i As Integer
        Dim item As ListViewItem

        lvPartRight.Items.Clear()
        ' GetRepower fills objRight with the "partmaster" rights for this role, and the loop below
        ' reads that array from index 1.
        If isRepower Then
            g_RightClass.GetRepower(objRight, "partmaster", "", m_roleId)
        End If
        ' When isRepower is set but UBound(objRight) is 0, neither branch runs and the list stays
        ' empty.
        If isRepower And Not UBound(objRight) = 0 Then
            For i = 1 To UBound(objRight) Step 1
                ' Each flag is tested with a bitwise And. A row is added only when IfObjExist
                ' returns False for that flag, so a flag held by several entries still yields a
                ' single row.
                If objRight(i).objrights And ObjectMastRight.enumNew Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumNew) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_create"))
                        item.Tag = CStr(ObjectMastRight.enumNew)
                    End If
                End If
                If objRight(i).objrights And ObjectMastRight.enumStrucView Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumStrucView) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_strucview"))
                        item.Tag = CStr(ObjectMastRight.enumStrucView)
                    End If
                End If
                If objRight(i).objrights And ObjectMastRight.enumOut Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumOut) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_checkout"))
                        item.Tag = CStr(ObjectMastRight.enumOut)
                    End If
                End If
                If objRight(i).objrights And ObjectMastRight.enumDel Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumDel) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_delete"))
                        item.Tag = CStr(ObjectMastRight.enumDel)
                    End If
                End If
                If objRight(i).objrights And ObjectMastRight.enumCout Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumCout) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_copy"))
                        item.Tag = CStr(ObjectMastRight.enumCout)
                    End If
                End If
                '直接检入权限
                If objRight(i).objrights And ObjectMastRight.enumDirCheckIn Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumDirCheckIn) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_derictcheckin"))
                        item.Tag = CStr(ObjectMastRight.enumDirCheckIn)
                    End If
                End If
                '升级检出
                If objRight(i).objrights And ObjectMastRight.enumUpgradeCheckOut Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumUpgradeCheckOut) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_upgradecheckout"))
                        item.Tag = CStr(ObjectMastRight.enumUpgradeCheckOut)
                    End If
                End If
                '作废
                If objRight(i).objrights And ObjectMastRight.enumDisUse Then
                    If Not IfObjExist(lvPartRight, ObjectMastRight.enumDisUse) Then
                        item = lvPartRight.Items.Add(GetResourceInfo("C_disuse"))
                        item.Tag = CStr(ObjectMastRight.enumDisUse)
                    End If
                End If
            Next i
        ElseIf Not isRepower Then
            ' Without isRepower, all eight flags are offered, in the same order as the branch
            ' above.
            item = lvPartRight.Items.Add(GetResourceInfo("C_create"))
            item.Tag = CStr(ObjectMastRight.enumNew)
            item = lvPartRight.Items.Add(GetResourceInfo("C_strucview"))
            item.Tag = CStr(ObjectMastRight.enumStrucView)
            item = lvPartRight.Items.Add(GetResourceInfo("C_checkout"))
            item.Tag = CStr(ObjectMastRight.enumOut)
            item = lvPartRight.Items.Add(GetResourceInfo("C_delete"))
            item.Tag = CStr(ObjectMastRight.enumDel)
            item = lvPartRight.Items.Add(GetResourceInfo("C_copy"))
            item.Tag = CStr(ObjectMastRight.enumCout)
            '直接检入权限
            item = lvPartRight.Items.Add(GetResourceInfo("C_derictcheckin"))
            item.Tag = CStr(ObjectMastRight.enumDirCheckIn)
            '升级检出
            item = lvPartRight.Items.Add(GetResourceInfo("C_upgradecheckout"))
            item.Tag = CStr(ObjectMastRight.enumUpgradeCheckOut)
            '作废
            item = lvPartRight.Items.Add(GetResourceInfo("C_disuse"))
            item.Tag = CStr(ObjectMastRight.enumDisUse)
        End If

    End Sub
    ''' <summary>
    ''' Saves either the plain partmaster right, when the property, operator and value boxes are all
    ''' empty, or a property-conditioned right, when all three are filled. It then writes the part
    ''' field right lists.
    ''' </summary>
    Private Function SavePartPower() As Boolean
        Dim lngRights As Integer = 0
        Dim i As Integer, newValue As String, propertyAlias As String, propertyName As String, dataType As String
        Dim ownerId As String
        Dim oper As String
        '将权限相加得到权限数
        For i = 0 To lvPartRight.Items.Count - 1 Step 1
            If lvPartRight.Items(i).Checked Then
                lngRights = lngRights + CInt(lvPartRight.Items(i).Tag)
            End If
        Next
        ' The zero-rights check runs only for the plain case, so a conditioned right with a zero
        ' total skips CheckRolePower.
        If lngRights = 0 And cmbpartproplst.Text = "" And cmbTag.Text = "" And cmbpartpropvalue.Text = "" Then
            If Not g_RightClass.CheckRolePower(Me.m_roleId, "partmaster", GetResourceInfo("l"), lngRights, ownerId) Then
                MsgBox(GetResourceInfo("C_user") + " [" + ownerId + "] " + GetResourceInfoReplace("C_partInstance"), MsgBoxStyle.Exclamation)
                Return False
            End If
        End If
        Try
            Call AccessDatabase.StartTransTasks()
            ' In this branch oper, propertyName and newValue are never assigned, so the
            ' UpdatePartPropPower calls below receive them unset.
            If ((cmbpartproplst.Text = "") And (cmbTag.Text = "") And (cmbpartpropvalue.Text = "")) Then
                '更新角色权限
                g_RightClass.UpdateRoleRight(Me.m_roleId, "partmaster", lngRights)
                Call BrlCommFunc.SaveToLog("partmaster", GetResourceInfo("l"), GetResourceInfo("l") + GetResourceInfo("M_class"), g_PdmSystem.CurUser, GetResourceInfo("M_assRole") + Me.m_roleName + GetResourceInfo("C_for") + GetResourceInfo("l") + GetResourceInfo("M_class") + g_RightClass.GetRightName(lngRights) + GetResourceInfo("M_permission"), True, "")
            Else
                ' Filling only one or two of the three boxes reaches the Else at the end and
                ' cancels the save.
                oper = Trim(cmbTag.Text)
                If (cmbpartproplst.Text <> "" And cmbTag.Text <> "" And cmbpartpropvalue.Text <> "") Then
                    ' colAttr is walked from 1 to Count and matched on PdmAlias; the first match
                    ' supplies the name and data type. If no alias matches, dataType stays unset,
                    ' Trim gives "", and neither type check below applies.
                    For i = 1 To colAttr.Count Step 1
                        If CType(colAttr(i), ClassProperty).PdmAlias = Trim(cmbpartproplst.Text) Then
                            propertyName = CType(colAttr(i), ClassProperty).Name
                            propertyAlias = CType(colAttr(i), ClassProperty).PdmAlias
                            dataType = CType(colAttr(i), ClassProperty).DataType
                            Exit For
                        End If
                    Next i
                    ' For text types only the < and > operators are refused; like and not like
                    ' pass. For int and float, like, not like and a non-numeric value are refused,
                    ' so "12.5" passes and "abc" does not.
                    If (Trim(dataType) = "varchar" Or Trim(dataType) = "char" Or Trim(dataType) = "nvarchar") Then
                        If (oper = "<" Or oper = ">") Then
                            MsgBox(GetResourceInfo("M_strno"), MsgBoxStyle.Exclamation)
                            AccessDatabase.CancelTransTasks()
                            Return False
                        End If
                    ElseIf (Trim(dataType) = "int" Or Trim(dataType) = "float") Then
                        If (oper = "like" Or oper = "not like" Or Not IsNumeric(Trim(Me.cmbpartpropvalue.Text))) Then
                            MsgBox(GetResourceInfo("M_intNolink"), MsgBoxStyle.Exclamation)
                            AccessDatabase.CancelTransTasks()
                            Return False
                        End If
                    End If
                    newValue = Trim(Me.cmbpartpropvalue.Text)
                    ' Stored under the "partprop" key, using the property's Name rather than the
                    ' alias shown in the box.
                    g_RightClass.UpdatePropPower(m_roleId, "partprop", propertyName, newValue, oper, lngRights)
                    Call BrlCommFunc.SaveToLog("partmaster", GetResourceInfo("l"), GetResourceInfo("l") + GetResourceInfo("M_class"), g_PdmSystem.CurUser, GetResourceInfo("M_partPro") + " [" + propertyName + "] " + GetResourceInfo("M_forRole") + " [" + m_roleName + "] " + GetResourceInfoReplace("M_givePart") + " " + g_RightClass.GetRightName(lngRights) + GetResourceInfo("M_permission"), True, "")

                Else
                    ' Reached when some, but not all, of the three boxes are filled.
                    MsgBox(GetResourceInfoReplace("M_partPronotnull"), MsgBoxStyle.Exclamation)
                    AccessDatabase.CancelTransTasks()
                    Return False
                End If
            End If
            ' Writes the lvPEdit list with 0 and the lvPPEdit list with 1, passing the condition
            ' from above, inside the same transaction.
            UpdatePartPropPower(0, lvPEdit, propertyName, newValue, oper)
            UpdatePartPropPower(1, lvPPEdit, propertyName, newValue, oper)

            '是否有工作流
            If g_FunctionConfig.HasWorkFlow Then
                ' The flow list, with 2, is written only when the workflow function is configured;
                ' otherwise lvFlowEdit is left untouched.
                UpdatePartPropPower(2, Me.lvFlowEdit, propertyName, newValue, oper)
            End If

            AccessDatabase.ExecuteTransTasks()
            Return True
        Catch ex As Exception
            ' Any failure shows its message, cancels the transaction and returns False.
            MsgBox(ex.Message)
            AccessDatabase.CancelTransTasks()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one call for every row of lstView, checked or not, so the stored field rights follow
    ''' the whole list. objType is the class key and clsValue selects the kind of field right.
    ''' </summary>
    Private Sub UpdateDocFormPropPower(ByVal objType As String, ByRef clsValue As Short, ByRef lstView As ListView)

        Try
            For Each item As ListViewItem In lstView.Items
                If item.Checked Then
                    ' A checked row is saved with its Tag, used as the field key, and its Text.
                    ' The three condition arguments are empty here, so these rights are
                    ' unconditioned.
                    g_RightClass.UpdatePropEdit(objType, Me.m_roleId, item.Tag.ToString, item.Text, clsValue, "", "", "")
                    ' Only 0 and 2 produce a log entry; any other clsValue writes the right
                    ' without logging it.
                    If clsValue = 0 Then
                        Call BrlCommFunc.SaveToLog(Trim(item.Tag.ToString), Trim(item.Text), GetResourceInfo("C_formPro"), g_PdmSystem.CurUser, GetResourceInfo("M_setProperPer"), True, "")
                    ElseIf clsValue = 2 Then
                        Call BrlCommFunc.SaveToLog(Trim(item.Tag.ToString), Trim(item.Text), GetResourceInfo("C_formPro"), g_PdmSystem.CurUser, GetResourceInfo("M_setProcessPer"), True, "")
                    End If
                Else
                    ' An unchecked row has its stored right deleted, and the deletion is logged
                    ' with the same message as a save.
                    g_RightClass.DeletePropEdit(objType, Me.m_roleId, item.Tag.ToString, "", "", "", clsValue)
                    If clsValue = 0 Then
                        Call BrlCommFunc.SaveToLog(Trim(item.Tag.ToString), Trim(item.Text), GetResourceInfo("C_formPro"), g_PdmSystem.CurUser, GetResourceInfo("M_setProperPer"), True, "")
                    ElseIf clsValue = 2 Then
                        Call BrlCommFunc.SaveToLog(Trim(item.Tag.ToString), Trim(item.Text), GetResourceInfo("C_formPro"), g_PdmSystem.CurUser, GetResourceInfo("M_setProcessPer"), True, "")
                    End If
                End If
            Next
        Catch ex As Exception
            ' Rethrows unchanged, so the caller's Catch can cancel its transaction.
            Throw

        End Try

    End Sub

End Class

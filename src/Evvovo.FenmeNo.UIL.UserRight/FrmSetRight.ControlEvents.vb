' Drives the role-rights editing form: it fills property and rights list views from the global
' rights object for the current role (m_roleId), and keeps the check boxes in the right-hand
' rights lists in step with the row selected on the left. Selecting a part-property row ticks
' lvPartRight from that row's bitmask and refills three part-property lists by right type.
' Selecting a document form refills its attribute and flow lists. The paired "all"/"delete" option
' buttons tick or clear a whole list, and most handlers enable cmdRightOk so edits can be
' confirmed.
#Region "Imports"

Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports DevExpress.XtraTreeList

#End Region

Partial Public Class FrmSetRight
    Inherits CustomForm


#Region "成员变量定义"

    ''' <summary>
    ''' Fills cmbpartproplst with the display aliases of the PartRevision class properties. It first
    ''' copies them into the form-level colAttr collection, which is 1-based, so the loop runs from
    ''' 1 to Count.
    ''' </summary>
    Private Sub InitPartPropCmb()
        '初始化零部件属性控件
        Dim ClsProperty As ClassProperty
        Dim ColProp As New ColProperties
        Dim i As Integer
        ColProp.ClsID = "PartRevision"
        ColProp.ClassprosInitialize()
        ' colAttr is replaced on every call, so calling this again does not stack old properties,
        ' though cmbpartproplst itself is not cleared here.
        colAttr = New Collection
        For Each ClsProperty In ColProp
            colAttr.Add(ClsProperty)
        Next
        For i = 1 To colAttr.Count
            ' Properties with datetime type, and those named remark, number or status, never
            ' appear as choices. DataType is trimmed before comparing, but Name is compared
            ' exactly.
            If Trim(CType(colAttr(i), ClassProperty).DataType) <> "datetime" And CType(colAttr(i), ClassProperty).Name <> "remark" And CType(colAttr(i), ClassProperty).Name <> "number" And CType(colAttr(i), ClassProperty).Name <> "status" Then
                cmbpartproplst.Items.Add(CType(colAttr(i), ClassProperty).PdmAlias)
            End If
        Next i

    End Sub


#End Region
    ''
    '' 初始化零部件属性ListView
    ''
    Private Sub InitPartPropLv()
        ' Rebuilds lvPartProp: row 0 is the "all parts" entry carrying the role's partmaster
        ' right, followed by one row per property-condition right of the role. Each row has text
        ' plus three sub-items (property, operator, value) and a Tag holding its right value.
        Dim colRight As Collection
        Dim iLoop As Integer
        Dim lvItem As ListViewItem

        partProEdit = New Collection
        'initialize
        lvPartProp.Items.Clear()

        '根据属性安全性有关设置初始化Listview
        lvItem = lvPartProp.Items.Add(ResourceComm.GetResourceInfoReplace("M_allPart"))
        ' The Tag holds the role's part right as a bitmask. SetPartRight tests each lvPartRight
        ' item's bit against it.
        lvItem.Tag = Define.g_RightClass.GetRoleRight(m_roleId, "partmaster")

        ' Three empty sub-items give the "all parts" row the same column layout as the others, so
        ' lvPartProp_Click can read SubItems(1) to (3) without going out of range.
        lvItem.SubItems.Add("")
        lvItem.SubItems.Add("")
        lvItem.SubItems.Add("")
        ' If no item has focus yet, the selection handler returns early, so the rights lists for
        ' this first row are filled by the explicit calls below.
        lvItem.Selected = True
        SetPartRight(lvItem.Tag)
        FillPartPropRightLv(ResourceComm.GetResourceInfoReplace("M_allPart"), "", "")
        ' Each element is a String array: index 1 becomes the row text, 2 to 4 the sub-items, and
        ' 5 the Tag. Index 0 is not used here.
        colRight = Define.g_RightClass.GetPropRight(m_roleId)
        With colRight
            For iLoop = 1 To .Count
                lvItem = lvPartProp.Items.Add(CType(colRight(iLoop), String())(1))
                lvItem.SubItems.Add(CType(colRight(iLoop), String())(2))
                lvItem.SubItems.Add(CType(colRight(iLoop), String())(3))
                lvItem.SubItems.Add(CType(colRight(iLoop), String())(4))
                lvItem.Tag = CType(colRight(iLoop), String())(5)
            Next iLoop
        End With
    End Sub
    ''' <summary>
    ''' Re-syncs the rights lists with the newly selected part-property row: part rights from its
    ''' Tag, and property edit rights from its text, operator and value.
    ''' </summary>
    Private Sub lvPartProp_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvPartProp.ItemSelectionChanged
        '零部件属性安全性listview更新

        If Me.lvPartProp.FocusedItem Is Nothing Then Return

        ' The event is also raised for the item losing selection. Acting only when IsSelected is
        ' set avoids filling the lists twice per click.
        If e.IsSelected Then
            SetPartRight(Me.lvPartProp.FocusedItem.Tag)
            FillPartPropRightLv(Me.lvPartProp.FocusedItem.Text, Me.lvPartProp.FocusedItem.SubItems(2).Text, Me.lvPartProp.FocusedItem.SubItems(3).Text)
        End If


    End Sub

    ''' <summary>
    ''' Copies the focused row's property, operator and value into the three editing combos so the
    ''' condition can be changed.
    ''' </summary>
    Private Sub lvPartProp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvPartProp.Click
        If Me.lvPartProp.FocusedItem Is Nothing Then Return
        cmbpartproplst.Text = Me.lvPartProp.FocusedItem.SubItems(1).Text
        If Me.lvPartProp.FocusedItem.SubItems(2).Text <> "" Then
            cmbTag.Text = Me.lvPartProp.FocusedItem.SubItems(2).Text
        Else
            ' SelectedIndex = -1 clears the operator combo for rows without an operator, such as
            ' "all parts".
            cmbTag.SelectedIndex = -1
        End If
        cmbpartpropvalue.Text = Me.lvPartProp.FocusedItem.SubItems(3).Text
    End Sub


    ''' <summary>
    ''' Every tab enables the confirm button. Tab 6 also shows or hides the view and configuration
    ''' lists according to the function configuration.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        Dim iSel As Integer
        iSel = SSTab1.SelectedIndex
        Select Case SSTab1.SelectedIndex
            Case 0
                cmdRightOk.Enabled = True
            Case 1
                cmdRightOk.Enabled = True
            Case 2
                cmdRightOk.Enabled = True
            Case 3
                cmdRightOk.Enabled = True
            Case 4
                cmdRightOk.Enabled = True
            Case 5
                cmdRightOk.Enabled = True
            Case 6
                If Define.g_FunctionConfig.HasView Then
                    Me.lvView.Visible = True
                    Frame3.Visible = True
                Else
                    Me.lvView.Visible = False
                    Frame3.Visible = False
                End If
                '是否有配置
                If Define.g_FunctionConfig.HasConfigure Then
                    Me.lvSys.Visible = True
                    Frame5.Visible = True
                Else
                    Me.lvSys.Visible = False
                    Frame5.Visible = False
                End If
                '如果只有视图,自动放大
                If Me.lvView.Visible And Not Me.lvSys.Visible Then
                    Me.lvView.Left = 7
                    Me.lvView.Width = Me.SSTab1.Width - 14
                    Me.lvView.Height = SSTab1.Height - 127

                    Frame3.Left = Me.lvView.Left
                    Frame3.Width = Me.lvView.Width
                    Frame3.Top = Me.lvView.Top + Me.lvView.Height + 4

                    lvViewRight.Left = 4
                    lvViewRight.Width = Frame3.Width - 7

                    ' Right-aligns the delete option at the inner list's right edge, with the
                    ' select-all option 4 pixels to its left.
                    OptionViewDel.Left = lvViewRight.Left + lvViewRight.Width - OptionViewDel.Width
                    Optionviewall.Left = OptionViewDel.Left - Optionviewall.Width - 4
                ElseIf Not Me.lvView.Visible And Me.lvSys.Visible Then
                    Me.lvSys.Left = 7
                    Me.lvSys.Width = Me.SSTab1.Width - 14
                    Me.lvSys.Height = Me.SSTab1.Height - 127

                    Frame5.Left = Me.lvSys.Left
                    Frame5.Width = Me.lvSys.Width
                    Frame5.Top = Me.lvSys.Top + Me.lvSys.Height + 4

                    lvSysRight.Left = 4
                    lvSysRight.Width = Frame5.Width - 7

                    OptionDelsys.Left = lvSysRight.Left + lvSysRight.Width - OptionDelsys.Width
                    Optionsys.Left = OptionDelsys.Left - Optionsys.Width - 4
                End If
                cmdRightOk.Enabled = True
            Case 7
                cmdRightOk.Enabled = True
        End Select
    End Sub


    ''' <summary>
    ''' Returns True when any item's Tag equals objRight numerically. The Tag is trimmed and
    ''' lower-cased, then converted with CDbl, so "4" and " 4 " both match 4. With no items it
    ''' returns False through the default value.
    ''' </summary>
    Private Function IfObjExist(ByVal listView As ListView, ByVal objRight As Integer) As Boolean
        '用于指定的listView上键入项Tag属性是否为指定值，by 权限值
        Dim iLoop As Integer
        Dim bExistFlag As Boolean
        If listView.Items.Count <= 0 Then Exit Function
        bExistFlag = False
        For iLoop = 0 To listView.Items.Count - 1
            ' A Tag that is not numeric makes CDbl raise an exception.
            If CDbl(Trim(LCase(listView.Items(iLoop).Tag.ToString))) = objRight Then
                bExistFlag = True
                Exit For
            End If
        Next iLoop
        IfObjExist = bExistFlag
    End Function

    ''' <summary>
    ''' Column Name values are treated as comma-separated lists, and the second field (index 1) is
    ''' compared with objright. With no columns it returns False.
    ''' </summary>
    Private Function IfColObjExist(ByVal lst As ListView, ByVal objright As String) As Boolean
        '用于指定的listView是否包含指定Column，by 权限名
        Dim iLoop As Integer
        Dim bExistFlag As Boolean
        Dim colRights() As String
        If lst.Columns.Count <= 0 Then Exit Function
        bExistFlag = False
        For iLoop = 0 To lst.Columns.Count - 1
            ' Unnamed columns are skipped, so only named columns take part in the match.
            If lst.Columns(iLoop).Name <> "" Then
                colRights = Split(Trim(lst.Columns(iLoop).Name), ",")

                If colRights(1) = objright Then
                    bExistFlag = True
                    Exit For
                End If
            End If
        Next iLoop
        IfColObjExist = bExistFlag
    End Function
    Private Sub lvDocView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDocView.Click
        '文档视图事件
        listViewClick(Me.lvDocView, Me.lvDocRight, 2)
    End Sub
    Private Sub lvChangeDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvChangeDoc.Click
        '文档视图事件
        listViewClick(Me.lvChangeDoc, Me.lvChDocRight, 2)
    End Sub
    Private Sub lvSys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSys.Click
        '系统设置事件
        listViewClick(Me.lvSys, Me.lvSysRight, 2)
    End Sub
    Private Sub lvView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvView.Click
        '视图事件
        listViewClick(Me.lvView, Me.lvViewRight, 2)
    End Sub
    Private Sub lvTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTemplate.Click
        '模板事件
        listViewClick(Me.lvTemplate, Me.lvTemRight, 2)
    End Sub
    ''' <summary>
    ''' Ticks the rows of checkedListView from the focused row of clickedListView. Row i of the
    ''' rights list is read from sub-item i + order of the focused row, and a row is ticked only
    ''' when that text equals the localized "yes" string.
    ''' </summary>
    Private Sub listViewClick(ByVal clickedListView As ListView, ByVal checkedListView As ListView, ByVal order As Integer)
        '菜单点击事件
        cmdRightOk.Enabled = True
        Dim iLoop As Integer
        If clickedListView.FocusedItem Is Nothing Then Exit Sub
        For iLoop = 0 To checkedListView.Items.Count - 1
            ' With order 2, rights row 0 reads SubItems(2), row 1 reads SubItems(3), and so on.
            ' The focused row therefore needs at least Items.Count + order sub-items.
            If clickedListView.FocusedItem.SubItems(iLoop + order).Text = ResourceComm.GetResourceInfo("M_yes") Then
                checkedListView.Items(iLoop).Checked = True
            Else
                checkedListView.Items(iLoop).Checked = False
            End If
        Next iLoop

    End Sub
    ''' <summary>
    ''' Each lvPartRight item's Tag is a single right bit. An item is ticked when all of its Tag
    ''' bits are present in objPower.
    ''' </summary>
    Private Sub SetPartRight(ByRef objPower As Object)
        '零部件权限
        Dim iLoop As Integer
        For iLoop = 0 To Me.lvPartRight.Items.Count - 1
            ' For example, with objPower 5: Tag 1 gives 5 And 1 = 1, so it is ticked; Tag 2 gives
            ' 0, so it is cleared; Tag 4 gives 4, so it is ticked. Both values go through CShort,
            ' so they must fit in 16 bits.
            If (CShort(Me.lvPartRight.Items(iLoop).Tag) And CShort(objPower)) = CShort(Me.lvPartRight.Items(iLoop).Tag) Then
                Me.lvPartRight.Items(iLoop).Checked = True
            Else
                Me.lvPartRight.Items(iLoop).Checked = False
            End If
        Next iLoop
    End Sub
    ''' <summary>
    ''' When the link box cklianD is unchecked, this keeps document rights consistent. The right
    ''' tagged 2 cannot be cleared while item 0 or item 6 is ticked, and ticking the right tagged 1
    ''' or 256 also ticks the right tagged 2.
    ''' </summary>
    Private Sub lvDocRight_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvDocRight.ItemCheck
        Dim bExistUp As Boolean, bExistLock As Boolean
        Dim objItem As ListViewItem

        If Me.cklianD.CheckState = CheckState.Unchecked Then
            ' This relies on the fixed positions of items 0 and 6 in lvDocRight. Forcing NewValue
            ' back to Checked cancels the user's untick.
            If (CInt(Me.lvDocRight.Items(e.Index).Tag) = 2 AndAlso (Me.lvDocRight.Items(0).Checked Or Me.lvDocRight.Items(6).Checked)) Then
                '不能取消从上级取设和浏览权限
                e.NewValue = CheckState.Checked
            End If
            ' These flags only become True when the change is a tick. An untick of 1 or 256 leaves
            ' the right tagged 2 as it is.
            If CInt(Me.lvDocRight.Items(e.Index).Tag) = 1 And e.NewValue = CheckState.Checked Then
                bExistUp = True
            End If
            If CInt(Me.lvDocRight.Items(e.Index).Tag) = 256 And e.NewValue = CheckState.Checked Then
                bExistLock = True
            End If
            ' Setting Checked on the tag-2 item raises ItemCheck again for that item, and that
            ' call passes through this same handler.
            For Each objItem In Me.lvDocRight.Items
                If CInt(objItem.Tag) = 2 AndAlso (bExistUp Or bExistLock) Then
                    objItem.Checked = True
                    Exit For
                End If
            Next objItem
        End If

    End Sub
    ''' <summary>
    ''' setType "0" applies setValue to the visibility of Check1 to Check5, and "1" applies it to
    ''' their check state. Any other setType only enables the confirm button.
    ''' </summary>
    Private Sub SetTemplateCheckStatus(ByVal setType As String, ByVal setValue As Integer)
        cmdRightOk.Enabled = True
        If setType = "0" Then
            ' The Integer converts to Boolean, so any nonzero value shows the boxes and 0 hides
            ' them.
            Check1.Visible = setValue
            Check2.Visible = setValue
            Check3.Visible = setValue
            Check4.Visible = setValue
            Check5.Visible = setValue
        ElseIf setType = "1" Then
            ' The value is a CheckState number: 0 is Unchecked, 1 Checked and 2 Indeterminate.
            Check1.CheckState = setValue
            Check2.CheckState = setValue
            Check3.CheckState = setValue
            Check4.CheckState = setValue
            Check5.CheckState = setValue
        End If
    End Sub

    ''' <summary>
    ''' Shared by all the "select all"/"delete all" option pairs: it ticks or clears every item of
    ''' the given list and enables the confirm button.
    ''' </summary>
    Private Sub OptionCheckedChanged(ByVal lvInstance As System.Windows.Forms.ListView, ByVal checkStatus As Boolean)
        Dim iLoop As Integer
        cmdRightOk.Enabled = True
        For iLoop = 0 To lvInstance.Items.Count - 1
            lvInstance.Items(iLoop).Checked = checkStatus
        Next
    End Sub

    Private Sub OptionDALL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDALL.CheckedChanged
        '文档连带删除权限
        If OptionDALL.Checked = True Then
            ' CheckedChanged also fires when the option is turned off. The Checked test limits the
            ' action to the moment it is turned on.
            OptionCheckedChanged(lvDocRight, True)
        End If
    End Sub

    Private Sub OptionDelAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDelAll.CheckedChanged
        '文档连带删除权限
        Dim iState As Integer
        ' The link box state is saved here and restored after clearing.
        iState = cklianD.CheckState
        If OptionDelAll.Checked = True Then
            ' Setting the link box to Checked makes lvDocRight_ItemCheck skip its coupling rules,
            ' so clearing every item is not undone by the rule that keeps the tag-2 right ticked.
            cklianD.CheckState = CheckState.Checked
            OptionCheckedChanged(lvDocRight, False)
            cklianD.CheckState = iState
        End If
    End Sub

    Private Sub OptionChall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionChall.CheckedChanged
        '设变全选
        If OptionChall.Checked = True Then
            OptionCheckedChanged(lvChDocRight, True)
        End If
    End Sub
    Private Sub OptionChdel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionChdel.CheckedChanged
        '设变删除
        If OptionChdel.Checked = True Then
            OptionCheckedChanged(lvChDocRight, False)
        End If
    End Sub

    Private Sub Optionsys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optionsys.CheckedChanged
        If Optionsys.Checked = True Then
            OptionCheckedChanged(lvSysRight, True)
        End If
    End Sub

    Private Sub OptionDelsys_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDelsys.CheckedChanged
        If OptionDelsys.Checked = True Then
            OptionCheckedChanged(lvSysRight, False)
        End If
    End Sub

    Private Sub Optionviewall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optionviewall.CheckedChanged
        If Optionviewall.Checked = True Then
            OptionCheckedChanged(lvViewRight, True)
        End If
    End Sub
    Private Sub OptionViewDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionViewDel.CheckedChanged
        If OptionViewDel.Checked = True Then

            OptionCheckedChanged(lvViewRight, False)
        End If
    End Sub

    Private Sub OptionTemp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionTemp.CheckedChanged
        '模板选择
        If OptionTemp.Checked = True Then
            OptionCheckedChanged(lvTemRight, True)
        End If
    End Sub
    Private Sub OptionDeltemp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDeltemp.CheckedChanged
        '模板删除
        If OptionDeltemp.Checked = True Then
            OptionCheckedChanged(lvTemRight, False)
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Checked test, so the template boxes are ticked whenever the option
    ''' changes, whether it is turned on or off. OptionDelwkf below behaves the same way and clears
    ''' them.
    ''' </summary>
    Private Sub Optionwkfins_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optionwkfins.CheckedChanged
        '流程模板设定所有流程权限
        SetTemplateCheckStatus("1", CheckState.Checked)

    End Sub

    Private Sub OptionDelwkf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDelwkf.CheckedChanged
        '流程模板设定删除所有流程权限
        SetTemplateCheckStatus("1", CheckState.Unchecked)
    End Sub

    Private Sub OptionFormAttrAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionFormAttrAll.CheckedChanged
        If OptionFormAttrAll.Checked Then
            OptionCheckedChanged(lvFormAttr, True)
        End If
    End Sub

    Private Sub OptionFormAttrDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionFormAttrDel.CheckedChanged
        If OptionFormAttrDel.Checked Then
            OptionCheckedChanged(lvFormAttr, False)
        End If
    End Sub

    Private Sub OptionFormFlowAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionFormFlowAll.CheckedChanged
        If OptionFormFlowAll.Checked Then
            OptionCheckedChanged(lvFormFlow, True)
        End If
    End Sub

    Private Sub OptionFormFlowDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionFormFlowDel.CheckedChanged
        If OptionFormFlowDel.Checked Then
            OptionCheckedChanged(lvFormFlow, False)
        End If
    End Sub

    Private Sub OptionPartall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionPartall.CheckedChanged
        If OptionPartall.Checked Then
            OptionCheckedChanged(lvPartRight, True)
        End If
    End Sub

    Private Sub OptionPartdel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionPartdel.CheckedChanged
        If OptionPartdel.Checked Then
            OptionCheckedChanged(lvPartRight, False)
        End If
    End Sub

    Private Sub Optionedit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optionedit.CheckedChanged
        If Optionedit.Checked Then
            OptionCheckedChanged(lvPEdit, True)
        End If
    End Sub

    Private Sub Optiondeledit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optiondeledit.CheckedChanged
        If Optiondeledit.Checked Then
            OptionCheckedChanged(lvPEdit, False)
        End If
    End Sub

    Private Sub Optionppedit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optionppedit.CheckedChanged
        If Optionppedit.Checked Then
            OptionCheckedChanged(lvPPEdit, True)
        End If
    End Sub

    Private Sub Optiondelpp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optiondelpp.CheckedChanged
        If Optiondelpp.Checked Then
            OptionCheckedChanged(lvPPEdit, False)
        End If
    End Sub

    Private Sub OptionProduct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionProduct.CheckedChanged
        If OptionProduct.Checked Then
            OptionCheckedChanged(lvPChildRight, True)
        End If
    End Sub

    Private Sub OptionDelprod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionDelprod.CheckedChanged
        If OptionDelprod.Checked Then
            OptionCheckedChanged(lvPChildRight, False)
        End If
    End Sub

    Private Sub Optionflow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optionflow.CheckedChanged
        If Optionflow.Checked Then
            OptionCheckedChanged(lvFlowEdit, True)
        End If
    End Sub

    Private Sub Optiondelflw_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Optiondelflw.CheckedChanged
        If Optiondelflw.Checked Then
            OptionCheckedChanged(lvFlowEdit, False)
        End If
    End Sub


    ''' <summary>
    ''' Ticks three part-property lists from the role's property rights. The "all parts" row queries
    ''' with empty property, operator and value; any other row passes its own condition. Items are
    ''' matched by their Tag against each right's Prop.
    ''' </summary>
    Private Sub FillPartPropRightLv(ByVal objPropId As String, ByVal objPropOperate As String, ByVal objPropValue As String)
        Dim colPPEditRight As Collection
        Dim iLoop As Integer
        Dim lvItem As ListViewItem
        Dim strPropName As String

        ' Compared with the localized "all parts" text that InitPartPropLv gives row 0, so a
        ' property row with the same text would be treated alike.
        If objPropId = ResourceComm.GetResourceInfoReplace("M_allPart") Then
            colPPEditRight = Define.g_RightClass.GetRolePropRight(m_roleId, "part", "", "", "")
        Else
            colPPEditRight = Define.g_RightClass.GetRolePropRight(m_roleId, "part", objPropId, objPropOperate, objPropValue)
        End If

        '零部件属性修改权限

        For Each lvItem In Me.lvPEdit.Items
            ' Each item is cleared first, so ticks left over from the previously selected row do
            ' not carry over.
            lvItem.Checked = False
            strPropName = lvItem.Tag.ToString
            For iLoop = 1 To colPPEditRight.Count
                ' PropRight 0 marks lvPEdit items. The inner loop stops at the first right
                ' matching both the property and the type.
                If strPropName = CType(colPPEditRight(iLoop), PDMGlobal.RightsProp2).Prop And CType(colPPEditRight(iLoop), PDMGlobal.RightsProp2).PropRight = 0 Then

                    lvItem.Checked = True
                    Exit For
                End If
            Next iLoop
        Next
        '零部件属性修改后结果
        For Each lvItem In Me.lvPPEdit.Items
            lvItem.Checked = False
            strPropName = lvItem.Tag.ToString
            For iLoop = 1 To colPPEditRight.Count
                ' Same matching as above, but PropRight 1 is what ticks lvPPEdit items.
                If strPropName = CType(colPPEditRight(iLoop), PDMGlobal.RightsProp2).Prop And CType(colPPEditRight(iLoop), PDMGlobal.RightsProp2).PropRight = 1 Then

                    lvItem.Checked = True
                    Exit For
                End If
            Next iLoop
        Next
        '零部件属性不可见
        For Each lvItem In Me.lvFlowEdit.Items
            lvItem.Checked = False
            strPropName = lvItem.Tag.ToString
            For iLoop = 1 To colPPEditRight.Count
                ' PropRight 2 ticks lvFlowEdit items. One rights collection therefore serves all
                ' three lists, split only by PropRight.
                If strPropName = CType(colPPEditRight(iLoop), PDMGlobal.RightsProp2).Prop And CType(colPPEditRight(iLoop), PDMGlobal.RightsProp2).PropRight = 2 Then
                    lvItem.Checked = True
                    Exit For
                End If
            Next iLoop
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds lvFormAttr and lvFormFlow with the properties of the given document form. It then
    ''' ticks them from the role's own rights on that form: PropRight 0 in the attribute list and 2
    ''' in the flow list.
    ''' </summary>
    Private Sub FillDocFormPropRightlv(ByVal docObjId As String)
        Dim colDocFormProp As Collection
        Dim iLoop As Integer
        Dim iLoop2 As Integer
        Dim lvItem As ListViewItem
        Dim colFormProp As Collection
        Dim strPropName As String
        '设置零件类型
        Dim objValue(1) As String
        ' Each element is assigned to a two-element String array: index 0 is the property id, used
        ' as the Tag, and index 1 is the display text.
        colDocFormProp = Define.g_RightClass.GetDocFormProp(docObjId)

        Dim iLoop3 As Integer
        Dim iLoop4 As Integer
        Dim iLoop5 As Integer

        ' Both lists are emptied first, so a form without properties shows none of the previous
        ' form's items and ticks.
        Me.lvFormAttr.Items.Clear()
        Me.lvFormFlow.Items.Clear()
        If colDocFormProp.Count > 0 Then

            For iLoop = 1 To colDocFormProp.Count
                objValue = colDocFormProp(iLoop)
                ' Both lists receive the same items in the same order. They differ only in which
                ' right type ticks them.
                lvItem = Me.lvFormAttr.Items.Add(objValue(1))
                lvItem.Tag = objValue(0)
                lvItem = Me.lvFormFlow.Items.Add(objValue(1))
                lvItem.Tag = Trim(objValue(0))
            Next iLoop
            '更改后返回角色自己的权限，而不管继承
            colFormProp = Define.g_RightClass.GetRolePropRight(m_roleId, docObjId, "", "", "")
            For iLoop3 = 0 To Me.lvFormAttr.Items.Count - 1
                lvItem = Me.lvFormAttr.Items(iLoop3)
                strPropName = lvItem.Tag.ToString
                For iLoop4 = 1 To colFormProp.Count
                    ' The inner loop stops at the first matching right, so duplicate rights for
                    ' one property tick the item only once.
                    If strPropName = CType(colFormProp(iLoop4), PDMGlobal.RightsProp2).Prop And CType(colFormProp(iLoop4), PDMGlobal.RightsProp2).PropRight = 0 Then
                        lvItem.Checked = True
                        Exit For
                    End If
                Next
            Next iLoop3
            '文档属性权限
            For iLoop5 = 0 To Me.lvFormFlow.Items.Count - 1
                lvItem = Me.lvFormFlow.Items(iLoop5)
                strPropName = lvItem.Tag.ToString
                For iLoop2 = 1 To colFormProp.Count
                    If strPropName = CType(colFormProp(iLoop2), PDMGlobal.RightsProp2).Prop And CType(colFormProp(iLoop2), PDMGlobal.RightsProp2).PropRight = 2 Then '视图权限为2
                        lvItem.Checked = True
                        Exit For
                    End If
                Next
            Next iLoop5
        End If

    End Sub

    Private Sub lvDocForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDocForm.Click
        listViewClick(Me.lvDocForm, Me.lvDocFormRight, 2)
    End Sub

    ''' <summary>
    ''' Loads the form-property rights for the document form whose row was just selected. Its Text
    ''' is used as the form id, and nothing happens on deselection.
    ''' </summary>
    Private Sub lvDocForm_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvDocForm.ItemSelectionChanged
        Dim docnode As String
        If Me.lvDocForm.FocusedItem Is Nothing Then Return
        If e.IsSelected Then
            docnode = Me.lvDocForm.FocusedItem.Text
            FillDocFormPropRightlv(docnode)
        End If
    End Sub

    Private Sub OptionFormAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionFormAll.CheckedChanged
        If OptionFormAll.Checked Then
            OptionCheckedChanged(lvDocFormRight, True)
        End If

    End Sub

    Private Sub OptionFormDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionFormDel.CheckedChanged
        If OptionFormDel.Checked Then
            OptionCheckedChanged(lvDocFormRight, False)
        End If

    End Sub

    ''' <summary>
    ''' Closes the form without any saving step in this handler.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Paints in red any lvPChild cell whose text equals the localized "no" string, so denied
    ''' rights stand out. Other cells keep their default colour.
    ''' </summary>
    Private Sub lvPChild_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles lvPChild.CustomDrawNodeCell
        If e.CellText = ResourceComm.GetResourceInfo("M_no") Then
            e.Appearance.ForeColor = Color.Red
        End If
    End Sub
End Class

' Saves the document object rights chosen for a role and fills the lists of rights that can be
' granted for form documents and system documents. SaveDocPower adds the checked entries of
' lvDocRight into one bitmask. It then refreshes the yes/no columns of lvDocView through
' ChangeDocPower, writes the mask for each checked object through Define.g_RightClass, and logs
' it. The two fill methods share the form fields isRepower, objRight and m_roleId: with isRepower
' set they offer only the rights found in objRight, otherwise all seven rights. Each right item's
' Tag holds its bit value as a string.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports System.Data.OleDb
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors

'*****************************************************
'* 名称：系统管理器角色权限
'* 功能：系统管理器角色权限设置
'*****************************************************
Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "窗体事件"

#Region "1.对象处理"

#Region "2.文档管理"
#Region "模块描述:文档处理"
#Region "子模块描述：对象权限配置"

    '保存对象权限
    Private Function SaveDocPower() As Boolean
        ' Only read when CheckRolePower returns False, where it is shown in the warning text.
        Dim ownerId As String

        '如果没选择则退出
        If lvDocView.FocusedItem Is Nothing Then
            ' With no focused object nothing is checked, marked or written, and the caller gets
            ' False.
            Return False
        End If

        ' Each Tag is a distinct single bit, so adding them gives the same mask as Or; for example
        ' create (1), view (2) and download (256) checked gives 259.
        Dim rights As Integer = 0
        Dim i As Integer
        For i = 0 To lvDocRight.Items.Count - 1
            If lvDocRight.Items(i).Checked = True Then
                rights = rights + CInt(lvDocRight.Items(i).Tag)
            End If
        Next

        '如果没有对象权限则给出警告
        If rights = 0 Then
            ' With no right checked, every checked object is first passed to CheckRolePower with
            ' the zero mask. The first one that returns False shows a warning with ownerId and
            ' ends the save with False, before any column is marked or any right written.
            Dim lsv As ListViewItem
            For Each lsv In lvDocView.Items
                If lsv.Checked = True Then
                    If Define.g_RightClass.CheckRolePower(m_roleId, Trim(lsv.Text), Trim(lsv.SubItems(1).Text), rights, ownerId) = False Then
                        MsgBox(GetResourceInfo("C_user") + " [" + ownerId + "] " + GetResourceInfo("M_editobjclass") + Trim(lsv.SubItems(1).Text) + GetResourceInfo("M_someinstance"), MsgBoxStyle.Exclamation)
                        Return False
                    End If
                End If
            Next
        End If

        '更新文档权限
        ChangeDocPower(lvDocView, lvDocRight)

        '保存子对象权限
        Try
            ' ChangeDocPower has already run before this block, so the yes/no columns on screen
            ' are updated even when a write below throws.
            Dim lsv As ListViewItem
            For Each lsv In lvDocView.Items
                If lsv.Checked = True Then
                    ' All checked objects receive the same mask; the key passed is the untrimmed
                    ' Text, while CheckRolePower and the log use trimmed values.
                    Define.g_RightClass.UpdateRoleRight(m_roleId, lsv.Text, rights)
                    ' Log text is built from resource strings, the role name, the object class in
                    ' sub-item 1 and the name GetRightName gives for the mask.
                    Dim op As String = GetResourceInfo("M_assRole") + m_roleName + GetResourceInfo("C_for") + GetResourceInfo("M_picturetxt") + GetResourceInfo("M_class") + "[" + Trim(lsv.SubItems(1).Text) + "] " + Define.g_RightClass.GetRightName(rights) + GetResourceInfo("M_permission")
                    SaveToLog(Trim(lsv.Text), Trim(lsv.SubItems(1).Text), GetResourceInfo("t") + GetResourceInfo("M_class"), Define.g_PdmSystem.CurUser, op, True, "")
                End If
            Next
            ' Reached only after every checked object has been written and logged; an exception
            ' stops the loop at that object, shows its message and returns False, and objects
            ' written earlier stay written.
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks the right columns of the rows in the first list from the checked state of each item in
    ''' the second list: checked writes the yes text in black, unchecked the no text in red. Right j
    ''' goes to sub-item j+1 when the first list is lvPChild and to j+2 otherwise. SaveDocPower
    ''' passes lvDocView first and the rights list second.
    ''' </summary>
    Private Sub ChangeDocPower(ByRef lvDocRight As BRL.UserControl.CustomListView, ByRef lstView As ListView)
        Dim i As Integer
        ' For lvDocForm only the focused row is marked, so this branch needs a focused item;
        ' lvItem is used without a Nothing check.
        If lvDocRight Is lvDocForm Then
            Dim lvItem As ListViewItem = lvDocRight.FocusedItem
            For i = 0 To lstView.Items.Count - 1
                If lstView.Items(i).Checked = True Then
                    If lvDocRight Is lvPChild Then
                        lvItem.SubItems(i + 1).Text = GetResourceInfo("M_yes")
                        lvItem.SubItems(i + 1).ForeColor = Color.Black
                    Else
                        lvItem.SubItems(i + 2).Text = GetResourceInfo("M_yes")
                        lvItem.SubItems(i + 2).ForeColor = Color.Black
                    End If
                Else
                    If lvDocRight Is lvPChild Then
                        lvItem.SubItems(i + 1).Text = GetResourceInfo("M_no")
                        lvItem.SubItems(i + 1).ForeColor = Color.Red
                    Else
                        lvItem.SubItems(i + 2).Text = GetResourceInfo("M_no")
                        lvItem.SubItems(i + 2).ForeColor = Color.Red
                    End If
                End If
            Next
        Else
            ' Every checked row gets the same marks. For example, with three rights where only the
            ' second is checked, a row outside lvPChild gets sub-item 2 no in red, 3 yes in black
            ' and 4 no in red.
            Dim lvItem As ListViewItem
            Dim j As Integer
            For Each lvItem In lvDocRight.Items
                If lvItem.Checked = True Then
                    For j = 0 To lstView.Items.Count - 1
                        If lstView.Items(j).Checked = True Then
                            If lvDocRight Is lvPChild Then
                                lvItem.SubItems(j + 1).Text = GetResourceInfo("M_yes")
                                lvItem.SubItems(j + 1).ForeColor = Color.Black
                            Else
                                lvItem.SubItems(j + 2).Text = GetResourceInfo("M_yes")
                                lvItem.SubItems(j + 2).ForeColor = Color.Black
                            End If
                        Else
                            If lvDocRight Is lvPChild Then
                                lvItem.SubItems(j + 1).Text = GetResourceInfo("M_no")
                                lvItem.SubItems(j + 1).ForeColor = Color.Red
                            Else
                                lvItem.SubItems(j + 2).Text = GetResourceInfo("M_no")
                                lvItem.SubItems(j + 2).ForeColor = Color.Red
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub
#End Region

    '带出文档缺省权限
    Private Sub FillDocFormRight()
        ' Cleared first so a repeated call does not stack a second set of items.
        lvDocFormRight.Items.Clear()
        ' GetRepower is only called with isRepower set, here for the "formdoc" kind; the loop
        ' below reads objRight after it.
        If isRepower = True Then Define.g_RightClass.GetRepower(objRight, "formdoc", "", m_roleId)
        ' Records are read from index 1 up, so index 0 is never used. When UBound is 0 with
        ' isRepower set, neither branch runs and the list stays empty.
        If isRepower = True And UBound(objRight) <> 0 Then
            Dim i As Integer
            Dim lvItem As ListViewItem
            ' Rights are merged over all records. An item is added only when IfObjExist returns
            ' False for its bit, so a bit set in several records is checked against the list
            ' before each add.
            For i = 1 To UBound(objRight)
                If ((objRight(i).objrights And 1) = 1) Then
                    If IfObjExist(lvDocFormRight, 1) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_create"))
                        lvItem.Tag = CStr(1)
                    End If
                End If

                If ((objRight(i).objrights And 2) = 2) Then
                    If IfObjExist(lvDocFormRight, 2) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_view"))
                        lvItem.Tag = CStr(2)
                    End If
                End If

                If ((objRight(i).objrights And 8) = 8) Then
                    If IfObjExist(lvDocFormRight, 8) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_delete"))
                        lvItem.Tag = CStr(8)
                    End If
                End If

                If ((objRight(i).objrights And 32) = 32) Then
                    If IfObjExist(lvDocFormRight, 32) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_notice"))
                        lvItem.Tag = CStr(32)
                    End If
                End If

                If ((objRight(i).objrights And 64) = 64) Then
                    If IfObjExist(lvDocFormRight, 64) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_favorites"))
                        lvItem.Tag = CStr(64)
                    End If
                End If

                ' Direct check-in (2048) is tested before download (256), so the list order
                ' follows these blocks rather than bit value.
                If ((objRight(i).objrights And 2048) = 2048) Then
                    If IfObjExist(lvDocFormRight, 2048) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_derictcheckin"))
                        lvItem.Tag = CStr(2048)
                    End If
                End If

                If ((objRight(i).objrights And 256) = 256) Then
                    If IfObjExist(lvDocFormRight, 256) = False Then
                        lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_download"))
                        lvItem.Tag = CStr(256)
                    End If
                End If
            Next
        ElseIf isRepower = False Then
            ' Without isRepower every right is offered, in the same order and with the same Tag
            ' bits as the filtered branch.
            Dim lvItem As ListViewItem
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_create"))
            lvItem.Tag = CStr(1)
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_view"))
            lvItem.Tag = CStr(2)
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_delete"))
            lvItem.Tag = CStr(8)
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_notice"))
            lvItem.Tag = CStr(32)
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_favorites"))
            lvItem.Tag = CStr(64)
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_derictcheckin"))
            lvItem.Tag = CStr(2048)
            lvItem = lvDocFormRight.Items.Add(GetResourceInfo("C_download"))
            lvItem.Tag = CStr(256)
        End If
    End Sub

#End Region

#Region "系统文档管理"
#Region "模块描述:文档处理"
#Region "子模块描述：对象权限配置"

    '带出文档缺省权限
    Private Sub FillSystemDocRight()
        ' Follows the same steps as FillDocFormRight, but on lvChDocRight.
        lvChDocRight.Items.Clear()
        ' Same shared objRight field as FillDocFormRight, here requested for the "sysdoc" kind.
        If isRepower = True Then Define.g_RightClass.GetRepower(objRight, "sysdoc", "", m_roleId)
        ' As above, index 0 is skipped, and an UBound of 0 leaves the list empty when isRepower is
        ' set.
        If isRepower = True And UBound(objRight) <> 0 Then
            Dim i As Integer
            Dim lvItem As ListViewItem
            ' An item is added only when IfObjExist returns False for its bit, so the offered
            ' rights are the union of the bits in all records.
            For i = 1 To UBound(objRight)
                If ((objRight(i).objrights And 1) = 1) Then
                    If IfObjExist(lvChDocRight, 1) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_create"))
                        lvItem.Tag = CStr(1)
                    End If
                End If

                If ((objRight(i).objrights And 2) = 2) Then
                    If IfObjExist(lvChDocRight, 2) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_view"))
                        lvItem.Tag = CStr(2)
                    End If
                End If

                If ((objRight(i).objrights And 8) = 8) Then
                    If IfObjExist(lvChDocRight, 8) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_delete"))
                        lvItem.Tag = CStr(8)
                    End If
                End If

                If ((objRight(i).objrights And 32) = 32) Then
                    If IfObjExist(lvChDocRight, 32) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_notice"))
                        lvItem.Tag = CStr(32)
                    End If
                End If

                If ((objRight(i).objrights And 64) = 64) Then
                    If IfObjExist(lvChDocRight, 64) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_favorites"))
                        lvItem.Tag = CStr(64)
                    End If
                End If

                ' Checked before download, so direct check-in appears earlier in the list than
                ' download.
                If ((objRight(i).objrights And 2048) = 2048) Then
                    If IfObjExist(lvChDocRight, 2048) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_derictcheckin"))
                        lvItem.Tag = CStr(2048)
                    End If
                End If

                If ((objRight(i).objrights And 256) = 256) Then
                    If IfObjExist(lvChDocRight, 256) = False Then
                        lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_download"))
                        lvItem.Tag = CStr(256)
                    End If
                End If
            Next
        ElseIf isRepower = False Then
            ' Unfiltered case: all seven rights with the bits 1, 2, 8, 32, 64, 2048 and 256, in
            ' that order.
            Dim lvItem As ListViewItem
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_create"))
            lvItem.Tag = CStr(1)
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_view"))
            lvItem.Tag = CStr(2)
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_delete"))
            lvItem.Tag = CStr(8)
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_notice"))
            lvItem.Tag = CStr(32)
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_favorites"))
            lvItem.Tag = CStr(64)
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_derictcheckin"))
            lvItem.Tag = CStr(2048)
            lvItem = lvChDocRight.Items.Add(GetResourceInfo("C_download"))
            lvItem.Tag = CStr(256)
        End If
    End Sub

#End Region
#End Region
#End Region
#End Region
#End Region
#End Region

End Class

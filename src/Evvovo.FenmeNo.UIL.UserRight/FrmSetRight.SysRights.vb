' Builds and saves a role's rights over configuration objects and workflow templates. FillSysRight
' lists the grantable configuration rights as checkable items, InitSysRight fills a grid of "cfg"
' objects with yes/no cells, SaveSysPower writes the checked rights back, and FillTemplate sets
' five template checkboxes and two option buttons. The fields isRepower, objRight, m_roleId and
' power are shared by all of them. When isRepower is set, each method first reloads objRight
' through GetRepower and shows only the rights its entries carry. The bit values 1, 2, 4, 8, 16
' and 32 tie the list items, grid columns and stored role values together.
#Region " Imports  "

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource

#End Region

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "全局变量定义 "
#End Region

    ''' <summary>
    ''' Rebuilds lvSysRight from scratch, one checkable item per grantable right, with the item's
    ''' bit value as its Tag.
    ''' </summary>
    Private Sub FillSysRight()
        Dim i As Integer
        Dim lvItem As ListViewItem

        lvSysRight.Items.Clear()

        ' Reloads objRight with this role's "sys" entries so the branch below reads fresh data.
        If isRepower Then
            g_RightClass.GetRepower(objRight, "sys", "", m_roleId)
        End If

        ' And evaluates both sides, so objRight must already be an array even when isRepower is
        ' False. Entries are read from index 1, so an upper bound of 0 counts as having no
        ' entries.
        If isRepower And UBound(objRight) <> 0 Then
            For i = 1 To UBound(objRight)
                ' The granted bits are in effect OR'd across all entries, and IfObjExist keeps
                ' each bit to one item. For example, entries with objrights 5 and 4 yield the
                ' items for bits 1 and 4, each added once.
                If (objRight(i).objrights And 1) = 1 AndAlso Not Me.IfObjExist(lvSysRight, 1) Then
                    lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_configGroup"))
                    ' The Tag holds the bit as a string; SaveSysPower converts it back with CInt
                    ' and adds it up.
                    lvItem.Tag = CStr(1)
                End If

                If (objRight(i).objrights And 2) = 2 AndAlso Not Me.IfObjExist(lvSysRight, 2) Then
                    lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_configGroup"))
                    lvItem.Tag = CStr(2)
                End If

                If (objRight(i).objrights And 4) = 4 AndAlso Not Me.IfObjExist(lvSysRight, 4) Then
                    lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_confidim"))
                    lvItem.Tag = CStr(4)
                End If

                If (objRight(i).objrights And 16) = 16 AndAlso Not Me.IfObjExist(lvSysRight, 16) Then
                    lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_confidim"))
                    lvItem.Tag = CStr(16)
                End If

                If (objRight(i).objrights And 8) = 8 AndAlso Not Me.IfObjExist(lvSysRight, 8) Then
                    lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_confidim"))
                    lvItem.Tag = CStr(8)
                End If

                If (objRight(i).objrights And 32) = 32 AndAlso Not Me.IfObjExist(lvSysRight, 32) Then
                    lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_configGroup"))
                    lvItem.Tag = CStr(32)
                End If
            Next
        Else
            ' Without re-granting, all six rights are offered in the order 1, 2, 4, 16, 8, 32.
            ' When re-granting finds no entries, the list stays empty.
            If isRepower = False Then
                lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_configGroup"))
                lvItem.Tag = CStr(1)
                lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_configGroup"))
                lvItem.Tag = CStr(2)
                lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_confidim"))
                lvItem.Tag = CStr(4)
                lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_confidim"))
                lvItem.Tag = CStr(16)
                lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_confidim"))
                lvItem.Tag = CStr(8)
                lvItem = lvSysRight.Items.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_configGroup"))
                lvItem.Tag = CStr(32)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the lvSys columns, then adds one row per "cfg" object with a yes/no cell per right
    ''' column, taken from the role's "cfgvar" value.
    ''' </summary>
    Private Sub InitSysRight()
        Dim i, j As Integer
        Dim lvItem As ListViewItem

        Dim arrWords() As String
        Dim colUsers As New Collection

        Me.lvSys.Columns.Clear()

        ' Reloads objRight the same way as FillSysRight, so the columns follow the same bits as
        ' the lvSysRight items.
        If isRepower Then
            g_RightClass.GetRepower(objRight, "sys", "", m_roleId)
        End If

        If isRepower And UBound(objRight) <> 0 Then
            ' The first two columns get an empty Name. That is why the cell loop below starts at
            ' column index 2.
            Me.lvSys.Columns.Insert(0, "", ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            Me.lvSys.Columns.Insert(1, "", ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))

            For i = 1 To UBound(objRight)
                If (objRight(i).objrights And 1) = 1 AndAlso Not IfColObjExist(lvSys, "objcreate") Then
                    ' The column Name is "bit,word". The number before the comma is what the cell
                    ' loop splits out and tests against power, and the word is what IfColObjExist
                    ' checks so the column is added only once.
                    Me.lvSys.Columns.Add(CStr(1) & ",objcreate", ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_configGroup"), CInt(VB6.TwipsToPixelsX(1400)))
                End If

                If (objRight(i).objrights And 2) = 2 AndAlso Not IfColObjExist(lvSys, "objview") Then
                    Me.lvSys.Columns.Add(CStr(2) & ",objview", ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_configGroup"), CInt(VB6.TwipsToPixelsX(1400)))
                End If

                If (objRight(i).objrights And 4) = 4 AndAlso Not IfColObjExist(lvSys, "objchange") Then
                    Me.lvSys.Columns.Add(CStr(4) & ",objchange", ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_confidim"), CInt(VB6.TwipsToPixelsX(1000)))
                End If

                If (objRight(i).objrights And 16) = 16 AndAlso Not IfColObjExist(lvSys, "objcopy") Then
                    Me.lvSys.Columns.Add(CStr(16) & ",objcopy", ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_confidim"), CInt(VB6.TwipsToPixelsX(1000)))
                End If

                If (objRight(i).objrights And 8) = 8 AndAlso Not IfColObjExist(lvSys, "objdelete") Then
                    Me.lvSys.Columns.Add(CStr(8) & ",objdelete", ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_confidim"), CInt(VB6.TwipsToPixelsX(1000)))
                End If

                If (objRight(i).objrights And 32) = 32 AndAlso Not IfColObjExist(lvSys, "objbroadcast") Then
                    Me.lvSys.Columns.Add(CStr(32) & ",objbroadcast", ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_configGroup"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
            Next
        Else
            ' Without re-granting, the eight columns carry no Name. Their fixed order 1, 2, 4, 16,
            ' 8, 32 matches the hard-coded sub-item indices 2 to 7 filled further down.
            If isRepower = False Then
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_configGroup"), CInt(VB6.TwipsToPixelsX(1400)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_configGroup"), CInt(VB6.TwipsToPixelsX(1400)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("C_confidim"), CInt(VB6.TwipsToPixelsX(1000)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_confidim"), CInt(VB6.TwipsToPixelsX(1000)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_confidim"), CInt(VB6.TwipsToPixelsX(1000)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_configGroup"), CInt(VB6.TwipsToPixelsX(1000)))
            Else
                ' When re-granting finds no entries, only the type and name columns remain, and
                ' the rows get no right cells.
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
                Me.lvSys.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
            End If
        End If

        Me.lvSys.Items.Clear()

        ' ObjRightCol is a VB Collection, so items are indexed from 1 to Count.
        colUsers = g_RightClass.ObjRightCol

        For i = 1 To colUsers.Count
            With CType(colUsers.Item(i), RightsObj)
                ' Only objects whose class id starts with "cfg" get a row. The prefix is
                ' lower-cased first, so the test ignores case.
                If Trim(Microsoft.VisualBasic.Left(LCase(.ObjClassId), 3)) = "cfg" Then
                    lvItem = Me.lvSys.Items.Add(CType(colUsers.Item(i), RightsObj).ObjClassId)
                    ' Must be False for the per-cell ForeColor set below to show. Otherwise every
                    ' sub-item takes the row's style.
                    lvItem.UseItemStyleForSubItems = False
                    lvItem.SubItems.Add(CType(colUsers.Item(i), RightsObj).ObjClassName)

                    ' Read once per row but keyed only by role and "cfgvar", so every row shows
                    ' the same yes/no pattern.
                    power = g_RightClass.GetRoleRight(m_roleId, "cfgvar")

                    If power > 0 Then
                        If isRepower And UBound(objRight) <> 0 Then
                            For j = 2 To Me.lvSys.Columns.Count - 1
                                ' The column Name is split into the bit and its word. For example,
                                ' with power = 5, column "4,objchange" gives 5 And 4 = 4, so "yes"
                                ' in black; column "2,objview" gives 0, so "no" in red.
                                arrWords = Split(Trim(Me.lvSys.Columns(j).Name), ",")
                                ' CShort raises OverflowException if power or the parsed bit lies
                                ' outside the 16-bit range.
                                If (CShort(power) And CShort(arrWords(0))) = CShort(arrWords(0)) Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(j).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(j).ForeColor = System.Drawing.Color.Red
                                End If
                            Next
                        Else
                            If isRepower = False Then
                                ' Each test fills the next sub-item, so the bit order 1, 2, 4, 16,
                                ' 8, 32 must match the column order built above.
                                If (CShort(power) And 1) = 1 Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(2).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(2).ForeColor = System.Drawing.Color.Red
                                End If

                                If (CShort(power) And 2) = 2 Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(3).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(3).ForeColor = System.Drawing.Color.Red
                                End If

                                If (CShort(power) And 4) = 4 Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(4).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(4).ForeColor = System.Drawing.Color.Red
                                End If

                                If (CShort(power) And 16) = 16 Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(5).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(5).ForeColor = System.Drawing.Color.Red
                                End If

                                If (CShort(power) And 8) = 8 Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(6).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(6).ForeColor = System.Drawing.Color.Red
                                End If

                                If (CShort(power) And 32) = 32 Then
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    lvItem.SubItems(7).ForeColor = System.Drawing.Color.Black
                                Else
                                    lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    lvItem.SubItems(7).ForeColor = System.Drawing.Color.Red
                                End If
                            End If
                        End If
                    Else
                        'power不大于0的处理
                        For j = 2 To Me.lvSys.Columns.Count - 1
                            ' Adds one red "no" per right column so every row has as many cells as
                            ' the header. With only two columns the loop body never runs.
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(j).ForeColor = System.Drawing.Color.Red
                        Next
                    End If
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Saves the rights checked in lvSysRight as the role's "cfgvar" value. Returns True on success
    ''' and False on a caught error or when no grid row has focus.
    ''' </summary>
    Private Function SaveSysPower() As Boolean
        Dim lvItem As ListViewItem
        Dim i As Integer
        Dim iPower As Integer

        ' Exiting here leaves the function's default return value, False.
        If Me.lvSys.FocusedItem Is Nothing Then
            Exit Function
        End If

        ' The Tags are distinct powers of two, so their sum equals their bitwise OR. For example,
        ' checking the items tagged 1, 4 and 32 gives iPower = 37. iPower starts at 0.
        For i = 0 To Me.lvSysRight.Items.Count - 1
            If Me.lvSysRight.Items(i).Checked Then
                iPower = iPower + CInt(Me.lvSysRight.Items(i).Tag)
            End If
        Next

        ' Runs before the Try, so only failures in the update loop below become a False return
        ' with a message box.
        ChangeDocPower(Me.lvSys, Me.lvSysRight)

        Try
            For Each lvItem In Me.lvSys.Items
                If lvItem.Checked Then
                    ' The update is keyed by role and "cfgvar", not by row, so each checked row
                    ' writes the same iPower. With no checked rows nothing is written, yet the
                    ' function still returns True.
                    g_RightClass.UpdateRoleRight(m_roleId, "cfgvar", iPower)

                    ' One log entry is written per update, recorded under the current user.
                    SaveToLog("cfgvar", ResourceComm.GetResourceInfo("C_confidim"), ResourceComm.GetResourceInfo("C_sysClass"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setSCautho"), True, "")
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the five template checkboxes from the role's "wkfins" value, then derives the two
    ''' option buttons from how many boxes are checked.
    ''' </summary>
    Private Sub FillTemplate()
        Dim i As Integer

        If isRepower Then
            ' The allowed bits come from the "wkfmod" entries, while the checked state below comes
            ' from the "wkfins" value.
            g_RightClass.GetRepower(objRight, "wkfmod", "", m_roleId)
        End If

        power = g_RightClass.GetRoleRight(m_roleId, "wkfins")

        If power > 0 Then
            If isRepower And UBound(objRight) <> 0 Then
                ' Checkbox-to-bit mapping used throughout: Check1 = 1, Check2 = 4, Check3 = 8,
                ' Check4 = 16, Check5 = 2.
                SetTemplateCheckStatus("0", 0)

                For i = 1 To UBound(objRight)
                    If (objRight(i).objrights And 1) = 1 Then
                        ' Nothing in this loop hides a box once it is shown, so the visible boxes
                        ' end up as the union of bits over all entries.
                        Check1.Visible = True

                        If (CShort(power) And 1) = 1 Then
                            Check1.CheckState = CheckState.Checked
                        Else
                            Check1.CheckState = CheckState.Unchecked
                        End If
                    ElseIf Not Check1.Visible Then
                        Check1.Visible = False
                    End If
                    If (objRight(i).objrights And 4) = 4 Then
                        Check2.Visible = True

                        If (CShort(power) And 4) = 4 Then
                            Check2.CheckState = CheckState.Checked
                        Else
                            Check2.CheckState = CheckState.Unchecked
                        End If
                    ElseIf Not Check2.Visible Then
                        Check2.Visible = False
                    End If

                    If (objRight(i).objrights And 8) = 8 Then
                        Check3.Visible = True

                        If (CShort(power) And 8) = 8 Then
                            Check3.CheckState = CheckState.Checked
                        ElseIf Not Check3.Visible Then
                            Check3.CheckState = CheckState.Unchecked
                        End If
                    ElseIf Not Check3.Visible Then
                        Check3.Visible = False
                    End If
                    If (objRight(i).objrights And 16) = 16 Then
                        Check4.Visible = True

                        If (CShort(power) And 16) = 16 Then
                            Check4.CheckState = CheckState.Checked
                        Else
                            Check4.CheckState = CheckState.Unchecked
                        End If
                    ElseIf Not Check4.Visible Then
                        Check4.Visible = False
                    End If
                    If (objRight(i).objrights And 2) = 2 Then
                        Check5.Visible = True

                        If (CShort(power) And 2) = 2 Then
                            Check5.CheckState = CheckState.Checked
                        Else
                            Check5.CheckState = CheckState.Unchecked
                        End If
                    ElseIf Not Check5.Visible Then
                        Check5.Visible = False
                    End If
                Next
            Else
                ' Without re-granting, every box reflects its bit directly. For example, power = 5
                ' checks Check1 and Check2 and clears the other three.
                If isRepower = False Then
                    If (CShort(power) And 1) = 1 Then
                        Check1.CheckState = CheckState.Checked
                    Else
                        Check1.CheckState = CheckState.Unchecked
                    End If

                    If (CShort(power) And 4) = 4 Then
                        Check2.CheckState = CheckState.Checked
                    Else
                        Check2.CheckState = CheckState.Unchecked
                    End If

                    If (CShort(power) And 8) = 8 Then
                        Check3.CheckState = CheckState.Checked
                    Else
                        Check3.CheckState = CheckState.Unchecked
                    End If
                    If (CShort(power) And 16) = 16 Then
                        Check4.CheckState = CheckState.Checked
                    Else
                        Check4.CheckState = CheckState.Unchecked
                    End If
                    If (CShort(power) And 2) = 2 Then
                        Check5.CheckState = CheckState.Checked
                    Else
                        Check5.CheckState = CheckState.Unchecked
                    End If
                Else
                    ' When re-granting finds no entries, the boxes are left to
                    ' SetTemplateCheckStatus with "0".
                    SetTemplateCheckStatus("0", 0)
                End If
            End If
        Else
            ' With no stored rights, the boxes allowed by the entries are shown unchecked.
            If isRepower And UBound(objRight) <> 0 Then

                For i = 1 To UBound(objRight)
                    ' Called on every pass, before that entry's boxes are shown.
                    SetTemplateCheckStatus("0", 0)

                    If (objRight(i).objrights And 1) = 1 Then
                        Check1.Visible = True

                        Check1.CheckState = CheckState.Unchecked
                    ElseIf Not Check1.Visible Then
                        Check1.Visible = False
                    End If
                    If (objRight(i).objrights And 4) = 4 Then
                        Check2.Visible = True

                        Check2.CheckState = CheckState.Unchecked
                    ElseIf Not Check2.Visible Then
                        Check2.Visible = False
                    End If

                    If (objRight(i).objrights And 8) = 8 Then
                        Check3.Visible = True

                        Check3.CheckState = CheckState.Unchecked
                    ElseIf Not Check3.Visible Then
                        Check3.Visible = False
                    End If
                    If (objRight(i).objrights And 16) = 16 Then
                        Check4.Visible = True

                        Check4.CheckState = CheckState.Unchecked
                    ElseIf Not Check4.Visible Then
                        Check4.Visible = False
                    End If
                    If (objRight(i).objrights And 2) = 2 Then
                        Check5.Visible = True

                        Check5.CheckState = CheckState.Unchecked
                    ElseIf Not Check5.Visible Then
                        Check5.Visible = False
                    End If
                Next
            Else
                ' Reached when not re-granting, or when re-granting finds no entries.
                SetTemplateCheckStatus("1", 0)
            End If
        End If

        ' The test covers all five boxes, visible or not. All checked, for example power = 31
        ' (1+2+4+8+16), selects Optionwkfins; all unchecked selects OptionDelwkf; any mix, for
        ' example power = 5, clears both options.
        If Check1.CheckState = CheckState.Checked And Check2.CheckState = CheckState.Checked _
        And Check3.CheckState = CheckState.Checked And Check4.CheckState = CheckState.Checked _
        And Check5.CheckState = CheckState.Checked Then
            Me.Optionwkfins.Checked = True
            Me.OptionDelwkf.Checked = False
        ElseIf Check1.CheckState = CheckState.Unchecked And _
            Check2.CheckState = CheckState.Unchecked And Check3.CheckState = CheckState.Unchecked _
            And Check4.CheckState = CheckState.Unchecked And Check5.CheckState = CheckState.Unchecked Then
            Me.Optionwkfins.Checked = False
            Me.OptionDelwkf.Checked = True
        Else
            Me.Optionwkfins.Checked = False
            Me.OptionDelwkf.Checked = False
        End If

    End Sub

End Class

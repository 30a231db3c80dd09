' Builds the list of document rights shown on the rights-setting form. FillDocRight empties
' lvDocRight and then fills it in one of two ways. When isRepower is set, it fetches right records
' through g_RightClass.GetRepower and adds one item for each known bit flag found across those
' records. Otherwise it inserts a fixed set of ten rights. Each item takes its caption from
' ResourceComm.GetResourceInfo and carries its right's bit value, as a string, in Tag.
Imports DevExpress.XtraTreeList.Nodes
Imports Evvovo.Fenmeno.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.Common.Resource
Imports System.Windows
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define

Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.WorkFlow

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public WithEvents lvSysRight As System.Windows.Forms.ListView
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents OptionProduct As System.Windows.Forms.RadioButton
    Public WithEvents OptionDelprod As System.Windows.Forms.RadioButton
    Public WithEvents lvPChildRight As System.Windows.Forms.ListView
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents OptionDelAll As System.Windows.Forms.RadioButton
    Public WithEvents OptionDALL As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' FillDocRight fills this list, one item per document right, with Tag holding the bit value as
    ''' a string such as "32".
    ''' </summary>
    Public WithEvents lvDocRight As System.Windows.Forms.ListView
    Public WithEvents cklianD As System.Windows.Forms.CheckBox
    Public WithEvents lvDocView As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents OptionChall As System.Windows.Forms.RadioButton
    Public WithEvents OptionChdel As System.Windows.Forms.RadioButton
    Public WithEvents lvChDocRight As System.Windows.Forms.ListView
    Public WithEvents lvChangeDoc As Evvovo.FenmeNo.BRL.UserControl.CustomListView





    ''' <summary>
    ''' Clears the list first, so calling this again rebuilds it instead of adding duplicate rows;
    ''' the outcome depends only on isRepower and the contents of objRight.
    ''' </summary>
    Private Sub FillDocRight()
        lvDocRight.Items.Clear()

        ' Runs before objRight is read, passing the "doc" category, an empty string and m_roleId;
        ' without isRepower the array is not refreshed here.
        If isRepower = True Then g_RightClass.GetRepower(objRight, "doc", "", m_roleId)
        Dim i As Integer
        Dim lst As ListViewItem

        ' Records are read from index 1 upward, so slot 0 is never used. When isRepower is set but
        ' UBound is 0, control reaches the Else branch, which adds nothing in that case, and the
        ' list stays empty.
        If isRepower = True And UBound(objRight) <> 0 Then
            For i = 1 To UBound(objRight)
                ' Each bit is tested on its own. For objrights = 6 (2 Or 4), And 1 gives 0 and
                ' create is skipped, And 2 gives 2 and view is added, and And 4 gives 4 and
                ' checkout is added.
                If (objRight(i).objrights And 1) = 1 Then              ''Ôö¼Ó
                    ' IfObjExist is given the same value that becomes the new item's Tag, so one
                    ' right set in several records is checked against the list before another item
                    ' is added.
                    If IfObjExist(Me.lvDocRight, 1) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_create"))
                        lst.Tag = CStr(1)
                    End If
                End If


                If (objRight(i).objrights And 2) = 2 Then              ''²é¿´
                    If IfObjExist(Me.lvDocRight, 2) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_view"))
                        lst.Tag = CStr(2)
                    End If
                End If

                If (objRight(i).objrights And 4) = 4 Then              ''¶¨ÐÞ/Õ½³ö
                    If IfObjExist(Me.lvDocRight, 4) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_checkout"))
                        lst.Tag = CStr(4)
                    End If
                End If

                If (objRight(i).objrights And 8) = 8 Then              ''É¾³ý
                    If IfObjExist(Me.lvDocRight, 8) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_delete"))
                        lst.Tag = CStr(8)
                    End If
                End If

                ' Bit 32 is tested before 16, so the rows appear in the same order as in the fixed
                ' list below rather than in numeric order.
                If (objRight(i).objrights And 32) = 32 Then            ''¹éµµ
                    If IfObjExist(Me.lvDocRight, 32) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_notice"))
                        lst.Tag = CStr(32)
                    End If
                End If

                If (objRight(i).objrights And 16) = 16 Then            ''¿½±´
                    If IfObjExist(Me.lvDocRight, 16) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_copy"))
                        lst.Tag = CStr(16)
                    End If
                End If

                ' Values 128 and 1024 are never tested, so those bits in objrights produce no row.
                If (objRight(i).objrights And 256) = 256 Then            ''ÏÂÔØ
                    If IfObjExist(Me.lvDocRight, 256) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_download"))
                        lst.Tag = CStr(256)
                    End If
                End If

                If (objRight(i).objrights And 512) = 512 Then            ''×÷·Ï
                    If IfObjExist(Me.lvDocRight, 512) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_disuse"))
                        lst.Tag = CStr(512)
                    End If
                End If

                If (objRight(i).objrights And 2048) = 2048 Then            ''Ö±½Ó¶¨ÐÞ
                    If IfObjExist(Me.lvDocRight, 2048) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_derictcheckin"))
                        lst.Tag = CStr(2048)
                    End If
                End If

                ' Bit 64 is tested last, which places favorites at the end, matching index 9 of
                ' the fixed list.
                If (objRight(i).objrights And 64) = 64 Then            ''ÊÕ²Ø
                    If IfObjExist(Me.lvDocRight, 64) = False Then
                        lst = lvDocRight.Items.Add(ResourceComm.GetResourceInfo("C_favorites"))
                        lst.Tag = CStr(64)
                    End If
                End If
            Next
        Else
            ' Only the non-repower case fills the full set; every one of the ten rights is offered
            ' regardless of any role.
            If isRepower = False Then
                ' The list was just cleared, so inserting at indexes 0 through 9 in sequence gives
                ' the same order as appending.
                lst = lvDocRight.Items.Insert(0, ResourceComm.GetResourceInfo("C_create"))
                lst.Tag = CStr(1)

                lst = lvDocRight.Items.Insert(1, ResourceComm.GetResourceInfo("C_view"))
                lst.Tag = CStr(2)

                lst = lvDocRight.Items.Insert(2, ResourceComm.GetResourceInfo("C_checkout"))
                lst.Tag = CStr(4)

                lst = lvDocRight.Items.Insert(3, ResourceComm.GetResourceInfo("C_delete"))
                lst.Tag = CStr(8)

                lst = lvDocRight.Items.Insert(4, ResourceComm.GetResourceInfo("C_notice"))
                lst.Tag = CStr(32)

                lst = lvDocRight.Items.Insert(5, ResourceComm.GetResourceInfo("C_copy"))
                lst.Tag = CStr(16)

                lst = lvDocRight.Items.Insert(6, ResourceComm.GetResourceInfo("C_download"))
                lst.Tag = CStr(256)

                lst = lvDocRight.Items.Insert(7, ResourceComm.GetResourceInfo("C_disuse"))
                lst.Tag = CStr(512)

                lst = lvDocRight.Items.Insert(8, ResourceComm.GetResourceInfo("C_derictcheckin"))
                lst.Tag = CStr(2048)

                lst = lvDocRight.Items.Insert(9, ResourceComm.GetResourceInfo("C_favorites"))
                lst.Tag = CStr(64)


            End If
        End If
    End Sub

End Class

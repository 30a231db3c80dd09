' Builds the list of product-category permissions shown in lvPChildRight, and provides a helper
' that adds columns to a DevExpress TreeList. Each list item's text joins two resource strings, an
' action and an object. Its Tag holds that permission's bit value as a string, such as "16" for
' creating a product. When isRepower is set, the list is narrowed to the bits found in the
' objRight entries loaded by GetRepower for "prdcat" and m_roleId; otherwise every permission is
' listed. The configuration-status and order groups are added only when the HasConfigure and
' HasPhoto flags of g_FunctionConfig are on.
Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Rebuilds lvPChildRight from scratch on every call. Callers that read the choices back can
    ''' decode them by converting each item's Tag to an integer and testing it against a rights
    ''' mask. Both branches add items in the same ascending bit order, so the visible order does not
    ''' depend on the mode.
    ''' </summary>
    Private Sub FillProductChildRight()


        ' Clearing first keeps repeated calls from stacking duplicate rows, because the
        ' non-repower branch adds items with no existence check.
        Me.lvPChildRight.Items.Clear()

        ' objRight is reloaded for the "prdcat" category and m_roleId only in repower mode; the
        ' non-repower branch never reads objRight, so the call is skipped there.
        If isRepower Then
            Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_RightClass.GetRepower(objRight, "prdcat", "", m_roleId)
        End If

        Dim iLoop As Integer
        Dim lvItem As ListViewItem

        ' The loop starts at index 1, so index 0 of objRight is never read. If UBound is 0 in
        ' repower mode, neither this branch nor the ElseIf runs, and the list stays empty after
        ' the Clear above.
        If (isRepower) And (UBound(objRight) <> 0) Then
            ' Bits are tested on every entry. The result is the union of all entries' objrights,
            ' so a permission granted by any one entry appears once.
            For iLoop = 1 To UBound(objRight)
                ' Each test masks one bit. For example, objrights = 19 (16 + 2 + 1) passes the
                ' tests for 1, 2 and 16, producing create-subclass, view-subclass and
                ' create-product items and nothing else.
                If (objRight(iLoop).objrights And 1) = 1 Then
                    ' A row is added only when IfObjExist returns False for this bit value. This
                    ' is what stops a second entry that carries the same bit from adding the row
                    ' again.
                    If IfObjExist(Me.lvPChildRight, 1) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
                        lvItem.Tag = CStr(1)
                    End If
                End If

                If (objRight(iLoop).objrights And 2) = 2 Then
                    If IfObjExist(Me.lvPChildRight, 2) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
                        lvItem.Tag = CStr(2)
                    End If
                End If

                If (objRight(iLoop).objrights And 4) = 4 Then
                    If IfObjExist(Me.lvPChildRight, 4) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
                        lvItem.Tag = CStr(4)
                    End If
                End If

                If (objRight(iLoop).objrights And 8) = 8 Then
                    If IfObjExist(Me.lvPChildRight, 8) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
                        lvItem.Tag = CStr(8)
                    End If
                End If

                ' From 16 upward the rows refer to products. Note that tag 32 pairs the view
                ' action with the C_ProduStruc resource rather than M_product.
                If (objRight(iLoop).objrights And 16) = 16 Then
                    If IfObjExist(Me.lvPChildRight, 16) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"))
                        lvItem.Tag = CStr(16)
                    End If
                End If

                If (objRight(iLoop).objrights And 32) = 32 Then
                    If IfObjExist(Me.lvPChildRight, 32) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_ProduStruc"))
                        lvItem.Tag = CStr(32)
                    End If
                End If

                If (objRight(iLoop).objrights And 64) = 64 Then
                    If IfObjExist(Me.lvPChildRight, 64) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"))
                        lvItem.Tag = CStr(64)
                    End If
                End If

                ' The tags go straight from 64 to 256; bit 128 is not tested anywhere in this
                ' method, so it never yields a row.
                If (objRight(iLoop).objrights And 256) = 256 Then
                    If IfObjExist(Me.lvPChildRight, 256) = False Then
                        lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"))
                        lvItem.Tag = CStr(256)
                    End If
                End If


                ' While HasConfigure is off, bits 512 through 4096 are ignored even when set in
                ' objrights, so those rows cannot be offered.
                If Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_FunctionConfig.HasConfigure Then
                    If (objRight(iLoop).objrights And 512) = 512 Then
                        If IfObjExist(Me.lvPChildRight, 512) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                            lvItem.Tag = CStr(512)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 1024) = 1024 Then
                        If IfObjExist(Me.lvPChildRight, 1024) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                            lvItem.Tag = CStr(1024)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 2048) = 2048 Then
                        If IfObjExist(Me.lvPChildRight, 2048) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_copy") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                            lvItem.Tag = CStr(2048)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 4096) = 4096 Then
                        If IfObjExist(Me.lvPChildRight, 4096) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                            lvItem.Tag = CStr(4096)
                        End If
                    End If
                End If


                ' The order rows (bits 8192 through 262144) are gated by HasPhoto in the same way;
                ' with the flag off, these bits are skipped.
                If Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_FunctionConfig.HasPhoto Then
                    If (objRight(iLoop).objrights And 8192) = 8192 Then
                        If IfObjExist(Me.lvPChildRight, 8192) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                            lvItem.Tag = CStr(8192)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 16384) = 16384 Then
                        If IfObjExist(Me.lvPChildRight, 16384) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                            lvItem.Tag = CStr(16384)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 32768) = 32768 Then
                        If IfObjExist(Me.lvPChildRight, 32768) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                            lvItem.Tag = CStr(32768)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 65536) = 65536 Then
                        If IfObjExist(Me.lvPChildRight, 65536) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_copy") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                            lvItem.Tag = CStr(65536)
                        End If
                    End If

                    If (objRight(iLoop).objrights And 131072) = 131072 Then
                        If IfObjExist(Me.lvPChildRight, 131072) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                            lvItem.Tag = CStr(131072)
                        End If
                    End If

                    ' 262144 is the highest bit handled here and pairs the C_lockun action with
                    ' C_Orders.
                    If (objRight(iLoop).objrights And 262144) = 262144 Then
                        If IfObjExist(Me.lvPChildRight, 262144) = False Then
                            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_lockun") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                            lvItem.Tag = CStr(262144)
                        End If
                    End If
                End If
            Next
        ElseIf isRepower = False Then
            ' Without the repower restriction, every base row is added unconditionally with tags
            ' 1, 2, 4, 8, 16, 32, 64 and 256. No existence check is needed because the list was
            ' just cleared and each tag is added once.
            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
            lvItem.Tag = CStr(1)

            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
            lvItem.Tag = CStr(2)

            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
            lvItem.Tag = CStr(4)

            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_subClass"))
            lvItem.Tag = CStr(8)

            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"))
            lvItem.Tag = CStr(16)

            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_ProduStruc"))
            lvItem.Tag = CStr(32)

            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"))
            lvItem.Tag = CStr(64)


            lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"))
            lvItem.Tag = CStr(256)


            ' The same HasConfigure gate as the repower branch, so both modes agree on which
            ' configuration-status rows can exist.
            If Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_FunctionConfig.HasConfigure Then
                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                lvItem.Tag = CStr(512)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                lvItem.Tag = CStr(1024)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_copy") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                lvItem.Tag = CStr(2048)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_configstatus"))
                lvItem.Tag = CStr(4096)
            End If

            ' The order rows follow the HasPhoto gate. With both flags on, the full list holds 18
            ' rows: 8 base, 4 configuration and 6 order.
            If Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_FunctionConfig.HasPhoto Then
                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_create") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                lvItem.Tag = CStr(8192)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_view") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                lvItem.Tag = CStr(16384)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_update") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                lvItem.Tag = CStr(32768)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_copy") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                lvItem.Tag = CStr(65536)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                lvItem.Tag = CStr(131072)

                lvItem = Me.lvPChildRight.Items.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_lockun") & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Orders"))
                lvItem.Tag = CStr(262144)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one bound column to treeList and applies its movability, width, name and display
    ''' position in a single call. filedName is the data field the column binds to, while columnName
    ''' only sets the column's Name, and no caption is set here.
    ''' </summary>
    Private Sub TreeListAddColumn(ByVal treeList As DevExpress.XtraTreeList.TreeList, ByVal filedName As String, ByVal columnName As String, ByVal width As Integer, ByVal allowMove As Boolean, ByVal visibleIndex As Integer)
        Dim column As DevExpress.XtraTreeList.Columns.TreeListColumn
        ' AddField creates the column already attached to treeList.Columns, so the property
        ' settings below apply to a column that is already part of the list.
        column = treeList.Columns.AddField(filedName)
        column.OptionsColumn.AllowMove = allowMove
        column.Width = width
        column.Name = columnName
        ' Setting VisibleIndex last places the column at the given position among the visible
        ' columns after its other options are in place.
        column.VisibleIndex = visibleIndex
    End Sub

End Class

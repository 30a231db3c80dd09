' Builds the document-permission grid of the rights form. It sets up the columns of lvDocView,
' then lists leaf document types with a Yes or No cell for each permission bit held by the role in
' m_roleId. When isRepower is set, the permission columns come from the entries GetRepower places
' in objRight, and each column's Name holds its bit value before a comma; only types matching one
' of those entries are listed. Otherwise a fixed set of ten permission columns is used and every
' type that passes the filter is listed. Cells are derived from the bit mask GetRoleRight returns
' per type, so the order of columns after the first two must match the order in which sub-items
' are appended. InitDocRight works through the form's shared fields isRepower, m_roleId, objRight,
' docCollection and power, and assigns docCollection and power again on each call.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "成员变量"
#End Region

#Region "Windows 窗体设计器生成的代码"
#End Region

#Region "私有方法"

    '初始化文档权限信息
    Private Sub InitDocRight()
        ' Headers are rebuilt from scratch on every call, so repeated calls do not stack columns;
        ' rows are cleared separately once the headers are in place.
        lvDocView.Columns.Clear()
        ' In repower mode the available rights come from GetRepower for the "doc" category and
        ' this role. Entry 0 of objRight is never read below: every loop starts at 1, so
        ' UBound(objRight) = 0 means there are no entries.
        If isRepower Then
            g_RightClass.GetRepower(objRight, "doc", "", m_roleId)
        Else
            ' Outside repower mode objRight is reset to a single slot, which makes
            ' UBound(objRight) 0.
            ReDim objRight(0)
        End If
        Dim objNewLi As System.Windows.Forms.ListViewItem
        Dim i As Integer, j As Integer
        Dim arrSplit() As String '当有repower的时候，存放集合份额。
        Dim lngI As Integer
        ' Repower with at least one entry: start with the type and name columns, then add one
        ' column for each right bit found in any entry.
        If isRepower And UBound(objRight) <> 0 Then
            ' Widths are given in twips and converted to pixels for the current horizontal
            ' resolution; 1440 twips make an inch, so 1600 is about 107 pixels at 96 DPI.
            lvDocView.Columns.Insert(0, "", ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvDocView.Columns.Insert(1, "", ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
            For i = 1 To UBound(objRight)
                ' Each column key is "<bit>,<tag>", and the fill loops below split out the bit
                ' before the comma to test it against the role mask, so any new right must use the
                ' same key form. A bit's column is added only when IfColObjExist reports no column
                ' for its tag. Columns appear in the order bits are first met: entries in index
                ' order, and within an entry in the fixed order 1, 2, 4, 8, 32, 16, 256, 512,
                ' 2048, 64. Example: entry 1 with objrights 10 (2+8) and entry 2 with 3 (1+2) give
                ' view, delete, create.
                If ((objRight(i).objrights And 1) = 1) AndAlso Not IfColObjExist(lvDocView, "objcreate") Then
                    lvDocView.Columns.Add(CStr(1) & ",objcreate", ResourceComm.GetResourceInfo("C_create"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 2) = 2) AndAlso Not IfColObjExist(lvDocView, "objview") Then
                    lvDocView.Columns.Add(CStr(2) & ",objview", ResourceComm.GetResourceInfo("C_view"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 4) = 4) AndAlso Not IfColObjExist(lvDocView, "objchange") Then
                    lvDocView.Columns.Add(CStr(4) & ",objchange", ResourceComm.GetResourceInfo("C_checkout"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 8) = 8) AndAlso Not IfColObjExist(lvDocView, "objdelete") Then
                    lvDocView.Columns.Add(CStr(8) & ",objdelete", ResourceComm.GetResourceInfo("C_delete"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 32) = 32) AndAlso Not IfColObjExist(lvDocView, "objbroadcast") Then
                    lvDocView.Columns.Add(CStr(32) & ",objbroadcast", ResourceComm.GetResourceInfo("C_notice"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 16) = 16) AndAlso Not IfColObjExist(lvDocView, "objcopy") Then
                    lvDocView.Columns.Add(CStr(16) & ",objcopy", ResourceComm.GetResourceInfo("C_copy"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 256) = 256) AndAlso Not IfColObjExist(lvDocView, "objdownload") Then
                    lvDocView.Columns.Add(CStr(256) & ",objdownload", ResourceComm.GetResourceInfo("C_download"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If ((objRight(i).objrights And 512) = 512) AndAlso Not IfColObjExist(lvDocView, "objdisuse") Then
                    lvDocView.Columns.Add(CStr(512) & ",objdisuse ", ResourceComm.GetResourceInfo("C_disuse"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 2048) = 2048 AndAlso Not IfColObjExist(lvDocView, "objnowkf") Then
                    lvDocView.Columns.Add(CStr(2048) & ",objnowkf ", ResourceComm.GetResourceInfo("C_derictcheckin"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 64) = 64 AndAlso Not IfColObjExist(lvDocView, "objwebaccess") Then
                    lvDocView.Columns.Add(CStr(64) & ",objwebaccess ", ResourceComm.GetResourceInfo("C_favorites"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
            Next
        ElseIf Not isRepower Then
            ' Without repower every right has a fixed column. Indexes 2 to 11 hold the C_create
            ' through C_favorites labels, matching bits 1, 2, 4, 8, 32, 16, 256, 512, 2048 and 64
            ' as tested by the fill code below. These headers have empty keys, so the comma-split
            ' fill loop cannot be used for them.
            lvDocView.Columns.Insert(0, "", ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvDocView.Columns.Insert(1, "", ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
            lvDocView.Columns.Insert(2, "", ResourceComm.GetResourceInfo("C_create"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(3, "", ResourceComm.GetResourceInfo("C_view"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(4, "", ResourceComm.GetResourceInfo("C_checkout"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(5, "", ResourceComm.GetResourceInfo("C_delete"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(6, "", ResourceComm.GetResourceInfo("C_notice"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(7, "", ResourceComm.GetResourceInfo("C_copy"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(8, "", ResourceComm.GetResourceInfo("C_download"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(9, "", ResourceComm.GetResourceInfo("C_disuse"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(10, "", ResourceComm.GetResourceInfo("C_derictcheckin"), CInt(VB6.TwipsToPixelsX(1000)))
            lvDocView.Columns.Insert(11, "", ResourceComm.GetResourceInfo("C_favorites"), CInt(VB6.TwipsToPixelsX(1000)))
        Else
            ' Repower with no entries leaves only the type and name columns, so listed rows get no
            ' permission cells.
            lvDocView.Columns.Insert(0, "", ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvDocView.Columns.Insert(1, "", ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
        End If
        ' Rows are cleared only after the headers are set, just before the refill.
        lvDocView.Items.Clear()

        docCollection = New Collection
        ' GetLeafDocType supplies the rows. Each item is a String array read as (0) type
        ' identifier, (1) display name and (2) numeric flags. Only the Collection it returns is
        ' kept.
        docCollection = g_DocType.GetLeafDocType()

        ' Collection items are 1-based, hence 1 To Count.
        For i = 1 To docCollection.Count
            ' A type is skipped when its flags have bit 4 or bit 64 set, or when its identifier
            ' begins with "view" in any letter case. Example: flags "68" (64+4) are skipped by the
            ' bit test; flags "3" with identifier "ViewPlan" are skipped by the prefix test.
            If (CLng(CType(docCollection.Item(i), String())(2)) And 4) = 4 Or Strings.Left(LCase(CType(docCollection.Item(i), String())(0)), 4) = "view" Or (CLng(CType(docCollection.Item(i), String())(2)) And 64) = 64 Then
                Continue For
            End If
            ' In repower mode with entries, a type is listed only when it matches an entry with
            ' nonzero rights. A type matching several such entries is added once per match.
            If isRepower And UBound(objRight) <> 0 Then
                For j = 1 To UBound(objRight)
                    ' The match drops the first three characters of the trimmed clsid and compares
                    ' the rest with the type identifier. Example: clsid " abcDoc1 " trims to
                    ' "abcDoc1" (7 characters) and compares as "Doc1".
                    If CType(docCollection.Item(i), String())(0) = Strings.Right(Trim(objRight(j).clsid), Len(Trim(objRight(j).clsid)) - 3) And Not CShort(objRight(j).objrights) = 0 Then
                        ' The row text is the type identifier, and the display name becomes
                        ' sub-item 1.
                        objNewLi = lvDocView.Items.Add(CType(docCollection.Item(i), String())(0))
                        objNewLi.SubItems.Add(CType(docCollection.Item(i), String())(1))
                        ' Turning off UseItemStyleForSubItems lets each cell keep the black or red
                        ' ForeColor set below instead of the row's style.
                        objNewLi.UseItemStyleForSubItems = False
                        ' GetRoleRight returns the role's bit mask for this type. A value of zero
                        ' or less counts as no rights, and every permission cell becomes No.
                        power = g_RightClass.GetRoleRight(m_roleId, CType(docCollection.Item(i), String())(0))
                        If power > 0 Then
                            If isRepower And UBound(objRight) <> 0 Then
                                ' Sub-item 0 is the row text and sub-item 1 the name, so
                                ' permission cells start at index 2, the same index as their
                                ' column. Each pass appends exactly one cell, which keeps
                                ' SubItems.Item(lngI) pointing at the cell just added.
                                For lngI = 2 To lvDocView.Columns.Count - 1
                                    ' The bit is the part of the column key before the comma.
                                    ' Example: power 6 against key "4,objchange" gives 6 And 4 =
                                    ' 4, so Yes in black; against "8,objdelete" it gives 0, so No
                                    ' in red.
                                    arrSplit = Split((lvDocView.Columns.Item(lngI).Name), ",")
                                    If (CShort(power) And CShort(arrSplit(0))) = CShort(arrSplit(0)) Then
                                        objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                        objNewLi.SubItems.Item(lngI).ForeColor = System.Drawing.Color.Black
                                    Else
                                        objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                        objNewLi.SubItems.Item(lngI).ForeColor = System.Drawing.Color.Red
                                    End If
                                Next lngI
                            Else
                                If (CShort(power) And 1) = 1 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(2).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(2).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 2) = 2 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(3).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(3).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 4) = 4 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(4).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(4).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 8) = 8 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(5).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(5).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 32) = 32 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(6).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(6).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 16) = 16 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(7).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(7).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 256) = 256 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(8).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(8).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 512) = 512 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(9).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(9).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 2048) = 2048 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(10).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(10).ForeColor = System.Drawing.Color.Red
                                End If
                                If (CShort(power) And 64) = 64 Then
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                    objNewLi.SubItems.Item(11).ForeColor = System.Drawing.Color.Black
                                Else
                                    objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                    objNewLi.SubItems.Item(11).ForeColor = System.Drawing.Color.Red
                                End If
                            End If
                        Else
                            ' With no rights for the type, one red No is appended for each
                            ' permission column so that every column still gets a cell.
                            For lngI = 2 To lvDocView.Columns.Count - 1
                                objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                objNewLi.SubItems.Item(lngI).ForeColor = System.Drawing.Color.Red
                            Next lngI
                        End If
                    End If
                Next
            Else
                ' This branch covers non-repower mode and repower with no entries; every type left
                ' after the filter gets a row.
                objNewLi = lvDocView.Items.Add(CType(docCollection.Item(i), String())(0))
                objNewLi.SubItems.Add(CType(docCollection.Item(i), String())(1))
                objNewLi.UseItemStyleForSubItems = False
                ' The mask is fetched per type and stored in the shared power field, replacing the
                ' previous row's value.
                power = g_RightClass.GetRoleRight(m_roleId, CType(docCollection.Item(i), String())(0))
                If power > 0 Then
                    If isRepower And UBound(objRight) <> 0 Then
                        For lngI = 2 To lvDocView.Columns.Count - 1
                            arrSplit = Split((lvDocView.Columns.Item(lngI).Name), ",")
                            If (CShort(power) And CShort(arrSplit(0))) = CShort(arrSplit(0)) Then
                                objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                objNewLi.SubItems.Item(lngI).ForeColor = System.Drawing.Color.Black
                            Else
                                objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                objNewLi.SubItems.Item(lngI).ForeColor = System.Drawing.Color.Red
                            End If
                        Next lngI
                    ElseIf Not isRepower Then
                        ' Non-repower: the ten fixed columns are filled in the same bit order as
                        ' their headers (1, 2, 4, 8, 32, 16, 256, 512, 2048, 64). Each test
                        ' appends one cell, so the indexes 2 to 11 coloured here are always the
                        ' cells just added. Reordering a test without reordering the headers would
                        ' put values under the wrong labels. Example: power 258 (256+2) gives Yes
                        ' under view and download only.
                        If (CShort(power) And 1) = 1 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(2).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(2).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 2) = 2 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(3).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(3).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 4) = 4 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(4).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(4).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 8) = 8 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(5).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(5).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 32) = 32 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(6).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(6).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 16) = 16 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(7).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(7).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 256) = 256 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(8).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(8).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 512) = 512 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(9).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(9).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 2048) = 2048 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(10).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(10).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 64) = 64 Then
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            objNewLi.SubItems.Item(11).ForeColor = System.Drawing.Color.Black
                        Else
                            objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            objNewLi.SubItems.Item(11).ForeColor = System.Drawing.Color.Red
                        End If
                    End If
                Else
                    ' With a mask of zero or less, every column from index 2 gets a red No. When
                    ' only the two base columns exist, the range 2 To 1 is empty and the loop does
                    ' not run.
                    For lngI = 2 To lvDocView.Columns.Count - 1
                        objNewLi.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        objNewLi.SubItems.Item(lngI).ForeColor = System.Drawing.Color.Red
                    Next lngI
                End If
            End If
        Next i
    End Sub

#End Region

End Class

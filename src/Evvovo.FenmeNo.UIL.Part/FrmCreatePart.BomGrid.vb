' Fills a part-creation form from a drawing's title text and bill-of-materials text, and lets the
' user edit the BOM grid in place. GetInfo splits the title into key/value pairs, checks the part
' id and part type, copies matching attributes into fgdDocuExtraType, then loads the BOM rows into
' fgdDocContents by matching property names to column names through PdmDictCheck. GetInfo also
' records the positions of the type, class, id, name and other columns in the int...Pos fields,
' and the row handlers use intClassPos to fill the default class. Clicking a cell lays either the
' combo cbIn or the text box tbIn over that cell and stores the cell in oldRowForCon/oldColForCon.
' Each editor's Leave handler later writes back to that stored cell, so the click must set those
' fields before the editor loses focus.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal

Imports Evvovo.FenmeNo.Common.Function.CommFun_String
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class FrmCreatePart
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private d() As Integer

#Region "Windows Form Designer generated code "
#End Region

#Region " GetInfo 获取用户填写信息 "

    ''' <summary>
    ''' arrTitle holds keys at odd indices and their values at the next index, so each loop below
    ''' walks it in steps of 2. Every early exit restores the default cursor first, because the wait
    ''' cursor is set at the start.
    ''' </summary>
    Private Sub GetInfo(ByVal docTypeID As String, _
                ByVal strTitle As String, ByVal strBom As String)

        Dim colTemp As Collection
        Dim i, j, iCol As Integer
        Dim arrTitle() As String
        Dim iNoRow As Integer
        Dim arrReplaeTitle() As String
        Dim iIdTitle As Integer

        ' g_PartTypeProcess is created on demand because GetPartType is needed below for the
        ' part-type check and the BOM type column.
        If g_PartTypeProcess Is Nothing Then
            InitPartType()
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim iNoTitleRow As Integer

        colTemp = New Collection
        colTemp.Clear()

        Call TitleGet(strTitle, arrTitle, iNoTitleRow)
        ' When DealwithMultiTitleDWG returns True, its replacement array and pair count are used
        ' instead of the array TitleGet produced.
        If DealwithMultiTitleDWG(arrTitle, iNoTitleRow, arrReplaeTitle, iIdTitle) Then
            arrTitle = arrReplaeTitle
            iNoTitleRow = iIdTitle
        End If

        For i = 1 To iNoTitleRow Step 2
            If PdmDictCheck(arrTitle(i), "id", docTypeID, 3, arrPDMDict) = True Then
                ' A new part takes its id from the title. For an existing part, a different id in
                ' the title aborts the import before anything is written.
                If bNew = True Then
                    txtPartId.Text = arrTitle(i + 1)
                ElseIf txtPartId.Text <> arrTitle(i + 1) Then
                    MsgBox(GetResourceInfoReplace("M_ErrThisFileNotCurrPartInfor"), MsgBoxStyle.Information)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If

            If PdmDictCheck(arrTitle(i), "name", docTypeID, 3, arrPDMDict) = True Then
                tbDocuName.Text = arrTitle(i + 1)
            End If
        Next i

        '从系统中重新获取正确的零件类型
        Dim systemPartType As String = g_PartTypeProcess.GetPartType(txtPartId.Text, "", False)
        ' The type the system reports for the id must equal the type chosen in cboType. On a
        ' mismatch the id box is cleared and nothing further is imported.
        If cboType.Text <> systemPartType Then
            MsgBox(GetResourceInfoReplace("M_ExtPartClassifyIs") & "【" & systemPartType & "】" & GetResourceInfo("M_NotConCurrSetCate"), MsgBoxStyle.Information)
            txtPartId.Text = ""
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub

        End If

        pgbImport.Value = pgbImport.Minimum
        pgbImport.Visible = True
        ' Each attribute j in colAttr receives the value of the first title key that matches its
        ' name, written to row j, column 1. Exit For means later duplicate keys are ignored.
        ' Progress is 100*j/count, so j=3 of 12 gives 25.
        For j = 1 To colAttr.Count
            For i = 1 To iNoTitleRow Step 2
                If PdmDictCheck(arrTitle(i), DirectCast(colAttr.Item(j), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Name, docTypeID, 3, arrPDMDict) = True Then
                    fgdDocuExtraType.Row = j
                    fgdDocuExtraType.Col = 1
                    fgdDocuExtraType.Text = arrTitle(i + 1)
                    Exit For
                End If

                If colAttr.Count > 0 Then pgbImport.Value = CInt((100 * j) / colAttr.Count)
            Next i
        Next j
        pgbImport.Visible = False

        '取bom信息
        Call BomGet(strBom, colTemp)

        ' An empty BOM leaves only the header row and marks the grid as user-defined, without BOM
        ' data.
        If colTemp.Count = 0 Then
            fgdDocContents.Rows = 1
            bUserDefine = True
            bHasBom = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' Replacing the BOM of an existing part needs edit rights on the current view when views
        ' are enabled, and then a Yes answer. Declining keeps the grid contents and marks it
        ' user-defined.
        If colTemp.Count > 0 And bNew = False Then
            If g_FunctionConfig.HasView = True Then
                If g_RightClass.IfHasObjRight("view" & g_View.CurViewName, CStr(g_View.CurViewValue), 4, "1") = False Then
                    MsgBox(GetResourceInfo("M_DontHaveIn") & Trim(g_View.CurViewName) & GetResourceInfoReplace("M_EditProStruAuthoNotUpd"), MsgBoxStyle.Information)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If

            If MsgBox(GetResourceInfo("M_FindDetInforOriInforBeDel"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                bUserDefine = True
                bHasBom = False
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If
        End If

        bUserDefine = False
        bHasBom = True
        If stbDocInfo.TabPages.Contains(TabPage2) = False Then stbDocInfo.TabPages.Add(TabPage2)

        ' The grid is reduced to its header row before the BOM rows are filled.
        fgdDocContents.Rows = 1
        ' Row 0 is the header, so 3 BOM rows give Rows = 4.
        fgdDocContents.Rows = colTemp.Count + 1
        If fgdDocContents.Rows <= 1 Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        iNoRow = 0
        If colTemp.Count > 0 Then
            stbDocInfo.SelectedIndex = 1
            pgbImport.Value = pgbImport.Minimum
            pgbImport.Visible = True
            ' Column 0 gets the running row number. Each property of BOM row i goes to the first
            ' column whose header name matches it under dictionary category 2.
            For i = 1 To colTemp.Count
                fgdDocContents.Col = 0
                fgdDocContents.Row = i
                fgdDocContents.Text = CStr(i)

                For j = 1 To DirectCast(colTemp.Item(i), ColProperties).Count
                    For iCol = 1 To fgdDocContents.Cols - 1
                        fgdDocContents.Col = iCol
                        fgdDocContents.Row = 0
                        If PdmDictCheck(DirectCast(colTemp.Item(i), ColProperties).Item(j).Name, colName(iCol, 0), docTypeID, 2, arrPDMDict) = True Then
                            ' The row is moved to i only after a match, so the value lands in cell
                            ' (i, iCol).
                            fgdDocContents.Row = i
                            fgdDocContents.Text = CStr(DirectCast(colTemp.Item(i), ColProperties).Item(j).Value)
                            Exit For
                        End If
                    Next iCol
                Next j
                pgbImport.Value = CInt((100 * i) / colTemp.Count)
            Next i
            pgbImport.Value = pgbImport.Maximum
            pgbImport.Visible = False

            'id,num   类型字段不显示
            For j = 1 To fgdDocContents.Cols - 1
                fgdDocContents.Col = j
                If colName(j, 0) = "id" Or colName(j, 0) = "type" Then
                    For i = 1 To fgdDocContents.Rows - 1
                        fgdDocContents.Row = i
                        fgdDocContents.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(218, 226, 237))
                    Next i
                End If
            Next j
        End If

        Dim flag As Boolean
        flag = True

        ' For each row, the type column is filled from the part type of the text in column 1, when
        ' that text is non-empty. The class column gets the general-part text, and the position
        ' fields are set from colName for use by the other handlers.
        For i = 1 To fgdDocContents.Rows - 1
            fgdDocContents.Row = i
            For j = 1 To fgdDocContents.Cols - 1
                fgdDocContents.Col = j
                If colName(j, 0) = "type" Then
                    If Len(fgdDocContents.get_TextMatrix(i, 1)) > 0 Then _
                        fgdDocContents.Text = g_PartTypeProcess.GetPartType(fgdDocContents.get_TextMatrix(i, 1), "", False)
                    intTypePos = j
                ElseIf colName(j, 0) = "class" Then
                    fgdDocContents.Text = GetResourceInfoReplace("M_GeneralPart")
                    intClassPos = j
                ElseIf LCase(colName(j, 0)) = "id" Then
                    intIdPos = j
                ElseIf LCase(colName(j, 0)) = "name" Then
                    intNamePos = j
                ElseIf LCase(colName(j, 0)) = "material" Then
                    intMaterial = j
                ElseIf LCase(colName(j, 0)) = "number" Then
                    intNumPos = j
                ElseIf LCase(colName(j, 0)) = "remark" Then
                    intRemarkPos = j
                ElseIf LCase(colName(j, 0)) = "version" Then
                    intVerPos = j
                ElseIf LCase(colName(j, 0)) = "type" Then

                End If
            Next j

            If flag = True Then
                ' An id starting with "gb" in any case has the row's name and material appended.
                ' For example, "GB123" with name "Bolt" and material "Steel" becomes
                ' "GB123BoltSteel". FaIndex turns (row, column) into the TextArray index.
                If LCase(Strings.Left(fgdDocContents.get_TextArray(FaIndex(i, intIdPos)), 2)) = "gb" Then
                    fgdDocContents.set_TextArray(FaIndex(i, intIdPos), fgdDocContents.get_TextArray(FaIndex(i, intIdPos)) & fgdDocContents.get_TextArray(FaIndex(i, intNamePos)) & fgdDocContents.get_TextArray(FaIndex(i, intMaterial)))
                End If
            End If

        Next i
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region
    ''' <summary>
    ''' Appends one row, numbers it with its row index, and fills the class column with the default
    ''' text. The sub-part button is hidden because it was placed beside an earlier cell.
    ''' </summary>
    Private Sub cmdAddItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddItem.Click
        Dim j As Integer

        fgdDocContents.Rows = fgdDocContents.Rows + 1

        fgdDocContents.Col = 0
        fgdDocContents.Row = fgdDocContents.Rows - 1

        fgdDocContents.Text = CStr(fgdDocContents.Rows - 1)
        fgdDocContents.Refresh()
        For j = 2 To fgdDocContents.Cols - 1
            fgdDocContents.Col = j
            If j = intClassPos Then '零件默认为:一般零件......O
                fgdDocContents.Text = GetResourceInfoReplace("M_GeneralPart")
            End If
        Next j
        cmdSubPartIDCode.Visible = False
    End Sub

    Private Sub cmdDeleteItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteItem.Click
        Dim i As Integer

        cmdSubPartIDCode.Visible = False
        ' When only one data row remains, the grid is shrunk to the header row by resizing instead
        ' of by RemoveItem.
        If fgdDocContents.Rows = 2 Then
            fgdDocContents.Rows = 1
            Exit Sub
        End If

        ' If RemoveItem raises an error, a message is shown instead. Otherwise the remaining rows
        ' are renumbered from 1 so the numbers stay contiguous.
        On Error GoTo NoDel

        fgdDocContents.RemoveItem(fgdDocContents.Row)

        For i = 1 To fgdDocContents.Rows - 1
            fgdDocContents.Col = 0
            fgdDocContents.Row = i
            fgdDocContents.Text = CStr(i)
        Next i
Go_End:
        Exit Sub
NoDel:
        MsgBox(GetResourceInfo("M_NoDelLine"), MsgBoxStyle.Information)
    End Sub

    Private Sub cmdInsert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInsert.Click
        Dim j, i As Integer

        cmdSubPartIDCode.Visible = False
        ' A header-only grid just gets one blank row.
        If fgdDocContents.Rows = 1 Then
            fgdDocContents.Rows = 2
            Exit Sub
        End If

        On Error GoTo NoInsert

        ' The blank row is inserted at the current row index, so the current row stays pointing at
        ' the new row. The class default below is therefore written into the new row.
        fgdDocContents.AddItem("", fgdDocContents.Row)

        For j = 2 To fgdDocContents.Cols - 1
            fgdDocContents.Col = j
            If j = intClassPos Then '零件默认为:一般零件......O
                fgdDocContents.Text = GetResourceInfoReplace("M_GeneralPart")
            End If
        Next j

        ' Every row is renumbered after the insert, because all rows below the new one moved down
        ' by one.
        For i = 1 To fgdDocContents.Rows - 1
            fgdDocContents.Col = 0
            fgdDocContents.Row = i
            fgdDocContents.Text = CStr(i)
        Next i
        fgdDocContents.Refresh()
Go_End:
        Exit Sub

NoInsert:
        MsgBox(GetResourceInfo("M_CantFIXROWAddNewLine"), MsgBoxStyle.Information)
    End Sub

    Private Sub tbIn_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbIn.Enter
        tbIn.Text = fgdDocContents.Text
    End Sub

    ''' <summary>
    ''' The current cell is saved and restored around the write-back, so the edit lands in the cell
    ''' recorded at click time while the newly clicked cell stays selected. Nothing happens while
    ''' the box is hidden.
    ''' </summary>
    Private Sub tbIn_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tbIn.Leave
        Dim tempRow, tempCol As Integer
        If tbIn.Visible = True Then
            tempRow = fgdDocContents.Row
            tempCol = fgdDocContents.Col
            fgdDocContents.Row = oldRowForCon
            fgdDocContents.Col = oldColForCon
            fgdDocContents.Text = tbIn.Text
            fgdDocContents.Row = tempRow
            fgdDocContents.Col = tempCol
            tbIn.Visible = False
            tbIn.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Works like the text box's Leave handler, but trims the combo text before storing it.
    ''' </summary>
    Private Sub cbIn_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbIn.Leave
        Dim tempRow, tempCol As Integer

        If cbIn.Visible = True Then
            tempRow = fgdDocContents.Row
            tempCol = fgdDocContents.Col
            fgdDocContents.Row = oldRowForCon
            fgdDocContents.Col = oldColForCon
            fgdDocContents.Text = Trim(cbIn.Text)
            fgdDocContents.Row = tempRow
            fgdDocContents.Col = tempCol
            cbIn.Visible = False
            cbIn.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clicking the header or column 0 moves focus to cmdCancel, which fires the open editor's
    ''' Leave handler and so commits any pending edit.
    ''' </summary>
    Private Sub fgdDocContents_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgdDocContents.ClickEvent
        Dim i As Integer
        Dim HeightEdit As Short

        If fgdDocContents.Row = 0 Then fgdDocContents.Sort = 5
        If fgdDocContents.Row = 0 Or fgdDocContents.Col = 0 Then
            cmdCancel.Focus()
            Exit Sub
        End If

        ' Cells with the shading colour set in GetInfo (id and type) cannot be edited.
        If System.Drawing.ColorTranslator.ToOle(fgdDocContents.CellBackColor) = RGB(218, 226, 237) Then Exit Sub
        If LCase(colName(fgdDocContents.Col, 0)) = "type" Then

            ' Grid positions are converted from pixels to twips, the cell's row/column offset and
            ' a 50-twip inset are added, and the result is converted back to pixels.
            cbIn.Top = CInt(TwipsToPixelsY(PixelsToTwipsY(fgdDocContents.Top) + fgdDocContents.get_RowPos(fgdDocContents.Row) + 50))
            cbIn.Left = CInt(TwipsToPixelsX(PixelsToTwipsX(fgdDocContents.Left) + fgdDocContents.get_ColPos(fgdDocContents.Col) + 50))
            cbIn.Width = CInt(TwipsToPixelsX(fgdDocContents.get_ColWidth(fgdDocContents.Col) - 20))
            ' If the computed top lies above the first data row, the combo is not shown.
            If PixelsToTwipsY(cbIn.Top) < (PixelsToTwipsY(fgdDocContents.Top) + fgdDocContents.CellHeight) Then Exit Sub
            '初始化下拉菜单
            cbIn.Items.Clear()
            For i = 0 To UBound(astrType)
                cbIn.Items.Add(astrType(i))
            Next i
            ' An empty cell selects the first item. Otherwise the item whose text equals the cell
            ' is selected, and if none matches the selection is left unchanged.
            If fgdDocContents.Text = "" And cbIn.Items.Count > 0 Then
                cbIn.SelectedIndex = 0
            Else
                For i = 0 To cbIn.Items.Count - 1
                    If GetItemString(cbIn, i) = fgdDocContents.Text Then
                        cbIn.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            cbIn.Visible = True
            cbIn.Enabled = True
            oldRowForCon = fgdDocContents.Row
            oldColForCon = fgdDocContents.Col
            cbIn.Focus()
            tbIn.Visible = False
            cmdSubPartIDCode.Visible = False
        ElseIf LCase(colName(fgdDocContents.Col, 0)) = "class" Then

            cbIn.Top = CInt(TwipsToPixelsY(PixelsToTwipsY(fgdDocContents.Top) + fgdDocContents.get_RowPos(fgdDocContents.Row) + 50))
            cbIn.Left = CInt(TwipsToPixelsX(PixelsToTwipsX(fgdDocContents.Left) + fgdDocContents.get_ColPos(fgdDocContents.Col) + 50))
            cbIn.Width = CInt(TwipsToPixelsX(fgdDocContents.get_ColWidth(fgdDocContents.Col) - 20))
            If PixelsToTwipsY(cbIn.Top) < (PixelsToTwipsY(fgdDocContents.Top) + fgdDocContents.CellHeight) Then Exit Sub
            '初始化下拉菜单
            cbIn.Items.Clear()
            For i = 0 To UBound(astrClass)
                cbIn.Items.Add(astrClass(i))
            Next i
            If fgdDocContents.Text = "" And cbIn.Items.Count > 0 Then
                cbIn.SelectedIndex = 0
            Else
                For i = 0 To cbIn.Items.Count - 1
                    If GetItemString(cbIn, i) = fgdDocContents.Text Then
                        cbIn.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            cbIn.Visible = True
            cbIn.Enabled = True
            oldRowForCon = fgdDocContents.Row
            oldColForCon = fgdDocContents.Col
            cbIn.Focus()
            tbIn.Visible = False
            cmdSubPartIDCode.Visible = False
        Else
            ' HeightEdit is the cell height minus the box height, in twips, and half of it is
            ' added to centre the box vertically. For example, a 300-twip cell and a 240-twip box
            ' give an offset of 30.
            HeightEdit = CShort(fgdDocContents.CellHeight - PixelsToTwipsY(tbIn.Height))
            tbIn.Top = CInt(TwipsToPixelsY(PixelsToTwipsY(fgdDocContents.Top) + fgdDocContents.get_RowPos(fgdDocContents.Row) + 50 + CDbl(HeightEdit) / 2))
            tbIn.Left = CInt(TwipsToPixelsX(PixelsToTwipsX(fgdDocContents.Left) + fgdDocContents.get_ColPos(fgdDocContents.Col) + 50))
            tbIn.Width = CInt(TwipsToPixelsX(fgdDocContents.get_ColWidth(fgdDocContents.Col) - 50))
            If PixelsToTwipsY(tbIn.Top) < PixelsToTwipsY(fgdDocContents.Top) + PixelsToTwipsY(tbIn.Height) Then Exit Sub
            cbIn.Visible = False
            tbIn.Text = fgdDocContents.Text
            tbIn.Visible = True
            tbIn.Enabled = True

            ' For the SubItemID and SubDrawingNo columns, cmdSubPartIDCode is placed just right of
            ' the cell, with the same height as the cell.
            If LCase(colName(fgdDocContents.Col, 0)) = LCase("SubItemID") Or LCase(colName(fgdDocContents.Col, 0)) = LCase("SubDrawingNo") Then
                cmdSubPartIDCode.Height = CInt(TwipsToPixelsY(fgdDocContents.CellHeight))
                cmdSubPartIDCode.Top = CInt(TwipsToPixelsY(fgdDocContents.CellTop + PixelsToTwipsY(fgdDocContents.Top)))
                cmdSubPartIDCode.Left = CInt(TwipsToPixelsX(fgdDocContents.CellLeft + fgdDocContents.CellWidth + PixelsToTwipsX(fgdDocContents.Left)))
                cmdSubPartIDCode.Visible = True
            Else
                cmdSubPartIDCode.Visible = False
            End If

            oldRowForCon = fgdDocContents.Row
            oldColForCon = fgdDocContents.Col
            tbIn.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Gives the row-major index used by TextArray. For example, row 2, column 3 with 6 columns
    ''' gives 2*6+3 = 15.
    ''' </summary>
    Private Function FaIndex(ByVal Row As Integer, ByVal Col As Integer) As Integer
        FaIndex = Row * fgdDocContents.Cols + Col
    End Function
End Class

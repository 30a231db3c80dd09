' Lets the user reorder the sub-parts of ObjPart and save the new order. Load lists each sub-part
' as a row whose first column is a fixed row number and whose item Name carries the sub-part id.
' Moving a row with the serial box or the scroll bar shifts cell texts and Names between rows,
' while the row numbers stay in place. On OK, the rows are read from top to bottom and each
' sub-part id gets its row position as its serial, all in one global transaction. ObjPart must be
' set before the form loads.
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.Common.Operator
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Friend Class FrmAdjustOrder
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
	''' <summary>
	''' Set by the caller before the form is shown; Load reads its sub-parts and properties, and OK
	''' writes serials under its PartID and Ver.
	''' </summary>
	Public ObjPart As PDMPart
	''' <summary>
	''' Running 1-based row number given to each row while Load fills the list.
	''' </summary>
	Dim PartIndex As Integer
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		Dim i As Integer
		Dim subPartId As String
		
		' All serial updates share one transaction, so a failure part-way leaves no partial
		' reorder saved.
		AccessDatabase.StartGlobalTransaction()
		Try
			' Each row's Name is "part" plus a sub-part id, as set in Load, so Substring(4)
			' recovers the id; the row position i + 1 becomes its serial, e.g. the third row gets
			' 3.
			For i = 0 To LvPart.Items.Count - 1
				'更新序号
				subPartId = LvPart.Items.Item(i).Name.Substring(4)
				PartCommFunc.UpdateSubPartSerial(ObjPart.PartID, ObjPart.Ver, subPartId, i + 1)
			Next

			AccessDatabase.CommitGlobalTransaction()
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()
		Catch ex As Exception
			' On any failure the updates from this pass are undone and the dialog stays open.
			AccessDatabase.RollbackGlobalTransaction()
			MsgBox(ex.Message, MsgBoxStyle.Information)
		End Try
	End Sub
    Private Sub FrmAdjustOrder_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim aProperty As ClassProperty
        Dim mCol As Collection
        Dim mPartCol As Collection
        Dim lvitem As ListViewItem
        Dim objCol As ColumnHeader
        Dim Part As PDMPart

        InitText()
        lbPartstr.Text = ResourceComm.GetResourceInfo("l") & " [ " & Trim(ObjPart.EvvovoObjectId) & " ] " & ResourceComm.GetResourceInfo("M_SubPartAssSort") & "："

        ' Sub-parts come back in their current order and become rows 1..n; the scroll bar's upper
        ' bound is set to n so its value can stand for a row position.
        mPartCol = ObjPart.SubPart("")
        VScrollBar1.Maximum = mPartCol.Count
        mCol = ObjPart.PartProperty

        LvPart.Columns.Clear()
        LvPart.Items.Clear()
        LvPart.Columns.Add("serial", ResourceComm.GetResourceInfo("M_AssemId"), 40)
        ' One column per part property except id, keyed by the property name so each row can fetch
        ' its value with GetValue.
        For Each aProperty In mCol
            If aProperty.Name <> "id" Then
                LvPart.Columns.Add(aProperty.Name, aProperty.PdmAlias)
            End If
        Next
        PartIndex = 1


        For Each Part In mPartCol
            ' The item text is the fixed row number; the Name key ties the row to its sub-part and
            ' moves with its cells in ChangeSerial.
            lvitem = LvPart.Items.Add("part" & Part.PartID, CStr(PartIndex), "")
            For Each objCol In LvPart.Columns
                If objCol.Name <> "serial" Then
                    ' Cells are added in column order, so cell j lines up with column j;
                    ' ChangeSerial copies cells by that index.
                    lvitem.SubItems.Add(Part.GetValue(objCol.Name))
                End If
            Next
            PartIndex = PartIndex + 1

        Next
        ' Selecting the first row fires ItemSelectionChanged, which fills the serial box and the
        ' scroll bar.
        LvPart.Items.Item(0).Focused = True
        LvPart.Items.Item(0).Selected = True

    End Sub
    Private Sub InitText()
        cmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        _LvPart_ColumnHeader_1.Tag = ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("M_AssemId")
        _LvPart_ColumnHeader_1.Text = ResourceComm.GetResourceInfo("M_AssemId")
        _LvPart_ColumnHeader_2.Tag = ResourceComm.GetResourceInfo("C_AssSubPartCode")
        _LvPart_ColumnHeader_2.Text = ResourceComm.GetResourceInfoReplace("C_PartCode")

        lbPartstr.Text = ResourceComm.GetResourceInfoReplace("C_PartSortAdjust")
        Label2.Text = ResourceComm.GetResourceInfo("C_Digit")
        Label1.Text = ResourceComm.GetResourceInfo("C_MoveTo")
        Me.Text = ResourceComm.GetResourceInfo("T_AdjustSubPartSort")
    End Sub
    Private Sub FrmAdjustOrder_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' The list fills the form less fixed margins; the buttons sit 8 pixels below it, with
        ' Cancel right-aligned to the list and OK 80 pixels to its left, and the serial controls
        ' share that row.
        LvPart.Width = Me.Width - 14
        LvPart.Height = Me.Height - 90

        cmdCancel.Top = LvPart.Top + LvPart.Height + 8
        cmdCancel.Left = LvPart.Left + LvPart.Width - cmdCancel.Width
        cmdOk.Top = cmdCancel.Top
        cmdOk.Left = cmdCancel.Left - 80

        Label1.Top = cmdOk.Top + 4
        txtSerial.Top = cmdOk.Top
        Label2.Top = Label1.Top
        VScrollBar1.Top = cmdOk.Top

    End Sub

    Private Sub txtSerial_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSerial.KeyDown
        Dim keyCode As Integer = eventArgs.KeyCode
        If keyCode = System.Windows.Forms.Keys.Enter Then
            TxtSerialKeyDown()
        End If
    End Sub
    Private Sub TxtSerialKeyDown()
        Dim newSerial, oldSerial As Integer
        If Trim(txtSerial.Text = "") Then
            Exit Sub
        End If
        ' The typed number is the target position; the focused row's fixed number is its current
        ' position.
        newSerial = CInt(txtSerial.Text)
        oldSerial = LvPart.FocusedItem.Text
        Call ChangeSerial(oldSerial, newSerial)

        '设置滚动条
        If newSerial <= LvPart.Items.Count And newSerial >= 1 Then
            ' The scroll bar is moved only when the target is within 1..row count.
            VScrollBar1.Value = newSerial
        End If
    End Sub
   Private Sub txtSerial_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSerial.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Only the digits 0-9 get through; any other typed character is cleared and marked
		' handled, so it never reaches the box.
		If KeyAscii < 48 Or KeyAscii > 57 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
    End Sub
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' The scroll value doubles as a position, so scrolling from 2 to 3 moves the focused row
        ' one place down.
        Call ChangeSerial(e.OldValue, e.NewValue)

    End Sub


    Private Sub LvPart_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LvPart.ItemSelectionChanged
        txtSerial.Text = e.Item.Text
        ' Keeps the scroll bar in step with the selected row, so the next scroll starts from that
        ' row's position.
        VScrollBar1.Value = CInt(e.Item.Text)
    End Sub
    ''' <summary>
    ''' Moves the focused row from oldLine to newLine (both 1-based). It saves the row's cells and
    ''' Name, shifts each row in between one place toward oldLine, then writes the saved values at
    ''' newLine. Row numbers never move, so rows A, B, C with A moved from 1 to 3 become B, C, A,
    ''' still numbered 1, 2, 3.
    ''' </summary>
    Private Sub ChangeSerial(ByVal oldLine As Integer, ByVal newLine As Integer)
        Dim mCol As Collection
        Dim lvItem As ListViewItem
        Dim i, j As Integer
        Dim key As String

        '判断位置是否正确
        mCol = New Collection

        ' A target outside 1..row count is refused with a message and nothing moves.
        If newLine > LvPart.Items.Count Or newLine < 1 Then
            MsgBox(ResourceComm.GetResourceInfo("M_InputPositionNotExist"), MsgBoxStyle.Information)
            Exit Sub
        End If
        lvItem = LvPart.FocusedItem
        key = lvItem.Name
        For i = 1 To LvPart.Columns.Count - 1
            ' A VB Collection is 1-based, so saved entry j matches cell j when it is written back.
            mCol.Add(lvItem.SubItems(i).Text, , , )
        Next
        If newLine > oldLine Then
            For i = oldLine + 1 To newLine
                For j = 1 To LvPart.Columns.Count - 1
                    LvPart.Items(i - 2).SubItems(j).Text = LvPart.Items(i - 1).SubItems(j).Text
                Next
                LvPart.Items(i - 2).Name = LvPart.Items(i - 1).Name
            Next
            For j = 1 To LvPart.Columns.Count - 1
                LvPart.Items(newLine - 1).SubItems(j).Text = mCol.Item(j)
            Next
            LvPart.Items(newLine - 1).Name = key
        ElseIf newLine < oldLine Then
            ' Moving up: each row from oldLine - 1 back to newLine takes the cells of the row
            ' above it, e.g. moving 3 to 1 copies row 2 into row 3, then row 1 into row 2.
            For i = oldLine - 1 To newLine Step -1
                For j = 1 To LvPart.Columns.Count - 1
                    LvPart.Items(i).SubItems(j).Text = LvPart.Items(i - 1).SubItems(j).Text
                Next
                LvPart.Items(i).Name = LvPart.Items(i - 1).Name
            Next
            For j = 1 To LvPart.Columns.Count - 1
                LvPart.Items(newLine - 1).SubItems(j).Text = mCol.Item(j)
            Next
            LvPart.Items(newLine - 1).Name = key
        End If
        ' The moved row ends up selected and focused at its new place, so further moves continue
        ' from there.
        LvPart.Items(newLine - 1).Selected = True
        LvPart.Items(newLine - 1).Focused = True
        txtSerial.Text = newLine
    End Sub

    Private Sub txtSerial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial.LostFocus
        ' Leaving the box applies the typed position just as Enter does.
        TxtSerialKeyDown()
    End Sub

End Class

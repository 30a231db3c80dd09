' Supports the part-structure form by comparing a part's stored document list with the rows of
' dgvDoc, filling a sub-part grid row from a loaded PDMPart, and loading the quick-filter
' attribute lists from the registry. It also lays out controls when the form or split container is
' resized, and floats a combo box or resource editor over a grid cell. The floating-editor code
' records the edited cell in the form-level oldRow/oldCol. attrSet and attrSortSet are rebuilt by
' InitAttrSet, and GetNodeAttr reads attrSet. Toolbar and tree handlers route to EditBom,
' ReDisplay and TvMouseClick.
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Common.Constant
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Part.BomItem.SubEditActionType
Imports Evvovo.FenmeNo.DEL.RightClass.ViewFilterClass
Imports Evvovo.FenmeNo.DEL.Dictionary.DictionaryList
Imports Evvovo.FenmeNo.DEL.Dictionary.DictionaryList.DictionaryType

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "档次更改编辑状态"

#Region "获取编辑文档行"

    ''' <summary>
    ''' 获取编辑文档行（原来的一些文档注释，参见PDM6.0中的frmEditProdCfg）
    ''' </summary>
    ''' <param name="partId">当前零部件标识</param>
    ''' <param name="partVer">当前零部件版本</param>
    ''' <returns>文档行的集合</returns>
    Public Function GetDocChange(ByRef partId As String, ByRef partVer As Integer) As Collection
        Dim strDoc(2) As String, i As Integer, j As Integer
        Dim colBeforeChange As Collection
        Dim colCompare As New Collection
        Dim row As Integer
        colBeforeChange = GetPartDoc(partId, partVer, viewType)

        ' With no stored documents, every non-blank grid row from index 1 on (row 0 is skipped) is
        ' reported as an add; each entry is {code from column 1, column 3 text, "add"}.
        If colBeforeChange.Count = 0 Then
            row = Me.dgvDoc.RowCount - 1
            j = 0
            For i = 1 To row
                If Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString) <> "" Then
                    ' ReDim makes a fresh array for every entry; Collection.Add keeps a reference,
                    ' so reusing one array would make all entries show the last values.
                    ReDim strDoc(2)
                    strDoc(0) = Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString)
                    strDoc(1) = Trim(Me.dgvDoc.Rows(i).Cells(3).Value.ToString)
                    strDoc(2) = "add"
                    colCompare.Add(strDoc)
                    j = j + 1
                End If
            Next
        Else
            row = Me.dgvDoc.RowCount - 1
            ' The first pass reports stored codes missing from the grid as "del" and the second
            ' reports grid codes missing from the stored list as "add", so all deletions come
            ' before additions. Example: stored {A, B} and grid rows B, C give {A, "", "del"} then
            ' {C, col3, "add"}.
            For j = 1 To colBeforeChange.Count
                For i = 1 To row
                    If Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString) <> "" Then
                        If Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString) = CStr(colBeforeChange(j)) Then Exit For
                    End If
                Next i
                ' Exit For leaves i on the matching row, so i only passes row when the loop ran
                ' out without a match.
                If i > row Then
                    '这是删除的
                    ReDim strDoc(2)
                    strDoc(0) = colBeforeChange(j).ToString
                    strDoc(1) = ""
                    strDoc(2) = "del"
                    colCompare.Add(strDoc)
                End If
            Next j
            For i = 1 To row
                If Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString) <> "" Then
                    For j = 1 To colBeforeChange.Count
                        If Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString) = CStr(colBeforeChange(j)) Then Exit For
                    Next
                    ' As above, j exceeds the count only when no stored code matched this grid
                    ' row.
                    If j > colBeforeChange.Count Then
                        ReDim strDoc(2)
                        strDoc(0) = Trim(Me.dgvDoc.Rows(i).Cells(1).Value.ToString)
                        strDoc(1) = Trim(Me.dgvDoc.Rows(i).Cells(3).Value.ToString)
                        strDoc(2) = "add"
                        colCompare.Add(strDoc)
                        j = j + 1
                    End If
                End If
            Next i
        End If
        Return colCompare
    End Function

#End Region

#End Region

#Region "子件更改状态"
    ''' <summary>
    ''' Loads the part's properties using the form's current configuration and date settings. For
    ''' each grid column it then copies into row curRow the value whose PdmAlias equals the header
    ''' text held in row 0.
    ''' </summary>
    Private Sub SignProp(ByRef partId As String, ByVal partVer As Integer, ByRef curRow As Integer)
        Dim partTmp As New PDMPart
        Dim k As Integer, m As Integer

        partTmp.PartID = partId
        partTmp.Ver = partVer
        partTmp.PartProperty = colPartProperty
        partTmp.Cfg = objCfg
        partTmp.IsCfg = bCfg
        partTmp.BDate = bDate
        partTmp.BDocDate = bDocDate
        partTmp.CfgDate = strDate
        partTmp.GetProperty()
        dgvSub.Rows(curRow).Selected = True
        ' Column 0 and the last column are never touched; an empty quantity cell is defaulted to
        ' "1".
        For k = 1 To dgvSub.ColumnCount - 2
            If Trim(dgvSub.Rows(0).Cells(k).Value.ToString) = GetResourceInfo("C_quantity") And _
                Trim(dgvSub.Rows(curRow).Cells(k).Value.ToString) = "" Then
                dgvSub.Rows(curRow).Cells(k).Value = "1"
            End If
            For m = 1 To partTmp.PartProperty.Count
                ' Quantity and note columns are excluded here, so a property aliased the same as
                ' them never overwrites user-entered quantity or note.
                If Trim(dgvSub.Rows(0).Cells(k).Value.ToString) = DirectCast(partTmp.PartProperty(m), ClassProperty).PdmAlias And _
                    Trim(dgvSub.Rows(0).Cells(k).Value.ToString) <> GetResourceInfo("C_quantity") And _
                    Trim(dgvSub.Rows(0).Cells(k).Value.ToString) <> GetResourceInfo("C_note") Then
                    dgvSub.Rows(curRow).Cells(k).Value = partTmp.GetValue(DirectCast(partTmp.PartProperty(m), ClassProperty).Name)
                End If
            Next m
        Next k
    End Sub

#End Region

#Region "属性快速过滤"

    ''' <summary>
    ''' Each value is prefixed with a comma, so attrSet {X, Y} yields ",valueX,valueY", and an empty
    ''' attrSet yields "".
    ''' </summary>
    Private Function GetNodeAttr(ByRef pdmPart As PDMPart) As String
        Dim attr As String
        attr = ""
        For i As Integer = 1 To attrSet.Count()
            attr = attr & "," & pdmPart.GetValue(attrSet(i).ToString())
        Next i
        Return attr
    End Function

    Private Sub InitAttrSet()

        Try
            Dim strTmp As String
            strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM" & _
                "\Forms\frmPSM", "attrSet", "")
            attrSet = New Collection
            ' Stored text is a sequence of items each terminated by "<$@$>"; any text after the
            ' last delimiter is dropped.
            If strTmp <> "" Then
                Dim delimPos As Integer = InStr(strTmp, "<$@$>")
                While (delimPos > 0)
                    attrSet.Add(Microsoft.VisualBasic.Left(strTmp, delimPos - 1))
                    ' Removing the delimPos - 1 item characters plus the 5-character delimiter leaves
                    ' Len - delimPos - 4; for "A<$@$>B<$@$>", delimPos is 2 and Right keeps "B<$@$>".
                    strTmp = Microsoft.VisualBasic.Right(strTmp, Len(strTmp) - delimPos - 4)
                    delimPos = InStr(strTmp, "<$@$>")
                End While
            End If

            strTmp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM" & _
               "\Forms\frmPSM", "attrSortSet", "")
            ' attrSortSet uses the same delimiter format; an empty value leaves it empty because
            ' InStr returns 0.
            attrSortSet = New Collection
            Dim position As Integer = InStr(strTmp, "<$@$>")
            While (position > 0)
                attrSortSet.Add(Microsoft.VisualBasic.Left(strTmp, position - 1))
                strTmp = Microsoft.VisualBasic.Right(strTmp, Len(strTmp) - position - 4)
                position = InStr(strTmp, "<$@$>")
            End While
        Catch ex As Exception
            ' On failure the message is shown and any items already added stay in the collections.
            MsgBox(ex.Message())
        End Try
    End Sub


#End Region

    'Toolbar1 Exit
    Private Sub Toolbar1Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar1Exit.Click
        Me.Close()
    End Sub

    'Toolbar1 BOM
    Private Sub Toolbar1Bom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar1Bom.Click
        ' The code button is hidden and disabled before entering BOM editing.
        cmdCode.Visible = False
        cmdCode.Enabled = False
        EditBom()
    End Sub

    'To show the results after redisplay
    Private Sub frmPSM_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        CtrlResize()
    End Sub

    '控件 重定位
    Public Sub CtrlResize()
        ' Places the split container 5 pixels below Picture2, 10 pixels narrower than the form,
        ' and stretching down to the status bar's top.
        SplitContainer1.Top = Picture2.Top + Picture2.Height + 5
        SplitContainer1.Width = Me.Width - 10
        SplitContainer1.Height = stbPsmNum.Top - SplitContainer1.Top
    End Sub

    'To resize the error Position of datagrid
    Private Sub SplitContainer1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
        On Error Resume Next
        ' The 30-pixel strip left under stBom holds the button row. Buttons are laid right to left
        ' 90 pixels apart. For a panel width of 600: Cancel 510, Apply 420, AllCheckOut 330, Del
        ' 240, Query 150.
        stBom.Height = SplitContainer1.Panel2.Height - 30
        cmdCancel.Top = stBom.Top + stBom.Height + 5
        cmdCancel.Left = SplitContainer1.Panel2.Width - 90
        cmdApply.Top = cmdCancel.Top
        cmdAllCheckOut.Top = cmdCancel.Top
        cmdDel.Top = cmdCancel.Top
        cmdQuery.Top = cmdCancel.Top
        cmdApply.Left = cmdCancel.Left - 90
        cmdAllCheckOut.Left = cmdApply.Left - 90
        cmdDel.Left = cmdAllCheckOut.Left - 90
        cmdQuery.Left = cmdDel.Left - 90
    End Sub

    ''' <summary>
    ''' Opens an in-place editor for the current cell. All three editors are hidden first so at most
    ''' one is shown, and the caller's column 0 selection is moved to column 1.
    ''' </summary>
    Private Sub EditDataGrid(ByVal propName As String, ByVal dgv As DataGridView, ByVal comboBox As ComboBox, ByVal button As Button, _
            ByVal resourceCtrl As CustomResourceControl, ByVal e As DataGridViewCellEventArgs)
        Dim qty() As String, propID As String, kk As Integer

        button.Visible = False
        button.Enabled = False
        comboBox.Visible = False
        comboBox.Enabled = False
        resourceCtrl.Visible = False
        If dgv.CurrentCell.ColumnIndex = 0 Then
            dgv.CurrentCell = dgv.Rows(dgv.CurrentCell.RowIndex).Cells(1)
        End If

        ' Editing proceeds only when the part grid's default row back colour converts to the OLE
        ' value of RGB(0, 0, 0); any other colour makes the cell read-only.
        If ColorTranslator.ToOle(Me.dgvPart.RowsDefaultCellStyle.BackColor) = RGB(218, 226, 237) Or _
        ColorTranslator.ToOle(Me.dgvPart.RowsDefaultCellStyle.BackColor) <> RGB(0, 0, 0) Then
            dgv.CurrentCell.ReadOnly = True
            Return
        End If
        propID = GetPropId(propName)
        ' IsCombox fills qty with the choice list; entries are added from index 1, so qty(0) is
        ' not offered.
        If DirectCast(g_GetPartProp(propID), ClassProperty).IsCombox(qty) Then
            'Combobox
            comboBox.Items.Clear()
            For kk = 1 To UBound(qty)
                comboBox.Items.Add(qty(kk))
            Next
            ' The editor is placed over column 1 of the clicked row, offset by the grid's own
            ' position on the form.
            comboBox.Top = dgv.Top + dgv.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            comboBox.Left = dgv.Left + dgv.GetColumnDisplayRectangle(1, False).Left
            comboBox.Width = dgv.Columns(1).Width
            ' From here errors are ignored, e.g. setting SelectedIndex 0 on an empty list; a blank
            ' cell selects the first choice.
            On Error Resume Next
            If Convert.ToString(dgv.CurrentCell.Value) = "" Then
                comboBox.SelectedIndex = 0
            Else
                comboBox.Text = Convert.ToString(dgv.CurrentCell.Value)
            End If
            comboBox.Visible = True
            comboBox.Enabled = True
            ' oldRow/oldCol record which cell the floating editor sits over.
            oldRow = dgv.CurrentCell.RowIndex
            oldCol = dgv.CurrentCell.ColumnIndex
            comboBox.Focus()
            Return
        End If
        If DirectCast(g_GetPartProp(propID), ClassProperty).IsResource() Then
            ' The resource editor is seeded with the property's DefaultValue as its data, while
            ' its text comes from the cell.
            resourceCtrl.Data = DirectCast(g_GetPartProp(propID), ClassProperty).DefaultValue
            resourceCtrl.Top = dgv.Top + dgv.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            resourceCtrl.Left = dgv.Left + dgv.GetColumnDisplayRectangle(1, False).Left
            resourceCtrl.Width = dgv.Columns(1).Width
            resourceCtrl.Text = Convert.ToString(dgv.CurrentCell.Value)
            resourceCtrl.Visible = True
            oldRow = dgv.CurrentCell.RowIndex
            oldCol = dgv.CurrentCell.ColumnIndex
            resourceCtrl.Focus()
            Return
        End If
    End Sub

    '刷新，清空更改内容重新显示
    Private Sub Toolbar1Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar1Refresh.Click

        ' When the BOM view is shown it is rebuilt and the tree's current node remembered before
        ' the whole display is refreshed.
        If stBom.Visible Then       'BOM
            EditBom()
            selectedNode = Me.tvPS.SelectedNode
        End If
        ReDisplay()

    End Sub


    'Treeview Click
    'Click Event
    Private Sub tvPS_MouseClick(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tvPS.MouseClick
        Dim tempNode As System.Windows.Forms.TreeNode

        ' Hit-tests the click position; clicks on empty tree area are ignored.
        tempNode = tvPS.GetNodeAt(eventArgs.X, eventArgs.Y)
        If tempNode Is Nothing Then Exit Sub

        TvMouseClick(tempNode)

    End Sub

End Class

' Runs a bulk editor for part-revision properties in one grid, fgPartList. Rows come from a part
' query (InitFg) or from the selected node of the tvPS structure tree (FillStr, which fills one
' row per part through AddPartToFlex). A "*" prefix in column 0 marks a row as editable. Grey
' cells refuse editing. Clicking a cell lays a text box, combo box or resource control over it,
' and their Leave handlers write the text back through oldRow and oldCol. save_Click writes every
' "*" row back inside one global transaction. The shared flags PartStatus, IsSaveed and IsDispStr
' decide which toolbar commands are allowed and what cancel reloads.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Document
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Grid layout used by every method: column 0 holds the row number, prefixed with "*" when
''' editable; columns 1 to 3 hold id, name and version; columns 4 to PropNums+3 hold the editable
''' properties; then come creator, create time and status (PropNums+4 to PropNums+6). For example,
''' PropNums = 3 gives Cols = 10, properties in columns 4 to 6 and status in column 9.
''' </summary>
Public Class FrmPartProAllEdit
    Inherits CustomForm


#Region "字段"

    '查询语句
    Public queryString As String
    Public btActive As Boolean
    ''' <summary>
    ''' Property table filled by InitfgPartListCol, indexed from 1 to PropNums: row 0 holds the
    ''' property name (also used as the partrevision column name when saving), row 1 holds the
    ''' header alias, and row 2 holds the grid column as a string (3 + k).
    ''' </summary>
    Dim PartproEdit(,) As String
    ''' <summary>
    ''' Set when an editor is opened in fgPartList_ClickEvent; the Leave handlers write the editor
    ''' text to this cell rather than to the grid's current cell, which keyboard navigation may
    ''' already have moved.
    ''' </summary>
    Dim oldRow As Integer                          '记录原单元格行号
    Dim oldCol As Integer                          '记录原单元格列号
    ''' <summary>
    ''' Set to True by PartLock when it marks at least one row and cleared by unlock and cancel;
    ''' while it is True, the query commands and FillStr refuse to replace the grid.
    ''' </summary>
    Dim PartStatus As Boolean                       '部件状态（锁定/已锁定）
    ''' <summary>
    ''' Starts False and goes False again on any edit keystroke or combo text change; only
    ''' save_Click and cancle_Click set it True, and unlocking and closing without a prompt both
    ''' require it.
    ''' </summary>
    Dim IsSaveed As Boolean                     '是否保存提示
    Dim HasEditProp As Boolean                      '是否已编辑属性名或类型过
    Dim PropNums As Integer                         '属性个数
    ''' <summary>
    ''' True once the grid has been filled from the tree rather than from a query; cancle_Click uses
    ''' it to choose between FillStr and InitFg when reloading.
    ''' </summary>
    Dim IsDispStr As Boolean                        '是否是树显示
    Dim IsBrowDoc As Boolean                        '是否浏览文档
    Dim mbMoving As Boolean                    'control minimize(dock),show animation.
    Dim LockNums As Integer                         '锁定部件数
    Dim unLockNums As Integer                       '解锁部件数
    Dim objRootPart As PDMPart             '起始对象
    Dim colPartProperty As Collection            '部件属性集
    Dim objOption As New UserOption
    Dim bProduct As Boolean                     '产品
    Dim bSysdoc As Boolean                     '系统文档
    Dim bSysoutput As Boolean                     '系统部件
    ''' <summary>
    ''' Counts the rows FillStr added; zero leaves lock and save disabled.
    ''' </summary>
    Dim intKey As Integer
    Dim prdid As String
    Dim PrdInnerID As String                        '母型ID
    ''' <summary>
    ''' Read on load when isWorkflow is True, to show that system document's structure tree.
    ''' </summary>
    Public SysDocID As String                       '系统文档ID
    Dim objCfg As New ConfigurationCondition
    ''' <summary>
    ''' Must be set before the form loads: it fixes the toolbar in Load, forces every added row to
    ''' be editable in AddPartToFlex and switches permission checks to Modify.
    ''' </summary>
    Public isWorkflow As Boolean
    Private Const sglSplitLimit As Integer = 1500                    '与拆分条的距离小于该值,光标才会变成拆分形状
    Private Const MaxSplitLimit As Integer = 5000            '拆分条(分隔线)可以从左向右或从右向左移动的最大距离
    Private m_BackColor As Integer        '背景颜色
    ''' <summary>
    ''' View passed to parts and the tree: 1 when no current view name is set, otherwise
    ''' g_View.CurViewValue, fixed in Load.
    ''' </summary>
    Private Viewtype As Integer
#End Region

#Region "私有事件"
    ''' <summary>
    ''' 锁定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PartLock()
        ' Any run-time error jumps to Errz, which only restores the cursor, so LockNums and
        ' PartStatus keep whatever values they had reached and the status text is not summarised.
        On Error GoTo Errz
        Dim row, i As Integer

        Me.Cursor = Cursors.WaitCursor
        LockNums = 0
        For row = 1 To fgPartList.Rows - 1

            ' Rows already starting with "*" are skipped, and so are rows whose status column (the
            ' last column, Cols-1) reads CheckoutByOther, so only checked-in rows get newly
            ' marked.
            If Microsoft.VisualBasic.Left(fgPartList.get_TextMatrix(row, 0), 1) = "*" Then

            ElseIf fgPartList.get_TextMatrix(row, fgPartList.Cols - 1) = "CheckoutByOther" Then

            Else
                fgPartList.Row = row
                fgPartList.Col = 2
                ' Outside a workflow a read right is enough and inside one Modify is required; a
                ' cell whose right holds loses the grey read-only colour, which is what lets
                ' fgPartList_ClickEvent open an editor on it.
                If g_RightClass.IfHasPropRight("part", "name", IIf(isWorkflow = False, RoleRight.ReadRight, RoleRight.Modify), _
                fgPartList.get_TextMatrix(row, 1), CShort(fgPartList.get_TextMatrix(row, 3))) Then
                    fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(&H80000005)
                End If
                'fgPartList代表部件属性窗体的属性表，前台相应属性内容相应改变：
                For i = 1 To PropNums
                    fgPartList.Col = 3 + i
                    If g_RightClass.IfHasPropRight("part", PartproEdit(0, i), IIf(isWorkflow = False, RoleRight.ReadRight, RoleRight.Modify), _
                        fgPartList.get_TextMatrix(row, 1), CShort(fgPartList.get_TextMatrix(row, 3))) Then
                        fgPartList.CellBackColor = _
                        ColorTranslator.FromOle(&H80000005)
                    End If
                Next

                '后台部件保存属性：
                fgPartList.set_TextMatrix(row, 0, "*" & CStr(row))
                LockNums = LockNums + 1
                LblInfo.Text = ResourceComm.GetResourceInfo("C_status") & "：" & ResourceComm.GetResourceInfoReplace("l") & "  [ " & fgPartList.get_TextMatrix(row, 1) & " ] " & _
                ResourceComm.GetResourceInfo("M_LockSucc")
            End If
        Next
        ' Any locked row puts the form into the locked state, which blocks queries and FillStr
        ' until unlock or cancel.
        PartStatus = (LockNums > 0)
        ' Overwrites the per-row messages above with a total, e.g. three newly marked rows show 3.
        LblInfo.Text = ResourceComm.GetResourceInfoReplace("M_StatusLockOpComSucc") & "  [ " & LockNums & " ] " & ResourceComm.GetResourceInfo("M_piece") & "。"
        Me.Cursor = Cursors.Default
        Exit Sub
Errz:
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' 解锁
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PartUnlock()
        Dim unlockCount As Integer
        On Error GoTo Errz
        Dim row, i As Integer
        Dim SteStr As String

        Me.Cursor = Cursors.WaitCursor
        ' Only rows marked by PartLock return to read-only: they need both the "*" prefix and the
        ' Effective status, so rows loaded as CheckoutBySelf stay editable.
        For row = 1 To fgPartList.Rows - 1
            SteStr = Trim(fgPartList.get_TextMatrix(row, PropNums + 6))
            If SteStr = "Effective" And Mid(fgPartList.get_TextMatrix(row, 0), 1, 1) = "*" Then
                fgPartList.Row = row
                fgPartList.Col = 2
                ' Greying the name and property cells makes fgPartList_ClickEvent refuse to edit
                ' them again.
                fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237)) '解锁后的颜色
                'fgPartList中代表属性窗体的属性表，前台相应属性内容相应改变
                For i = 1 To PropNums
                    fgPartList.Col = 3 + i
                    fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
                Next

                '后台部件保存属性
                fgPartList.set_TextMatrix(row, 0, CStr(row))
                unlockCount = unlockCount + 1
                LblInfo.Text = ResourceComm.GetResourceInfo("C_status") & "：" & ResourceComm.GetResourceInfoReplace("l") & "  [ " & fgPartList.get_TextMatrix(row, 1) & " ] " & _
                ResourceComm.GetResourceInfo("M_UnLockSucc")
            End If
        Next

        LblInfo.Text = ResourceComm.GetResourceInfo("M_StatusUnLockOpComSucc") & "  [ " & unlockCount & " ] " & ResourceComm.GetResourceInfo("M_piece") & "。"
        Me.Cursor = Cursors.Default

        Exit Sub
' Unlike PartLock, a failure here reports the error text to the user after restoring the cursor.
Errz:
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' 当修改combo box的内容时候
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub cbInput_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbInput.TextChanged
        'combo box 值改变时，置IsSaveed 为假：
        IsSaveed = False
    End Sub

    ''' <summary>
    ''' 进入combo box框时
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub cbInput_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbInput.Enter
        ' Starts the combo with the grid's current cell text so that Leave writes back an
        ' unchanged value if nothing is picked.
        cbInput.Text = fgPartList.Text        '文本框显示当前flex表格中的内容
    End Sub

    ''' <summary>
    ''' 按键组合
    '''   'Something to take note of here, keycodes are independant of the active
    '''   'keyboard layout therefore the Y and Z keys are inverted if a German
    '''   'keyboard is used.
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub cbInput_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cbInput.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Enter commits the text and moves right; from the last column it wraps to column 1 of the
        ' next row, and on the last row it first appends a row numbered by its index (Rows 3
        ' becomes 4, and row 3 column 0 gets "3").
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            fgPartList.Text = Trim(cbInput.Text)
            If fgPartList.Col = fgPartList.Cols - 1 Then
                fgPartList.Col = 1
                If fgPartList.Row = fgPartList.Rows - 1 Then
                    fgPartList.Rows = fgPartList.Rows + 1
                    fgPartList.Col = 0
                    fgPartList.Row = fgPartList.Rows - 1
                    fgPartList.Text = CStr(fgPartList.Rows - 1)
                    fgPartList.Col = 1
                Else
                    fgPartList.Row = fgPartList.Row + 1
                End If
            Else
                fgPartList.Col = fgPartList.Col + 1
            End If
            ' Re-running the click handler opens the matching editor on the newly selected cell,
            ' or none if that cell is read-only.
            fgPartList_ClickEvent(fgPartList, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Up Then
            fgPartList.Text = Trim(cbInput.Text)
            ' Up steps one row back; only when the current row is the top visible row and that row
            ' is 1 does it wrap to the last row.
            If fgPartList.Row = fgPartList.TopRow Then
                If fgPartList.TopRow > 1 Then
                    fgPartList.Row = fgPartList.Row - 1
                Else
                    fgPartList.Row = fgPartList.Rows - 1
                End If
            Else
                fgPartList.Row = fgPartList.Row - 1
            End If
            Me.fgPartList_ClickEvent(fgPartList, New EventArgs)
        ElseIf KeyCode = System.Windows.Forms.Keys.Down Then
            fgPartList.Text = Trim(cbInput.Text)
            ' Down wraps from the last row back to row 1, the first data row.
            If fgPartList.Row = fgPartList.Rows - 1 Then
                fgPartList.Row = 1
            Else
                fgPartList.Row = fgPartList.Row + 1
            End If
            Me.fgPartList_ClickEvent(fgPartList, New EventArgs)
        End If

        ' Any key, including plain navigation, marks the grid as unsaved.
        IsSaveed = False

    End Sub

    ''' <summary>
    ''' 退出combo box时
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub cbInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbInput.Leave
        ' Saves the grid's current cell, writes the trimmed combo text into the cell recorded when
        ' the editor opened, then restores the current cell, so navigation done before focus left
        ' does not redirect the value.
        Dim i As Integer
        Dim j As Integer
        'put any values typed into combo box into flexgrid
        'make sure we set the text back into the correct cell when
        'the valve list combobox loses focus
        i = fgPartList.Row
        j = fgPartList.Col
        fgPartList.Row = oldRow
        fgPartList.Col = oldCol
        fgPartList.Text = Trim(cbInput.Text)
        fgPartList.Row = i
        fgPartList.Col = j
        cbInput.Visible = False
    End Sub

    ''' <summary>
    ''' “Filter” out invalid characters
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub cbInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbInput.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(eventArgs.KeyChar)

        ' Every typed character is replaced by zero and marked handled, so no keystroke reaches
        ' the combo text; values get in only through the list.
        KeyAscii = 0

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' 点击列表中的单元格
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub fgPartList_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fgPartList.ClickEvent

        '   先将combo box框隐藏：
        cbInput.Visible = False
        ' All overlays are hidden first, so an early exit below leaves no editor showing.
        txtEdit.Visible = False
        cmdAttrCode.Visible = False

        '	*	此句判断点击的单元格是否属于可编辑的，若不是，则直接退出：

        If fgPartList.Row = 1 And Not Mid(fgPartList.get_TextMatrix(1, 0), 1, 1) = "*" Then Exit Sub
        ' Editing needs the "*" marker on the selected row; the row-1 test above covers the
        ' single-row case before anything else is checked.
        If Not Mid(fgPartList.get_TextMatrix(fgPartList.RowSel, 0), 1, 1) = "*" Then Exit Sub
        ' The cell colour is the per-cell permission flag: the grey written for read-only cells
        ' blocks editing even inside an editable row.
        If ColorTranslator.ToOle(fgPartList.CellBackColor) = RGB(218, 226, 237) Then Exit Sub '如果活动单元格为不可编辑的灰色，则不可编辑

        Dim comboValues() As String

        ' Columns 1 to 3 always get a plain text box; property columns pick an editor from the
        ' property's definition, found through PartproEdit(0, Col-3), e.g. column 5 maps to
        ' property 2.
        If fgPartList.Col > 3 Then

            ' A property offering a list of values gets a combo box filled from that list; the
            ' other branches are tried only when this one fails.
            If CType(g_GetPartProp(PartproEdit(0, fgPartList.Col - 3)), ClassProperty).IsCombox(comboValues) Then
                Dim i As Integer
                cbInput.Items.Clear()
                ' The list starts at index 1, so element 0 of comboValues is never shown.
                For i = 1 To UBound(comboValues)
                    cbInput.Items.Add(comboValues(i))
                Next
                '若是combo box，显示combo box，隐藏texbox：
                txtEdit.Visible = False
                resourceCtrl.Visible = False
                cbInput.Visible = True
                cbInput.Text = fgPartList.Text
                'Position the combo box over the selected cell:
                cbInput.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(fgPartList.Left) + fgPartList.CellLeft))
                cbInput.Width = CInt(VB6.TwipsToPixelsX(fgPartList.CellWidth))
                cbInput.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(fgPartList.Top) + fgPartList.CellTop))
                cbInput.Enabled = True
                cbInput.Focus()
            ElseIf CType(g_GetPartProp(PartproEdit(0, fgPartList.Col - 3)), ClassProperty).IsGenerateCode() Then
                '若为自动编码
                cmdAttrCode.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(fgPartList.Top) + fgPartList.CellTop + 50))
                ' The code button is right-aligned inside the cell: cell left plus column width
                ' minus the button width, all in twips, and 50 twips down from the cell top.
                cmdAttrCode.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(fgPartList.Left) + fgPartList.CellLeft + fgPartList.get_ColWidth(fgPartList.Col) - VB6.PixelsToTwipsX(cmdAttrCode.Width)))
                cmdAttrCode.Visible = True
                cmdAttrCode.Enabled = True
                '再显示编辑文本框：
                resourceCtrl.Visible = False
                txtEdit.Visible = True
                txtEdit.Text = fgPartList.Text
                txtEdit.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(fgPartList.Left) + fgPartList.CellLeft))
                txtEdit.Width = CInt(VB6.TwipsToPixelsX(fgPartList.CellWidth))
                txtEdit.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(fgPartList.Top) + fgPartList.CellTop))
                txtEdit.Focus()
            ElseIf CType(g_GetPartProp(PartproEdit(0, fgPartList.Col - 3)), ClassProperty).IsResource() Then
                ' The resource editor is given the property's default value as its data before it
                ' is shown.
                resourceCtrl.Data = CType(g_GetPartProp(PartproEdit(0, fgPartList.Col - 3)), ClassProperty).DefaultValue
                '显示资源文本及按钮：
                resourceCtrl.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.fgPartList.Top) + fgPartList.get_RowPos(fgPartList.Row) + 50))
                resourceCtrl.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.fgPartList.Left) + fgPartList.get_ColPos(fgPartList.Col) + 50))
                resourceCtrl.Width = CInt(VB6.TwipsToPixelsX(fgPartList.get_ColWidth(fgPartList.Col)))
                resourceCtrl.Text = fgPartList.Text
                resourceCtrl.Visible = True
                ' These are set before the resource control takes focus, unlike the other
                ' branches, which set them only at the end of the method.
                Me.oldRow = fgPartList.Row
                Me.oldCol = fgPartList.Col
                resourceCtrl.Focus()

            Else
                '其他情况下（如非combo box、自动编码）：
                cbInput.Visible = False
                resourceCtrl.Visible = False
                txtEdit.Visible = True
                txtEdit.Text = fgPartList.Text
                txtEdit.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(fgPartList.Left) + fgPartList.CellLeft))
                txtEdit.Width = CInt(VB6.TwipsToPixelsX(fgPartList.CellWidth))
                txtEdit.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(fgPartList.Top) + fgPartList.CellTop))
                txtEdit.Height = CInt(VB6.TwipsToPixelsY(fgPartList.CellHeight))
                If txtEdit.Visible = True Then txtEdit.Focus()
            End If
        Else

            cbInput.Visible = False
            resourceCtrl.Visible = False
            txtEdit.Visible = True
            txtEdit.Text = fgPartList.Text
            txtEdit.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(fgPartList.Left) + fgPartList.CellLeft))
            txtEdit.Width = CInt(VB6.TwipsToPixelsX(fgPartList.CellWidth))
            txtEdit.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(fgPartList.Top) + fgPartList.CellTop))
            txtEdit.Height = CInt(VB6.TwipsToPixelsY(fgPartList.CellHeight))
            If txtEdit.Visible = True Then txtEdit.Focus()
        End If

        ' Recording the cell last means the focus changes above still saw the previous cell, so a
        ' Leave handler raised by them writes to the cell it was editing.
        oldRow = fgPartList.Row
        oldCol = fgPartList.Col
    End Sub

    ''' <summary>
    ''' 鼠标滑动时所执行的动作
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub fgPartList_Scroll(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fgPartList.Scroll
        '当滚动条改变后，隐藏文本框：
        txtEdit.Visible = False
        ' The overlays are placed in cell coordinates, so after scrolling they would cover the
        ' wrong cell; they are hidden and reappear on the next click.
        cbInput.Visible = False
        cmdAttrCode.Visible = False
        resourceCtrl.Visible = False
    End Sub

    ''' <summary>
    ''' 窗体关闭事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmPartProAllEdit_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '如果关闭窗体时属性值有改动未保存，提示是否放弃编辑？
        If Not IsSaveed Then
            ' Because IsSaveed starts False, closing asks for confirmation unless save or cancel
            ' ran after the last edit; answering No cancels the close.
            If MsgBox(ResourceComm.GetResourceInfo("M_WheGiveUpEditCont"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' 窗体加载
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub FrmPartProAllEdit_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Captions and the grid header must exist before the tree or grid is filled, since
        ' AddPartToFlex and InitFg rely on PropNums and PartproEdit.
        InitText()

        btActive = True

        InitfgPartListCol()
        txtEdit.Visible = False
        resourceCtrl.Visible = False
        PartStatus = False '开始是不可解锁的
        IsDispStr = False
        IsBrowDoc = False
        '读取产品属性：
        If Trim(g_View.CurViewName) = "" Then
            ' A blank current view name falls back to view type 1.
            Viewtype = 1
        Else
            Viewtype = g_View.CurViewValue
        End If
        ' In a workflow the form opens directly on the system document given by SysDocID, and the
        ' free query buttons stay disabled.
        If isWorkflow = True Then
            ViewPsm(Me.SysDocID)

            TlBar.Items("partquery").Enabled = False
            TlBar.Items("changequery").Enabled = False
            TlBar.Items("struquery").Enabled = False
            TlBar.Items("prdquery").Enabled = False
        Else

            TlBar.Items("partquery").Enabled = True
            TlBar.Items("changequery").Enabled = True
            TlBar.Items("struquery").Enabled = True
            TlBar.Items("prdquery").Enabled = True
            ' A splitter distance of 0 collapses the tree pane, leaving only the grid for query
            ' results.
            SplitContainer1.SplitterDistance = 0
        End If

        '根据权限决定成本信息按钮是否可用

        If g_FunctionConfig.HasTechnics = True Then
            TlBar.Items("tech").Visible = True
            TlBar.Items("tech").Enabled = False
        Else
            TlBar.Items("tech").Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Assigns localised captions, tooltips and icons to the toolbar, status label and context
    ''' menu.
    ''' </summary>
    Private Sub InitText()
        partquery.Text = ResourceComm.GetResourceInfo("l")
        partquery.ToolTipText = ResourceComm.GetResourceInfoReplace("C_FindRTEditPart")
        changequery.Text = ResourceComm.GetResourceInfo("M_packageorder")
        changequery.ToolTipText = ResourceComm.GetResourceInfoReplace("C_FindSysDocPart")
        struquery.Text = ResourceComm.GetResourceInfo("C_Structure")
        struquery.ToolTipText = ResourceComm.GetResourceInfoReplace("C_ExpPartByProduStru")
        prdquery.Text = ResourceComm.GetResourceInfo("M_product")
        prdquery.ToolTipText = ResourceComm.GetResourceInfoReplace("C_FindPorductPart")
        subpart.Text = ResourceComm.GetResourceInfo("C_EditStruc")
        subpart.ToolTipText = ResourceComm.GetResourceInfoReplace("C_ListRelPart")
        tech.Text = ResourceComm.GetResourceInfo("C_CostInfor")
        lock.Text = ResourceComm.GetResourceInfo("C_Lock")
        lock.ToolTipText = ResourceComm.GetResourceInfoReplace("C_LockCurrEditPart")
        unlock.Text = ResourceComm.GetResourceInfo("C_UnLock")
        unlock.ToolTipText = ResourceComm.GetResourceInfoReplace("C_UnLockCurrPart")
        cancle.Text = ResourceComm.GetResourceInfo("C_cancel")
        cancle.ToolTipText = ResourceComm.GetResourceInfo("C_CancelEditCont")
        save.Text = ResourceComm.GetResourceInfo("C_save")
        save.ToolTipText = ResourceComm.GetResourceInfo("C_SaveEditCont")
        tuichu.Text = ResourceComm.GetResourceInfo("C_exit")
        tuichu.ToolTipText = ResourceComm.GetResourceInfo("C_ExitWindow")

        LblInfo.Text = ResourceComm.GetResourceInfo("C_status") & "："
        ToolStripMenuItemViewDoc.Text = ResourceComm.GetResourceInfo("C_ViewImgDoc")

        Me.Text = ResourceComm.GetResourceInfoReplace("T_BulkUpdPartPro")

        partquery.Image = ResourceComm.GetResourceImage("ICO_QueryPart")
        changequery.Image = ResourceComm.GetResourceImage("ICO_PackageOrder")
        struquery.Image = ResourceComm.GetResourceImage("ICO_PartStructure")
        prdquery.Image = ResourceComm.GetResourceImage("ICO_Product")
        subpart.Image = ResourceComm.GetResourceImage("ICO_EditStruc")
        tech.Image = ResourceComm.GetResourceImage("ICO_CostInformation")
        lock.Image = ResourceComm.GetResourceImage("ICO_Lock")
        unlock.Image = ResourceComm.GetResourceImage("ICO_UnLock")
        cancle.Image = ResourceComm.GetResourceImage("ICO_PartCancle")
        save.Image = ResourceComm.GetResourceImage("ICO_Save")
        tuichu.Image = ResourceComm.GetResourceImage("ICO_Exit")

    End Sub

    ''' <summary>
    ''' 根据属性集生成相应的属性表头
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitfgPartListCol()
        ' Builds PartproEdit and the grid header from g_GetPartProp; PropNums, set here, fixes
        ' every later column index, so this must run before any row is added.
        Dim tempPropnums As Integer
        Dim i As Integer
        Dim k As Integer
        Try

            fgPartList.Clear()

            tempPropnums = 0
            ' Starting with upper bound 0 keeps index 0 unused, so properties are numbered from 1
            ' and UBound equals their count.
            ReDim PartproEdit(2, 0)
            For i = 1 To g_GetPartProp.Count
                ' And binds tighter than Or: user-defined partrevision properties qualify, and so
                ' does any property named "type" whatever its class.
                If CType(g_GetPartProp.Item(i), ClassProperty).ClsId = "partrevision" And (CType(g_GetPartProp.Item(i), ClassProperty).IsUserDefine) _
                    Or CType(g_GetPartProp.Item(i), ClassProperty).Name = "type" Then
                    tempPropnums = tempPropnums + 1
                    ReDim Preserve PartproEdit(2, tempPropnums)
                    '第0行为特性ID，第1行为特性中文名，第2行为该特性在flexgrid中的列号
                    PartproEdit(0, tempPropnums) = CType(g_GetPartProp.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Name
                    PartproEdit(1, tempPropnums) = CType(g_GetPartProp.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).PdmAlias
                End If
            Next
            PropNums = UBound(PartproEdit, 2)
            fgPartList.Cols = PropNums + 1
            For k = 1 To PropNums
                fgPartList.set_TextMatrix(0, k, PartproEdit(1, k))
                PartproEdit(2, k) = CStr(k)
            Next
            ' The first header pass above is replaced here; the final layout adds id, name and
            ' version in front of the properties and three trailing columns (PropNums + 7 in all).
            PropNums = UBound(PartproEdit, 2) '属性个数
            fgPartList.Cols = PropNums + 7

            fgPartList.set_TextMatrix(0, 1, ResourceComm.GetResourceInfoReplace("C_partid"))
            fgPartList.set_TextMatrix(0, 2, ResourceComm.GetResourceInfoReplace("C_LName"))
            fgPartList.set_TextMatrix(0, 3, ResourceComm.GetResourceInfo("C_rev"))
            fgPartList.set_RowHeight(0, 320)
            For k = 1 To PropNums
                fgPartList.set_TextMatrix(0, 3 + k, PartproEdit(1, k))
                ' After this loop, PartproEdit(2, k) = 3 + k, which AddPartToFlex uses as the
                ' property's grid column.
                PartproEdit(2, k) = CStr(3 + k)
            Next
            fgPartList.set_TextMatrix(0, PropNums + 4, ResourceComm.GetResourceInfo("C_founder"))
            fgPartList.set_TextMatrix(0, PropNums + 5, ResourceComm.GetResourceInfo("C_createtime"))
            fgPartList.set_TextMatrix(0, PropNums + 6, ResourceComm.GetResourceInfoReplace("C_PartMark"))
            For k = 1 To fgPartList.Cols - 1
                fgPartList.set_ColAlignment(k, 0)
            Next
            fgPartList.set_RowHeight(1, 320)
            ' Leaves the header plus one blank row; loaders treat the last row as the slot to
            ' fill.
            fgPartList.Rows = 2
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_InitColHeaderFail"), MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' 进入文本框时
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub txtEdit_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEdit.Enter
        ' Starts the text box with the trimmed cell text.
        txtEdit.Text = Trim(fgPartList.Text)         '文本框显示当前flex表格中的内容
    End Sub

    ''' <summary>
    ''' 所按的组合键 't Something to take note of here, keycodes are independant of the active
    '''    'keyboard layout therefore the Y and Z keys are inverted if a German
    '''    'keyboard is used.
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub txtEdit_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyDown

        ' Same navigation as cbInput_KeyDown, but the value committed comes from the text box.
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            fgPartList.Text = Trim(txtEdit.Text)
            If fgPartList.Col = fgPartList.Cols - 1 Then
                fgPartList.Col = 1
                If fgPartList.Row = fgPartList.Rows - 1 Then
                    fgPartList.Rows = fgPartList.Rows + 1
                    fgPartList.Col = 0
                    fgPartList.Row = fgPartList.Rows - 1
                    fgPartList.Text = CStr(fgPartList.Rows - 1)
                    fgPartList.Col = 1
                Else
                    fgPartList.Row = fgPartList.Row + 1
                End If
            Else
                fgPartList.Col = fgPartList.Col + 1
            End If
            fgPartList_ClickEvent(fgPartList, New System.EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Up Then
            fgPartList.Text = Trim(txtEdit.Text)
            If fgPartList.Row = fgPartList.TopRow Then
                If fgPartList.TopRow > 1 Then
                    fgPartList.Row = fgPartList.Row - 1
                Else
                    fgPartList.Row = fgPartList.Rows - 1
                End If
            Else
                fgPartList.Row = fgPartList.Row - 1
            End If
            fgPartList_ClickEvent(fgPartList, New EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.Down Then
            fgPartList.Text = Trim(txtEdit.Text)
            If fgPartList.Row = fgPartList.Rows - 1 Then
                fgPartList.Row = 1
            Else
                fgPartList.Row = fgPartList.Row + 1
            End If
            fgPartList_ClickEvent(fgPartList, New EventArgs())
        End If

        IsSaveed = False

    End Sub

    ''' <summary>
    ''' 离开时保存其所填内容，并隐藏文本框
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub txtEdit_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEdit.Leave
        ' Writes back to oldRow/oldCol and then restores the grid's current cell, the same way
        ' cbInput_Leave does.
        Dim i, j As Integer

        'make sure we set the text back into the correct cell when
        'the text box loses focus
        'put any values typed into textbox 2 into flexgrid
        i = fgPartList.Row
        j = fgPartList.Col
        fgPartList.Row = oldRow
        fgPartList.Col = oldCol
        fgPartList.Text = Trim(txtEdit.Text)
        fgPartList.Row = i
        fgPartList.Col = j
        txtEdit.Visible = False
    End Sub

    ''' <summary>
    ''' 部件权限（是否可编辑）
    ''' </summary>
    ''' <param name="id">部件ID</param>
    ''' <returns>0-可编辑，1-他人编辑，2-已检入</returns>
    ''' <remarks></remarks>
    Private Function PartAssRight(ByVal id As String) As Integer
        '判断部件能否编辑，有三种结果：0-可编辑，1-他人编辑，2-已检入
        Dim currUser As String = ""
        ' Returns 0 when CheckObjEdit succeeds or when the user it reports is the current user, 2
        ' when it reports no user (checked in) and 1 when another user holds the part.
        Dim strId As String
        Dim strVer As String = ""
        Dim strState As String = ""

        strId = id
        ' Only currUser is read after the call; the version and state arguments are not used by
        ' the result.
        If BrlCommFunc.CheckObjEdit(strId, strVer, currUser, strState, True) Then
            'already checked out by yourself
            Return 0
        Else
            ' Any non-empty user other than g_PdmSystem.CurUser counts as checked out by another
            ' user.
            If currUser = "" Then
                '已检入
                Return 2
            ElseIf currUser = g_PdmSystem.CurUser Then
                'same state, allow checkin/undocheckout
                Return 0
            Else
                '被他人锁定
                Return 1
            End If
        End If
    End Function

    ''' <summary>
    ''' 产品BOM
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillStr()
        ' Fills the grid from the selected tree node; node tags look like prefix__id__..., and the
        ' prefix decides whether it is one part with its subparts, a group, a function group or a
        ' system part type.
        Dim objPartCol As Microsoft.VisualBasic.Collection         '部件集
        Dim objPart As New PDMPart                          '部件对象
        Dim objGroup As PDMPartGroup                        '扩展部件对象
        Dim objSubPart As New PDMPart
        Dim objNode As Windows.Forms.TreeNode               '节点对象
        Dim ParentNode As Windows.Forms.TreeNode
        Dim index As Integer
        Dim PartKey As String
        Dim NodeTg As String
        Dim i As Integer

        ' Nothing is selected: no reload, and toolbar states stay as they are.
        If tvPS.SelectedNode Is Nothing Then Exit Sub

        ' Refuses while rows are locked, so locked marks are not lost by a reload.
        If PartStatus = True Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PFirstSaveEditResuUnlock"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Image and document nodes carry no part properties; in a workflow only nodes captioned
        ' with the "l" resource text are accepted.
        If tvPS.SelectedNode.Text = ResourceComm.GetResourceInfo("M_picturetxt") Or tvPS.SelectedNode.Text = ResourceComm.GetResourceInfo("C_relateimgdoc") Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocNoEditPro"), MsgBoxStyle.Information)
            Exit Sub
        ElseIf Microsoft.VisualBasic.Left(CStr(tvPS.SelectedNode.Tag), 5) = "doc__" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocNoEditPro"), MsgBoxStyle.Information)
            Exit Sub
        ElseIf Not tvPS.SelectedNode.Text = ResourceComm.GetResourceInfo("l") And isWorkflow = True Then
            MsgBox(ResourceComm.GetResourceInfo("M_SubPartNotPackaged"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        Try
            objNode = tvPS.SelectedNode
            intKey = 0                                          '部件属性集中的键
            PartKey = CStr(objNode.Tag)
            index = InStr(1, PartKey, "__")
            ' The prefix is everything before the first "__"; e.g. a tag "prt__A1__2" gives "prt".
            NodeTg = Mid(PartKey, 1, index - 1)

            If NodeTg = "prd" Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_ProNotVStruPSPart"), MsgBoxStyle.Information)
            ElseIf NodeTg = "sys" Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_SysDocNotVStruPSPart"), MsgBoxStyle.Information)
            ElseIf NodeTg = "prt" Then
                ' Shrinking to the header and adding one row leaves a single blank row 1, which
                ' AddPartToFlex fills before appending the next slot.
                Me.fgPartList.Rows = 1
                Me.fgPartList.AddItem("1")
                objPart = New PDMPart
                ' After the prefix is removed, "A1__2" splits into id "A1" and version 2.
                PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                index = InStr(PartKey, "__")
                objPart.PartID = Microsoft.VisualBasic.Left(PartKey, index - 1)
                objPart.Ver = CShort(Mid(PartKey, index + 2))
                objPart.PartProperty = g_GetPartProp
                objPart.ViewType = Viewtype
                ' Outside the ZfjVer configuration, the root part needs Modify right on its master
                ' record, otherwise nothing is listed.
                If Not g_ClientConfig.ZfjVer Then
                    If Not g_RightClass.IfHasObjRight("partmaster", objPart.PartID, RoleRight.Modify, CStr(objPart.Ver)) Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToViewPartStru"), MsgBoxStyle.Information)
                        '没有查看部件结构的权限
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                objPart.GetProperty(Nothing)
                AddPartToFlex(objPart)
                intKey = intKey + 1

                objPartCol = objPart.SubPart
                For Each objSubPart In objPartCol
                    ' Only subparts with PartClass 0 are listed; others are skipped without a row.
                    If objSubPart.PartClass = 0 Then
                        objSubPart.GetProperty(Nothing)
                        AddPartToFlex(objSubPart)
                        intKey = intKey + 1
                    End If
                Next
                ' AddPartToFlex always leaves a trailing blank row; it is removed unless it is the
                ' only data row. Two parts, for example, leave Rows 4, trimmed to 3.
                If Me.fgPartList.Rows > 2 Then Me.fgPartList.Rows = Me.fgPartList.Rows - 1
                LblInfo.Text = ResourceComm.GetResourceInfo("C_status") & "：" & ResourceComm.GetResourceInfoReplace("M_EditPart") & _
                " [" & objPart.PartID & "]， " & ResourceComm.GetResourceInfo("C_rev") & CStr(objPart.Ver) & ""
            ElseIf NodeTg = "grp" Then

                Me.fgPartList.Rows = 1
                Me.fgPartList.AddItem("1")
                ' Group tags carry the parent id, parent version and group name: "grp__A1__2__G"
                ' gives SuperId "A1", SuperVer 2, Name "G".
                objGroup = New PDMPartGroup
                PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                index = InStr(PartKey, "__")
                objGroup.SuperId = Microsoft.VisualBasic.Left(PartKey, index - 1)
                PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                index = InStr(PartKey, "__")
                objGroup.SuperVer = CShort(Microsoft.VisualBasic.Left(PartKey, index - 1))
                objGroup.Name = Mid(PartKey, index + 2)
                objGroup.PartProperty = g_GetPartProp
                objGroup.ViewType = Viewtype
                objPartCol = objGroup.SubPart
                For Each objSubPart In objPartCol
                    If objSubPart.PartClass = 0 Then
                        objSubPart.GetProperty(Nothing)
                        '部件加入到列表：
                        AddPartToFlex(objSubPart)
                        intKey = intKey + 1
                    End If
                Next
                If Me.fgPartList.Rows > 2 Then Me.fgPartList.Rows = Me.fgPartList.Rows - 1
            ElseIf NodeTg = "fun" Then

                Me.fgPartList.Rows = 1
                Me.fgPartList.AddItem("1")
                objGroup = New PDMPartGroup
                PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                index = InStr(PartKey, "__")
                objGroup.SuperId = Microsoft.VisualBasic.Left(PartKey, index - 1)
                PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                index = InStr(PartKey, "__")
                objGroup.SuperVer = CShort(Microsoft.VisualBasic.Left(PartKey, index - 1))
                objGroup.Name = Mid(PartKey, index + 2)
                objGroup.PartProperty = g_GetPartProp
                objGroup.ViewType = Viewtype
                objPartCol = objGroup.SubPart
                For Each objSubPart In objPartCol
                    If objSubPart.PartClass = 0 Then
                        objSubPart.GetProperty(Nothing)
                        '部件加入到列表：
                        AddPartToFlex(objSubPart)
                        intKey = intKey + 1
                    End If
                Next
                If Me.fgPartList.Rows > 2 Then Me.fgPartList.Rows = Me.fgPartList.Rows - 1

            ElseIf NodeTg = "spt" Then     '系统部件类型节点
                Me.fgPartList.Rows = 1
                Me.fgPartList.AddItem("1")
                ' System part type nodes list the parts found as the node's children after
                ' expansion; no children means an empty grid.
                Call tvPS.TvExpand(objNode)

                If objNode.GetNodeCount(False) = 0 Then
                    Me.Cursor = Cursors.Arrow
                    Exit Sub
                End If
                ParentNode = objNode.FirstNode
                PartKey = CStr(ParentNode.Tag)
                ' When the first child has an empty tag, TvExpand1 is called and the first child
                ' is read again; if there is still none, the method stops.
                If PartKey = "" Then
                    Call tvPS.TvExpand1(objNode)
                    ParentNode = objNode.FirstNode
                    If Not ParentNode Is Nothing Then
                        PartKey = CStr(ParentNode.Tag)
                    Else
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                objPart = New PDMPart
                PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                index = InStr(PartKey, "__")
                objPart.PartID = Microsoft.VisualBasic.Left(PartKey, index - 1)
                objPart.Ver = CShort(Mid(PartKey, index + 2))
                objPart.PartProperty = g_GetPartProp
                objPart.GetProperty(Nothing)
                AddPartToFlex(objPart)
                intKey = intKey + 1
                ' The first child is handled above, so the loop walks the remaining count - 1
                ' siblings through NextNode.
                For i = 1 To objNode.GetNodeCount(False) - 1
                    ParentNode = ParentNode.NextNode
                    PartKey = CStr(ParentNode.Tag)
                    objPart = New PDMPart
                    PartKey = Mid(PartKey, InStr(PartKey, "__") + 2)
                    index = InStr(PartKey, "__")
                    objPart.PartID = Microsoft.VisualBasic.Left(PartKey, index - 1)
                    objPart.Ver = CShort(Mid(PartKey, index + 2))
                    objPart.PartProperty = g_GetPartProp
                    objPart.GetProperty(Nothing)
                    AddPartToFlex(objPart)
                    intKey = intKey + 1
                Next
                If Me.fgPartList.Rows > 2 Then Me.fgPartList.Rows = Me.fgPartList.Rows - 1
            End If
            ' With no rows added, lock and save stay disabled; otherwise lock is offered only
            ' outside a workflow, since workflow rows are already editable.
            If intKey = 0 Then
                TlBar.Items("subpart").Enabled = True
                TlBar.Items("lock").Enabled = False
                TlBar.Items("unlock").Enabled = False
                If g_FunctionConfig.HasTechnics = True Then
                    TlBar.Items("tech").Enabled = False
                End If
                TlBar.Items("save").Enabled = False
                TlBar.Items("tuichu").Enabled = True
                TlBar.Items("cancle").Enabled = True
            Else
                TlBar.Items("subpart").Enabled = True
                TlBar.Items("lock").Enabled = Not (isWorkflow)
                TlBar.Items("unlock").Enabled = False
                If g_FunctionConfig.HasTechnics = True Then
                    If isWorkflow = True Then
                        TlBar.Items("tech").Enabled = True
                    Else
                        TlBar.Items("tech").Enabled = False
                    End If
                End If
                TlBar.Items("save").Enabled = True
                TlBar.Items("tuichu").Enabled = True
                TlBar.Items("cancle").Enabled = False
            End If
            Me.Cursor = Cursors.Arrow

        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' 将objPart添加到flex表格中
    ''' </summary>
    ''' <param name="objPart"></param>
    ''' <remarks></remarks>
    Private Sub AddPartToFlex(ByVal objPart As PDMPart)
        ' Fills the row at Rows-1, the blank slot the caller prepared, then appends a new blank
        ' row; callers trim the final blank.
        Dim k As Integer
        Dim isReadOnlyRow As Boolean
        Dim index As Integer
        index = Me.fgPartList.Rows - 1
        Me.fgPartList.set_RowHeight(index, 320)
        Me.fgPartList.set_TextMatrix(index, 1, objPart.PartID)
        Me.fgPartList.set_TextMatrix(index, 2, objPart.GetValue("name"))
        Me.fgPartList.set_TextMatrix(index, 3, CStr(objPart.Ver))
        Me.fgPartList.set_TextMatrix(index, PropNums + 4, objPart.Creater)
        Me.fgPartList.set_TextMatrix(index, PropNums + 5, objPart.VerCreateTime)

        ' Workflow rows are always treated as checked out by the current user; otherwise
        ' PartAssRight decides between other user (1), checked in (2) and own checkout (0).
        If isWorkflow = True Then
            isReadOnlyRow = False
            Me.fgPartList.set_TextMatrix(index, PropNums + 6, "CheckoutBySelf")
            Me.fgPartList.set_TextMatrix(index, 0, "*" & CStr(index))
        Else
            If Me.PartAssRight(fgPartList.get_TextMatrix(index, 1)) = 1 Then                            '判断状态
                isReadOnlyRow = True
                Me.fgPartList.set_TextMatrix(index, PropNums + 6, "CheckoutByOther")                '标识：已被他人锁定
                Me.fgPartList.set_TextMatrix(index, 0, CStr(index))                                                  '标识：未锁定
            ElseIf Me.PartAssRight(fgPartList.get_TextMatrix(index, 1)) = 2 Then
                isReadOnlyRow = True
                Me.fgPartList.set_TextMatrix(index, PropNums + 6, "Effective")                              '标识：已检入
                Me.fgPartList.set_TextMatrix(index, 0, CStr(index))                                                  '标识：未锁定
            Else
                isReadOnlyRow = False
                Me.fgPartList.set_TextMatrix(index, PropNums + 6, "CheckoutBySelf")                       '标识：己锁定
                Me.fgPartList.set_TextMatrix(index, 0, "*" & CStr(index))                                           '标识：己锁定

            End If
        End If

        fgPartList.Row = index
        For k = 1 To 3
            fgPartList.Col = k
            fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
        Next
        ' Steps down from the last column to Cols-3, greying status, create time and creator,
        ' which are never editable.
        For k = Me.fgPartList.Cols - 1 To Me.fgPartList.Cols - 3 Step -1
            fgPartList.Col = k
            fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
        Next

        ' Property values land in the columns stored in PartproEdit(2, k); read-only rows also
        ' grey each property cell.
        For k = 1 To PropNums
            fgPartList.set_TextMatrix(index, CInt(PartproEdit(2, k)), objPart.GetValue(PartproEdit(0, k)))
            If isReadOnlyRow Then
                fgPartList.Row = index
                fgPartList.Col = CInt(PartproEdit(2, k))
                fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
            End If
        Next

        ' In a workflow the name cell gets the editable colour when Modify right holds (the IIf
        ' always yields Modify here), and property cells without Modify right are greyed.
        If isWorkflow = True Then
            Me.fgPartList.Col = 2
            If g_RightClass.IfHasPropRight("part", "name", IIf(isWorkflow = False, RoleRight.ReadRight, RoleRight.Modify), _
                fgPartList.get_TextMatrix(index, 1), CShort(fgPartList.get_TextMatrix(index, 3))) Then
                fgPartList.CellBackColor = _
                ColorTranslator.FromOle(&H80000005)
            End If

            For k = 1 To PropNums
                Me.fgPartList.Col = 3 + k
                If Not g_RightClass.IfHasPropRight("part", PartproEdit(0, k), RoleRight.Modify, _
                     fgPartList.get_TextMatrix(index, 1), CShort(fgPartList.get_TextMatrix(index, 3))) Then
                    fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))
                End If
            Next
        End If
        ' Creates the next empty slot for the following call.
        Me.fgPartList.Rows = Me.fgPartList.Rows + 1
    End Sub

    ''' <summary>
    ''' 查询部件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub partquery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles partquery.Click
        ' Blocked while rows are locked so a new query cannot discard them.
        If PartStatus = True Then    '部件状态
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PFirstDisCurrLockPart"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.queryString = ""
        Dim strPartrevResult As String
        strPartrevResult = UilCommFunc.QueryString("partrevision", _
            ResourceComm.GetResourceInfo("l"), "")  '查询语句(从PDM数据库中提取所需数据)
        ' An empty query (for example a cancelled dialog) keeps the previous query and grid.
        If strPartrevResult = "" Then Exit Sub
        queryString = strPartrevResult

        ' Query results show without the tree pane.
        Me.SplitContainer1.SplitterDistance = 0
        InitFg()
    End Sub

    ''' <summary>
    ''' Runs queryString through PDMObjects and writes one row per record, with null database values
    ''' shown as empty text; the grey/white cell colours set here later decide what
    ''' fgPartList_ClickEvent lets the user edit.
    ''' </summary>
    Private Sub InitFg()
        Dim i As Integer
        Dim objPartCol As PDMObjects
        Dim cellColor As System.Drawing.Color
        Dim columnIndex As Integer
        Try
            objPartCol = New PDMObjects

            objPartCol.Init(queryString)
            i = 1
            Dim bCanLock As Boolean
            ' Shrinking to the header and regrowing to 2 drops every previous data row; with no
            ' records, a single blank row 1 remains.
            Me.fgPartList.Rows = 1
            Me.fgPartList.Rows = 2
            Do Until objPartCol.EOF
                Me.fgPartList.Rows = i + 1
                Me.fgPartList.set_RowHeight(i, 320)
                Me.fgPartList.set_TextMatrix(i, 0, CStr(i))
                Me.fgPartList.Row = i

                Me.fgPartList.Col = 1
                Me.fgPartList.set_TextMatrix(i, 1, Trim(objPartCol.GetValue("id").ToString()))
                Me.fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))
                Me.fgPartList.Col = 2
                Me.fgPartList.set_TextMatrix(i, 2, Trim(CStr(IIf(IsDBNull(objPartCol.GetValue("name")), "", objPartCol.GetValue("name").ToString()))))
                Me.fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))
                Me.fgPartList.Col = 3
                Me.fgPartList.set_TextMatrix(i, 3, Trim(CStr(IIf(IsDBNull(objPartCol.GetValue("version")), "", objPartCol.GetValue("version").ToString()))))
                Me.fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))

                Me.fgPartList.Col = PropNums + 4
                Me.fgPartList.set_TextMatrix(i, PropNums + 4, Trim(CStr(IIf(IsDBNull(objPartCol.GetValue("Creater")), "", objPartCol.GetValue("Creater").ToString()))))
                Me.fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))
                Me.fgPartList.Col = PropNums + 5
                Me.fgPartList.set_TextMatrix(i, PropNums + 5, Trim(CStr(IIf(IsDBNull(objPartCol.GetValue("createtime")), "", objPartCol.GetValue("createtime").ToString()))))
                Me.fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))

                '新增一列，代表“状态”
                Me.fgPartList.Col = PropNums + 6
                Me.fgPartList.CellBackColor = _
                    ColorTranslator.FromOle(RGB(218, 226, 237))

                '所选部件锁定状态：
                If Me.PartAssRight(fgPartList.get_TextMatrix(i, 1)) = 0 Then       '已锁定, 通过部件ID(包含版本号）来判断
                    Me.fgPartList.set_TextMatrix(i, PropNums + 6, "CheckoutBySelf")          '标识：已锁定
                    Me.fgPartList.set_TextMatrix(i, 0, "*" & CStr(i))                                    '标识：已锁定
                    cellColor = Color.White                                                                        '标识：已锁定 ' 白色
                    bCanLock = True
                ElseIf Me.PartAssRight(fgPartList.get_TextMatrix(i, 1)) = 1 Then
                    Me.fgPartList.set_TextMatrix(i, PropNums + 6, "CheckoutByOther")         '已被他人锁定
                    cellColor = ColorTranslator.FromOle(RGB(218, 226, 237))         '标识：已被他人锁定
                    bCanLock = False
                Else
                    Me.fgPartList.set_TextMatrix(i, PropNums + 6, "Effective")         '已检入
                    cellColor = ColorTranslator.FromOle(RGB(218, 226, 237))         '标识：已检入
                    bCanLock = False
                End If

                For columnIndex = 1 To PropNums
                    Me.fgPartList.set_TextMatrix(i, 3 + columnIndex, CStr(IIf(IsDBNull(objPartCol.GetValue(PartproEdit(0, columnIndex))), "", objPartCol.GetValue(PartproEdit(0, columnIndex)).ToString())))
                    ' For editable rows, the name cell and each property cell turn white when the
                    ' Browse right holds for them; the name check repeats once per property
                    ' column.
                    If bCanLock Then
                        Me.fgPartList.Row = i
                        Me.fgPartList.Col = 2
                        If g_RightClass.IfHasPropRight("part", "name", RoleRight.Browse, Me.fgPartList.get_TextMatrix(i, 1), CShort(Me.fgPartList.get_TextMatrix(i, 3))) Then
                            Me.fgPartList.CellBackColor = Color.White
                        End If
                    End If
                    Me.fgPartList.Row = i
                    Me.fgPartList.Col = 3 + columnIndex
                    If bCanLock Then
                        If g_RightClass.IfHasPropRight("part", PartproEdit(0, columnIndex), RoleRight.Browse, Me.fgPartList.get_TextMatrix(i, 1), CShort(Me.fgPartList.get_TextMatrix(i, 3))) Then
                            Me.fgPartList.CellBackColor = Color.White
                        Else

                            Me.fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))

                        End If
                    Else
                        Me.fgPartList.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
                    End If
                Next

                objPartCol.MoveNext()
                i = i + 1
            Loop
            TlBar.Items("subpart").Enabled = False
            TlBar.Items("lock").Enabled = True
            TlBar.Items("unlock").Enabled = False
            ' Saving is allowed only when at least one record was read (i passed 1).
            TlBar.Items("save").Enabled = (i > 1)
            TlBar.Items("tuichu").Enabled = True
            TlBar.Items("cancle").Enabled = False
            If g_FunctionConfig.HasTechnics = True Then
                TlBar.Items("tech").Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 锁定部件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lock.Click
        ' Toolbar state after locking depends on whether PartLock marked any row; in both cases
        ' save and cancel become available.
        Call PartLock()
        If LockNums > 0 Then

            TlBar.Items("subpart").Enabled = True
            TlBar.Items("lock").Enabled = False
            TlBar.Items("unlock").Enabled = True
            If g_FunctionConfig.HasTechnics = True Then
                TlBar.Items("tech").Enabled = True
            End If
            TlBar.Items("save").Enabled = True
            TlBar.Items("tuichu").Enabled = True
            TlBar.Items("cancle").Enabled = True
        Else
            TlBar.Items("subpart").Enabled = True
            TlBar.Items("lock").Enabled = False
            TlBar.Items("unlock").Enabled = False
            If g_FunctionConfig.HasTechnics = True Then
                ' The cost information button is tied to whether the grid holds a first part id.
                If fgPartList.get_TextMatrix(1, 1) = "" Then
                    TlBar.Items("tech").Enabled = False
                Else
                    TlBar.Items("tech").Enabled = True
                End If
            End If
            TlBar.Items("save").Enabled = True
            TlBar.Items("tuichu").Enabled = True
            TlBar.Items("cancle").Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 取消编辑
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancle.Click
        ' Rebuilding the grid from its source drops unsaved edits and the "*" marks added by
        ' PartLock, keeping only marks that PartAssRight reports for own checkouts.
        If MsgBox(ResourceComm.GetResourceInfo("M_CancelAbanAllEditCont"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        PartStatus = False '设部件状态：不能解锁
        IsSaveed = True
        ' IsDispStr records whether the grid came from a query or from the tree, so the same
        ' source is reloaded.
        If IsDispStr = False Then
            Call InitFg()
        Else
            Call FillStr()
        End If
    End Sub

    ''' <summary>
    ''' 保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save.Click
        Me.Cursor = Cursors.WaitCursor
        ' All updates below share one global transaction: either every "*" row is written or, on
        ' any exception, all are rolled back.
        AccessDatabase.StartGlobalTransaction()
        Try
            Dim strSql, strValue As String
            Dim i, index As Integer
            For i = 1 To fgPartList.Rows - 1
                ' Only rows carrying the "*" marker are written; the name goes to the partrevision
                ' row (id and version) and to the pmaster row (id only).
                If Mid(fgPartList.get_TextMatrix(i, 0), 1, 1) = "*" Then
                    strSql = "update partrevision set name='" & Replace(fgPartList.get_TextMatrix(i, 2), "'", "''") & _
                    "' where id='" & Replace(fgPartList.get_TextMatrix(i, 1), "'", "''") & "' and version=" & CInt(fgPartList.get_TextMatrix(i, 3))
                    AccessDatabase.ExecuteNonQuery(strSql)
                    strSql = "update pmaster set name='" & Replace(fgPartList.get_TextMatrix(i, 2), "'", "''") & _
                    "' where id='" & Replace(fgPartList.get_TextMatrix(i, 1), "'", "''") & "'"
                    AccessDatabase.ExecuteNonQuery(strSql)

                    For index = 1 To PropNums
                        ' A blank cell is stored as NULL; other values are quoted, with single
                        ' quotes doubled, into the column named by PartproEdit(0, index).
                        If Trim(fgPartList.get_TextMatrix(i, index + 3)) = "" Then
                            strValue = "NULL"
                            strSql = "update partrevision set " & PartproEdit(0, index) & "=" & strValue & _
                                    " where id='" & Replace(fgPartList.get_TextMatrix(i, 1), "'", "''") & "' and version=" & CInt(fgPartList.get_TextMatrix(i, 3))
                            AccessDatabase.ExecuteNonQuery(strSql)
                        Else
                            strSql = "update partrevision set " & PartproEdit(0, index) & "='" & Replace(fgPartList.get_TextMatrix(i, index + 3), "'", "''") & _
                                            "' where id='" & Replace(fgPartList.get_TextMatrix(i, 1), "'", "''") & "' and version=" & CInt(fgPartList.get_TextMatrix(i, 3))
                            AccessDatabase.ExecuteNonQuery(strSql)

                        End If
                    Next
                End If
            Next
            ' IsSaveed becomes True only after a successful commit, which is what unlock_Click and
            ' the closing prompt check.
            AccessDatabase.CommitGlobalTransaction()
            LblInfo.Text = ResourceComm.GetResourceInfoReplace("M_StaPartInforBulkUpd")

            IsSaveed = True
            TlBar.Items("cancle").Enabled = False
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' 解锁
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub unlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles unlock.Click
        ' Unlock is refused until the edits are saved or cancelled, because PartUnlock greys the
        ' rows and save_Click skips unmarked rows.
        If Not IsSaveed Then
            MsgBox(ResourceComm.GetResourceInfo("M_PFirstSaveCurrEditPro"), MsgBoxStyle.Information)     '请先保存当前编辑
            Exit Sub
        End If
        Call PartUnlock()

        PartStatus = False '设部件状态设为：能被解锁（Ture 已被锁定，False 能被解锁）
        TlBar.Items("subpart").Enabled = True
        TlBar.Items("lock").Enabled = True
        TlBar.Items("unlock").Enabled = False
        If g_FunctionConfig.HasTechnics = True Then
            TlBar.Items("tech").Enabled = False
        End If
        TlBar.Items("save").Enabled = False
        TlBar.Items("tuichu").Enabled = True
        TlBar.Items("cancle").Enabled = False
    End Sub

    ''' <summary>
    ''' 进入resourceCtrl时
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub resourceCtrl_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resourceCtrl.Enter
        ' Starts the resource control with the text of the grid's current cell, or empty text when
        ' the cell is blank.
        If fgPartList.get_TextMatrix(fgPartList.Row, fgPartList.Col) <> "" Then
            resourceCtrl.Text = fgPartList.get_TextMatrix(fgPartList.Row, fgPartList.Col)         '文本框显示当前flex表格中的内容
        Else
            resourceCtrl.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' 当离开resourceCtrl时，显示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub resourceCtrl_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resourceCtrl.Leave
        ' Same write-back as the other Leave handlers: the text goes to oldRow/oldCol and the
        ' current cell is then restored.
        Dim i, j As Integer
        i = fgPartList.Row
        j = fgPartList.Col
        fgPartList.Row = oldRow
        fgPartList.Col = oldCol
        fgPartList.Text = Trim(resourceCtrl.Text)

        fgPartList.Row = i
        fgPartList.Col = j
        resourceCtrl.Visible = False
    End Sub

    '打开部件对话框
    Dim WithEvents myRelatedPart As FrmPartList

    ''' <summary>
    ''' 结构查询
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub struquery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles struquery.Click
        '当查询按钮被按时，要检查在部件是否已解锁
        If PartStatus = True Then    '部件状态(未解锁前为False)
            ' Blocked while rows are locked; the chosen part arrives later through
            ' myRelatedPart_RelatePart.
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PFirstDisCurrLockPart"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Keeping the dialog in a WithEvents field is what connects its RelatePart event to the
        ' handler below.
        myRelatedPart = CType(UilPartCommFunc.QueryPart(Nothing, 0, True), FrmPartList)
    End Sub

    ''' <summary>
    ''' 删除节点，并重绘部件属性（重定义原始属性值）
    ''' </summary>
    ''' <param name="colObj"></param>
    ''' <remarks></remarks>
    Private Sub myRelatedPart_RelatePart(ByVal colObj As Microsoft.VisualBasic.Collection) Handles myRelatedPart.RelatePart
        ' The first collection item is a string array holding the part id and version; an empty
        ' collection changes nothing.
        If colObj.Count > 0 Then
            Dim strPartId() As String = CType(colObj.Item(1), String())
            '选择部件后，树和flex重绘：
            tvPS.Nodes.Clear()
            ' The structure tree is rebuilt with this part as root, in non-product, non-document
            ' mode.
            Dim objRootPart As New Evvovo.FenmeNo.BRL.Part.PDMPart
            objRootPart.PartID = strPartId(0)
            objRootPart.Ver = CInt(strPartId(1))
            objRootPart.PartProperty = g_GetPartProp
            objRootPart.GetProperty(Nothing)
            objRootPart.ViewType = Viewtype
            tvPS.RootPart = objRootPart
            tvPS.DocType = 0
            tvPS.IsDate = False
            tvPS.IsCfg = False
            tvPS.IsProduct = False
            tvPS.ViewType = Viewtype
            tvPS.AllowExpand = True
            tvPS.AttrSet = New Microsoft.VisualBasic.Collection()
            tvPS.AttrSortSet = New Microsoft.VisualBasic.Collection()
            tvPS.InitTreeView()
            ' Reopens the tree pane; IsDispStr makes cancel reload from the tree.
            Me.SplitContainer1.SplitterDistance = 200
            IsDispStr = True '重定义原始属性值
            TlBar.Items("subpart").Enabled = True
            TlBar.Items("lock").Enabled = False
            TlBar.Items("unlock").Enabled = False
            If g_FunctionConfig.HasTechnics = True Then
                TlBar.Items("tech").Enabled = False
            End If
            TlBar.Items("save").Enabled = False
            TlBar.Items("tuichu").Enabled = True
            TlBar.Items("cancle").Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 子部件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub subpart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles subpart.Click
        Call FillStr()
    End Sub

    ''' <summary>
    ''' 通过产品结构查询 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub prdquery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles prdquery.Click
        '当查询按钮被按时，要检查在部件是否已解锁
        If PartStatus = True Then    '部件状态(未解锁前为False)
            ' Product selection goes through the delegate registered by the host form; without
            ' one, a message is shown instead.
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PFirstDisCurrLockPart"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim prdid, prdcode As String
        prdid = ""
        prdcode = ""

        If Not delegateQueryPrd Is Nothing Then
            Dim res As String = delegateQueryPrd.Invoke()
            If res = "" Then
                Exit Sub
            End If
            ' The delegate returns "id@code", split at the first "@", e.g. "P1@C1" gives id "P1"
            ' and code "C1".
            Dim i As Integer = InStr(res, "@")
            prdid = Mid(res, 1, i - 1)
            prdcode = Mid(res, i + 1)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_Delegatefail"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' The tree is rebuilt in product mode; lock and save stay off until a node is loaded
        ' through subpart.
        IsDispStr = True '这行代码保证查询完弹出信息窗后，点击放弃不会缩小附件的order表（重定义原始属性值）
        '选择部件类型后，树和flex重绘：
        tvPS.Nodes.Clear()
        tvPS.ProductId = prdid
        tvPS.ProductCode = prdcode
        tvPS.DocType = 0
        tvPS.IsDate = False
        tvPS.IsCfg = False
        tvPS.IsProduct = True
        tvPS.ViewType = Viewtype
        tvPS.AllowExpand = True
        tvPS.AttrSet = New Microsoft.VisualBasic.Collection()
        tvPS.AttrSortSet = New Microsoft.VisualBasic.Collection()
        tvPS.InitTreeView()
        SplitContainer1.SplitterDistance = 200
        Me.Cursor = Cursors.Arrow
        '修改工具按钮
        TlBar.Items("subpart").Enabled = True
        TlBar.Items("lock").Enabled = False
        TlBar.Items("unlock").Enabled = False
        If g_FunctionConfig.HasTechnics = True Then
            TlBar.Items("tech").Enabled = False
        End If
        TlBar.Items("save").Enabled = False
        TlBar.Items("tuichu").Enabled = True
        TlBar.Items("cancle").Enabled = False
    End Sub

    ''' <summary>
    ''' 退出
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tuichu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tuichu.Click
        Me.Close()
    End Sub
    '这里涉及到窗体间产品代理的问题
    Public Delegate Function QueryProductDelegate() As String
    ''' <summary>
    ''' Set by RegisterDelegateForCallback and cleared by UnRegisterDelegateForCallback;
    ''' prdquery_Click checks it for Nothing before each use.
    ''' </summary>
    Dim delegateQueryPrd As QueryProductDelegate
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As QueryProductDelegate)

        Me.delegateQueryPrd = delegateInstance

    End Sub

    Public Sub UnRegisterDelegateForCallback()

        Me.delegateQueryPrd = Nothing

    End Sub



    '打开文档对话框
    Dim WithEvents myRelatedDoc As Document.FrmDocManage
    ''' <summary>
    ''' 文档查询
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub changequery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles changequery.Click
        ' Opens the document manager in system-document query mode; the chosen document arrives
        ' through myRelatedDoc_RelateDoc.
        myRelatedDoc = New Document.FrmDocManage           '实例化一个窗体对象
        With myRelatedDoc
            .bQuery = True
            .Text = ResourceComm.GetResourceInfo("M_sysDoucument") & ResourceComm.GetResourceInfo("C_select")
            .IsSystemDocQuery = True
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' 打开文档对话框
    ''' </summary>
    ''' <param name="colObj">文档信息</param>
    ''' <remarks></remarks>
    Private Sub myRelatedDoc_RelateDoc(ByVal colObj As Microsoft.VisualBasic.Collection) Handles myRelatedDoc.RelateDoc
        ' The first element of the first item is the system document id, passed on to ViewPsm.
        If colObj.Count > 0 Then
            Dim strArray() As String = CType(colObj.Item(1), String())
            ViewPsm(strArray(0))
        End If
    End Sub

    ''' <summary>
    ''' 按系统文档查看部件结构
    ''' </summary>
    ''' <param name="sysDocId">系统文档ID</param>
    ''' <remarks></remarks>
    Private Sub ViewPsm(ByVal sysDocId As String)
        '选择部件类型后，树和flex重绘：
        tvPS.Nodes.Clear()
        ' Document type 1 builds the tree from a system document, unlike the part (0) and product
        ' trees; it reopens the tree pane and sets IsDispStr.
        tvPS.DocId = sysDocId
        tvPS.DocType = 1
        tvPS.IsDate = False
        tvPS.IsCfg = False
        tvPS.IsProduct = False
        tvPS.ViewType = Viewtype
        tvPS.AllowExpand = True
        tvPS.AttrSet = New Microsoft.VisualBasic.Collection()
        tvPS.AttrSortSet = New Microsoft.VisualBasic.Collection()
        tvPS.InitTreeView()
        SplitContainer1.SplitterDistance = 200
        IsDispStr = True    '重定义原始属性值
        '修改工具按钮
        TlBar.Items("subpart").Enabled = True
        TlBar.Items("lock").Enabled = False
        TlBar.Items("unlock").Enabled = False
        If g_FunctionConfig.HasTechnics = True Then
            TlBar.Items("tech").Enabled = False
        End If
        TlBar.Items("save").Enabled = False
        TlBar.Items("tuichu").Enabled = True
        TlBar.Items("cancle").Enabled = False
    End Sub

    ''' <summary>
    ''' 工具栏事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TlBar_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TlBar.ItemClicked
        ' Any toolbar click first commits a visible text box or combo box into the grid and hides
        ' it, so commands such as save see the edited value.
        If txtEdit.Visible = True Then
            txtEdit_Leave(txtEdit, New System.EventArgs)
        End If
        If cbInput.Visible = True Then
            cbInput_Leave(cbInput, New System.EventArgs)
        End If

    End Sub

    ''' <summary>
    ''' 选择帮助文档菜单事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tvPS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvPS.MouseUp
        ' Only a right-click on a selected node attaches the context menu; "fld" nodes return
        ' before it is attached.
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Return
        End If

        Dim theNode As Windows.Forms.TreeNode = tvPS.SelectedNode
        If theNode Is Nothing Then
            Exit Sub
        End If
        Me.ToolStripMenuItemViewDoc.Enabled = False
        Dim strTmp As String = Microsoft.VisualBasic.Left(CStr(theNode.Tag), 3)

        ' The first three tag characters pick the node kind; only "doc" nodes enable viewing a
        ' document.
        Select Case strTmp
            Case "prd", "prt", "grp", "fun"
                Me.ToolStripMenuItemViewDoc.Enabled = False
            Case "fld"
                Exit Sub
            Case "doc"
                Me.ToolStripMenuItemViewDoc.Enabled = True
            Case "sys"
                Me.ToolStripMenuItemViewDoc.Enabled = False
        End Select
        CType(Me.tvPS, Control).ContextMenuStrip = ContextMenuStrip1

    End Sub

    ''' <summary>
    ''' 查看文档
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemViewDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemViewDoc.Click
        Me.Cursor = Cursors.WaitCursor
        Dim theNode As Windows.Forms.TreeNode = tvPS.SelectedNode

        ' The node name looks like "doc__TYPE__..."; searching from position 5 skips the prefix's
        ' separator, e.g. "doc__DT__x" gives index 8 and DocType "DT".
        Dim index As Integer = InStr(5, theNode.Name, "__")
        Dim DocType As String
        Dim NodeTg As String = CStr(theNode.Tag)
        ' Dropping the five-character prefix leaves "id__version", e.g. "D9__3" gives DocId "D9"
        ' and version 3.
        NodeTg = Mid(NodeTg, 6)
        Dim index1 As Integer = InStr(NodeTg, "__")
        Dim DocId As String = Microsoft.VisualBasic.Left(NodeTg, index1 - 1)
        Dim Ver As String = Mid(NodeTg, index1 + 2)

        DocType = Mid(theNode.Name, 6, index - 6)

        Dim strDocTypeName As String = g_DocType.GetTypeName(DocType)
        Call UilDocCommFunc.OpenDoc(DocType, strDocTypeName, DocId, CInt(Ver), PDMGlobal.OpType.View, Me)

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class

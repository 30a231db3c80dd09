' A form for adding, modifying, copying or viewing a project, laid out as a two-column grid of
' property name and value built from the property list of class "prj". Load sets the title from
' Operate, then InitData fills one row per property and, in every mode except Add, reads the
' stored project to fill the values. Clicking a value cell places an editor over it: a date
' picker, a checked combo, a combo or a select button. The editor's Leave handler writes its text
' back to CurrentCell, and scrolling forces that write-back. OK collects values by row Tag,
' validates them, saves through PrjCommfunc, then stores the message receiver and reminder days on
' the project.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.Common

Public Class FrmProjectEdit
    ''' <summary>
    ''' Sets the window title, which cells can be edited and which save path OK takes; it must be
    ''' set before the form loads.
    ''' </summary>
    Public Operate As OpType
    ''' <summary>
    ''' Filled by OK in Add or Copy mode from the value cell of the first grid row, so the caller
    ''' can read the id after the dialog returns.
    ''' </summary>
    Public NewProjectId As String
    ''' <summary>
    ''' Key of the project to load in every mode but Add, and the key passed to ModifyPrjOrTsk when
    ''' saving in Modify mode.
    ''' </summary>
    Public ModifyProjectId As String
    Public ModifyProjectName As String
    ''' <summary>
    ''' Holds the property definitions for class "prj". Each entry gets one grid row, CellClick
    ''' looks entries up by name, and OK walks the list in order to collect and check values.
    ''' </summary>
    Dim colProperties As ColProperties
    ''' <summary>
    ''' The organisation stored on the project when the form opened; it is only read when Operate is
    ''' not Add.
    ''' </summary>
    Dim oldPrjOrg As String
    Private Sub FrmProjectEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitText()
        ' ButtonId, which regenerates the id, is made visible only when adding.
        If Operate = OpType.Add Then
            Me.Text = ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("C_Project")
            ButtonId.Visible = True
        ElseIf Operate = OpType.Modify Then
            Me.Text = ResourceComm.GetResourceInfo("C_update") + ResourceComm.GetResourceInfo("C_Project")
        ElseIf Operate = OpType.Copy Then
            Me.Text = ResourceComm.GetResourceInfo("C_copy") + ResourceComm.GetResourceInfo("C_Project")
        Else
            Me.Text = ResourceComm.GetResourceInfo("C_view") + ResourceComm.GetResourceInfo("C_Project")
        End If
        InitData()
    End Sub

    ''' <summary>
    ''' Puts localized text on the grid headers and the two buttons.
    ''' </summary>
    Private Sub InitText()
        Column1.HeaderText = ResourceComm.GetResourceInfo("C_proname")
        Column2.HeaderText = ResourceComm.GetResourceInfo("C_propertyval")
        ButtonOk.Text = ResourceComm.GetResourceInfo("C_confirm")
        ButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
    End Sub
    Private Sub InitData()
        ' ClsId must be set before ClassprosInitialize so that the list loads the "prj"
        ' definitions.
        colProperties = New ColProperties
        colProperties.ClsId = "prj"
        colProperties.ClassprosInitialize()

        ' Clearing the rows first means a repeated call rebuilds the grid instead of appending a
        ' second set of rows.
        DataGridViewAttr.Rows.Clear()

        Dim CurProject As PDMProject
        ' CurProject is assigned only here, and the later reads of it all sit in branches that run
        ' when Operate is not Add.
        If Operate <> OpType.Add Then
            CurProject = New PDMProject
            ' Single quotes in the id are doubled before it goes into the where clause, so ab'c
            ' becomes ab''c.
            CurProject.DbSelect("where id ='" & Replace(ModifyProjectId, "'", "''") & "'")

            oldPrjOrg = CurProject.GetPropValue("proorg")
        End If

        For Each cls As ClassProperty In colProperties
            DataGridViewAttr.Rows.Add()

            ' Cells(0) shows the display alias, while the row Tag keeps the internal property
            ' name. GetProjectRow, CellClick and OK all find rows by this Tag.
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = cls.PdmAlias
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = cls.Name

            If Operate = OpType.Add Then
                If cls.Name = "id" Then
                    ' A new id is "PRJ" plus 17 digits of server time, from year down to
                    ' milliseconds, which gives 20 characters.
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = "PRJ" & Format(DelCommFunc.GetServerTime, "yyyyMMddHHmmssfff")
                    ' A Silver background also marks a cell as locked, because CellClick makes any
                    ' Silver cell read-only and opens no editor for it.
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
                Else
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = ""
                End If
            ElseIf Operate = OpType.Copy Then
                If cls.Name = "id" Then
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = "PRJ" & Format(DelCommFunc.GetServerTime, "yyyyMMddHHmmssfff")
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
                Else
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = CurProject.GetPropValue(cls.Name)
                End If
            Else
                Dim strPropVale As String = CurProject.GetPropValue(cls.Name)
                If cls.Name = "id" Then
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = strPropVale
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver

                ElseIf cls.Name = "manager" Then
                    If strPropVale = "" Then
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = ""
                    Else
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = strPropVale & "(" & Define.g_Person.GetPsnName(strPropVale) & ")"
                    End If

                ElseIf cls.Name = "proorg" Then
                    If strPropVale = "" Then
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = ""
                    Else
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = strPropVale & "(" & PrjCommfunc.GetOrgNameById(strPropVale) & ")"
                    End If

                Else
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value = strPropVale
                End If
            End If

            ' In View mode every value cell becomes read-only and Silver, so CellClick never opens
            ' an editor.
            If Operate = OpType.View Then
                DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True

                If Not (cls.Name = "manager" Or cls.Name = "proorg") Then
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
                Else
                    If Operate = OpType.View Then
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
                    End If

                End If

            End If

            Select Case LCase(cls.Name)
                ' Actual start and end times are locked in every mode.
                Case "starttime", "endtime"
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver

                ' These rows are hidden, not removed, so OK still collects their values.
                Case "createtime", "status", "state", "creator", "securitylevel"
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Visible = False
            End Select
        Next
        ' A new project starts with an empty receiver box and 1 in the days box.
        If Me.Operate = OpType.Add Then
            txtReceive.Text = ""
            txtBeforeDays.Text = "1"
        Else
            txtReceive.Text = CurProject.MsgReceiver
            txtBeforeDays.Text = CurProject.BeforeDays
        End If
        ' View mode also disables the receiver picker and both text boxes.
        If Operate = OpType.View Then
            btnSelect.Enabled = False
            txtReceive.Enabled = False
            txtBeforeDays.Enabled = False
        End If
    End Sub

    Private Sub DataGridViewAttr_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewAttr.CellClick
        ' Only the value column reacts to clicks. A RowIndex of -1 is the header row.
        If e.ColumnIndex <> 1 Then Exit Sub
        If e.RowIndex = -1 Then Exit Sub
        If DataGridViewAttr.CurrentCell.Style.BackColor = Color.Silver Then
            DataGridViewAttr.CurrentCell.ReadOnly = True
            Exit Sub
        Else

            ' Every floating editor is hidden first, so at most one is visible, over the clicked
            ' cell.
            DateTimePickerCtrl.Visible = False
            ButtonSelect.Visible = False
            ChkCombobox.Visible = False

            Dim i As Integer
            Dim aryAttrCombox() As String

            ' The order of the checks below decides the editor: a date test comes first, then the
            ' multi combo, the branch-filtered multi combo and the plain combo, and the select
            ' button comes last.
            Dim clsProp As ClassProperty = colProperties.Item(DataGridViewAttr.Rows(e.RowIndex).Tag.ToString)
            If clsProp.IsGenerateTime Or LCase(clsProp.DataType) = "datetime" Then
                ' The editor is placed over the cell by adding the cell's position within the grid
                ' to the grid's own position on the form; the extra 1 pixel lines it up below the
                ' row border.
                DateTimePickerCtrl.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                DateTimePickerCtrl.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                DateTimePickerCtrl.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                ' An empty cell opens the picker at the current date from DatNow; otherwise the
                ' picker opens at the cell's text.
                DateTimePickerCtrl.Text = IIf(DataGridViewAttr.CurrentCell.Value.ToString = "", DelCommFunc.DatNow(), DataGridViewAttr.CurrentCell.Value)
                DateTimePickerCtrl.Visible = True
                DateTimePickerCtrl.Focus()
            ElseIf clsProp.IsMultiCombox Then
                ' If the default-value list is empty or cannot be loaded, no editor appears and
                ' the cell stays as it is.
                If initMultiCombox(clsProp.DefaultValue) Then
                    ChkCombobox.Text = DataGridViewAttr.Rows(e.RowIndex).Cells(1).Value.ToString.Trim
                    ChkCombobox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                    ChkCombobox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                    ChkCombobox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                    ChkCombobox.Visible = True
                    ChkCombobox.Focus()
                End If
            ElseIf clsProp.IsTypeMultiCombox Then
                If initTypeMultiCombox(clsProp.DefaultValue) Then
                    ChkCombobox.Text = DataGridViewAttr.Rows(e.RowIndex).Cells(1).Value.ToString.Trim
                    ChkCombobox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                    ChkCombobox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                    ChkCombobox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                    ChkCombobox.Visible = True
                    ChkCombobox.Focus()
                End If
            ElseIf clsProp.IsCombox(aryAttrCombox) Then
                ComboBox.Items.Clear()
                For i = 1 To UBound(aryAttrCombox)
                    ComboBox.Items.Add(aryAttrCombox(i))
                Next
                ComboBox.Text = DataGridViewAttr.Rows(e.RowIndex).Cells(1).Value.ToString.Trim
                ComboBox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                ComboBox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                ComboBox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                ComboBox.Visible = True
                ComboBox.Focus()
            Else
                ' Only manager and proorg get the select button. Its Tag tells ButtonSelect_Click
                ' which picker to open. Other plain cells are edited directly in the grid.
                If clsProp.Name = "manager" Then
                    ButtonSelect.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                    ButtonSelect.Visible = True
                    ButtonSelect.Tag = "psn"
                ElseIf clsProp.Name = "proorg" Then
                    ButtonSelect.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                    ButtonSelect.Visible = True
                    ButtonSelect.Tag = "org"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Splits a comma list into unchecked items, so "A,B,C" gives three choices. Returns False on
    ''' empty input or any exception, and the caller then shows no editor.
    ''' </summary>
    Private Function initMultiCombox(ByVal tmpStr As String) As Boolean
        Try
            initMultiCombox = False
            Dim strArry() As String
            Dim tmpArrStr As String
            If tmpStr = "" Then Return False

            strArry = Split(tmpStr, ",")
            ChkCombobox.Properties.Items.Clear()
            For Each tmpArrStr In strArry
                ChkCombobox.Properties.Items.Add(tmpArrStr, CheckState.Unchecked, True)
            Next

            initMultiCombox = True
        Catch ex As System.Exception
            initMultiCombox = False
        End Try
    End Function

    ''' <summary>
    ''' The default value holds "."-separated entries of the form "branchId=choices". The entry for
    ''' the branch of the chosen organisation is used, so "B1=x,y.B2=z" with an organisation in
    ''' branch B2 offers only "z". An organisation must be chosen first.
    ''' </summary>
    Private Function initTypeMultiCombox(ByVal tmpStr As String) As Boolean
        Try
            initTypeMultiCombox = False
            If tmpStr = "" Then Return False
            Dim tmpArrStr() As String
            Dim tmpRowInd As Integer = GetProjectRow("proorg")
            Dim strOrg As String = DataGridViewAttr.Rows(tmpRowInd).Cells(1).Value.ToString
            If strOrg = "" Then
                ' With no organisation chosen, a message names the current property and the
                ' organisation cell is selected so the user knows what to fill.
                MsgBox("未选择组织，不能选择" & DataGridViewAttr.CurrentRow.Cells(0).Value.ToString & "。", MsgBoxStyle.Information)
                DataGridViewAttr.Rows(tmpRowInd).Cells(1).Selected = True
                Return False
            End If

            ' Removes the "(name)" display suffix, so "ORG1(Sales)" becomes "ORG1".
            If InStr(strOrg, "(") > 0 Then
                strOrg = Microsoft.VisualBasic.Left(strOrg, InStr(strOrg, "(") - 1)
            End If
            Dim strParentId As String = Evvovo.FenmeNo.BRL.User.UserCommFunc.GetBranchIDByOrgId(strOrg)
            tmpArrStr = Split(tmpStr, ".")
            Dim branchChoices As String
            Dim entry As String
            For Each entry In tmpArrStr
                If entry.StartsWith(strParentId & "=") Then
                    ' Keeps the text after the first "=": for "B2=z", Len is 4 and InStr is 3, so
                    ' Right takes 1 character, "z".
                    branchChoices = Microsoft.VisualBasic.Right(entry, Len(entry) - InStr(entry, "="))
                    Exit For
                End If
            Next
            ' If no entry matches, branchChoices stays Nothing, which VB compares as equal to "",
            ' so initMultiCombox returns False and no editor is shown.
            If Not initMultiCombox(branchChoices) Then Return False

            Return True
        Catch ex As System.Exception
            initTypeMultiCombox = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first row whose Tag equals rowTag. If no row matches, the function
    ''' value stays at its default, 0.
    ''' </summary>
    Private Function GetProjectRow(ByVal rowTag As String) As Integer
        Dim tmpR As Integer
        For tmpR = 0 To DataGridViewAttr.RowCount - 1
            If DataGridViewAttr.Rows(tmpR).Tag.ToString = rowTag Then
                GetProjectRow = tmpR
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Hides the picker and writes the chosen date to CurrentCell as yyyy-MM-dd, dropping any time
    ''' part.
    ''' </summary>
    Private Sub DateTimePickerCtrl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerCtrl.Leave
        DateTimePickerCtrl.Visible = False
        Dim daTime As String = DateTimePickerCtrl.Text
        If daTime <> "" Then
            daTime = Format(CDate(daTime), "yyyy-MM-dd")
        End If
        DataGridViewAttr.CurrentCell.Value = daTime
    End Sub

    Private Sub ButtonSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        ' One FrmSelRole serves both pickers; its flags are set according to ButtonSelect.Tag
        ' before it is shown.
        Dim objSelUser As FrmSelRole = New FrmSelRole
        Select Case CStr(ButtonSelect.Tag)
            Case "psn"     '选择负责人

                objSelUser.IsMessage = False
                objSelUser.IsRight = True
                Dim retDialog As DialogResult = objSelUser.ShowDialog()
                ' Cancel leaves the cell unchanged.
                If retDialog = Windows.Forms.DialogResult.Cancel Then
                    objSelUser.Dispose()
                    Return '取消则退出
                End If
                ' The person id is taken from the sixth character of SelSend onward, and the name
                ' is looked up to build the "id(name)" display.
                Dim personId As String = Mid(objSelUser.SelSend, 6)

                DataGridViewAttr.CurrentCell.Value = personId & "(" & Define.g_Person.GetPsnName(personId) & ")"

            Case "org"     '选择组织
                objSelUser.IsMessage = False
                objSelUser.IsSelOrg = True
                objSelUser.IsRight = False
                objSelUser.IsSingleSelectOrg = True
                Dim retDialog1 As DialogResult = objSelUser.ShowDialog()
                If retDialog1 = Windows.Forms.DialogResult.Cancel Then
                    objSelUser.Dispose()
                    Return '取消则退出
                End If
                Dim selectedOrgs As String = objSelUser.SelSend
                ' An empty selection clears the organisation cell.
                If selectedOrgs = "" Then
                    DataGridViewAttr.CurrentCell.Value = ""
                Else
                    ' The last character of SelSend is dropped to get the organisation id, which
                    ' is shown as "id(name)".
                    DataGridViewAttr.CurrentCell.Value = selectedOrgs.Substring(0, selectedOrgs.Length - 1) & "(" & PrjCommfunc.GetOrgNameById(selectedOrgs.Substring(0, selectedOrgs.Length - 1)) & ")"

                End If
        End Select
        objSelUser.Dispose()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' In View mode OK only closes the form, without a DialogResult.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        If Operate = OpType.View Then
            Me.Close()
            Exit Sub
        End If

        Dim cResult As Boolean
        Dim col As Collection = New Collection
        col = New Collection

        ' Ending the edit first commits text still being typed in a cell, so the value read below
        ' is current.
        If DataGridViewAttr.IsCurrentCellInEditMode = True Then
            DataGridViewAttr.EndEdit()
        End If
        If Operate = OpType.Add Or Operate = OpType.Copy Then
            ' The new id is read from the first row; an empty id stops the save and selects that
            ' cell.
            NewProjectId = DataGridViewAttr.Rows(0).Cells(1).Value

            If NewProjectId = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_daihaoisnotnull"), MsgBoxStyle.Information)
                DataGridViewAttr.Rows(0).Cells(1).Selected = True
                Exit Sub
            End If
        End If

        cResult = False

        Dim clsProp As ClassProperty
        Dim i As Integer, strValue As String
        ' For each property, the row with a matching Tag is found and its trimmed value is added
        ' to col under the property name, with a Nothing cell stored as "". cResult records
        ' whether a row was found; a property with no row is skipped without checks.
        For Each clsProp In colProperties
            For i = 0 To DataGridViewAttr.RowCount - 1
                If DataGridViewAttr.Rows(i).Tag.ToString = clsProp.Name Then

                    strValue = Trim(IIf(DataGridViewAttr.Rows(i).Cells(1).Value Is Nothing, "", DataGridViewAttr.Rows(i).Cells(1).Value).ToString())
                    ' Cells display "id(name)" for people and organisations, so everything from
                    ' the first "(" onward is dropped before saving. Other values are kept as
                    ' entered.
                    If (clsProp.Name = "manager" Or clsProp.Name = "proorg") And InStr(strValue, "(") > 0 Then
                        strValue = Microsoft.VisualBasic.Left(strValue, InStr(strValue, "(") - 1)
                    End If
                    col.Add(strValue, clsProp.Name)

                    i = 1
                    cResult = True
                    Exit For
                End If
            Next

            If cResult = False Then
                Continue For
            Else
                cResult = False
                If clsProp.DataType <> "" Then
                    ' A float or int property accepts a blank or a numeric value; anything else
                    ' stops the save.
                    If (LCase(Trim(clsProp.DataType)) = "float" Or LCase(Trim(clsProp.DataType)) = "int") Then          '数字不能有字符
                        If (Not IsNumeric(col.Item(clsProp.Name))) And (Not Trim(col.Item(clsProp.Name).ToString) = "") Then
                            MsgBox(ResourceComm.GetResourceInfo("M_ExtendPro") & "  [" & clsProp.PdmAlias & "]  " & ResourceComm.GetResourceInfo("M_DataTypeNotMatchNumber"), MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                End If

                ' A property marked as not allowing null must have a non-blank value.
                If Not clsProp.IsAllowNull And Trim(col.Item(clsProp.Name).ToString) = "" Then     '非空检查
                    MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [" & clsProp.PdmAlias & "]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
        Next


        '检查负责人
        Dim strManager As String = col.Item("manager").ToString
        Dim strPlanStartDate As String
        Dim strPlanEndDate As String
        ' Manager, organisation and both planned dates are always required, whatever IsAllowNull
        ' says for them.
        If strManager = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [负责人]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '检查组织
        If Trim(col.Item("proorg").ToString) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [项目组]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
            Exit Sub
        End If


        strPlanStartDate = Trim(col.Item("prestarttime").ToString)
        strPlanEndDate = Trim(col.Item("preendtime").ToString)
        If strPlanStartDate = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [计划开始时间]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If strPlanEndDate = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [计划结束时间]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim dateStart As Date
        Dim dateEnd As Date
        ' A planned start more than one day before DatNow is rejected. For example, on day 10 a
        ' start on day 8 becomes day 9 after AddDays(1), which is earlier, so it fails.
        If strPlanStartDate <> "" Then
            dateStart = CDate(strPlanStartDate)
            If dateStart.AddDays(1) < CDate(DelCommFunc.DatNow()) Then
                MsgBox(ResourceComm.GetResourceInfo("M_planstearcurrtime"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        If strPlanEndDate <> "" Then
            dateEnd = CDate(strPlanEndDate)
        End If

        If strPlanStartDate <> "" And strPlanEndDate <> "" Then
            ' DateDiff returns the number of days from end to start, so a positive result means
            ' the start is after the end. Equal dates pass, and a start on day 7 with an end on
            ' day 5 gives 2 and fails.
            If DateDiff(DateInterval.DayOfYear, dateEnd, dateStart) > 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_planetlatestst"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Select Case Operate
            Case OpType.Add
                ' After the create succeeds, the project is reloaded by its id so that MsgReceiver
                ' and BeforeDays can be set and saved with Update.
                If PrjCommfunc.CreatePrjOrTsk(colProperties, col, "projects") = True Then
                    Dim CurProject As PDMProject = New PDMProject
                    CurProject.DbSelect("where id ='" & Replace(col.Item("id").ToString, "'", "''") & "'")


                    Dim strSender As String
                    ' The default receivers are the manager plus the current user, with no
                    ' duplicate: manager "u1" and user "u2" give "u1,u2", while a manager who is
                    ' the current user gives just "u1".
                    If strManager = Define.g_PdmSystem.CurUser Then
                        strSender = strManager
                    Else
                        strSender = strManager & "," & Define.g_PdmSystem.CurUser
                    End If
                    CurProject.MsgReceiver = IIf(Trim(txtReceive.Text) = "", strSender, Trim(txtReceive.Text)).ToString
                    ' A blank days box saves 1.
                    CurProject.BeforeDays = IIf(Trim(txtBeforeDays.Text) = "", 1, Trim(txtBeforeDays.Text)).ToString
                    CurProject.Update()
                Else
                    MsgBox("创建项目失败。", MsgBoxStyle.Information)
                    Exit Sub
                End If

            Case OpType.Copy

            Case OpType.Modify
                ' Modify saves under ModifyProjectId, then sets the receivers and days the same
                ' way as Add.
                If PrjCommfunc.ModifyPrjOrTsk(ModifyProjectId, colProperties, col, "projects") = True Then
                    Dim CurrProject As PDMProject = New PDMProject
                    CurrProject.DbSelect("where id ='" & Replace(ModifyProjectId, "'", "''") & "'")
                    Dim strSender As String
                    If strManager = Define.g_PdmSystem.CurUser Then
                        strSender = strManager
                    Else
                        strSender = strManager & "," & Define.g_PdmSystem.CurUser
                    End If
                    CurrProject.MsgReceiver = IIf(Trim(txtReceive.Text) = "", strSender, Trim(txtReceive.Text)).ToString
                    CurrProject.BeforeDays = IIf(Trim(txtBeforeDays.Text) = "", 1, Trim(txtBeforeDays.Text)).ToString
                    CurrProject.Update()
                Else
                    MsgBox("修改项目失败。", MsgBoxStyle.Information)
                    Exit Sub
                End If
        End Select
        ' The caller gets DialogResult OK only through this line, after all checks have passed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Regenerates the id in the first row as "PRJ" plus 17 digits of server time.
    ''' </summary>
    Private Sub ButtonId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonId.Click
        DataGridViewAttr.Rows(0).Cells(1).Value = "PRJ" & Format(DelCommFunc.GetServerTime, "yyyyMMddHHmmssfff")
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim msg As String = GetMsgInceptor()
        ' The receiver box changes only when a selection was returned.
        If msg <> "" Then txtReceive.Text = msg
    End Sub

    ''' <summary>
    ''' Returns SelSend from a message-mode picker, or Nothing when nothing was selected; the
    ''' caller's comparison with "" treats Nothing as empty.
    ''' </summary>
    Private Function GetMsgInceptor() As String
        Dim objSelUser As FrmSelRole = New FrmSelRole
        objSelUser.IsMessage = True
        objSelUser.IsRight = False
        objSelUser.ShowDialog()
        If objSelUser.SelSend <> "" Then
            GetMsgInceptor = objSelUser.SelSend
        End If
        objSelUser.Dispose()

    End Function

    ''' <summary>
    ''' Copies the checked combo's text, that is the selected items, back to the cell it covers,
    ''' then hides it.
    ''' </summary>
    Private Sub ChkCombobox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCombobox.Leave
        DataGridViewAttr.CurrentCell.Value = ChkCombobox.Text
        ChkCombobox.Visible = False
    End Sub
    ''' <summary>
    ''' Commits the combo text to the cell under it before hiding.
    ''' </summary>
    Private Sub ComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.Leave
        DataGridViewAttr.CurrentCell.Value = ComboBox.Text
        ComboBox.Visible = False
    End Sub

    ''' <summary>
    ''' After a scroll an open editor no longer sits over its cell, so each visible one is committed
    ''' and hidden through its Leave handler.
    ''' </summary>
    Private Sub DataGridViewAttr_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridViewAttr.Scroll
        If ComboBox.Visible = True Then
            ComboBox_Leave(sender, e)
        End If
        If ChkCombobox.Visible = True Then
            ChkCombobox_Leave(sender, e)
        End If
        If DateTimePickerCtrl.Visible = True Then
            DateTimePickerCtrl_Leave(sender, e)
        End If
    End Sub
End Class

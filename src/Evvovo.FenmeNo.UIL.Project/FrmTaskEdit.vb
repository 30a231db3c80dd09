' A form for creating, editing or viewing one task. Its properties are shown as grid rows, one row
' for each property of class "tsk". Load reads the project's org, then InitData fills the rows
' with a fresh id or the stored values and reads the parent's planned time window. Clicking a
' value cell places an editor over that cell, and each editor's Leave handler (or a grid scroll)
' writes its text back into the current cell. OK commits pending edits and collects the rows into
' a collection keyed by property name. It then checks types, required values and dates against the
' parent and the children, saves through the shared create/modify helpers, and sets the message
' receivers and lead days.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports PDMTask = Evvovo.FenmeNo.BRL.Project.PDMTask
Imports PDMProject = Evvovo.FenmeNo.BRL.Project.PDMProject
Imports PDMTaskBreakdown = Evvovo.FenmeNo.BRL.Project.PDMTaskBreakdown
Imports ComFunc = Evvovo.FenmeNo.BRL.Project.PrjCommfunc
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User.UserCommFunc
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Common

''' <summary>
''' Callers set Operate, ProjectId, SuperId, SuperIsProject and ModifyTaskId before the form loads.
''' After an Add that returns OK, TaskId holds the id read from the first grid row.
''' </summary>
Public Class FrmTaskEdit

    ''' <summary>
    ''' 操作类型
    ''' </summary>
    ''' <remarks></remarks>
    Public Operate As PDMGlobal.OpType

    Public IsModifyPercent As Boolean

    ''' <summary>
    ''' 上一级Id，新建任务时为上一级任务id
    ''' </summary>
    ''' <remarks></remarks>
    Public SuperId As String
    ''' <summary>
    ''' Chooses how SuperId is looked up: as a project, whose window is read from
    ''' PreStartTime/PreEndTime, or as a task, whose window is read from PriStartTime/PriEndTime.
    ''' </summary>
    Public SuperIsProject As Boolean

    ''' <summary>
    ''' 新建任务时为新建任务的id
    ''' </summary>
    ''' <remarks></remarks>
    Public TaskId As String
    ''' <summary>
    ''' Id of the existing task in Modify and View. It is the key for loading, for saving, and for
    ''' finding child tasks through the breakdown table.
    ''' </summary>
    Public ModifyTaskId As String
    ''' <summary>
    ''' Used to read the project's org, to fill the read-only project panel, as the saved value of
    ''' the "project" property, and to fetch the manager and creator that are added to the default
    ''' receivers.
    ''' </summary>
    Public ProjectId As String
    Public ModifyTaskName As String
    ''' <summary>
    ''' State of the loaded task. When it equals the literal compared in ButtonOk_Click, Modify
    ''' skips the checks against the parent and the children.
    ''' </summary>
    Dim taskState As String

    ''' <summary>
    ''' 属性列表
    ''' </summary>
    ''' <remarks></remarks>
    Dim colProperties As ColProperties
    ''' <summary>
    ''' Set after the first fill of the person list, so the recursive org walk runs at most once for
    ''' each form instance.
    ''' </summary>
    Dim initPsn As Boolean
    ''' <summary>
    ''' May carry a "(...)" suffix. initTypeMultiCombox cuts that suffix off this field in place, so
    ''' later uses see the cut form.
    ''' </summary>
    Dim projectOrg As String
    ''' <summary>
    ''' Filled by InitData only when the form is not in View mode. ButtonOk_Click passes these
    ''' values to CDate in Modify, so they must hold a date by then.
    ''' </summary>
    Dim superPreStartTime As String
    Dim superPreEndTime As String
    ''' <summary>
    ''' GetProjectOrg runs before InitData, so projectOrg is ready for the person list and the
    ''' branch-specific option lists. ButtonId appears only in Add, so the id can be regenerated
    ''' only for a new task.
    ''' </summary>
    Private Sub FrmProjectEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitText()
        If Operate = PDMGlobal.OpType.Add Then
            Me.Text = ResourceComm.GetResourceInfo("C_newtask")
            ButtonId.Visible = True
        ElseIf Operate = PDMGlobal.OpType.Modify Then
            Me.Text = ResourceComm.GetResourceInfo("C_updtask")
        Else
            Me.Text = ResourceComm.GetResourceInfo("C_viewtask")
        End If
        GetProjectOrg()
        InitData()
    End Sub

    Private Sub InitText()

        Column1.HeaderText = ResourceComm.GetResourceInfo("C_proname")
        Column2.HeaderText = ResourceComm.GetResourceInfo("C_propertyval")

        ButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        ButtonOk.Text = ResourceComm.GetResourceInfo("C_confirm")
    End Sub

    ''' <summary>
    ''' Stores the project's ProOrg in projectOrg, or an empty string when no project matches.
    ''' Single quotes in the id are doubled before they go into the filter.
    ''' </summary>
    Private Function GetProjectOrg() As String
        Dim oProject As New PDMProject
        oProject.DbSelect("where id ='" & Replace(ProjectId, "'", "''") & "'")
        If oProject.RecordCount > 0 Then
            projectOrg = oProject.ProOrg
        Else
            projectOrg = ""
        End If
    End Function

    ''' <summary>
    ''' Fills the read-only project panel from class "tskviewprj" for the row that matches
    ''' ProjectId. The object, mode, part flag and text width are assigned before InitInputControls,
    ''' which builds the inputs from them.
    ''' </summary>
    Private Sub initPrj()
        Dim proClassInfo As New Evvovo.FenmeNo.DEL.ClassProp.ColProperties
        proClassInfo.ClsId = "tskviewprj"
        proClassInfo.ClassprosInitialize()
        proClassInfo.GetObjWhere("id='" & Replace(ProjectId, "'", "''") & "'")
        DataObjectControlBase.curOBJ = proClassInfo
        DataObjectControlBase.Operate = PDMGlobal.OpType.View
        DataObjectControlBase.IsPart = False
        DataObjectControlBase.ControltxtWidth = 220
        DataObjectControlBase.InitInputControls()
    End Sub

    ''' <summary>
    ''' 初始化数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitData()
        Dim oTask As PDMTask
        ' These properties set the grid's rows and their order. CellClick and ButtonOk_Click later
        ' look each row up again by the property name stored in the row's Tag.
        colProperties = New ColProperties
        colProperties.ClsId = "tsk"
        colProperties.ClassprosInitialize()
        ' oTask is loaded only when the mode is not Add. Every later read of oTask sits inside a
        ' non-Add branch.
        If Operate <> PDMGlobal.OpType.Add Then
            oTask = New PDMTask
            oTask.DbSelect("where id ='" & Replace(ModifyTaskId, "'", "''") & "'")
            taskState = oTask.State
        End If
        DataGridViewAttr.Rows.Clear()
        Dim tmp As String
        Dim cProp As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        For Each cProp In colProperties
            ' Each property adds one row: column 0 shows the alias, column 1 holds the value, and
            ' Tag holds the property name that maps the row back to its property.
            DataGridViewAttr.Rows.Add()
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value() = cProp.PdmAlias
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = cProp.Name

            If Operate = PDMGlobal.OpType.Add Then
                If cProp.Name = "id" Then
                    ' The new id is "TASK" followed by the server time in the 17-digit pattern
                    ' yyyyMMddHHmmssfff, so it is 21 characters long. The Select Case below makes
                    ' this cell read-only.
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value() = "TASK" & Format(DelCommFunc.GetServerTime, "yyyyMMddHHmmssfff")
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
                Else
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value() = ""

                End If
            Else
                ' The actor is stored as a bare id and shown as "id(name)" through the person
                ' lookup. ButtonOk_Click cuts it back at the first "(" before saving.
                tmp = oTask.GetPropValue(cProp.Name)
                If cProp.Name = "actor" Then
                    If tmp = "" Then
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value() = ""
                    Else
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value() = tmp & "(" & Define.g_Person.GetPsnName(tmp) & ")"

                    End If
                Else
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Value() = tmp
                End If
            End If

            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = cProp.Name
            ' In View mode every value cell is locked and greyed.
            If Operate = PDMGlobal.OpType.View Then
                DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
            End If
            ' Names are lowercased, so the match ignores case. The first group is locked in every
            ' mode. The second group is hidden, but those rows still exist, so ButtonOk_Click
            ' still collects their values.
            Select Case LCase(cProp.Name)
                Case "id", "starttime", "endtime", "completepercent", "project"
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).Style.BackColor = Color.Silver
                Case "state", "status", "createtime", "creator", "securitylevel", "project"
                    DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Visible = False
            End Select
        Next

        initPrj()

        ' A new task starts with no receivers and a lead time of 1 day. Otherwise both come from
        ' the stored task.
        If Operate = PDMGlobal.OpType.Add Then
            txtReceive.Text = ""
            txtBeforeDays.Text = "1"
        Else
            tmp = oTask.MsgReceiver
            txtReceive.Text = tmp
            tmp = oTask.BeforeDays
            txtBeforeDays.Text = tmp
        End If
        ' The parent's planned window is read for Add and Modify and shown as hints.
        ' ButtonOk_Click uses it to limit the task's dates. View disables the receiver controls.
        If Operate <> PDMGlobal.OpType.View Then
            If SuperIsProject Then
                Dim superProject As New PDMProject
                superProject.DbSelect("where id = '" & Replace(SuperId, "'", "''") & "'")
                superPreStartTime = superProject.GetPropValue("PreStartTime")
                superPreEndTime = superProject.GetPropValue("PreEndTime")
            Else
                Dim superTask As New PDMTask
                superTask.DbSelect("where id = '" & Replace(SuperId, "'", "''") & "'")
                superPreStartTime = superTask.GetPropValue("PriStartTime")
                superPreEndTime = superTask.GetPropValue("PriEndTime")
            End If
            LabelRemark1.Text = ResourceComm.GetResourceInfo("C_earlieststarttime") & "：" & superPreStartTime
            LabelRemark2.Text = ResourceComm.GetResourceInfo("C_lastestendtime") & "：" & superPreEndTime
        Else
            btnSelect.Enabled = False
            txtReceive.Enabled = False
            txtBeforeDays.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Overlays an editor on the clicked value cell, chosen in this order: date, single-choice
    ''' list, multi-choice list, branch-specific multi-choice list, actor list. Each editor is
    ''' placed at the cell's display rectangle, shifted by the grid's own position.
    ''' </summary>
    Private Sub DataGridViewAttr_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewAttr.CellClick
        Dim aryOpt() As String
        Dim iRow, i As Integer
        Dim cProp As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty

        ' Only the value column, data rows and editable cells get an editor. The header row
        ' reports RowIndex -1.
        If e.ColumnIndex <> 1 Then Exit Sub
        If e.RowIndex = -1 Then Exit Sub
        If DataGridViewAttr.CurrentCell.ReadOnly = True Then Exit Sub
        ' Hides any editor left open from an earlier click, so only the new one shows.
        DateTimePickerCtrl.Visible = False
        ButtonSelect.Visible = False
        ComboBoxSelect.Visible = False
        ChkCombobox.Visible = False

        ' colProperties is keyed by property name, and the row Tag holds that name, set in
        ' InitData.
        cProp = colProperties(DataGridViewAttr.Rows(e.RowIndex).Tag.ToString())

        If cProp.IsGenerateTime() Or LCase(cProp.DataType) = "datetime" Then

            DateTimePickerCtrl.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            DateTimePickerCtrl.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            DateTimePickerCtrl.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
            ' An empty cell opens the picker at the current date from DatNow; otherwise the picker
            ' opens at the cell's value.
            DateTimePickerCtrl.Text = IIf(DataGridViewAttr.CurrentCell.Value.ToString() = "", Evvovo.FenmeNo.DEL.Common.DelCommFunc.DatNow, DataGridViewAttr.CurrentCell.Value)
            DateTimePickerCtrl.Visible = True
            DateTimePickerCtrl.Focus()
        ElseIf cProp.IsCombox(aryOpt) Then

            ComboBox.Items.Clear()
            ' The options start at index 1, so element 0 of the array that IsCombox fills is not
            ' offered.
            For iRow = 1 To UBound(aryOpt)
                ComboBox.Items.Add(aryOpt(iRow))
            Next
            ComboBox.Text = DataGridViewAttr.Rows(e.RowIndex).Cells(1).Value.ToString().Trim
            ComboBox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            ComboBox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            ComboBox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
            ComboBox.Visible = True
            ComboBox.Focus()
        ElseIf cProp.IsMultiCombox() Then
            ' Options come from the property's DefaultValue. When that value is empty,
            ' initMultiCombox returns False and no editor appears.
            If initMultiCombox(cProp.DefaultValue) Then
                ChkCombobox.Text = DataGridViewAttr.Rows(e.RowIndex).Cells(1).Value.ToString().Trim
                ChkCombobox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                ChkCombobox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                ChkCombobox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                ChkCombobox.Visible = True
                ChkCombobox.Focus()
            End If
        ElseIf cProp.IsTypeMultiCombox() Then
            If initTypeMultiCombox(cProp.DefaultValue) Then
                ChkCombobox.Text = DataGridViewAttr.Rows(e.RowIndex).Cells(1).Value.ToString().Trim
                ChkCombobox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                ChkCombobox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                ChkCombobox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                ChkCombobox.Visible = True
                ChkCombobox.Focus()
            End If
        ElseIf cProp.Name = "actor" Then
            ' The person list is built from projectOrg and its sub-orgs on the first actor click
            ' only.
            If Not initPsn Then
                ComboBoxSelect.Items.Clear()
                Call GetRecursiveAllPerson(projectOrg)
                initPsn = True
            End If
            ComboBoxSelect.Text = ""
            ' Selects the entry whose text equals the cell's "id(name)" value. When none matches,
            ' the text stays empty.
            For i = 0 To ComboBoxSelect.Items.Count - 1
                If ComboBoxSelect.Items(i).ToString() = CStr(DataGridViewAttr.CurrentCell.Value) Then
                    ComboBoxSelect.SelectedIndex = i
                    ComboBoxSelect.Text = ComboBoxSelect.Items(i).ToString
                    Exit For
                End If
            Next
            ComboBoxSelect.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            ComboBoxSelect.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            ComboBoxSelect.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
            ComboBoxSelect.Visible = True
            ComboBoxSelect.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Splits tmpStr on commas and adds each part as an unchecked item, so "a,b" gives two items.
    ''' Returns False for an empty string or on any exception, which tells the caller not to show
    ''' the editor.
    ''' </summary>
    Private Function initMultiCombox(tmpStr As String) As Boolean
        Try
            initMultiCombox = False
            If tmpStr = "" Then
                initMultiCombox = False
                Exit Function
            End If
            Dim aryOpt() As String = Split(tmpStr, ",") '得到该属性的所有对比列表
            Dim aryItem As String
            Me.ChkCombobox.Properties.Items.Clear()
            For Each aryItem In aryOpt
                Me.ChkCombobox.Properties.Items.Add(aryItem, CheckState.Unchecked, True)
            Next
            initMultiCombox = True
        Catch ex As Exception
            initMultiCombox = False
        End Try
    End Function

    ''' <summary>
    ''' The default value holds "."-separated entries of the form "branchId=a,b,c". For example,
    ''' with "B1=a,b.B2=c" and branch B1, the list is "a,b".
    ''' </summary>
    Private Function initTypeMultiCombox(tmpStr As String) As Boolean
        Try
            initTypeMultiCombox = False
            If tmpStr = "" Then
                initTypeMultiCombox = False
                Exit Function
            End If
            ' Each "."-separated entry pairs a branch id with its comma-separated option list.
            Dim aryOpt() As String = Split(tmpStr, ".") '得到该属性的所有对比列表
            Dim aryItem As String
            Dim tmpItem As String
            Dim branchId As String
            ' Cuts a "(...)" suffix from the org, so a value like "X1(...)" becomes "X1" before
            ' the branch lookup. The change stays in the field.
            If InStr(projectOrg, "(") > 0 Then
                projectOrg = Strings.Left(projectOrg, InStr(projectOrg, "(") - 1)
            End If
            ' The first entry that starts with the branch id and "=" wins, and everything after
            ' its first "=" is kept. For "B2=c", Len is 4 and InStr is 3, so Right keeps 1
            ' character, "c".
            branchId = GetBranchIDByOrgId(projectOrg)
            For Each aryItem In aryOpt
                If aryItem.StartsWith(branchId & "=") Then
                    tmpItem = Strings.Right(aryItem, Len(aryItem) - InStr(aryItem, "="))
                    Exit For
                End If
            Next
            ' When no entry matches, tmpItem is Nothing, which equals "" in VB string comparison.
            ' initMultiCombox then returns False and no editor is shown.
            If initMultiCombox(tmpItem) Then
                initTypeMultiCombox = True
                Exit Function
            End If
            initTypeMultiCombox = False
        Catch ex As Exception
            initTypeMultiCombox = False
        End Try
    End Function

    ''' <summary>
    ''' 选择执行人员
    ''' </summary>
    ''' <param name="orgId"></param>
    ''' <remarks></remarks>
    Private Sub GetRecursiveAllPerson(ByVal orgId As String)
        Dim aryPersons(,), aryOrgs() As String
        Dim i, j As Integer
        Dim opr As New OrgPerRel
        Dim oro As OrgOrgRel
        opr.ObjectOne = orgId
        If opr.GetTwoObject(aryPersons) Then
            For i = 1 To UBound(aryPersons, 2)
                ' A person linked to several orgs in the subtree is added only once.
                If Not (ComboBoxSelect.Items.Contains(aryPersons(1, i) & "(" & aryPersons(2, i) & ")")) Then
                    ComboBoxSelect.Items.Add(aryPersons(1, i) & "(" & aryPersons(2, i) & ")")
                End If
            Next
        End If
        oro = New OrgOrgRel
        oro.ObjectOne = orgId
        '如果子节点大于0，则递归
        If oro.GetOneObject(aryOrgs) Then
            For j = 1 To UBound(aryOrgs)
                Call GetRecursiveAllPerson(aryOrgs(j))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hides the picker and writes its date into the current cell as yyyy-MM-dd, dropping the time.
    ''' An empty picker text leaves the cell empty.
    ''' </summary>
    Private Sub DateTimePickerCtrl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerCtrl.Leave
        Dim dateText As String
        DateTimePickerCtrl.Visible = False
        dateText = DateTimePickerCtrl.Text
        If dateText <> "" Then
            dateText = Format(CDate(dateText), "yyyy-MM-dd")
        End If
        DataGridViewAttr.CurrentCell.Value() = dateText
    End Sub

    ''' <summary>
    ''' For tag "psn", opens the role picker and treats SelSend from its sixth character on as the
    ''' person id. Mid is 1-based, so the first five characters are dropped. The cell gets the same
    ''' "id(name)" form as InitData.
    ''' </summary>
    Private Sub ButtonSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        Dim frmSel As FrmSelRole = New FrmSelRole()
        Dim DR As DialogResult
        Dim personId As String
        Select Case CStr(ButtonSelect.Tag)
            Case "psn"
                frmSel.IsMessage = False
                frmSel.IsRight = True

                DR = frmSel.ShowDialog()
                If DR = DialogResult.Cancel Then
                    frmSel.Dispose()
                    Exit Sub
                Else
                    personId = Mid(frmSel.SelSend, 6)
                    DataGridViewAttr.CurrentCell.Value() = personId & "(" & Define.g_Person.GetPsnName(personId) & ")"
                End If

        End Select
        frmSel.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the chosen "id(name)" text back to the current cell, where ButtonOk_Click later
    ''' strips the name part.
    ''' </summary>
    Private Sub ComboBoxSelect_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSelect.Leave
        DataGridViewAttr.CurrentCell.Value() = ComboBoxSelect.Text
        ComboBoxSelect.Visible = False
    End Sub

    ''' <summary>
    ''' Assumes the id property is the first grid row. ButtonOk_Click reads TaskId from that same
    ''' row.
    ''' </summary>
    Private Sub ButtonId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonId.Click
        DataGridViewAttr.Rows(0).Cells(1).Value() = "TASK" & Format(DelCommFunc.GetServerTime, "yyyyMMddHHmmssfff")
    End Sub

    ''' <summary>
    ''' Commits any open editor first. It then collects the rows, validates them, saves through the
    ''' helper that matches the mode, and closes with OK only when the save succeeds. Each failed
    ''' check shows a message and leaves the form open.
    ''' </summary>
    Private Sub ButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        Dim oProject As New PDMProject
        Dim oTaskBreakdown As New PDMTaskBreakdown
        Dim oTask As New PDMTask
        Dim tskActors As String
        Dim tskStartTime As String
        Dim tskEndTime As String
        Dim preStartTime, preEndTime As Date
        Dim reStr As String = ""
        Dim prjManagers As String
        Dim tmp As String

        oProject.DbSelect("where id = '" & Replace(ProjectId, "'", "''") & "'")

        If Operate = PDMGlobal.OpType.View Then
            Me.Close()
            Exit Sub
        End If
        ' A visible date picker has not written its value yet, so its Leave logic runs here, and
        ' EndEdit commits any in-cell typing before the values are read.
        If DateTimePickerCtrl.Visible Then DateTimePickerCtrl_Leave(Nothing, e)

        If DataGridViewAttr.IsCurrentCellInEditMode Then DataGridViewAttr.EndEdit()
        If Operate = PDMGlobal.OpType.View Then
            Me.Close()
            Exit Sub
        End If

        Dim collOut As Collection
        collOut = New Microsoft.VisualBasic.Collection
        collOut = New Microsoft.VisualBasic.Collection

        If DataGridViewAttr.IsCurrentCellInEditMode Then
            DataGridViewAttr.EndEdit()
        End If
        ' In Add and Copy the id typed or generated in row 0 becomes TaskId, and an empty id stops
        ' the save.
        If Operate = PDMGlobal.OpType.Add Or Operate = PDMGlobal.OpType.Copy Then
            TaskId = DataGridViewAttr.Rows(0).Cells(1).Value
            If TaskId = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_daihaoisnotnull"), MsgBoxStyle.Information)
                DataGridViewAttr.Rows(0).Cells(1).Selected = True
                Exit Sub
            End If
        End If

        Dim blnFind As Boolean = False

        ' For each property, finds the row whose Tag matches it. The "project" value always comes
        ' from ProjectId, not from the cell, and a Nothing cell value becomes "". A property with
        ' no matching row is skipped.
        For Each colProp As ClassProperty In colProperties
            For i As Integer = 0 To DataGridViewAttr.RowCount - 1
                If DataGridViewAttr.Rows(i).Tag.ToString() = colProp.Name Then
                    Select Case LCase(colProp.Name)
                        Case "project"
                            tmp = ProjectId
                        Case Else
                            tmp = Trim(IIf(DataGridViewAttr.Rows(i).Cells(1).Value Is Nothing, "", DataGridViewAttr.Rows(i).Cells(1).Value).ToString())
                    End Select
                    ' The actor is shown as "id(name)" and is cut at its first "(", so
                    ' "u01(...)" is saved as "u01". Other values are kept as entered.
                    If LCase(colProp.Name) = "actor" And InStr(tmp, "(") > 0 Then
                        tmp = Strings.Left(tmp, InStr(tmp, "(") - 1)
                    End If
                    collOut.Add(tmp, colProp.Name)
                    i = 1
                    blnFind = True
                    Exit For
                End If
            Next
            If Not blnFind Then
                Continue For
            Else
                blnFind = False
            End If
            ' For float or int properties a non-empty, non-numeric value is rejected. An empty
            ' value passes this check and is left to the IsAllowNull check below.
            If colProp.DataType <> "" Then
                If LCase(Trim(colProp.DataType)) = "float" Or _
                   LCase(Trim(colProp.DataType)) = "int" Then
                    If Not IsNumeric(collOut.Item(colProp.Name)) And Trim(collOut.Item(colProp.Name).ToString()) <> "" Then
                        MsgBox(ResourceComm.GetResourceInfo("M_ExtendPro") & "  [" & colProp.PdmAlias & "]  " & ResourceComm.GetResourceInfo("M_DataTypeNotMatchNumber"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
            If Not colProp.IsAllowNull And Trim(collOut.Item(colProp.Name).ToString()) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [" & colProp.PdmAlias & "]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
                Exit Sub
            End If
        Next
        ' "actor", "pristarttime" and "priendtime" must be among the collected keys, because
        ' Collection.Item throws for a key that is absent.
        tskActors = collOut.Item("actor").ToString()
        If tskActors = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_leaderisnotnull"), MsgBoxStyle.Information)
            Exit Sub
        Else
            tskStartTime = collOut.Item("pristarttime")
            tskEndTime = collOut.Item("priendtime")
        End If
        If tskStartTime = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [计划开始时间]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If tskEndTime = "" Then
            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [计划结束时间]  " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If tskStartTime <> "" Then
            preStartTime = CDate(tskStartTime)
            ' A new task may start today: with a start at 00:00 today, adding one day gives
            ' midnight tomorrow, which is later than now. A start of yesterday gives midnight
            ' today, which is earlier than now, so it is rejected.
            If Operate = PDMGlobal.OpType.Add AndAlso preStartTime.AddDays(1) < Evvovo.FenmeNo.DEL.Common.DelCommFunc.DatNow Then
                MsgBox(ResourceComm.GetResourceInfo("M_planstearcurrtime"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' DateDiff is positive when its second date is later. So this rejects a task start
            ' that lies before the parent's planned start.
            If Operate = PDMGlobal.OpType.Modify And Not taskState = "就绪" Then
                If DateDiff(DateInterval.DayOfYear, preStartTime, CDate(superPreStartTime)) > 0 Then
                    MsgBox("计划开始时间早于上级的计划开始时间，请重新输入。", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
        End If
        If Not tskEndTime = "" Then
            preEndTime = CDate(tskEndTime)
            If Operate = PDMGlobal.OpType.Modify And Not taskState = "就绪" Then
                ' Rejects a task end that lies after the parent's planned end.
                If DateDiff(DateInterval.DayOfYear, CDate(superPreEndTime), preEndTime) > 0 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_planetearliestleaderpet"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
        End If
        If tskStartTime <> "" And tskEndTime <> "" Then
            ' Rejects an end before the start. The same day for both is allowed.
            If DateDiff(DateInterval.DayOfYear, preEndTime, preStartTime) > 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_planetlatestst"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' Checks every child listed in the breakdown table against the new window. All conflicts
        ' are gathered into one message, and the save stops if there is any.
        If Operate = PDMGlobal.OpType.Modify And Not taskState = "就绪" Then
            oTaskBreakdown.DbSelect("where task = '" & Replace(ModifyTaskId, "'", "''") & "'")
            While Not oTaskBreakdown.EOF
                oTask = New PDMTask
                oTask.DbSelect("where id = '" & Replace(oTaskBreakdown.TaskChild, "'", "''") & "'")
                If DateDiff(DateInterval.DayOfYear, oTask.PreStartTime, preStartTime) > 0 Then
                    reStr = reStr & ResourceComm.GetResourceInfo("M_planstearliestsubtask") & "【" & oTaskBreakdown.TaskChild & "】" & ResourceComm.GetResourceInfo("M_planstcheck") & vbCrLf
                End If
                If DateDiff(DateInterval.DayOfYear, preEndTime, oTask.PreEndTime) > 0 Then
                    reStr = reStr & ResourceComm.GetResourceInfo("M_planstlatestsubtask") & "【" & oTaskBreakdown.TaskChild & "】" & ResourceComm.GetResourceInfo("M_planetcheck") & vbCrLf
                End If
                oTaskBreakdown.MoveNext()
            End While
            If reStr.Length > 0 Then
                MsgBox(reStr, MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' Default receivers are the actors plus the project's manager and creator, each added only
        ' if InStr finds it nowhere in the string. For actors "u01", manager "u02" and creator
        ' "u01", the result is "u01,u02".
        prjManagers = tskActors
        If InStr(prjManagers, oProject.Manager) > 0 Then
            prjManagers = prjManagers
        Else
            prjManagers = prjManagers & "," & oProject.Manager
        End If
        If InStr(prjManagers, oProject.Creator) > 0 Then
            prjManagers = prjManagers
        Else
            prjManagers = prjManagers & "," & oProject.Creator
        End If

        Select Case Operate
            Case PDMGlobal.OpType.Add
                ' After the task is created, a breakdown row links it under SuperId. "WHERE 1=2"
                ' opens an empty set for AddNew. The task is then reloaded to store the receivers,
                ' or prjManagers when that box is empty, and the lead days, or 1 when empty.
                If ComFunc.CreatePrjOrTsk(colProperties, collOut, "tasks") Then
                    oTaskBreakdown = New PDMTaskBreakdown
                    oTaskBreakdown.DbSelect("WHERE 1=2")
                    With oTaskBreakdown
                        .AddNew()
                        .Task = SuperId
                        .TaskChild = TaskId
                        .Update()
                    End With
                    oTask = New PDMTask
                    oTask.DbSelect("where id = '" & Replace(collOut.Item("id").ToString(), "'", "''") & "'")
                    oTask.MsgReceiver = IIf(Trim(txtReceive.Text) = "", prjManagers, Trim(txtReceive.Text)).ToString()
                    oTask.BeforeDays = IIf(Trim(txtBeforeDays.Text) = "", 1, Trim(txtBeforeDays.Text)).ToString()
                    oTask.Update()
                Else
                    MsgBox("创建任务失败。", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Case PDMGlobal.OpType.Copy

            Case PDMGlobal.OpType.Modify
                ' Saves the changed properties under ModifyTaskId, then stores the receivers and
                ' lead days with the same defaults as Add.
                If ComFunc.ModifyPrjOrTsk(ModifyTaskId, colProperties, collOut, "tasks") Then
                    oTask = New PDMTask
                    oTask.DbSelect("where id = '" & Replace(ModifyTaskId, "'", "''") & "'")
                    oTask.MsgReceiver = IIf(Trim(txtReceive.Text) = "", prjManagers, Trim(txtReceive.Text)).ToString()
                    oTask.BeforeDays = IIf(Trim(txtBeforeDays.Text) = "", 1, Trim(txtBeforeDays.Text)).ToString()
                    oTask.Update()
                Else
                    MsgBox("修改任务失败。", MsgBoxStyle.Information)
                    Exit Sub
                End If
        End Select

        ' Reached only when no check failed and no save reported failure, so callers see OK only
        ' on a completed save.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Opens the role picker in message mode and returns its SelSend when it is non-empty.
    ''' Otherwise the function returns Nothing, which the caller's test against "" also matches.
    ''' </summary>
    Private Function GetMsgInceptor() As String

        Dim frmSel As FrmSelRole = New FrmSelRole()
        frmSel.IsMessage = True
        frmSel.IsRight = False
        frmSel.ShowDialog()
        If frmSel.SelSend <> "" Then
            GetMsgInceptor = frmSel.SelSend
        End If
        frmSel.Dispose()
    End Function

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim str As String
        str = GetMsgInceptor()
        ' A cancelled or empty choice keeps the current receivers.
        If str = "" Then Exit Sub
        txtReceive.Text = str
    End Sub

    ''' <summary>
    ''' Writes the checked items' text back into the cell the multi-choice editor covered.
    ''' </summary>
    Private Sub ChkCombobox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCombobox.Leave
        DataGridViewAttr.CurrentCell.Value() = ChkCombobox.Text
        ChkCombobox.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the chosen option back into the current cell and hides the list.
    ''' </summary>
    Private Sub ComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.Leave
        DataGridViewAttr.CurrentCell.Value() = ComboBox.Text
        ComboBox.Visible = False
    End Sub

    ''' <summary>
    ''' After a scroll an open editor would no longer sit over its cell, so each visible editor's
    ''' Leave logic runs here to commit its value and hide it.
    ''' </summary>
    Private Sub DataGridViewAttr_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridViewAttr.Scroll
        If ComboBox.Visible Then
            ComboBox_Leave(sender, e)
        End If
        If ChkCombobox.Visible Then
            ChkCombobox_Leave(sender, e)
        End If
        If ComboBoxSelect.Visible Then
            ComboBoxSelect_Leave(sender, e)
        End If
        If DateTimePickerCtrl.Visible Then
            DateTimePickerCtrl_Leave(sender, e)
        End If
    End Sub
End Class

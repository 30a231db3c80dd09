' Drives the attribute search panel of the project manager form. Choosing an object type in
' ComboBoxObjectType fills DataGridViewAttr with one row per searchable attribute. Clicking a
' value cell lays a date picker, combo box, select button or multi-check combo over that cell.
' Button1_Click turns every non-empty value into a SQL where clause, narrows it by the node
' selected in TreeViewProject, runs the query and lists the hits in ListViewSeachResult. The
' handlers share ColProp, the dataGridViewAttrAddRow flag and two tags on each grid row: the row
' Tag is the database column name, and the Cells(0).Tag picks the editor kind.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common

Partial Public Class FrmProjectManager
    Inherits CustomForm
    Implements IMessageFilter

    ''' <summary>
    ''' For projects and tasks the rows come from the class property list loaded into ColProp. For
    ''' deliverables the method adds four fixed rows. Any other text in the combo leaves the grid
    ''' empty. The grid is cleared first, so the rows always match the current type.
    ''' </summary>
    Private Sub ComboBoxObjectType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxObjectType.SelectedIndexChanged
        ' While this is True, DataGridViewAttr_CellClick returns at once, so the clicks raised
        ' while rows are being added open no editor.
        dataGridViewAttrAddRow = True

        ' The select button belonged to a row of the old grid, so it is hidden before the rows are
        ' rebuilt.
        If ButtonSelect.Visible = True Then ButtonSelect.Visible = False

        DataGridViewAttr.Rows.Clear()

        If ComboBoxObjectType.Text = ResourceComm.GetResourceInfo("C_Project") Then
            ' A new ColProp replaces the old one on every type change. CellClick looks properties
            ' up in it by row Tag, so the collection must belong to the same class as the rows.
            ColProp = New ColProperties
            ColProp.ClsId = "prj"
            ColProp.ClassprosInitialize()
            For Each clsprop As ClassProperty In ColProp
                Select Case LCase(clsprop.Name)
                    ' These two properties get no row at all, so they can never be part of a
                    ' search.
                    Case "status", "securitylevel"
                    ' Lookup attributes store their lower-cased name in Cells(0).Tag, and
                    ' CellClick uses that name to choose the editor. The row Tag keeps the
                    ' property name as it is, because it becomes the column name in the where
                    ' clause and the key into ColProp.
                    Case "state", "actor", "manager", "creator", "proorg"
                        DataGridViewAttr.Rows.Add()
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = LCase(clsprop.Name)
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name
                    Case Else
                        ' Each date property yields a "(从)" row and a "(至)" row with the same row
                        ' Tag. Both are tagged "datetime" and the typed cell is read-only, so a
                        ' value can only come from the date picker. Button1_Click turns the pair
                        ' into >= and <= bounds on the same column.
                        If clsprop.IsGenerateTime() Or LCase(clsprop.DataType) = "datetime" Then
                            DataGridViewAttr.Rows.Add()
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias & "(从)"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = "datetime"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name

                            DataGridViewAttr.Rows.Add()
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias & "(至)"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = "datetime"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name
                        Else
                            DataGridViewAttr.Rows.Add()
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name
                        End If
                End Select
            Next
        ElseIf ComboBoxObjectType.Text = ResourceComm.GetResourceInfo("C_task") Then
            ColProp = New ColProperties
            ColProp.ClsId = "tsk"
            ColProp.ClassprosInitialize()
            For Each clsprop As ClassProperty In ColProp
                Select Case LCase(clsprop.Name)
                    Case "status", "securitylevel"
                    ' Tasks also give "project" a name tag. CellClick has no branch for that tag,
                    ' so such a row falls through to the multi-combo check.
                    Case "state", "actor", "manager", "creator", "proorg", "project"
                        DataGridViewAttr.Rows.Add()
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = LCase(clsprop.Name)
                        DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name
                    Case Else
                        If clsprop.IsGenerateTime() Or LCase(clsprop.DataType) = "datetime" Then
                            DataGridViewAttr.Rows.Add()
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias & "(从)"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = "datetime"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name

                            DataGridViewAttr.Rows.Add()
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias & "(至)"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = "datetime"
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name
                        Else
                            DataGridViewAttr.Rows.Add()
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = clsprop.PdmAlias
                            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = clsprop.Name
                        End If
                End Select
            Next
        ElseIf ComboBoxObjectType.Text = "交付物" Then
            ' The deliverable row Tags are column names written straight into the where clause.
            ' ColProp is not reloaded here, and CellClick returns early for this type.
            DataGridViewAttr.Rows.Add()
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = ResourceComm.GetResourceInfo("C_id")
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = "pdmobjid"

            DataGridViewAttr.Rows.Add()
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = ResourceComm.GetResourceInfo("C_rev")
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = "pdmmust"

            DataGridViewAttr.Rows.Add()
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = ResourceComm.GetResourceInfo("C_name")
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = "pdmdescription"

            DataGridViewAttr.Rows.Add()
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Value = ResourceComm.GetResourceInfo("C_founder")
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(0).Tag = "actor"
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Cells(1).ReadOnly = True
            DataGridViewAttr.Rows(DataGridViewAttr.RowCount - 1).Tag = "pdmcreator"
        End If

        ' Row building is over, so cell clicks open editors again.
        dataGridViewAttrAddRow = False
    End Sub

    ''' <summary>
    ''' Builds the clause, switches to the result tab, then branches on the object type. Each branch
    ''' adds a condition from the tree selection and fills the list view.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBoxObjectType.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_firstchoseltype"), MsgBoxStyle.Information)
            Return
        End If

        ' Runs the Leave handler of any floating editor that is still visible, so whatever it does
        ' on leaving happens before the cell values are read.
        If DateTimePickerCtrl.Visible Then DateTimePickerCtrl_Leave(Nothing, e)
        If ComboBoxInput.Visible Then ComboBoxInput_Leave(sender, e)

        Dim InputStr As String
        Dim i As Integer
        Dim searchStr As String = ""

        ' The wait cursor is restored at the end and before every early return below.
        Me.Cursor = Cursors.WaitCursor

        For i = 0 To DataGridViewAttr.RowCount - 1
            If DataGridViewAttr.Rows(i).Cells(1).Value IsNot Nothing Then
                ' Single quotes are doubled so the input stays inside its SQL literal; O'Neil
                ' becomes O''Neil.
                InputStr = DataGridViewAttr.Rows(i).Cells(1).Value.ToString.Trim.Replace("'", "''")

                If InputStr <> "" Then
                    ' A date row whose label contains the from marker gives a >= bound, and any
                    ' other date row gives <=. Every other row gives a substring match. For
                    ' example, a name row holding abc adds "name like '%abc%' and ".
                    If CStr(DataGridViewAttr.Rows(i).Cells(0).Tag) = "datetime" Then
                        If InStr(DataGridViewAttr.Rows(i).Cells(0).Value.ToString, "(" & ResourceComm.GetResourceInfo("C_from") & ")") > 0 Then
                            searchStr = searchStr & DataGridViewAttr.Rows(i).Tag.ToString & " >= '" & InputStr & "' and "
                        Else
                            searchStr = searchStr & DataGridViewAttr.Rows(i).Tag.ToString & " <= '" & InputStr & "' and "
                        End If
                    Else
                        searchStr = searchStr & DataGridViewAttr.Rows(i).Tag.ToString & " like '%" & InputStr & "%' and "
                    End If
                End If
            End If
        Next

        ' Each condition ends in "and ", so the last four characters are cut off. Two rows give
        ' "where name like '%abc%' and code like '%x%' ". When no row has a value, searchStr stays
        ' empty and the query has no filter.
        If searchStr <> "" Then searchStr = "where " & searchStr.Substring(0, Len(searchStr) - 4)

        TabControlListView.SelectedTab = TabPageSearchResult

        If ComboBoxObjectType.Text = ResourceComm.GetResourceInfo("C_Project") Then
            '项目查询
            InitListView(ListViewSeachResult, ConstProjectManageRootNodeName)

            ' A project search is refused when a task or deliverable node is selected. Any other
            ' selection adds no extra condition.
            Dim selectedDirNode As TreeNode = TreeViewProject.SelectedNode
            Dim nodeType As String = GetNodeType(selectedDirNode)
            If nodeType = ConstTaskPreStr Then
                MsgBox("当前【项目任务目录】中选择的是任务，不能进行项目查询。", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Return
            ElseIf nodeType = ConstSubmitObjectPreStr Then
                MsgBox("当前【项目任务目录】中选择的是交付物，不能进行项目查询。", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Return
            End If

            ' Walks the result cursor until EOF, calling MoveNext each time. The first column
            ' shows Id. Each further column is read as the property named by that column. Person
            ' and organisation ids are shown as "id(name)", and empty values stay empty. The state
            ' value picks the item icon.
            Dim project As New PDMProject
            project.DbSelect(searchStr, BaseDataSet.SelectType.Normal)
            While project.EOF = False
                Dim lvi As ListViewItem = ListViewSeachResult.Items.Add(project.Id)
                For i = 1 To ListViewSeachResult.Columns.Count - 1
                    Dim Value As String = project.GetPropValue(ListViewSeachResult.Columns(i).Name)

                    Select Case ListViewSeachResult.Columns(i).Name
                        Case "manager", "creator"
                            If Value = "" Then
                                lvi.SubItems.Add(Value)
                            Else
                                lvi.SubItems.Add(Value & "(" & Define.g_Person.GetPsnName(Value) & ")")
                            End If
                        Case "proorg"
                            If Value = "" Then
                                lvi.SubItems.Add(Value)
                            Else
                                lvi.SubItems.Add(Value & "(" & PrjCommfunc.GetOrgNameById(Value) & ")")
                            End If
                        Case Else
                            lvi.SubItems.Add(Value)
                    End Select

                    If ListViewSeachResult.Columns(i).Name = "state" Then
                        lvi.ImageKey = GetImageKey("prj", Value)
                    End If
                Next

                project.MoveNext()
            End While
        ElseIf ComboBoxObjectType.Text = ResourceComm.GetResourceInfo("C_task") Then
            '任务查询
            InitListView(ListViewSeachResult, ConstProjectPreStr)
            ' With a project node selected, the node name minus its first five characters is
            ' matched against the project column. With a task node selected, the ids are limited
            ' to that task's subtasks.
            Dim selectedDirNode As TreeNode = TreeViewProject.SelectedNode
            Dim nodeType As String = GetNodeType(selectedDirNode)
            If nodeType = ConstProjectPreStr Then
                If searchStr <> "" Then
                    searchStr = searchStr & " and project ='" & selectedDirNode.Name.Substring(5).Replace("'", "''") & "'"
                Else
                    searchStr = "where project ='" & selectedDirNode.Name.Substring(5).Replace("'", "''") & "'"
                End If
            ElseIf nodeType = ConstTaskPreStr Then
                '获取所有子任务
                Dim Str As String = PrjCommfunc.GetSubTaskId(selectedDirNode.Name.Substring(6))
                ' The last character of the subtask list is dropped, and the rest is wrapped in
                ' parentheses for IN. An empty list becomes ('') so the clause stays well-formed
                ' SQL.
                If Str.Length > 0 Then
                    Str = "(" & Str.Substring(0, Str.Length - 1) & ")"
                Else
                    Str = "('')"
                End If

                If searchStr <> "" Then
                    searchStr = searchStr & " and id in " & Str
                Else
                    searchStr = "where id in " & Str
                End If
            ElseIf nodeType = ConstSubmitObjectPreStr Then
                '在初始化状态时，任务节点上没有交付物子节点
                MsgBox(ResourceComm.GetResourceInfo("M_currptmisdeli"), MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Same cursor walk as for projects. Here the actor and creator columns get the person
            ' name appended, and the state value picks a task icon.
            Dim tsk As New PDMTask
            tsk.DbSelect(searchStr, BaseDataSet.SelectType.Normal)
            While tsk.EOF = False
                Dim lvi As ListViewItem = ListViewSeachResult.Items.Add(tsk.Id)
                For i = 1 To ListViewSeachResult.Columns.Count - 1
                    Dim Value As String = tsk.GetPropValue(ListViewSeachResult.Columns(i).Name)

                    Select Case ListViewSeachResult.Columns(i).Name
                        Case "actor", "creator"
                            If Value = "" Then
                                lvi.SubItems.Add(Value)
                            Else
                                lvi.SubItems.Add(Value & "(" & Define.g_Person.GetPsnName(Value) & ")")
                            End If
                        Case Else
                            lvi.SubItems.Add(Value)
                    End Select

                    If ListViewSeachResult.Columns(i).Name = "state" Then
                        lvi.ImageKey = GetImageKey("task", Value)
                    End If
                Next

                tsk.MoveNext()
            End While
        Else
            '交付物列表
            InitListView(ListViewSeachResult, ConstSubmitObjectPreStr)

            ' The condition depends on the selected node. A project node matches deliverables of
            ' any task in that project through a subquery. A task node matches the task itself or
            ' its subtasks. A deliverable node matches its parent task.
            Dim selectedDirNode As TreeNode = TreeViewProject.SelectedNode
            Dim nodeType As String = GetNodeType(selectedDirNode)
            If nodeType = ConstProjectPreStr Then
                If searchStr <> "" Then
                    searchStr = searchStr & " and pdmtaskid in (select id from tasks " & _
                    " where project='" & selectedDirNode.Name.Substring(5).Replace("'", "''") & "')"
                Else
                    searchStr = "where pdmtaskid in (select id from tasks " & _
                    " where project='" & selectedDirNode.Name.Substring(5).Replace("'", "''") & "')"
                End If
            ElseIf nodeType = ConstTaskPreStr Then
                '获取所有子任务
                Dim Str As String = PrjCommfunc.GetSubTaskId(selectedDirNode.Name.Substring(6))
                If Str.Length > 0 Then
                    Str = "(" & Str.Substring(0, Str.Length - 1) & ")"
                Else
                    Str = "('')"
                End If

                If searchStr <> "" Then
                    searchStr = searchStr & " and (pdmtaskid = '" & selectedDirNode.Name.Substring(6).Replace("'", "''") & "' or pdmtaskid in " & Str & ")"
                Else
                    searchStr = "where pdmtaskid = '" & selectedDirNode.Name.Substring(6).Replace("'", "''") & "' or pdmtaskid in " & Str
                End If
            ElseIf nodeType = ConstSubmitObjectPreStr Then
                If searchStr <> "" Then
                    ' A deliverable node sits under its task node, so the task id is taken from
                    ' the parent's name.
                    searchStr = searchStr & " and pdmtaskid ='" & selectedDirNode.Parent.Name.Substring(6).Replace("'", "''") & "'"
                Else
                    searchStr = "where pdmtaskid ='" & selectedDirNode.Parent.Name.Substring(6).Replace("'", "''") & "'"
                End If
            End If

            Dim objls As Collection
            ' Each inner collection returned is passed to FillLvSubmitObject as one list row.
            objls = PrjCommfunc.GetSearchTaskObj(searchStr)
            For Each Values As Collection In objls
                FillLvSubmitObject(ListViewSeachResult, Values)
            Next
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows at most one floating editor over the clicked value cell. Cells(0).Tag chooses which
    ''' editor appears.
    ''' </summary>
    Private Sub DataGridViewAttr_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewAttr.CellClick
        If dataGridViewAttrAddRow Then Return

        ' All editors are hidden first, so a click outside column 1 or on the header just closes
        ' any open editor.
        DateTimePickerCtrl.Visible = False
        ComboBoxInput.Visible = False
        ButtonSelect.Visible = False

        If e.ColumnIndex <> 1 Then Exit Sub
        If e.RowIndex = -1 Then Exit Sub
        ' Deliverable rows are not backed by ColProp, so the method returns before the property
        ' lookup.
        If ComboBoxObjectType.Text = "交付物" Then Return

        ' Both rows of a from/to pair share the same row Tag, so they resolve to the same
        ' property.
        Dim clsprop As ClassProperty = ColProp.Item(DataGridViewAttr.Rows(e.RowIndex).Tag.ToString)
        Dim i As Integer

        Select Case CStr(DataGridViewAttr.Rows(e.RowIndex).Cells(0).Tag)
            Case "datetime"
                ' Each editor is placed over the cell at grid top + row rectangle top + 1, grid
                ' left + column left, and with the column's width, so it covers the value cell
                ' exactly.
                DateTimePickerCtrl.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                DateTimePickerCtrl.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                DateTimePickerCtrl.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                ' An empty cell opens the picker at DelCommFunc.DatNow(). Otherwise it opens at
                ' the value already in the cell.
                DateTimePickerCtrl.Text = IIf(CStr(DataGridViewAttr.CurrentCell.Value) = "", DelCommFunc.DatNow(), DataGridViewAttr.CurrentCell.Value)
                DateTimePickerCtrl.Visible = True
                DateTimePickerCtrl.Focus()
            Case "state"
                ' The state list is rebuilt on every click. The leading empty entry lets the user
                ' clear the filter, and the loop preselects the entry that matches the cell's
                ' current text.
                ComboBoxInput.Items.Clear()
                ComboBoxInput.Items.Add("")
                ComboBoxInput.Items.Add(ResourceComm.GetResourceInfo("C_inorder"))
                ComboBoxInput.Items.Add(ResourceComm.GetResourceInfo("C_cancel"))
                ComboBoxInput.Items.Add(ResourceComm.GetResourceInfo("C_complete"))
                ComboBoxInput.Items.Add(ResourceComm.GetResourceInfo("C_submit"))
                ComboBoxInput.Items.Add(ResourceComm.GetResourceInfo("C_pause"))
                ComboBoxInput.Items.Add(ResourceComm.GetResourceInfo("C_run"))
                ComboBoxInput.Text = ""

                For i = 0 To ComboBoxInput.Items.Count - 1
                    If ComboBoxInput.Items(i).ToString = CStr(DataGridViewAttr.CurrentCell.Value) Then
                        ComboBoxInput.SelectedIndex = i
                        Exit For
                    End If
                Next

                ComboBoxInput.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                ComboBoxInput.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                ComboBoxInput.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                ComboBoxInput.Visible = True
                ComboBoxInput.Focus()
            Case "proorg"
                ButtonSelect.Visible = True
                ButtonSelect.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                ' The button sits against the right edge of the value cell. Its Tag holds "org" or
                ' "psn" for whatever code reads ButtonSelect.Tag.
                ButtonSelect.Left = DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left + DataGridViewAttr.Columns(e.ColumnIndex).Width - ButtonSelect.Width
                ButtonSelect.Tag = "org"
            Case "actor", "manager", "creator"
                ButtonSelect.Visible = True
                ButtonSelect.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                ButtonSelect.Left = DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left + DataGridViewAttr.Columns(e.ColumnIndex).Width - ButtonSelect.Width
                ButtonSelect.Tag = "psn"
            Case Else
                ' The checked combo appears only for multi-combo properties, and only when
                ' initMultiCombox returns True for the property's default value.
                If clsprop.IsMultiCombox() Then
                    If initMultiCombox(clsprop.DefaultValue) Then
                        ChkCombobox.Top = DataGridViewAttr.Top + DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
                        ChkCombobox.Left = DataGridViewAttr.Left + DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
                        ChkCombobox.Width = DataGridViewAttr.Columns(e.ColumnIndex).Width
                        ChkCombobox.Visible = True
                        ChkCombobox.Focus()
                    End If
                End If
        End Select
    End Sub

End Class

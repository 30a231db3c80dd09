' Shows a project's task hierarchy as an indented list and can export it to an Excel file. On
' load, the columns come from the task class's properties. The breakdown records are then walked
' depth-first from ProjectId, adding one row per task. The shared level field tracks depth during
' the walk and sets each row's dot prefix. Column widths are restored on load and saved on closing
' under the form name plus the list view's tag.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common

Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Public Class FrmProjectReport
    ''' <summary>
    ''' Must be set before the form loads, because FillListView reads it to find the top-level
    ''' breakdown rows.
    ''' </summary>
    Public ProjectId As String
    ''' <summary>
    ''' Current recursion depth. Each RecursionTask call raises it on entry and lowers it on exit,
    ''' so it returns to zero after every top-level subtree.
    ''' </summary>
    Private level As Integer
    Private Sub FrmProjectReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UilCommFunc.LvSaveColumnWidth(Me.ListViewReport, Me.Name & CStr(ListViewReport.Tag))
    End Sub

    Private Sub FrmProjectReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        InitListView()
        FillListView()
    End Sub
    Private Sub InitText()
        GroupBox1.Text = ResourceComm.GetResourceInfo("C_reportpreview")
        ButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        ButtonExcel.Text = ResourceComm.GetResourceInfo("C_importexcel")
        Me.Text = ResourceComm.GetResourceInfo("T_ProjectReport")
    End Sub

    Private Sub InitListView()
        ListViewReport.BeginUpdate()
        ListViewReport.Clear()
        Dim props As New ColProperties
        props.ClsId = "tsk"
        props.ClassprosInitialize()
        For Each prop As ClassProperty In props
            ListViewReport.Columns.Add(prop.Name, prop.PdmAlias)
        Next
        ' FormClosing reads this tag again, so saving and restoring widths use the same key,
        ' Me.Name & "task".
        ListViewReport.Tag = "task"
        UilCommFunc.LvGetColumnWidth(Me.ListViewReport, Me.Name & CStr(ListViewReport.Tag))
        ListViewReport.EndUpdate()
    End Sub

    Private Sub FillListView()
        Dim rootBreak As PDMTaskBreakdown
        rootBreak = New PDMTaskBreakdown
        ' Single quotes in the id are doubled so it stays inside the SQL string literal.
        rootBreak.DbSelect("where task = " + "'" & Replace(ProjectId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
        Do While Not rootBreak.EOF
            RecursionTask(rootBreak.TaskChild)
            rootBreak.MoveNext()
        Loop
    End Sub

    Private Sub RecursionTask(ByVal superTaskId As String)
        '递归
        level += 1
        Dim task As PDMTask
        task = New PDMTask
        task.DbSelect("where id = " + "'" & Replace(superTaskId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
        ' Column 0 gets one dot per level before the id, e.g. a top-level task (level 1) shows "·"
        ' and its children "··".
        Dim lvItem As ListViewItem = ListViewReport.Items.Add(GetRecursivePos(level) + task.Id)
        ' Starts at 1 because column 0 already holds the indented id; the other columns are filled
        ' by property name.
        For i As Integer = 1 To ListViewReport.Columns.Count - 1
            lvItem.SubItems.Add(task.GetPropValue(ListViewReport.Columns(i).Name))
        Next


        Dim subBreak As PDMTaskBreakdown = New PDMTaskBreakdown
        ' Recursing on each child row right away places children directly beneath their parent.
        subBreak.DbSelect("where task = " + "'" & Replace(superTaskId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
        Do While Not subBreak.EOF
            RecursionTask(subBreak.TaskChild)
            subBreak.MoveNext()
        Loop
        level -= 1
    End Sub

    Private Function GetRecursivePos(ByVal level As Integer) As String
        Dim indent as String = ""
        For i As Integer = 0 To level - 1
            indent += "·"
        Next
        Return indent
    End Function

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
        ' Keeps both buttons right-aligned, 80 pixels apart.
        ButtonCancel.Left = SplitContainer1.Left + SplitContainer1.Width - 80
        ButtonExcel.Left = ButtonCancel.Left - 80
    End Sub

    Private Sub ButtonExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExcel.Click
        Dim path As String = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), ResourceComm.GetResourceInfo("T_ProjectReport") & ".xls", ResourceComm.GetResourceInfo("M_excel"), Me.SaveFileDialogReport, True)
        ' An empty path means no file was chosen, so nothing is exported.
        If path <> "" Then
            Me.Cursor = Cursors.WaitCursor
            UilCommFunc.InputToExcel(path, Me.ListViewReport, True)
            Me.Cursor = Cursors.Default
        End If
    End Sub
End Class

' Loads and saves the current user's environment settings: schedule lead days, 2D/3D view
' preference, work folder, an optional install path, a viewer executable per file type, and the
' default view type. The Load handler fills the controls from the global Define objects and the
' HKEY_CURRENT_USER registry, then hides and renumbers labels according to the function
' configuration flags. SaveEnv validates the input and writes it back to the same globals and
' registry values. OK closes the form only when SaveEnv succeeds, Apply saves and keeps it open,
' and edits to the inputs re-enable Apply. Each grid row's Tag holds the file-type key that is
' used as its registry value name, both when loading and when saving.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.[Declare].PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmEnvironmentSet

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing is True only while InitializeComponent builds the controls.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    '初始化视图类别
    Private Sub InitCmbViewtype()
        Dim i As Integer
        Dim iCount As Integer
        Dim obj As Object(,)
        obj = Define.g_View.ColViewtype
        With CmbViewType
            ' Names are read from row 0 of the second dimension, starting at index 1. With bounds
            ' 0..3, the entries at 1, 2 and 3 become three items and slot 0 is skipped.
            iCount = UBound(obj, 2)
            For i = 1 To iCount
                .Items.Add(obj(0, i).ToString)
            Next i
        End With
    End Sub

    '保存环境设置
    Private Function SaveEnv() As Boolean
        Dim iDays As Integer
        Dim iSoft As Integer

        ' An empty field fails silently: it only refocuses and shows no message.
        If Trim$(TxtDate.Text) = "" Then
            TxtDate.Text = ""
            TxtDate.Focus()
            Return False
        ElseIf Trim$(TxtDate.Text).Length > 4 Then
            MsgBox(ResourceComm.GetResourceInfo("M_ScheduleDeadlineExtraLong"), MsgBoxStyle.Information)
            Return False
        ElseIf Not IsNumeric(Trim$(TxtDate.Text)) Then
            MsgBox(ResourceComm.GetResourceInfo("M_extendday"), MsgBoxStyle.Information)
            TxtDate.Focus()
            Return False
        End If

        ' The implicit string-to-Integer conversion accepts anything IsNumeric passed. "-3" or "0"
        ' then falls back to 7 days below.
        iDays = Trim$(TxtDate.Text)
        If iDays <= 0 Then
            iDays = 7
        End If
        ' The days value is stored before the work path is validated, so it stays saved even if
        ' the empty-path check below returns False.
        UserCommFunc.SetPersonEndLineTime(Define.g_PdmSystem.CurUser, iDays)

        '保存用户设置的工作目录
        If TxtPath.Text.Trim = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_nullPath") & "。", MsgBoxStyle.Information)
            Return False
        End If
        Define.g_PdmSystem.WorkFolder = Trim$(TxtPath.Text)
        ' The trimmed path goes both to the global setting and to the WorkPath registry value.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "WorkPath", TxtPath.Text.Trim)

        '保存用户浏览设置
        If ChkPrior2D.Checked = True Then
            Define.g_PdmSystem.PdmViewIs3D = False
        Else
            Define.g_PdmSystem.PdmViewIs3D = True
        End If

        '保存用户的快模安装路径
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "kmcapp", Trim$(TxtKMPath.Text))

        '保存用户的软件启动设置
        For iSoft = 0 To DgvSoftPath.Rows.Count - 1
            If DgvSoftPath.Rows(iSoft).Tag Is Nothing Then
                Continue For
            End If
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\viewSoft\", Trim$(DgvSoftPath.Rows(iSoft).Tag.ToString), IIf(DgvSoftPath.Item(0, iSoft).Value Is Nothing, "", DgvSoftPath.Item(0, iSoft).Value).ToString)
        Next

        '保存用户设置的默认视图
        Define.g_View.CurViewName = Trim$(CmbViewType.Text)
        ' CurrentUser.ToString yields the HKEY_CURRENT_USER root name, so this writes viewtype
        ' under a pdmsviewtype key directly below that root.
        My.Computer.Registry.SetValue(My.Computer.Registry.CurrentUser.ToString & "\pdmsviewtype", "viewtype", Trim$(CmbViewType.Text))

        ' Called only after all values above are stored, so it runs with the new settings in
        ' place.
        Define.InitPartProp()

        '客户化
        Dim iCommType As Integer
        iCommType = Define.g_ClientConfig.SjVer

        Define.InitPerson()

        ' Reached only when every validation above passed.
        MsgBox(ResourceComm.GetResourceInfo("C_envsetting") & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
        Return True
    End Function

    '读取环境设置
    Private Sub FrmEnvironmentSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fileTypes() As pdmfileType             '定义文件类型数组
        Dim i As Integer
        Dim j As Integer
        Dim Person(,) As String
        Dim FileName As String
        Dim File As Collection

        Try
            InitText()

            fileTypes = Define.g_FileType.ColFileType

            '保存用户的软件启动设置
            DgvSoftPath.TopLeftHeaderCell.Value = ResourceComm.GetResourceInfo("C_softName")
            ' Each user is a column of this array from index 1: row 0 holds the user name and row
            ' 3 the lead days. Names are matched trimmed and case-insensitively.
            Person = Define.g_Person.ColPerson
            For i = 1 To UBound(Person, 2)
                If Person(0, i).Trim.ToLower = Define.g_PdmSystem.CurUser.Trim.ToLower Then
                    ' A missing days value shows 7, the same default SaveEnv applies to
                    ' non-positive input.
                    TxtDate.Text = IIf(Person(3, i) = Nothing, "7", Person(3, i)) '实际上这里只考虑提前几天而没有考虑提前几小时
                    Exit For
                End If
            Next i
            ' Filling the controls fires their change handlers, which re-enable Apply. It is
            ' disabled again at the end of loading for the same reason.
            CmdApply.Enabled = False

            If Define.g_PdmSystem.PdmViewIs3D = False Then
                ChkPrior2D.Checked = True
            Else
                ChkPrior2D.Checked = False
            End If
            ' A missing registry value yields the "" default, so the field starts empty.
            TxtKMPath.Text = Trim$(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "kmcapp", ""))
            TxtPath.Text = Define.g_PdmSystem.WorkFolder
            DgvSoftPath.AllowUserToAddRows = True
            File = Define.g_FileType.GetFileViewSoft()

            ' All rows are added in one call. The collection is 1-based and the rows are 0-based,
            ' so with three file types, items 1..3 fill rows 0..2.
            If File.Count > 0 Then DgvSoftPath.Rows.Add(File.Count)
            For j = 1 To File.Count

                FileName = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\viewSoft\", File(j), ""))
                DgvSoftPath.Item(0, j - 1).Value = FileName
                DgvSoftPath.Rows(j - 1).Tag = File(j)
            Next j
            DgvSoftPath.Columns(0).Width = 320

            InitCmbViewtype()
            CmbViewType.Text = Define.g_View.CurViewName

            '添加
            If Define.g_FunctionConfig.HasProject = True And Define.g_FunctionConfig.HasView = False Then
                Label3.Visible = False
                CmbViewType.Visible = False
                Label4.Text = "3、" & ResourceComm.GetResourceInfo("M_workPath")
            ElseIf Define.g_FunctionConfig.HasProject = False And Define.g_FunctionConfig.HasView = True Then
                Label1.Visible = False
                TxtDate.Visible = False
                Label6.Visible = False
                Label2.Text = "1、" & ResourceComm.GetResourceInfo("C_thrviewset")
                Label3.Text = "2、" & ResourceComm.GetResourceInfo("C_viewtype")
                Label4.Text = "3、" & ResourceComm.GetResourceInfo("M_workPath")
            ElseIf Define.g_FunctionConfig.HasProject = False And Define.g_FunctionConfig.HasView = False Then
                Label1.Visible = False
                TxtDate.Visible = False
                Label6.Visible = False
                Label3.Visible = False
                CmbViewType.Visible = False
                Label2.Text = "1、" & ResourceComm.GetResourceInfo("C_thrviewset")
                Label4.Text = "2、" & ResourceComm.GetResourceInfo("M_workPath")
            End If

            ' The install-path controls are made visible only here; otherwise they keep their
            ' designer visibility.
            If Define.g_ClientConfig.SjVer = True Then
                Label5.Visible = True
                TxtKMPath.Visible = True
                CmdKmPath.Visible = True
            End If
            ' Turning off the new-row line keeps an untagged blank row from appearing, since
            ' SaveEnv could not save such a row.
            DgvSoftPath.AllowUserToAddRows = False

            CmdApply.Enabled = False
        Catch In_Err As Exception
            MsgBox(In_Err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default numbering 1 to 6; the Load handler may then hide and renumber some labels.
    ''' </summary>
    Private Sub InitText()
        '初始化标题
        TabPage1.Text = ResourceComm.GetResourceInfo("C_baseSet")
        ChkPrior2D.Text = ResourceComm.GetResourceInfo("C_viewForm")
        Label6.Text = ResourceComm.GetResourceInfo("C_dayTip")
        Label5.Text = "6、" & ResourceComm.GetResourceInfo("C_workPath")
        Label4.Text = "4、" & ResourceComm.GetResourceInfo("M_workPath")
        Label3.Text = "3、" & ResourceComm.GetResourceInfo("C_viewtype")
        Label2.Text = "2、" & ResourceComm.GetResourceInfo("C_thrviewset")
        Label1.Text = "1、" & ResourceComm.GetResourceInfo("C_scheperiod")
        TabPage2.Text = ResourceComm.GetResourceInfo("C_softStartSet")
        GroupBox1.Text = ResourceComm.GetResourceInfo("C_softStartPath")
        Label8.Text = ResourceComm.GetResourceInfo("C_tipDouClipath")
        col1.HeaderText = ResourceComm.GetResourceInfo("C_localpath")
        ' The "&" before a letter makes it the button's keyboard mnemonic.
        CmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&0)"
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        CmdApply.Text = ResourceComm.GetResourceInfo("C_application") & "(&A)"
        Me.Text = ResourceComm.GetResourceInfo("C_envsetting")
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        If SaveEnv() Then
            Me.Close()
        End If
    End Sub

    Private Sub CmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdApply.Click
        SaveEnv()
    End Sub

    Private Sub TxtDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDate.LostFocus
        ' Empty text is allowed here and rejected later by SaveEnv; only non-empty, non-numeric
        ' text warns and takes focus back.
        If IsNumeric(TxtDate.Text) = False And TxtDate.Text <> "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_extendday"), MsgBoxStyle.Information)
            TxtDate.Focus()
        End If
    End Sub

    Private Sub DgvSoftPath_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvSoftPath.CellDoubleClick
        ' Only double-clicks in the path column open the file dialog.
        If DgvSoftPath.RowCount = 0 Or DgvSoftPath.ColumnCount = 0 Or e.ColumnIndex <> 0 Then Exit Sub
        With OpenFile
            .Filter = ResourceComm.GetResourceInfo("M_excuexe")
            .Title = ResourceComm.GetResourceInfo("M_chosoftpath")
            .FileName = ""
        End With
        If OpenFile.ShowDialog() = DialogResult.OK Then
            ' The chosen file goes into the first selected cell, not into the cell at e.RowIndex.
            DgvSoftPath.SelectedCells(0).Value = OpenFile.FileName
        End If
        DgvSoftPath.RefreshEdit()
    End Sub


    Private Sub DgvSoftPath_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DgvSoftPath.RowPostPaint
        Try
            ' The row's file-type Tag is drawn in the row header as its label. A row without a Tag
            ' throws here and is left blank by the catch.
            Dim fileTypeName As String = DgvSoftPath.Rows(e.RowIndex).Tag.ToString()
            Using brush As New SolidBrush(DgvSoftPath.RowHeadersDefaultCellStyle.ForeColor)
                e.Graphics.DrawString(fileTypeName.ToString(System.Globalization.CultureInfo.CurrentUICulture), DgvSoftPath.DefaultCellStyle.Font, brush, e.RowBounds.Location.X + 10, e.RowBounds.Location.Y + 4)
            End Using
        Catch ex As Exception
            Return
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' The form is disposed without saving, so nothing reaches the globals or the registry.
        Me.Dispose()
    End Sub

    Private Sub CmdPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPath.Click
        Dim Path As String = ""
        ' A result of "" leaves the text unchanged, but Apply is enabled either way.
        Path = UilCommFunc.GetDownLoadDir(0, ResourceComm.GetResourceInfo("M_setPath"))
        If Path <> "" Then
            TxtPath.Text = Path
        End If
        CmdApply.Enabled = True
    End Sub

    Private Sub CmdKmPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdKmPath.Click
        Dim strPath As String = ""
        strPath = UilCommFunc.GetDownLoadDir(0, ResourceComm.GetResourceInfo("M_setPath"))
        If strPath <> "" Then
            TxtKMPath.Text = strPath
        End If
        CmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Each edit here re-enables Apply; the Load handler disables it again after the initial fill.
    ''' </summary>
    Private Sub TxtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPath.TextChanged
        CmdApply.Enabled = True
    End Sub

    Private Sub TxtKMPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtKMPath.TextChanged
        CmdApply.Enabled = True
    End Sub

    Private Sub TxtDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDate.TextChanged
        CmdApply.Enabled = True
    End Sub

    Private Sub ChkPrior2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPrior2D.CheckedChanged
        CmdApply.Enabled = True
    End Sub

    Private Sub CmbViewType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbViewType.SelectedIndexChanged
        CmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Grid cell edits are not tracked separately, so any click in the grid re-enables Apply.
    ''' </summary>
    Private Sub DgvSoftPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgvSoftPath.Click
        CmdApply.Enabled = True
    End Sub
End Class

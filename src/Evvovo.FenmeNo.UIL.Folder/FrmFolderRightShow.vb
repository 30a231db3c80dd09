' Shows a read-only grid of folder permissions for a set of roles or people, and can export the
' grid to Excel. The caller must fill colRole, colFolder and ShowType before the form loads. Load
' then builds one column per colRole entry with InitLv and fills the rows with FillLv. Each folder
' takes fourteen rows: a title row keyed by its collection string, then thirteen rows whose Tag
' holds one permission bit. FillLv asks GetRolePower for each holder's bit mask and marks each row
' √ or × by testing that row's bit.
#Region "命名空间"

Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Resource
#End Region

Friend Partial Class FrmFolderRightShow
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Zero-based. Each entry becomes one column, in this order, and is passed to GetRolePower in
    ''' the same order, so the marks line up with their columns.
    ''' </summary>
    Public colRole() As String                  '角色Id权限。如果为人员，为用户直接拥有角色Id
    ''' <summary>
    ''' Read from 1 to Count. Each item is a string key whose text from the eighth character onward
    ''' is the numeric folder Id.
    ''' </summary>
    Public colFolder As Collection              '文件夹ID集合
    ''' <summary>
    ''' Any value other than "1" takes the person branch in Load, InitLv and GetRolePower.
    ''' </summary>
    Public ShowType As String                   '显示类型（以角色还是人员显示）1:角色 2:人员 

#Region "控件事件"
    ''' <summary>
    ''' 导出Excel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CmdExcel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExcel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim FileName As String
            ' An empty name means no file was chosen, so nothing is exported.
            FileName = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), TiTleKeyword & ResourceComm.GetResourceInfo("M_permisList"), ResourceComm.GetResourceInfo("M_excel"), cdlFindFileSave, True)
            If FileName <> "" Then UilCommFunc.InputToExcel(FileName, lvRightReport, True)
            Me.Cursor = Cursors.Default
        Catch ex As System.Exception
            ' The cursor must be restored here as well, because the reset inside the Try is
            ' skipped when an exception is raised.
            Me.Cursor = Cursors.Default
            MsgBox(ResourceComm.GetResourceInfo("M_dataexperror") & Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub CmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
#End Region

#Region "窗体事件"
    Private Sub FrmFolderRightShow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        InitText()
        ' Replaces the generic caption that InitText has just set.
        If ShowType = "1" Then
            Me.Text = ResourceComm.GetResourceInfo("C_roleautho") & ResourceComm.GetResourceInfo("C_show")
        Else
            Me.Text = ResourceComm.GetResourceInfo("C_personautho") & ResourceComm.GetResourceInfo("C_show")
        End If
        '初始化列表
        InitLv()
        '填充权限信息
        FillLv()
    End Sub
    Private Sub InitText()
        CmdExit.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        CmdExcel.Text = ResourceComm.GetResourceInfo("C_importexcel")
        Me.Text = ResourceComm.GetResourceInfo("C_authoshow")
        Me.Icon = ResourceComm.GetResourceICO("ICO_OutputStructure")
    End Sub

    ''' <summary>
    ''' 初始化列表
    ''' </summary>
    ''' <remarks>初始化列表。添加头信息。</remarks>
    Private Sub InitLv()
        '清空
        lvRightReport.Columns.Clear()
        lvRightReport.Items.Clear()

        '添加列头
        lvRightReport.Columns.Add(UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("C_name"), 100)      '添加列头文件夹名称
        ' Columns 0 and 1 hold the folder name and the permission label. Role or person columns
        ' start at index 2, in the same order in which FillLv appends marks.
        lvRightReport.Columns.Add(ResourceComm.GetResourceInfo("C_acceAuthori"), 100)      '添加列头访问权限
        Dim i As Integer
        Dim RoleName As String
        For i = 0 To UBound(colRole)
            RoleName = colRole(i)
            If ShowType = "1" Then
                ' The column key is the raw Id, and the header text is its display name.
                lvRightReport.Columns.Add(RoleName, UserCommFunc.GetRoleName(RoleName), 100)
            Else
                lvRightReport.Columns.Add(RoleName, Define.g_Person.GetPsnName(RoleName), 100)
            End If

        Next
    End Sub

    ''' <summary>
    ''' 填充列表
    ''' </summary>
    ''' <remarks>填充列表权限信息</remarks>
    Private Sub FillLv()
        Dim i As Integer
        Dim curFolderId As Integer
        Dim curItem As ListViewItem
        Dim folder As New PDMFolder
        Dim rolePower As Integer
        Dim colFolderPower As Collection

        '循环所有文件夹，填充信息
        For i = 1 To colFolder.Count
            ' Mid is 1-based, so this drops the first seven characters. For example, a key whose
            ' text after those seven is "42" gives folder Id 42.
            curFolderId = CInt(Mid(colFolder(i), 8))

            '填充信息
            curItem = lvRightReport.Items.Add(colFolder(i), folder.GetFolderName(curFolderId), "")
            '创建
            curItem = lvRightReport.Items.Add("")
            ' Permission rows leave column 0 empty and put the label in column 1. The Tag holds
            ' the single bit that is tested later.
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_create") & TiTleKeyword)
            curItem.Tag = "64"
            '浏览
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_view") & TiTleKeyword)
            curItem.Tag = "128"
            '修改
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_update") & TiTleKeyword)
            curItem.Tag = "512"
            '删除
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_delete") & TiTleKeyword)
            curItem.Tag = "32"
            '新建对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_New") & ResourceComm.GetResourceInfo("C_object"))
            curItem.Tag = "1"
            '关联对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_relobj"))
            curItem.Tag = "16"
            '查看对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_view") & ResourceComm.GetResourceInfo("C_object"))
            curItem.Tag = "2"
            '删除对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_delobject"))
            curItem.Tag = "8"
            '下载对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_download") & ResourceComm.GetResourceInfo("C_object"))
            curItem.Tag = "256"
            '检出对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_checkout") & ResourceComm.GetResourceInfo("C_object"))
            curItem.Tag = "4"
            '升级检出
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_upgradecheckout") & ResourceComm.GetResourceInfo("l"))
            curItem.Tag = "1024"
            '检入对象
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("C_derictcheckin") & ResourceComm.GetResourceInfo("C_object"))
            curItem.Tag = "2048"
            '定制权限
            curItem = lvRightReport.Items.Add("")
            curItem.SubItems.Add(ResourceComm.GetResourceInfo("M_set"))
            curItem.Tag = "4096"


            ' Each entry is a two-string array: the holder Id and its power mask as text.
            colFolderPower = folder.GetFolderPower(curFolderId)
            Dim j As Integer

            For j = 0 To UBound(colRole)
                rolePower = GetRolePower(colFolderPower, colRole(j))
                Dim k As Integer
                For k = 0 To 12
                    ' Each folder takes 14 rows (a title plus 13 permissions). For i=2 and k=0
                    ' this gives index 15, the first permission row of the second folder. The
                    ' title row is skipped and gets no marks.
                    curItem = lvRightReport.Items.Item((i - 1) * 14 + k + 1)
                    ' Tests whether this row's bit is set. For example, a mask of 192 marks Create
                    ' (64) and Browse (128) with √ and leaves Modify (512) as ×.
                    If (rolePower And CShort(curItem.Tag)) = CShort(curItem.Tag) Then

                        curItem.SubItems.Add("√")
                    Else
                        curItem.SubItems.Add("×")
                    End If
                Next
            Next
        Next
    End Sub

    Private Function GetRolePower(ByVal colPower As Collection, ByVal roleId As String) As Integer
        Dim i As Integer
        Dim j As Integer
        Dim rolePower As Integer = 0

        ' For a role, the first matching entry's mask is used unchanged. No match leaves 0, so
        ' every row shows ×.
        If ShowType = "1" Then
            For i = 1 To colPower.Count
                If roleId = CType(colPower(i), String())(0) Then
                    ' The mask text is converted implicitly to Integer.
                    rolePower = CType(colPower(i), String())(1)
                    Exit For
                End If
            Next
        Else
            Dim person As New Person
            Dim roleInfo(,) As String
            person.GetPsnAllRoles(roleId, roleInfo)

            For i = 1 To colPower.Count
                ' A person's directly granted mask is stored under the person's Id prefixed with
                ' user___.
                If "user___" & roleId = CType(colPower(i), String())(0) Then
                    rolePower = CType(colPower(i), String())(1)
                    Exit For
                End If
            Next


            ' Indexing starts at 1, so index 0 of the second dimension is not read, and row 1
            ' holds the role Id. Roles whose Id is PDM are skipped.
            For i = 1 To UBound(roleInfo, 2)
                If roleInfo(1, i) = "PDM" Then
                    Continue For
                End If

                For j = 1 To colPower.Count
                    If roleInfo(1, i) = CType(colPower(j), String())(0) Then
                        ' Masks are combined with a bitwise Or, so a right granted either directly
                        ' or through any role shows √. For example, a direct mask of 1 and a role
                        ' mask of 16 give 17.
                        rolePower = rolePower Or CType(colPower(j), String())(1)
                    End If
                Next
            Next

            person = Nothing
        End If

        GetRolePower = rolePower

    End Function

    Private Sub FrmFolderRightShow_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Errors from setting sizes are ignored, and the remaining statements still run.
        On Error Resume Next

        With lvRightReport
            .Width = Me.Width - 20
            .Height = Me.Height - 100
        End With

        With CmdExit
            ' Keeps the exit button 10 pixels below the list and right-aligned with it. The Excel
            ' button sits on the same line, 80 pixels to its left.
            .Top = lvRightReport.Top + lvRightReport.Height + 10
            .Left = lvRightReport.Left + lvRightReport.Width - .Width
        End With

        With CmdExcel
            .Top = CmdExit.Top
            .Left = CmdExit.Left - 80
        End With
    End Sub
#End Region

End Class

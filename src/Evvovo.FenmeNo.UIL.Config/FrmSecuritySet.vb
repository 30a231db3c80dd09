' Edits settings for a security virtual disk and its backup policy, keeps a list of process names,
' and can mount or unmount a disk image. On load, ParseConfigFile reads six values from the
' "system" UserOption store into the fields and locals, the controls are filled from them, the
' backup combo items are built, and the process grid is filled. The Apply and Backup buttons write
' values back through new UserOption instances using SetSingleValue. The Save toolbar button
' replaces the stored process list with the grid's non-blank names. InitDiskBackup must run before
' the combo selections are restored, because those selections index into the items it adds.
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.BRL.Security
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmSecuritySet

#Region " 字段定义 "

    ''' <summary>
    ''' Last disk path and size that were read or applied; ParseConfigFile fills both in place
    ''' through ByRef on load.
    ''' </summary>
    Private diskPath As String
    Private diskSize As UInteger
    ''' <summary>
    ''' Both are kept as strings. backupWay is the selected index of ComboBoxBackupWay, and
    ''' backupTotal is the text of ComboBoxBackupTotal, "0" to "9".
    ''' </summary>
    Private backupTotal As String
    Private backupWay As String

#End Region

#Region " 窗口事件 "

    Private Sub FrmSecuritySet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitText()

        '初始化虚拟磁盘值
        Dim startSet As String = ""
        Dim backupSet As String = ""

        ' If ParseConfigFile fails part way, values not yet read keep their defaults; startSet
        ' then stays "" and the disk checkbox stays unchecked.
        ParseConfigFile(diskSize, diskPath, startSet, backupSet, backupTotal, backupWay)

        ' Size and path are shown only when the stored start flag is "1"; otherwise the text boxes
        ' keep their designer values.
        If startSet = "1" Then
            Me.CheckBoxDiskStart.Checked = True
            Me.TextBoxDiskSize.Text = CStr(diskSize)
            Me.TextBoxDiskPath.Text = diskPath
        End If

        ' Repeats the CheckBoxDiskStart_CheckedChanged logic so the enabled state is also correct
        ' when Checked stays False and no change event fires.
        If Me.CheckBoxDiskStart.Checked = True Then
            Me.TextBoxDiskSize.Enabled = True
            Me.ButtonOpenFile.Enabled = True
        Else
            Me.TextBoxDiskSize.Enabled = False
            Me.ButtonOpenFile.Enabled = False
        End If

        '初始化磁盘备份配额
        Me.InitDiskBackup()

        If backupSet = "1" Then
            Me.CheckBoxDiskBackup.Checked = True
        End If

        ' The stored values are used as item indexes. A stored total of "3" selects Items(3),
        ' which is the integer 3, so index and count agree for 0 to 9; an out-of-range value
        ' throws here.
        Me.ComboBoxBackupWay.Text = CStr(Me.ComboBoxBackupWay.Items(CInt(backupWay)))
        Me.ComboBoxBackupTotal.Text = CStr(Me.ComboBoxBackupTotal.Items(CInt(backupTotal)))

        If Me.CheckBoxDiskBackup.Checked = True Then
            Me.ComboBoxBackupWay.Enabled = True
            Me.ComboBoxBackupTotal.Enabled = True
        Else
            Me.ComboBoxBackupWay.Enabled = False
            Me.ComboBoxBackupTotal.Enabled = False
        End If

        ' Rows are appended, so this runs once, after the grid is empty.
        InitProcess()

    End Sub


#End Region

#Region " 处理事件 "
    ''' <summary>
    ''' 初始化文字资源
    ''' </summary>
    Private Sub InitText()

        Me.ToolStripButtonAdd.Text = ResourceComm.GetResourceInfo("C_add")
        Me.ToolStripButtonDelete.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.ToolStripButtonSave.Text = ResourceComm.GetResourceInfo("C_save")
        Me.ToolStripButtonSave.ToolTipText = ResourceComm.GetResourceInfo("C_save")
        Me.ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")

        '磁盘配置页
        Me.TabPage1.Text = ResourceComm.GetResourceInfo("C_baseSet")
        Me.ButtonNewVirtualDisk.Text = ResourceComm.GetResourceInfo("C_newdisk")
        Me.CheckBoxDiskStart.Text = ResourceComm.GetResourceInfo("C_stratsafedisk")
        Me.Label4.Text = ResourceComm.GetResourceInfo("C_safdiskstorepost")
        Me.Label1.Text = ResourceComm.GetResourceInfo("C_safdisksize")
        Me.ButtonDelVirtualDisk.Text = ResourceComm.GetResourceInfo("C_deldisk")
        Me.ButtonApply.Text = ResourceComm.GetResourceInfo("C_application")
        Me.ButtonOpenFile.Text = ResourceComm.GetResourceInfo("C_view")

        '进程管理
        Me.TabPageProcessSet.Text = ResourceComm.GetResourceInfo("C_processset")
        Me.Column1.HeaderText = ResourceComm.GetResourceInfo("C_serialNumber")
        Me.Column2.HeaderText = ResourceComm.GetResourceInfo("C_processname")

        '登录备份
        Me.TabPage2.Text = ResourceComm.GetResourceInfo("C_backupset")
        Me.ButtonBackup.Text = ResourceComm.GetResourceInfo("C_application")
        Me.GroupBox2.Text = ResourceComm.GetResourceInfo("C_savePoli")
        Me.Label5.Text = ResourceComm.GetResourceInfo("C_safdisksaveday")
        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("C_backuppol")
        Me.Label3.Text = ResourceComm.GetResourceInfo("C_safdiskbackop")
        Me.CheckBoxDiskBackup.Text = ResourceComm.GetResourceInfo("C_stsafdiskback")

        '安全磁盘挂载
        Me.TabPage3.Text = ResourceComm.GetResourceInfo("C_heavysafdisk")
        Me.ButtonUnloadDisk.Text = ResourceComm.GetResourceInfo("C_uninstall")
        Me.ButtonLoadDisk.Text = ResourceComm.GetResourceInfo("C_heavy")
        Me.ButtonBrowser.Text = ResourceComm.GetResourceInfo("C_view")
        Me.Label6.Text = ResourceComm.GetResourceInfo("C_safdiskstorepost")

        '窗体
        Me.Text = ResourceComm.GetResourceInfo("T_safdiskmanga")

        'Image
        Me.ToolStripButtonAdd.Image = ResourceComm.GetResourceImage("ICO_SecuritySetAdd")
        Me.ToolStripButtonDelete.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Me.ToolStripButtonSave.Image = ResourceComm.GetResourceImage("ICO_Save")
        Me.ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    ''' <summary>
    ''' 初始化进程
    ''' </summary>
    Private Sub InitProcess()
        ' The VB Collection is 1-based, hence the 1 To Count loop; each row's first cell gets its
        ' 1-based position, so three names give "1", "2", "3".
        Dim collProcess As Collection
        collProcess = ConfigCommFunc.GetProcess

        Dim i As Integer
        Dim index As Integer
        For i = 1 To collProcess.Count
            index = Me.DataGridViewProcess.Rows.Add()
            Me.DataGridViewProcess.Rows(index).Cells(0).Value = CStr(i)
            Me.DataGridViewProcess.Rows(index).Cells(1).Value = collProcess(i)
        Next
    End Sub

    ''' <summary>
    ''' Way items are added in a fixed order so that their indexes 0, 1, 2 match the stored
    ''' backupWay values; the count combo holds the integers 0 to 9, so each item's index equals its
    ''' count.
    ''' </summary>
    Private Sub InitDiskBackup()
        Me.CheckBoxDiskBackup.Checked = False

        Me.ComboBoxBackupWay.Items.Clear()
        Me.ComboBoxBackupWay.Items.Add(ResourceComm.GetResourceInfo("C_notbackup"))
        Me.ComboBoxBackupWay.Items.Add(ResourceComm.GetResourceInfo("C_firstusebak"))
        Me.ComboBoxBackupWay.Items.Add(ResourceComm.GetResourceInfo("C_eachusebak"))

        Me.ComboBoxBackupTotal.Items.Clear()
        '新添加备份数量为0
        For i As Integer = 0 To 9
            ComboBoxBackupTotal.Items.Add(i)
        Next

    End Sub

#End Region

#Region " 控件事件 "

    Private Sub ButtonOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpenFile.Click
        Dim selectedPath As String

        selectedPath = UilCommFunc.GetFolderBrowserPath( _
            ResourceComm.GetResourceInfo("M_chovirdiskpath"))

        ' An empty result leaves the current path unchanged.
        If selectedPath <> "" Then
            Me.TextBoxDiskPath.Text = selectedPath
        End If
    End Sub

    Private Sub ButtonApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonApply.Click
        '安全磁盘容量设置
        If (Me.CheckBoxDiskStart.Checked = True) Then
            ' Or evaluates both sides; an empty string already fails IsNumeric. IsNumeric accepts
            ' values such as "2.5", which CUInt then rounds.
            If (Not IsNumeric(Me.TextBoxDiskSize.Text) Or Me.TextBoxDiskSize.Text = "") Then
                MsgBox(ResourceComm.GetResourceInfo("M_virdisksizeincrre"), MsgBoxStyle.Information)
                Exit Sub
            End If

            Try
                ' A negative value or one above 4294967295 raises OverflowException and gets the
                ' same message.
                diskSize = CUInt(Me.TextBoxDiskSize.Text)
            Catch ex As OverflowException
                MsgBox(ResourceComm.GetResourceInfo("M_virdisksizeincrre"), MsgBoxStyle.Information)
                Exit Sub
            End Try

            ' Stores the start flag and size here, then UpdateSecurityFile stores size and path
            ' together under its own error handler.
            Dim UserOption As New UserOption("system", "system")
            UserOption.SetSingleValue("StartSecurityDisk", "1")
            UserOption.SetSingleValue("SecurityDiskSize", CStr(diskSize))
            diskPath = Me.TextBoxDiskPath.Text
            UpdateSecurityFile(diskSize, diskPath)
        Else
            ' Turning the disk off writes only the flag; the stored size and path are kept for the
            ' next load.
            Dim UserOption As New UserOption("system", "system")
            UserOption.SetSingleValue("StartSecurityDisk", "0")
        End If


        ' Shown on both branches, including after UpdateSecurityFile has reported an error,
        ' because that method does not rethrow.
        MsgBox(ResourceComm.GetResourceInfo("M_applisucc"), MsgBoxStyle.Information)

    End Sub

    Private Sub ButtonBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBackup.Click
        ' The way is saved as an index string and the total as displayed text; choosing the third
        ' way and a count of 5 stores "2" and "5".
        backupWay = Me.ComboBoxBackupWay.SelectedIndex.ToString()
        backupTotal = Me.ComboBoxBackupTotal.Text

        If (Me.CheckBoxDiskBackup.Checked = True) Then
            ' With backup enabled, the first way item (index 0) and a count of 0 are rejected and
            ' nothing is written.
            If backupWay = "0" Then
                MsgBox(ResourceComm.GetResourceInfo("M_bakpolsetincorr"), MsgBoxStyle.Information)
                Exit Sub
            End If

            If backupTotal = "0" Then
                MsgBox(ResourceComm.GetResourceInfo("M_savpolsetincorr"), MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim UserOption As New UserOption("system", "system")
            UserOption.SetSingleValue("BackupSecurityDisk", "1")
            UserOption.SetSingleValue("SecurityDiskBackupTotal", backupTotal)
            UserOption.SetSingleValue("SecurityDiskBackupWay", backupWay)

        Else
            ' Turning backup off resets all three keys to "0", so the next load selects the first
            ' item in both combos.
            Dim UserOptio As New UserOption("system", "system")
            UserOptio.SetSingleValue("BackupSecurityDisk", "0")
            UserOptio.SetSingleValue("SecurityDiskBackupTotal", "0")
            UserOptio.SetSingleValue("SecurityDiskBackupWay", "0")
        End If

        MsgBox(ResourceComm.GetResourceInfo("M_baksetSucc"), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' 更新虚拟磁盘配置文件内容
    ''' </summary>
    Private Sub UpdateSecurityFile(ByRef diskSize As UInteger, ByRef diskPath As String)
        ' The ByRef parameters shadow the fields of the same name and are only read. Errors are
        ' shown in a message box and not rethrown, so the caller carries on.
        Try
            Dim UserOption As New UserOption("system", "system")

            UserOption.SetSingleValue("SecurityDiskSize", CStr(diskSize))
            UserOption.SetSingleValue("SecurityDiskPath", diskPath)

        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_updvirdiskfiletip") + "：" + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 解析虚拟磁盘配置文件
    ''' </summary>
    Private Shared Sub ParseConfigFile(ByRef diskSize As UInteger, ByRef diskPath As String, ByRef startSet As String, _
                                        ByRef backupSet As String, ByRef backupTotal As String, ByRef backupWay As String)
        ' Shared, so results leave only through the ByRef arguments. SecurityDiskSize is read
        ' first; if CUInt fails on it, the Catch is reached before any of the other five values
        ' are assigned.
        Try
            Dim UserOption As New UserOption("system", "system")

            diskSize = CUInt(UserOption.GetSingleValue("SecurityDiskSize"))
            diskPath = UserOption.GetSingleValue("SecurityDiskPath")
            startSet = UserOption.GetSingleValue("StartSecurityDisk")
            backupSet = UserOption.GetSingleValue("BackupSecurityDisk")
            backupTotal = UserOption.GetSingleValue("SecurityDiskBackupTotal")
            backupWay = UserOption.GetSingleValue("SecurityDiskBackupWay")

        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_anavirdiskfiletip") + "：" + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only the size box and the browse button follow the checkbox; the path changes through the
    ''' browse dialog.
    ''' </summary>
    Private Sub CheckBoxDiskStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDiskStart.CheckedChanged

        If Me.CheckBoxDiskStart.Checked = True Then
            Me.TextBoxDiskSize.Enabled = True
            Me.ButtonOpenFile.Enabled = True
        Else
            Me.TextBoxDiskSize.Enabled = False
            Me.ButtonOpenFile.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the backup combos, which are read only when backup is enabled.
    ''' </summary>
    Private Sub CheckBoxDiskBackup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDiskBackup.CheckedChanged
        If Me.CheckBoxDiskBackup.Checked = True Then
            Me.ComboBoxBackupWay.Enabled = True
            Me.ComboBoxBackupTotal.Enabled = True
        Else
            Me.ComboBoxBackupWay.Enabled = False
            Me.ComboBoxBackupTotal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the Apply handler unchanged, including its validation and messages.
    ''' </summary>
    Private Sub ButtonNewVirtualDisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNewVirtualDisk.Click
        ButtonApply_Click(sender, e)
    End Sub

#End Region

#Region "安全磁盘热备份"
    Private Sub ButtonBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowser.Click
        ' The chosen file path overwrites TextBoxDisk; ButtonLoadDisk reads it from there.
        TextBoxDisk.Text = UilCommFunc.OpenFile(ResourceComm.GetResourceInfo("M_chosafdiskfile"), _
                                                ResourceComm.GetResourceInfo("M_safdiskfileall"), "")
    End Sub

    '加载安全磁盘
    Private Sub ButtonLoadDisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoadDisk.Click
        Try
            Dim fileName, localPath As String
            Dim source As String = TextBoxDisk.Text

            ' Example: "D:\bak\abc__disk1.zip" gives localPath "D:\bak\" and fileName "disk1.dis",
            ' the text between the last "__" and the last dot plus ".dis". Replacing "/" with "\"
            ' keeps the length unchanged, so the index found is valid on source. A name without
            ' this pattern can make Substring throw, which the Catch reports.
            Dim iPointFirst As Integer = source.LastIndexOf("__")
            Dim iPointSecond As Integer = source.LastIndexOf(".")
            Dim iPointThird As Integer = source.Replace("/", "\").LastIndexOf("\")
            localPath = source.Substring(0, iPointThird + 1)
            fileName = source.Substring(iPointFirst + 2, iPointSecond - iPointFirst - 2) + ".dis"

            '解压缩文件
            If (Compress.ExpandTo(source, fileName, localPath)) Then
                Dim diskSecu As New SecurityDisk
                diskSecu.LoadDisk(localPath + fileName)
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_extfilefailcheck"), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_extfilefailresean") + ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '卸载安全磁盘
    Private Sub ButtonUnloadDisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUnloadDisk.Click
        ' A fresh SecurityDisk is created just for closing; the form keeps no instance from
        ' loading.
        Dim diskSecu As New SecurityDisk
        diskSecu.CloseDisk()
    End Sub

#End Region

    ''' <summary>
    ''' Handles the Exit button despite its name.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonAdd.Click
        Dim rowIndex As Integer = Me.DataGridViewProcess.Rows.Add()
        ' The serial is the row count after the add, so with three rows the new one is numbered
        ' "4".
        Me.DataGridViewProcess.Rows(rowIndex).Cells(0).Value = CStr(Me.DataGridViewProcess.Rows.Count)
    End Sub

    Private Sub ToolStripButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDelete.Click
        ' CurrentRow is Nothing when no row is current, for example in an empty grid.
        If Me.DataGridViewProcess.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Me.DataGridViewProcess.Rows.RemoveAt(Me.DataGridViewProcess.CurrentRow.Index)

        Dim i As Integer
        ' Renumbers every remaining row from 1 so serials stay contiguous after a removal.
        For i = 0 To Me.DataGridViewProcess.Rows.Count - 1
            Me.DataGridViewProcess.Rows(i).Cells(0).Value = CStr(i + 1)
        Next
    End Sub

    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSave.Click
        ' Commits a cell still being edited so that its typed value is included in the save.
        If Me.DataGridViewProcess.IsCurrentCellInEditMode = True Then
            Me.DataGridViewProcess.EndEdit()
        End If

        Dim processName As String
        Dim collProcess As New Collection
        Dim i As Integer

        Try
            For i = 0 To Me.DataGridViewProcess.Rows.Count - 1
                ' An empty cell's value converts to "", so blank or whitespace-only names are
                ' skipped.
                processName = Trim(CStr(Me.DataGridViewProcess.Rows(i).Cells(1).Value))
                If processName <> "" Then
                    collProcess.Add(processName)
                End If
            Next

            ' The stored list is replaced as a whole rather than merged, in grid order; no success
            ' message follows.
            ConfigCommFunc.DeleteAllProcess()
            ConfigCommFunc.SaveProcess(collProcess)
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_saveprocefail") + ex.Message)
        End Try
    End Sub

    Private Sub TabControlSecurityDisk_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControlSecurityDisk.SelectedIndexChanged
        ' Add, Delete and Save act only on the process grid, so they are shown only while its tab
        ' is selected; their visibility before the first tab change comes from the designer.
        If Me.TabControlSecurityDisk.SelectedTab Is Me.TabPageProcessSet Then
            Me.ToolStripButtonAdd.Visible = True
            Me.ToolStripButtonDelete.Visible = True
            Me.ToolStripButtonSave.Visible = True
            Me.ToolStripSeparator1.Visible = True
        Else
            Me.ToolStripButtonAdd.Visible = False
            Me.ToolStripButtonDelete.Visible = False
            Me.ToolStripButtonSave.Visible = False
            Me.ToolStripSeparator1.Visible = False
        End If
    End Sub

End Class

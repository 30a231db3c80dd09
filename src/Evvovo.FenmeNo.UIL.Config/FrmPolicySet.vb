' Lets the user view, import, delete and save policy templates in a two-column list. On load the
' form sets its texts and icons, adds the columns, and then fills one row per stored template.
' Each row is keyed by template name and keeps the template content in its Tag. Import and Delete
' change only the list, and nothing reaches storage until Save, which deletes every stored
' template and writes the list back in row order. The first column is a running number that Import
' and Delete keep as 1 to n.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common

Public Class FrmPolicySet

    ''' <summary>
    ''' 加载
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmPolicySet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns are added before InitData, so each row's name sub-item has a column to show
        ' in.
        InitText()
        InitColumn()
        InitData()
    End Sub

    ''' <summary>
    ''' 初始化文本
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitText()
        Me.ToolStripButtonImport.ToolTipText = ResourceComm.GetResourceInfo("C_import")
        Me.ToolStripButtonDelete.ToolTipText = ResourceComm.GetResourceInfo("C_delete")
        Me.ToolStripButtonSave.ToolTipText = ResourceComm.GetResourceInfo("C_save")
        Me.ToolStripButtonExit.ToolTipText = ResourceComm.GetResourceInfo("C_exit")
        Me.Text = ResourceComm.GetResourceInfo("T_PolTemSet")

        Me.ToolStripButtonImport.Image = ResourceComm.GetResourceImage("ICO_SecuritySetAdd")
        Me.ToolStripButtonDelete.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Me.ToolStripButtonSave.Image = ResourceComm.GetResourceImage("ICO_Save")
        Me.ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    ''' <summary>
    ''' 初始化列
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitColumn()
        Me.ListViewPolicy.Columns.Add(ResourceComm.GetResourceInfo("C_serialNumber"), 100)
        Me.ListViewPolicy.Columns.Add(ResourceComm.GetResourceInfo("C_template") + ResourceComm.GetResourceInfo("C_name"), 400)
    End Sub

    ''' <summary>
    ''' 初始化数据
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitData()
        ' Each element is itself a Collection whose 1-based Item(1) is the template name and
        ' Item(2) its content.
        Dim col As Collection = ConfigCommFunc.GetPolicy()
        Dim index As Integer = 1
        Dim policyTemp As Collection
        Dim temp As ListViewItem
        For Each policyTemp In col
            ' The key is the name, the text is the running number, and there is no image. Import's
            ' ContainsKey matches on this key, and for the third template the text is "3".
            temp = Me.ListViewPolicy.Items.Add(CType(policyTemp.Item(1), String), CType(index, String), "")
            temp.SubItems.Add(policyTemp.Item(1))
            ' The Tag carries the content unchanged, so Save can write it back.
            temp.Tag = policyTemp.Item(2)
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' 导入
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonImport.Click
        Dim filePath As String
        Dim filePathArray() As String = UilCommFunc.MultiOpenFile(ResourceComm.GetResourceInfo("M_choimppolfile"), ResourceComm.GetResourceInfo("M_allfile"))
        ' An empty first path is treated as no selection, so no file is read.
        If filePathArray(0) = "" Then
            Exit Sub
        End If

        Dim policyName As String
        Dim policyData As String
        Dim num As Integer
        For Each filePath In filePathArray
            ' The content is read using the path as returned, before the slashes are swapped.
            policyData = IO.File.ReadAllText(filePath)
            filePath = Replace(filePath, "/", "\") '下面按 "\" 取文件名（Mono 的对话框给出 "/" 路径）
            ' The name is the file name without its extension. For "C:\t\abc.xml" this gives
            ' "abc".
            policyName = IO.Path.GetFileNameWithoutExtension(filePath)
            ' A name already in the list, including one added earlier in this same import, is
            ' never added twice. On Yes only its content changes, so its number and position stay.
            If Me.ListViewPolicy.Items.ContainsKey(policyName) Then
                If MsgBox(ResourceComm.GetResourceInfo("M_alreadyexist") + "【" + policyName + "】" + ResourceComm.GetResourceInfo("M_templaCover") + "？", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    Me.ListViewPolicy.Items(policyName).Tag = policyData
                End If
            Else
                ' New rows are numbered count + 1, so with 4 rows the new one is "5".
                num = Me.ListViewPolicy.Items.Count
                Dim temp As ListViewItem = Me.ListViewPolicy.Items.Add(policyName, CType(num + 1, String), "")
                temp.SubItems.Add(policyName)
                temp.Tag = policyData
            End If
        Next
    End Sub

    ''' <summary>
    ''' 保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSave.Click
        Dim policyData As Object
        Dim policyName As String
        Dim col As Collection = New Collection
        Dim policyTemp As Collection
        ' Rows are collected in list order as [name, content] pairs, the same shape GetPolicy
        ' returns, with the name taken from the second column rather than the item key. Deleting
        ' everything before saving makes storage mirror the list, so rows removed with Delete
        ' disappear from storage too.
        For Each temp As ListViewItem In Me.ListViewPolicy.Items
            policyTemp = New Collection
            policyName = temp.SubItems(1).Text
            policyData = temp.Tag
            policyTemp.Add(policyName)
            policyTemp.Add(policyData)
            col.Add(policyTemp)
        Next
        '删除所有策略模板
        ConfigCommFunc.DeleteAllPolicy()
        '保存策略模板
        ConfigCommFunc.SavePolicy(col)
    End Sub

    ''' <summary>
    ''' 退出
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        ' Closes without saving, so any imports and deletions not yet saved are discarded.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 删除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDelete.Click
        If Me.ListViewPolicy.SelectedItems.Count > 0 Then
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelpoltemp"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dim usingOrg As String = ""
                For Each temp As ListViewItem In Me.ListViewPolicy.SelectedItems()
                    ' TemplateIsUsing returns an empty string when the template is free. Otherwise
                    ' it returns the organization name shown in the message.
                    usingOrg = Policy.PolicyCommfunc.TemplateIsUsing(temp.SubItems(1).Text)
                    If usingOrg = "" Then
                        ' Removal changes only the list, and storage changes when Save is clicked.
                        temp.Remove()
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_delfalirestem") + temp.SubItems(1).Text + ResourceComm.GetResourceInfo("M_beorg") + usingOrg + ResourceComm.GetResourceInfo("M_useorgdelpol"), MsgBoxStyle.Information)
                        ' Items removed earlier in this loop stay removed, and the renumbering
                        ' below still runs.
                        Exit For
                    End If
                Next

                Dim num As Integer
                ' Renumbering from Index keeps the numbers contiguous. Deleting row 2 of rows 1,
                ' 2, 3 leaves rows numbered 1 and 2.
                For Each temp As ListViewItem In Me.ListViewPolicy.Items
                    num = temp.Index
                    temp.Text = CType(num + 1, String)
                Next
            End If
        End If
    End Sub
End Class

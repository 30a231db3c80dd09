''' <summary>
''' 管理工具主窗口：按 pdm_function 中系统安全(mnuSecurity*)与系统配置(mnuConfig*)各项建菜单，每项打开一个管理界面
''' </summary>
Public Class FrmMain
    Inherits MdiMain

    Public Sub New()
        IsMdiContainer = True
        Name = "FrmMain"
        Text = "TiConfig"
        Size = New Drawing.Size(1200, 900)
        WindowState = FormWindowState.Maximized
        MainMenuStrip = New MenuStrip
        Controls.Add(MainMenuStrip)
        BuildMenu()
    End Sub

    Private Sub BuildMenu()
        ' Only the two main menus are read. Unlike the client, rows are not filtered by attribute
        ' or user rights, so every row under them is shown, ordered by attribute alone.
        Dim reader As New BaseDataReader("select mainmenuid,mainmenuname,submenuid,submenuname from pdm_function where mainmenuid in ('mnuSecurity','mnuConfig') order by attribute")
        Dim menus As New Dictionary(Of String, ToolStripMenuItem)
        While reader.Read
            Dim mainId As String = reader("mainmenuid").ToString
            If Not menus.ContainsKey(mainId) Then
                menus.Add(mainId, New ToolStripMenuItem(reader("mainmenuname").ToString) With {.Name = mainId})
                MainMenuStrip.Items.Add(menus(mainId))
            End If
            ' The item's Name is the submenuid, which CreateScreen matches against.
            Dim item As New ToolStripMenuItem(reader("submenuname").ToString, Nothing, AddressOf MenuClick) With {.Name = reader("submenuid").ToString}
            ' 项目属性分项目、任务两类
            If item.Name = "mnuProjectConfig" Then
                item.DropDownItems.Add(New ToolStripMenuItem("项目", Nothing, AddressOf MenuClick) With {.Name = "prj"})
                item.DropDownItems.Add(New ToolStripMenuItem("任务", Nothing, AddressOf MenuClick) With {.Name = "tsk"})
            End If
            ' 配置变量分定义与台账两项
            If item.Name = "mnuDefineConfig" Then
                ' The definition child reuses the row's own caption, while the ledger child has a
                ' fixed caption.
                item.DropDownItems.Add(New ToolStripMenuItem(reader("submenuname").ToString, Nothing, AddressOf MenuClick) With {.Name = "cfgDefine"})
                item.DropDownItems.Add(New ToolStripMenuItem("配置变量台账", Nothing, AddressOf MenuClick) With {.Name = "cfgCollection"})
            End If
            menus(mainId).DropDownItems.Add(item)
        End While
        reader.Close()
        ' Close ends Application.Run in Program.Main, which ends the tool.
        Dim exitItem As New ToolStripMenuItem(ResourceComm.GetResourceInfo("C_exit"), Nothing, Sub() Close())
        ' If the resource lookup gives empty text, the item falls back to a fixed caption so it
        ' stays visible.
        If exitItem.Text = "" Then exitItem.Text = "退出"
        MainMenuStrip.Items.Add(exitItem)
    End Sub

    Private Sub MenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' Clicking a parent item (mnuProjectConfig or mnuDefineConfig) only opens its submenu and
        ' starts no screen.
        If item.DropDownItems.Count > 0 Then Return
        Dim frm As Form = CreateScreen(item.Name)
        ' Menu ids without a case in CreateScreen return Nothing, and the click is ignored.
        If frm Is Nothing Then Return
        frm.MdiParent = Me
        frm.Show()
    End Sub

    ''' <summary>
    ''' 菜单项对应的管理界面
    ''' </summary>
    Public Function CreateScreen(ByVal menuId As String) As Form
        ' Each call builds a new form, so clicking the same item twice opens two windows.
        Select Case menuId
            Case "mnuSecurityUser"
                Return New UIL.UserRight.FrmUsers
            Case "mnuSecurityOrg"
                Return New UIL.UserRight.FrmOrg
            Case "mnuSecurityRoleDefine"
                Return New UIL.UserRight.FrmRoleDef
            Case "mnuSecurityRoleAssign"
                Return New UIL.UserRight.FrmRoleAssign
            Case "mnuSecurityAccess"
                Return New UIL.UserRight.FrmAccessRight
            Case "mnuSecurityLog"
                Return New UIL.SystemLog.FrmSystemLog
            Case "mnuSecuritySet"
                Return New UIL.Config.FrmSecuritySet
            Case "mnuClassDefine"
                Return New UIL.Config.FrmClassDefine("doc", PDMGlobal.OpType.Modify)
            Case "mnuPartConfig"
                Return New UIL.Config.FrmPartConfig
            Case "mnuFolderConfig"
                Return New UIL.Config.FrmFolderConfig
            Case "prj", "tsk"
                ' Project and task settings share one form, distinguished by classType.
                Return New UIL.Config.FrmProjectConfig With {.classType = menuId}
            Case "mnuPartDocRelation"
                Return New UIL.Config.FrmPartDocRelationDefine
            Case "mnuPolicySet"
                Return New UIL.Config.FrmPolicySet
            Case "mnuToolsSet"
                Return New UIL.Config.FrmToolsSet
            Case "cfgDefine"
                Return New UIL.Configuration.FrmDefineConfig
            Case "cfgCollection"
                Return New UIL.Configuration.FrmCfgCollection
        End Select
        Return Nothing
    End Function
End Class

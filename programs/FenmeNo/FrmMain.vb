''' <summary>
''' 客户端主窗口：按 pdm_function 建菜单，用户只见其角色在 funrolbind 中绑定的项(sa 全部)，每项打开一个客户端画面
''' </summary>
Public Class FrmMain
    Inherits MdiMain

    ' 菜单项 id → 打开的画面
    Private ReadOnly screens As New Dictionary(Of String, Action)
    ''' <summary>注销后关闭：启动程序再显示登录窗口</summary>
    Public LoggedOut As Boolean

    ''' <summary>
    ''' The UilCommFunc delegates are assigned on the type, not an instance, so screens anywhere in
    ''' the client that call them reach this window. The screens table must be filled before
    ''' BuildMenu runs, because BuildMenu drops every pdm_function row whose submenuid has no entry
    ''' here.
    ''' </summary>
    Public Sub New()
        IsMdiContainer = True
        Name = "FrmMain"
        Text = ResourceComm.GetResourceInfo("C_pdm")
        WindowState = FormWindowState.Maximized
        MainMenuStrip = New MenuStrip
        Controls.Add(MainMenuStrip)
        UilCommFunc.delegateOpenFolder = AddressOf UIL.Folder.UilFolderCommFunc.OpenFolder
        UilCommFunc.delegateQueryFolder = AddressOf UIL.Folder.UilFolderCommFunc.QueryFolder
        UilCommFunc.delegateOpenPsm = Sub(id As String, ver As Integer) UIL.Part.UilPartCommFunc.ViewPS(0, id, ver, True, Me, False)
        UilCommFunc.delegateAddContentInMainDockingManager = AddressOf AddContent
        UilCommFunc.delegateRemoveContentInMainDockingManager = AddressOf RemoveContent
        ' Each key is a submenuid from pdm_function, and the same string becomes the menu item's
        ' Name. A row with no key here never appears, and a key with no row is never reachable.
        screens.Add("mnuFolderManage", Sub() UIL.Folder.UilFolderCommFunc.OpenFolder("", ""))
        screens.Add("mnuWorkSpace", AddressOf ShowWorkSpace)
        screens.Add("mnuPartList", Sub() UIL.Part.UilPartCommFunc.QueryPart(Me, 0, False))
        screens.Add("mnuPartBatchEdit", Sub() ShowChild(New UIL.Part.FrmPartProAllEdit))
        ' Dialog entries open modally, owned by this window, rather than as MDI children, so the
        ' main window stays blocked until they close.
        screens.Add("mnuERPIntegrate", Sub() Call New UIL.Part.FrmERPIntegrate().ShowDialog(Me))
        screens.Add("mnuProjectManage", Sub() ShowChild(New UIL.Project.FrmProjectManager With {.IsProjectManage = True}))
        screens.Add("mnuMyProject", Sub() ShowChild(New UIL.Project.FrmProjectManager With {.IsMyProject = True}))
        screens.Add("mnuMyTask", Sub() ShowChild(New UIL.Project.FrmProjectManager With {.IsMyTask = True}))
        screens.Add("mnuDocManage", Sub() ShowChild(New UIL.Document.FrmDocManage))
        screens.Add("mnuDocFavorite", Sub() ShowChild(New UIL.Document.FrmDocFavorite))
        screens.Add("mnuDocBroadcast", Sub() ShowChild(New UIL.Document.FrmDocBroadcast))
        screens.Add("mnuExcelImport", Sub() ShowChild(New UIL.DataImportExport.FrmExcelImport))
        screens.Add("mnuExcelExport", Sub() ShowChild(New UIL.DataImportExport.FrmExcelExport))
        screens.Add("mnuWorkflowDesk", Sub() ShowDesk("ExamineWkf"))
        screens.Add("mnuWorkflowMine", Sub() ShowDesk("ManagerWkf"))
        screens.Add("mnuWorkflowFuture", Sub() ShowDesk("FutureStep"))
        screens.Add("mnuWorkflowDesign", Sub() ShowChild(New UIL.WorkFlow.FrmWorkflow))
        screens.Add("mnuWorkflowBrowser", Sub() UIL.WorkFlow.WorkFlowEditor.SelectObjects("WHERE id IN ('wkf','wkfIns','stpIns')", popMenu:=True, doubleClick:=True, mdiParent:=Me))
        screens.Add("mnuReportDefine", Sub() Call New UIL.Report.PDMStdReport().DefineReport())
        screens.Add("mnuReportDot", Sub() Call New UIL.Report.PDMStdReport().DefineReportDot())
        screens.Add("mnuEnvironmentSet", Sub() Call New UIL.SystemLog.FrmEnvironmentSet().ShowDialog(Me))
        screens.Add("mnuAbout", Sub() Call New UIL.Common.FrmAbout().ShowDialog(Me))
        ' Logout is added after BuildMenu, so it always sits at the right end of the menu bar,
        ' whatever the user's rights.
        BuildMenu()
        MainMenuStrip.Items.Add(New ToolStripMenuItem(ResourceComm.GetResourceInfo("C_logout"), Nothing, AddressOf Logout) With {.Name = "mnuLogout"})
    End Sub

    ' 注销：确认后关闭主窗口，以其他用户登录
    Private Sub Logout(ByVal sender As Object, ByVal e As EventArgs)
        ' Any answer but Yes leaves the session and window untouched.
        If MsgBox(ResourceComm.GetResourceInfo("M_ConfirmLogoutCurrentUserToOtherUserLogin"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return
        ' Program.Main reads this after Application.Run returns. True sends it back to the login
        ' window; a plain close ends the program.
        LoggedOut = True
        Close()
    End Sub

    ' 关闭时同 UIL.Integration 的主窗口：用户离线，向应用服务器注销
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ' OnFormClosed runs for both Logout and an ordinary close, so the user is marked offline
        ' and logged out from the server either way.
        BRL.User.UserCommFunc.SetPersonUsedHost(Define.g_PdmSystem.CurUser, "")
        UilCommFunc.UnLogin(PDMGlobal.LoginType.FenmeNo)
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub BuildMenu()
        ' An admin role bypasses the rights check in the loop below, so sa sees every row that has
        ' a registered screen.
        Dim isSa As Boolean = BRL.User.UserCommFunc.IsAdminRole(Define.g_PdmSystem.CurUser)
        Dim rights As New DEL.RightClass.UserRights With {.UserId = Define.g_PdmSystem.CurUser}
        ' The rights must be loaded here, before the loop calls rights.Contains.
        rights.GetUserRight()
        ' Rows with attribute 0 or less are hidden for everyone. Main menus appear in the order of
        ' their first visible row: if mnuB's first row has attribute 1 and mnuA's has 2, mnuB
        ' comes first.
        Dim reader As New BaseDataReader("select mainmenuid,mainmenuname,submenuid,submenuname from pdm_function where attribute>0 order by attribute,mainmenuid,submenuid")
        Dim menus As New Dictionary(Of String, ToolStripMenuItem)
        While reader.Read
            Dim subId As String = reader("submenuid").ToString
            ' A row is skipped when no screen is registered for it or when a non-admin user lacks
            ' that right.
            If Not screens.ContainsKey(subId) OrElse Not (isSa OrElse rights.Contains(subId)) Then Continue While
            Dim mainId As String = reader("mainmenuid").ToString
            ' Main menus are created lazily, on their first visible sub-item. A main menu with no
            ' permitted items therefore never shows, and its caption comes from the first row read
            ' for it.
            If Not menus.ContainsKey(mainId) Then
                menus.Add(mainId, New ToolStripMenuItem(reader("mainmenuname").ToString) With {.Name = mainId})
                MainMenuStrip.Items.Add(menus(mainId))
            End If
            menus(mainId).DropDownItems.Add(New ToolStripMenuItem(reader("submenuname").ToString, Nothing, AddressOf MenuClick) With {.Name = subId})
        End While
        reader.Close()
    End Sub

    Private Sub MenuClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Only items built in BuildMenu use this handler, and they are built only for keys found
        ' in screens, so this lookup always finds its key.
        screens(CType(sender, ToolStripMenuItem).Name).Invoke()
    End Sub

    ' 我的工作区：打开后接收检出、删除和状态变化的通知
    Private Sub ShowWorkSpace()
        Dim frm As New UIL.WorkSpace.FrmWorkSpace With {.clsId = "workspace", .clsName = ResourceComm.GetResourceInfo("C_PWorkplace")}
        ' The workspace notifications are rebound every time this screen opens, so they go to the
        ' most recently opened workspace window.
        UilCommFunc.delegateAddObjectToWorkspace = AddressOf frm.AddObjToWorkspace
        UilCommFunc.delegateDeleteObject = AddressOf frm.DeleteObjFromWorkspace
        UilCommFunc.delegateUpdateStatus = AddressOf frm.UpdateObjStatusInWorkspace
        ShowChild(frm)
    End Sub

    ' 审批桌面(三种方式)：审批对象时打开图档的批注画面
    Private Sub ShowDesk(ByVal managerType As String)
        Dim frm As New UIL.WorkFlow.FrmWorkFlowManager With {.ManagerType = managerType}
        frm.RegisterDelegateForCallback(New UIL.WorkFlow.FrmWorkFlowManager.MarkDocDelegate(AddressOf UIL.Document.UilDocCommFunc.MarkDoc))
        ShowChild(frm)
    End Sub

    ' 停靠窗格(如选择零件或图档的目录窗口)：按标题停靠在主窗口下方
    Private Sub AddContent(ByVal control As Control, ByVal title As String, ByVal state As Integer)
        ' A Form must stop being top-level before it can be placed inside another control;
        ' WinForms rejects adding a top-level form to a control's Controls.
        If TypeOf control Is Form Then
            CType(control, Form).TopLevel = False
            CType(control, Form).FormBorderStyle = FormBorderStyle.None
        End If
        ' The pane's Name is the title, which RemoveContent uses as its key. With two panes of the
        ' same title, RemoveContent finds only one of them.
        Dim pane As New GroupBox With {.Text = title, .Name = title, .Dock = DockStyle.Bottom, .Height = 320}
        control.Dock = DockStyle.Fill
        pane.Controls.Add(control)
        Controls.Add(pane)
        control.Show()
    End Sub

    Private Sub RemoveContent(ByVal title As String)
        ' Disposing the pane takes it and the control it hosts out of the window. An unknown title
        ' does nothing.
        If Controls.ContainsKey(title) Then Controls(title).Dispose()
    End Sub

    ' 画面作为 MDI 子窗口打开
    Private Sub ShowChild(ByVal frm As Form)
        ' MdiParent must be set before Show so the form opens inside this window and not as a
        ' separate one.
        frm.MdiParent = Me
        frm.Show()
    End Sub
End Class

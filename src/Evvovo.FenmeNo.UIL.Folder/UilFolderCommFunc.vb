' Opens or focuses the single folder-management window as an MDI child, and can jump straight to
' the folder holding a given object once browse rights are confirmed. When the window is first
' created, its methods are wired into shared delegates on UilCommFunc so other code can refresh
' its tree and add, modify, update or delete objects in it. The add and modify delegates are
' combined rather than replaced. QueryFolder builds a separate query-mode window that is either
' shown modally or docked, and BaseRefreshFolderTree reloads folder rights before refilling a tree
' node.
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource

Public Class UilFolderCommFunc

    Public Shared TiTleKeyword As String

    Public Shared Sub OpenFolder(ByVal objId As String, ByVal clsId As String)
        ' Rights are loaded only when missing here, whereas BaseRefreshFolderTree reloads them
        ' every time.
        If UilCommFunc.colRight Is Nothing Then
            UilCommFunc.colRight = Define.g_RightClass.ColFolderRight
        End If
        Dim folderId As Integer
        ' If either id is empty, there is no rights check or navigation and folderId stays 0, so
        ' the window is only opened or focused.
        If objId <> "" And clsId <> "" Then
            Dim objFolder As New PDMFolder
            folderId = objFolder.GetFolderId(objId, clsId)
            ' A failed check returns before any window is opened or selected.
            If Not UilCommFunc.IsHasRight(folderId, LightConstant.FOLDER_BROWSE) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_notpermtoviewobj"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' The lookup by form name keeps a single shared instance; CType of Nothing stays Nothing,
        ' which selects the creation branch.
        Dim frmFolderInstance As Form = Application.OpenForms("FrmFolderManage")
        Dim objFolderManage As FrmFolderManage
        objFolderManage = CType(frmFolderInstance, FrmFolderManage)
        If objFolderManage Is Nothing Then
            objFolderManage = New FrmFolderManage
            ' Both resource keys are passed to IIf, and HasSecurity picks the same key QueryFolder
            ' chooses.
            objFolderManage.FolderName = ResourceComm.GetResourceInfo(IIf(Define.g_FunctionConfig.HasSecurity, "C_workmenu", "d"))
            objFolderManage.FolderType = PDMFolderType.PersonFolder
            objFolderManage.IsManager = Evvovo.FenmeNo.BRL.User.UserCommFunc.IsAdminRole(Define.g_PdmSystem.CurUser)
            ' These plain assignments replace any earlier target.
            UilCommFunc.delegateRefreshFolder = AddressOf objFolderManage.FillTvl
            UilCommFunc.delegateRefreshFolderTree = AddressOf objFolderManage.RefreshFolderTree
            UilCommFunc.delegateUpdateStatusInFolder = AddressOf objFolderManage.UpdateObjStatusInFolder
            UilCommFunc.delegateUpdatePublicObjStatusInFolder = AddressOf objFolderManage.UpdatePublicObjStatusInFolder
            UilCommFunc.delegateDeleteObjectFromFolder = AddressOf objFolderManage.DeleteObjFromFolder
            Dim d As New UilCommFunc.AddObject(AddressOf objFolderManage.AddObjToFolder)
            ' Combine appends the new handler to the existing invocation list; when the list is
            ' Nothing, the result is just d.
            UilCommFunc.delegateAddObject = [Delegate].Combine(UilCommFunc.delegateAddObject, d)
            Dim mo As New UilCommFunc.ModifyObject(AddressOf objFolderManage.ModifyObjInFolder)
            UilCommFunc.delegateModifyObject = [Delegate].Combine(UilCommFunc.delegateModifyObject, mo)
            objFolderManage.MdiParent = Application.OpenForms("FrmMain")
            objFolderManage.Show()
            ' The window is maximized after Show, once it is attached to the MDI parent.
            objFolderManage.WindowState = FormWindowState.Maximized
        Else
            objFolderManage.Select()
        End If
        If objId <> "" And clsId <> "" Then
            ' Navigation runs for both newly created and existing windows, using the folderId
            ' resolved during the rights check.
            objFolderManage.OpenFolder(folderId, objId, clsId)
        End If
    End Sub

    ''' <summary>
    ''' A new query-mode window is always created. Only the modal path returns a selection; the
    ''' docked path returns Nothing, and caption is used only there.
    ''' </summary>
    Public Shared Function QueryFolder(ByVal queryObjectType As String, ByVal showModel As Boolean, Optional ByVal additiveTitle As String = "") As Collection
        Dim objFolderManage As New FrmFolderManage
        If Define.g_FunctionConfig.HasSecurity Then
            objFolderManage.FolderName = ResourceComm.GetResourceInfo("C_workmenu")
        Else
            objFolderManage.FolderName = ResourceComm.GetResourceInfo("d")
        End If
        objFolderManage.FolderType = PDMFolderType.PersonFolder
        objFolderManage.IsQueryFolder = True
        objFolderManage.QueryObjectType = queryObjectType
        objFolderManage.ShowModel = showModel
        Dim caption As String
        ' An exact match on "PartMaster" picks the part caption; any other type gets the other
        ' caption.
        If queryObjectType = "PartMaster" Then
            caption = ResourceComm.GetResourceInfoReplace("M_selepart") & additiveTitle
        Else
            caption = ResourceComm.GetResourceInfo("C_SeleImgDoc") & additiveTitle
        End If
        If showModel Then
            objFolderManage.ShowDialog()
            ' SelectObject is read before Dispose, while the form is still usable.
            QueryFolder = objFolderManage.SelectObject
            objFolderManage.Dispose()
        Else
            If Not UilCommFunc.delegateAddContentInMainDockingManager Is Nothing Then
                ' The window is docked in the lower zone and titled with the caption.
                UilCommFunc.delegateAddContentInMainDockingManager(objFolderManage, caption, ContentZone.ContentZoneDown)
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_docknotaddcomm"), MsgBoxStyle.Information)
            End If
            QueryFolder = Nothing
        End If
    End Function

    Public Shared Sub BaseRefreshFolderTree(ByVal folderId As Integer, ByVal refreshNode As TreeNode, ByVal folderType As Integer)
        ' This overload passes Nothing for the image list.
        BaseRefreshFolderTree(folderId, refreshNode, folderType, Nothing)
    End Sub

    Public Shared Sub BaseRefreshFolderTree(ByVal folderId As Integer, ByVal refreshNode As TreeNode, ByVal folderType As Integer, ByVal imageList As ImageList)
        ' Rights are reset unconditionally so LoopFolder checks against current folder rights.
        UilCommFunc.colRight = Define.g_RightClass.ColFolderRight
        UilCommFunc.LoopFolder(refreshNode, folderId, folderType, imageList)
    End Sub

End Class

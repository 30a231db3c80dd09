' Handles the structure-editing commands of the part structure form: adding parts under group,
' function and product nodes, editing or replacing one parent–child part link, changing display
' settings and downloading a node's file. Each handler reads the selected tree node's Tag (and,
' for downloads, its Name), which packs fields separated by double underscores, to find IDs and
' versions. Changes go through the part, group and product business objects, and when views are
' configured the same change is repeated through the viewtype auto-change helpers. After a change
' the selected node is re-expanded and FillLv refreshes the list. The link editor is opened
' modally through the frmProperty field, and its OK event passes the edit on to the views.
Imports System.Runtime.InteropServices
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.DEL.Rule
Imports System.Drawing.Printing
Imports bd = Evvovo.FenmeNo.BRL.Document
Imports bp = Evvovo.FenmeNo.BRL.Product


Imports Evvovo.FenmeNo.BRL.UserControl
Imports AxMSFlexGridLib


Partial Public Class FrmPSM
    Inherits CustomForm

    ''' <summary>
    ''' Declared WithEvents so that ProOkClick from the editor opened in ModifyStructureDesc reaches
    ''' frmProperty_ProOkClick; each edit replaces it with a new instance.
    ''' </summary>
    Private WithEvents frmProperty As FrmProperty

    '增加零部件组结构
    Private Sub AddGroupSub(ByVal partType As Integer)
        'partType----0组节点下添加零部件；1功能节点下添加零部件

        '零部件档案库结构
        Dim objPartGroup As New PDMPartGroup
        Dim objSub As FrmAddSubPart

        Dim strTemp As String
        Dim nPos As Integer

        ' The Tag is read as prefix__superId__superVer__name; for example x__P1__2__G yields
        ' SuperId P1, SuperVer 2 and Name G. If a separator is missing, nPos is zero and Left is
        ' given a negative length, which throws.
        strTemp = CType(tvPS.SelectedNode.Tag, String)
        strTemp = Mid(strTemp, InStr(strTemp, "__") + 2)
        nPos = InStr(strTemp, "__")
        objPartGroup.SuperId = Strings.Left(strTemp, nPos - 1)
        strTemp = Mid(strTemp, InStr(strTemp, "__") + 2)
        nPos = InStr(strTemp, "__")
        ' CInt raises an error if the version field is not numeric.
        objPartGroup.SuperVer = CInt(Strings.Left(strTemp, nPos - 1))
        objPartGroup.Name = CStr(Mid(strTemp, nPos + 2))
        objPartGroup.GroupType = partType

        objPartGroup.PartProperty = colPartProperty

        '增加多组功能考虑
        '增加零部件到组
        objSub = New FrmAddSubPart
        objSub.bGroup = True
        objSub.iGroupType = partType
        ' The picker is modal, so bCancel, strId, intVer, fNumber and remark are read only after
        ' it closes.
        objSub.ShowDialog(Me)

        If objSub.bCancel = False Then '如果单击“取消”后，就不再进行刷新等操作
            ' The link is written first, and the view update below repeats the same add for the
            ' views. partType chooses the group helper (0) or the function helper (1); any other
            ' value adds the link with no view update.
            objPartGroup.AddSub(objSub.strId, objSub.intVer, objSub.fNumber, objSub.remark, viewType)
            '根据自动变更更改EBOM结构同时
            If g_FunctionConfig.HasView Then
                If partType = 0 Then
                    ViewtypeCommFunc.AutoChangeViewtypeGRP(objPartGroup.SuperId, objPartGroup.SuperVer, objPartGroup.Name, _
                           objSub.strId, objSub.fNumber, objSub.remark, 0, viewType, viewtypeAutoCols, "add")

                ElseIf partType = 1 Then
                    ViewtypeCommFunc.AutoChangeViewtypeFUN(objPartGroup.SuperId, objPartGroup.SuperVer, objPartGroup.Name, _
                          objSub.strId, objSub.fNumber, objSub.remark, 0, viewType, viewtypeAutoCols, "add")

                End If
            End If

            ' Re-expanding the node reloads its children from the new structure before the list is
            ' refilled.
            tvPS.TvExpand1(tvPS.SelectedNode)
            FillLv()
        End If
        ' Reached on both the cancel path and the OK path, so the picker is always released here.
        objSub.Dispose()

    End Sub

    ' Summary:
    '     添加产品结构项
    '添加零部件到产品结构中
    Private Sub AddProductPart()
        Dim objSub As FrmAddSubPart
        Dim strTemp As String
        ' Only the first field is removed, so the rest of the Tag (ID__VER in x__ID__VER) is
        ' passed as the product key to both AddPrdSub and the view update.
        strTemp = CType(tvPS.SelectedNode.Tag, String)
        strTemp = Mid(strTemp, InStr(strTemp, "__") + 2)
        ' An error from the link write or the view update is shown as a message box and is not
        ' rethrown.
        Try

            '添加结构项
            objSub = New FrmAddSubPart
            objSub.bGroup = True
            objSub.iGroupType = 0
            objSub.ShowDialog()
            If objSub.bCancel = False Then '如果单击“取消”后，就不再进行刷新等操作
                '添加零部件时可实现关联
                bp.ProductCommFunc.AddPrdSub(strTemp, objSub.strId, viewType)
                ''刷新到自动变更
                If g_FunctionConfig.HasView Then
                    ViewtypeCommFunc.AutoChangeViewtypePRD(strTemp, objSub.strId, viewType, viewtypeAutoCols, "add")
                End If
                tvPS.TvExpand1(tvPS.SelectedNode)
                FillLv()
            End If
            objSub.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '添加结构项
    Private Sub mnupoppartstruc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartstruc.Click, Toolbar1Edit.Click
        ' Editing is only allowed on a prt node whose parent is also a prt node; the top node, or
        ' a prt node under any other kind of node, gets the not-supported message.
        If tvPS.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim strTmp, newObjSubID, newObjSuperId As String
        Dim newObjSuperVer As Integer
        If Strings.Left(CType(tvPS.SelectedNode.Tag, String), 3) = "prt" Then
            If tvPS.SelectedNode.Parent Is Nothing Then '不允许零件顶节点下添加结构项
                MsgBox(ResourceComm.GetResourceInfo("M_TheNodeNotSuppOP"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If Strings.Left(CType(tvPS.SelectedNode.Parent.Tag, String), 3) = "prt" Then '零件下挂零件
                ' The child ID comes from the selected node's Tag, and the parent ID and version
                ' come from the parent's Tag, both read as prefix__ID__ver; for example parent
                ' prt__A__3 gives superId A and superVer 3.
                strTmp = CStr(tvPS.SelectedNode.Tag)
                strTmp = Mid(strTmp, InStr(strTmp, "__") + 2)
                newObjSubID = Strings.Left(strTmp, InStr(strTmp, "__") - 1)
                strTmp = CType(tvPS.SelectedNode.Parent.Tag, String)
                strTmp = Mid(strTmp, InStr(strTmp, "__") + 2)
                newObjSuperId = Strings.Left(strTmp, InStr(strTmp, "__") - 1)
                newObjSuperVer = CInt(Mid(strTmp, InStr(strTmp, "__") + 2))
                ' Type 0 selects the part-to-part link, so the group name is passed empty.
                ModifyStructureDesc(0, newObjSuperId, newObjSuperVer, newObjSubID, "", viewType)

            Else '零件下挂虚拟件
                MsgBox(ResourceComm.GetResourceInfo("M_TheNodeNotSuppOP"), MsgBoxStyle.Information)
            End If
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_TheNodeNotSuppOP"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens the modal property editor in Modify mode on one existing part-to-part link row, which
    ''' is found by parent ID, parent version, child ID and view type; saving raises ProOkClick.
    ''' </summary>
    Private Sub ModifyStructureDesc(ByVal partType As Integer, ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal groupName As String, Optional ByVal viewType As Integer = 1)

        frmProperty = New FrmProperty
        If partType = 0 Then '零件间结构
            '添加零件到零件
            frmProperty.InObj.ClsId = "parttopart"
            frmProperty.InObj.ClassprosInitialize() '必须先清空已存在的属性对象，否则修改的时候将显示原来的值
            ' Single quotes in the IDs are doubled so each ID stays inside its string literal,
            ' while the version and view type are inserted as numbers.
            frmProperty.InObj.GetObjWhere("superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid='" & Replace(subId, "'", "''") & "' and viewtype=" & viewType, False)

        ElseIf partType = 1 Then '零件组间结构
        ElseIf partType = 2 Then '产品结构
        End If

        frmProperty.Operation = PDMGlobal.OpType.Modify
        frmProperty.ByPsn = False
        frmProperty.Text = ResourceComm.GetResourceInfo("C_StruProUpd")
        frmProperty.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs after the editor saves. When views are configured and a part-to-part link was modified,
    ''' its quantity, remark and other link properties are passed on as a "num" auto-change.
    ''' </summary>
    Private Sub frmProperty_ProOkClick() Handles frmProperty.ProOkClick
        Dim tempSuperId As String
        Dim tempSuperVer As Integer
        Dim tempSubId As String
        Dim tempNum As Double
        Dim tempRemark As String
        If frmProperty.Operation = PDMGlobal.OpType.Modify Then
            If g_FunctionConfig.HasView Then
                tempSuperId = frmProperty.InObj.Item("superid").Value
                tempSuperVer = frmProperty.InObj.Item("superVer").Value
                ' A database null remark becomes an empty string.
                tempRemark = IIf(IsDBNull(frmProperty.InObj.Item("remark").Value), "", frmProperty.InObj.Item("remark").Value)
                If frmProperty.InObj.ClsId = "parttopart" Then
                    tempSubId = frmProperty.InObj.Item("subid").Value
                    tempNum = frmProperty.InObj.Item("number").Value

                    Dim colProperty As Collection = New Collection
                    Dim strProperty() As String  '用于新的自动变更

                    ' Collects a name and value pair for each part-to-part property except number,
                    ' which is sent separately as tempNum; a null value is sent as an empty
                    ' string.
                    For i As Integer = 1 To g_GetPartProp.Count
                        If CType(g_GetPartProp.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Name <> "number" And CType(g_GetPartProp.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).ClsId = "parttopart" Then '获取需要更新的属性值('ClsId = "parttopart"是否需要,好像在PM该属性都相互关联)
                            ' ReDim makes a new two-element array on each pass, so every item
                            ' added to the collection is its own array and a later pass does not
                            ' overwrite it.
                            ReDim strProperty(1)
                            strProperty(0) = CType(g_GetPartProp.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Name
                            strProperty(1) = IIf(IsDBNull(frmProperty.InObj.Item(strProperty(0)).Value), "", frmProperty.InObj.Item(strProperty(0)).Value)
                            colProperty.Add(strProperty)
                        End If
                    Next
                    ViewtypeCommFunc.AutoChangeViewtype(tempSuperId, tempSuperVer, tempSubId, tempNum, tempRemark, 0, viewType, viewtypeAutoCols, "num", 0, colProperty)
                ElseIf frmProperty.InObj.ClsId = "parttogroup" Then

                ElseIf frmProperty.InObj.ClsId = "grouptopart" Then

                End If
            End If
        End If

    End Sub

    Private Sub mnupopset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupopset.Click, mnupopprdset.Click
        ViewSet()
    End Sub

    ''' <summary>
    ''' Gives the current display settings to the dialog and keeps its edited values only if it was
    ''' not cancelled.
    ''' </summary>
    Private Sub ViewSet()
        Dim frmSet As FrmPsmSet
        frmSet = New FrmPsmSet
        frmSet.AttrSet = attrSet
        frmSet.AttrSortSet = attrSortSet
        frmSet.ShowDialog(Me)
        If frmSet.bCancel = False Then
            attrSet = frmSet.AttrSet
            attrSortSet = frmSet.AttrSortSet
        End If
        frmSet.Close()
    End Sub

    '替换
    Private Sub mnupoppartreplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupoppartreplace.Click

        ' Replacement works on the selected node's link to its parent, so a node with no parent is
        ' ignored.
        If tvPS.SelectedNode Is Nothing OrElse tvPS.SelectedNode.Parent Is Nothing Then
            Exit Sub
        End If

        Dim strTemp As String
        Dim objSub As FrmAddSubPart
        Dim nPos As Integer
        Dim fNumber As Double
        Dim remark As String
        Dim objPSMOld As PDMPart
        ' The parent's Tag is read as prefix__partID__ver to find the part whose child is swapped.
        strTemp = CType(tvPS.SelectedNode.Parent.Tag, String) '当前节点父节点为被替换件
        objPSMOld = New PDMPart
        strTemp = Mid(strTemp, InStr(strTemp, "__") + 2)
        nPos = InStr(strTemp, "__")
        objPSMOld.PartID = Strings.Left(strTemp, nPos - 1)
        objPSMOld.Ver = CInt(Mid(strTemp, nPos + 2))

        objPSMOld.PartProperty = colPartProperty
        objPSMOld.Cfg = objCfg '设置配置参数
        objPSMOld.IsCfg = bCfg
        '文档结构下是否包含下级零部件的结构
        objPSMOld.BDocDate = bDocDate
        objPSMOld.CfgDate = strDate
        objPSMOld.ViewType = viewType
        objPSMOld.GetProperty(Nothing)
        Dim number As Integer
        Dim remarks As String = ""
        Dim viewtypeNum As Integer
        ' Reads the quantity, remark and viewtype value of the existing link; these become the
        ' dialog's defaults and are also used for the delete auto-change.
        objPSMOld.GetStructureValue(objCurPart.PartID, viewType, number, remarks, viewtypeNum)
        '增加零部件到零件
        objSub = New FrmAddSubPart
        objSub.bGroup = False
        '把现有值赋给默认值
        objSub.txtNumber.Text = CStr(number)
        objSub.txtRemark.Text = remarks

        objSub.ShowDialog()
        If objSub.bCancel Then
            objSub.Close()
            Exit Sub
        End If

        '添加零部件到零件
        Dim strtemp1 As String
        Dim strtemp2 As String
        Dim version2 As Integer
        strtemp1 = objSub.Id
        strtemp2 = objSub.strId
        version2 = objSub.intVer
        fNumber = objSub.fNumber
        remark = objSub.remark

        ' If the chosen ID equals the current part's object ID, the method stops and nothing is
        ' changed.
        If strtemp2 = objCurPart.EvvovoObjectId Then '替换件与被替换件一致
            MsgBox(ResourceComm.GetResourceInfoReplace("M_ReplacePart") & " [ " & strtemp2 & " ] " & ResourceComm.GetResourceInfoReplace("M_CurrPartTheSameOPInval"), MsgBoxStyle.Information)
            objSub.Close()
            Exit Sub
        End If

        ' Removing the old link, adding the new one and both view updates run in one global
        ' transaction, so any failure rolls them all back and shows the message.
        StartGlobalTransaction()
        Try
            '原零件挂物料变化，影响更改项
            objPSMOld.RemoveSubPart(objCurPart.PartID, viewType)
            '根据自动变更更改EBOM结构同时
            If g_FunctionConfig.HasView Then
                ViewtypeCommFunc.AutoChangeViewtype(objPSMOld.PartID, objPSMOld.Ver, objCurPart.PartID, number, remarks, 0, viewType, viewtypeAutoCols, "del", 0, Nothing)
            End If

            ' The new link uses the picker's Id and keeps the old link's viewtype value, but takes
            ' its quantity and remark from the dialog.
            objPSMOld.AddSub(0, strtemp1, version2, fNumber, remark, viewtypeNum, viewType)
            If g_FunctionConfig.HasView Then
                ViewtypeCommFunc.AutoChangeViewtype(objPSMOld.PartID, objPSMOld.Ver, strtemp1, fNumber, remark, viewtypeNum, viewType, viewtypeAutoCols, "add", 0, Nothing)
            End If

            CommitGlobalTransaction()

        Catch ex As Exception
            RollbackGlobalTransaction()
            MsgBox(ex.Message)
        Finally
            ' The parent is re-expanded and the list refreshed whether the swap was committed or
            ' rolled back.
            tvPS.TvExpand1(tvPS.SelectedNode.Parent)
            FillLv()
            objSub.Dispose()
        End Try

    End Sub

    ''增加零部件时添加到新零部件组
    Private Sub myNewPart_RelatePart(ByVal colObj As Collection) Handles myNewPart.RelateDoc
        ' Appends element 0 of the string array held in the first collection item to newSubPart.
        newSubPart.Add(CType(colObj(1), String())(0))
    End Sub
    '下载零件
    Private Sub mnupopdocdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupopdocdown.Click
        If UilCommFunc.DocAllowDownload = False Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim tempStr As String
        Dim firstPos As Integer
        Dim secondPos As Integer
        Dim FileID As String
        Dim strFileName As String
        Dim strSavePath As String
        Dim FilePath As String
        Dim PathName As String
        Dim ObjID As String
        Dim Ver As String
        ''增加文件下载权限控制
        tempStr = tvPS.SelectedNode.Name
        firstPos = InStr(tempStr, "__")
        secondPos = InStr(firstPos + 2, tempStr, "__")
        ObjID = Mid(tempStr, firstPos + 2, secondPos - firstPos - 2)

        ' The Tag gives the path name and version in the form prefix__name__ver.
        tempStr = CType(tvPS.SelectedNode.Tag, String)
        tempStr = Mid(tempStr, InStr(tempStr, "__") + 2)
        firstPos = InStr(tempStr, "__")
        PathName = Strings.Left(tempStr, firstPos - 1)
        Ver = Mid(tempStr, firstPos + 2)
        FileID = ""
        FilePath = ""

        ' The view right is checked before the download right, and each has its own message.
        If g_RightClass.IfHasObjRight(ObjID, PathName, PDMRight.View, Ver) = False Then

            MsgBox(ResourceComm.GetResourceInfo("M_NViewTqxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If g_RightClass.IfHasObjRight(ObjID, PathName, PDMRight.DownLoadFile, Ver) = False Then

            MsgBox(ResourceComm.GetResourceInfo("M_CntLdTNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If
        '获取二维文件标识
        DocCommFunc.GetDocIDSouFile(ObjID, PathName, Ver, FileID, FilePath)
        ' The lookup fills FileID and FilePath. An empty FileID means there is no file, and
        ' FilePath is then used as the extension in the save filter.
        If FileID = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_nofileundo"), MsgBoxStyle.Information)
            Exit Sub
        End If

        strFileName = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_downloadtxt"), FileID, ResourceComm.GetResourceInfo("M_file") & " (*." & FilePath & ")|*." & FilePath, CommonDialog1Save, True) '没有选择文件时中止下载
        ' An empty result means the save dialog was closed without choosing a file.
        If Trim(strFileName) = "" Then Exit Sub
        ' The chosen path is split at its last backslash; for example C:\out\a.txt gives the
        ' folder C:\out and the file name a.txt.
        strSavePath = Mid(strFileName, 1, InStrRev(strFileName, "\") - 1)
        strFileName = Mid(strFileName, InStrRev(strFileName, "\") + 1)

        ' The log entry and the success message happen only when the download returns True.
        If DocCommFunc.DownLoadDoc(PathName, PathName, Ver, ObjID, strFileName, strSavePath, "") Then
            ''写入日志
            BrlCommFunc.SaveToLog(PathName, "", g_DocType.GetTypeName(ObjID), "", ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & PathName & " ] " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Copies the tree's document, sub-part, function and group counts and the current node name
    ''' into the status bar.
    ''' </summary>
    Private Sub SetStatusValue()
        ToolStripStatusLabelDocNum.Text = tvPS.DocNum
        ToolStripStatusLabelSubPartNum.Text = tvPS.SubPartNum
        ToolStripStatusLabelFunNum.Text = tvPS.FunNum
        ToolStripStatusLabelGrpNum.Text = tvPS.MultiNum
        ToolStripStatusLabelPartName.Text = tvPS.CurNodeName
    End Sub

End Class

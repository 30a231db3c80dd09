' Shows a tree of object classes with their security levels, lists the objects of the chosen leaf
' class page by page, and opens the dialogs that change class security levels and object,
' component or related-object access rights. On load, InitTvClass fills the tree from the security
' table and the document type hierarchy. The query handler then builds the list columns, loads the
' objects and hands them to FillLv. The paging buttons only change curPage or disByPage and call
' FillLv again. The right-click menu handlers read the listed rows back through column keys, using
' lvNode rather than the current tree selection.
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Common.ClassDesign
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Public Class FrmAccessRight

    ''' <summary>
    ''' Filled once by InitTvClass and read only by GetSecurityLevel. Row 1 holds class ids and row
    ''' 2 the matching levels, one class per column.
    ''' </summary>
    Dim arrSecurity(,) As String        '系统的安全级别
    ''' <summary>
    ''' The current query result, replaced on every query; FillLv moves its cursor, so it is
    ''' positioned per page and not kept at the start.
    ''' </summary>
    Dim objects As New Evvovo.FenmeNo.BRL.Common.PDMObjects
    ''' <summary>
    ''' True shows one page at a time; False shows all objects at once. Toggled by Toolbar2_Whole.
    ''' </summary>
    Dim disByPage As Boolean
    ''' <summary>
    ''' pageSize, curPage and totPage are 1-based page state kept in step with objects by the query
    ''' handler and FillLv; SetToolbar2Enable reads curPage and totPage.
    ''' </summary>
    Dim pageSize As Integer
    Dim curPage As Integer
    Dim totPage As Integer
    ''' <summary>
    ''' The tree node whose objects the list holds, kept when the user selects another node.
    ''' </summary>
    Dim lvNode As TreeNode

    ''' <summary>
    ''' The tree and texts are built before the paging defaults. The page buttons stay disabled
    ''' until a query has filled the list.
    ''' </summary>
    Private Sub FrmAccessRight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitTvClass()                     '初始化TvClass
        InitText()

        disByPage = True
        pageSize = 30
        curPage = 1
        totPage = 1

        Toolbar2_Top.Enabled = False
        Toolbar2_PrePage.Enabled = False
        Toolbar2_Bottom.Enabled = False
        Toolbar2_NextPage.Enabled = False

        ' Replaces the tooltip InitText gave this button: paging starts on, so the button offers
        ' the show-all action, matching what Toolbar2_Whole_Click sets when it turns paging back
        ' on.
        Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")

    End Sub

    Private Sub InitText()
        ToolStripButtonSecurity.ToolTipText = ResourceComm.GetResourceInfo("C_update") + ResourceComm.GetResourceInfo("M_seculevel")

        ToolStripButtonQuery.ToolTipText = ResourceComm.GetResourceInfo("C_Query")

        ToolStripButtonExit.ToolTipText = ResourceComm.GetResourceInfo("C_exit")

        Toolbar2_Bottom.ToolTipText = ResourceComm.GetResourceInfo("C_Bottompage")

        Toolbar2_NextPage.ToolTipText = ResourceComm.GetResourceInfo("C_NextPage")

        Toolbar2_PrePage.ToolTipText = ResourceComm.GetResourceInfo("C_prepage")

        Toolbar2_Top.ToolTipText = ResourceComm.GetResourceInfo("C_FirstPage")

        Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_pagedisplay")

        lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") + ResourceComm.GetResourceInfo("C_workspaceObject")


        ToolStripMenuItemObjectAccessRight.Text = ResourceComm.GetResourceInfo("C_objectAccessRight")

        ToolStripMenuItemComponentAccessRight.Text = ResourceComm.GetResourceInfo("C_ComponentAccessRight")

        ToolStripMenuItemRelatedObject.Text = ResourceComm.GetResourceInfo("C_RelatedObject")

        Me.Text = ResourceComm.GetResourceInfo("T_AccManagement")

        ToolStripButtonSecurity.Image = ResourceComm.GetResourceImage("ICO_Security")
        ToolStripButtonQuery.Image = ResourceComm.GetResourceImage("ICO_Query")
        ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")

        Toolbar2_Whole.Image = ResourceComm.GetResourceImage("ICO_PageDisplay")
        Toolbar2_Bottom.Image = ResourceComm.GetResourceImage("ICO_Bottompage")
        Toolbar2_NextPage.Image = ResourceComm.GetResourceImage("ICO_NextPage")
        Toolbar2_PrePage.Image = ResourceComm.GetResourceImage("ICO_PrePage")
        Toolbar2_Top.Image = ResourceComm.GetResourceImage("ICO_FirstPage")


        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
    End Sub

    ''' <summary>
    ''' Builds the class tree. The part node is tagged with resource "l" and document nodes with
    ''' resource "t"; the tags later pick the query, the context-menu items and the class type
    ''' passed to FrmObjectAccessRight.
    ''' </summary>
    Private Sub InitTvClass()
        Dim clsSecurity As New ClassSecurityLevel       '安全级别的判断
        Dim nodeDoc As TreeNode
        Dim nodeRoot As TreeNode

        ' Must run before any node text is built, because GetSecurityLevel reads arrSecurity.
        clsSecurity.LoadSecuritylevel(arrSecurity)                  '获取系统的安全级别
        '最上层节点
        nodeRoot = TvClass.Nodes.Add("AllType", ResourceComm.GetResourceInfo("C_oidStyle"), 0, 0)

        If g_FunctionConfig.HasPart Then
            nodeRoot.Nodes.Add("partrevision", ResourceComm.GetResourceInfoReplace("M_partSeculevel") & GetSecurityLevel("partmaster") & "】", 1, 1)
            ' The part node is the first child added to the new root, so index 0 reaches it.
            nodeRoot.Nodes(0).Tag = ResourceComm.GetResourceInfo("l")
        End If
        '添加文档根节点
        nodeDoc = nodeRoot.Nodes.Add("pdmdocmaster", ResourceComm.GetResourceInfo("t"), 2, 2)
        nodeDoc.Tag = ResourceComm.GetResourceInfo("t")

        '生成文档类型节点（树状递归）
        LoopDocType(nodeDoc, "")
        '展开文档根节点
        nodeRoot.Expand()

    End Sub

    '递归生成文档类型的树
    Private Sub LoopDocType(ByVal nodeDoc As TreeNode, ByVal superdocId As String)
        Dim colDocType As Collection
        Dim arrDoctype() As String
        Dim i As Integer

        ' An empty superdocId asks for the top-level types; each item is a string array whose
        ' element 0 is the type id (used as node key) and element 1 is the display name.
        colDocType = g_DocType.GetDocType(superdocId)                       '获取所有的文档
        For i = 1 To colDocType.Count
            arrDoctype = colDocType.Item(i)
            nodeDoc.Nodes.Add(arrDoctype(0), arrDoctype(1) + " 【" + ResourceComm.GetResourceInfo("M_seculevel") + ":" + GetSecurityLevel(arrDoctype(0)) + "】", 3, 3)     '文档只显示名称
            ' nodeDoc has no children before this loop, so the node just added is always at index
            ' i - 1, matching the 1-based Collection index i.
            nodeDoc.Nodes(i - 1).Tag = ResourceComm.GetResourceInfo("t")
            ' Depth-first recursion, so each type's subtypes are added before its next sibling; it
            ' stops when a type has no subtypes.
            LoopDocType(nodeDoc.Nodes(i - 1), arrDoctype(0))             '递归添加子文档
        Next
    End Sub


    '检查指定类别的安全级别，如果该类无安全级别约束，默认取为0
    Private Function GetSecurityLevel(ByVal clsId As String) As String
        Dim i As Integer

        ' Starts at column 1, so column 0 of the table is never matched. The class id compare
        ' ignores case.
        For i = 1 To UBound(arrSecurity, 2)
            If LCase(arrSecurity(1, i)) = LCase(clsId) Then      '类别有安全级别约束
                GetSecurityLevel = arrSecurity(2, i)
                Exit Function
            End If
        Next

        ' Classes with no entry show level "0".
        GetSecurityLevel = "0"
    End Function

    '退出
    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButtonQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonQuery.Click
        Dim sousql As String

        If TvClass.SelectedNode Is Nothing Then Exit Sub

        ' Queries only run on leaf nodes; any node with children, including the roots, is refused.
        If TvClass.SelectedNode.Nodes.Count > 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_objectquery"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '生成查询语句
        If TvClass.SelectedNode.Tag.ToString = ResourceComm.GetResourceInfo("M_product") Then       '产品节点（区别是存在安全级别）
            sousql = QueryString(TvClass.SelectedNode.Name, TvClass.SelectedNode.Tag.ToString, Strings.Left(TvClass.SelectedNode.Text, InStr(TvClass.SelectedNode.Text, "【安全级别") - 2))
        Else
            sousql = QueryString(TvClass.SelectedNode.Name, TvClass.SelectedNode.Tag.ToString, "")
        End If

        ' An empty statement from QueryString cancels the query and leaves the list and lvNode as
        ' they were.
        If sousql = "" Then Exit Sub

        ' Remembered here so the menu handlers still use the queried class after the user clicks
        ' elsewhere in the tree.
        lvNode = TvClass.SelectedNode
        Call InitLv()

        objects = New Evvovo.FenmeNo.BRL.Common.PDMObjects
        objects.Init(sousql)

        ' The list is already cleared and its columns rebuilt by InitLv, so an empty result leaves
        ' an empty grid with headers.
        If objects.EOF Then
            MsgBox(ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The page size follows how many rows fit in LvObject, so it changes with the window size
        ' at query time.
        objects.PageSize = GetDisplayLineNum(LvObject)
        '显示部分
        If disByPage Then                           '按分页
            curPage = 1
            totPage = objects.PageCount
            pageSize = objects.PageSize
        Else                                        '显示全部
            curPage = 1
            totPage = 1
            pageSize = objects.Count
        End If

        FillLv()

        SetToolbar2Enable()
    End Sub

    Private Sub InitLv()
        Dim clsProps As ClassProps

        LvObject.Items.Clear()          '清空Lv
        LvObject.Columns.Clear()

        ' Each column key is the property id and its header text the display name; FillLv reads
        ' values by these keys, and column 0 supplies the item text.
        clsProps = ClassAllProps(TvClass.SelectedNode.Name.Trim)
        Do While Not clsProps.EOF
            LvObject.Columns.Add(clsProps.Prop, clsProps.Name, 100)

            clsProps.MoveNext()
        Loop

        '加入部件安全级别列
        If TvClass.SelectedNode.Name = "partrevision" Then
            LvObject.Columns.Add("securitylevel", ResourceComm.GetResourceInfo("M_seculevel"), 100)
        End If

    End Sub

    '填充LV数据
    Private Sub FillLv()
        Dim i, j As Integer
        Dim item As ListViewItem

        With LvObject
            .Items.Clear()
            If disByPage Then                           '分页显示
                lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") + CStr(objects.Count) + ResourceComm.GetResourceInfo("C_workspaceObject") + "," + ResourceComm.GetResourceInfo("M_devide") + CStr(totPage) + ResourceComm.GetResourceInfo("M_EveryPage") + CStr(pageSize) + ResourceComm.GetResourceInfo("M_tiao") + "," + ResourceComm.GetResourceInfo("M_di") + CStr(curPage) + ResourceComm.GetResourceInfo("M_Page")
            Else                                        '显示全部
                lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") + CStr(objects.Count) + ResourceComm.GetResourceInfo("C_workspaceObject")
            End If

            If disByPage Then
                totPage = objects.PageCount
                pageSize = objects.PageSize
            Else
                curPage = 1
                totPage = 1
                pageSize = objects.Count
            End If
            ' Setting CurPage positions the result cursor on the first object of that page before
            ' rows are read.
            objects.CurPage = curPage
            '实在填充数据
            For i = 0 To pageSize - 1
                ' Column 0 has no DBNull check, unlike the other columns, so its value is
                ' converted straight to text.
                item = .Items.Add(objects.GetValue(LvObject.Columns.Item(0).Name).ToString.Trim)
                For j = 1 To .Columns.Count - 1
                    ' A DBNull still adds an empty subitem. This keeps SubItems aligned with
                    ' column indexes, which the rights menu handlers below depend on.
                    If IsDBNull(objects.GetValue(.Columns(j).Name)) Then            '空列
                        item.SubItems.Add("")
                    Else                                                             '非空列
                        If .Columns(j).Name = "createtime" Or .Columns(j).Name = "lastmodifytime" Then
                            ' Dates are written in one fixed format so they don't depend on the
                            ' system locale.
                            item.SubItems.Add(Format(objects.GetValue(.Columns(j).Name), "yyyy-MM-dd HH:mm:ss"))
                        Else
                            item.SubItems.Add(Trim(objects.GetValue(.Columns(j).Name).ToString))
                        End If
                    End If
                Next

                objects.MoveNext()
                If objects.EOF Then             '最后一条记录
                    Exit For
                End If
            Next

        End With

    End Sub

    '设置工具栏2部件的可用标志
    Private Sub SetToolbar2Enable()
        Toolbar2_Top.Enabled = True
        Toolbar2_PrePage.Enabled = True
        Toolbar2_Bottom.Enabled = True
        Toolbar2_NextPage.Enabled = True

        '第一页禁用
        If curPage = 1 Then
            Toolbar2_Top.Enabled = False
            Toolbar2_PrePage.Enabled = False
        End If
        '最后一页
        If curPage = totPage Then
            Toolbar2_Bottom.Enabled = False
            Toolbar2_NextPage.Enabled = False
        End If
    End Sub

    Private Sub Toolbar2_Whole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2_Whole.Click
        ' When paging is turned off, FillLv sets curPage and totPage to 1 and pageSize to the
        ' object count; when turned on again, paging restarts at page 1.
        disByPage = Not disByPage

        If disByPage Then                                   '改为分页显示
            curPage = 1
            Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        Else
            Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("M_pageview")
        End If
        Call FillLv()
        SetToolbar2Enable()                                 '设置工具栏的可用状态
    End Sub

    Private Sub Toolbar2_Top_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2_Top.Click
        curPage = 1
        Call FillLv()
        SetToolbar2Enable()                                 '设置工具栏的可用状态
    End Sub

    Private Sub Toolbar2_PrePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2_PrePage.Click
        ' These bounds checks keep curPage in 1..totPage even if a click arrives while a button
        ' would be disabled.
        If curPage > 1 Then curPage = curPage - 1
        Call FillLv()
        SetToolbar2Enable()                                 '设置工具栏的可用状态
    End Sub

    Private Sub Toolbar2_NextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2_NextPage.Click
        If curPage < totPage Then curPage = curPage + 1
        Call FillLv()
        SetToolbar2Enable()                                 '设置工具栏的可用状态
    End Sub

    Private Sub Toolbar2_Bottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Toolbar2_Bottom.Click
        curPage = totPage
        Call FillLv()
        SetToolbar2Enable()                                 '设置工具栏的可用状态
    End Sub

    Private Sub LvObject_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvObject.MouseUp
        Dim item As ListViewItem

        ' The menu is set on each right-click: cleared over empty space so no menu opens, or shown
        ' with items matched to the queried class.
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        item = LvObject.GetItemAt(e.X, e.Y)
        If item Is Nothing Then
            LvObject.ContextMenuStrip = Nothing
        Else
            ' The component item appears only for lists queried from a node tagged with resource
            ' "l", which InitTvClass gives the part node.
            If lvNode.Tag.ToString = ResourceComm.GetResourceInfo("l") Then
                ToolStripMenuItemComponentAccessRight.Visible = True
            Else
                ToolStripMenuItemComponentAccessRight.Visible = False
            End If


            ' The related-object item is hidden for product lists, and otherwise shown only when
            ' parts are enabled.
            If lvNode.Tag.ToString = ResourceComm.GetResourceInfo("M_product") Then
                ToolStripMenuItemRelatedObject.Visible = False
            Else
                If g_FunctionConfig.HasPart Then
                    ToolStripMenuItemRelatedObject.Visible = True
                Else
                    ToolStripMenuItemRelatedObject.Visible = False
                End If
            End If

            LvObject.ContextMenuStrip = ContextMenuStrip1
        End If
    End Sub

    Private Sub ToolStripButtonSecurity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonSecurity.Click
        Dim strName As String
        Dim securityLevel As Integer
        Dim FrmSetSL As FrmSetSecurityLevel
        Dim strOldText As String

        If TvClass.SelectedNode Is Nothing Then Exit Sub

        If TvClass.SelectedNode.Nodes.Count > 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_objectSeclevModi"), MsgBoxStyle.Information)
            Exit Sub
        End If


        ' Root nodes with children are already refused above; this also rejects the document root
        ' and the "AllProduct" key by name.
        If TvClass.SelectedNode.Name = "pdmdocmaster" Or TvClass.SelectedNode.Name = "AllProduct" Then      '文档根节点
            MsgBox(ResourceComm.GetResourceInfo("M_objectSeclevModi"), MsgBoxStyle.Information)
            Exit Sub
        End If

        FrmSetSL = New FrmSetSecurityLevel

        strOldText = TvClass.SelectedNode.Text
        If TvClass.SelectedNode.Name = "partrevision" Then
            ' The part revision node stores and shows the security level of class partmaster, as
            ' built in InitTvClass.
            FrmSetSL.clsId = "partmaster"
        Else
            FrmSetSL.clsId = TvClass.SelectedNode.Name
        End If

        ' The node text has the form name + " 【" + label + ":" + level + "】" (see LoopDocType and below).
        ' Cutting two characters before the marker drops the space as well: for "Drawing
        ' 【Level:3】" the marker starts at 9, so Left(…, 7) gives "Drawing".
        strName = Strings.Left(strOldText, InStr(strOldText, "【" + ResourceComm.GetResourceInfo("M_seculevel")) - 2)   '类型的名称
        FrmSetSL.clsName = strName


        ' Takes the text from four characters past the start of the bracket marker; the last
        ' character, the closing bracket, is then dropped and the rest converted to the current
        ' level.
        strOldText = Mid(strOldText, InStr(strOldText, "【" + ResourceComm.GetResourceInfo("M_seculevel") + ":") + 4)
        FrmSetSL.securityLevel = CInt(Strings.Left(strOldText, Len(strOldText) - 1))            '类型的安全级别

        FrmSetSL.ShowDialog()

        ' On OK the node text is rebuilt in the same form as LoopDocType, so a later edit can
        ' parse it again.
        If FrmSetSL.DialogResult = Windows.Forms.DialogResult.OK Then
            securityLevel = FrmSetSL.securityLevel
            TvClass.SelectedNode.Text = strName + " 【" + ResourceComm.GetResourceInfo("M_seculevel") + ":" + securityLevel.ToString + "】"
        End If

        FrmSetSL.Dispose()
    End Sub

    Private Sub ToolStripMenuItemObjectAccessRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjectAccessRight.Click
        Dim objSets As New Collection
        Dim colObj As Collection
        Dim strTemp, strId, strName As String
        Dim item As ListViewItem
        Dim head As ColumnHeader
        Dim frmObjAR As FrmObjectAccessRight    '对象的权限设置
        Dim docTypeAttr As Integer

        ' As for the tree, part revisions are handled under class partmaster.
        If lvNode.Name = "partrevision" Then
            strId = "partmaster"
        Else
            strId = lvNode.Name
        End If

        For Each item In LvObject.SelectedItems
            colObj = New Collection
            strTemp = item.Text
            ' Each object becomes a keyed Collection. The keys objid, clsid, objname, creator,
            ' createtime and objsecuritylevel are how FrmObjectAccessRight reads the entries.
            colObj.Add(strTemp, "objid")
            colObj.Add(strId, "clsid")

            For Each head In LvObject.Columns
                strName = item.SubItems(head.Index).Text
                ' Column keys are matched without case; columns with other names aren't copied,
                ' and a missing column simply leaves its key out.
                Select Case LCase(head.Name)            '获取设置对象的安全级别（只存在对象的安全级别属性）
                    Case "name"
                        colObj.Add(strName, "objname")          '对象名称
                    Case "creater"
                        colObj.Add(strName, "creator")          '拥有者
                    Case "createtime"
                        colObj.Add(strName, "createtime")       '创建时间
                    Case "securitylevel"
                        colObj.Add(strName, "objsecuritylevel") '安全级别
                End Select
            Next

            ' objSets is keyed by object id, so the same id selected twice is added once.
            If Not objSets.Contains(strTemp) Then
                objSets.Add(colObj, strTemp)
            End If

        Next

        ' With nothing selected, no dialog opens.
        If objSets.Count > 0 Then
            '设置对象权限
            frmObjAR = New FrmObjectAccessRight
            frmObjAR.accessRightObjects = objSets

            If lvNode.Tag.ToString = ResourceComm.GetResourceInfo("t") Then           '文档类型
                docTypeAttr = g_DocType.GetTypeAttr(strId)
                ' A document type with bit 4, 32 or 64 set in its attributes gets the resource
                ' "M_sysDoucument" class type; other document types keep resource "t".
                If (docTypeAttr And 64) = 64 Or (docTypeAttr And 32) = 32 Or (docTypeAttr And 4) = 4 Then     '目录、文档图纸类型
                    frmObjAR.classType = ResourceComm.GetResourceInfo("M_sysDoucument")
                Else
                    frmObjAR.classType = ResourceComm.GetResourceInfo("t")
                End If
            ElseIf lvNode.Tag.ToString = ResourceComm.GetResourceInfo("l") Then
                frmObjAR.classType = lvNode.Tag.ToString                                  '部件
            Else                                                                                        '产品类型或产品
                ' Lists not tagged as documents or parts are only handled when configuration or
                ' photo features are on; otherwise the user is told and nothing opens.
                If g_FunctionConfig.HasConfigure Or g_FunctionConfig.HasPhoto Then
                    frmObjAR.classType = lvNode.Tag.ToString
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_Invalid"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
            frmObjAR.ShowDialog()
        End If
    End Sub

    Private Sub ToolStripMenuItemComponentAccessRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemComponentAccessRight.Click
        Dim frmDC As FrmComponentAccessRight      '组件的访问权限
        ' Works on the focused row only, not on the whole selection.
        If LvObject.FocusedItem Is Nothing Then Exit Sub

        frmDC = New FrmComponentAccessRight
        frmDC.partId = LvObject.FocusedItem.Text
        ' Needs a column keyed "version"; the cell text must convert with CInt.
        frmDC.partVer = CInt(LvObject.FocusedItem.SubItems(LvObject.Columns("version").Index).Text)

        frmDC.ShowDialog()
    End Sub

    '相关数据
    Private Sub ToolStripMenuItemRelatedObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRelatedObject.Click
        Dim item As ListViewItem
        Dim objInfo As Collection
        Dim strTemp, strId As String
        Dim frmObjAR As FrmObjectAccessRight    '对象的权限设置
        Dim frmRelObj As FrmRelatedObject       '相关节点

        ' Unlike the object access handler, the list node's key is used as is, so part lists pass
        ' "partrevision" as clsid.
        strId = lvNode.Name

        Dim SouObjS As New Collection
        For Each item In LvObject.SelectedItems
            strTemp = item.Text
            objInfo = New Collection

            ' The source id and name start empty and the class id is also used as the source type.
            objInfo.Add("", "souid")       '源对象id
            objInfo.Add("", "souname")     '源对象名称
            objInfo.Add(strId, "clsid")    '所属类别
            objInfo.Add(strId, "soutype")  '源对象类型

            objInfo.Add(strTemp, "objid")    '目标对象信息
            ' These lookups need columns keyed name, creater, createtime and securitylevel in the
            ' list.
            objInfo.Add(item.SubItems(LvObject.Columns("name").Index).Text, "objname")
            objInfo.Add(item.SubItems(LvObject.Columns("creater").Index).Text, "creator")
            objInfo.Add(item.SubItems(LvObject.Columns("createtime").Index).Text, "createtime")
            objInfo.Add(item.SubItems(LvObject.Columns("securitylevel").Index).Text, "objsecuritylevel")
            ' Added without a key, so selecting an object more than once is not filtered out here.
            SouObjS.Add(objInfo)                '添加到相关权限下
        Next


        frmRelObj = New FrmRelatedObject
        frmRelObj.SouObjS = SouObjS
        frmRelObj.clsid = strId
        frmRelObj.ShowDialog()

        ' The related-object dialog signals acceptance through its Tag set to "ok"; any other
        ' value, such as Nothing, skips the rights dialog.
        If CStr(frmRelObj.Tag) = "ok" Then
            frmObjAR = New FrmObjectAccessRight
            frmObjAR.accessRightObjects = frmRelObj.RelObjs
            frmObjAR.classType = frmRelObj.clsid

            ' Opened modeless, so this handler returns while the rights form stays open; the
            ' related-object form is closed either way.
            frmObjAR.Show()
        End If

        frmRelObj.Close()
    End Sub
End Class

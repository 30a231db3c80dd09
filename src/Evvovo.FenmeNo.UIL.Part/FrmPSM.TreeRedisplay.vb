' Rebuilds the tvPS tree for the form's current object and keeps the toolbar, the view-type list
' and the lvInfo list in step with the selected node. ReDisplay picks one of three setups
' (product, drawing or workflow document, or a part or document root) and hands the tree its
' settings before calling InitTreeView. For a part root it turns the txtDate value into an
' effective-date string, resolves the root version for that moment, and sets forbitExp when the
' root is not yet effective. The expand, double-click and toolbar handlers all read forbitExp.
' Node tags start with a three-letter prefix that the click handler and SetToolbarEnable read.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class FrmPSM
    Inherits CustomForm

#Region "public variable"
#End Region

#Region "private varaible"

#End Region

#Region "Const"

    'Toolbar图标索引
#End Region

    ''' <summary>
    ''' Clears and rebuilds the tree, then refreshes the list view and the status bar. It returns
    ''' early, without building a tree, when the form shows a plain document or when no root version
    ''' is found for the chosen date.
    ''' </summary>
    Private Sub ReDisplay()
        If Me.intType = vbDocType.Document Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Old nodes are removed first so that each redisplay starts from an empty tree.
        tvPS.Nodes.Clear()

        GetCfgStatus()

        ' forbitExp is reset on every run. Only the part branch can set it to True again.
        forbitExp = False
        If Me.bProduct Then
            ' The user's saved "prdst" option for this product code becomes the configuration
            ' specification, with IsUser turned off.
            Dim strSpecification As String = BrlCommFunc.GetUserOption(Define.g_PdmSystem.CurUser, "prdst", Me.strICode)
            Me.objCfg.IsUser = False
            objCfg.InitCfgSpecification(strSpecification, Me.strICode)

            tvPS.IsDate = bDate
            tvPS.EffectiveDate = strDate
            tvPS.IsCfg = bCfg
            tvPS.ObjCfg = objCfg

            tvPS.IsProduct = True
            tvPS.ProductId = Me.PartID
            tvPS.ProductCode = Me.strICode
            tvPS.ViewType = Me.viewType
            tvPS.DocType = vbDocType.Part
            tvPS.AllowExpand = Not forbitExp
            tvPS.CheckStructure = False
            tvPS.AttrSet = attrSet
            '搜寻比结构
            tvPS.AttrSortSet = attrSortSet

            ' All the tree properties are assigned before InitTreeView, which builds the nodes
            ' from them.
            tvPS.InitTreeView()
        ElseIf Me.intType = vbDocType.Drawing Or Me.intType = vbDocType.WFDoc Then

            ' Drawings and workflow documents key the tree by document ID with date and
            ' configuration filtering off. They get fresh empty attribute collections instead of
            ' the form's attrSet and attrSortSet.
            tvPS.DocId = PartID
            tvPS.DocType = vbDocType.Document
            tvPS.IsDate = False
            tvPS.IsCfg = False
            tvPS.IsProduct = False
            tvPS.ViewType = Me.viewType
            tvPS.AllowExpand = Not forbitExp
            '定制属性，要求全部显示
            tvPS.AttrSet = New Collection
            '定制属性排序，要求全部显示
            tvPS.AttrSortSet = New Collection

            tvPS.InitTreeView()
        Else
            ' With bCfg set, the configuration gets an empty specification; otherwise its
            ' conditions are initialised.
            objCfg.IsUser = True
            If bCfg Then
                '查询配置
                objCfg.InitCfgSpecification("", "")
            Else
                objCfg.InitConditions()

            End If

            ' Focus moves from the date picker to the tree before txtDate.Value is read below.
            If txtDate.Focused Then
                Me.tvPS.Select()
            End If

            '根节点为部件才初始化BOM树
            If objRootPart.PartClass = vbPartClass.Part Then
                Dim effDateV As Date
                Dim DateOff As Boolean
                effDateV = Me.txtDate.Value
                ' The effective-date string is one minute after the picker's time, with seconds
                ' dropped and no zero padding. For example, 9:05:40 gives "9:6:00", and at minute
                ' 59 it rolls to the next hour with ":00:00". At 23:59 the shifted value also
                ' moves the day.
                If effDateV.Minute >= 59 Then
                    Me.setDate = (effDateV.AddHours(1).Year).ToString & "-" & (effDateV.AddHours(1).Month).ToString & "-" & (effDateV.AddHours(1).Day).ToString & " " & ((effDateV.AddHours(1).Hour)).ToString & ":00:00"
                Else
                    Me.setDate = (effDateV.Year).ToString & "-" & (effDateV.Month).ToString & "-" & (effDateV.Day).ToString & " " & ((effDateV.Hour)).ToString & ":" & ((effDateV.Minute + 1)).ToString & ":00"
                End If
                ' When date filtering is checked, GetPartEffectiveVer is used; otherwise
                ' GetPartEffVer. DateOff records which mode was used, for the checks further down.
                If chkDate.CheckState = CheckState.Checked Then
                    Me.rootVer = GetPartEffectiveVer(objRootPart.PartID, setDate)
                    DateOff = True
                Else
                    Me.rootVer = GetPartEffVer(objRootPart.PartID, setDate)
                    DateOff = False
                End If
                ' A version of "0" means nothing was found for setDate. The list is cleared, a
                ' message is shown, the cursor is restored, and no tree is built.
                If rootVer = "0" Then
                    lvInfo.Items.Clear()
                    MsgBox(ResourceComm.GetResourceInfo("l").ToString & " [ " & objRootPart.EvvovoObjectId & _
                        " ]  " & ResourceComm.GetResourceInfo("M_zai") & "  [ " & strDate & " ] " & ResourceComm.GetResourceInfo("M_noEffectTime"), MsgBoxStyle.Exclamation)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' When IsPartMaxVer returns False, date mode is forced on and strDate takes the
                ' picker value, cut to the minute.
                isHistoryVer = IsPartMaxVer(objRootPart.PartID, rootVer)
                If Not isHistoryVer Then
                    Me.chkDate.CheckState = CheckState.Checked
                    Me.strDate = VB6.Format(Me.txtDate.Value, "yyyy-MM-dd HH:mm")
                End If
                ' The root part is switched to the resolved version before its properties are
                ' loaded, so the tree shows that version.
                objRootPart.Ver = CInt(rootVer)
                objRootPart.GetProperty(Nothing)
                objRootPart.ViewType = Me.viewType
                Dim effectTime As Date
                If DateOff Then
                    ' In date mode, setDate is worked out again from the picker and compared with
                    ' the root's effect time, cut to the minute. If setDate is not later (for
                    ' example, effect time 10:31 and setDate 10:31:00 give a difference of 0),
                    ' expansion is blocked, the BOM button is disabled and rootVer becomes "0".
                    effectTime = VB6.Format(objRootPart.EffectTime, "yyyy-MM-dd HH:mm")
                    effDateV = Me.txtDate.Value
                    If effDateV.Minute >= 59 Then
                        Me.setDate = (effDateV.AddHours(1).Year).ToString & "-" & (effDateV.AddHours(1).Month).ToString & "-" & (effDateV.AddHours(1).Day).ToString & " " & ((effDateV.AddHours(1).Hour)).ToString & ":00:00"
                    Else
                        Me.setDate = (effDateV.Year).ToString & "-" & (effDateV.Month).ToString & "-" & (effDateV.Day).ToString & " " & ((effDateV.Hour)).ToString & ":" & ((effDateV.Minute + 1)).ToString & ":00"
                    End If
                    Me.strDate = setDate
                    If DateDiff(DateInterval.Minute, effectTime, CDate(Me.setDate)) <= 0 Then
                        forbitExp = True
                        Toolbar1.Items("Toolbar1bom").Enabled = False
                        rootVer = "0"
                    Else
                        forbitExp = False
                        Toolbar1.Items("Toolbar1bom").Enabled = True
                    End If
                Else
                    ' Without date filtering, the current time is used and the picker is reset to
                    ' DatNow.
                    setDate = VB6.Format(Now, "yyyy-MM-dd HH:mm")
                    txtDate.Value = DelCommFunc.DatNow()
                    forbitExp = False
                End If

                '显示配置根目录采用能重新进行客观配置

                If Not forbitExp Then
                    ' The tree is built only when the root is effective; the blocked case is
                    ' reported after the branches.
                    tvPS.RootPart = objRootPart
                    tvPS.IsDate = DateOff
                    tvPS.DocType = vbDocType.Part
                    tvPS.EffectiveDate = setDate
                    tvPS.IsCfg = bCfg
                    tvPS.ObjCfg = objCfg
                    tvPS.IsProduct = False
                    tvPS.ViewType = Me.viewType
                    tvPS.AllowExpand = Not forbitExp
                    '定制属性
                    tvPS.AttrSet = Me.attrSet
                    '定制属性排序
                    tvPS.AttrSortSet = Me.attrSortSet


                    tvPS.InitTreeView()
                End If
            ElseIf objRootPart.PartClass = vbPartClass.Document Then
                Dim rootnode As TreeNode
                ' A document-class root is added by hand with key "fun" plus intKey and the text
                ' "ID,version". intKey is advanced after each node so that keys stay unique.
                rootnode = tvPS.Nodes.Add("fun" & Me.intKey, Me.objRootPart.PartID & "," & Me.objRootPart.Ver, imageIndexPartWithDoc, imageIndexPartWithDoc)
                tvPS.SelectedNode = rootnode

                '设定第一个节点的TAG为PRT、部件号及版本号
                rootnode.Tag = "mti__" & objRootPart.PartID & "__" & objRootPart.Ver
                intKey = intKey + 1
                ' Find on the new root's name returns that root, which then gets an empty "tt"
                ' child so that the TreeView shows an expand marker.
                rootnode = tvPS.Nodes.Find(rootnode.Name, True)(0).Nodes.Add("tt" & Me.intKey, "")
                intKey = intKey + 1
                rootnode.EnsureVisible()
            End If
        End If

        ' Every branch that did not exit early ends here, so the blocked message and the list
        ' refresh live in one place.
        If forbitExp Then
            MsgBox(ResourceComm.GetResourceInfo("l").ToString & " [ " & objRootPart.EvvovoObjectId & " ] " & ResourceComm.GetResourceInfo("M_zai") & "  [ " & strDate & " ] " & ResourceComm.GetResourceInfo("M_noEffectTime"), MsgBoxStyle.Exclamation)
            lvInfo.Items.Clear()
        Else
            InitPartLv()

            bExpand = True

            FillLv()

            '更新状态栏的部件信息
            ToolStripStatusLabelDocNum.Text = tvPS.DocNum
            ToolStripStatusLabelSubPartNum.Text = tvPS.SubPartNum
            ToolStripStatusLabelPartName.Text = tvPS.CurNodeName

            ' Running the click logic on the selected node sets the toolbar and list state as if
            ' the user had clicked it.
            TvMouseClick(tvPS.SelectedNode)
        End If

        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub tvPS_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvPS.AfterExpand
        ' While expansion is blocked, expanding a node shows the "no create time" message and
        ' empties the list instead of updating the status.
        If forbitExp Then
            MsgBox(ResourceComm.GetResourceInfo("l").ToString & " [ " & objRootPart.EvvovoObjectId & " ] " & ResourceComm.GetResourceInfo("M_zai") & " [ " & strDate & " ] " & ResourceComm.GetResourceInfo("M_noCresetTime"), MsgBoxStyle.Exclamation)
            lvInfo.Items.Clear()
        Else
            SetStatusValue()
        End If
    End Sub

    Private Sub tvPs_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tvPS.DoubleClick
        '双击时刷新ListView
        tvPS.BeginUpdate()
        ' The list is refilled only when the BOM editor is hidden and expansion is allowed.
        ' BeginUpdate and EndUpdate suspend tree redraw while this runs.
        If Not stBom.Visible And Not forbitExp Then FillLv()
        tvPS.EndUpdate()
    End Sub

    Private Sub tvPs_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvPS.NodeMouseClick
        ' Right clicks are ignored here, so selection and toolbar state only change on other mouse
        ' buttons.
        If eventArgs.Button = MouseButtons.Right Then
            Exit Sub
        End If
        Dim i As Integer
        Dim node As TreeNode = eventArgs.Node
        tvPS.SelectedNode = node

        Me.Cursor = Cursors.WaitCursor
        'Toolbar按钮设置
        SetToolbarEnable()
        '若不是根节点，则禁用视图点下拉列表
        If Not node.Parent Is Nothing Then
            ' The view-type list can only be changed while a root node (one with no parent) is
            ' selected.
            CmbViewType.Enabled = False
        Else
            CmbViewType.Enabled = True
        End If
        tvORLv = "tv"
        cmdCode.Visible = False
        cmdCode.Enabled = False
        ' In BOM mode the BOM table is cleared and rebuilt for the clicked node, and that node is
        ' kept in selectedNode.
        If stBom.Visible Then
            '清空再添入
            RemoveContent()
            EditBom()  '初始化BOM表
            Me.selectedNode = tvPS.SelectedNode
        Else
            Dim tmpstr As String, strPartId As String
            If Microsoft.VisualBasic.Left(node.Tag.ToString, 3) = "prt" Then
                ' For a "prt" tag the part ID is the text between the first and second "__". For
                ' example, "prt__P100__3" gives "P100". The tag must contain both separators,
                ' because a missing second one makes the length passed to Left negative.
                tmpstr = Mid(node.Tag.ToString, InStr(node.Tag.ToString, "__") + 2)
                strPartId = Microsoft.VisualBasic.Left(tmpstr, InStr(tmpstr, "__") - 1)
                For i = 0 To lvInfo.Items.Count - 1
                    ' The list item whose text equals the part ID gets focus, and every other item
                    ' is deselected.
                    If lvInfo.Items(i).Text = strPartId Then
                        lvInfo.FocusedItem = lvInfo.Items(i)
                        Me.Cursor = Cursors.Default
                    Else
                        lvInfo.Items(i).Selected = False
                    End If
                Next
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
#Region "Toolbar, Menu设定"
    ''' <summary>
    ''' Sets toolbar buttons from the first three characters of the selected node's tag, so a node
    ''' with a Tag must be selected. The two print buttons and the BOM button are disabled first.
    ''' Each case sets only some buttons, so any button a case leaves out (for example,
    ''' "Toolbar1add" under "prt") keeps its earlier state. An unknown prefix changes only those
    ''' first three.
    ''' </summary>
    Private Sub SetToolbarEnable()
        Dim node As TreeNode = tvPS.SelectedNode  '当前节点
        Dim strNodeKey As String = Microsoft.VisualBasic.Left(node.Tag.ToString, 3)

        'toolbar统统不可见
        Toolbar1.Items("Toolbar1print").Enabled = False
        Toolbar2.Items("Toolbar2print").Enabled = False
        Toolbar1.Items("Toolbar1bom").Enabled = False

        Select Case strNodeKey
            Case "prd"

                Toolbar1.Items("Toolbar1add").Enabled = True
                Toolbar1.Items("Toolbar1print").Enabled = True
                Toolbar2.Items("Toolbar2print").Enabled = True
                Toolbar1.Items("Toolbar1cfghz").Enabled = False
                Toolbar1.Items("Toolbar1cfgcheck").Enabled = True
                Toolbar1.Items("Toolbar1edit").Enabled = False
                Toolbar1.Items("Toolbar1del").Enabled = False
                Toolbar1.Items("Toolbar1cfgrole").Enabled = False
                Toolbar1.Items("Toolbar1relatedoc").Enabled = False
                Toolbar1.Items("Toolbar1viewdoc").Enabled = False
                Toolbar1.Items("Toolbar1ViewdocWithPlug").Enabled = False
                Toolbar1.Items("Toolbar1prdphoto").Enabled = False
            Case "prt"
                Toolbar1.Items("Toolbar1print").Enabled = True
                Toolbar2.Items("Toolbar2print").Enabled = True
                ' The BOM button follows forbitExp, and "prt" is the only case that can enable it.
                If forbitExp Then
                    Toolbar1.Items("Toolbar1bom").Enabled = False
                Else
                    Toolbar1.Items("Toolbar1bom").Enabled = True
                End If
                Toolbar1.Items("Toolbar1cfghz").Enabled = True
                Toolbar1.Items("Toolbar1cfgcheck").Enabled = True
                '历史版本不能编辑
                If Not objRootPart.IsEditable Then
                    Toolbar1.Items("Toolbar1edit").Enabled = False
                Else
                    Toolbar1.Items("Toolbar1edit").Enabled = True
                End If


                Toolbar1.Items("Toolbar1del").Enabled = True
                Toolbar1.Items("Toolbar1cfgrole").Enabled = True
                Toolbar1.Items("Toolbar1relatedoc").Enabled = False
                Toolbar1.Items("Toolbar1viewdoc").Enabled = False
                Toolbar1.Items("Toolbar1ViewdocWithPlug").Enabled = False
                Toolbar1.Items("Toolbar1prdphoto").Enabled = True
            Case "doc"
                Toolbar1.Items("Toolbar1add").Enabled = False
                Toolbar1.Items("Toolbar1print").Enabled = False
                Toolbar2.Items("Toolbar2print").Enabled = False
                Toolbar1.Items("Toolbar1cfghz").Enabled = False
                Toolbar1.Items("Toolbar1cfgcheck").Enabled = False
                Toolbar1.Items("Toolbar1edit").Enabled = False
                Toolbar1.Items("Toolbar1del").Enabled = False
                Toolbar1.Items("Toolbar1cfgrole").Enabled = False
                Toolbar1.Items("Toolbar1relatedoc").Enabled = False
                Toolbar1.Items("Toolbar1viewdoc").Enabled = True
                Toolbar1.Items("Toolbar1ViewdocWithPlug").Enabled = True
                Toolbar1.Items("Toolbar1prdphoto").Enabled = False
            Case "fld"
                Toolbar1.Items("Toolbar1add").Enabled = False
                Toolbar1.Items("Toolbar1print").Enabled = False
                Toolbar2.Items("Toolbar2print").Enabled = False
                Toolbar1.Items("Toolbar1cfghz").Enabled = False
                Toolbar1.Items("Toolbar1cfgcheck").Enabled = False
                Toolbar1.Items("Toolbar1edit").Enabled = False
                Toolbar1.Items("Toolbar1del").Enabled = False
                Toolbar1.Items("Toolbar1cfgrole").Enabled = False
                Toolbar1.Items("Toolbar1viewdoc").Enabled = False
                Toolbar1.Items("Toolbar1ViewdocWithPlug").Enabled = False
                Toolbar1.Items("Toolbar1prdphoto").Enabled = False
            ' Group and "fun" nodes share one setup: add, edit, delete and configuration rules are
            ' on, and printing and documents are off.
            Case "grp", "fun"
                Toolbar1.Items("Toolbar1add").Enabled = True
                Toolbar1.Items("Toolbar1print").Enabled = False
                Toolbar2.Items("Toolbar2print").Enabled = False
                Toolbar1.Items("Toolbar1bom").Enabled = False
                Toolbar1.Items("Toolbar1cfghz").Enabled = False
                Toolbar1.Items("Toolbar1cfgcheck").Enabled = True
                Toolbar1.Items("Toolbar1edit").Enabled = True
                Toolbar1.Items("Toolbar1del").Enabled = True
                Toolbar1.Items("Toolbar1cfgrole").Enabled = True
                Toolbar1.Items("Toolbar1relatedoc").Enabled = False
                Toolbar1.Items("Toolbar1viewdoc").Enabled = False
                Toolbar1.Items("Toolbar1ViewdocWithPlug").Enabled = False
                Toolbar1.Items("Toolbar1prdphoto").Enabled = False
        End Select
    End Sub
#End Region
End Class

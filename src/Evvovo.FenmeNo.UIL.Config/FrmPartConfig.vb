' Lets an administrator maintain part classes: a tree of part types, the global list of part types
' with their matching characteristics, the attributes of the base part class, and which of those
' attributes each subclass uses or treats as sensitive. On load the tree is built and the root
' node is opened as if double-clicked. That fills the part type list and the base attribute lists,
' and the subclass attribute list is built from those same rows. Double-clicking a node resets the
' shared fields classType, classId, className and Operate, and the handlers rely on them. Part
' type edits also reload the global part type data afterward.
Option Explicit On
Option Strict Off

Imports System.Windows.Forms

Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Public Class FrmPartConfig
    Inherits CustomForm

    ''' <summary>
    ''' Set to "part" whenever a tree node is opened or a new class is started; IsAllowEdit and the
    ''' attribute edit and delete calls read it.
    ''' </summary>
    Public classType As String
    ''' <summary>
    ''' "PartRevision" while the root node is open, otherwise the text of the opened subclass node;
    ''' it selects which property set props loads and which class the attribute calls change.
    ''' </summary>
    Private classId As String
    ''' <summary>
    ''' Text of the opened subclass node, passed to InitPartTypeData so it can look up that type's
    ''' row in ColPartType.
    ''' </summary>
    Private className As String
    ''' <summary>
    ''' isAdd while a new class is being entered (set by the new-class menu), isModify after a
    ''' subclass node is opened; ButtonOK_Click branches on it.
    ''' </summary>
    Private Operate As OpType
    ''' <summary>
    ''' Properties of the class in classId, keyed by property name; FillClassAttr and
    ''' FillPartChildClassAttr both replace it, so it always belongs to the last view filled.
    ''' </summary>
    Private props As ColProperties
    ''' <summary>
    ''' Order shown when the class was loaded; ButtonOK_Click calls ChangeOrder only when the
    ''' entered order text differs from it.
    ''' </summary>
    Private oldOrder As String
    Private Const ConstIsShow As Integer = 2
    Private Const ConstIsOnly As Integer = 3

    Private Enum AttrOper
        isAdd
        isModify
        isView
        isMove
    End Enum

#Region "事件"
    Private Sub FrmClassDefine_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Captions first, then list columns, then the tree; the tree fill ends by opening the root
        ' node, which needs the columns to exist already.
        Call InitText()

        Me.InitListViewClassAttribute()

        Me.InitListViewPartType()

        Call Me.FillTvPartClass()
    End Sub
#End Region

#Region "自定义方法"
    '初始化文本
    Private Sub InitText()
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        ' Image index 2 is the one every tree node uses, so this key names the image shown for
        ' part classes.
        ImageList1.Images.SetKeyName(2, ResourceComm.GetResourceInfo("l") & ".jpg")
        TabPagePartClassList.Text = ResourceComm.GetResourceInfoReplace("C_partClassify")
        TabPagePartChildClass.Text = "　" & ResourceComm.GetResourceInfo("M_class")
        Label3.Text = ResourceComm.GetResourceInfo("C_matchprecesort") & ":"
        GroupBox2.Text = ResourceComm.GetResourceInfo("C_prompt")
        ' Builds the help text for the characteristic patterns: '*' and '?' wildcards, several
        ' patterns separated by commas, and an example.
        Label2.Text = ResourceComm.GetResourceInfo("C_notidaibaksupp") & vbCrLf & _
                        "     " & ResourceComm.GetResourceInfo("C_wildcard") & "‘*’" & vbCrLf & _
                        "     " & ResourceComm.GetResourceInfo("C_placeholder") & "‘?’" & vbCrLf & vbCrLf & _
                        "     " & ResourceComm.GetResourceInfo("C_mulconsepbycomm") & vbCrLf & _
                        "     " & ResourceComm.GetResourceInfo("C_example") & "： A*,??AB*"
        LabelSecondCharacter.Text = ResourceComm.GetResourceInfo("C_notefea") & ":"
        ButtonOK.Text = ResourceComm.GetResourceInfo("C_application")
        Label7.Text = ResourceComm.GetResourceInfo("C_DefaultCategories") & ":"
        Label1.Text = ResourceComm.GetResourceInfo("C_classifylogo") & ":"
        TabPageClassAttr.Text = ResourceComm.GetResourceInfo("C_classproperty")
        TabPageChildClassAttr.Text = ResourceComm.GetResourceInfo("C_classifypro")
        subPropId.Text = ResourceComm.GetResourceInfo("C_id")
        subPropName.Text = ResourceComm.GetResourceInfo("C_name")
        subSelectedProp.Text = ResourceComm.GetResourceInfo("C_choosepro")
        Label8.Text = ResourceComm.GetResourceInfo("C_despdouclichanpro") & vbCrLf
        ButtonSelectAttr.Text = ResourceComm.GetResourceInfo("C_application")
        OpenToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_lookover")
        AddToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_add")
        ModifyToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_update")
        DelToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemAttrOpen.Text = ResourceComm.GetResourceInfo("C_lookover")
        ToolStripMenuItemAttrAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemAttrModify.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemAttrDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemNewPartClass.Text = ResourceComm.GetResourceInfo("C_New") & ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_classify")
        ToolStripMenuItemDelPartClass.Text = ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_classify")
        propId.Text = ResourceComm.GetResourceInfo("C_id")
        propName.Text = ResourceComm.GetResourceInfo("C_name")
        isSelect.Text = ResourceComm.GetResourceInfo("M_viewisnot")
        Text = ResourceComm.GetResourceInfoReplace("T_partcladefine")
        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
        ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    '填充类属性列表
    Private Sub FillClassAttr()
        ' Reloads the properties of the current class so the lists below and IsAllowEdit see fresh
        ' data.
        props = New ColProperties
        props.ClsId = classId
        props.ClassprosInitialize()
        Call CustomListViewClassAttribute.Items.Clear()
        Call Me.CustomListViewChildClassAttr.Items.Clear()
        Call ComboBoxFirstCharacter.Items.Clear()
        Call ComboBoxSecondCharacter.Items.Clear()
        Dim prop As ClassProperty
        Dim lvItem As ListViewItem
        Dim allowEdit As Boolean
        ' Each property except "id" becomes a combo choice shaped "alias(name)", a row in the base
        ' attribute list and a row in the subclass attribute list; properties IsAllowEdit rejects
        ' are coloured blue, and that colour later marks them as fixed.
        For Each prop In props
            If prop.Name = "id" Then
                Continue For
            End If
            Me.ComboBoxFirstCharacter.Items.Add(prop.PdmAlias & "(" & prop.Name & ")")
            Me.ComboBoxSecondCharacter.Items.Add(prop.PdmAlias & "(" & prop.Name & ")")
            allowEdit = IsAllowEdit(prop.Name)
            ' Column order here must match the headers added in InitListViewClassAttribute.
            lvItem = CustomListViewClassAttribute.Items.Add(prop.Name)
            If Not (allowEdit) Then
                lvItem.ForeColor = Color.Blue
            End If
            lvItem.SubItems.Add(prop.PdmAlias)
            lvItem.SubItems.Add(prop.DataType)
            lvItem.SubItems.Add(prop.Length)
            lvItem.SubItems.Add(ConfigCommFunc.GetAttributeControl(prop.Attrib))
            lvItem.SubItems.Add(IIf(prop.IsAllowNull, ResourceComm.GetResourceInfo("M_yes"), ResourceComm.GetResourceInfo("M_no")))
            lvItem.SubItems.Add(prop.DefaultValue)
            lvItem.SubItems.Add(prop.DispIndex)

            '零件类定义中的子项属性
            lvItem = Me.CustomListViewChildClassAttr.Items.Add(prop.Name)
            lvItem.Name = prop.Name
            If Not (allowEdit) Then
                lvItem.ForeColor = Color.Blue
            End If
            lvItem.SubItems.Add(prop.PdmAlias)
            lvItem.SubItems.Add("□").Name = "subSelectedProp"
            lvItem.SubItems.Add("□").Name = "subOnlyProp"
        Next

        ' The remark field is offered as a choice although it is not among the class properties.
        Me.ComboBoxFirstCharacter.Items.Add("备注(remark)")
        Me.ComboBoxSecondCharacter.Items.Add("备注(remark)")

        ' Preselects the fields stored as FirstCharacter and SecondCharacter: with the stored name
        ' "PartCode", an item "Code(PartCode)" matches "*(PartCode)". If several items match, the
        ' last one wins.
        Dim pdmDictionary As Evvovo.FenmeNo.DEL.Dictionary.DELDictionary = New DELDictionary("PartTypeCharacter")
        Dim firstName As String = pdmDictionary.GetPdmDictionaryRule("FirstCharacter")
        Dim secondName As String = pdmDictionary.GetPdmDictionaryRule("SecondCharacter")

        Dim i As Integer
        For i = 0 To Me.ComboBoxFirstCharacter.Items.Count - 1
            If Me.ComboBoxFirstCharacter.Items.Item(i).ToString() Like "*(" & firstName & ")" Then
                Me.ComboBoxFirstCharacter.Text = Me.ComboBoxFirstCharacter.Items.Item(i).ToString()
            End If
        Next
        For i = 0 To Me.ComboBoxSecondCharacter.Items.Count - 1
            If Me.ComboBoxSecondCharacter.Items.Item(i).ToString() Like "*(" & secondName & ")" Then
                Me.ComboBoxSecondCharacter.Text = Me.ComboBoxSecondCharacter.Items.Item(i).ToString()
            End If
        Next
    End Sub

    '获取最大属性序号
    Private Function GetMaxDispindex() As Integer
        ' Starts at 0, so an empty property set gives 0 and a new attribute then gets display
        ' index 1; with indexes 3, 7 and 5 it returns 7 and the new one gets 8.
        Dim maxDispindex As Integer = 0
        Dim prop As ClassProperty
        For Each prop In props
            If prop.DispIndex > maxDispindex Then
                maxDispindex = prop.DispIndex
            End If
        Next
        Return maxDispindex
    End Function

    '初始化零件表属性列表
    Private Sub InitListViewPartType()
        Dim lv As CustomListView
        lv = Me.ListViewPartType
        ' Header order must match the sub-items FillListViewPartType adds: name, ID
        ' characteristic, remark characteristic, order, default flag.
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_typeLogo")).Width = 120
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_daihaofea")).Width = 120
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_notefea")).Width = 120
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_matchprecesort")).Width = 120
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_DefaultType")).Width = 120
        lv = Nothing
    End Sub

    '初始化属性列表
    Private Sub InitListViewClassAttribute()
        Dim lv As CustomListView
        lv = Me.CustomListViewClassAttribute
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_proLogo")).Width = 100
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_proname")).Width = 100
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_datatype")).Width = 70
        lv.Columns.Add(ResourceComm.GetResourceInfo("C_Length")).Width = 50
        lv.Columns.Add(ResourceComm.GetResourceInfo("M_viewcontrl")).Width = 80
        lv.Columns.Add(ResourceComm.GetResourceInfo("M_emptyno")).Width = 100
        lv.Columns.Add(ResourceComm.GetResourceInfo("M_optionalvalue")).Width = 100
        lv.Columns.Add(ResourceComm.GetResourceInfo("M_viewSort")).Width = 80
        lv = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the part type list from the global ColPartType array, whose first index is the
    ''' field and second the row: 1 name, 2 ID characteristic, 3 order, 4 remark characteristic, 5
    ''' default flag.
    ''' </summary>
    Private Sub FillListViewPartType()
        ListViewPartType.Items.Clear()

        Dim colPartType(,) As String = Define.g_PartTypeProcess.ColPartType

        Dim item As ListViewItem
        For i As Integer = 0 To UBound(colPartType, 2)
            ' Rows with no name are skipped.
            If Not (colPartType(1, i) Is Nothing) Then
                item = ListViewPartType.Items.Add(colPartType(1, i))
                item.SubItems.Add(colPartType(2, i))
                item.SubItems.Add(colPartType(4, i))
                item.SubItems.Add(colPartType(3, i))
                ' Only the stored value "1" counts as default; any other value shows "False".
                If colPartType(5, i) = "1" Then
                    item.SubItems.Add("True")
                Else
                    item.SubItems.Add("False")
                End If
            End If
        Next
    End Sub

    '树双击事件
    Private Sub tvModel_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvModel.NodeMouseDoubleClick
        TvDoubleClick(e.Node)
    End Sub

    ''' <summary>
    ''' Opens a tree node: the root shows the part type and base attribute pages, and a subclass
    ''' node shows its own settings and attribute selection. It is also called from code to move to
    ''' a node.
    ''' </summary>
    Private Sub TvDoubleClick(ByVal node As TreeNode)
        tvModel.SelectedNode = node
        If node.Name = "part" Then
            classType = "part"
            ' The root edits the base class, whose property set is "PartRevision".
            classId = "PartRevision"
            TabControl.TabPages.Clear()
            ' Each page is inserted at position 0, so the final order is the reverse of these
            ' calls: parameters, part type list, class attributes.
            TabControl.TabPages.Insert(0, TabPageClassAttr)
            TabControl.TabPages.Insert(0, TabPagePartClassList)
            TabControl.TabPages.Insert(0, TabPageParaSet)
            TabControl.SelectedIndex = 0
            FillListViewPartType()
            ' Refilling the base attributes also rebuilds the subclass attribute rows and the
            ' combo items that later views depend on.
            FillClassAttr()
        ElseIf node.Name Like "part__*" Then
            classType = "part"
            ' The node text, not the id in its key, is used as both the class id and the type
            ' name.
            classId = node.Text
            className = node.Text
            Operate = OpType.isModify
            ' Tabs are rebuilt only when the subclass attribute page is missing. Moving between
            ' subclasses keeps the current tab pages.
            If (Not TabControl.Contains(TabPageChildClassAttr)) Then
                TabControl.TabPages.Clear()
                TabControl.TabPages.Insert(0, TabPageChildClassAttr)
                TabControl.TabPages.Insert(0, TabPagePartChildClass)
                TabControl.SelectedIndex = 0
            End If
            ' Both calls reuse what the root view filled: the combo items for the labels and the
            ' subclass attribute rows for the check marks.
            InitPartTypeData(className)
            FillPartChildClassAttr()
        End If
    End Sub

    ''' <summary>
    ''' Shows which fields the two characteristics test, then fills the edit fields with blanks for
    ''' a new type or with the stored row for partClass.
    ''' </summary>
    Private Sub InitPartTypeData(ByVal partClass As String)
        Dim pdmDictionary As Evvovo.FenmeNo.DEL.Dictionary.DELDictionary = New DELDictionary("PartTypeCharacter")
        Dim firstName As String = pdmDictionary.GetPdmDictionaryRule("FirstCharacter")
        Dim secondName As String = pdmDictionary.GetPdmDictionaryRule("SecondCharacter")

        Dim i As Integer
        ' Same "*(name)" match as in FillClassAttr, but the result is shown in labels rather than
        ' selected in the combos.
        For i = 0 To Me.ComboBoxFirstCharacter.Items.Count - 1
            If Me.ComboBoxFirstCharacter.Items.Item(i).ToString() Like "*(" & firstName & ")" Then
                Me.LabelFirstCharacter.Text = Me.ComboBoxFirstCharacter.Items.Item(i).ToString()
            End If
        Next
        For i = 0 To Me.ComboBoxSecondCharacter.Items.Count - 1
            If Me.ComboBoxSecondCharacter.Items.Item(i).ToString() Like "*(" & secondName & ")" Then
                Me.LabelSecondCharacter.Text = Me.ComboBoxSecondCharacter.Items.Item(i).ToString()
            End If
        Next

        '得到默认值
        If Operate = OpType.isAdd Then
            ' The type name can be typed only when adding; when modifying it is the key used to
            ' find and update the row.
            TextBoxTypeName.Enabled = True
            TextBoxTypeName.Text = ""
            TextBoxIdCharacter.Text = ""
            TextBoxRemarkCharacter.Text = ""
            CheckBoxIsDefault.Checked = False
            ' A new type is placed after the current highest order, for example MaxOrder 5 gives
            ' "6".
            oldOrder = Define.g_PartTypeProcess.MaxOrder + 1

            TextBoxOrder.Text = oldOrder
        Else
            TextBoxTypeName.Enabled = False
            Dim colPartType(,) As String = Define.g_PartTypeProcess.ColPartType
            For i = 0 To UBound(colPartType, 2)
                ' Takes the first row whose name equals partClass; if none matches, the fields
                ' keep their previous contents.
                If colPartType(1, i) = partClass Then
                    TextBoxTypeName.Text = partClass
                    TextBoxIdCharacter.Text = colPartType(2, i)
                    oldOrder = colPartType(3, i)
                    TextBoxOrder.Text = oldOrder
                    TextBoxRemarkCharacter.Text = colPartType(4, i)
                    If colPartType(5, i) = "1" Then
                        CheckBoxIsDefault.Checked = True
                    Else
                        CheckBoxIsDefault.Checked = False
                    End If
                    Exit For
                End If
            Next
        End If

    End Sub

    '填充零件分类树
    Private Sub FillTvPartClass()
        tvModel.Nodes.Clear()
        Dim node As TreeNode
        ' The root is keyed "part", which TvDoubleClick and the context menu check for.
        node = tvModel.Nodes.Add("part", ResourceComm.GetResourceInfo("l"), 2, 2)
        ' Top-level part types are those whose parent id is empty.
        LoopPartType(node, "")
        node.Expand()

        ' Opens the root straight away, so the base attribute lists exist before any subclass is
        ' opened.
        TvDoubleClick(node)
    End Sub

    '递归查找零件类型
    Private Sub LoopPartType(ByVal nodePart As TreeNode, ByVal superId As String)
        Dim itemarray As String()
        Dim myCol As Collection = Define.g_PartTypeProcess.GetSubPartType(superId)
        Dim itemNode As TreeNode
        For i As Integer = 1 To myCol.Count
            ' Each collection entry is a string array: element 0 is the type id used in the key
            ' and for recursion, element 1 is the text shown.
            itemarray = CType(myCol.Item(i), String())
            itemNode = nodePart.Nodes.Add("part__" & itemarray(0), itemarray(1), 2, 2)
            LoopPartType(itemNode, itemarray(0))
        Next
        nodePart.Expand()
    End Sub

    '退出
    Private Sub ToolStripButtonExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

    Private Sub tvModel_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvModel.NodeMouseClick
        Dim node As TreeNode
        ' Only a right click on a node opens the menu; the node is selected first because the menu
        ' handlers act on the selected node.
        If e.Button = MouseButtons.Right Then
            node = tvModel.GetNodeAt(e.X, e.Y)
            If node Is Nothing Then Return
            Dim nodeName As String = node.Name
            tvModel.SelectedNode = node
            ' The root can receive new classes but cannot be deleted.
            If nodeName = "part" Then
                ToolStripMenuItemNewPartClass.Visible = True
                ToolStripMenuItemDelPartClass.Visible = False
            Else
                ToolStripMenuItemNewPartClass.Visible = True
                ToolStripMenuItemDelPartClass.Visible = True
            End If
            Me.ContextMenuStripPartClass.Show(tvModel, e.X, e.Y)
        End If
    End Sub

    '打开零件分类实例
    Private Sub CreateFrmPartTypeEditInstance(ByVal operateType As OpType, ByVal para As String)
        Dim frm As New FrmPartTypeEdit
        frm.Operate = operateType
        frm.PartTypeName = para

        If (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Define.InitPartType()
            Me.FillListViewPartType()
        End If
    End Sub

    '查看零件分类信息
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, ListViewPartType.DoubleClick
        Dim partClass As String = ListViewPartType.FocusedItem.Text
        Call CreateFrmPartTypeEditInstance(OpType.isView, partClass)
    End Sub

    '增加零件分类信息
    Private Sub AddToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Call CreateFrmPartTypeEditInstance(OpType.isAdd, "")
    End Sub

    '修改零件分类信息
    Private Sub ModifyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyToolStripMenuItem.Click
        Dim partClass As String = ListViewPartType.FocusedItem.Text
        Call CreateFrmPartTypeEditInstance(OpType.isModify, partClass)
    End Sub

    '删除零件分类信息
    Private Sub DelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelToolStripMenuItem.Click
        Dim item As ListViewItem = ListViewPartType.FocusedItem
        If MsgBox(ResourceComm.GetResourceInfo("M_confdelpartcla") & " [ " & item.Text & " ] " & ResourceComm.GetResourceInfo("M_ma") & "？", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' An empty return means the delete succeeded; otherwise it is the message to show.
            Dim sMsg As String = ConfigCommFunc.DeletePartChildClass(item.Text)

            If sMsg = "" Then
                ' The row is removed by hand and the global part type data reloaded for the other
                ' views.
                item.Remove()
                Define.InitPartType()
            Else
                MsgBox(sMsg, MsgBoxStyle.Information)
            End If

        End If
    End Sub

    Private Sub CustomListViewClassAttribute_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CustomListViewClassAttribute.MouseUp
        ' Enables view, modify and delete only when the click landed on a row; add stays enabled.
        Dim item As ListViewItem = Me.CustomListViewClassAttribute.GetItemAt(e.X, e.Y)
        If item Is Nothing Then
            Me.ToolStripMenuItemAttrModify.Enabled = False
            Me.ToolStripMenuItemAttrDel.Enabled = False
            Me.ToolStripMenuItemAttrOpen.Enabled = False
        Else
            Me.ToolStripMenuItemAttrModify.Enabled = True
            Me.ToolStripMenuItemAttrDel.Enabled = True
            Me.ToolStripMenuItemAttrOpen.Enabled = True
        End If
        Me.CustomListViewClassAttribute.ContextMenuStrip = ContextMenuAttributeEdit

    End Sub

    ''' <summary>
    ''' Opens the attribute dialog for the current class. A new attribute gets the next display
    ''' index after the highest in props, and an existing one keeps its own. On OK the global part
    ''' properties are reloaded only for the base class, then the lists are rebuilt.
    ''' </summary>
    Private Sub CreateFrmClassAttributeEditInstance(ByVal operateType As OpType, ByVal para As ClassProperty, ByVal isBaseAttr As Boolean)
        Dim frm As New FrmClassAttributeEdit
        frm.Operate = operateType
        frm.ClassAttr = para
        frm.ClassId = Me.classId
        frm.ClassType = Me.classType
        frm.IsBaseAttr = isBaseAttr
        If (operateType = OpType.isAdd) Then
            frm.DisplayIndex = GetMaxDispindex() + 1
        Else
            frm.DisplayIndex = para.DispIndex
        End If
        If (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            If Me.classId = "PartRevision" Then
                Define.InitPartProp()
            End If
            Call Me.FillClassAttr()
        End If
    End Sub

    ''' <summary>
    ''' Also runs on double-click of the base attribute list; props is looked up by the row's
    ''' property name.
    ''' </summary>
    Private Sub ToolStripMenuItemAttrOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrOpen.Click, CustomListViewClassAttribute.DoubleClick
        Dim attrId As String = Me.CustomListViewClassAttribute.FocusedItem.Text
        Call CreateFrmClassAttributeEditInstance(OpType.isView, props.Item(attrId), False)
    End Sub

    Private Sub ToolStripMenuItemAttrModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrModify.Click
        Dim attrId As String = Me.CustomListViewClassAttribute.FocusedItem.Text
        ' Editable attributes open directly. Base attributes open only after confirmation and with
        ' IsBaseAttr set, so the dialog can limit what changes.
        If (IsAllowEdit(attrId)) Then
            Call CreateFrmClassAttributeEditInstance(OpType.isModify, props.Item(attrId), False)
        Else
            If MsgBox(ResourceComm.GetResourceInfo("M_baseproupsort"), MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Call CreateFrmClassAttributeEditInstance(OpType.isModify, props.Item(attrId), True)
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItemAttrAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrAdd.Click
        Call CreateFrmClassAttributeEditInstance(OpType.isAdd, Nothing, False)
    End Sub

    Private Sub ToolStripMenuItemAttrDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrDel.Click
        Dim attrId As String = Me.CustomListViewClassAttribute.FocusedItem.Text
        If (IsAllowEdit(attrId)) Then
            ' Answering No cancels; only Yes goes on to delete.
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelpro") & " [ " & attrId & " ] " & ResourceComm.GetResourceInfo("M_ma") & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If
            Dim sResult As String = ""
            ' An empty result means success; the row is then removed from both lists, the subclass
            ' list by its name key, and the global part properties are reloaded.
            sResult = ConfigCommFunc.DeleteAttr(Me.classType, Me.classId, attrId, "")
            If sResult = "" Then
                Me.CustomListViewClassAttribute.FocusedItem.Remove()
                Me.CustomListViewChildClassAttr.Items.RemoveByKey(attrId)
                Define.InitPartProp()
            Else
                MsgBox(sResult)
            End If
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_basepronodel"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' A property is fixed if any of the system, always or part-material flag bits is set in its
    ''' attribute mask; a document class also keeps "name" fixed. attrId must be present in props.
    ''' </summary>
    Private Function IsAllowEdit(ByVal attrId As String) As Boolean
        Dim objattr As ClassProperty
        objattr = props.Item(attrId)
        If (objattr.Attrib And GermanAttribute.IsSystem) = GermanAttribute.IsSystem _
        Or (objattr.Attrib And GermanAttribute.IsAlways) = GermanAttribute.IsAlways _
        Or (objattr.Attrib And GermanAttribute.IsPartMaterial) = GermanAttribute.IsPartMaterial Then
            Return False
        ElseIf Me.classType = "doc" And attrId = "name" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads the opened subclass's properties into props and marks the subclass rows built earlier
    ''' by FillClassAttr. A row gets a check in the selected column when the subclass has a property
    ''' of that name, and a check in the sensitive column when that property's IsOnly is 1. Every
    ''' other row shows two empty boxes, so the list always shows the base class's attributes.
    ''' </summary>
    Private Sub FillPartChildClassAttr()
        props = New ColProperties
        props.ClsId = Me.classId
        props.ClassprosInitialize()
        Dim item As ListViewItem
        Dim prop As ClassProperty
        Dim isExist As Boolean
        For Each item In Me.CustomListViewChildClassAttr.Items
            isExist = False
            For Each prop In props
                If prop.Name = item.Text Then
                    item.SubItems(2).Text = "√"
                    isExist = True
                    If prop.IsOnly = 1 Then
                        item.SubItems(3).Text = "√"
                    Else
                        item.SubItems(3).Text = "□"
                    End If
                    Exit For
                End If
            Next
            If Not isExist Then
                item.SubItems(2).Text = "□"
                item.SubItems(3).Text = "□"
            End If
        Next

    End Sub

    ''' <summary>
    ''' Validates the entered part type, then saves it with the global part type process.
    ''' Default-flag changes are undone by hand if a later step fails.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim partTypeName As String = Trim(TextBoxTypeName.Text)
        Dim idCharacter As String = Trim(TextBoxIdCharacter.Text)
        Dim remarkCharacter As String = Trim(TextBoxRemarkCharacter.Text)
        Dim newOrder As String = TextBoxOrder.Text
        Dim errMsg As String

        If partTypeName = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_clalogonotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Duplicate checks apply only when adding. Names are compared without case against the
        ' part types and against both the key and name columns of the document types.
        If Operate = OpType.isAdd Then
            Dim colPartType(,) As String = Define.g_PartTypeProcess.ColPartType
            If UBound(colPartType, 2) > 0 Then
                For i As Integer = 0 To UBound(colPartType, 2) - 1
                    '逻辑判断
                    If UCase(colPartType(0, i)) = UCase(partTypeName) Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_partclalogoexist"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Next
            End If

            For j As Integer = 1 To UBound(Define.g_DocType.ColDocType, 2)
                If UCase(Define.g_DocType.ColDocType(0, j)) = UCase(partTypeName) Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_partclalogoaluse"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                If UCase(Define.g_DocType.ColDocType(1, j)) = UCase(partTypeName) Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_partclanamealuse"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next
        End If

        ' The order only has to pass IsNumeric, so text such as "3.5" is accepted here.
        If Not IsNumeric(newOrder) Then
            MsgBox(ResourceComm.GetResourceInfo("M_priomatchsortmusint"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Empty characteristics are allowed; non-empty ones must pass Verify, and the returned
        ' message names the problem.
        If idCharacter <> "" Then
            errMsg = Define.g_PartTypeProcess.Verify(idCharacter)
            If errMsg <> "" Then
                MsgBox("【" & ResourceComm.GetResourceInfo("M_daihaofeature") & "】" & errMsg, MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        If remarkCharacter <> "" Then
            errMsg = Define.g_PartTypeProcess.Verify(remarkCharacter)
            If errMsg <> "" Then
                MsgBox("【" & ResourceComm.GetResourceInfo("M_backupfeature") & "】" & errMsg, MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Dim isDefault As Boolean = CheckBoxIsDefault.Checked
        Dim clearedType As String = ""
        ' Only one type can be default. If another type holds the flag, the user must confirm, and
        ' that type's flag is cleared at once. clearedType remembers it so the failures below can
        ' set it back.
        If isDefault = True Then
            Dim sType As String
            sType = Define.g_PartTypeProcess.GetAutoPartType(False)
            If sType <> partTypeName And sType <> "" Then
                If MsgBox(ResourceComm.GetResourceInfoReplace("M_alexisdefaparttype") & "【" & sType & "】," & ResourceComm.GetResourceInfoReplace("M_defasetiscurrparttype") & "？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
                    Exit Sub
                Else
                    Define.g_PartTypeProcess.UpdateDefaultTag(sType, 0)
                    clearedType = sType
                End If
            End If
        End If

        ' Compared as text, so "06" against "6" still counts as a change.
        If newOrder <> oldOrder Then
            errMsg = Define.g_PartTypeProcess.ChangeOrder(oldOrder, newOrder)
            If errMsg <> "" Then
                If clearedType <> "" Then Define.g_PartTypeProcess.UpdateDefaultTag(clearedType, 1)
                MsgBox(errMsg, MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        If Operate = OpType.isModify Then
            errMsg = Define.g_PartTypeProcess.Update(partTypeName, idCharacter, remarkCharacter, IIf(isDefault, 1, 0), newOrder)
        ElseIf Operate = OpType.isAdd Then
            ' A new type is created under superPart, which the new-class menu set; empty means top
            ' level.
            errMsg = Define.g_PartTypeProcess.Create(partTypeName, idCharacter, remarkCharacter, newOrder, IIf(isDefault, 1, 0), Me.superPart)
        End If

        If errMsg <> "" Then
            If clearedType <> "" Then Define.g_PartTypeProcess.UpdateDefaultTag(clearedType, 1)
            MsgBox(errMsg, MsgBoxStyle.Information)
            Exit Sub
        End If

        If Operate = OpType.isModify Then
            Call BrlCommFunc.SaveToLog(partTypeName, "", "零件设置", Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser, "修改零件分类", True, "")
            MsgBox(ResourceComm.GetResourceInfoReplace("M_partclaupdsucc"), MsgBoxStyle.Information)
        ElseIf Operate = OpType.isAdd Then
            Call BrlCommFunc.SaveToLog(partTypeName, "", "零件设置", Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser, "增加零件分类", True, "")
            ' After adding, the new class gets its system attributes and a tree node, under the
            ' root or under the node keyed by its parent.
            Call ConfigCommFunc.CreatePartClassSystemAttribute(partTypeName)
            Dim node As TreeNode
            If Me.superPart = "" Then
                node = tvModel.Nodes(0).Nodes.Add("part__" & partTypeName, partTypeName, 2, 2)
            Else
                node = tvModel.Nodes.Find("part__" & Me.superPart, True)(0).Nodes.Add("part__" & partTypeName, partTypeName, 2, 2)
            End If
            MsgBox(ResourceComm.GetResourceInfoReplace("M_partclaaddsucc"), MsgBoxStyle.Information)
            tvModel.SelectedNode = node
            ' The attribute page is added by hand here, so TvDoubleClick keeps the current
            ' tabs.
            TabControl.TabPages.Add(TabPageChildClassAttr)
            ' Opening the new node switches Operate to isModify and loads its data, so a second
            ' click on OK updates rather than adds.
            TvDoubleClick(node)
        End If

        ' Reloads the global part types so the other views see the change.
        Call Define.InitPartType()
    End Sub


    ''' <summary>
    ''' Parent type of the class being added, set by the new-class menu; empty means the class goes
    ''' directly under the root.
    ''' </summary>
    Private superPart As String
    ''' <summary>
    ''' Starts adding a class under the selected node. A non-root parent may not have part data, may
    ''' not be bound to folders, and may not have an ID characteristic, a remark characteristic or
    ''' the default flag. Any of these stops the add with a message.
    ''' </summary>
    Private Sub ToolStripMenuItemNewPartClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNewPartClass.Click
        If tvModel.SelectedNode.Name = "part" Then
            superPart = ""
        Else
            superPart = tvModel.SelectedNode.Text
            If ConfigCommFunc.CheckPartExist(superPart) = True Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_sysexistpart"), MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim docDocty As New FolderDocType
            Dim folderNames As Collection
            Dim folders As String = ""
            folderNames = docDocty.GetFolderId(superPart, "PartMaster")
            If folderNames.Count > 0 Then
                For k As Integer = 1 To folderNames.Count
                    ' Lists each bound folder in brackets on its own line.
                    folders = folders & "【" & folderNames.Item(k) & "】" & ControlChars.Lf & ControlChars.Cr
                Next
                MsgBox(ResourceComm.GetResourceInfoReplace("M_currpartbind") & vbLf & vbCr & folders, MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim colPartType(,) As String = Define.g_PartTypeProcess.ColPartType

            For i As Integer = 0 To UBound(colPartType, 2)
                If colPartType(1, i) = superPart Then
                    If colPartType(2, i) <> "" Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_currpartexistdh"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    If colPartType(4, i) <> "" Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_currpartexistnf"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    If colPartType(5, i) = "1" Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_sysexistpart"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    Exit For
                End If
            Next
        End If

        classType = "part"
        Operate = OpType.isAdd
        ' Only the settings page is shown while adding; the attribute page comes back once OK adds
        ' the node.
        TabControl.TabPages.Clear()
        TabControl.TabPages.Insert(0, TabPagePartChildClass)
        TabControl.SelectedTab = TabPagePartChildClass
        ' An empty type name with Operate at isAdd gives blank fields and the next free order.
        Call InitPartTypeData("")
    End Sub

    Private Sub ToolStripMenuItemDelPartClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelPartClass.Click
        Dim node As TreeNode = tvModel.SelectedNode
        ' A class with existing data cannot be deleted.
        If PartCommFunc.IsHasPartClassData(node.Text) = True Then
            MsgBox(ResourceComm.GetResourceInfo("M_sysAexistcladata"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox(ResourceComm.GetResourceInfoReplace("M_confdelpartcla") & " [ " & node.Text & " ] " & ResourceComm.GetResourceInfo("M_ma") & "？", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Dim sMsg As String = ConfigCommFunc.DeletePartChildClass(node.Text)

            If sMsg = "" Then
                '写日志文件
                Call BrlCommFunc.SaveToLog(node.Text, "", "零件设置", Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser, "删除零件分类", True, "")

                ' The node above is opened while the deleted node is still in the tree. The root
                ' cannot be deleted, so there is always a node above.
                TvDoubleClick(node.PrevVisibleNode)
                node.Remove()
                Define.InitPartType()
            Else
                MsgBox(sMsg, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the subclass's attribute choice in one global transaction; any exception rolls back
    ''' all three calls. Each name is quoted with single quotes doubled, for example code and o'ring
    ''' give "('code','o''ring')".
    ''' </summary>
    Private Sub ButtonSelectAttr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSelectAttr.Click
        Dim onlyProps As String = "("  '敏感属性
        Dim sProp As String = "("    '格式："（"
        Dim selectedProps As String = "(" '选择属性所包含的属性
        Dim isOnly As Boolean

        Dim item As ListViewItem

        AccessDatabase.StartGlobalTransaction()

        Try
            For Each item In Me.CustomListViewChildClassAttr.Items
                ' Blue rows are fixed attributes and are left out of both the delete list and the
                ' insert list.
                If item.ForeColor <> Color.Blue Then
                    sProp = sProp & "'" & Replace(item.Text, "'", "''") & "',"
                    If item.SubItems(2).Text = "√" Then
                        selectedProps = selectedProps & "'" & Replace(item.Text, "'", "''") & "',"
                    End If
                End If
                ' Sensitive marks are collected from every row, blue ones included.
                If item.SubItems(3).Text = "√" Then
                    isOnly = True
                    onlyProps = onlyProps & "'" & Replace(item.Text, "'", "''") & "',"
                End If
            Next

            ' The trailing comma is replaced by ")"; an empty list becomes "('')" so the value
            ' stays a list that matches no name.
            If sProp.Length > 1 Then
                sProp = Microsoft.VisualBasic.Left(sProp, sProp.Length - 1) + ")"
            Else
                sProp = "('')"
            End If

            ' Order matters: every editable name is passed to the delete call first, the checked
            ' names are inserted next, and the sensitive flags are set last on what was inserted.
            Call ConfigCommFunc.DeleteClassAttr(Me.classId, sProp)
            If selectedProps.Length > 1 Then
                selectedProps = Microsoft.VisualBasic.Left(selectedProps, selectedProps.Length - 1) + ")"
            Else
                selectedProps = "('')"
            End If

            Call ConfigCommFunc.InsertPartChildClassAttr(Me.classId, selectedProps)

            If isOnly = True Then
                onlyProps = Microsoft.VisualBasic.Left(onlyProps, onlyProps.Length - 1) + ")"
            Else
                onlyProps = "('')"
            End If

            Call ConfigCommFunc.UpdatePartChildClassOnlyAttr(Me.classId, onlyProps)

            AccessDatabase.CommitGlobalTransaction()

            MsgBox(ResourceComm.GetResourceInfo("M_applisucc"), MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox(ex.Message)
            AccessDatabase.RollbackGlobalTransaction()
        End Try

    End Sub


    ''' <summary>
    ''' Toggles the check cell under the mouse, found by the cell names FillClassAttr gave it. The
    ''' rules keep every sensitive attribute selected, and keep at least one sensitive attribute
    ''' once any is set.
    ''' </summary>
    Private Sub CustomListViewChildClassAttr_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CustomListViewChildClassAttr.MouseDoubleClick
        Dim lvItem As ListViewItem
        Dim subItem As ListViewItem.ListViewSubItem
        lvItem = Me.CustomListViewChildClassAttr.FocusedItem

        If (lvItem Is Nothing) Then
            Exit Sub
        End If
        subItem = lvItem.GetSubItemAt(e.X, e.Y)
        If (subItem Is Nothing) Then
            Exit Sub
        End If
        Select Case subItem.Name
            Case "subSelectedProp"
                '系统属性不能改变选择属性
                If lvItem.ForeColor = Color.Blue Then
                    MsgBox(ResourceComm.GetResourceInfo("M_syspronocho"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Unchecking a selected attribute is refused while it is still marked sensitive.
                If subItem.Text = "□" Then
                    subItem.Text = "√"
                Else
                    If lvItem.SubItems(3).Text = "√" Then
                        MsgBox("已经作为敏感属性使用，不能去掉。", MsgBoxStyle.Information)

                        Exit Sub
                    End If
                    subItem.Text = "□"
                End If
            Case "subOnlyProp"
                '系统属性不能作为敏感属性
                Select Case lvItem.Name
                    ' Listed system fields cannot be sensitive; the identifier and name are not in
                    ' the list.
                    Case "version", "status", "type", "creater", "createtime", "effecttime"
                        MsgBox("系统属性(除了ThitObjectId和name)不能作为敏感属性使用。", MsgBoxStyle.Information)
                        Exit Sub
                End Select

                '一定选择属性
                If lvItem.SubItems(2).Text = "□" Then
                    MsgBox("没有被选择的属性不能作为敏感属性使用。", MsgBoxStyle.Information)
                    Exit Sub
                End If

                If subItem.Text = "□" Then
                    subItem.Text = "√"
                Else
                    '至少保留一个敏感属性
                    Dim item As ListViewItem
                    ' Unchecking is allowed only if another row is still sensitive; otherwise the
                    ' mark stays and a message explains why.
                    Dim haveOnly As Boolean = False
                    For Each item In Me.CustomListViewChildClassAttr.Items
                        If item.SubItems(3).Text = "√" And item.Name <> lvItem.Name Then
                            haveOnly = True
                            Exit For
                        End If
                    Next

                    If haveOnly Then
                        subItem.Text = "□"
                    Else
                        MsgBox("请至少保留一个敏感属性。建议如果只有一个敏感属性请使用零件代号(EvvovoObjectId)作为敏感属性。", MsgBoxStyle.Information)

                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Stores the field names chosen for the first and second characteristic in the
    ''' "PartTypeCharacter" dictionary, replacing the old rules.
    ''' </summary>
    Private Sub ButtonSubClassCharacterApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSubClassCharacterApply.Click
        Dim sText As String
        Dim i As Integer

        sText = ComboBoxFirstCharacter.Text
        ' Takes the text between "(" and the last character. For "Code(PartCode)", "(" is at 5 and
        ' the length is 14, so Mid from 6 for 8 characters gives "PartCode". Max keeps the length
        ' from going negative on short text.
        i = Microsoft.VisualBasic.InStr(sText, "(")
        sText = Microsoft.VisualBasic.Mid(sText, i + 1, Math.Max(0, Microsoft.VisualBasic.Len(sText) - i - 1))

        Dim sSubText As String
        sSubText = ComboBoxSecondCharacter.Text
        i = Microsoft.VisualBasic.InStr(sSubText, "(")
        sSubText = Microsoft.VisualBasic.Mid(sSubText, i + 1, Math.Max(0, Microsoft.VisualBasic.Len(sSubText) - i - 1))

        Dim pdmDictionary As Evvovo.FenmeNo.DEL.Dictionary.DELDictionary = New Evvovo.FenmeNo.DEL.Dictionary.DELDictionary("PartTypeCharacter")
        ' All old rules are deleted before the two new ones are added; FillClassAttr and
        ' InitPartTypeData read these rules back by name.
        pdmDictionary.DeletePdmDictionaryRule()
        pdmDictionary.AddPdmDictionaryRule("FirstCharacter", sText, "", "")
        pdmDictionary.AddPdmDictionaryRule("SecondCharacter", sSubText, "", "")

        MsgBox("应用成功。", MsgBoxStyle.Information)
    End Sub

#End Region

End Class

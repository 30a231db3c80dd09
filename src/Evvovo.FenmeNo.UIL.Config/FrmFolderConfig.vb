' Configures product folder classes. A tree with a root "ProductFolder" node and one child per
' folder type lists the classes. Double-clicking the root lists the root class's attributes, which
' can be viewed, added, modified or deleted through FrmClassAttributeEdit. Double-clicking a child
' shows two tabs: one picks which root attributes apply to that child, and one edits the child's
' id, name and remark. TvDoubleClick sets the shared state that the menu and button handlers read:
' classType, classId, props and Operate. The root must be loaded first, because the child
' attribute list view is filled only from the root's attributes; a child selection only updates
' its check marks.
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Security
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Public Class FrmFolderConfig
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Holds "ProductFolder" for the root, or the node name "ProductFolder__&lt;id&gt;" for a
    ''' child. It is passed to FrmClassAttributeEdit and DeleteAttr, and IsAllowEdit compares it
    ''' with "doc".
    ''' </summary>
    Public classType As String '电子文件分类
    ''' <summary>
    ''' TvDoubleClick gives this the same value as classType in both branches. It is the key that
    ''' ColProperties loads by and that the attribute selection is saved under.
    ''' </summary>
    Dim classId As String '节点ID
    Dim className As String
    ''' <summary>
    ''' Set to oUpdate when a child class is opened and to oAdd by the new-class menu.
    ''' ButtonOK_Click reads it to choose between saving a new folder type and updating one.
    ''' </summary>
    Private Operate As PDMGlobal.OpType
    ''' <summary>
    ''' The members take the values 0 to 3 in declaration order. They are passed where a
    ''' PDMGlobal.OpType is expected, so they convert by that integer value.
    ''' </summary>
    Private Enum AttrOper
        isAdd
        isModify
        isView
        isMove
    End Enum
    ''' <summary>
    ''' Properties of the class loaded last, replaced by FillClassAttr or
    ''' FillProductFolderChildClassAttr. IsAllowEdit and the attribute menu handlers look items up
    ''' in it by attribute name.
    ''' </summary>
    Dim props As ColProperties
    Private oldOrder As String
    '---设置listivew--
    Const ConstIsShow As Integer = 2

    ''' <summary>
    ''' Columns are created before the tree is filled, because filling the tree double-clicks the
    ''' root and adds attribute rows right away.
    ''' </summary>
    Private Sub FrmClassDefine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '语言设置
        InitListViewClassAttribute()
        FillTvFolderClass()
        InitText()
    End Sub

    ''' <summary>
    ''' Applies localized text to menus, tabs, labels and columns. It also renames the keys of
    ''' images 2 and 3 in ImageList1, so that list must hold at least four images.
    ''' </summary>
    Private Sub InitText()
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        ImageList1.Images.SetKeyName(2, ResourceComm.GetResourceInfo("l") + ".jpg")
        ImageList1.Images.SetKeyName(3, ResourceComm.GetResourceInfo("M_product") + ResourceComm.GetResourceInfo("C_userManger") + ".ico")
        OpenToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_lookover")
        AddToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_add")
        ModifyToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_update")
        DelToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemAttrOpen.Text = ResourceComm.GetResourceInfo("C_lookover")
        ToolStripMenuItemAttrAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemAttrModify.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemAttrDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemNewFolderClass.Text = ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("C_classify")
        ToolStripMenuItemDelFolderClass.Text = ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfo("C_classify")


        propName.Text = ResourceComm.GetResourceInfo("C_name")
        isSelect.Text = ResourceComm.GetResourceInfo("M_viewisnot")
        TabPageChildClassAttr.Text = ResourceComm.GetResourceInfo("C_classifiproset")
        ColumnHeader1.Text = ResourceComm.GetResourceInfo("C_id")
        ColumnHeader2.Text = ResourceComm.GetResourceInfo("C_name")
        ColumnHeader3.Text = ResourceComm.GetResourceInfo("C_choosepro")
        ' A carriage return and line feed are appended after the localized hint text.
        Label8.Text = ResourceComm.GetResourceInfo("C_despdouclichanpro") + Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ButtonSelectAttr.Text = ResourceComm.GetResourceInfo("C_application")
        TabPageClassAttr.Text = ResourceComm.GetResourceInfo("C_produmenupro")

        ' ChrW(12288) is the full-width ideographic space, placed before the tab caption.
        TabPageProductFolderChildClass.Text = Global.Microsoft.VisualBasic.ChrW(12288) & ResourceComm.GetResourceInfo("M_class")
        ButtonOK.Text = ResourceComm.GetResourceInfo("C_application")
        Label1.Text = ResourceComm.GetResourceInfo("C_logo") & ":"
        Label2.Text = ResourceComm.GetResourceInfo("C_name") & ":"
        Label3.Text = ResourceComm.GetResourceInfo("C_note") & ":"
        Text = ResourceComm.GetResourceInfo("T_produmenucpdef")

        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
        ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    ''' <summary>
    ''' Reloads props for classId and fills both list views from it. The first list gets eight
    ''' sub-values per attribute. The second gets name, alias and an unchecked "□" mark in sub-item
    ''' 2. Rows that IsAllowEdit rejects are drawn blue, and the double-click toggle later relies on
    ''' that color to refuse changes. Each second-list item's Name is set to the attribute name so
    ''' the delete handler can remove it with RemoveByKey.
    ''' </summary>
    Private Sub FillClassAttr()
        props = New ColProperties()
        props.ClsId = classId
        props.ClassprosInitialize()
        Dim allowEdit As Boolean
        CustomListViewClassAttribute.Items.Clear()
        CustomListViewChildClassAttr.Items.Clear()

        Dim lv As ListViewItem
        For Each propItem As ClassProperty In props
            allowEdit = IsAllowEdit(propItem.Name)
            lv = CustomListViewClassAttribute.Items.Add(propItem.Name)
            If allowEdit = False Then
                lv.ForeColor = Color.Blue
            End If


            lv.SubItems.Add(propItem.PdmAlias)
            lv.SubItems.Add(propItem.DataType)
            ' Length and DispIndex are passed to SubItems.Add as-is and turned into text by
            ' late-bound conversion.
            lv.SubItems.Add(propItem.Length)
            lv.SubItems.Add(ConfigCommFunc.GetAttributeControl(propItem.Attrib))
            lv.SubItems.Add(IIf(propItem.IsAllowNull = True, ResourceComm.GetResourceInfo("M_yes"), ResourceComm.GetResourceInfo("M_no")))
            lv.SubItems.Add(propItem.DefaultValue)
            lv.SubItems.Add(propItem.DispIndex)

            lv = CustomListViewChildClassAttr.Items.Add(propItem.Name)
            lv.Name = propItem.Name
            If allowEdit = False Then
                lv.ForeColor = Color.Blue
            End If

            lv.SubItems.Add(propItem.PdmAlias)
            lv.SubItems.Add("□")
        Next

    End Sub

    ''' <summary>
    ''' Scans props for the largest DispIndex and returns 0 when props is empty. With indexes 3, 7
    ''' and 5 it returns 7, so a new attribute is offered 8.
    ''' </summary>
    Private Function GetMaxDispindex() As Integer
        Dim index As Integer = 0
        For Each propItem As ClassProperty In props
            If propItem.DispIndex > index Then
                index = propItem.DispIndex
            End If
        Next
        Return index
    End Function


    ''' <summary>
    ''' The eight columns match, in order, the sub-values FillClassAttr adds for each attribute.
    ''' </summary>
    Private Sub InitListViewClassAttribute()
        With CustomListViewClassAttribute
            .Columns.Add(ResourceComm.GetResourceInfo("C_proLogo")).Width = 100
            .Columns.Add(ResourceComm.GetResourceInfo("C_proname")).Width = 100

            .Columns.Add(ResourceComm.GetResourceInfo("C_datatype")).Width = 70
            .Columns.Add(ResourceComm.GetResourceInfo("C_Length")).Width = 50
            .Columns.Add(ResourceComm.GetResourceInfo("M_viewcontrl")).Width = 80
            .Columns.Add(ResourceComm.GetResourceInfo("M_emptyno")).Width = 100
            .Columns.Add(ResourceComm.GetResourceInfo("M_optionalvalue")).Width = 100
            .Columns.Add(ResourceComm.GetResourceInfo("M_viewSort")).Width = 80
        End With
    End Sub

    Private Sub tvModel_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvModel.NodeMouseDoubleClick
        TvDoubleClick(e.Node)
    End Sub

    ''' <summary>
    ''' Handles two kinds of node. The root shows only the class attribute tab and reloads both
    ''' lists. A child, matched by Like with a literal "__", shows the selection tab first and the
    ''' class tab second. For "ProductFolder__12", IndexOf("__") is 13, plus 3 gives the 1-based Mid
    ''' position 16, which yields "12". Nodes with any other name change nothing.
    ''' </summary>
    Private Sub TvDoubleClick(ByVal treeNode As TreeNode)
        tvModel.SelectedNode = treeNode
        If treeNode.Name = "ProductFolder" Then
            classType = "ProductFolder"
            classId = "ProductFolder"
            TabControl.TabPages.Clear()
            TabControl.TabPages.Insert(0, TabPageClassAttr)
            TabControl.SelectedIndex = 0
            '对电子文件子视图的属性进行赋值
            FillClassAttr()
            treeNode.Expand()
        ElseIf treeNode.Name Like "ProductFolder__*" Then
            '产品目录分类属性设置 2009-02-25
            classType = treeNode.Name
            classId = treeNode.Name
            className = treeNode.Text
            Operate = PDMGlobal.OpType.oUpdate
            TabControl.TabPages.Clear()
            TabControl.TabPages.Insert(0, TabPageProductFolderChildClass)
            TabControl.TabPages.Insert(0, TabPageChildClassAttr)
            TabControl.SelectedIndex = 0
            '对电子文件子视图的属性进行赋值
            InitFolderTypeData(Mid(treeNode.Name, treeNode.Name.IndexOf("__") + 3))
            ' Only updates the check marks of rows that the root load already placed in the second
            ' list.
            FillProductFolderChildClassAttr()
        End If
    End Sub

    ''' <summary>
    ''' Loads the folder type's name and remark by id into the class tab. The name box is disabled,
    ''' so only the remark can be changed in update mode.
    ''' </summary>
    Private Sub InitFolderTypeData(ByVal id As String)
        Dim ft As FolderType = New FolderType
        Dim coll As Collection = ft.GetFolderInfo(id)
        TextBoxTypeId.Text = id
        TextBoxTypeName.Text = coll("name")
        TextBoxTypeRemark.Text = coll("remark")
        TextBoxTypeName.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the tree. GetFolderType(1) returns a collection of collections, each giving a
    ''' 1-based id at col(1) and a name at col(2). Each child is named "ProductFolder__" plus that
    ''' id, which TvDoubleClick and the delete handler parse back. The final double-click loads the
    ''' root attributes that child selection depends on.
    ''' </summary>
    Private Sub FillTvFolderClass()
        Dim ft As FolderType
        Dim nodeTop As TreeNode
        tvModel.Nodes.Clear()
        nodeTop = tvModel.Nodes.Add("ProductFolder", ResourceComm.GetResourceInfo("M_ProductClsss"), 3, 3)

        ft = New FolderType
        Dim coll As Collection
        '加载产品分类
        coll = ft.GetFolderType(1)
        Dim col As Collection
        For Each col In coll
            nodeTop.Nodes.Add("ProductFolder__" & col(1), col(2), 3, 3)
        Next
        nodeTop.Expand()
        TvDoubleClick(nodeTop)
    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Right-clicking selects the node under the pointer, because the delete handler reads
    ''' SelectedNode. The root offers only new class and a child offers only delete.
    ''' </summary>
    Private Sub tvModel_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvModel.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim tn As TreeNode
            Dim tnSel As String
            tn = tvModel.GetNodeAt(e.X, e.Y)
            If tn Is Nothing Then
                Exit Sub
            Else
                tnSel = tn.Name
                tvModel.SelectedNode = tn
            End If
            If tnSel = "ProductFolder" Then
                '右击电子文件树林子目录默认设置--
                ToolStripMenuItemDelFolderClass.Visible = False
                ToolStripMenuItemNewFolderClass.Visible = True
            Else
                ToolStripMenuItemDelFolderClass.Visible = True
                ToolStripMenuItemNewFolderClass.Visible = False
            End If
            ContextMenuStripPartClass.Show(tvModel, e.X, e.Y)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Enables the item commands only when the mouse is released over an attribute row, then
    ''' attaches the context menu to the list.
    ''' </summary>
    Private Sub CustomListViewClassAttribute_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CustomListViewClassAttribute.MouseUp
        Dim lv As ListViewItem
        lv = CustomListViewClassAttribute.GetItemAt(e.X, e.Y)
        If lv Is Nothing Then
            ToolStripMenuItemAttrModify.Enabled = False
            ToolStripMenuItemAttrDel.Enabled = False
            ToolStripMenuItemAttrOpen.Enabled = False
        Else
            ToolStripMenuItemAttrModify.Enabled = True
            ToolStripMenuItemAttrDel.Enabled = True
            ToolStripMenuItemAttrOpen.Enabled = True
        End If
        CustomListViewClassAttribute.ContextMenuStrip = ContextMenuAttributeEdit
    End Sub

    ''' <summary>
    ''' Passes the current class state to the edit dialog. An add is offered the current maximum
    ''' display index plus one, while other operations keep the attribute's own index. When the
    ''' dialog returns OK, FillClassAttr reloads props and both lists, which also resets every mark
    ''' in the selection list to "□".
    ''' </summary>
    Private Sub CreateFrmClassAttributeEditInstance(ByVal operation As PDMGlobal.OpType, _
        ByVal para As ClassProperty, ByVal isBaseAttr As Boolean)
        Dim frm As FrmClassAttributeEdit = New FrmClassAttributeEdit
        frm.Operate = operation
        frm.ClassAttr = para
        frm.ClassId = classId
        frm.ClassType = classType
        frm.IsBaseAttr = isBaseAttr

        If operation = AttrOper.isAdd Then
            frm.DisplayIndex = GetMaxDispindex() + 1
        Else
            frm.DisplayIndex = para.DispIndex
        End If

        If frm.ShowDialog() = DialogResult.OK Then
            If classId = "PartRevision" Then
                Define.InitPartProp()
            End If
            '对电子文件子视图的属性进行赋值
            FillClassAttr()
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the list also opens the focused row, and the row text is the attribute name
    ''' used as the key into props.
    ''' </summary>
    Private Sub ToolStripMenuItemAttrOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrOpen.Click, CustomListViewClassAttribute.DoubleClick
        Dim attrId As String
        attrId = CustomListViewClassAttribute.FocusedItem.Text
        CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.oView, props.Item(attrId), False)
    End Sub

    ''' <summary>
    ''' Protected attributes can still be edited after the user confirms a prompt; the dialog then
    ''' opens with isBaseAttr True.
    ''' </summary>
    Private Sub ToolStripMenuItemAttrModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrModify.Click
        Dim attrId As String
        attrId = CustomListViewClassAttribute.FocusedItem.Text
        If IsAllowEdit(attrId) Then
            CreateFrmClassAttributeEditInstance(AttrOper.isModify, props.Item(attrId), False)
        Else
            If MsgBox(ResourceComm.GetResourceInfo("M_baseproupsort"), MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                CreateFrmClassAttributeEditInstance(AttrOper.isModify, props.Item(attrId), True)
            End If
        End If


    End Sub

    Private Sub ToolStripMenuItemAttrAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrAdd.Click
        CreateFrmClassAttributeEditInstance(AttrOper.isAdd, Nothing, False)
    End Sub

    ''' <summary>
    ''' Only attributes that IsAllowEdit accepts can be deleted. DeleteAttr returns an empty string
    ''' on success or a message to show. On success the row is removed from both lists without
    ''' reloading props.
    ''' </summary>
    Private Sub ToolStripMenuItemAttrDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrDel.Click
        Dim attrId As String
        attrId = CustomListViewClassAttribute.FocusedItem.Text
        If IsAllowEdit(attrId) Then
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelpro") + " [ " + attrId + " ] " + ResourceComm.GetResourceInfo("M_ma") + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            Dim res As String = ""
            res = ConfigCommFunc.DeleteAttr(classType, classId, attrId, "")
            If res = "" Then
                CustomListViewClassAttribute.FocusedItem.Remove()
                CustomListViewChildClassAttr.Items.RemoveByKey(attrId)

            Else
                MsgBox(res)
            End If
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_basepronodel"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Attrib is a bit set. An attribute is locked when any of the IsAlways, IsSystem or
    ''' IsPartMaterial bits is set, or when it is "name" and classType is "doc".
    ''' </summary>
    Private Function IsAllowEdit(ByVal attrId As String) As Boolean
        Dim prop As ClassProperty
        prop = props.Item(attrId)
        If (prop.Attrib And PDMGlobal.GermanAttribute.IsAlways) = PDMGlobal.GermanAttribute.IsAlways Or _
        (prop.Attrib And PDMGlobal.GermanAttribute.IsSystem) = PDMGlobal.GermanAttribute.IsSystem Or _
        (prop.Attrib And PDMGlobal.GermanAttribute.IsPartMaterial) = PDMGlobal.GermanAttribute.IsPartMaterial Then
            Return False
        ElseIf classType = "doc" And attrId = "name" Then
            '电子文件属性名称为不可更改
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads the selected child's properties into props. A row gets "√" if its text matches any
    ''' property name and "□" otherwise. Only sub-item 2 changes, between BeginUpdate and EndUpdate,
    ''' so the list redraws once.
    ''' </summary>
    Private Sub FillProductFolderChildClassAttr()
        props = New ColProperties()
        props.ClsId = classId
        props.ClassprosInitialize()

        Dim isSelected As Boolean
        CustomListViewChildClassAttr.BeginUpdate()
        For Each item As ListViewItem In CustomListViewChildClassAttr.Items
            isSelected = False
            For Each propItem As ClassProperty In props
                If propItem.Name = item.Text Then
                    item.SubItems(2).Text = "√"
                    isSelected = True
                End If
            Next
            If isSelected = False Then
                item.SubItems(2).Text = "□"
            End If
        Next
        CustomListViewChildClassAttr.EndUpdate()
    End Sub

    ''' <summary>
    ''' Toggles the mark of the focused row between "□" and "√". Blue rows, set in FillClassAttr for
    ''' protected attributes, are refused with a message.
    ''' </summary>
    Private Sub ListViewPartAllProp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomListViewChildClassAttr.DoubleClick
        Dim lv As ListViewItem
        lv = CustomListViewChildClassAttr.FocusedItem
        If Not lv Is Nothing Then
            If lv.ForeColor = Color.Blue Then
                MsgBox(ResourceComm.GetResourceInfo("M_syspronocho"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If lv.SubItems(2).Text = "□" Then
                lv.SubItems(2).Text = "√"
            Else
                lv.SubItems(2).Text = "□"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to add mode with only the class tab shown. The proposed id is the highest existing
    ''' folder type id plus one, for example 5 becomes 6, and the name box is enabled for input.
    ''' </summary>
    Private Sub ToolStripMenuItemNewFolderClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNewFolderClass.Click
        Operate = PDMGlobal.OpType.oAdd
        TabControl.TabPages.Clear()
        TabControl.TabPages.Insert(0, TabPageProductFolderChildClass)
        TabControl.SelectedTab = TabPageProductFolderChildClass
        Dim ft As FolderType = New FolderType
        Dim id As Integer
        id = ft.GetFolderMaxId(1)
        id = id + 1
        TextBoxTypeId.Text = id
        TextBoxTypeName.Text = ""
        TextBoxTypeName.Enabled = True
        TextBoxTypeRemark.Text = ""
    End Sub

    Private Sub ToolStripMenuItemDelFolderClass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelFolderClass.Click
        Dim tn As TreeNode
        Dim id As Integer
        tn = tvModel.SelectedNode
        ' The id is parsed from the node name as in TvDoubleClick and converted implicitly to
        ' Integer.
        id = Mid(tn.Name, tn.Name.IndexOf("__") + 3)
        Dim pf As PDMFolder
        pf = New PDMFolder
        ' A folder type still in use is not deleted. Otherwise it is deleted, logged and removed
        ' from the tree.
        If pf.FolderTypeIsExist(id) Then
            MsgBox(ResourceComm.GetResourceInfo("M_sysAexistcladata"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim ft As FolderType = New FolderType
        ft.DeleteFolderType(id)
        BrlCommFunc.SaveToLog(id, "", "产品设置", Define.g_PdmSystem.CurUser, "删除产品分类", True, "")
        tn.Remove()
    End Sub

    ''' <summary>
    ''' Replaces the child's attribute set in one global transaction: every existing link for
    ''' classId is deleted, then the checked names are inserted. Names are quoted with doubled
    ''' single quotes, so "a" and "O'b" build "('a','O''b')". With nothing checked the string stays
    ''' "(" of length 1, the insert is skipped and the class keeps no attributes.
    ''' </summary>
    Private Sub ButtonSelectAttr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectAttr.Click
        AccessDatabase.StartGlobalTransaction()
        Dim attrStrings As String = "("
        Try
            ConfigCommFunc.DeleteClassAttr(classId)
            For Each lv As ListViewItem In CustomListViewChildClassAttr.Items
                If lv.SubItems(2).Text = "√" Then
                    attrStrings = attrStrings + "'" + lv.Text.Replace("'", "''") + "',"
                End If
            Next
            If attrStrings.Length > 1 Then
                ' Drops the trailing comma and closes the parenthesis.
                attrStrings = Microsoft.VisualBasic.Left(attrStrings, attrStrings.Length - 1) + ")"
                ConfigCommFunc.InsertProductFolderClassAttr(classId, attrStrings)
            End If

            AccessDatabase.CommitGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_setclaprosucc"), MsgBoxStyle.Information)
        Catch ex As Exception
            ' The rollback runs before the modal message box is shown.
            AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_setclaprosuccRes") + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In add mode a name already used by a type 1 folder is rejected before saving. After an add,
    ''' the new node is opened through TvDoubleClick, which sets Operate to oUpdate, so a second
    ''' click updates the type instead of adding it again.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim ft As FolderType = New FolderType
        If Operate = PDMGlobal.OpType.oAdd Then
            If ft.FolderTypeNameIsExist(TextBoxTypeName.Text, 1) Then
                MsgBox(ResourceComm.GetResourceInfo("M_ProductMainTypeNameHadExistInputOtherNameThenSaved"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Try
            If Operate = PDMGlobal.OpType.oAdd Then
                ft.SaveFolderType(TextBoxTypeId.Text, TextBoxTypeName.Text, 1, TextBoxTypeRemark.Text)
                BrlCommFunc.SaveToLog(TextBoxTypeId.Text, "", "产品设置", Define.g_PdmSystem.CurUser, "增加产品分类", True, "")
                Dim tn As TreeNode
                tn = tvModel.Nodes("ProductFolder").Nodes.Add("ProductFolder__" + TextBoxTypeId.Text, TextBoxTypeName.Text, 3, 3)
                TvDoubleClick(tn)
            Else
                ' The name box is disabled in update mode, so the name passed here is the one
                ' loaded by InitFolderTypeData.
                ft.UpdateFolderType(TextBoxTypeId.Text, TextBoxTypeName.Text, TextBoxTypeRemark.Text)
                BrlCommFunc.SaveToLog(TextBoxTypeId.Text, "", "产品设置", Define.g_PdmSystem.CurUser, "修改产品分类", True, "")
            End If
            MsgBox(ResourceComm.GetResourceInfo("M_savesucc"), MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_savefail") + ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

End Class

' Code for a form that edits class definitions. It shows a tree of document types, a list of class
' entries and a list of the current class's attributes, each with its own context menu. The typed
' constructor sets classType and Operate, then runs the Init routines that fill the controls. Type
' deletion and the attribute add, modify, view and delete actions share the classId and props
' state. Each action ends by refreshing the tree or the attribute list. The list menu and the tree
' menu share the strip cms, so each handler hides every item before showing the ones that apply.
Imports Evvovo.FenmeNo.BRL.Config.ConfigCommFunc
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm


#Region "变量和实体定义"
    ''' <summary>
    ''' Modes for attribute operations; the field oper starts in view mode.
    ''' </summary>
    Private Enum AttrOper
        isAdd = 0
        isModify = 1
        isView = 2
        isMove = 3
    End Enum

#End Region



#Region "部件属性的操作"
    Private oper As AttrOper = AttrOper.isView
    Private catchFile As String = ""

    ''' <summary>
    ''' Only designer initialization runs here; none of the data loading done by the typed
    ''' constructor happens.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub


    ''' <summary>
    ''' classType and Operate are assigned before the Init calls, so they already hold the requested
    ''' class kind and mode when those routines run.
    ''' </summary>
    Public Sub New(ByVal classType As String, ByVal operate As OpType)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.classType = classType
        Me.Operate = operate

        Me.CboCounter.BindDataTable()
        InitControls()
        InitTvModel()
        InitListViewClassAttribute()
        LvInfoVisible()
        InitText()

    End Sub

#End Region


    ''' <summary>
    ''' Deletes the document type selected in the tree. Only nodes whose Name starts with "doc__"
    ''' are acted on, so the root "doc" node and any other node fall through silently.
    ''' </summary>
    Private Sub ToolStripButtonDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonDel.Click
        If tvModel.SelectedNode Is Nothing Then
            MsgBox(GetResourceInfo("M_seleDelType"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim strDocName, strText As String

        Dim name As String = tvModel.SelectedNode.Name
        strText = tvModel.SelectedNode.Text
        If Strings.Left(name, 5) = "doc__" Then
            ' Strips the five-character prefix, e.g. "doc__A01" has length 8, so Right(name, 3)
            ' gives "A01".
            strDocName = Strings.Right(name, Len(name) - 5)
            ' A type with child types in the tree cannot be removed; the children must be deleted
            ' first.
            If tvModel.SelectedNode.Nodes.Count > 0 Then
                MsgBox(GetResourceInfo("M_tutypedelsubtu"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' A type still used by existing documents is refused before the user is even asked to
            ' confirm.
            If CheckDocExist(strDocName) Then
                MsgBox(GetResourceInfo("M_hastunotdel"), MsgBoxStyle.Information)
                Exit Sub
            End If

            If MsgBox(GetResourceInfo("M_confdeltucla") & " 【" & strText & "】" & GetResourceInfo("M_ma") & "？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' DeleteDocType returns an empty string on success and otherwise returns a
                ' message, which is shown to the user unchanged.
                Dim ret As String = DeleteDocType(strDocName, strText)
                If ret = "" Then
                    ' Only a successful deletion is written to the log, under the current user.
                    SaveToLog(strDocName, strText, "图档设置", g_PdmSystem.CurUser, "删除图档类型", True, "")

                    ' After the node is removed its parent is selected and refreshed (a tree may
                    ' leave nothing selected after a removal).
                    Dim parentNode As TreeNode = tvModel.SelectedNode.Parent
                    tvModel.SelectedNode.Remove()
                    tvModel.SelectedNode = parentNode
                    ' The double-click handler is called with synthetic left-button, two-click
                    ' arguments so the parent node's view is reloaded as if the user had opened
                    ' it.
                    tvModel_NodeMouseDoubleClick(sender, New TreeNodeMouseClickEventArgs(tvModel.SelectedNode, MouseButtons.Left, 2, 0, 0))
                Else
                    MsgBox(ret, MsgBoxStyle.Information)
                End If
            End If

        End If

    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a right click acts here. It first moves the selection to the node under the cursor, so
    ''' the menu commands work on that node rather than on the previous selection.
    ''' </summary>
    Private Sub tvModel_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvModel.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim node As TreeNode = Me.tvModel.GetNodeAt(e.X, e.Y)
            If node Is Nothing Then Exit Sub
            Me.tvModel.SelectedNode = node

            Dim name As String = Me.tvModel.SelectedNode.Name

            ' The context menu exists only for document classes. For any other classType a right
            ' click does nothing beyond changing the selection.
            If Me.classType = "doc" Then
                Dim i As Integer
                For i = 0 To cms.Items.Count - 1
                    cms.Items(i).Visible = False
                Next

                ' The root node offers New Type, plus the form page and attribute group entries
                ' when forms are enabled. A type node offers New Type and Delete.
                If name = "doc" Then
                    Me.TsmiNewDocType.Visible = True
                    If g_FunctionConfig.HasForm Then
                        Me.ToolStripSeparator4.Visible = True
                        Me.TsmiFormAttrGroup.Visible = True
                        Me.TsmiFormPage.Visible = True
                    End If

                ElseIf name Like "doc__*" Then
                    Me.TsmiNewDocType.Visible = True
                    Me.TsmiDelete.Visible = True
                End If

                cms.Show(tvModel, e.X, e.Y)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Reuses the toolbar handler so the menu and the button behave the same.
    ''' </summary>
    Private Sub TsmiNewDocType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiNewDocType.Click
        ToolStripButtonNewDoc_Click(sender, e)
    End Sub

    Private Sub TsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiDelete.Click
        ToolStripButtonDel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Opens a modeless window; this form keeps no reference to it.
    ''' </summary>
    Private Sub TsmiFormPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiFormPage.Click
        Dim f As New FrmPropertyPage
        f.Show()
    End Sub

    Private Sub TsmiFormAttrGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiFormAttrGroup.Click
        Dim f As New FrmPropertyTeam
        f.Show()
    End Sub

    ''' <summary>
    ''' Opens the focused list entry for editing. Column 0 holds the class id and column 1 its name.
    ''' The mode is switched to modify before the tabs and fields are rebuilt, then the matching
    ''' "doc__" tree node is selected.
    ''' </summary>
    Private Sub TsmiOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiOpen.Click
        If Me.classType = "doc" Then
            Me.classId = Me.lvInfo.FocusedItem.Text.Trim()
            Me.className = Me.lvInfo.FocusedItem.SubItems(1).Text.Trim()
            Me.Operate = OpType.isModify
            TabControlVisible()
            EmptyControls()
            FillClassInfo() '填充图档属性
            tvModel.SelectedNode = tvModel.Nodes.Find("doc__" & classId, True)(0)
        End If

    End Sub

    Private Sub lvInfo_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvInfo.MouseDoubleClick
        TsmiOpen_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Edit, delete and open are enabled only when the mouse is released over an item. Add stays
    ''' available either way, and the menu is attached on every mouse-up.
    ''' </summary>
    Private Sub CustomListViewClassAttribute_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CustomListViewClassAttribute.MouseUp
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
        Me.CustomListViewClassAttribute.ContextMenuStrip = Me.ContextMenuAttributeEdit
    End Sub

    ''' <summary>
    ''' Opens the attribute editor as a modal dialog and configures it from this form's classId and
    ''' classType. The list is refreshed only when the dialog returns OK, and PartRevision also
    ''' reloads its part properties first.
    ''' </summary>
    Private Sub CreateFrmClassAttributeEditInstance(ByVal attrOperate As PDMGlobal.OpType, ByVal para As DEL.ClassProp.ClassProperty, ByVal isBaseAttr As Boolean, ByVal isLastOnlyAttr As Boolean)
        Dim classAttributeEdit As New FrmClassAttributeEdit
        classAttributeEdit.Operate = attrOperate
        classAttributeEdit.ClassAttr = para
        classAttributeEdit.ClassId = classId
        classAttributeEdit.ClassType = classType
        classAttributeEdit.IsBaseAttr = isBaseAttr
        classAttributeEdit.IsLastOnlyAttr = isLastOnlyAttr
        If attrOperate = PDMGlobal.OpType.isAdd Then
            '添加属性时默认排序号为排序号最大值加1
            classAttributeEdit.DisplayIndex = GetMaxDispindex() + 1
        Else
            ' An existing attribute keeps its own display index. A new one gets the current
            ' maximum plus one, e.g. 7 becomes 8.
            classAttributeEdit.DisplayIndex = para.DispIndex
        End If

        If classAttributeEdit.ShowDialog() = DialogResult.OK Then
            '刷新属性
            If classId = "PartRevision" Then InitPartProp()
            FillClassAttr()
        End If
    End Sub

    Private Sub ToolStripMenuItemAttrOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrOpen.Click
        Dim attrId As String = Me.CustomListViewClassAttribute.FocusedItem.Text
        ' View mode, never treated as base or last-unique.
        CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.isView, Me.props.Item(attrId), False, False)
    End Sub

    ''' <summary>
    ''' Works out whether the edited attribute is the only unique one. For document classes it looks
    ''' for another row whose IsOnly column reads "是".
    ''' </summary>
    Private Sub ToolStripMenuItemAttrModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrModify.Click
        Dim isLastOnlyAttr As Boolean = False
        Dim otherOnlyCount As Integer = 0
        Dim attrId As String = Me.CustomListViewClassAttribute.FocusedItem.Text
        If Me.classType = "doc" Then
            '如果不编号的唯一属性的数量大于0说明现在的文档其它属性作为序号则此属性不能作为序号
            For Each item As ListViewItem In Me.CustomListViewClassAttribute.Items
                If item.SubItems("IsOnly").Text = "是" And item.Text <> attrId Then
                    otherOnlyCount += 1
                    ' The first match is enough, so the count never exceeds 1. With A and B both
                    ' unique, editing A finds B and isLastOnlyAttr is False. With only A unique,
                    ' it is True.
                    Exit For
                End If
            Next
        End If
        ' For non-document classes the loop never runs, so isLastOnlyAttr is always True there.
        If otherOnlyCount > 0 Then
            isLastOnlyAttr = False
        Else
            isLastOnlyAttr = True
        End If
        ' Attributes that IsAllowEdit rejects are still opened for modify, but the dialog is told
        ' they are base attributes.
        If IsAllowEdit(attrId) Then
            Me.CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.isModify, Me.props(attrId), False, isLastOnlyAttr)
        Else
            Me.CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.isModify, Me.props(attrId), True, isLastOnlyAttr)
        End If

    End Sub

    Private Sub ToolStripMenuItemAttrAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrAdd.Click
        ' No existing property is passed, because the dialog creates a new one.
        CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.isAdd, Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Deletes the focused attribute after confirmation. Base attributes, as judged by IsAllowEdit,
    ''' are refused with a message.
    ''' </summary>
    Private Sub ToolStripMenuItemAttrDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAttrDel.Click
        Dim attrId As String = Me.CustomListViewClassAttribute.FocusedItem.Text
        If IsAllowEdit(attrId) Then
            If MsgBox(GetResourceInfo("M_confdelpro") & " [ " & attrId & " ] " & GetResourceInfo("M_ma") & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            Dim ret As String = ""
            Dim doc As PdmDocFactory
            If Me.classType = "doc" Then
                '有其它地方用到此属性则不能删除
                If IsExistsDictionarySetting(attrId, Me.classId, "11") Then
                    MsgBox(GetResourceInfo("M_PropIsUsedInModel"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                If IsExistsDictionarySetting(attrId, Me.classId, "1") Then
                    MsgBox(GetResourceInfo("M_PropIsUsedInCatch"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' A document attribute is read as a PdmDocFactory to supply its grid name. Other
                ' class types pass an empty grid name.
                doc = CType(CObj(props(attrId)), PdmDocFactory)
                ret = DeleteAttr(classType, classId, attrId, doc.GridName)
            Else
                ret = DeleteAttr(classType, classId, attrId, "")
            End If

            ' The list row is removed only after DeleteAttr reports success with an empty string.
            If ret = "" Then
                Me.CustomListViewClassAttribute.FocusedItem.Remove()
                If classId = "PartRevision" Then InitPartProp()
            Else
                MsgBox(ret)
            End If
        Else
            MsgBox(GetResourceInfo("M_basepronodel"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' An attribute counts as base, and cannot be edited or deleted, when any of the IsSystem,
    ''' IsAlways or IsPartMaterial bits is set in Attrib. For example, Attrib holding only IsAlways
    ''' returns False. For document classes the "name" attribute is also locked.
    ''' </summary>
    Private Function IsAllowEdit(ByVal attrId As String) As Boolean
        Dim para As DEL.ClassProp.ClassProperty = props(attrId)
        If (para.Attrib And GermanAttribute.IsSystem) = GermanAttribute.IsSystem Or (para.Attrib And GermanAttribute.IsAlways) = GermanAttribute.IsAlways Or (para.Attrib And GermanAttribute.IsPartMaterial) = GermanAttribute.IsPartMaterial Then
            '基本属性不可编辑
            Return False
        Else
            '图档名称不可编辑删除特殊处理
            If classType = "doc" And attrId = "name" Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Context menu for the class list. Every item of the shared cms is hidden first, so tree
    ''' entries do not appear, and Open is shown only when the mouse is over a row.
    ''' </summary>
    Private Sub lvInfo_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvInfo.MouseUp
        Dim i As Integer
        Dim item As ListViewItem = Me.lvInfo.GetItemAt(e.X, e.Y)
        For i = 0 To cms.Items.Count - 1
            cms.Items(i).Visible = False
        Next
        If Not item Is Nothing Then
            Me.TsmiOpen.Visible = True
        End If
        Me.lvInfo.ContextMenuStrip = Me.cms
    End Sub


End Class

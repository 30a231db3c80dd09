' Lets a user view and maintain the custom attributes of either the project or the task class,
' chosen by the public classType field before the form loads. On load it builds the list columns,
' adds one tree root for the class, copies classType into classId, then loads the class's
' properties into props and lists them, skipping a fixed set of names. The context menu opens an
' attribute edit dialog to add, view or modify, and reloads the list only when that dialog returns
' OK. Delete goes through ConfigCommFunc.DeleteAttr. IsAllowEdit, based on attribute flags,
' decides which rows are blue and which may be changed or deleted.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Security
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Microsoft.VisualBasic
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Associate
Imports Evvovo.FenmeNo.BRL.OfficeSign
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Policy
Public Class FrmProjectConfig

    ''' <summary>
    ''' Must be "prj" or "tsk" before the form loads; any other value leaves the tree empty and the
    ''' title unchanged, yet is still copied into classId.
    ''' </summary>
    Public classType As String

    ''' <summary>
    ''' Rebuilt by every FillClassAttr call and used by all menu handlers as the lookup by attribute
    ''' name; list rows only mirror it.
    ''' </summary>
    Private props As ColProperties
    Private classId As String

#Region "固定按钮事件"

    '退出
    Private Sub ToolStripButtonExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

#End Region

    Private Sub FillTvFolderClass()
        tvModel.Nodes.Clear()
        Dim tnParent As TreeNode
        Select Case classType
            Case "prj"
                tnParent = tvModel.Nodes.Add("prj", "项目", 27, 27)
                Me.Text = "项目自定义属性设置"
            Case "tsk"
                tnParent = tvModel.Nodes.Add("tsk", "任务", 26, 26)
                Me.Text = "任务自定义属性设置"
        End Select
        ' The class type string itself serves as the class id for loading properties and deleting
        ' attributes.
        classId = classType
    End Sub

    ''' <summary>
    ''' The column order here must match the SubItems order in FillClassAttr: name, alias, data
    ''' type, length, control, allow-null, default, display order.
    ''' </summary>
    Private Sub InitListViewProjectProp()
        With ListViewProjectProp
            .Columns.Add(ResourceComm.GetResourceInfo("C_proLogo")).Width = 100 '属性标识
            .Columns.Add(ResourceComm.GetResourceInfo("C_proname")).Width = 100 '属性名称
            .Columns.Add(ResourceComm.GetResourceInfo("C_datatype")).Width = 70 '数据类型 
            .Columns.Add(ResourceComm.GetResourceInfo("C_Length")).Width = 50 '长度
            .Columns.Add(ResourceComm.GetResourceInfo("M_viewcontrl")).Width = 80 '查阅控件
            .Columns.Add(ResourceComm.GetResourceInfo("M_emptyno")).Width = 100 '允许空
            .Columns.Add(ResourceComm.GetResourceInfo("M_optionalvalue")).Width = 100 '默认值
            .Columns.Add(ResourceComm.GetResourceInfo("M_viewSort")).Width = 80 '显示顺序
        End With
    End Sub

    '是否允许编辑属性
    Private Function IsAllowEdit(ByVal attrId As String) As Boolean
        ' An attribute is locked when any one of the IsSystem, IsAlways or IsPartMaterial bits is
        ' set in Attrib. For example, an Attrib holding only the IsSystem bit passes the first
        ' test, so the result is False. attrId must be a name held in props.
        Dim Class_Attr As ClassProperty
        Class_Attr = props.Item(attrId)
        If ((Class_Attr.Attrib And PDMGlobal.GermanAttribute.IsSystem) = PDMGlobal.GermanAttribute.IsSystem) Or _
           ((Class_Attr.Attrib And PDMGlobal.GermanAttribute.IsAlways) = PDMGlobal.GermanAttribute.IsAlways) Or _
           ((Class_Attr.Attrib And PDMGlobal.GermanAttribute.IsPartMaterial) = PDMGlobal.GermanAttribute.IsPartMaterial) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub FillClassAttr()
        ' A fresh collection each call, so a reload after an edit reflects what
        ' ClassprosInitialize reads at that moment.
        props = New ColProperties

        ' ClsId has to be set before ClassprosInitialize, which loads the properties of that
        ' class.
        props.ClsId = classId
        props.ClassprosInitialize()
        Me.ListViewProjectProp.Items.Clear()
        Dim Class_Attr As ClassProperty
        Dim ListViewItem As ListViewItem
        Dim AllowEdit As Boolean
        For Each Class_Attr In props
            ' The name is compared lower-cased, so casing does not matter. These attributes stay
            ' in props but get no row, so they cannot be opened, modified or deleted here; they
            ' still count in GetMaxDispindex.
            Select Case LCase(Class_Attr.Name)
                Case "createtime", "status", "state", "creator", "securitylevel", "projects"
                    Continue For
                Case Else
            End Select
            AllowEdit = IsAllowEdit(Class_Attr.Name)
            ListViewItem = ListViewProjectProp.Items.Add(Class_Attr.Name)
            If Not AllowEdit Then
                ' Blue marks locked rows, the same test that Modify and Delete apply.
                ListViewItem.ForeColor = Color.Blue
            End If
            ListViewItem.SubItems.Add(Class_Attr.PdmAlias)
            ListViewItem.SubItems.Add(Class_Attr.DataType)
            ListViewItem.SubItems.Add(Class_Attr.Length)
            ' The control column is derived from the Attrib flags, not from a separate field.
            ListViewItem.SubItems.Add(ConfigCommFunc.GetAttributeControl(Class_Attr.Attrib))
            ListViewItem.SubItems.Add(IIf(Class_Attr.IsAllowNull, _
                             ResourceComm.GetResourceInfo("M_yes"), ResourceComm.GetResourceInfo("M_no"))) '是否允许为空,需要根据AllowNull的属性值确定
            ListViewItem.SubItems.Add(Class_Attr.DefaultValue)
            ListViewItem.SubItems.Add(Class_Attr.DispIndex)
        Next
    End Sub

    Private Sub FrmProjectConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '定义按钮资源
        ToolStripButtonExit.Image = CType(ResourceComm.GetResourceImage("ICO_Exit"), Image) '退出

        InitListViewProjectProp()
        ' Must run before FillClassAttr, because it sets the classId that loading depends on.
        FillTvFolderClass()
        FillClassAttr()
    End Sub

#Region "ContextMenuStripEdit"

    ''' <summary>
    ''' Item commands are enabled only when the pointer is over a row. Add keeps whatever state it
    ''' has, and the menu is attached to the list on every mouse-up.
    ''' </summary>
    Private Sub ListViewProjectProp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewProjectProp.MouseUp
        Dim objItem As ListViewItem
        objItem = ListViewProjectProp.GetItemAt(e.X, e.Y)
        If objItem Is Nothing Then
            ModifyToolStripMenuItem.Enabled = False
            DelToolStripMenuItem.Enabled = False
            OpenToolStripMenuItem.Enabled = False
        Else
            ModifyToolStripMenuItem.Enabled = True
            DelToolStripMenuItem.Enabled = True
            OpenToolStripMenuItem.Enabled = True
        End If
        Me.ListViewProjectProp.ContextMenuStrip = ContextMenuStripEdit
    End Sub

    ''' <summary>
    ''' Scans every loaded attribute, hidden ones included, and returns 0 when none exist. For
    ''' example, display orders 1, 3 and 7 give 7, so a new attribute is offered 8.
    ''' </summary>
    Private Function GetMaxDispindex() As Integer
        Dim MaxDispindex As Integer = 0
        Dim Class_Attr As ClassProperty
        For Each Class_Attr In props
            If Class_Attr.DispIndex > MaxDispindex Then
                MaxDispindex = Class_Attr.DispIndex
            End If
        Next
        Return MaxDispindex
    End Function

    ''' <summary>
    ''' Shows the edit dialog modally. For Add, para is Nothing and the display index is the current
    ''' maximum plus one; otherwise the attribute's own index is passed. isBaseAttr is True only for
    ''' locked attributes.
    ''' </summary>
    Private Sub CreateFrmClassAttributeEditInstance(ByVal operate As PDMGlobal.OpType, ByVal para As ClassProperty, ByVal isBaseAttr As Boolean)
        Dim frmclassAttributeEdit As FrmClassAttributeEdit
        frmclassAttributeEdit = New FrmClassAttributeEdit
        frmclassAttributeEdit.Operate = operate
        frmclassAttributeEdit.ClassAttr = para
        frmclassAttributeEdit.ClassId = classId
        frmclassAttributeEdit.ClassType = classType
        frmclassAttributeEdit.IsBaseAttr = isBaseAttr
        If operate = PDMGlobal.OpType.Add Then
            frmclassAttributeEdit.DisplayIndex = GetMaxDispindex() + 1
        Else
            frmclassAttributeEdit.DisplayIndex = para.DispIndex
        End If
        ' Only OK reloads the list; a cancelled dialog leaves props and the rows as they were.
        If frmclassAttributeEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
            FillClassAttr()
        End If

    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Dim attrId As String

        ' The first column holds the attribute name, which is the key into props.
        attrId = ListViewProjectProp.FocusedItem.Text()
        CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.View, props.Item(attrId), False)  '查看属性

    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click

        CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.Add, Nothing, False)   '新增属性

    End Sub

    Private Sub ModifyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyToolStripMenuItem.Click

        Dim attrId As String

        attrId = ListViewProjectProp.FocusedItem.Text()
        ' Editable attributes open directly. Locked ones need a Yes to the prompt and then open
        ' with isBaseAttr True.
        If IsAllowEdit(attrId) Then
            CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.Modify, props.Item(attrId), False) '修改属性
        Else '基本属性
            If MsgBox(ResourceComm.GetResourceInfo("M_baseproupsort"), MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                '基本属性只可修改显示顺序
                CreateFrmClassAttributeEditInstance(PDMGlobal.OpType.Modify, props.Item(attrId), True)
            End If
        End If

    End Sub

    Private Sub DelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelToolStripMenuItem.Click
        Dim attrId As String
        attrId = ListViewProjectProp.FocusedItem.Text()
        If IsAllowEdit(attrId) Then
            Dim msg As String
            If MsgBox(ResourceComm.GetResourceInfo("M_confdelpro") & " [ " & attrId & " ] " & _
                         ResourceComm.GetResourceInfo("M_ma") & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If
            ' DeleteAttr returns an empty string on success and otherwise a message, which is
            ' shown to the user.
            msg = ""
            msg = ConfigCommFunc.DeleteAttr(classType, classId, attrId, "")

            If msg = "" Then
                ' On success the row is removed in place without reloading, so props keeps the
                ' deleted attribute until the next FillClassAttr.
                Me.ListViewProjectProp.FocusedItem.Remove()
                Me.ListViewProjectProp.Items.RemoveByKey(attrId)
            Else
                MsgBox(msg)
            End If
        Else
            ' Locked attributes are never deleted; the user only gets an information message.
            MsgBox(ResourceComm.GetResourceInfo("M_basepronodel"), MsgBoxStyle.Information)
        End If
    End Sub

#End Region

End Class

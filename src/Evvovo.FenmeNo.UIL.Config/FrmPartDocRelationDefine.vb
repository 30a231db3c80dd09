' Shows the rules that link part-revision properties to document properties, and lets the user
' view, add, modify or delete them through the FrmPartDocRelationEdit dialog. It also saves a
' two-way storage option. On load the form sets its texts, list columns and property combo boxes,
' then fills the list from the global dictionary BRL.GlobalDefine.Define.g_Dictionary. That
' dictionary is the state every handler shares: edits and deletes go through it and then reload
' it. Each row is identified by the pair of its first column (part property) and fourth column
' (document property).
#Region "Imports 区域"

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.[Declare]
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.DEL.ClassProp

#End Region

Public Class FrmPartDocRelationDefine

#Region "窗体事件"

    ''' <summary>
    ''' The order matters: FillInfo builds each description by matching dictionary names against the
    ''' combo box items, so InitComboBox must run before it, and InitLv must set the five columns
    ''' before rows are added.
    ''' </summary>
    Private Sub FrmPartDocRelationDefine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--初始化所有界面文本
        InitText()

        '--初始化列表视图
        InitLv()

        '--初始化组合框
        InitComboBox()

        '--填充零件工程图关联关系
        FillInfo()
    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub

#End Region

#Region "初始化窗体"

    Private Sub InitText()
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        _SSTab1_TabPage7.Text = ResourceComm.GetResourceInfoReplace("C_partandturel")
        TabPage1.Text = ResourceComm.GetResourceInfo("C_storageset")
        cmdRelApply.Text = ResourceComm.GetResourceInfo("C_application")
        frmPutin.Text = ResourceComm.GetResourceInfo("C_storageset")
        optRelAll.Text = ResourceComm.GetResourceInfoReplace("C_partstoralluser")
        optRel.Text = ResourceComm.GetResourceInfoReplace("C_partstorself")

        ToolStripMenuItemOpen.Text = ResourceComm.GetResourceInfo("C_lookover")
        ToolStripMenuItemAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemModify.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemDel.Text = ResourceComm.GetResourceInfo("C_delete")

        Me.Text = ResourceComm.GetResourceInfoReplace("T_parttureldef")
        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")

        ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    ''' <summary>
    ''' Both combo boxes hold entries shaped "alias(name)". FillInfo finds properties by matching
    ''' the "(name)" ending, so that shape must be kept.
    ''' </summary>
    Private Sub InitComboBox()
        Dim ZTpClassprop As New ColProperties
        Dim ZProp As ClassProperty

        ZTpClassprop.ClsId = "PartRevision"
        ZTpClassprop.ClassprosInitialize()

        For Each ZProp_Loopvariable As ClassProperty In ZTpClassprop
            ZProp = ZProp_Loopvariable
            ' The name is trimmed and lower-cased before the test, so "id", "ID" and " Id " are
            ' all left out of the part list. Every other PartRevision property is added.
            Select Case (Trim(LCase(ZProp.Name)))
                Case "id"
                Case Else
                    Me.cboPartProp.Items.Add(ZProp.PdmAlias & "(" & ZProp.Name & ")")
            End Select
        Next

        Dim ZRefProperty As ColProperties
        Dim ZRef As ClassProperty

        ZRefProperty = New ColProperties
        ZRefProperty = BRL.Document.DocCommFunc.GetAllProperty()
        ' Document properties are added with no filtering, so an "id" property would appear here.
        For Each ZRef_Loopvariable As ClassProperty In ZRefProperty
            ZRef = ZRef_Loopvariable
            Me.cboDocProp.Items.Add(ZRef.PdmAlias & "(" & ZRef.Name & ")")
        Next
    End Sub

    Private Sub InitLv()
        With Me.LvPartToDoc
            .Columns.Clear()
            .Columns.Add(ResourceComm.GetResourceInfoReplace("M_partProperty")).Width = 80
            .Columns.Add(ResourceComm.GetResourceInfo("C_relation")).Width = 80
            .Columns.Add(ResourceComm.GetResourceInfo("C_medianline")).Width = 80
            .Columns.Add(ResourceComm.GetResourceInfo("C_tupro")).Width = 80
            .Columns.Add(ResourceComm.GetResourceInfo("C_generaldes")).Width = 480
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the global dictionary. Each row holds part name, operator, digit,
    ''' document name and a readable sentence. It also sets the storage option from
    ''' UserInputSetting, even when the dictionary fails to initialise.
    ''' </summary>
    Private Sub FillInfo()
        Dim I As Integer, J As Integer
        Dim ZLi As ListViewItem
        Dim ZdicPdmDictionary() As PDMGlobal.PdmDictionary
        Dim ZDescription As String = ""

        ZdicPdmDictionary = BRL.GlobalDefine.Define.g_Dictionary.PdmDict
        Me.LvPartToDoc.Items.Clear()
        If BRL.GlobalDefine.Define.g_Dictionary.InitDictionary = True Then
            ' Indexing starts at 1, so element 0 of PdmDict is never shown. An array of length 0
            ' or 1 gives an empty list.
            For I = 1 To ZdicPdmDictionary.Length - 1
                ZLi = Me.LvPartToDoc.Items.Add(ZdicPdmDictionary(I).partName)
                ' This is the fallback. If no combo item matches, the description starts with the
                ' bare part name, without the leading "当".
                ZDescription = ZdicPdmDictionary(I).partName
                ZLi.SubItems.Add(ZdicPdmDictionary(I).objOprate)
                ZLi.SubItems.Add(ZdicPdmDictionary(I).objDigit)
                ZLi.SubItems.Add(ZdicPdmDictionary(I).docName)

                'Get Propname
                For J = 0 To Me.cboPartProp.Items.Count - 1
                    ' The Like pattern "*(" & partName & ")" matches any item that ends in that
                    ' name in brackets. For example, with partName "Code", the item "编码(Code)"
                    ' matches, and the description becomes "当编码(Code)".
                    If Me.cboPartProp.Items(J).ToString Like "*(" & ZdicPdmDictionary(I).partName & ")" Then
                        ZDescription = "当" & Me.cboPartProp.Items(J).ToString
                        Exit For
                    End If
                Next J
                For J = 0 To Me.cboDocProp.Items.Count - 1
                    If Me.cboDocProp.Items(J).ToString Like "*(" & ZdicPdmDictionary(I).docName & ")" Then
                        ZDescription = ZDescription & " 与 " & Me.cboDocProp.Items(J).ToString
                        Exit For
                    End If
                Next J

                ' With no operator, only the "same number" text is added. Otherwise, the operator
                ' and digit are placed between the "same number" and "the same" resource texts.
                If ZdicPdmDictionary(I).objOprate = "" Then
                    ZDescription = ZDescription & ResourceComm.GetResourceInfo("C_thesamenum")
                Else
                    ZDescription = ZDescription & ResourceComm.GetResourceInfo("C_thesamenum") & ZdicPdmDictionary(I).objOprate & ZdicPdmDictionary(I).objDigit & ResourceComm.GetResourceInfo("C_weithesame")
                End If
                ZDescription = ZDescription & "," & ResourceComm.GetResourceInfo("C_isassociate")
                ZLi.SubItems.Add(ZDescription)
            Next
        End If

        ' Only "1" selects optRel. Any other value, including empty, selects optRelAll. This
        ' mirrors the "1"/"2" values that cmdRelApply_Click writes.
        If BRL.GlobalDefine.Define.g_Dictionary.UserInputSetting = "1" Then
            optRel.Checked = True
        Else
            optRelAll.Checked = True
        End If
    End Sub

#End Region

#Region "控件事件"

    ''' <summary>
    ''' Writes the chosen option into the global dictionary first, then persists it with
    ''' UpdateSystemRelationOption. A False result shows the failure message, but the in-memory
    ''' value stays changed.
    ''' </summary>
    Private Sub cmdRelApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRelApply.Click
        If optRel.Checked = True Then
            BRL.GlobalDefine.Define.g_Dictionary.UserInputSetting = "1"
        Else
            BRL.GlobalDefine.Define.g_Dictionary.UserInputSetting = "2"
        End If

        If BRL.GlobalDefine.Define.g_Dictionary.UpdateSystemRelationOption() Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_parttustorsucc"), MsgBoxStyle.Information)
        Else
            MsgBox(ResourceComm.GetResourceInfoReplace("M_parttustorfail"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' The dialog is modal. Only an OK result reloads the global dictionary and refills the list,
    ''' so a cancelled edit leaves the list unchanged.
    ''' </summary>
    Private Sub CreateFrmPartDocRelationEditInstance(ByVal operate As PDMGlobal.OpType, ByVal partProp As String, ByVal docProp As String)
        Dim ZfrmPartDocRelationEdit As New FrmPartDocRelationEdit
        ZfrmPartDocRelationEdit.Operate = operate
        ZfrmPartDocRelationEdit.PartProp = partProp
        ZfrmPartDocRelationEdit.DocProp = docProp
        If ZfrmPartDocRelationEdit.ShowDialog() = DialogResult.OK Then
            BRL.GlobalDefine.Define.InitDictionary()
            FillInfo()
        End If
    End Sub

    ''' <summary>
    ''' Modify, Delete and View are enabled only when the pointer is over a row. Add is never
    ''' disabled here. The context menu is attached on every mouse-up.
    ''' </summary>
    Private Sub LvPartToDoc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvPartToDoc.MouseUp
        Dim ZLi As ListViewItem = Me.LvPartToDoc.GetItemAt(e.X, e.Y)
        If ZLi Is Nothing Then
            Me.ToolStripMenuItemModify.Enabled = False
            Me.ToolStripMenuItemDel.Enabled = False
            Me.ToolStripMenuItemOpen.Enabled = False
        Else
            Me.ToolStripMenuItemModify.Enabled = True
            Me.ToolStripMenuItemDel.Enabled = True
            Me.ToolStripMenuItemOpen.Enabled = True
        End If

        Me.LvPartToDoc.ContextMenuStrip = Me.ContextMenuRelationEdit
    End Sub

    Private Sub ToolStripMenuItemModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemModify.Click
        Dim ZLi As ListViewItem = Me.LvPartToDoc.FocusedItem
        ' The first column (part property) and the fourth column (document property) together form
        ' the key the edit dialog uses for the rule.
        CreateFrmPartDocRelationEditInstance(PDMGlobal.OpType.modify, ZLi.Text, ZLi.SubItems(3).Text)
    End Sub

    Private Sub ToolStripMenuItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAdd.Click
        CreateFrmPartDocRelationEditInstance(PDMGlobal.OpType.add, "", "")
    End Sub

    Private Sub ToolStripMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDel.Click
        ' Choosing No leaves both the list and the dictionary unchanged.
        If MsgBox(ResourceComm.GetResourceInfo("M_confdelcurrrel"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim ZResult As String = ""
        Dim ZLi As ListViewItem = Me.LvPartToDoc.FocusedItem

        ' An empty return string means success. Any other string is treated as the error text and
        ' shown to the user.
        ZResult = BRL.GlobalDefine.Define.g_Dictionary.DeletePdmDictionaryRule(ZLi.Text, ZLi.SubItems(3).Text)
        If ZResult = "" Then
            ' On success the row is removed from the list directly and the dictionary is reloaded,
            ' without calling FillInfo again.
            ZLi.Remove()
            BRL.GlobalDefine.Define.InitDictionary()
        Else
            MsgBox(ZResult)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row also runs this handler, which opens the dialog in the loking mode for
    ''' the focused row.
    ''' </summary>
    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click, LvPartToDoc.DoubleClick
        Dim ZLi As ListViewItem = Me.LvPartToDoc.FocusedItem
        CreateFrmPartDocRelationEditInstance(PDMGlobal.OpType.loking, ZLi.Text, ZLi.SubItems(3).Text)
    End Sub

#End Region

End Class

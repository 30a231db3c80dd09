' Backs the class-definition configuration form: it fills association attribute choices, builds
' the document-type trees, lists a class's properties, and saves document types, product
' categories, subcategories and view types. The Apply button sends control to one save routine
' chosen by classType; each routine checks the text boxes, then either creates the item (OP_ADD)
' or updates it (OP_MODIFY). A successful create sets Operate to OP_MODIFY, so the next Apply
' updates the same item. The routines share the form's classType, classId, className, Operate,
' superDocId, props and PDMView fields, and GetMaxDispindex reads the props that FillClassAttr
' loads.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Common

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '填充关联属性选择值
    Private Sub FillAssAttr()
        Dim reginfo As String() '关联数组
        Dim regcol As Collection
        Dim myCombo As DataGridViewComboBoxColumn = DGAss.Columns(1)
        Dim i, j, k As Integer
        ' Both Tags must hold class ids before this runs, because ToString on an empty Tag throws.
        Dim Ca As BRL.Associate.ClassAssociate = New BRL.Associate.ClassAssociate
        Ca.LeftClass = txtLClass.Tag.ToString
        Ca.RightClass = txtRclass.Tag.ToString
        regcol = Ca.GetAssAttr   '从关联目标中读关联属性

        ' Each collection entry is a string array, and the Collection is 1-based, so j starts at
        ' 1. Element 1 is matched against the row's first cell and element 0 against the combo
        ' items, each as a trailing "(value)". For example, a cell "Weight(wt)" matches an entry
        ' whose element 1 is "wt".
        If regcol.Count > 0 Then
            For i = 0 To DGAss.RowCount - 1
                For j = 1 To regcol.Count
                    reginfo = regcol(j)
                    If DGAss.Rows(i).Cells(0).Value Like "*(" & reginfo(1) & ")" Then
                        For k = 0 To myCombo.Items.Count - 1
                            If myCombo.Items(k).ToString Like "*(" & reginfo(0) & ")" Then
                                DGAss.Rows(i).Cells(1).Value = myCombo.Items(k).ToString
                                Exit For
                            End If
                        Next
                        ' Only the first entry that matches a row is applied; later matching
                        ' entries for that row are ignored.
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' 初始化关联左右类
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitTvObj()
        ' Both trees get the same keys ("PartRevision", "prj", "doc"), so the left and right
        ' choices mirror each other.
        Me.tvLObj.Nodes.Add("PartRevision", ResourceComm.GetResourceInfo("l"))	'零件|代表所有的零件
        Me.tvRObj.Nodes.Add("PartRevision", ResourceComm.GetResourceInfo("l"))
        If Define.g_FunctionConfig.HasProject Then
            Me.tvLObj.Nodes.Add("prj", ResourceComm.GetResourceInfo("C_Project"))	'项目
            Me.tvRObj.Nodes.Add("prj", ResourceComm.GetResourceInfo("C_Project"))
        End If

        ' The global document-type data is refreshed first, because LoopDocType reads it to build
        ' both trees.
        Define.InitDocType()
        Dim nodDoc As TreeNode
        nodDoc = Me.tvLObj.Nodes.Add("doc", ResourceComm.GetResourceInfo("t"))	'图文档
        ' An empty parent id starts the walk at the top-level document types.
        LoopDocType(nodDoc, "")
        nodDoc.Expand()
        nodDoc = Me.tvRObj.Nodes.Add("doc", ResourceComm.GetResourceInfo("t"))
        LoopDocType(nodDoc, "")
        nodDoc.Expand()
    End Sub

    '循环加入关联目标,参数为父类ID号
    Private Sub LoopDocType(ByVal nodDoc As TreeNode, ByVal superdocId As String)
        Dim DocType As String()
        Dim docCol As Collection
        Dim i As Integer
        Dim nd As TreeNode
        ' Each entry holds the id in element 0, the display text in element 1 and the control
        ' value in element 2. Recursion stops at a type whose child collection is empty.
        docCol = Define.g_DocType.GetDocType(superdocId)
        For i = 1 To docCol.Count
            DocType = docCol(i)
            ' The "doc__" + id key format is the same one SaveDoc uses to find nodes in tvModel.
            nd = nodDoc.Nodes.Add("doc__" & DocType(0), DocType(1), 1, 1)
            nd.Tag = DocType(2)
            LoopDocType(nd, DocType(0))
        Next
    End Sub

    '填充属性值
    Private Sub FillClassAttr()
        ' Document classes load their properties through PdmDocFactories with classId; every other
        ' class type uses ColProperties with ClsId set first.
        If classType = "doc" Then
            props = New BRL.Document.PdmDocFactories
            CType(props, BRL.Document.PdmDocFactories).ClassprosInitialize(classId)
        Else
            props = New ColProperties
            props.ClsId = classId
            props.ClassprosInitialize()
        End If

        Me.CustomListViewClassAttribute.Items.Clear()
        Dim litem As ListViewItem
        For Each prop As ClassProperty In props
            ' The "oid" property is never listed.
            If prop.Name = "oid" Then Continue For
            litem = Me.CustomListViewClassAttribute.Items.Add(prop.Name)
            ' Properties that cannot be edited are shown in blue.
            If Not IsAllowEdit(prop.Name) Then
                litem.ForeColor = Drawing.Color.Blue
            End If
            litem.SubItems.Add(prop.PdmAlias)
            litem.SubItems.Add(prop.DataType)
            ' Sub-item order is alias, data type, length, control, allows-null, default, display
            ' index, unique. Code that reads these columns by position depends on this order.
            litem.SubItems.Add(prop.Length)
            litem.SubItems.Add(BRL.Config.ConfigCommFunc.GetAttributeControl(prop.Attrib))
            litem.SubItems.Add(IIf(prop.IsAllowNull(), ResourceComm.GetResourceInfo("M_yes"), ResourceComm.GetResourceInfo("M_no")))
            litem.SubItems.Add(prop.DefaultValue)
            litem.SubItems.Add(prop.DispIndex)
            ' A non-zero IsOnly shows as yes, and the sub-item is named "IsOnly" so it can be
            ' found by name.
            litem.SubItems.Add(IIf(prop.IsOnly <> 0, ResourceComm.GetResourceInfo("M_yes"), ResourceComm.GetResourceInfo("M_no"))).Name = "IsOnly"
        Next
    End Sub

#Region "保存"
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' A classType outside these four cases makes Apply do nothing.
        Select Case classType
            Case "doc"
                SaveDoc()
            Case "prd"
                SavePrdcat()
            Case "prdsub"
                SavePrdcatSub()
            Case "view"
                SaveViewInfo()
        End Select

    End Sub

    '保存文档类型
    Private Sub SaveDoc()
        Dim counterId As String
        Dim createSoft As String
        Dim FtpStorage As String '文档存储方式
        Dim Id As String = CommFunc.FilterStr(txtId.Text)
        Dim DocName As String = CommFunc.FilterStr(txtName.Text)
        Dim errMsg As String
        Dim iDocControl As Integer 'doctype的Control属性

        counterId = CboCounter.txtCounter.Text
        createSoft = CboCreateSoft.Text
        ' Database storage uses the fixed store name "pdmBinVault" instead of the FTP combo text.
        If RBDatabase.Checked Then
            FtpStorage = "pdmBinVault"
        Else
            FtpStorage = CboFtp.Text
        End If

        If Id = "" Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_errTulogonotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Id.Contains(".") Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_ImgDocTypeIDCantContainReinput"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If DocName = "" Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_errTulnamenotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Len(Id) > 64 Then '类型ID长度不能超过64
            MsgBox(ResourceComm.GetResourceInfoReplace("M_errTulogonot64"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Len(DocName) > 64 Then '类型名称长度不能超过64
            MsgBox(ResourceComm.GetResourceInfoReplace("M_errTunamenot64"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The first character's code must be in 65–90 or 97–122 (an ASCII letter). For example,
        ' "_abc" (95) and "9x" (57) are rejected. This check relies on the empty-Id check above,
        ' because Asc fails on an empty string.
        If Asc(Microsoft.VisualBasic.Left(Id, 1)) < 65 Or Asc(Microsoft.VisualBasic.Left(Id, 1)) > 122 Or (Asc(Microsoft.VisualBasic.Left(Id, 1)) > 90 And Asc(Microsoft.VisualBasic.Left(Id, 1)) < 97) Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_firstisletter"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If FtpStorage = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_errFtpstored"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' An empty creating-software choice needs confirmation, and No cancels the save.
        If createSoft = "" Then
            If MsgBox(ResourceComm.GetResourceInfo("M_affectcad"), _
                                   MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        End If

        If Operate = PDMGlobal.OpType.OP_ADD Then

            ' The control value comes from the type combo (index 0→2, 1→4, 2→64), then adds 8 for
            ' process and 16 for SW. For example, index 1 with both boxes checked gives 4+8+16=28.
            ' Any other index leaves the base at 0.
            If cboDocType.SelectedIndex = 0 Then
                iDocControl = 2
            ElseIf cboDocType.SelectedIndex = 1 Then
                iDocControl = 4
            ElseIf cboDocType.SelectedIndex = 2 Then
                iDocControl = 64
            End If

            If chkProcess.Checked Then
                iDocControl = iDocControl + 8
            End If
            If chkSW.Checked Then
                iDocControl = iDocControl + 16
            End If

            ' An empty superDocId creates a top-level type (False and ""); otherwise the parent id
            ' is passed with True.
            If superDocId = "" Then
                errMsg = BRL.Config.ConfigCommFunc.CreateDocType(Id, DocName, iDocControl, superDocId, False, "", FtpStorage, counterId, createSoft)
            Else
                errMsg = BRL.Config.ConfigCommFunc.CreateDocType(Id, DocName, iDocControl, superDocId, True, superDocId, FtpStorage, counterId, createSoft)
            End If

            If errMsg = "" Then
                BrlCommFunc.SaveToLog(Id, DocName, "图文档设置", Define.g_PdmSystem.CurUser, "增加图文档类型", True, "")
                ' Storing the new id and name and switching to OP_MODIFY makes the next Apply go
                ' to UpdateDocType.
                classId = Id
                className = DocName
                Operate = PDMGlobal.OpType.OP_MODIFY '把按钮变为修改状态
                Define.InitRightClass()
                MsgBox(ResourceComm.GetResourceInfoReplace("M_tuTypesavesucc"), MsgBoxStyle.Information)
                Dim node As TreeNode
                ' The new node goes under the "doc" root or under its parent's "doc__" node,
                ' matching the keys LoopDocType builds.
                If superDocId = "" Then
                    node = tvModel.Nodes.Find("doc", True)(0).Nodes.Add("doc__" & Id, DocName, 1, 1)
                Else
                    node = tvModel.Nodes.Find("doc__" & superDocId, True)(0).Nodes.Add("doc__" & Id, DocName, 1, 1)
                End If
                ' The Tag holds the control value, the same as LoopDocType sets on nodes it loads.
                node.Tag = iDocControl

                ' The cache is refreshed before the controls are cleared and reloaded, so
                ' FillClassInfo sees the new type.
                Define.InitDocType()
                EmptyControls()
                Me.FillClassInfo()  '全部修改
            Else
                MsgBox(errMsg, MsgBoxStyle.Information)
            End If
        ElseIf Operate = PDMGlobal.OpType.OP_MODIFY Then
            ' className still holds the name from before this save and is passed with the new
            ' name; it is replaced only on success. Only name, counter and creating software are
            ' passed here, so storage and the control value keep their creation values.
            errMsg = BRL.Config.ConfigCommFunc.UpdateDocType(Id, DocName, className, counterId, createSoft)
            If errMsg = "" Then
                BrlCommFunc.SaveToLog(Id, DocName, "图文档设置", Define.g_PdmSystem.CurUser, "修改图文档类型", True, "")
                className = DocName
                MsgBox(ResourceComm.GetResourceInfoReplace("M_tuTypesavesucc"), MsgBoxStyle.Information)
                ' The tree node is renamed through its "doc__" key.
                tvModel.Nodes.Find("doc__" & Id, True)(0).Text = DocName
                Define.InitDocType() '重新初始化文档类型
            Else
                MsgBox(errMsg, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    '保存产品分类
    Private Sub SavePrdcat()
        Dim errMsg As String
        Dim Id As String = CommFunc.FilterStr(txtId.Text)
        Dim Name As String = CommFunc.FilterStr(txtName.Text)

        If Id = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_errProBCLnotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Name = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_errProBCNnotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Len(Id) > 64 Then   '分类ID不能超过64位
            MsgBox(ResourceComm.GetResourceInfo("M_errProBClogonot64"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Len(Name) > 64 Then '分类名称不能超过64位
            MsgBox(ResourceComm.GetResourceInfo("M_errProBCnamenot64"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Product categories are always created at the top level (False and "").
        If Operate = PDMGlobal.OpType.OP_ADD Then
            errMsg = BRL.Config.ConfigCommFunc.CreatePrdCat(Id, Name, False, "")
            If errMsg = "" Then
                classId = Id '保存classid号
                className = Name
                Operate = PDMGlobal.OpType.OP_MODIFY '把按钮变为修改状态
                MsgBox(ResourceComm.GetResourceInfo("M_ProBCsavesucc"), MsgBoxStyle.Information)
                ' Once created, the id is locked, and the new category's properties are loaded
                ' into the list.
                txtId.Enabled = False
                FillClassAttr()
            Else
                MsgBox(errMsg, vbOKOnly)
            End If
        ElseIf Operate = PDMGlobal.OpType.OP_MODIFY Then
            ' The old className is passed with the new name and updated only after success.
            errMsg = BRL.Config.ConfigCommFunc.UpdatePrdCat(Id, Name, className)
            If errMsg = "" Then
                className = Name
                MsgBox(ResourceComm.GetResourceInfo("M_ProBCsavesucc"), MsgBoxStyle.Information)
            Else
                MsgBox(errMsg, vbOKOnly)
            End If
        End If
    End Sub
    '保存子类别
    Private Sub SavePrdcatSub()
        Dim errMsg As String
        Dim id As String = CommFunc.FilterStr(txtId.Text)
        Dim Name As String = CommFunc.FilterStr(txtName.Text)
        Dim Remark As String = CommFunc.FilterStr(txtRemark.Text) '描述
        ' Only the name is checked here; the id and remark are passed as they are.
        If Name = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_errProSCNnotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Len(Name) > 64 Then '分类名称不能超过64位
            MsgBox(ResourceComm.GetResourceInfo("M_errProSCNno64"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Operate = PDMGlobal.OpType.OP_ADD Then
            errMsg = BRL.Config.ConfigCommFunc.CreatePrdCatSub(id, Name, Remark)
            If errMsg = "" Then
                classId = id '保存classid号
                className = Name
                Operate = PDMGlobal.OpType.OP_MODIFY '把按钮变为修改状态
                MsgBox(ResourceComm.GetResourceInfo("M_ProSCsavesucc"), MsgBoxStyle.Information)
            Else
                MsgBox(errMsg, MsgBoxStyle.OkOnly)
            End If
        ElseIf Operate = PDMGlobal.OpType.OP_MODIFY Then
            ' Modify passes only the name and remark.
            errMsg = BRL.Config.ConfigCommFunc.UpdatePrdCatSub(Name, Remark)
            If errMsg = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_ProSCsavesucc"), MsgBoxStyle.Information)
            Else
                MsgBox(errMsg, vbOKOnly)
            End If
        End If
    End Sub
    Private Sub SaveViewInfo()
        Dim id As String
        Dim remark As String
        Try
            ' Input is trimmed rather than filtered with FilterStr as in the other save routines.
            id = Trim(txtId.Text)
            remark = Trim(txtRemark.Text)

            ' Validation runs only when adding; the modify branch saves the trimmed text without
            ' checks.
            If Operate = PDMGlobal.OpType.OP_ADD Then
                If id = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_ErrViewNameCantEmpty"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                If Len(id) > 64 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_namelenover64"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' A name that starts with a digit is rejected, e.g. "3D".
                If IsNumeric(Microsoft.VisualBasic.Left(id, 1)) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_VieTypnameNnot"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                BRL.Viewtype.ViewtypeCommFunc.SaveView(id, remark)
                MsgBox(ResourceComm.GetResourceInfo("M_VieTypsavesucc"), MsgBoxStyle.Information)
                Operate = PDMGlobal.OpType.OP_MODIFY
                txtId.Enabled = False '视图ID不能编辑
            ElseIf Operate = PDMGlobal.OpType.OP_MODIFY Then
                BRL.Viewtype.ViewtypeCommFunc.UpdateViewInfo(id, remark)
                MsgBox(ResourceComm.GetResourceInfo("M_VieTypeupdsucc"), MsgBoxStyle.Information)
            End If
            ' View types are reloaded after either branch. Any exception in this routine is shown
            ' as its message.
            Define.InitViewType()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the largest DispIndex in props, or 0 if props is empty or every index is 0 or less.
    ''' props must already be loaded by FillClassAttr.
    ''' </summary>
    Private Function GetMaxDispindex() As Integer
        Dim maxvalue As Integer
        maxvalue = 0
        For Each prop As ClassProperty In props
            If prop.DispIndex > maxvalue Then
                maxvalue = prop.DispIndex
            End If
        Next
        GetMaxDispindex = maxvalue
    End Function

#Region "模板的处理"
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        If TabControl.SelectedTab.Name = "TabPageTemplate" Then
            Dim filePath As String
            Me.Cursor = Cursors.WaitCursor
            ' The browser control is created once on the first visit to the tab and reused
            ' afterwards.
            If PDMView Is Nothing Then
                PDMView = New UIL.Browser.PDMBrowser
                PDMView.Dock = DockStyle.Fill
                GBTemplete.Controls.Add(PDMView)
                PDMView.BkColor = Color.White
            End If
            If Me.chkTemplete.Checked Then
                ' The template is fetched under the id classId & "__template", and filePath is
                ' then used as the local file's path.
                If BRL.Document.DocCommFunc.GetFileToLocal(Me.classId & "__template", filePath, "1111", False, "", "", "") Then
                    PDMView.BrowserFileName = filePath
                    ' The text after the last dot is lowercased. For example, "a.XLS" gives "xls"
                    ' and is shown with the DOC viewer; any other extension uses the PDF viewer.
                    Dim strExt As String = LCase(Microsoft.VisualBasic.Right(filePath, Len(filePath) - InStrRev(filePath, ".")))
                    If strExt = "doc" Or strExt = "xls" Then
                        PDMView.BrowserTypeSelect = UIL.Browser.PDMBrowser.BrowserType.PDM_DOC
                    Else
                        PDMView.BrowserTypeSelect = UIL.Browser.PDMBrowser.BrowserType.PDM_PDF
                    End If
                    PDMView.ShowFile()
                End If
            Else
                ' When no template is set, the viewer is cleared.
                PDMView.Clear()
            End If

            Me.Cursor = Cursors.Arrow
        ElseIf TabControl.SelectedTab.Name = "TabPageCatch" Then
            ' Selecting the cache tab refills its combo box each time.
            InitComboBox()
        End If
    End Sub
#End Region
End Class

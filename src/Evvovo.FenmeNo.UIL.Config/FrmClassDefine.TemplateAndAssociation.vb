' Configures document classes from one form: attaching and removing a class's template file,
' deleting extraction relations, defining class associations and their attribute pairs, and
' browsing document types through a tree and a list. The template handlers keep row 3 of
' g_DocType.ColDocType in step with the dictionary they save or delete for classId.
' Double-clicking a "doc__" tree node sets classId, className and Operate before the tab pages are
' emptied and refilled, while the "doc" root rebuilds the whole type list. A successful first
' association save switches Operate from AddOp to UpdateOp, so later applies only rename.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.BRL.Common

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Only loads the chosen file into PDMView and enables Apply. Nothing is stored until
    ''' cmdTemApply_Click reads PDMView.BrowserFileName back.
    ''' </summary>
    Private Sub cmdTemAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTemAdd.Click

        Dim fname As String
        Dim ext As String

        OpenFileDlg.CheckFileExists = True
        OpenFileDlg.CheckPathExists = True
        OpenFileDlg.ShowReadOnly = False
        OpenFileDlg.Filter = ResourceComm.GetResourceInfo("M_wordTemplate")  '改为对话方式
        OpenFileDlg.FileName = ""
        OpenFileDlg.Title = ResourceComm.GetResourceInfoReplace("M_chotuTemplate")

        OpenFileDlg.ShowDialog()
        '打开文件
        fname = OpenFileDlg.FileName ''''取得文件名
        ' FileName was reset to "" before the dialog, so a cancelled dialog ends here and leaves
        ' the shown file unchanged.
        If fname = "" Then Exit Sub

        PDMView.BrowserFileName = fname
        ' Takes the text after the last dot, lowercased: "C:\t\Spec.DOC" gives InStrRev 10, Len
        ' 14, Right 4 of the name is "doc". With no dot InStrRev is 0 and the whole path becomes
        ' ext.
        ext = LCase(Strings.Right(fname, Len(fname) - InStrRev(fname, ".")))
        ' Only the exact extensions doc and xls choose the other viewer mode. Extensions such as
        ' docx fall to None.
        If ext = "doc" Or ext = "xls" Then
            PDMView.BrowserTypeSelect = UIL.Browser.PDMBrowser.BrowserType.PDM_DOC
        Else
            PDMView.BrowserTypeSelect = UIL.Browser.PDMBrowser.BrowserType.None
        End If
        PDMView.ShowFile()
        cmdTemApply.Enabled = True
    End Sub

    Private Sub cmdTemDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTemDel.Click
        ' Deletion needs a template shown in the viewer; an empty viewer means there is nothing to
        ' remove.
        If PDMView.BrowserFileName = "" Then Exit Sub
        If MsgBox(ResourceComm.GetResourceInfo("M_confdeltemp"), vbYesNo) = vbYes Then
            Dim errMsg As String = ConfigCommFunc.DeletePDMDict(classId & "__template", "@" & classId & "@", "'11'", "1111", classId)
            If errMsg = "" Then
                Call BrlCommFunc.SaveToLog(classId, PDMView.BrowserFileName, "图文档设置", g_PdmSystem.CurUser, "删除图文档模板", True, "")
                MsgBox(ResourceComm.GetResourceInfoReplace("M_deltempcompl"), MsgBoxStyle.Information)
                chkTemplete.Checked = False
                PDMView.Clear()
                cmdTemApply.Enabled = False

                Dim i As Integer
                ' Scans from column 1, as FillDocType does. Row 0 holds the class id and row 3 the
                ' template dictionary name; "none" marks no template. There is no Exit For here,
                ' so every row with this classId is reset.
                For i = 1 To UBound(g_DocType.ColDocType, 2)
                    If g_DocType.ColDocType(0, i) = classId Then
                        g_DocType.ColDocType(3, i) = "none"
                    End If
                Next i
            Else
                MsgBox(errMsg, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks which class attributes appear as placeholders in the shown file and saves the found
    ''' ones as type "11" dictionary entries. It then records the dictionary name in ColDocType.
    ''' </summary>
    Private Sub cmdTemApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTemApply.Click
        Dim j As Integer
        Dim templateName As String = PDMView.BrowserFileName
        If templateName = "" Then Exit Sub
        Dim dictTemplate() As pdmDict
        ' Starts with a zero-length second dimension. ReDim Preserve can only grow the last
        ' dimension, so attributes are stored along it.
        Dim attrInfo(2, -1) As String
        Dim icount As Integer
        Dim dictOid As String = "@" & classId & "@"
        Dim dictName As String = classId & "__template"
        Dim errstr As String
        Me.Cursor = Cursors.WaitCursor
        '此处需要判断doc中是否包括了所有的模板属性
        '带有全部属性的表格更新 2011 - 11 - 18
        Dim i As Integer
        ' Builds a 3 x N table: system name, placeholder, found flag. For attribute "weight" the
        ' placeholder is "<fenmeno_weight>". Every flag starts at "1" before the file is checked.
        For i = 0 To CustomListViewClassAttribute.Items.Count - 1
            ReDim Preserve attrInfo(2, i)
            ' Reads the first column of the attribute list, which InitListViewClassAttribute
            ' labels as the property id.
            Dim attrName As String = CustomListViewClassAttribute.Items(i).Text '系统内部名称
            Dim attrCName As String = "<fenmeno_" & attrName & ">" '英文名称
            attrInfo(0, i) = attrName
            attrInfo(1, i) = attrCName
            attrInfo(2, i) = "1"
        Next i
        Dim optr As BRL.OfficeSign.SignProcess
        optr = New BRL.OfficeSign.SignProcess
        ' The code after this call reads row 2 as a found flag. Only entries still "1" become
        ' dictionary entries; the others are reported as missing.
        BRL.OfficeSign.SignProcess.IsExistFormAttrCol(templateName, attrInfo)

        For j = 0 To UBound(attrInfo, 2)
            If attrInfo(2, j) = "1" Then
                ' dictTemplate grows one slot per found attribute. If none are found it stays
                ' unallocated and is still passed to UpdatePDMDict.
                ReDim Preserve dictTemplate(icount)
                dictTemplate(icount).dictOid = dictOid
                dictTemplate(icount).type = "11"
                dictTemplate(icount).customerName = attrInfo(1, j)
                dictTemplate(icount).systemName = attrInfo(0, j)
                icount += 1
            Else
                ' Missing names are gathered as 【name】【name】 for a single warning.
                errstr = errstr & "【" & attrInfo(0, j) & "】"
            End If
        Next
        ' The warning does not stop the save. Attributes that are found are still stored.
        If errstr <> "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_nottucladefpro") & errstr & ResourceComm.GetResourceInfo("M_temnotdefine") & "。")
        End If

        ' errstr is reused here; an empty return means the dictionary was saved.
        errstr = ConfigCommFunc.UpdatePDMDict(dictOid, dictTemplate, templateName, dictName, classId)
        If errstr = "" Then
            Call BrlCommFunc.SaveToLog(classId, templateName, "图文档设置", g_PdmSystem.CurUser, "修改图文档模板", True, "")
            MsgBox(ResourceComm.GetResourceInfoReplace("M_tuTempsavesucc"), vbInformation)
            cmdTemApply.Enabled = False
            Me.chkTemplete.Checked = True
            ' Unlike the delete handler, only the first row matching classId is updated before
            ' Exit For.
            For i = 1 To UBound(g_DocType.ColDocType, 2)
                If g_DocType.ColDocType(0, i) = classId Then
                    g_DocType.ColDocType(3, i) = dictName
                    Exit For
                End If
            Next i
        Else
            MsgBox(errstr)
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Deletes the relation dictionary entries of types '1','2','3'. When chkDefault is checked it
    ''' removes the shared "default_docclass_structure" instead of this class's own "_structure"
    ''' relation.
    ''' </summary>
    Private Sub cmdCatchDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCatchDel.Click
        Dim errMsg, relationId, relationOid As String
        If Me.chkDefault.Checked Then
            If MsgBox(ResourceComm.GetResourceInfo("t") & " 【" & Me.className & "】 " & ResourceComm.GetResourceInfo("M_extdefaulttem"), vbQuestion + vbYesNo) = vbYes Then
                relationId = "default_docclass_structure"
                relationOid = "@default_docclass@"
            Else
                Exit Sub
            End If
        Else
            relationId = classId & "_structure"
            relationOid = "@" & classId & "@"
            If MsgBox(ResourceComm.GetResourceInfoReplace("M_confdeltrel"), vbQuestion + vbYesNo) = vbNo Then Exit Sub
        End If

        errMsg = ConfigCommFunc.DeletePDMDict(relationId, relationOid, "'1','2','3'", "1111", "")
        If errMsg = "" Then
            Call BrlCommFunc.SaveToLog(classId, relationId, "图文档设置", g_PdmSystem.CurUser, "删除提取模板", True, "")
            MsgBox(ResourceComm.GetResourceInfoReplace("M_treledelcom"), MsgBoxStyle.Information)
            DGPart.Rows.Clear()
            DGDoc.Rows.Clear()
            ' Clears both grids and sets catchOper back to isAdd, so the next save of the relation
            ' is treated as new.
            catchOper = AttrOper.isAdd
        Else
            MsgBox(errMsg, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub RBFtp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBFtp.CheckedChanged
        ' The FTP combo is usable only while its radio button is checked.
        If RBFtp.Checked Then
            Me.CboFtp.Enabled = True
        Else
            Me.CboFtp.Enabled = False
        End If
    End Sub

#Region "=======属性关联========"

    '选择左边下拉树的层次机构
    Private Sub cmdLClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLClass.Click
        ' Each click toggles the drop-down tree, so a second click closes it.
        tvLObj.Visible = Not tvLObj.Visible
    End Sub

    '选择右边下拉树的层次结构
    Private Sub cmdRClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRClass.Click
        tvRObj.Visible = Not tvRObj.Visible
    End Sub
    '在左边的下拉树中选择结构
    Private Sub tvLObj_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvLObj.NodeMouseClick
        ' Text shows the node caption, while Tag keeps the id used by cmdAssApply_Click.
        txtLClass.Text = e.Node.Text
        If InStr(e.Node.Name, "__") > 0 Then
            ' Keeps what follows the first "__": "doc__drawing" gives InStr 4 and Len 12, so Right
            ' 12-4-1=7 returns "drawing". Names without "__" are used whole.
            txtLClass.Tag = Microsoft.VisualBasic.Right(e.Node.Name, Len(e.Node.Name) - InStr(e.Node.Name, "__") - 1)
        Else
            txtLClass.Tag = e.Node.Name
        End If
    End Sub


    ''' <summary>
    ''' The single-click handler has already filled the text box, so the double click only closes
    ''' the tree.
    ''' </summary>
    Private Sub tvLObj_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvLObj.NodeMouseDoubleClick
        tvLObj.Visible = False
    End Sub

    ''' <summary>
    ''' Same as the left tree, but fills txtRclass.
    ''' </summary>
    Private Sub tvRObj_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvRObj.NodeMouseClick
        txtRclass.Text = e.Node.Text
        If InStr(e.Node.Name, "__") > 0 Then
            txtRclass.Tag = Microsoft.VisualBasic.Right(e.Node.Name, Len(e.Node.Name) - InStr(e.Node.Name, "__") - 1)
        Else
            txtRclass.Tag = e.Node.Name
        End If
    End Sub

    Private Sub tvRObj_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvRObj.NodeMouseDoubleClick
        tvRObj.Visible = False
    End Sub

    ''' <summary>
    ''' Validates the association id and name, then creates a new association or renames an existing
    ''' one, depending on Operate.
    ''' </summary>
    Private Sub cmdAssApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAssApply.Click
        '判断各个输入控件中是否有非法字符
        '关联ID
        Dim relationId As String = Evvovo.FenmeNo.Common.Function.CommFunc.FilterStr(Me.txtAssId.Text)
        '关联名称
        Dim relationName As String = Evvovo.FenmeNo.Common.Function.CommFunc.FilterStr(Me.txtAssName.Text)
        '左边连接层次结构
        Dim lObjOid As String = IIf(IsNothing(Me.txtLClass.Tag), "", Me.txtLClass.Tag).ToString
        Dim rObjOid As String = IIf(IsNothing(Me.txtRclass.Tag), "", Me.txtRclass.Tag).ToString

        '开始判断
        If relationId = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_releLogonotnull"), vbInformation)
            Exit Sub
        End If
        If Trim(Me.txtLClass.Text) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_lclaLogonotnull"), vbInformation)
            Exit Sub
        End If
        If Trim(Me.txtRclass.Text) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_rclaLogonotnull"), vbInformation)
            Exit Sub
        End If
        If relationName = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_relenamenotnull"), vbInformation)
            Exit Sub
        End If
        ' Both limits apply after FilterStr, so they count the filtered text.
        If Len(relationId) > 64 Then
            MsgBox(ResourceComm.GetResourceInfo("M_ErrLogoLenCantOver64"), vbInformation)
            Exit Sub
        End If
        If Len(relationName) > 64 Then
            MsgBox(ResourceComm.GetResourceInfo("M_namelenover64"), vbInformation)
            Exit Sub
        End If

        Dim ca As New BRL.Associate.ClassAssociate
        Dim strErr As String
        ' After the first successful create, the form switches to update mode. It locks the id and
        ' tree buttons and adds the attribute tab, so the ends of the association cannot be
        ' changed later.
        If Operate = OpType.AddOp Then '新建操作
            strErr = ca.CreateAssociate(relationId, relationName, lObjOid, rObjOid, "")
            If strErr = "" Then
                Me.classId = relationId
                Me.className = relationName
                Me.Operate = OpType.UpdateOp
                MsgBox(ResourceComm.GetResourceInfo("M_relesavesucc"), vbInformation)
                Me.txtAssId.Enabled = False
                Me.cmdLClass.Visible = False
                Me.cmdRClass.Visible = False
                Me.TabControl.TabPages.Add(Me.TabPageAssociateAttr)
                InitDGAss()

            Else
                MsgBox(strErr)
            End If
        ElseIf Operate = OpType.UpdateOp Then
            ' In update mode only the name can change. An unchanged name returns without calling
            ' UpdateAssociate.
            If Me.className = relationName Then Exit Sub
            strErr = ca.UpdateAssociate(relationId, relationName)
            If strErr = "" Then
                Me.className = relationName
                MsgBox(ResourceComm.GetResourceInfo("M_datarelesavesucc"), vbInformation)
            Else
                MsgBox(strErr)
            End If
        End If
    End Sub

    '这部分是实现属性关联
    Private Sub cmdAssAttrApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAssAttrApply.Click
        ' Rewrites all attribute pairs of classId in one global transaction. It deletes the old
        ' pairs and recreates one per grid row with a right value; any exception rolls back the
        ' delete too.
        Dim ca As New BRL.Associate.ClassAssociate
        Try
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.StartGlobalTransaction()
            ca.DeleteAssociateProp(classId)
            Dim rightProp As String
            Dim leftProp As String
            Dim i As Integer
            For i = 0 To DGAss.RowCount - 1
                rightProp = DGAss.Rows(i).Cells(1).Value
                leftProp = DGAss.Rows(i).Cells(0).Value
                If rightProp <> "" Then
                    ' Keeps the text between the first "(" and the final character:
                    ' "Weight(weight)" has "(" at 7 and Len 14, so Mid from 8 for 6 gives
                    ' "weight". The value is expected to end in ")".
                    rightProp = Mid(rightProp, InStr(rightProp, "(") + 1, Len(rightProp) - InStr(rightProp, "(") - 1)
                    leftProp = Mid(leftProp, InStr(leftProp, "(") + 1, Len(leftProp) - InStr(leftProp, "(") - 1)
                    ' The right attribute is passed before the left one.
                    ca.CreateAssociateProp(classId, rightProp, leftProp)
                End If
            Next
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.CommitGlobalTransaction()
            '说明已经没有错误存在了，则提示保存成功
            MsgBox(ResourceComm.GetResourceInfo("M_clarelvsavesucc"), MsgBoxStyle.Information)
        Catch ee As Exception
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_clarelvsaveerr") & ee.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '设置ListView的标题
    Private Sub InitListViewClassAttribute()
        ' Column 0 text is the attribute id that cmdTemApply_Click turns into "<fenmeno_id>"
        ' placeholders.
        With Me.CustomListViewClassAttribute
            .Columns.Add("Prop", ResourceComm.GetResourceInfo("C_property") & ResourceComm.GetResourceInfo("C_logo")).Width = 100
            .Columns.Add("Name", ResourceComm.GetResourceInfo("C_property") & ResourceComm.GetResourceInfo("C_name")).Width = 100
            .Columns.Add("DataType", ResourceComm.GetResourceInfo("C_datatype")).Width = 70
            .Columns.Add("Length", ResourceComm.GetResourceInfo("C_Length")).Width = 50
            .Columns.Add("Attr", ResourceComm.GetResourceInfo("M_viewcontrl")).Width = 80
            .Columns.Add("PdmNull", ResourceComm.GetResourceInfo("M_emptyno")).Width = 100
            .Columns.Add("DefaultValue", ResourceComm.GetResourceInfo("M_optionalvalue")).Width = 100
            .Columns.Add("DispIndex", ResourceComm.GetResourceInfo("M_viewSort")).Width = 80
            .Columns.Add("IsOnly", "是否为敏感属性").Width = 80
        End With
    End Sub
#End Region

    ''' <summary>
    ''' lvInfo and TabControl are shown one at a time, and the visible one fills the form.
    ''' </summary>
    Private Sub LvInfoVisible()
        lvInfo.Visible = True
        lvInfo.Dock = DockStyle.Fill
        TabControl.Visible = False
    End Sub

    Private Sub TabControlVisible()
        lvInfo.Visible = False
        TabControl.Visible = True
        TabControl.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Rebuilds the tree with a single "doc" root. It calls the double-click handler directly with
    ''' a click count of 2, so the type list is loaded without user input.
    ''' </summary>
    Private Sub InitTvModel()
        tvModel.Nodes.Clear()
        '加入所有的列表
        Dim nod As TreeNode
        nod = tvModel.Nodes.Add("doc", ResourceComm.GetResourceInfo("t"), 0, 0)
        ' Find returns an array; index 0 is the root just added.
        tvModel.SelectedNode = tvModel.Nodes.Find("doc", True)(0)
        tvModel_NodeMouseDoubleClick(tvModel, New TreeNodeMouseClickEventArgs(tvModel.SelectedNode, MouseButtons.Left, 2, 0, 0))
        tvModel.SelectedNode.Expand()
        tvModel.Visible = True
    End Sub

    Private Sub tvModel_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvModel.NodeMouseDoubleClick
        Dim tn As TreeNode = e.Node

        ' The root reloads document types, rebuilds its child nodes and shows the type list
        ' instead of the tabs.
        If tn.Name = "doc" Then
            '初始化文档类型
            InitDocType()
            '枚举所有的文档类型
            tn.Nodes.Clear()
            LoopDocType(tn, "")
            classType = "doc"
            LvInfoVisible()
            InitLv()
            FillDocType()
        ElseIf tn.Name Like "doc__*" Then
            classType = "doc"
            ' Strips the 5-character "doc__" prefix: "doc__drawing" gives classId "drawing". Class
            ' state is set before the controls are emptied and refilled.
            classId = Microsoft.VisualBasic.Right(tn.Name, Len(tn.Name) - 5)
            className = tn.Text
            Operate = OpType.UpdateOp
            TabControlVisible() '显示tabcontrol
            EmptyControls()
            FillClassInfo()
        End If
    End Sub

    Private Sub InitLv()
        lvInfo.Items.Clear()
        lvInfo.Columns.Clear()
        ' Columns are added only for "doc". Any other classType leaves the list empty.
        If classType = "doc" Then
            '加入文件类型的trilist的标题
            lvInfo.Columns.Add(ResourceComm.GetResourceInfoReplace("M_tclasslogo"))
            lvInfo.Columns.Add(ResourceComm.GetResourceInfoReplace("M_tclassname"))
            lvInfo.Columns.Add(ResourceComm.GetResourceInfo("C_type"))
            lvInfo.Columns.Add(ResourceComm.GetResourceInfo("C_counterRel"))
            lvInfo.Columns(0).Width = 150
            lvInfo.Columns(1).Width = 150
            lvInfo.Columns(2).Width = 200
            lvInfo.Columns(3).Width = 150
            Me.Text = ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("M_set")
        End If
    End Sub

    ''' <summary>
    ''' Lists one row per document type from column 1 on: id, name, a type text decoded from the
    ''' flag value in row 2, and the counter id.
    ''' </summary>
    Private Sub FillDocType()
        Dim i As Integer
        Dim lvItem As ListViewItem
        Dim counterId As String
        Dim typeText As String
        Dim ColDocType(,) As String = g_DocType.ColDocType
        '开始枚举
        For i = 1 To UBound(ColDocType, 2)
            lvItem = lvInfo.Items.Add(ColDocType(0, i))
            lvItem.SubItems.Add(ColDocType(1, i))
            typeText = ""
            ' Row 2 must be numeric text for CInt. Flag 2 is tested first and may add 16, for
            ' example 18 = 2+16 shows both texts. Otherwise 4, 32 and 64 are tested in order and
            ' the first match wins, so 36 = 4+32 shows only the 4 text.
            If (CInt(ColDocType(2, i)) And 2) = 2 Then '如果是能上传图文档的则建立图文档文件夹
                typeText = ResourceComm.GetResourceInfo("C_generTu")
                If (CInt(ColDocType(2, i)) And 16) = 16 Then
                    typeText = typeText & "," & ResourceComm.GetResourceInfo("M_threedimdate")
                End If
            ElseIf (CInt(ColDocType(2, i)) And 4) = 4 Then
                typeText = ResourceComm.GetResourceInfo("M_packageorder")
            ElseIf (CInt(ColDocType(2, i)) And 32) = 32 Then
                typeText = ResourceComm.GetResourceInfo("M_releaseorder")
            ElseIf (CInt(ColDocType(2, i)) And 64) = 64 Then
                typeText = ResourceComm.GetResourceInfo("C_form") '单据
            End If
            lvItem.SubItems.Add(typeText)
            ' The counter is looked up by the type id in the item's first column.
            counterId = g_DocType.GetCounterID(lvItem.Text)
            lvItem.SubItems.Add(counterId)
        Next
    End Sub

    ''' <summary>
    ''' Prepares the tab pages for a new document class. The parent id is taken from the selected
    ''' "doc__" node, or is "" when the root or no node is selected.
    ''' </summary>
    Private Sub ToolStripButtonNewDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonNewDoc.Click
        '选择的文档类别
        Dim strSuperId As String
        If tvModel.SelectedNode Is Nothing Then
            strSuperId = ""
        ElseIf Microsoft.VisualBasic.Left(tvModel.SelectedNode.Name, 5) = "doc__" Then
            strSuperId = Microsoft.VisualBasic.Right(tvModel.SelectedNode.Name, Len(tvModel.SelectedNode.Name) - 5)
            ' When the check on the selected id returns True, the handler shows a message and
            ' stops before any form state changes.
            If BRL.Config.ConfigCommFunc.CheckDocExist(strSuperId) = True Then
                '已经存在这个documentTypeId
                MsgBox(ResourceComm.GetResourceInfo("M_existtunewno"), vbInformation)
                Exit Sub
            End If
        Else
            strSuperId = ""
        End If
        '1.操作类型初始化
        Me.classType = "doc"
        ' superDocId and Operate are set before the controls are emptied and filled, as in the
        ' tree double-click path.
        Me.superDocId = strSuperId
        Me.Operate = OpType.AddOp
        '2.显示tabcontrol
        TabControlVisible()
        '4.置空相关控件
        EmptyControls()
        '5.填充相关控件
        FillClassInfo()
    End Sub
End Class

' Builds and fills the grids and list view of the part structure form: the lvInfo columns for
' parts or documents, the sub-part grid columns, the single-part property grid and its document
' grid. EditBom is the main path. It splits the selected tree node's tag into a part id and
' version and loads that part into objCurPartClick. It then fills dgvPart and calls RefreshSubPart
' and the document routines, which all read objCurPartClick. InitBom and RefreshDgvSub walk
' colPartProperty with the same filter, so a column index in one equals the cell index in the
' other. Column widths of lvInfo are saved and restored under the form name plus "__part" or
' "__doc", chosen by the name of the first column.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource

Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Part
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '按编号查找得到的ID
    '当前Part线程对象,用于子件等查看
    '当前Part点击对象
    '当前零件的父件集合
    '配置条件
    '时间参数 true 时间 false 版本
    '配置时间、版本
    '当前零件上一级文件夹ID
    '记录原行列号

    '零件属性集合
    '是否改变控件大小
    '当前零件ID

    '系列件的默认属性排序

    Private Function InitPartLv() As Boolean

        ' Before the columns are replaced, the widths of the layout now showing are saved under
        ' its key, judged by its first column name, so switching between the part and document
        ' views keeps each layout's widths.
        Try
            If Me.lvInfo.Columns.Count > 0 Then
                If Me.lvInfo.Columns(0).Name = "docid" Then
                    '保存大小
                    LvSaveColumnWidth(Me.lvInfo, Me.Name + "__doc")
                ElseIf Me.lvInfo.Columns(0).Name = "id" Then
                    '保存大小
                    LvSaveColumnWidth(Me.lvInfo, Me.Name + "__part")
                End If
            End If
            Me.lvInfo.Items.Clear()
            Me.lvInfo.Columns.Clear()

            ' Adds one column per part property, keyed by property name and captioned with its
            ' alias; the id property gets no column.
            For Each propertyItem As ClassProperty In colPartProperty
                If propertyItem.Name <> "id" Then
                    Me.lvInfo.Columns.Add(propertyItem.Name, propertyItem.PdmAlias)
                End If
            Next

            ' If no property other than id exists, Columns(0) raises here and the Catch returns
            ' False.
            If Me.lvInfo.Columns(0).Name = "docid" Then
                LvGetColumnWidth(Me.lvInfo, Me.Name + "__doc")
            Else
                LvGetColumnWidth(Me.lvInfo, Me.Name + "__part")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Column 0 of dgvSub is a 20-pixel ordinal column, followed by one column per property that is
    ''' not user-defined or belongs to parttopart. columnPointFiled maps each column index to its
    ''' property name, and index 0 stays unused. For example, three qualifying properties give
    ''' ColumnCount 4 and columnPointFiled(1) to (3). If no property qualifies, Columns(1) raises
    ''' and the function returns False.
    ''' </summary>
    Private Function InitBom() As Boolean

        On Error GoTo ErrHandler
        Dim intIndex As Integer
        intIndex = 1

        dgvSub.ColumnCount = 1
        For Each propertyItem As ClassProperty In colPartProperty
            If (propertyItem.IsUserDefine = False) Or propertyItem.ClsId = "parttopart" Then
                dgvSub.ColumnCount = 1 + intIndex
                dgvSub.Columns(intIndex).Name = propertyItem.PdmAlias
                ' ReDim Preserve grows the map by one slot each time, so earlier entries survive.
                ReDim Preserve columnPointFiled(intIndex)
                columnPointFiled(intIndex) = propertyItem.Name
                intIndex = intIndex + 1
            End If
        Next

        ' The last column's header becomes the custom attribute caption; RefreshDgvSub writes the
        ' attribute summary into this same last column.
        dgvSub.Columns(dgvSub.ColumnCount - 1).Name = ResourceComm.GetResourceInfo("C_defproassebm")
        ' Column 1 holds the first qualifying property and is hidden; RefreshDgvSub also leaves
        ' its cells unshaded.
        dgvSub.Columns(1).Visible = False

        dgvSub.Columns(0).Width = 20
        dgvSub.ColumnHeadersHeight = 20

        Return True
ErrHandler:
        Return False
    End Function

    ''' <summary>
    ''' With isLv True, rebuilds lvInfo as a six-column document list, saving the part layout widths
    ''' first and restoring the "__doc" widths after; with isLv False, lays out dgvDoc with eight
    ''' columns in the order InitDocView fills them.
    ''' </summary>
    Private Function InitDocLv(ByVal isLv As Boolean) As Boolean
        Try
            If isLv Then

                If Me.lvInfo.Columns.Count > 0 Then
                    If Me.lvInfo.Columns(0).Name = "id" Then
                        '保存大小
                        LvSaveColumnWidth(Me.lvInfo, Me.Name + "__part")

                    End If
                End If


                Me.lvInfo.Items.Clear()
                Me.lvInfo.Columns.Clear()
                Me.lvInfo.Columns.Add("FileName", "文件名")

                Me.lvInfo.Columns.Add("文件大小")

                Me.lvInfo.Columns.Add("本地路径")

                Me.lvInfo.Columns.Add("版本")

                Me.lvInfo.Columns.Add("修改人")

                Me.lvInfo.Columns.Add("创建人")
                LvGetColumnWidth(Me.lvInfo, Me.Name + "__doc")
            Else
                dgvDoc.ColumnCount = 8
                dgvDoc.ColumnHeadersHeight = 20
                dgvDoc.Columns(0).Width = 20
                ' Column 1 keeps the document code and is hidden; columns 2 to 7 mirror the list
                ' view's document columns.
                dgvDoc.Columns(1).Name = "代号"
                dgvDoc.Columns(2).Name = "文件名"
                dgvDoc.Columns(3).Name = "文件大小"
                dgvDoc.Columns(4).Name = "本地路径"
                dgvDoc.Columns(5).Name = "版本"
                dgvDoc.Columns(6).Name = "修改人"
                dgvDoc.Columns(7).Name = "创建人"
                dgvDoc.Columns(1).Visible = False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resets the view flags, prepares the tree and list, creates a fresh configuration condition
    ''' and redisplays; bCan stays False on success and becomes True only when a step raises.
    ''' </summary>
    Private Sub InitMe()
        On Error GoTo Err
        bCan = False
        bViewinfo = True
        intKey = 0

        Call SetCtlEnabled()
        Call InitTreeView(tvPS)
        Call InitListView(lvInfo, True, False)
        objCfg = New ConfigurationCondition
        Call ReDisplay()
        Exit Sub
Err:
        bCan = True
    End Sub
    '得到对象信息
    Private Sub GetObjectInfo(ByVal source As String, Optional ByRef objTypeID As String = "", Optional ByRef oid As String = "", Optional ByRef ver As String = "")
        ' Splits a key of the form type__id__version at its "__" separators, so "abc__12__3"
        ' yields "abc", "12" and "3". Because errors are skipped, a source lacking a separator
        ' leaves the affected ByRef arguments with their previous values.
        On Error Resume Next
        Dim objID As String
        Dim Key As Integer
        '分解ID
        Key = InStr(1, source, "__")
        objTypeID = Mid(source, 1, Key - 1)
        objID = Mid(source, Key + 2)
        Key = InStr(1, objID, "__")
        oid = Mid(objID, 1, Key - 1)
        ver = Mid(objID, Key + 2)
    End Sub

    ''' <summary>
    ''' Opens the BOM editing view for the selected tree node, whose Tag has the form
    ''' class__partid__version.
    ''' </summary>
    Private Sub EditBom()
        Dim NodeId As String
        Dim Key As Integer

        Dim objName As String
        Dim i As Integer
        Dim iSelnode As System.Windows.Forms.TreeNode

        If Me.tvPS.SelectedNode Is Nothing Then Exit Sub
        objName = tvPS.SelectedNode.Text

        iSelnode = tvPS.SelectedNode
        Dim sParent As String
        If Not iSelnode.Parent Is Nothing Then
            sParent = iSelnode.Parent.Text
        Else
            sParent = ""
        End If
        ' The related-documents node and its direct children are not parts, so they are skipped.
        If objName = ResourceComm.GetResourceInfo("C_relateimgdoc") Or sParent = ResourceComm.GetResourceInfo("C_relateimgdoc") Then Exit Sub

        Dim ClsId As String
        ClsId = Strings.Left(CStr(Me.tvPS.SelectedNode.Tag), 3)
        ' Nodes whose tag starts with prd, fun or grp are not part nodes and open nothing.
        If ClsId = "prd" Or ClsId = "fun" Or ClsId = "grp" Then Exit Sub

        objName = Me.tvPS.SelectedNode.Tag.ToString
        ' Dropping the class prefix leaves partid__version; strCurId gets the id and NodeId the
        ' version text, which CInt converts later, so a non-numeric version raises.
        objName = Mid(objName, InStr(objName, "__") + 2)
        Key = InStr(objName, "__")
        strCurId = Strings.Left(objName, Key - 1)
        NodeId = Mid(objName, Key + 2)

        ' The view right is checked only for child nodes; a root node opens without this check.
        If g_ClientConfig.ZfjVer Then
            If Not iSelnode.Parent Is Nothing Then
                If Not g_RightClass.IfHasObjRight("partmaster", strCurId, EPDMObjectRight.epdmView, NodeId) Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToViewPSNVBOM"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

        End If

        objCurPartClick = New PDMPart
        objCurPartClick.PartID = strCurId
        objCurPartClick.Ver = CInt(NodeId)
        objCurPartClick.PartProperty = g_GetPartProp
        objCurPartClick.IsCfg = False
        objCurPartClick.BDate = bDate
        objCurPartClick.BDocDate = bDate
        objCurPartClick.CfgDate = strDate
        objCurPartClick.GetProperty(Nothing)
        objCurPartClick.ViewType = Me.viewType
        ' The enclosing folder id is kept in superFolderId for later actions on this part.
        superFolderId = (New PDMFolder).GetFolderId(objCurPartClick.PartID, "PartMaster")

        Me.stBom.Visible = True
        Me.lvInfo.Visible = False
        Me.Toolbar1.Items("Toolbar1bom").Enabled = False
        isChangeSize = True
        bViewPic = False
        bViewinfo = True

        Me.cmdApply.Visible = True
        Me.cmdCancel.Visible = True
        '选中标记页之后,显示相关按钮
        If stBom.SelectedIndex <> 0 Then
            Me.cmdQuery.Visible = True
            Me.cmdDel.Visible = True
            Me.cmdAllCheckOut.Visible = True
        End If


        ' Resetting the remembered row and column makes the next cell tracking start from the grid
        ' origin.
        oldRow = 0
        oldCol = 0

        Me.cboType.Items.Clear()

        i = 0
        ' dgvPart is a two-column label/value grid grown one row ahead of use; the spare last row
        ' is removed after the loop.
        Me.dgvPart.RowCount = 1

        If Me.dgvPart.ColumnCount > 0 Then
            ' Column 1 takes the grid width left after column 0, less 5 pixels.
            dgvPart.Columns(1).Width = dgvPart.Width - dgvPart.Columns(0).Width - 5
        End If

        GetUserDefineAttr(objCurPartClick.PartType)

        ' Only partrevision properties other than id get a row; with five such properties,
        ' RowCount reaches 6 in the loop and ends at 5.
        For Each propertyItem As ClassProperty In PartProperty.GetPartProperty(objCurPartClick.PartType)
            If propertyItem.ClsId = "partrevision" Then
                If propertyItem.Name <> "id" Then
                    ' 300 twips convert to 20 pixels at 96 DPI.
                    dgvPart.Rows(i).Height = CInt(VB6.TwipsToPixelsY(300))
                    dgvPart.CurrentCell = dgvPart.Rows(i).Cells(0)
                    dgvPart.CurrentCell.Style.BackColor = Me.cmdSearch.BackColor
                    dgvPart.CurrentCell.ReadOnly = True
                    ' 结束进入单元格时开始的编辑（Mono 在单元格变只读时不结束，移开时把编辑框的旧文本写回）
                    dgvPart.EndEdit()
                    dgvPart.Rows(i).Cells(0).Value = propertyItem.PdmAlias
                    If propertyItem.Name = "status" Then
                        NodeId = objCurPartClick.GetValue("status")

                        ' Status 0 or 1 shows the M_effect text, 2 the C_checkout text, and the
                        ' value of imageIndexPartWithDocCheck the C_disuse text; any other status
                        ' leaves the value cell empty.
                        Select Case NodeId
                            Case 1, 0
                                dgvPart.Rows(i).Cells(1).Value = ResourceComm.GetResourceInfo("M_effect")
                            Case 2
                                dgvPart.Rows(i).Cells(1).Value = ResourceComm.GetResourceInfo("C_checkout")
                            Case imageIndexPartWithDocCheck
                                dgvPart.Rows(i).Cells(1).Value = ResourceComm.GetResourceInfo("C_disuse")
                        End Select
                    Else
                        ' Database nulls show as a single space; other values are trimmed.
                        dgvPart.Rows(i).Cells(1).Value = CStr(IIf(IsDBNull(objCurPartClick.GetValue(propertyItem.Name)), " ", Trim(objCurPartClick.GetValue(propertyItem.Name))))
                    End If


                    ' Value cells get the shaded background except those of user-defined
                    ' properties and the name property.
                    If Not (propertyItem.IsUserDefine Or propertyItem.Name = "name") Then
                        dgvPart.CurrentCell = dgvPart.Rows(i).Cells(1)
                        dgvPart.CurrentCell.Style.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(218, 226, 237))
                    End If

                    dgvPart.RowCount = dgvPart.RowCount + 1
                    i = i + 1
                End If
            End If
        Next
        ' Drops the spare row; when no property qualifies, the grid ends with zero rows.
        dgvPart.RowCount = dgvPart.RowCount - 1

        ' These three calls read objCurPartClick, so they must follow its loading above;
        ' InitDocLv(False) creates the eight dgvDoc columns that InitDocView writes into.
        RefreshSubPart()

        '初始化文件信息
        InitDocLv(False)
        InitDocView()

    End Sub
    ''' <summary>
    ''' Lists the documents of the clicked part version in dgvDoc, one row per entry, with the
    ''' document key kept in the row Tag.
    ''' </summary>
    Private Sub InitDocView()

        Dim docs As Collection
        Dim docItem As String()
        Dim intIndex As Integer
        Dim fileSize As String
        intIndex = 0

        dgvDoc.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(218, 226, 237))
        docs = PartCommFunc.GetPartDocFile(Me.objCurPartClick.PartID, objCurPartClick.Ver)
        dgvDoc.RowCount = 0
        ' Each entry is a string array: index 0 code, 1 file name, 2 size in bytes, 3 version, 4
        ' row key, 5 modifier and 6 creator, judged by where each value goes.
        For Each docItem In docs
            ' Rows grow one per document, starting from an empty grid. Cell 0 shows the 1-based
            ' ordinal.
            dgvDoc.RowCount = intIndex + 1
            dgvDoc.Rows(intIndex).Cells(0).Value = intIndex + 1
            dgvDoc.Rows(intIndex).Cells(0).Style.BackColor = cmdSearch.BackColor
            dgvDoc.Rows(intIndex).Cells(1).Value = docItem(0)
            dgvDoc.Rows(intIndex).Cells(2).Value = docItem(1)
            If docItem(2) = "" Then
                fileSize = ""
            Else
                ' Sizes round up to whole kilobytes: 2048 bytes gives 2, 2049 gives 3 and 0 gives
                ' 0; an empty size stays empty.
                If CLng(docItem(2)) Mod 1024 = 0 Then
                    fileSize = CStr(CLng(docItem(2)) \ 1024)
                Else
                    fileSize = CStr(CLng(docItem(2)) \ 1024 + 1)
                End If
            End If
            dgvDoc.Rows(intIndex).Cells(3).Value = fileSize
            ' The local path column is left empty here.
            dgvDoc.Rows(intIndex).Cells(4).Value = ""
            dgvDoc.Rows(intIndex).Cells(5).Value = docItem(3)
            dgvDoc.Rows(intIndex).Cells(6).Value = docItem(5)
            dgvDoc.Rows(intIndex).Cells(7).Value = docItem(6)
            dgvDoc.Rows(intIndex).Tag = docItem(4)
            intIndex = intIndex + 1

        Next
    End Sub

    ''创建发放时添加子件
    Private Sub SaveNewSubPart()
        Dim dwPartKey As String
        Dim partitem As String
        Dim cf As New PDMFolder
        '添加N层BOM
        If newSubPart.Count > 0 Then
            ' Each key collected in newSubPart is added under objCurPart with the fixed arguments
            ' 1, 1 and 0. The first failed add exits at once, so the tree is not expanded and the
            ' list is not refilled.
            For Each partitem In newSubPart
                dwPartKey = partitem
                If Not Me.objCurPart.AddSubWithViewType(dwPartKey, 1, 1, New Collection, New Collection, 0, False) Then
                    Exit Sub
                End If
            Next
            ' After every add succeeds, re-expands the selected node and refills the list so the
            ' new children show.
            Call Me.tvPS.TvExpand1(Me.tvPS.SelectedNode)

            Call FillLv()
        End If
    End Sub

    '刷新零件子件
    Private Sub RefreshSubPart()
        Dim objItemProperty As Collection
        Dim subPartSort As String
        ' Rows are cleared before reloading, since RefreshDgvSub only appends.
        Me.dgvSub.RowCount = 0
        If Me.attrSortSet.Count > 0 Then
            Dim i As Integer
            ' Builds an SQL order clause, prefixing p. to parttopart columns and v. to
            ' partrevision columns and dropping other keys. For keys a (parttopart), b
            ' (partrevision) and c (neither), the result is "order by p.a,v.b asc".
            subPartSort = "order by "
            For i = 1 To attrSortSet.Count
                If PartCommFunc.CheckPropType(attrSortSet(i).ToString) = "parttopart" Then
                    subPartSort &= "p." & attrSortSet(i).ToString & ","
                ElseIf PartCommFunc.CheckPropType(attrSortSet(i).ToString) = "partrevision" Then
                    subPartSort &= "v." & attrSortSet(i).ToString & ","
                End If
            Next
            ' If no key matched, only "order by " remains, so an empty string is passed and
            ' SubPart gets no ordering.
            If Trim(Replace(subPartSort, "order by ", "")) <> "" Then
                subPartSort = Mid(subPartSort, 1, Len(subPartSort) - 1) & " asc"
            Else
                subPartSort = ""
            End If
            objItemProperty = Me.objCurPartClick.SubPart(subPartSort)
        Else
            objItemProperty = Me.objCurPartClick.SubPart("")
        End If
        RefreshDgvSub(objItemProperty)
    End Sub
    '刷新零件子件的显示
    Private Sub RefreshDgvSub(ByVal colSubParts As Collection, Optional ByVal addParts As Boolean = False)
        ' Appends one dgvSub row per sub-part, filling cells in the same column order InitBom
        ' created.
        Dim objProperty As Collection
        Dim strDes As String = ""
        Dim intIndex As Integer
        Dim numberCol As Integer
        Dim rowOfpart As Integer

        Dim subPartItem As PDMPart

        Dim statusCode As String

        Dim bNoshowright As Boolean

        ' When HasRight returns True, parttopart cells keep their default background; otherwise
        ' they get the shaded colour.
        If HasRight(objCurPartClick, False, True) = True Then
            bNoshowright = True
        End If

        For Each subPartItem In colSubParts
            intIndex = 1
            If Me.dgvSub.RowCount() = 0 Then
                rowOfpart = 0
            Else
                rowOfpart = Me.dgvSub.RowCount
            End If
            Me.dgvSub.RowCount = rowOfpart + 1
            ' Cell 0 shows the 1-based row ordinal, equal to the new RowCount.
            dgvSub.Rows(rowOfpart).Cells(0).Value = Me.dgvSub.RowCount

            Me.dgvSub.CurrentCell = Me.dgvSub.Rows(rowOfpart).Cells(0)
            Me.dgvSub.CurrentCell.Style.BackColor = Me.cmdSearch.BackColor


            For Each propertyItem As ClassProperty In colPartProperty
                ' This filter must stay identical to InitBom's so that intIndex matches the column
                ' created for each property.
                If (propertyItem.IsUserDefine = False) Or propertyItem.ClsId = "parttopart" Then

                    If propertyItem.ClsId = "parttopart" Then
                        If Not bNoshowright Then
                            Me.dgvSub.CurrentCell = Me.dgvSub.Rows(rowOfpart).Cells(intIndex)
                            Me.dgvSub.CurrentCell.Style.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(218, 226, 237))

                        End If

                    ElseIf intIndex <> 1 Then
                        ' Cells of non-parttopart properties are shaded except column 1, which is
                        ' hidden.
                        Me.dgvSub.CurrentCell = Me.dgvSub.Rows(rowOfpart).Cells(intIndex)
                        Me.dgvSub.CurrentCell.Style.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(218, 226, 237))
                    End If
                    ' 结束进入单元格时开始的编辑，否则 Mono 移开时把编辑框的旧文本写回下面填的值
                    Me.dgvSub.EndEdit()
                    If propertyItem.Name = "status" Then
                        statusCode = subPartItem.GetValue("status")
                        Select Case statusCode
                            Case "1", "0"
                                dgvSub.Rows(rowOfpart).Cells(intIndex).Value = ResourceComm.GetResourceInfo("M_effect")
                            Case "2"
                                dgvSub.Rows(rowOfpart).Cells(intIndex).Value = ResourceComm.GetResourceInfo("C_checkout")
                            Case imageIndexPartWithDocCheck
                                dgvSub.Rows(rowOfpart).Cells(intIndex).Value = ResourceComm.GetResourceInfo("C_disuse")
                        End Select

                    Else
                        dgvSub.Rows(rowOfpart).Cells(intIndex).Value = CStr(IIf(IsDBNull(subPartItem.GetValue(propertyItem.Name)), " ", Trim(subPartItem.GetValue(propertyItem.Name))))
                    End If


                    If propertyItem.Name = "number" Then
                        numberCol = intIndex
                        ' A number of 0 is displayed as 1.
                        If dgvSub.Rows(rowOfpart).Cells(intIndex).Value.ToString = "0" Then
                            dgvSub.Rows(rowOfpart).Cells(intIndex).Value = "1"
                        End If
                    End If
                    If propertyItem.PdmAlias = ResourceComm.GetResourceInfo("C_checkoutper") Then
                        If LCase(Trim(dgvSub.Rows(rowOfpart).Cells(intIndex).Value.ToString)) <> LCase(g_PdmSystem.CurUser) Then

                        Else

                        End If
                    End If
                    intIndex = intIndex + 1
                End If
            Next

            strDes = ""
            ' Builds the custom attribute summary as caption:value pairs joined by semicolons; two
            ' attributes give, for example, "Color:Red;Size:M" after the trailing semicolon is
            ' cut.
            objProperty = PartCommFunc.GetPartClassCustomAttr(subPartItem.PartType)

            For Each item As Collection In objProperty
                strDes = strDes & CStr(item(2)) & ":" & CStr(IIf(IsDBNull(subPartItem.GetValue(item(1))), " ", Trim(subPartItem.GetValue(item(1))))) & ";"
            Next
            If strDes.Length > 0 Then strDes = Mid(strDes, 1, strDes.Length - 1)
            ' The summary replaces whatever property value the loop put in the last column.
            dgvSub.Rows(rowOfpart).Cells(Me.dgvSub.ColumnCount - 1).Value = strDes
            rowOfpart = rowOfpart + 1
        Next


        ' Leaves the selection on the first row's ordinal cell.
        If Me.dgvSub.RowCount() > 0 Then
            Me.dgvSub.CurrentCell = Me.dgvSub.Rows(0).Cells(0)
        End If
    End Sub

End Class

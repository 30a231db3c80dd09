' Builds the setup side of the Excel import form: the object-type tree, the template list and the
' LvData columns, then reads the first worksheet of the chosen file into LvData. The shared array
' propId drives everything: column 0 holds the template header text, column 1 the property key and
' column 2 the display name. GetPropRel matches the header row against propId and fills propRel,
' which DataInput then uses to place each cell in a list column. propId must be filled before
' InitLv, GetPropRel or DataInput run. In the template list, index 1 always means the default
' template, which DataInput reads by column position in one block.
Imports System.Collections.ObjectModel
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Protel
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Common

Partial Public Class FrmExcelImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '定义模板在服务器存储的文件名
    '定义导入的属性列表
    '定义模板的数据值与数据库的属性对应关系
    '定义导部件则是否包括type列
    '定义导部件则是是否包括部件分类列
    '定义导入的业务对象类型

    '设置大致步骤：
    '1、从数据字典中获取所有属性
    '2、根据数据字典中的属性，生成导入数据表
    '3、将模板的值读入数据表
    '4、数据检查
    '5、数据入库
    Private Sub InitCmbModel(ByVal objtype As String)
        '初始化模板列表
        Dim modList As New Collection
        ' The list is rebuilt so that index 0 is always the empty entry and index 1 the default
        ' template named after the selected tree node, so TvObj must have a selected node. Saved
        ' templates from GetObjExcelModel start at index 2.
        CmbModel.Items.Clear()
        CmbModel.Text = ""
        modList = BrlCommFunc.GetObjExcelModel(objtype)
        '在下拉框中添加一个空
        CmbModel.Items.Add("")
        '在下拉框中添加一个默认模板
        CmbModel.Items.Add(TvObj.SelectedNode.Text.ToString.Trim & ResourceComm.GetResourceInfo("C_DefaultStructure"))

        '将模板中的内容添加到下拉框中
        For i As Integer = 1 To modList.Count
            ' The Collection is 1-based, so the loop runs from 1 to Count; an empty collection
            ' adds only the two fixed entries.
            CmbModel.Items.Add(modList(i).ToString.Trim)
        Next
    End Sub

    '***************************************************************
    '功能描述：递归文档分类
    '****************************************************************
    Private Sub LoopDocType(ByVal nodDoc As TreeNode, ByVal superdocId As String)
        Dim doclist As Collection
        Dim i As Integer
        Dim j As Integer

        ' Each entry is a String array: (0) the class id, used as the node key; (1) the display
        ' name; (2) an integer flag value.
        doclist = g_DocType.GetDocType(superdocId)
        For i = 1 To doclist.Count
            ' A class is shown only if its flag has neither bit 64 nor bit 32 set and is not
            ' exactly 4. For example, flag 65 is skipped (bit 64), flag 4 is skipped, and flag 2
            ' is kept.
            If Not ((CInt(CType(doclist(i), String())(2)) And 64) = 64) And (Not CInt(CType(doclist(i), String())(2)) = 4 And Not ((CInt(CType(doclist(i), String())(2)) And 32) = 32)) Then
                nodDoc.Nodes.Add(CType(doclist(i), String())(0).ToString(), CType(doclist(i), String())(1).ToString(), 3, 3)
                ' j counts only the children actually added, so Nodes(j) is the node just added.
                ' This holds because nodDoc has no children when the loop starts.
                nodDoc.Nodes(j).Tag = "doc"
                ' The subtree is built first and SetRight then prunes the new node's children, so
                ' pruning runs from the leaves upward.
                Call LoopDocType(nodDoc.Nodes(j), CType(doclist(i), String())(0).ToString())
                Call SetRight(nodDoc.Nodes(j))
                j = j + 1
            End If
        Next
    End Sub

    '***************************************************************
    '功能描述：如果节点下面没有分类，并且当前用户对该分类没有查看权限的，删除该节点
    '          除产品和部件根节点不处理
    '****************************************************************
    Private Sub SetRight(ByVal node As TreeNode)
        Dim objClassName As String
        ' The loop walks backward so that removing a node does not shift the indices still to be
        ' visited.
        For i As Integer = node.Nodes.Count - 1 To 0 Step -1
            objClassName = node.Nodes(i).Name.ToString
            If Not objClassName = "part" Then
                ' Bit 1 of the class right is the view right. A node without it is removed only
                ' when it has no children left, so a class without view right stays when one of
                ' its descendants survived pruning.
                If Not (g_RightClass.GetObjClassRight(objClassName) And 1) = 1 Then
                    If node.Nodes(i).Nodes.Count = 0 Then
                        node.Nodes.Remove(node.Nodes(i))
                    End If
                End If
            End If
        Next
    End Sub

    '***************************************************************
    '功能描述：初始化左边的树
    '****************************************************************
    Private Sub InitTvObj()
        Dim nodDoc As TreeNode
        Dim i As Integer
        Dim nodAll As TreeNode
        Dim prd As New PDMProduct
        TvObj.ImageList = ImageList1
        ' The image indices used here and below refer to entries in ImageList1.
        nodAll = New TreeNode(ResourceComm.GetResourceInfo("C_oidStyle"), 0, 0)
        nodAll.Tag = "alltype"
        Dim arrPrd(,) As String
        ' The part node is the first child and is the node selected at the end; its tag is
        ' partrevision.
        Dim nodTmp As TreeNode = nodAll.Nodes.Add("part", ResourceComm.GetResourceInfo("l"), 1, 1)
        nodTmp.Tag = "partrevision"
        nodDoc = nodAll.Nodes.Add("alldoc", ResourceComm.GetResourceInfo("C_DwgClass"), 2, 2)
        nodDoc.Tag = "doc"
        '=========================================================
        '获取文档分类
        Call LoopDocType(nodDoc, "")
        ' This prunes the top-level document classes, which the per-node SetRight calls inside
        ' LoopDocType do not reach.
        Call SetRight(nodDoc)

        '=========================================================
        '获取产品结构
        nodTmp = nodAll.Nodes.Add("allprd", ResourceComm.GetResourceInfo("M_product"), 4, 4)
        nodTmp.Tag = "allprd"
        ' arrPrd holds the product type id in row 1 and the name in row 2. Column 0 is skipped
        ' because the loop starts at 1; when arrPrd is Nothing, no product children are added.
        Call prd.GetPrdType(arrPrd)
        If Not arrPrd Is Nothing Then
            For i = 1 To UBound(arrPrd, 2)
                nodTmp.Nodes.Add(arrPrd(1, i).ToString, arrPrd(2, i).ToString, 5, 5)
                ' Nodes(i - 1) is the node just added because allprd starts empty; the tag is
                ' "prd" followed by the type id.
                nodTmp.Nodes(i - 1).Tag = "prd" & arrPrd(1, i).ToString
            Next
        End If
        nodTmp = nodAll.Nodes.Add("parttopart", ResourceComm.GetResourceInfo("C_BBomFormation"), 6, 6)
        nodTmp.Tag = "parttopart"
        nodTmp = nodAll.Nodes.Add("psn", ResourceComm.GetResourceInfo("M_staff"), 7, 7)
        nodTmp.Tag = "psn"
        nodTmp = nodAll.Nodes.Add("org", ResourceComm.GetResourceInfo("C_OrgStruc"), 8, 8)
        nodTmp.Tag = "org"
        TvObj.Nodes.Add(nodAll)
        TvObj.TopNode.Expand()
        ' objType is set to partrevision to match the part node that is selected next.
        objType = "partrevision"
        TvObj.SelectedNode = TvObj.TopNode.Nodes(0)
    End Sub

    '***************************************************************
    '功能描述：初始化数据表
    '参数说明：LV 接收数据的ListView
    '****************************************************************
    Private Sub InitLv(ByVal LV As ListView)
        Dim i As Integer
        Dim j As Integer
        ' Column 0 holds the line number. Each later column is keyed by propId(i, 1) and headed by
        ' propId(i, 2); propId row 0 and rows with an empty display name get no column.
        LV.Columns.Clear()
        LV.Columns.Add(ResourceComm.GetResourceInfo("C_LineId"))
        For i = 1 To UBound(propId, 1)
            If Not propId(i, 2) = "" Then
                ' status and version never get a column.
                If propId(i, 1).Trim.ToLower = "status" Or propId(i, 1).Trim.ToLower = "version" Then
                    Continue For    '跳过此次循环的剩余语句
                End If
                ' Once one of the three columns (product class, higher org, corresponding
                ' document) has been added, j is 1 and the other two are skipped, so at most one
                ' of them appears. For example, if higher org comes before product class, only
                ' higher org is shown.
                If j = 1 And (propId(i, 2) = ResourceComm.GetResourceInfo("M_ProductClsss") _
                    Or propId(i, 2) = ResourceComm.GetResourceInfo("C_HigherOrg") _
                    Or propId(i, 2) = ResourceComm.GetResourceInfo("C_corrimgdoc")) Then
                    Continue For    '跳过此次循环的剩余语句
                End If
                If propId(i, 2) = ResourceComm.GetResourceInfo("M_ProductClsss") _
                    Or propId(i, 2) = ResourceComm.GetResourceInfo("C_HigherOrg") _
                    Or propId(i, 2) = ResourceComm.GetResourceInfo("C_corrimgdoc") Then
                    j = 1
                End If
                LV.Columns.Add(propId(i, 1), propId(i, 2), 100)
            End If
        Next
    End Sub

    '***************************************************************
    '功能描述：找到模板中数据的结束行 结束列，建立模板列与属性的对应关系
    '参数说明：objSheet Excel的工作表
    '          totalEnd 数据结束行的地址
    '****************************************************************
    Private Function GetPropRel(ByVal objSheet As Excel.Worksheet, ByRef totalEnd As String) As Boolean
        '定义结束列
        Dim endCol As Integer
        '定义循环计数器
        Dim iIndex As Integer
        If Not Trim(filename) = "" And System.IO.File.Exists(filename) Then
            Me.Cursor = Cursors.WaitCursor
            ' A failed Find returns Nothing and .Address raises an error; Resume Next skips it, so
            ' totalEnd stays empty and endCol stays 0, and both are caught below.
            On Error Resume Next
            '获取数据表结束行
            totalEnd = objSheet.Cells.Find("pdmend*", , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False).Address
            If totalEnd = "" Then
                MsgBox(ResourceComm.GetResourceInfo("C_FDftLEnd"), MsgBoxStyle.Information)
                GetPropRel = False
                Me.Cursor = Cursors.Default
                Exit Function
            End If
            '获取数据表结束列
            endCol = objSheet.Cells.Find("pdmcolend*", , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False).Column
            If endCol = Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("C_FDftREnd"), MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                GetPropRel = False
                Exit Function
            End If
            '判断模板内容中是否有“部件分类”列
            Dim objCell As Excel.Range
            ' For part imports, bPartType becomes True when any header cell up to endCol equals
            ' the part type text. It is never reset to False here.
            If objType = "part" Then
                '-判断部件类型列是否在模板中
                For iIndex = 1 To endCol
                    objCell = objSheet.Cells(1, iIndex)
                    If objCell.Text.ToString.Trim = ResourceComm.GetResourceInfoReplace("C_parttype") Then
                        bPartType = True
                        Exit For
                    End If
                Next
            End If

            '-属性对应关系的行计数器
            Dim cMax As Integer = 1
            '-循环计数器
            Dim j As Integer
            Dim celString As String

            For j = 1 To endCol
                objCell = objSheet.Cells(1, j)
                celString = objCell.Text.ToString.Trim
                For iIndex = 1 To UBound(propId, 1)
                    If Not Trim(propId(iIndex, 2)) = ResourceComm.GetResourceInfo("C_LineId") And Not Trim(propId(iIndex, 2)) = ResourceComm.GetResourceInfoReplace("C_parttype") Then
                        If Trim(LCase(propId(iIndex, 0))) = celString Then
                        End If
                    End If
                Next
                propId(iIndex, 0) = ""
                propId(iIndex, 1) = ""
                propId(iIndex, 2) = ""
            Next
            ' LvData columns are rebuilt from propId before the mapping, so the Columns(key).Index
            ' lookups below can resolve.
            Call InitLv(LvData)
            '序号列占第一列
            cMax = 1
            ' propRel has rows 0 to endCol - 1, and row 0 stays unused. Each matched header fills
            ' the next row with (1) header text, (2) property key, (3) display name, (4) Excel
            ' column and (5) LvData column index. For example, a header in column C that matches
            ' key "name" gives propRel(1, 4) = 3.
            ReDim propRel(endCol - 1, 5)
            For j = 1 To endCol
                objCell = objSheet.Cells(1, j)
                celString = objCell.Text.ToString.Trim
                If celString.ToString.Trim <> "" Then
                    For iIndex = 1 To UBound(propId, 1)
                        ' Headers match after trimming against propId column 0, and the first
                        ' matching propId row wins; unmatched headers leave no row.
                        If celString = Trim(propId(iIndex, 0)) And Not celString = "" And Not Trim(propId(iIndex, 0)) = "" Then
                            propRel(cMax, 1) = propId(iIndex, 0)
                            propRel(cMax, 2) = propId(iIndex, 1)
                            propRel(cMax, 3) = propId(iIndex, 2)
                            propRel(cMax, 4) = j
                            propRel(cMax, 5) = LvData.Columns(propId(iIndex, 1)).Index
                            cMax = cMax + 1
                            Exit For
                        End If
                    Next
                End If
            Next
            '-没有模板时，判断是否有type列
            If Not bType And objType = "part" Then
                ' When bType is False on a part import, the last propRel row is overwritten with a
                ' type mapping whose Excel column is 0. DataInput then never reads a cell for type
                ' and always auto-classifies it.
                propRel(UBound(propRel, 1), 1) = ResourceComm.GetResourceInfoReplace("C_parttype")
                propRel(UBound(propRel, 1), 2) = ("type")
                propRel(UBound(propRel, 1), 3) = ResourceComm.GetResourceInfoReplace("C_parttype")
                propRel(UBound(propRel, 1), 4) = 0
                propRel(UBound(propRel, 1), 5) = LvData.Columns("type").Index
            End If
            Me.Cursor = Cursors.Default
        Else
            MsgBox(ResourceComm.GetResourceInfo("C_IllegalPath"), MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            GetPropRel = False
            Exit Function
        End If
        ' The function returns True here even if no header matched any property.
        GetPropRel = True
    End Function

    '***************************************************************
    '功能描述：判断部件类型字典表中是否有 partType 类型
    '****************************************************************
    Private Function PartTypeCheck(ByVal partType As String) As Boolean
        Dim i As Integer
        Dim ret As Boolean = False
        ' Row 0 of ColPartType holds one type name per column. The comparison ignores case, so
        ' "Bolt" matches "bolt".
        Dim col(,) As String = g_PartTypeProcess.ColPartType
        For i = 0 To UBound(col, 2)
            If LCase(partType) = LCase(col(0, i)) Then
                ret = True
                Exit For
            End If
        Next
        Return ret
    End Function

    Private Function GetPartidIndex(ByVal propRel(,) As String) As Integer
        ' Row 0 is skipped. The first row with property key "id" gives its LvData index; without
        ' one, 1 is returned, which is the first column after the line number.
        For i As Integer = 1 To UBound(propRel, 1)
            If propRel(i, 2) = "id" Then
                Return CInt(propRel(i, 5))
            End If
        Next
        Return 1
    End Function

    '***************************************************************
    '功能描述：工具栏数据导入
    '****************************************************************
    Private Sub DataInput()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim j3 As Integer
        Dim countMax As Integer
        Dim totalEnd As String = String.Empty
        Dim lvi As ListViewItem
        Dim objListItems() As ListViewItem
        LvData.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        ' A new Excel instance opens the file, and only the first worksheet is read. A protected
        ' sheet is unprotected without a password.
        Dim xlApp As New Excel.Application
        Dim xbook As Excel.Workbook = xlApp.Workbooks.Open(Trim(filename))
        Dim xsheet As Excel.Worksheet = xbook.Worksheets(1)

        If xsheet.ProtectContents Then
            xsheet.Unprotect()
        End If
        Dim objdata As Excel.Range
        ' From here on, errors are skipped, so a failed call leaves earlier values in place
        ' instead of stopping the import.
        On Error Resume Next
        ' Every selection except index 1 (the default template), including the empty entry, uses
        ' the marker-based mapping from GetPropRel.
        If CmbModel.SelectedIndex <> 1 Then
            '获取起始行
            If GetPropRel(xsheet, totalEnd) = False Then
                xbook.Close()
                xlApp = Nothing
                System.GC.Collect()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If totalEnd = "" Then
                xbook.Close()
                xlApp = Nothing
                System.GC.Collect()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            j3 = 2
            ' Data runs from row 2 to the row before the end marker, so j is the marker row minus
            ' 2. For example, a marker in row 12 gives 10 data rows.
            countMax = ReportCommfunc.FindRowNO(totalEnd)
            j = countMax - j3

        Else
            bPartType = True
            ' The default template has no markers. The row count is the used range minus the
            ' header row, and each propId row with a key maps to the Excel column with the same
            ' number.
            countMax = xsheet.UsedRange.Rows.Count - 1
            ReDim propRel(UBound(propId, 1), 5)
            Dim h3 As Integer = 0
            For j3 = 1 To UBound(propId, 1)
                If Not propId(j3, 1) = "" Then
                    h3 = h3 + 1
                    propRel(j3, 2) = propId(j3, 1)
                    propRel(j3, 3) = propId(j3, 2)
                    propRel(j3, 4) = j3
                    propRel(j3, 5) = LvData.Columns(propId(j3, 1)).Index
                End If
            Next
            j3 = h3
            j = countMax
        End If

        ' j below 1 means there are no data rows, so the workbook is closed and a message is
        ' shown.
        If j < 1 Then
            xbook.Close()
            xlApp = Nothing
            System.GC.Collect()
            MsgBox(ResourceComm.GetResourceInfo("C_ExcelNoD"), MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            '初始化部件类型字典表
            If g_PartTypeProcess Is Nothing Then
                ' The part type dictionary is needed by PartTypeCheck and by automatic type
                ' classification.
                InitPartType()
            End If

            LvData.Items.Clear()
            PnlProgress.Left = 5
            PnlProgress.Top = CInt((Me.Height - PnlProgress.Height) / 2)
            Progress.Value = 0
            Label1.Text = ResourceComm.GetResourceInfo("C_ImportDListWait")
            Label1.Top = PnlProgress.Top + 3
            Label1.Parent = PnlProgress
            ' The progress maximum is the number of data rows; only the row-by-row path advances
            ' it.
            Progress.Maximum = j
            PnlProgress.Width = GbInfo.Width
            PnlProgress.Visible = True
            Progress.Width = PnlProgress.Width - 10
            Progress.Left = PnlProgress.Left
            Label1.Left = Progress.Left

            Dim arrCol As Array
            If CmbModel.SelectedIndex = 1 Then
                '使用默认模板，一次读取出文件内容，再赋值给lv，提高读取速度
                ReDim objListItems(j - 1)
                ' Rows 2 to j + 1 and columns 1 to Count - 1 are read in one call. Excel column k
                ' fills LvData column k, so the default template's column order must match LvData
                ' after the line-number column. For example, j = 3 with 5 LvData columns reads
                ' A2:D4.
                objdata = xsheet.Range(xsheet.Cells(2, 1), xsheet.Cells(j + 1, LvData.Columns.Count - 1))
                ' Value of a multi-cell range is a 1-based two-dimensional array, which is why
                ' GetValue(i, k) starts at 1.
                arrCol = objdata.Value
                For i = 1 To j
                    objListItems(i - 1) = New System.Windows.Forms.ListViewItem(i)
                    For k = 1 To LvData.Columns.Count - 1
                        objListItems(i - 1).SubItems.Add(Trim(arrCol.GetValue(i, k)))
                    Next
                Next

                ' The prepared items are handed to LvData through FillListViewItem and FillData
                ' instead of being added one by one.
                LvData.VirtualFillMode = False
                LvData.FillListViewItem = objListItems
                LvData.FillData()
            Else
                '依次读取模版的每一条记录
                For i = 1 To j
                    Progress.Increment(1)
                    lvi = New ListViewItem
                    lvi = LvData.Items.Add(i)
                    '添加子项
                    For k = 1 To UBound(propId, 1)
                        ' One empty sub-item is added per propId row, so any index stored in
                        ' propRel(k, 5) can be assigned.
                        lvi.SubItems.Add("")
                    Next
                    For k = 1 To UBound(propRel, 1)
                        ' List row i corresponds to sheet row i + 1, because row 1 is the header.
                        If propRel(k, 2) = "id" Then lvi.SubItems(CInt(propRel(k, 5))).Text = CType(xsheet.Cells(i + 1, CInt(propRel(k, 4))), Excel.Range).Text.ToString.Trim
                    Next
                    For k = 1 To UBound(propRel, 1)
                        'i +1 是为了跳过标题行
                        objdata = CType(xsheet.Cells(i + 1, CInt(propRel(k, 4))), Excel.Range)
                        ' propRel rows with an empty key, such as row 0 or unused rows, are
                        ' skipped.
                        If propRel(k, 2) <> "" Then
                            '取partid，检查是否用户输入
                            If propRel(k, 2) = "type" Then
                                ' Automatic classification reads the id sub-item of this row. It
                                ' is filled before the other columns of the row are read.
                                If bType Then
                                    '1、用户没有输入部件分类
                                    If objdata.Text.ToString.Trim = "" Then
                                        '根据包装器自动分类
                                        lvi.SubItems(CInt(propRel(k, 5))).Text = g_PartTypeProcess.GetPartType(Trim(lvi.SubItems(Me.GetPartidIndex(propRel)).Text), "", False)
                                        '2、用户输入的部件分类是某一个部件类型
                                    ElseIf PartTypeCheck(objdata.Text.ToString.Trim) Then
                                        ' A type that exists in the dictionary is kept as the user
                                        ' typed it, after trimming.
                                        lvi.SubItems(CInt(propRel(k, 5))).Text = objdata.Text.ToString.Trim
                                        '3、用户输入的部件分类不是部件类型，则按照包装器自动分类
                                    Else
                                        lvi.SubItems(CInt(propRel(k, 5))).Text = g_PartTypeProcess.GetPartType(Trim(lvi.SubItems(Me.GetPartidIndex(propRel)).Text), "", False)
                                    End If
                                Else
                                    ' When bType is False, the cell is ignored and the type always
                                    ' comes from GetPartType applied to this row's id.
                                    lvi.SubItems(CInt(propRel(k, 5))).Text = g_PartTypeProcess.GetPartType(Trim(lvi.SubItems(Me.GetPartidIndex(propRel)).Text), "", False)
                                End If
                            Else
                                '默认设置成当前的时间
                                If propRel(k, 2) = "createtime" And objdata.Text.ToString = "" Then
                                    ' An empty createtime cell is filled with DelCommFunc.DatNow.
                                    lvi.SubItems(CInt(propRel(k, 5))).Text = DelCommFunc.DatNow
                                Else
                                    lvi.SubItems(CInt(propRel(k, 5))).Text = objdata.Text.ToString.Trim
                                End If
                            End If

                        End If
                    Next
                Next
            End If
            ' Columns with an empty header are hidden by setting their width to 0 instead of being
            ' removed, so the stored column indices remain valid.
            For i = 1 To LvData.Columns.Count
                If LvData.Columns(i - 1).Text = "" Then LvData.Columns(i - 1).Width = 0
            Next
            ' The workbook is closed, the references are dropped and a collection is forced so the
            ' interop objects can be released. TsbInput is enabled only at the end of this path;
            ' the early exits leave it unchanged.
            xbook.Close()
            xlApp = Nothing
            objdata = Nothing
            System.GC.Collect()
            Me.Cursor = Cursors.Default
            PnlProgress.Visible = False
            TsbInput.Enabled = True
        End If
    End Sub

    Private Function DownLoadMod(ByVal modName As String) As String
        Dim dictName As String = String.Empty
        Dim FtpName As String = String.Empty
        Dim strFilePath As String = String.Empty
        ' model is searched from index 1, and the first entry whose dictOid starts with the
        ' trimmed modName is used. Its document is named dictOid followed by "_structure"; if no
        ' entry matches, both names stay empty.
        For i As Integer = 1 To UBound(model)
            If model(i).dictOid.StartsWith(modName.Trim) Then
                '模板固定对应一个文档 ，格式：modeName_structure
                FtpName = DocCommFunc.GetDrwFile(model(i).dictOid.Trim & "_structure", "1111", "")
                dictName = model(i).dictOid.Trim & "_structure"
                Exit For
            End If
        Next
        ' The user picks a save location, with FtpName suggested and an xls filter. An empty
        ' result means cancel, and the function returns Nothing.
        strFilePath = Trim(UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_downloadtxt"), FtpName, ResourceComm.GetResourceInfo("C_Fxls"), SaveFile, True))
        If strFilePath = "" Then
            Exit Function
        End If
        ' Only the folder is kept; for example, "C:\tmp\a.xls" becomes "C:\tmp".
        strFilePath = Mid(strFilePath, 1, InStrRev(strFilePath, "\") - 1)
        ' The file is copied into that folder. On failure a message is shown and the function
        ' returns Nothing.
        If (DocCommFunc.GetFileToLocal(dictName, FtpName, "1111", False, "", strFilePath, "") = False) Then
            MsgBox("    " & ResourceComm.GetResourceInfo("C_SLoadFault"), MsgBoxStyle.Information)
            Exit Function
        End If
        MsgBox("     " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
        ' On success the server file name is returned.
        DownLoadMod = FtpName
    End Function
End Class

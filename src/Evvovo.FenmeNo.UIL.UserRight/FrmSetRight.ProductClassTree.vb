' Fills the lvPChild tree list with one role's permissions on product subclasses: one root node
' per product type and one child node per subclass, with each cell showing yes or no for one
' permission bit. Columns are built first, either from the bits that g_RightClass.GetRepower
' returns into objRight when isRepower is set, or as a fixed list that grows with the configure
' and photo switches in g_FunctionConfig. Rows are then filled from PDMProduct.GetPrdType and
' PDMProductCategory.GetSubCategory, and each subclass's bitmask is read through
' g_RightClass.GetRoleRight for m_roleId. Row filling depends on the column layout just built,
' because cells are matched to columns by position and, in repower mode, by the bit value at the
' front of each column's Name.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.UIL.Common

Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class FrmSetRight
    Inherits CustomForm

#Region " 成员变量，常量 "

#End Region

#Region "产品大类及其子类的权限操作"
    ''' <summary>
    ''' Rebuilds both the columns and the nodes of lvPChild from scratch, so it can be called again
    ''' whenever the role or mode changes. The shared fields isRepower, objRight, m_roleId and power
    ''' steer both halves, and the two halves must agree on the column order.
    ''' </summary>
    Private Sub InitProductChild()
        Dim I As Integer
        Dim j As Integer
        Dim m As Integer
        Dim strName As String
        Dim objNodeRoot As TreeListNode
        Dim objPDMProductCategory As PDMProductCategory
        Dim objPDMProduct As PDMProduct
        Dim subBaseDataSet As BaseDataSet
        Dim objCol As Collection
        ' GetPrdType fills this two-dimensional array. It stays Nothing when there are no product
        ' types, and the root loop below checks for that.
        Dim rtnPrdType(,) As String = Nothing
        Dim categoryTag As String
        Dim strColumn() As String
        Dim objLvwColumn As TreeListColumn
        Dim index As Integer
        ' Counter handed to TreeListAddColumn with each new column. In fixed mode it goes up once
        ' per column; in repower mode it goes up once per name column and once per objRight entry.
        index = 0
        '清空现有内容 
        lvPChild.Columns.Clear()
        ' Resets objRight to a one-slot array so that UBound(objRight) is 1 unless GetRepower
        ' resizes it. Entries from 1 upward are the ones read below.
        ReDim objRight(1)
        If isRepower Then
            ' Only in repower mode are the grantable rights for the "prdcat" object loaded into
            ' objRight. Without this call, the array keeps the placeholder from the ReDim above.
            g_RightClass.GetRepower(objRight, "prdcat", "", m_roleId)
        End If
        ' Column 0 is a hidden "Check" column. Every node array below therefore starts with 0 for
        ' it, and permission columns begin at position 2, after the name column at position 1.
        objLvwColumn = lvPChild.Columns.AddField("Check")
        objLvwColumn.VisibleIndex = -1
        ' The repower branch runs only when objRight holds more than slot 0. When isRepower is
        ' True but UBound is 0, neither branch runs and only the Check column is added.
        If isRepower And UBound(objRight) <> 0 Then
            '添加列头
            Call TreeListAddColumn(lvPChild, GetResourceInfo("C_oidName"), "", 2000, False, index)
            index = index + 1
            ' Each objRight entry adds one column per bit set in its objrights mask. The order is
            ' fixed: 1, 2, 4, 8, 16, 32, 64, 256, then the configure bits and the photo bits. For
            ' example, a mask of 6 adds only the view and update subclass columns.
            For j = 1 To UBound(objRight)
                If (objRight(j).objrights And 1) = 1 Then
                    ' The second argument becomes the column's Name, in the form "bit,field", such
                    ' as "1,objcreate". The row loop later splits it on the comma and uses the
                    ' number to test the role's bitmask.
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("M_subClass"), 1 & ",objcreate", 80, False, index)
                End If
                If (objRight(j).objrights And 2) = 2 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_view") & GetResourceInfo("M_subClass"), 2 & ",objview", 80, False, index)
                End If
                If (objRight(j).objrights And 4) = 4 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("M_subClass"), 4 & ",objchange", 80, False, index)
                End If
                If (objRight(j).objrights And 8) = 8 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("M_subClass"), 8 & ",objdelete", 80, False, index)
                End If
                If (objRight(j).objrights And 16) = 16 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("M_product"), 16 & ",objcopy", 80, False, index)
                End If
                If (objRight(j).objrights And 32) = 32 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_view") & GetResourceInfo("C_ProduStruc"), 32 & ",objbroadcast", 80, False, index)
                End If
                If (objRight(j).objrights And 64) = 64 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("M_product"), 64 & ",objwebaccess", 80, False, index)
                End If
                If (objRight(j).objrights And 256) = 256 Then
                    TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("M_product"), 256 & ",objdownload", 80, False, index)
                End If
                ' The configure-status bits 512 to 4096 get columns only when that feature is
                ' enabled, even if objrights has them set.
                If g_FunctionConfig.HasConfigure Then
                    If (objRight(j).objrights And 512) = 512 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("C_configstatus"), 512 & ",objdisuse", 80, False, index)
                    End If
                    If (objRight(j).objrights And 1024) = 1024 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("C_configstatus"), 1024 & ",objOutVer", 80, False, index)
                    End If
                    If (objRight(j).objrights And 2048) = 2048 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_copy") & GetResourceInfo("C_configstatus"), 2048 & ",objnowkf", 80, False, index)
                    End If
                    If (objRight(j).objrights And 4096) = 4096 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("C_configstatus"), 4096 & ",objsetright", 80, False, index)
                    End If
                End If
                ' The order bits 8192 to 262144 get columns only when the photo feature is
                ' enabled.
                If g_FunctionConfig.HasPhoto Then '影像
                    If (objRight(j).objrights And 8192) = 8192 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("C_Orders"), 8192 & ",objCreateOrder", 80, False, index)
                    End If
                    If (objRight(j).objrights And 16384) = 16384 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_view") & GetResourceInfo("C_Orders"), 16384 & ",objViewOrder", 80, False, index)
                    End If
                    If (objRight(j).objrights And 32768) = 32768 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("C_Orders"), 32768 & ",objModifyOrder", 80, False, index)
                    End If
                    If (objRight(j).objrights And 65536) = 65536 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_copy") & GetResourceInfo("C_Orders"), 65536 & ",objCopyOrder", 80, False, index)
                    End If
                    If (objRight(j).objrights And 131072) = 131072 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("C_Orders"), 131072 & ",objDeleteOrder", 80, False, index)
                    End If
                    If (objRight(j).objrights And 262144) = 262144 Then
                        TreeListAddColumn(lvPChild, GetResourceInfo("C_lockun") & GetResourceInfo("C_Orders"), 262144 & ",objLockOrder", 80, False, index)
                    End If
                End If
                index = index + 1
            Next
        ElseIf isRepower = False Then
            ' Fixed layout used outside repower mode: the name column, then eight base permission
            ' columns in the same bit order that the row code tests. These Names are empty, so the
            ' cells are filled purely by position.
            TreeListAddColumn(lvPChild, GetResourceInfo("C_oidName"), "", 2000, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("M_subClass"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_view") & GetResourceInfo("M_subClass"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("M_subClass"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("M_subClass"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("M_product"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_view") & GetResourceInfo("C_ProduStruc"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("M_product"), "", 80, False, index)
            index = index + 1
            TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("M_product"), "", 80, False, index)
            index = index + 1
            ' Adds four configure columns, matching the four configure checks in the row code.
            If g_FunctionConfig.HasConfigure Then
                TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("C_configstatus"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("C_configstatus"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_copy") & GetResourceInfo("C_configstatus"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("C_configstatus"), "", 80, False, index)
                index = index + 1
            End If
            ' Adds six order columns, matching the six photo checks in the row code. This gives 8,
            ' 12, 14 or 18 permission columns in total, which match the four fixed AppendNode
            ' shapes below.
            If g_FunctionConfig.HasPhoto Then '影像
                TreeListAddColumn(lvPChild, GetResourceInfo("C_create") & GetResourceInfo("C_Orders"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_view") & GetResourceInfo("C_Orders"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_update") & GetResourceInfo("C_Orders"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_copy") & GetResourceInfo("C_Orders"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_delete") & GetResourceInfo("C_Orders"), "", 80, False, index)
                index = index + 1
                TreeListAddColumn(lvPChild, GetResourceInfo("C_lockun") & GetResourceInfo("C_Orders"), "", 80, False, index)
                index = index + 1
            End If
        End If
        '清空现有内容
        lvPChild.Nodes.Clear()
        ' One category object is reused for every product type; only its CategoryName is changed
        ' before each GetSubCategory call.
        objPDMProductCategory = New PDMProductCategory
        objPDMProduct = New PDMProduct
        objCol = New Collection
        ' Loads the product types into rtnPrdType. The loop below reads the type name from row 2
        ' of the first dimension.
        objPDMProduct.GetPrdType(rtnPrdType)
        If Not IsNothing(rtnPrdType) Then
            ' Runs over the second dimension starting at 1, so slot 0 is never read.
            For m = 1 To UBound(rtnPrdType, 2)
                strName = rtnPrdType(2, m)
                ' Root node for a product type. The -1 parent puts it at the top level. Its cells
                ' are the Check value 0, the type name, and a fixed label in the third column.
                objNodeRoot = lvPChild.AppendNode(New Object() {0, strName, "[产品大类]"}, -1)
                ' The "root" and "leaf" tags tell product-type nodes apart from subclass nodes.
                objNodeRoot.Tag = "root"
                objPDMProductCategory.CategoryName = strName
                ' Gets the subclasses of the current type as a BaseDataSet. Its current row is
                ' advanced by MoveNext at the end of each pass.
                subBaseDataSet = objPDMProductCategory.GetSubCategory(True)
                If subBaseDataSet.RecordCount > 0 Then
                    For i = 0 To subBaseDataSet.RecordCount - 1
                        ' Reads the current row rather than indexing by i. This works only because
                        ' MoveNext below moves the cursor forward once per pass.
                        strName = subBaseDataSet.CurrentDataRow().Item("categoryname").ToString
                        ' The right key is "prdcat" followed by the subclass name, so each
                        ' subclass has its own bitmask for the role.
                        categoryTag = "prdcat" & strName
                        ' Stores the role's bitmask in the shared power field, overwriting any
                        ' earlier value. The plain power references further down read this same
                        ' member.
                        Me.power = g_RightClass.GetRoleRight(m_roleId, categoryTag)
                        ' The collection is reused for every subclass, so it must be emptied
                        ' before this row's yes/no values are added.
                        objCol.Clear()
                        ' A mask of zero or less skips all bit tests and fills the row with "no".
                        If Me.power > 0 Then
                            If isRepower And UBound(objRight) <> 0 Then
                                ' Runs over positions 2 to Count-1, which are the permission
                                ' columns after Check and name. For example, the Name
                                ' "4,objchange" gives bit 4; with power 5 the cell is "yes",
                                ' because 5 And 4 = 4.
                                For j = 1 To lvPChild.Columns.Count - 2
                                    strColumn = Split(Trim(lvPChild.Columns.Item(j + 1).Name), ",")
                                    If (Me.power And CInt(strColumn(0))) = CInt(strColumn(0)) Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                Next
                            Else
                                ' Fixed mode tests the bits in the same order the fixed columns
                                ' were added. For example, power 5 gives yes, no, yes, no, then no
                                ' for the remaining base bits.
                                If (Me.power And 1) = 1 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                If (Me.power And 2) = 2 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                If (Me.power And 4) = 4 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                If (Me.power And 8) = 8 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If

                                If (Me.power And 16) = 16 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                If (Me.power And 32) = 32 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                If (Me.power And 64) = 64 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                If (Me.power And 256) = 256 Then
                                    objCol.Add(GetResourceInfo("M_yes"))
                                Else
                                    objCol.Add(GetResourceInfo("M_no"))
                                End If
                                ' These checks use the same feature switches as the columns, so
                                ' the number of values always matches the fixed layout.
                                If g_FunctionConfig.HasConfigure Then
                                    If (power And 512) = 512 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 1024) = 1024 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 2048) = 2048 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 4096) = 4096 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                End If
                                If g_FunctionConfig.HasPhoto Then '影像
                                    If (power And 8192) = 8192 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 16384) = 16384 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 32768) = 32768 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 65536) = 65536 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 131072) = 131072 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                    If (power And 262144) = 262144 Then
                                        objCol.Add(GetResourceInfo("M_yes"))
                                    Else
                                        objCol.Add(GetResourceInfo("M_no"))
                                    End If
                                End If
                            End If
                        Else
                            ' Adds Count-1 "no" values. This covers every permission column, with
                            ' a spare entry that is never read, because node arrays take only as
                            ' many items as there are permission columns.
                            For j = 1 To lvPChild.Columns.Count - 1
                                objCol.Add(GetResourceInfo("M_no"))
                            Next
                        End If
                        ' Repower rows are sized from the actual column count. VB's Collection is
                        ' 1-based, so objCol(1) goes into position 2.
                        If isRepower And UBound(objRight) <> 0 Then
                            ' One slot per column: slot 0 is the hidden Check value, slot 1 is the
                            ' name, and the rest are permission cells.
                            Dim nodeData(lvPChild.Columns.Count - 1) As Object
                            nodeData(0) = 0
                            nodeData(1) = strName
                            For j = 2 To lvPChild.Columns.Count - 1
                                nodeData(j) = objCol(j - 1)
                            Next
                            lvPChild.AppendNode(nodeData, objNodeRoot).Tag = "leaf"
                        ElseIf g_FunctionConfig.HasConfigure And g_FunctionConfig.HasPhoto Then '影像
                            ' Both features are on: 8 base, 4 configure and 6 order values.
                            lvPChild.AppendNode(New Object() {0, strName, objCol(1), objCol(2), objCol(3), objCol(4), objCol(5), objCol(6), objCol(7), objCol(8), objCol(9), objCol(10), objCol(11), objCol(12), objCol(13), objCol(14), objCol(15), objCol(16), objCol(17), objCol(18)}, objNodeRoot).Tag = "leaf"
                        ElseIf Not g_FunctionConfig.HasConfigure And g_FunctionConfig.HasPhoto Then
                            ' Photo only: 8 base and 6 order values.
                            lvPChild.AppendNode(New Object() {0, strName, objCol(1), objCol(2), objCol(3), objCol(4), objCol(5), objCol(6), objCol(7), objCol(8), objCol(9), objCol(10), objCol(11), objCol(12), objCol(13), objCol(14)}, objNodeRoot).Tag = "leaf"
                        ElseIf g_FunctionConfig.HasConfigure And Not g_FunctionConfig.HasPhoto Then
                            ' Configure only: 8 base and 4 configure values.
                            lvPChild.AppendNode(New Object() {0, strName, objCol(1), objCol(2), objCol(3), objCol(4), objCol(5), objCol(6), objCol(7), objCol(8), objCol(9), objCol(10), objCol(11), objCol(12)}, objNodeRoot).Tag = "leaf"
                        Else
                            ' Neither feature is on: only the 8 base values.
                            lvPChild.AppendNode(New Object() {0, strName, objCol(1), objCol(2), objCol(3), objCol(4), objCol(5), objCol(6), objCol(7), objCol(8)}, objNodeRoot).Tag = "leaf"
                        End If
                        ' Moves the data set cursor forward so that the next pass's CurrentDataRow
                        ' reads the next subclass.
                        subBaseDataSet.MoveNext()
                    Next
                End If
            Next
        End If

    End Sub

#End Region

End Class

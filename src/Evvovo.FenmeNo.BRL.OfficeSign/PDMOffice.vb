' Exports permission data and list-view contents to new Excel workbooks through COM automation.
' Each export starts a visible Excel instance, fills cells row by row and saves to the given path.
' RightsOutPut walks one flat collection of class rights many times, once per report section. Each
' pass picks entries by the trimmed, lower-cased class id or its prefix and turns each set
' permission bit into a label from ResourceComm. The counters rowIndex and colIndex carry the
' write position from one section to the next, so the order of the sections fixes the sheet
' layout. ProjectOutput copies two list views onto two named sheets of one workbook.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' Excel及其他Office相关操作
''' </summary>
Public Class PDMOffice

    ''' <summary>
    ''' 用户和组的权限设置输出
    ''' </summary>
    ''' <param name="fileName">文件名</param>
    ''' <param name="objRights">用户和组权限</param>
    ''' <param name="partPropCol">零件属性权限col</param>
    Public Shared Sub RightsOutPut(ByVal fileName As String, ByVal objRights As Collection, ByVal partPropCol As Collection, _
    ByVal propRightCol As Collection, ByVal hasObjRight As Boolean, ByVal objCls() As PDMGlobal.RightsObj)

        ' Builds a single sheet from top to bottom. It writes the objRights sections (partmaster,
        ' wkfins, other wkf ids, cfgvar, view ids, prdcat ids, other prd ids, remaining classes,
        ' putout/change ids), then per-object rights from objCls when hasObjRight is True, then
        ' part-property rights from propRightCol and partPropCol. Items of the Collections are
        ' read late-bound, so each must expose the members used below (Objclassid, Objclassname,
        ' objright, Proptype, propRight, propname, propId, propoperate, propvalue).
        Dim xlApp As Excel.Application
        Dim wksheets As Excel.Sheets
        Dim wkbook As Excel._Workbook
        Dim wksheet As Excel._Worksheet
        Dim wkbooks As Excel.Workbooks
        Dim rowIndex As Integer     '当前操作的行索引
        Dim colIndex As Integer     '当前操作的列索引
        ' i, j, k and c are reused as loop counters across sections; k also supplies the first
        ' section row before it becomes a counter.
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim c As Integer

        ' The Excel objects are created before the Try, so a failure while starting Excel or
        ' adding the workbook reaches the caller without going through the Catch below. The
        ' instance is made visible at once and nothing in this method closes it.
        xlApp = New Excel.Application
        xlApp.Visible = True
        wkbooks = xlApp.Workbooks
        ' xlWBATWorksheet creates a workbook that holds a single worksheet, so Item(1) below is
        ' the only sheet and every section goes onto it.
        wkbook = wkbooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)
        wksheets = wkbook.Worksheets
        wksheet = wksheets.Item(1)
        Try
            ' Row 1 carries the report title; sections start at row 2.
            wksheet.Cells(1, 1) = ResourceComm.GetResourceInfo("M_UserObjRightInformation")

            k = 2
            rowIndex = k

            ' Heading of the partmaster section on row 2; its labels go on row 3.
            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfoReplace("M_UserHavePartRightIs")

            rowIndex = rowIndex + 1

            '权限设置中的零件权限
            For i = 1 To objRights.Count
                ' Each pass restarts at column 1, and rowIndex is not advanced inside this loop.
                ' Labels of every matching entry are written starting at column 1 of the same row,
                ' and the row moves on only after the loop.
                colIndex = 1

                ' The match ignores case and surrounding spaces, so " PartMaster " is selected
                ' too. Items are Object, so Objclassid and objright are resolved at run time and a
                ' missing member throws. Labels are written compactly: only set bits produce a
                ' cell, each taking the next column. For example, objright holding objcreate and
                ' objdelete gives C_create in column 1 and C_delete in column 2, with no gap left
                ' for checkout.
                If LCase(Trim(objRights.Item(i).Objclassid)) = "partmaster" Then '零件权限
                    ' Bit test: ANDing with the flag keeps just that bit, and equality with the
                    ' flag means it is set whatever the other bits hold.
                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout")
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete")
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy")
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objderictcheckin) = objAccessEnum.objderictcheckin Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin")
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objupgradecheckout) = objAccessEnum.objupgradecheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_upgradecheckout")
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objdisuse) = objAccessEnum.objdisuse Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse") '作废
                        colIndex = colIndex + 1
                    End If
                End If
            Next
            ' Two increments after a compact section: the first leaves the label row and the
            ' second leaves a blank separator row before the next heading.
            rowIndex = rowIndex + 1

            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnAllModIs")
            rowIndex = rowIndex + 1

            '事项实例的权限
            For i = 1 To objRights.Count
                ' Same compact layout as the partmaster section, for entries whose trimmed,
                ' lower-cased id is exactly wkfins. The row is again not advanced inside the loop.
                colIndex = 1

                If LCase(Trim(objRights.Item(i).Objclassid)) = "wkfins" Then '事例

                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create") '创建
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view") '查找
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete") '删除
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        ' In this section objcheckout is shown as C_update, and objcopy below as
                        ' C_saveas. The label for a bit depends on the section, not on the bit
                        ' alone.
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_update") '修改
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_saveas") '另存
                        colIndex = colIndex + 1
                    End If
                End If
            Next
            rowIndex = rowIndex + 1
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnModExampleIs")
            rowIndex = rowIndex + 1
            ' Header row of a table. Unlike the compact sections above, the data rows below write
            ' either a label or an empty string in every column, so each value stays under its
            ' header.
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_object") '对象
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundExample") '查找实例
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ViewExample") '查看实例
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteExample") '删除实例
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_pause") '撤回
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_cancel") '作废
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_creaPersonDel") '创建人删除
            ' Data rows start directly below the header.
            rowIndex = rowIndex + 1
            colIndex = 1

            For i = 1 To objRights.Count
                colIndex = 1
                ' Ids that start with wkf, except exactly wkfins, get one row each. The first cell
                ' shows the id without its first three characters, so "wkfOrder" shows "Order".
                ' Right and Len work on the untrimmed id while the prefix test uses the trimmed
                ' one, so only ids without leading spaces lose exactly the prefix.
                If LCase(Left(Trim(objRights.Item(i).Objclassid), 3)) = "wkf" And LCase(Trim(objRights.Item(i).Objclassid)) <> "wkfins" Then '事项实例之外的单据类型
                    wksheet.Cells(rowIndex, colIndex) = Right(objRights.Item(i).Objclassid, Len(objRights.Item(i).Objclassid) - 3)
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundExample")
                    Else
                        ' An empty string is written instead of skipping the cell. This keeps
                        ' later labels in their header columns: an entry with only objview set
                        ' still shows M_ViewExample in column 3.
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ViewExample")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteExample")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    ' objcheckout fills the fifth column (C_pause) and objcopy the sixth
                    ' (C_cancel), in the order of the header row built above. Reordering either
                    ' side without the other would put labels under the wrong headings.
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_pause")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_cancel")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    ' objnoice fills the seventh and last column, under M_creaPersonDel.
                    If (objRights.Item(i).objright And objAccessEnum.objnoice) = objAccessEnum.objnoice Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_creaPersonDel")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    ' rowIndex advances only for matched entries, so the rows stay contiguous
                    ' however many unrelated entries lie between them in objRights.
                    rowIndex = rowIndex + 1
                End If
            Next
            ' After a table loop rowIndex already points past the last data row, so a single
            ' increment is enough to leave one blank row.
            rowIndex = rowIndex + 1

            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnConfigurationVarIs")  '用户对配置变量Class有下列权限：
            ' The cfgvar section has no table header and uses the compact layout again, with its
            ' labels on this one row.
            rowIndex = rowIndex + 1
            For i = 1 To objRights.Count
                colIndex = 1
                ' The match is exact (after Trim and LCase). The mapping is objcreate to find
                ' group, objview to delete group, objcheckout to find variable, objcopy to change
                ' variable, objdelete to delete variable and objnoice to change group. So the
                ' label order follows the order of these tests, not bit order.
                If LCase(Trim(objRights.Item(i).Objclassid)) = "cfgvar" Then

                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundConfigurationGroup") '查找配置组
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteConfigurationGroup") '删除配置组
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundConfigurationVar") '查找配置变量
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeConfigurationVar") '更改配置变量
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteConfigurationVar") '删除配置变量
                        colIndex = colIndex + 1
                    End If
                    If (objRights.Item(i).objright And objAccessEnum.objnoice) = objAccessEnum.objnoice Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeConfigurationGroup") '更改配置组信息
                        colIndex = colIndex + 1
                    End If

                End If
            Next
            ' Compact section again, so two increments are needed for one blank row.
            rowIndex = rowIndex + 1
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnViewTypeIs") '用户对视图类型有下列权限：
            rowIndex = rowIndex + 1
            ' The view table has five columns: object name, then one column each for objcreate,
            ' objview, objupgradecheckout and objcheckout, in that order in the loop below.
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_object") '对象
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundView") '查找视图
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanView") '浏览视图
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_upgrCheoutEd") '更新签出签入/更新加密
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeView") '更改视图
            rowIndex = rowIndex + 1
            colIndex = 1

            For i = 1 To objRights.Count
                colIndex = 1
                ' Ids starting with view (case-insensitive after trimming) get one row each, with
                ' four characters stripped from the shown name, so "viewDesign" shows "Design".
                ' The same leading-space caveat as the wkf table applies.
                If LCase(Left(Trim(objRights.Item(i).Objclassid), 4)) = "view" Then
                    wksheet.Cells(rowIndex, colIndex) = Right(objRights.Item(i).Objclassid, Len(objRights.Item(i).Objclassid) - 4)
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundView") '查找视图
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanView")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    ' objupgradecheckout fills the fourth column and objcheckout the fifth,
                    ' matching the header order built above.
                    If (objRights.Item(i).objright And objAccessEnum.objupgradecheckout) = objAccessEnum.objupgradecheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_upgrCheoutEd")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeView") '更改视图
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    rowIndex = rowIndex + 1
                End If
            Next
            ' One increment gives one blank row, since the view loop already moved past its last
            ' data row.
            rowIndex = rowIndex + 1

            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnProductSubclassIs")
            rowIndex = rowIndex + 1
            ' The product-subclass table has nine columns: the name followed by eight permission
            ' columns, tested below in the same order.
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_object") '对象
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundSubclass") '查找子类
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanSubclass")
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeSubclass") '更改子类
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteSubclass") '删除子类
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundProduct") '查找产品
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanProduct") '浏览产品
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeProduct") '更新
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteProduct") '删除产品

            rowIndex = rowIndex + 1
            colIndex = 1
            For i = 1 To objRights.Count

                colIndex = 1

                ' Ids starting with prdcat get one row here with six characters stripped, so
                ' "prdcatBolt" shows "Bolt". These ids are kept out of the product table further
                ' down by its own prdcat test.
                If LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) = "prdcat" Then '产品子类
                    wksheet.Cells(rowIndex, colIndex) = Right(objRights.Item(i).Objclassid, Len(objRights.Item(i).Objclassid) - 6)
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundSubclass") '查找子类
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        ' When objview is clear nothing is written to this cell. On a freshly
                        ' added sheet the cell is already empty, so the following columns still
                        ' line up.
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanSubclass")
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeSubclass")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteSubclass")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundProduct")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objnoice) = objAccessEnum.objnoice Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanProduct")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    ' objfromhistory fills the M_ChangeProduct column and objdwnload the
                    ' M_DeleteProduct column. These are the last two of the nine columns.
                    If (objRights.Item(i).objright And objAccessEnum.objfromhistory) = objAccessEnum.objfromhistory Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeProduct")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdwnload) = objAccessEnum.objdwnload Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteProduct")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    rowIndex = rowIndex + 1
                End If
            Next

            rowIndex = rowIndex + 1

            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnProductIs")  '用户对产品有下列权限：
            rowIndex = rowIndex + 1
            ' The product table has ten columns, and its permission headers are in the order the
            ' loop below tests the bits. That order is objcreate, objcheckout, objview, objdelete,
            ' objcopy, objnoice, objfromhistory, objdwnload, objdisuse.
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_object") '对象
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundConfigurationState") '查找状态
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeConfigurationState") '更改状态
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_CopyConfigurationState") '拷贝状态
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteConfigurationState") '删除状态
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundOrderBOM") '查找订货BOM
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanOrderBOM") '浏览订货BOM
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeOrderBOM") '更改订货BOM
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_CopyOrderBOM") '拷贝订货BOM
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteOrderBOM") '删除订货BOM
            rowIndex = rowIndex + 1

            colIndex = 1

            For i = 1 To objRights.Count
                colIndex = 1
                ' Takes ids that start with prd but not prdcat. "prdX" lands here showing "X"
                ' after removing three characters, while "prdcatX" goes only to the subclass table
                ' above.
                If LCase(Left(Trim(objRights.Item(i).Objclassid), 3)) = "prd" And LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) <> "prdcat" Then '产品而不是产品子类
                    wksheet.Cells(rowIndex, colIndex) = Right(objRights.Item(i).Objclassid, Len(objRights.Item(i).Objclassid) - 3)
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundConfigurationState") '查找状态
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    ' objcheckout is tested before objview so that the change-state label sits in
                    ' column 3 and the copy-state label in column 4, matching the header row.
                    If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeConfigurationState") '更改状态
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_CopyConfigurationState") '拷贝状态
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteConfigurationState") '删除状态
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundOrderBOM") '查找订货BOM
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objnoice) = objAccessEnum.objnoice Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanOrderBOM") '浏览订货BOM
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objfromhistory) = objAccessEnum.objfromhistory Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeOrderBOM")  '更改订货BOM
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdwnload) = objAccessEnum.objdwnload Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_CopyOrderBOM") '拷贝订货BOM
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If

                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdisuse) = objAccessEnum.objdisuse Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteOrderBOM") '删除订货BOM
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    rowIndex = rowIndex + 1
                End If

            Next
            ' One increment gives one blank row, since the product loop already moved past its
            ' last row.
            rowIndex = rowIndex + 1

            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfoReplace("M_UserHasRightOnTClassIs")
            rowIndex = rowIndex + 1
            ' The general table has twelve columns: raw id, class name, then ten permission
            ' columns in the order the loop below tests them.
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ObjId") '对象ID
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ObjName") '即对象名
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create") '创建
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view") '查找
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout") '检出
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete") '删除
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_notice") '发布
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy") '拷贝
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_download") '下载
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse") '作废
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin") '直接签入
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_favorites") '加入收藏夹
            rowIndex = rowIndex + 1
            colIndex = 1
            '零件、产品(排除打开产品目录时获取的产品)、产品配置状态、订货BOM、配置BOM、图档、产品子类和用户有权限创建的事件类型(零件、产品和事项类型除外)
            For i = 1 To objRights.Count
                ' Each entry not claimed by an earlier section lands here. The nested tests drop
                ' an id equal to prj or to cfgvar, partmaster or wkfins, and any id starting with
                ' putout, change, view, wkf or prd. Both the raw Objclassid and Objclassname are
                ' written, so this table shows ids without any prefix removed.
                colIndex = 1
                ' Entries whose trimmed id is exactly prj are excluded here and are selected by no
                ' other objRights section, so they do not appear anywhere in the sheet.
                If LCase(Trim(objRights.Item(i).Objclassid)) <> "prj" Then
                    If LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) <> "putout" And LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) <> "change" Then '非外部图档

                        If LCase(Trim(objRights.Item(i).Objclassid)) <> "cfgvar" And LCase(Trim(objRights.Item(i).Objclassid)) <> "partmaster" _
                        And LCase(Trim(objRights.Item(i).Objclassid)) <> "wkfins" Then '排除配置变量、零件和事项实例
                            If LCase(Left(Trim(objRights.Item(i).Objclassid), 4)) <> "view" Then '排除各种视图类型
                                If LCase(Left(Trim(objRights.Item(i).Objclassid), 3)) <> "wkf" Then '排除事件单据和事件类型
                                    If LCase(Left(Trim(objRights.Item(i).Objclassid), 3)) <> "prd" Then '排除产品配置状态
                                        If LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) <> "prdcat" Then '排除产品子类
                                            wksheet.Cells(rowIndex, colIndex) = objRights.Item(i).Objclassid
                                            colIndex = colIndex + 1
                                            wksheet.Cells(rowIndex, colIndex) = objRights.Item(i).Objclassname
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view")
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout")
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete") '删除
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            ' objnoice fills column 7 (C_notice) and objcopy
                                            ' column 8. Trace for one row: id 1, name 2, create 3,
                                            ' view 4, checkout 5, delete 6, notice 7, copy 8,
                                            ' download 9, disuse 10, direct check-in 11, favorites
                                            ' 12.
                                            If (objRights.Item(i).objright And objAccessEnum.objnoice) = objAccessEnum.objnoice Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_notice") '发布
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy") '复制
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objdwnload) = objAccessEnum.objdwnload Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_download") '下载
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objdisuse) = objAccessEnum.objdisuse Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse") '作废
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            If (objRights.Item(i).objright And objAccessEnum.objderictcheckin) = objAccessEnum.objderictcheckin Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin") '直接签入
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            ' objfromhistory is shown as C_favorites in column 12,
                                            ' the last header column.
                                            If (objRights.Item(i).objright And objAccessEnum.objfromhistory) = objAccessEnum.objfromhistory Then
                                                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_favorites") '加入收藏夹
                                            Else
                                                wksheet.Cells(rowIndex, colIndex) = ""
                                            End If
                                            colIndex = colIndex + 1
                                            rowIndex = rowIndex + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Single increment, because the general loop advances rowIndex for each row it writes.
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnSystemTClassIs")
            rowIndex = rowIndex + 1
            ' This table has nine columns. Compared with the general table it has no checkout,
            ' copy or disuse columns, and the loop below skips those bits to match.
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ObjId") '对象ID
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ObjName") '即对象名
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create") '创建
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view") '查找
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete") '删除
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_notice") '发布
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_download") '下载
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin") '直接签入
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_favorites") '加入收藏夹
            rowIndex = rowIndex + 1
            colIndex = 1

            '外部图纸和文档,授权许可,比较差异后生成的比较结果文档
            For i = 1 To objRights.Count
                colIndex = 1
                ' Ids starting with putout or change go here. Each row shows the raw id and the
                ' class name, followed by seven permission columns.
                If LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) = "putout" Or LCase(Left(Trim(objRights.Item(i).Objclassid), 6)) = "change" Then
                    wksheet.Cells(rowIndex, colIndex) = objRights.Item(i).Objclassid
                    colIndex = colIndex + 1
                    wksheet.Cells(rowIndex, colIndex) = objRights.Item(i).Objclassname
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objview) = objAccessEnum.objview Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1

                    If (objRights.Item(i).objright And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    ' objnoice fills column 6 under C_notice. objdwnload, objderictcheckin and
                    ' objfromhistory follow in columns 7 to 9.
                    If (objRights.Item(i).objright And objAccessEnum.objnoice) = objAccessEnum.objnoice Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_notice")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objdwnload) = objAccessEnum.objdwnload Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_download")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objderictcheckin) = objAccessEnum.objderictcheckin Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    colIndex = colIndex + 1
                    If (objRights.Item(i).objright And objAccessEnum.objfromhistory) = objAccessEnum.objfromhistory Then
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_favorites")
                    Else
                        wksheet.Cells(rowIndex, colIndex) = ""
                    End If
                    rowIndex = rowIndex + 1
                End If
            Next

            ' When hasObjRight is False this whole block is skipped and objCls is never read. When
            ' it is True, objCls is iterated in four passes that group the rows by kind.
            If hasObjRight Then
                rowIndex = rowIndex + 1
                wksheet.Cells(rowIndex, 1) = ResourceComm.GetResourceInfo("M_UserHasRightOnSpecificObjIS")
                rowIndex = rowIndex + 1
                ' The header names only two columns. The rows below are compact (only set bits
                ' written), so columns after the second have no fixed meaning.
                colIndex = 1
                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ObjId") '对象ID
                colIndex = colIndex + 1
                wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_oidStyle")
                rowIndex = rowIndex + 1
                colIndex = 1

                '零件、产品配置状态、订货BOM、配置BOM、图档
                For i = 1 To UBound(objCls)
                    ' The loops run from 1 to UBound, so element 0 of objCls is never read and
                    ' callers must fill the array from index 1. Selection here tests ObjClassName
                    ' while the first cell shows ObjClassId.
                    colIndex = 1
                    If LCase(Trim(objCls(i).ObjClassName)) = "partmaster" Then
                        wksheet.Cells(rowIndex, colIndex) = objCls(i).ObjClassId
                        colIndex = colIndex + 1
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("l") '(L)
                        colIndex = colIndex + 1
                        ' Literal masks are used here instead of objAccessEnum. Output order
                        ' follows the order of the tests, not bit order. ObjRight = 13 (1+4+8)
                        ' gives C_create, C_checkout and C_delete in columns 3 to 5. If both 2048
                        ' and 512 are set, C_derictcheckin comes before C_disuse.
                        If (objCls(i).ObjRight And 1) = 1 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(i).ObjRight And 4) = 4 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(i).ObjRight And 8) = 8 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(i).ObjRight And 16) = 16 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(i).ObjRight And 2048) = 2048 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(i).ObjRight And 1024) = 1024 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_upgradecheckout")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(i).ObjRight And 512) = 512 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse")
                            colIndex = colIndex + 1
                        End If
                        ' Each matching element advances one row here, unlike the compact
                        ' objRights sections.
                        rowIndex = rowIndex + 1
                    End If

                Next

                For j = 1 To UBound(objCls)
                    ' All partmaster rows come before any product rows, whatever their positions
                    ' in objCls, because each kind has its own pass. The prd prefix test here has
                    ' no prdcat exception, so prdcat names are listed with the product label.
                    If LCase(Left(Trim(objCls(j).ObjClassName), 3)) = "prd" Then
                        colIndex = 1
                        wksheet.Cells(rowIndex, colIndex) = objCls(j).ObjClassId
                        colIndex = colIndex + 1
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_product")
                        colIndex = colIndex + 1
                        If (objCls(j).ObjRight And 1) = 1 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundConfigurationState")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 4) = 4 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeConfigurationState") '更改状态
                            colIndex = colIndex + 1
                        End If
                        ' Mask 4 is tested before mask 2, so the change-state label comes before
                        ' the copy-state label when both bits are set.
                        If (objCls(j).ObjRight And 2) = 2 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_CopyConfigurationState")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 8) = 8 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteConfigurationState")  '删除状态
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 16) = 16 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_FoundOrderBOM") '查找订货BOM
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 32) = 32 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ScanOrderBOM")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 64) = 64 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_ChangeOrderBOM") '更改订货BOM
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 256) = 256 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_CopyOrderBOM") '拷贝订货BOM
                            colIndex = colIndex + 1
                        End If
                        If (objCls(j).ObjRight And 512) = 512 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_DeleteOrderBOM") '删除订货BOM
                            colIndex = colIndex + 1
                        End If
                        rowIndex = rowIndex + 1
                    End If
                Next

                For k = 1 To UBound(objCls)   '外部图档
                    ' k, used earlier as the first section row and as a counter, is reused again.
                    ' Names starting with change or putout are labelled M_sysDoucument.
                    If LCase(Left(Trim(objCls(k).ObjClassName), 6)) = "change" Or LCase(Left(Trim(objCls(k).ObjClassName), 6)) = "putout" Then
                        colIndex = 1
                        wksheet.Cells(rowIndex, colIndex) = objCls(k).ObjClassId
                        colIndex = colIndex + 1
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_sysDoucument")
                        colIndex = colIndex + 1
                        If (objCls(k).ObjRight And 1) = 1 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(k).ObjRight And 2) = 2 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(k).ObjRight And 8) = 8 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete")
                            colIndex = colIndex + 1
                        End If
                        ' Mask 32 maps to C_notice and mask 64 to C_favorites here, and the
                        ' favorites test runs last.
                        If (objCls(k).ObjRight And 32) = 32 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_notice")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(k).ObjRight And 256) = 256 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_download")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(k).ObjRight And 2048) = 2048 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(k).ObjRight And 64) = 64 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_favorites")
                            colIndex = colIndex + 1
                        End If
                        rowIndex = rowIndex + 1
                    End If
                Next
                For c = 1 To UBound(objCls)  '其他图档
                    ' Names that are not partmaster, not exactly prj and not starting with prd,
                    ' putout or change land here. Those excluded kinds are exactly what the three
                    ' passes above take. So an element whose name is not prj is written by exactly
                    ' one of the four passes, and a prj element by none.
                    If LCase(Trim(objCls(c).ObjClassName)) <> "partmaster" And LCase(Trim(objCls(c).ObjClassName)) <> "prj" _
                    And LCase(Left(Trim(objCls(c).ObjClassName), 3)) <> "prd" And LCase(Left(Trim(objCls(c).ObjClassName), 6)) <> "putout" _
                    And LCase(Left(Trim(objCls(c).ObjClassName), 6)) <> "change" Then

                        colIndex = 1
                        wksheet.Cells(rowIndex, colIndex) = objCls(c).ObjClassId
                        colIndex = colIndex + 1
                        wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("t")
                        colIndex = colIndex + 1
                        If (objCls(c).ObjRight And 1) = 1 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 2) = 2 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_view")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 4) = 4 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 8) = 8 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete")  '删除
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 32) = 32 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_notice")
                            colIndex = colIndex + 1
                        End If
                        ' Mask 32 (C_notice) is tested before mask 16 (C_copy), so notice appears
                        ' to the left of copy when both are set.
                        If (objCls(c).ObjRight And 16) = 16 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 256) = 256 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_download")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 512) = 512 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 2048) = 2048 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin")
                            colIndex = colIndex + 1
                        End If
                        If (objCls(c).ObjRight And 64) = 64 Then
                            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_favorites")
                            colIndex = colIndex + 1
                        End If
                        rowIndex = rowIndex + 1
                    End If

                Next
            End If

            ' The property sections are written whether or not the per-object block ran. One
            ' increment leaves a blank row, because every loop before this advanced rowIndex past
            ' its own rows.
            colIndex = 1
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfoReplace("M_HasEditRightToPartPropertyIs") '用户已设置了零件属性的编辑权限：
            rowIndex = rowIndex + 1
            For j = 1 To propRightCol.Count
                ' Entries of type "part" whose propRight equals 0 are listed side by side on one
                ' row. propRight is compared as a whole value here, not tested bit by bit as in
                ' the last table.
                If propRightCol.Item(j).Proptype = "part" And propRightCol.Item(j).propRight = 0 Then
                    wksheet.Cells(rowIndex, colIndex) = propRightCol.Item(j).propname
                    colIndex = colIndex + 1
                End If
            Next '编辑

            ' Only one increment: the names row above is not advanced inside its loop, so this
            ' moves directly to the next heading. If no entry matched, that names row stays empty
            ' and shows as a blank line.
            colIndex = 1
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfoReplace("M_HasBulkEditRightToPartPropertyIs") '用户已设置了零件属性的批量编辑权限：
            rowIndex = rowIndex + 1
            For k = 1 To propRightCol.Count
                ' Same single-row layout for part properties whose propRight equals 1.
                If propRightCol.Item(k).Proptype = "part" And propRightCol.Item(k).propRight = 1 Then
                    wksheet.Cells(rowIndex, colIndex) = propRightCol.Item(k).propname
                    colIndex = colIndex + 1
                End If
            Next '批量编辑

            colIndex = 1
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfoReplace("M_HasCircuitEditRightToPartPropertyIs")
            rowIndex = rowIndex + 1
            For c = 1 To propRightCol.Count
                ' Same single-row layout for part properties whose propRight equals 2.
                If propRightCol.Item(c).Proptype = "part" And propRightCol.Item(c).propRight = 2 Then
                    wksheet.Cells(rowIndex, colIndex) = propRightCol.Item(c).propname
                    colIndex = colIndex + 1
                End If
            Next '循环编辑

            colIndex = 1
            ' Two increments leave one blank row after the single names row of the previous group.
            rowIndex = rowIndex + 1
            rowIndex = rowIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfoReplace("M_SetRightInformationToPartPropertyIs") '用户已设置了零件属性的权限信息，其中：
            rowIndex = rowIndex + 1
            colIndex = 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("M_PropertyID") '属性ID
            colIndex = colIndex + 1
            ' The operator and value headings get a full-width colon appended after the looked-up
            ' text.
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_operator") & "："  '运算方式
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_propertyval") & "："  '属性值
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create") '创建
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout") '检出
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete") '删除
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy") '复制
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin") '直接签入
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_upgradecheckout") ' 签出时更新
            colIndex = colIndex + 1
            wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse")
            rowIndex = rowIndex + 1
            colIndex = 1

            ' One row per partPropCol entry, with every column filled: propId, propoperate and
            ' propvalue as stored, then seven bit columns in header order. For example, propRight
            ' with objcreate and objdisuse set gives C_create in column 4, blanks in columns 5 to
            ' 9 and C_disuse in column 10.
            For k = 1 To partPropCol.Count

                colIndex = 1
                wksheet.Cells(rowIndex, colIndex) = partPropCol.Item(k).propId
                colIndex = colIndex + 1
                wksheet.Cells(rowIndex, colIndex) = partPropCol.Item(k).propoperate
                colIndex = colIndex + 1
                wksheet.Cells(rowIndex, colIndex) = partPropCol.Item(k).propvalue
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objcreate) = objAccessEnum.objcreate Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_create")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objcheckout) = objAccessEnum.objcheckout Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_checkout")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objdelete) = objAccessEnum.objdelete Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_delete")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objcopy) = objAccessEnum.objcopy Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_copy")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objderictcheckin) = objAccessEnum.objderictcheckin Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_derictcheckin")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objupgradecheckout) = objAccessEnum.objupgradecheckout Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_upgradecheckout")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                colIndex = colIndex + 1
                If (partPropCol.Item(k).propRight And objAccessEnum.objdisuse) = objAccessEnum.objdisuse Then
                    wksheet.Cells(rowIndex, colIndex) = ResourceComm.GetResourceInfo("C_disuse")
                Else
                    wksheet.Cells(rowIndex, colIndex) = ""
                End If
                rowIndex = rowIndex + 1
            Next

            ' Worksheet.SaveAs writes the workbook to fileName. The following Open loads that
            ' saved path into the same visible Excel instance.
            wksheet.SaveAs(fileName) '另存到文件地址
            xlApp.Workbooks.Open(fileName) '打开文件

        Catch ex As Exception
            ' Any failure inside the Try is rethrown to the caller. The Excel instance stays open
            ' and visible with whatever was written so far, since nothing here closes it.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 产品发布文件清单
    ''' </summary>
    ''' <param name="fileName">文件名</param>
    Public Shared Sub ProjectOutput(ByVal fileName As String, ByVal listViewTask As CustomListView, ByVal listViewObj As CustomListView)
        ' Copies two list views into one workbook: the task view onto a sheet named by M_TaskList,
        ' and the object view onto a sheet named by M_ObjList placed after it. Each sheet gets a
        ' title in row 1, column headers in row 3 and one row per item from row 4, so item r lands
        ' on row r + 4 and row 2 stays empty.
        Try
            Dim xlsApp As New Excel.Application
            ' Workbooks.Add without a template gives a workbook with Excel's default number of
            ' sheets. Its active sheet is renamed and used for the tasks.
            Dim xlsBook As Excel.Workbook = xlsApp.Workbooks.Add
            Dim xlsSheet As Excel.Worksheet = xlsApp.ActiveSheet
            xlsApp.Visible = True
            ' Renaming fails if the looked-up text is not a valid Excel sheet name. Later lookups
            ' by name depend on this text, so each call for the same key must return the same
            ' value.
            xlsSheet.Name = ResourceComm.GetResourceInfo("M_TaskList")
            xlsSheet.Visible = Excel.XlSheetVisibility.xlSheetVisible

            ' xlsApp.Sheets refers to the sheets of the active workbook, which is xlsBook here, so
            ' the name lookup finds the sheet renamed above.
            CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_TaskList")), Excel.Worksheet).Cells(1, 1) = ResourceComm.GetResourceInfo("M_TaskCountInformation")

            Dim rowIndex As Integer = 3

            ' Header c goes to column c + 1, so the first list-view column fills column A of row
            ' 3.
            For c As Integer = 0 To listViewTask.Columns.Count - 1
                CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_TaskList")), Excel.Worksheet).Cells(rowIndex, c + 1) = listViewTask.Columns(c).Text.ToString.Trim
            Next

            For r As Integer = 0 To listViewTask.Items.Count - 1
                ' The first cell takes the item's Text and the others take SubItems(c) for c from
                ' 1. Each item therefore needs at least as many subitems as the view has columns.
                ' With a single column the inner loop does not run.
                CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_TaskList")), Excel.Worksheet).Cells(r + 4, 1) = listViewTask.Items(r).Text.ToString.Trim
                For c As Integer = 1 To listViewTask.Columns.Count - 1
                    CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_TaskList")), Excel.Worksheet).Cells(r + 4, c + 1) = listViewTask.Items(r).SubItems(c).Text.ToString.Trim
                Next
            Next

            ' Sheets.Add with Before omitted and After set to the task sheet places the new sheet
            ' directly after it. The added sheet is returned and becomes the active sheet.
            xlsSheet = xlsBook.Sheets.Add(, CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_TaskList")), Excel.Worksheet))
            xlsSheet.Name = ResourceComm.GetResourceInfo("M_ObjList") '对象清单
            xlsSheet.Cells(1, 1) = ResourceComm.GetResourceInfo("M_ObjCountInformation")

            ' Same layout as the task sheet: headers on row 3 and data from row 4.
            rowIndex = 3

            For c As Integer = 0 To listViewObj.Columns.Count - 1
                CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_ObjList")), Excel.Worksheet).Cells(rowIndex, c + 1) = listViewObj.Columns(c).Text.ToString.Trim
            Next

            For r As Integer = 0 To listViewObj.Items.Count - 1
                ' The name lookup goes through the active workbook's sheets again, which now finds
                ' the newly added object sheet.
                CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_ObjList")), Excel.Worksheet).Cells(r + 4, 1) = listViewObj.Items(r).Text.ToString.Trim
                For c As Integer = 1 To listViewObj.Columns.Count - 1
                    CType(xlsApp.Sheets(ResourceComm.GetResourceInfo("M_ObjList")), Excel.Worksheet).Cells(r + 4, c + 1) = listViewObj.Items(r).SubItems(c).Text.ToString.Trim
                Next
            Next

            ' Workbook.SaveAs writes every sheet of the workbook to fileName, including any unused
            ' default sheets left by Workbooks.Add.
            xlsBook.SaveAs(fileName) '另存到文件地址
            xlsApp.Visible = True '显示excel

        Catch ex As Exception
            ' Failures are rethrown to the caller. An Excel instance started above stays open with
            ' its partial content, because nothing here closes it.
            Throw ex
        End Try
    End Sub

End Class

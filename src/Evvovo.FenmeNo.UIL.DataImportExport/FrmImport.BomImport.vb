' Part of the FrmImport form: it loads parent–child assembly links from the rows of
' DataGridViewDoc into the part store, and it has two helpers that work out shared IDs for unique
' property values. BomToDb checks each row and logs the outcome of each row to LvInfo, in red for
' failures. It records every parent that got a child, and in update mode it then removes that
' parent's children that are not listed. CheckOnlyValueDataGrid matches grid rows that share
' unique values through the allCatchData cache. SetOnlyValue asks the database whether the values
' already exist and rewrites the grid IDs when they do.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.SystemParameter.TiEnumVal
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Protel
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Counter

Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.Policy
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class FrmImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "全局变量"
    '用来保存所有默认为零件的属性
    '用来保存所有默认为文档的属性
    '用来保存所有缓存的唯一属性与ID的对应值
#End Region

#Region "组合件数据导入"
    ''' <summary>
    ''' Returns True once every row has been tried, even if single rows were rejected; it returns
    ''' False only when an exception escapes the row loop or the pruning step. A bad row is logged
    ''' and skipped with Continue For, so one bad line never stops the import.
    ''' </summary>
    Private Function BomToDb() As Boolean
        Dim part As Evvovo.FenmeNo.BRL.Part.PDMPart
        Dim i, j As Integer
        Dim lngRow, lngCol, lngColSub, lngColState, lngColSerial, lngUBound As Integer
        Dim sparerow As Double
        Dim serial As Integer
        Dim strSQL As String
        Dim strSub, strSuper, strSuperid, strsubid, strNotInString As String
        Dim Isok As Boolean
        Dim rtValue As Boolean
        Dim status As String
        Dim arrInfo(,) As String
        Dim arrnum As Integer
        Dim IsInArr As Boolean
        Dim strnum, strVer As String
        Dim checkOutOwner As String
        Dim strViewId, strNotInIdString, strNotInVerString As String


        '其余属性
        Dim propNames As Collection
        '用于存储所有的属性值
        Dim AllDataCells As Collection
        Dim objVal As Object
        Dim strTmp As String = String.Empty


        strNotInString = String.Empty
        strNotInIdString = String.Empty
        strNotInVerString = String.Empty
        checkOutOwner = String.Empty
        status = String.Empty
        strVer = String.Empty

        ' arrInfo is laid out as (field, entry): row 0 holds the parent id, row 1 its version and
        ' row 2 a string of quoted child ids. Entry 0 stays empty, so entries start at 1.
        ReDim Preserve arrInfo(2, 0)
        ' arrnum is the next free entry in arrInfo, so the first parent goes into entry 1.
        arrnum = 1

        Try
            '获取关键列
            lngCol = Me.DataGridViewDoc.Columns("superid").Index
            lngColSub = Me.DataGridViewDoc.Columns("subid").Index
            lngRow = Me.DataGridViewDoc.Columns("number").Index
            '序号
            If Me.DataGridViewDoc.Columns.Contains("serial") Then
                ' The serial column is optional. An index of 0 marks it as absent in the checks
                ' below.
                lngColSerial = Me.DataGridViewDoc.Columns("serial").Index
            Else
                lngColSerial = 0
            End If

            '获取第一个需导入的列索引
            '首先进行赋值
            propNames = New Collection

            ' Starting at 1 skips the first grid column. Only user-defined part properties other
            ' than "number" are passed on as extra link attributes.
            For i = 1 To Me.DataGridViewDoc.ColumnCount - 1
                If Define.g_GetPartProp.Contains(Me.DataGridViewDoc.Columns(i).Name) _
                    AndAlso (CType(Define.g_GetPartProp.Item(Me.DataGridViewDoc.Columns(i).Name), ClassProperty).IsUserDefine _
                    And Me.DataGridViewDoc.Columns(i).Name <> "number") Then
                    propNames.Add(Me.DataGridViewDoc.Columns(i).Name)
                End If
            Next

            ' Each row is checked in order: parent id, child id, parent differs from child,
            ' quantity present and numeric, then serial. Only then are the ids looked up in the
            ' database.
            For i = 0 To Me.DataGridViewDoc.RowCount - 1

                AllDataCells = New Collection

                If CStr(Me.DataGridViewDoc.Rows(i).Cells(lngCol).Value) = "" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LFIdNNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If

                strSuperid = Me.DataGridViewDoc.Rows(i).Cells(lngCol).Value

                '子ID不可为空
                If CStr(Me.DataGridViewDoc.Rows(i).Cells(lngColSub).Value) = "" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LSIdNNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If
                strsubid = Me.DataGridViewDoc.Rows(i).Cells(lngColSub).Value


                '父子ID不可相同
                If UCase(strSuperid) = UCase(strsubid) Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LFSIdSmNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If

                '数量不可为空
                If CStr(Me.DataGridViewDoc.Rows(i).Cells(lngRow).Value) = "" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LNumNNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If

                '数量必须为数字
                If IsNumeric(Me.DataGridViewDoc.Rows(i).Cells(lngRow).Value) Then
                    ' The quantity is kept as Double, so fractional amounts such as 2.5 are
                    ' accepted.
                    sparerow = CDbl(Me.DataGridViewDoc.Rows(i).Cells(lngRow).Value)
                Else
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_NumNDigNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If

                '序号
                If lngColSerial = 0 Then
                    If Me.IsUpdate Then
                        ' With no serial column, update mode takes the serial from the row header
                        ' cell. A plain import uses 0.
                        serial = Me.DataGridViewDoc.Rows(i).HeaderCell.Value
                    Else
                        serial = 0
                    End If
                Else
                    Try
                        ' A serial that is not a whole number makes the Integer conversion throw.
                        ' The catch logs the conversion message for that row and moves on to the
                        ' next row.
                        serial = IIf(CStr(Me.DataGridViewDoc.Rows(i).Cells(lngColSerial).Value) = "", 0, CStr(Me.DataGridViewDoc.Rows(i).Cells(lngColSerial).Value))
                    Catch exSerial As Exception
                        Me.LvInfo.Items.Add("")
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & exSerial.Message)
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()
                        Continue For
                    End Try
                End If

                '部件ID
                strSuper = PartCommFunc.GetPropValue(strSuperid, "id", 0)

                '不存在
                If strSuper = "" Then
                    ' PartCommFunc.GetPropValue gives back an empty string when the number does
                    ' not resolve to an id, and that is treated as a part that does not exist.
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LFLNNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If

                '子件id
                strSub = PartCommFunc.GetPropValue(strsubid, "id", 0)

                '不存在
                If strSub = "" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LSLNNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If

                '检查是否可编辑
                If BrlCommFunc.CheckObjEdit(strSuper, strVer, checkOutOwner, status, True) Then

                    ' The parent is only changed after CheckObjEdit allows it. The strVer it was
                    ' passed gives the version that the new link is attached to.
                    part = New PDMPart
                    part.PartID = strSuper
                    part.Ver = CInt(strVer)

                    '新增

                    AllDataCells = New Collection

                    ' propNames is 1-based. Values are read by column name, so the order of the
                    ' grid columns does not matter.
                    For j = 1 To propNames.Count

                        ' Values are added in the same order as the names in propNames, so the two
                        ' collections pair up by position.
                        AllDataCells.Add(Me.DataGridViewDoc.Rows(i).Cells(propNames(j).ToString).Value)

                    Next

                    ' The link is created with the child id, view type 0, the quantity, the paired
                    ' attribute collections and the serial. Only a True result counts the child as
                    ' kept.
                    If part.AddSubWithViewType(strSub, 0, sparerow, propNames, AllDataCells, serial, True) Then
                        Me.LvInfo.Items.Add("")
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LBOMScs"))
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()

                        IsInArr = False

                        ' Linear search over the recorded parents. A second row for the same
                        ' parent adds to the child list of the existing entry, and the version
                        ' stored for the first row is kept.
                        For j = 1 To UBound(arrInfo, 2)

                            If arrInfo(0, j) = strSuper Then
                                arrInfo(2, j) = arrInfo(2, j) & ",'" & strSub & "'"

                                IsInArr = True
                                Exit For
                            End If
                        Next
                        '新增
                        If IsInArr = False Then
                            ' Grows only the last dimension, the one ReDim Preserve may change.
                            ' The new entry starts with an empty child list.
                            ReDim Preserve arrInfo(2, arrnum)
                            arrInfo(0, arrnum) = strSuper
                            arrInfo(1, arrnum) = strVer
                            ' Each child is added as ,'id'. For children A then B the list becomes
                            ' ",'A','B'".
                            arrInfo(2, arrnum) = arrInfo(2, arrnum) & ",'" & strSub & "'"

                            arrnum = arrnum + 1
                        End If
                    Else
                        Me.LvInfo.Items.Add("")
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LBOMFail"))
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()
                    End If
                Else
                    ' The parent exists but may not be edited now, so the row is logged in red and
                    ' nothing is written.
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LFLNCgNOp"))
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                End If

            Next

            '删掉其它不在指定列表中的子件
            If Me.IsUpdate Then

                ' Pruning runs only after all rows are done, so every child listed for a parent is
                ' known. Parents whose rows all failed never reached arrInfo and keep all their
                ' existing children.
                For i = 1 To UBound(arrInfo, 2)
                    strSuper = arrInfo(0, i)
                    strVer = arrInfo(1, i)
                    strNotInString = arrInfo(2, i)
                    ' Mid from position 2 drops the leading comma: ",'A','B'" becomes "'A','B'".
                    ' The result can serve as the list of children to keep.
                    strNotInString = Mid(strNotInString, 2)

                    ' Removes every child link of this parent version whose child is not in the
                    ' list.
                    PartCommFunc.DeletePartSubNotInString(strSuper, CInt(strVer), strNotInString)

                Next
            End If

            rtValue = True

        Catch ex As Exception
            ' An exception outside the per-row checks, such as a missing superid, subid or number
            ' column, ends the whole import with this logged message.
            rtValue = False
            Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_BomLdE") & ex.Message)
            Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
            Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
            Me.LvInfo.Refresh()
        End Try
        Return rtValue
    End Function

    ''' <summary>
    ''' Gives rows with the same type and the same unique property values one shared Tag in cell 0.
    ''' The first row with a given combination becomes the reference for the later ones.
    ''' </summary>
    Private Function CheckOnlyValueDataGrid(ByVal typeId As String, ByVal clsId As String, ByVal dataGridViewRow As DataGridViewRow, ByVal superRow As Integer) As Boolean
        Dim str As String = ""
        Dim dataGridView As DataGridView = dataGridViewRow.DataGridView
        Dim propertys As String
        Dim objProperty As Collection

        propertys = dataGridViewRow.Cells("type").Value
        ' A row without a type has no set of unique properties, so it is left as it is.
        If propertys = "" Then
            Exit Function
        End If
        ' The key starts with the type followed by "--", and each unique property value is
        ' followed by "@#$%". For type T1 with values P01 and Bolt it reads "T1--P01@#$%Bolt@#$%".
        str = str & propertys & "--"
        objProperty = CType(allPartOnlyProp(propertys), Collection)

        For Each objPro As String In objProperty
            If dataGridView.Columns.Contains(objPro) Then
                str = str & CStr(dataGridViewRow.Cells(objPro).Value) & "@#$%"
            Else
                str = str & "@#$%"
            End If
        Next

        ' An earlier row with the same key already owns an id, so this row takes over that Tag.
        ' Otherwise this row's own Tag is stored as the owner of the key.
        If allCatchData.Contains(str) Then
            dataGridViewRow.Cells(0).Tag = allCatchData(str)
        Else
            allCatchData.Add(dataGridViewRow.Cells(0).Tag, str)
        End If

    End Function

    ''' <summary>
    ''' Checks the row's unique property values against the database. If they already exist, the row
    ''' takes the stored id and number instead of its temporary ones.
    ''' </summary>
    Private Sub SetOnlyValue(ByVal typeId As String, ByVal clsId As String, ByVal dataGridViewRow As DataGridViewRow)
        Dim objProperty As Collection
        Dim strFields As String = "("
        Dim strValues As String = ""
        Dim check As Boolean
        Dim oldOnlyId As String
        Dim newOnlyId As String
        Dim oldTempOnlyId As String
        Dim oldOnlyVal As String
        Dim objPro As String

        ' Type "1" takes the unique properties of the part class clsId. Type "2" uses the single
        ' document list.
        If typeId = "1" Then
            objProperty = CType(allPartOnlyProp.Item(clsId), Collection)
        ElseIf typeId = "2" Then
            objProperty = allDocOnlyProp
        End If

        strFields = "("
        strValues = ""

        For Each objPro In objProperty
            ' Builds a database expression that turns each property into trimmed text, with null
            ' as empty, and joins the parts with "@#$%". For properties code and name it gives
            ' (iif(isnull(code),'',trim(cstr(code)))+'@#$%'+iif(isnull(name),'',trim(cstr(name)))+'@#$%').
            strFields &= "iif(isnull(" & objPro & "),'',trim(cstr(" & objPro & ")))+'@#$%'+"
            If dataGridViewRow.DataGridView.Columns.Contains(objPro) Then
                ' The row values are trimmed and joined the same way, so the text can be compared
                ' directly with the expression. A missing column adds only the separator, just as
                ' a null does.
                strValues = strValues & Trim(CStr(dataGridViewRow.Cells(objPro).Value)) & "@#$%"
            Else
                strValues = strValues & "@#$%"
            End If
        Next
        ' Removes the trailing "+" and closes the bracket that was opened at the start.
        strFields = strFields.Substring(0, strFields.Length - 1) & ")"

        oldOnlyId = ""
        newOnlyId = ""
        ' When the values already exist, the check is False and oldOnlyId and newOnlyId are then
        ' used as the stored id and number for the row.
        check = BrlCommFunc.PropValueIsOnly(typeId, clsId, strFields, strValues, oldOnlyId, newOnlyId)
        If Not check Then
            ' For a part with an empty second cell, other rows that point to this row's temporary
            ' id through the Tag of their cell 1 are repointed to the stored id and number.
            If typeId = "1" AndAlso dataGridViewRow.Cells(1).Value = "" Then
                oldTempOnlyId = dataGridViewRow.Cells(0).Tag
                oldOnlyVal = dataGridViewRow.Cells(0).Value
                With dataGridViewRow.DataGridView
                    ' This scan must run before the row's own Tag is overwritten below, because it
                    ' matches on the old temporary value held in oldTempOnlyId.
                    For i As Integer = 0 To .RowCount - 1
                        If .Rows(i).Cells(1).Tag = oldTempOnlyId Then
                            .Rows(i).Cells(1).Tag = oldOnlyId
                            .Rows(i).Cells(1).Value = newOnlyId
                        End If
                    Next
                End With
            End If
            ' The row now stands for the existing record, so later steps see the stored id in the
            ' Tag and the stored number in the cell.
            dataGridViewRow.Cells(0).Tag = oldOnlyId
            dataGridViewRow.Cells(0).Value = newOnlyId
        End If
    End Sub
#End Region

End Class

' Builds the import preview grids from an exported title file, a bill-of-materials file and the
' path of the local drawing. GetCatchInfo fills one document row and, when parts are enabled, one
' main part row followed by one row per BOM item, linking each child to the main part. For
' schematic files, part codes are replaced from Protel library matches; for other files, duplicate
' BOM rows are merged. The mouse, menu and cell handlers let the user regenerate a code or pick a
' library match afterwards. InitDataGridForExcel must run before GetCatchInfo, because
' GetCatchInfo matches data by the document columns it creates.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Policy
Imports Excel = Microsoft.Office.Interop.Excel
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.DataImportExport.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Protel
Imports Evvovo.FenmeNo.BRL.Counter

Partial Public Class FrmImport
    Inherits CustomForm


    '文件信息
    ' Variables For Excel;

    '设置归并项位4

    'protel集成中一个元件关联有多个库元件时有
    '0 同序列号关联的设置为关联 1不设置 2（用户选择） 3（存在不设置，不存在选择）

    ''自动根据excel数据关联入库，根据titleFile,bomFile,localFile查找文档，元件信息并填充到Datagrid
    Private Sub GetCatchInfo(ByVal titleFile As String, ByVal bomFile As String, ByVal localFile As String)
        ' Control runs title to document row, then title to main part row, then BOM file to child
        ' rows, then either Protel matching or duplicate merging. The behaviour depends on
        ' form-level settings: partIdSet, partTypeSet, GBSet, GBId, GBUniteItem, GBSeperator,
        ' hasRemark, firstCharacter and secondCharacter.
        Dim bomInfo As New Collection
        Dim rowCountExcel As Integer
        Dim part_Id As String
        Dim extLower As String = ""
        Dim rowCount As Integer
        Dim sPoint As Integer
        Dim ePoint As Integer
        Dim outputInfo As String
        Dim descript As String = "("
        Dim partDescript As String = ""
        Dim partName As String
        Dim dotPos As Integer
        Dim autoPartType As String
        Dim rowTag As String

        'Titile
        '获取文件信息
        Dim TitleCon() As String
        Dim TitleLen As Integer
        ' TitleCon holds name/value pairs. The loops below read a name at each even index from 2
        ' and take its value from the next index, so TitleLen must be the last value index.
        Call UilCommFunc.TitleGet(titleFile, TitleCon, TitleLen)

        '获取图纸信息:既文档信息
        rowCount = DataGridViewDoc.Rows.Add()
        ' Row headers show 1-based numbers, so grid row 0 displays as "1".
        DataGridViewDoc.Rows(rowCount).HeaderCell.Value = CStr(rowCount + 1)

        '文档信息


        Dim iMode As Integer = 1
        ' Each title name fills only the first column whose header text equals it. A name that
        ' matches no header is dropped.
        For sPoint = 2 To TitleLen Step 2
            ' The loop stops before the last column, which is kept for the local file path. When
            ' ClsType is "doc", that last column is the C_corrimgdoc column added by
            ' InitDataGridForExcel.
            For ePoint = 0 To DataGridViewDoc.ColumnCount - 2


                If TitleCon(sPoint) = DataGridViewDoc.Columns(ePoint).HeaderText Then
                    DataGridViewDoc.Rows(rowCount).Cells(ePoint).Value = TitleCon(sPoint + 1)

                    Exit For
                End If

            Next
        Next

        DataGridViewDoc.Rows(rowCount).Cells(DataGridViewDoc.ColumnCount - 1).Value = localFile

        ' This Tag becomes part_Id, the first field of outputInfo further down.
        DataGridViewDoc.Rows(rowCount).Cells(0).Tag = OrdinalCode.GetCode("2")

        '元件信息
        If g_FunctionConfig.HasPart Then
            Dim partRowCount As Integer

            Dim partType As String
            Dim firstCharacterString As String
            Dim secondCharacterString As String

            Dim partRemark As String


            firstCharacterString = ""
            secondCharacterString = ""
            partRemark = ""
            ' The main part row comes first. Its index, partRowCount, serves as the parent for
            ' every BOM row and as the lower bound of the merge loop.
            partRowCount = DataGridViewPart.Rows.Add()

            DataGridViewPart.Rows.Item(partRowCount).HeaderCell.Value = CStr(partRowCount + 1)
            For sPoint = 2 To TitleLen Step 2

                For ePoint = 0 To DataGridViewPart.ColumnCount - 1
                    ' The main row matches a column by header text or by column Tag. BOM rows
                    ' below match by header text only.
                    If TitleCon(sPoint) = DataGridViewPart.Columns(ePoint).HeaderText Or TitleCon(sPoint) = DataGridViewPart.Columns(ePoint).Tag.ToString Then
                        DataGridViewPart.Rows(partRowCount).Cells(ePoint).Value = TitleCon(sPoint + 1)

                        Exit For
                    End If

                Next
            Next

            ' partIdSet "2" always generates a new code. "3" generates one only when the title
            ' left cell 0 empty. Any other value keeps the title value. A generated code is also
            ' copied to the document row.
            If partIdSet = "2" Then
                DataGridViewPart.Rows(partRowCount).Cells(0).Value = OrdinalCode.GetCode(("3"))

                '图号可以不一致
                DataGridViewDoc.Rows(rowCount).Cells(0).Value = DataGridViewPart.Rows(partRowCount).Cells(0).Value

            ElseIf partIdSet = "3" Then
                If CStr(DataGridViewPart.Rows(partRowCount).Cells(0).Value) = "" Then
                    DataGridViewPart.Rows(partRowCount).Cells(0).Value = OrdinalCode.GetCode(("3"))

                    '图号可以不一致
                    DataGridViewDoc.Rows(rowCount).Cells(0).Value = DataGridViewPart.Rows(partRowCount).Cells(0).Value
                End If
            End If

            If hasRemark = True Then
                partRemark = DataGridViewPart.Rows(partRowCount).Cells("remark").Value
            End If
            partType = DataGridViewPart.Rows(partRowCount).Cells("type").Value
            ' The two character columns are optional. When a column is absent, its string stays ""
            ' and is passed to GetPartType that way.
            If DataGridViewPart.Columns.Contains(firstCharacter) = True Then
                firstCharacterString = DataGridViewPart.Rows(partRowCount).Cells(firstCharacter).Value
            End If

            If DataGridViewPart.Columns.Contains(secondCharacter) Then
                secondCharacterString = DataGridViewPart.Rows(partRowCount).Cells(secondCharacter).Value
            End If

            ' partTypeSet follows the same rule as partIdSet. "2" always derives the type from the
            ' two character values, "3" derives it only when the type is empty, and other values
            ' keep the imported type.
            If partTypeSet = "2" Then
                autoPartType = g_PartTypeProcess.GetPartType(firstCharacterString, secondCharacterString, False)
                DataGridViewPart.Rows(partRowCount).Cells("type").Value = autoPartType
            ElseIf partTypeSet = "3" Then
                If partType = "" Then
                    autoPartType = g_PartTypeProcess.GetPartType(firstCharacterString, secondCharacterString, False)
                    DataGridViewPart.Rows(partRowCount).Cells("type").Value = autoPartType
                End If
            End If





            '检测唯一性属性值
            SetOnlyValue("2", ClsId, DataGridViewDoc.Rows(rowCount))

            ' outputInfo joins four document values with "__": the cell 0 Tag, the name, the
            ' C_corrimgdoc column and the cell 0 value. For example, tag T, name N, path P and
            ' code C give "T__N__P__C". The merge branch later reads the last segment, C.
            part_Id = DataGridViewDoc.Rows(rowCount).Cells(0).Tag.ToString()
            partName = DataGridViewDoc.Rows(rowCount).Cells(0).Value.ToString
            descript = DataGridViewDoc.Rows(rowCount).Cells("name").Value.ToString
            partDescript = DataGridViewDoc.Rows(rowCount).Cells(ResourceComm.GetResourceInfo("C_corrimgdoc")).Value.ToString
            outputInfo = part_Id & "__" & descript & "__" & partDescript & "__" & partName

            DataGridViewPart.Rows(partRowCount).Cells(0).Tag = OrdinalCode.GetCode("1")

            ' CheckOnlyValueDataGrid runs only when the row has either an imported or a derived
            ' type.
            If partType = "" And autoPartType = "" Then
            Else

                CheckOnlyValueDataGrid("", "", DataGridViewPart.Rows(partRowCount), 0)
            End If

            ' A row Tag has the form outputInfo<$$>n. The main part gets n = 0 and BOM rows get 1,
            ' 2, 3 and so on. The merge branch parses n back out for its messages.
            DataGridViewPart.Rows(partRowCount).Tag = outputInfo & "<$$>0"


            Dim bomCounter As Integer = 1

            ' BomGet fills bomInfo with one ColProperties per BOM line. Each one becomes a grid
            ' row in file order.
            Call UilCommFunc.BomGet(bomFile, bomInfo)

            For Each Item As ColProperties In bomInfo
                rowCountExcel = DataGridViewPart.Rows.Add()
                DataGridViewPart.Rows(rowCountExcel).HeaderCell.Value = CStr(rowCountExcel + 1)
                For Each prop As ClassProperty In Item
                    For ePoint = 0 To DataGridViewPart.ColumnCount - 1
                        If prop.Name = DataGridViewPart.Columns(ePoint).HeaderText Then
                            DataGridViewPart.Rows(rowCountExcel).Cells(ePoint).Value = prop.Value
                            Exit For
                        End If
                    Next ePoint
                Next
                ' Part codes for BOM rows follow the same partIdSet rule as the main row.
                If partIdSet = "2" Then
                    DataGridViewPart.Rows(rowCountExcel).Cells(0).Value = OrdinalCode.GetCode(("3"))
                ElseIf partIdSet = "3" Then
                    If CStr(DataGridViewPart.Rows(rowCountExcel).Cells(0).Value) = "" Then
                        DataGridViewPart.Rows(rowCountExcel).Cells(0).Value = OrdinalCode.GetCode(("3"))
                    End If
                End If

                '如果有归并
                If GBSet Then
                    Dim bomNumber As String
                    Dim GBName As String
                    Dim GBIdItem As String
                    Dim GBIdS() As String
                    Dim isUpDate As Boolean

                    ' Both the code and the patterns are lowercased, so matching ignores case.
                    bomNumber = LCase(CStr(DataGridViewPart.Rows(rowCountExcel).Cells(0).Value))
                    '参照编号
                    GBIdItem = GBId
                    GBIdItem = LCase(GBIdItem)
                    ' Full-width commas are turned into ASCII commas, so either can separate the
                    ' patterns in GBId.
                    GBIdItem = Replace(GBIdItem, "，", ",")
                    GBIdS = Split(GBIdItem, ",")

                    ' With GBSet 1, only codes that match a pattern are merged. With GBSet 2,
                    ' every code except the matching ones is merged. Any other non-zero value
                    ' leaves isUpDate False.
                    If GBSet = 1 Then
                        '参照编号
                        isUpDate = False

                        For iMode = 0 To UBound(GBIdS)

                            ' Patterns use VB Like syntax. For example, "r*" matches the code
                            ' "r12", and the loop stops at the first match.
                            If bomNumber Like GBIdS(iMode) Then

                                isUpDate = True
                                Exit For
                            End If
                        Next iMode
                    ElseIf GBSet = 2 Then
                        '非参照编号
                        isUpDate = True

                        For iMode = 0 To UBound(GBIdS)

                            If bomNumber Like GBIdS(iMode) Then
                                isUpDate = False
                                Exit For
                            End If
                        Next iMode


                    End If

                    If isUpDate Then
                        ' The merged code starts from the original-case cell value. For example,
                        ' code "R12", GBUniteItem {"value"}, separator "-" and value "10k" give
                        ' "R12-10k".
                        GBName = CStr(DataGridViewPart.Rows(rowCountExcel).Cells(0).Value)

                        For iMode = 0 To UBound(GBUniteItem)
                            GBName = GBName & GBSeperator & CStr(DataGridViewPart.Rows(rowCountExcel).Cells(GBUniteItem(iMode)).Value)

                        Next iMode
                        DataGridViewPart.Rows(rowCountExcel).Cells(0).Value = GBName
                    End If

                End If
                If hasRemark = True Then
                    partRemark = DataGridViewPart.Rows(rowCountExcel).Cells("remark").Value
                End If

                partType = DataGridViewPart.Rows(rowCountExcel).Cells("type").Value
                If DataGridViewPart.Columns.Contains(firstCharacter) = True Then
                    firstCharacterString = DataGridViewPart.Rows(rowCountExcel).Cells(firstCharacter).Value
                End If

                If DataGridViewPart.Columns.Contains(secondCharacter) = True Then
                    secondCharacterString = DataGridViewPart.Rows(rowCountExcel).Cells(secondCharacter).Value
                End If
                If partTypeSet = "2" Then
                    autoPartType = g_PartTypeProcess.GetPartType(firstCharacterString, secondCharacterString, False)
                    DataGridViewPart.Rows(rowCountExcel).Cells("type").Value = autoPartType
                ElseIf partTypeSet = "3" Then
                    If partType = "" Then
                        autoPartType = g_PartTypeProcess.GetPartType(firstCharacterString, secondCharacterString, False)
                        DataGridViewPart.Rows(rowCountExcel).Cells("type").Value = autoPartType
                    End If
                End If
                ' Each BOM row gets a fresh Tag from code "1". The merge branch treats rows with
                ' equal Tags as duplicates.
                DataGridViewPart.Rows(rowCountExcel).Cells(0).Tag = OrdinalCode.GetCode(("1"))

                If partType = "" And autoPartType = "" Then
                Else

                    CheckOnlyValueDataGrid("", "", DataGridViewPart.Rows(rowCountExcel), 0)
                End If
                ' Column 1 of each child row holds the main part's code and Tag, which links the
                ' child to its parent.
                DataGridViewPart.Rows(rowCountExcel).Cells(1).Value = DataGridViewPart.Rows(partRowCount).Cells(0).Value
                DataGridViewPart.Rows(rowCountExcel).Cells(1).Tag = DataGridViewPart.Rows(partRowCount).Cells(0).Tag
                DataGridViewPart.Rows(rowCountExcel).Tag = outputInfo & "<$$>" & CStr(bomCounter)
                bomCounter = bomCounter + 1
            Next

            ' The extension decides between Protel matching and duplicate merging. If there is no
            ' dot, the user is told, extLower stays "" and the merge branch runs.
            dotPos = InStrRev(localFile, ".")
            If dotPos <> 0 Then
                extLower = LCase(Mid(localFile, dotPos + 1))
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_extfileextnotcorr"), MsgBoxStyle.Information)
            End If

            If extLower = "schdoc" Or extLower = "sch" Then
                Dim protelCollection As New Collection
                Dim inforCollection As String = ""

                '解决同一个PCB图可能有多个元件库
                matchObjectId = New Collection
                ' matchObjectId is reset first. InitializeProTelId then fills protelCollection,
                ' and entry n is applied to grid row n.
                Call SVREntrance.InitializeProTelId(DataGridViewPart, protelCollection, inforCollection)

                For bomCounter = 1 To protelCollection.Count
                    ' Only entries with non-empty text are applied. Each entry is treated as a
                    ' collection of candidate library codes.
                    If protelCollection(bomCounter).ToString <> "" Or protelCollection(bomCounter).ToString <> Nothing Then

                        matchObjectId = protelCollection(bomCounter)
                        ' Several candidates turn cell 0 into a drop-down holding each candidate's
                        ' text before "$$$$". The user then resolves the choice in
                        ' DataGridViewPart_CellLeave.
                        If matchObjectId.Count > 1 Then
                            '匹配的元件库图号>1时,出现下拉框
                            Dim partCell As New DataGridViewComboBoxCell
                            For iMode = 1 To matchObjectId.Count
                                outputInfo = CStr(matchObjectId(iMode))
                                If outputInfo.IndexOf("$$$$") >= 0 Then
                                    partCell.Items.Add(outputInfo.Substring(0, outputInfo.IndexOf("$$$$")))
                                Else
                                    partCell.Items.Add(outputInfo)
                                End If

                            Next iMode
                            ' Replacing the cell object would lose its Tag, so the Tag is copied
                            ' to the new combo cell before the swap.
                            partCell.Tag = DataGridViewPart.Rows(bomCounter).Cells(0).Tag
                            DataGridViewPart.Rows(bomCounter).Cells(0) = partCell
                        Else
                            ' A single candidate is applied directly. Text before "$$$$" becomes
                            ' the code and text after it becomes the type. For example,
                            ' "P-100$$$$Resistor" gives "P-100" and "Resistor".
                            outputInfo = CStr(matchObjectId(1))
                            If outputInfo.IndexOf("$$$$") >= 0 Then
                                DataGridViewPart.Rows(bomCounter).Cells(0).Value = outputInfo.Substring(0, outputInfo.IndexOf("$$$$"))
                                DataGridViewPart.Rows(bomCounter).Cells("type").Value = outputInfo.Substring(outputInfo.IndexOf("$$$$") + 4)
                            Else
                                DataGridViewPart.Rows(bomCounter).Cells(0).Value = matchObjectId(1).ToString
                            End If

                        End If

                    End If

                Next bomCounter


            Else

                ' The loop walks child rows from the bottom up and compares each with the rows
                ' above it, excluding the main row. Because only the later row is removed, indices
                ' of rows still to be visited stay valid.
                For bomCounter = DataGridViewPart.RowCount - 1 To partRowCount + 1 Step -1
                    For iMode = bomCounter - 1 To partRowCount + 1 Step -1
                        ' Rows merge only when their cell 0 Tags are equal and both quantities are
                        ' numeric. For example, an earlier row with 2 and a later row with 3 leave
                        ' 5 in the earlier row, and the later row is removed. Duplicates with
                        ' non-numeric quantities are both kept.
                        If DataGridViewPart.Rows(bomCounter).Cells(0).Tag.ToString = DataGridViewPart.Rows(iMode).Cells(0).Tag.ToString AndAlso (IsNumeric(DataGridViewPart.Rows(iMode).Cells("number").Value) And _
                            IsNumeric(DataGridViewPart.Rows(bomCounter).Cells("number").Value)) Then
                            '把数量累加，去除重复行
                            DataGridViewPart.Rows(iMode).Cells("number").Value = CInt(DataGridViewPart.Rows(iMode).Cells("number").Value) + CInt(DataGridViewPart.Rows(bomCounter).Cells("number").Value)
                            '2.1 通用部件替代物料
                            '取得主件信息
                            Dim iSubstitute_No As Integer
                            Dim iSublineFix_No As Integer
                            ' The Tag prefix before "<$$>" is outputInfo. Its last "__" segment is
                            ' the drawing code, and the suffix is the row's BOM sequence number.
                            rowTag = DataGridViewPart.Rows(iMode).Tag.ToString()
                            outputInfo = rowTag.Substring(0, rowTag.IndexOf("<$$>"))
                            descript = outputInfo.Substring(outputInfo.LastIndexOf("__") + 2)
                            iSubstitute_No = CShort(rowTag.Substring(rowTag.IndexOf("<$$>") + 4))
                            '子件信息
                            rowTag = DataGridViewPart.Rows(bomCounter).Tag.ToString()
                            iSublineFix_No = CShort(rowTag.Substring(rowTag.IndexOf("<$$>") + 4))
                            ' The red log line names the drawing code and the sequence numbers of
                            ' the kept row and the merged row.
                            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_Dwg") & " 【" & descript & "】" & ResourceComm.GetResourceInfo("M_Min") & ResourceComm.GetResourceInfo("M_di") & "【" & iSubstitute_No & "】" & ResourceComm.GetResourceInfo("M_geSldi") & _
                                "【" & iSublineFix_No & "】" & ResourceComm.GetResourceInfoReplace("M_geSlSub"))
                            LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                            LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                            LvInfo.Refresh()
                            ' Exit For stops comparing, so a removed row is merged into only one
                            ' earlier row.
                            DataGridViewPart.Rows.RemoveAt(bomCounter)
                            Exit For
                        End If

                    Next
                Next bomCounter

            End If
        End If

    End Sub

    ''' <summary>
    ''' When leaving a combo cell whose edited text contains a comma after its first character, the
    ''' text is split. For example, "P-100,Resistor" puts "P-100" in the cell and "Resistor" in the
    ''' type column.
    ''' </summary>
    Private Sub DataGridViewPart_CellLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewPart.CellLeave
        If DataGridViewPart.CurrentCell Is Nothing Then
            Exit Sub
        End If
        Dim comboCell As New DataGridViewComboBoxCell
        If DataGridViewPart.CurrentCell.GetType() Is comboCell.GetType() And Not DataGridViewPart.CurrentCell.EditedFormattedValue Is Nothing Then
            If DataGridViewPart.CurrentCell.EditedFormattedValue.IndexOf(",") > 0 Then
                DataGridViewPart.CurrentCell.Value = Split(CStr(DataGridViewPart.CurrentCell.EditedFormattedValue), ",")(0)
                DataGridViewPart.Rows(DataGridViewPart.CurrentCell.RowIndex).Cells("type").Value = Split(CStr(DataGridViewPart.CurrentCell.EditedFormattedValue), ",")(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click on a code cell in column 0 opens the code menu. The main row (row 0) and combo
    ''' cells are excluded.
    ''' </summary>
    Private Sub DataGridViewPart_CellMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGridViewPart.MouseUp
        If DataGridViewPart.CurrentCell Is Nothing Then
            Exit Sub
        End If
        Dim comboCell As New DataGridViewComboBoxCell
        Dim selectedCell As DataGridViewCell
        If e.Button = MouseButtons.Right And DataGridViewPart.CurrentCell.ColumnIndex = 0 And Not DataGridViewPart.CurrentCell.RowIndex = 0 And Not DataGridViewPart.CurrentCell.GetType() Is comboCell.GetType() Then
            For Each selectedCell In DataGridViewPart.SelectedCells
                ' rowIndex is stored 1-based from the last selected cell.
                ' ToolStripMenuItemCode_Click subtracts 1 to find the grid row.
                rowIndex = selectedCell.RowIndex + 1
            Next
            ContextMenuStrip1.Show(CType(sender, Control), e.Location)
        End If
    End Sub

    Private Sub ToolStripMenuItemCode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItemCode.Click
        Dim partId As String
        Dim newCode As String
        Dim firstPartId As String = ""
        newCode = ""
        ' partIdCollection is reset before the folder query. The delegate is expected to fill it,
        ' and the code below only reads it when it has items.
        partIdCollection = New Collection
        If UilCommFunc.delegateQueryFolder IsNot Nothing Then
            UilCommFunc.delegateQueryFolder.Invoke("PartMaster", True, "")
        End If
        If partIdCollection IsNot Nothing AndAlso partIdCollection.Count > 0 Then
            ' Only the first id in the first result is used as the seed for code generation.
            For Each partId In partIdCollection(1)
                firstPartId = partId
                Exit For
            Next
            newCode = CounterCommFunc.GeneratePartNewCode(firstPartId)
            ' The new code is compared with every child row's code, skipping row 0. Each clash
            ' generates the next code from the clashing one, in a single pass.
            For rowCounter As Integer = 1 To DataGridViewPart.Rows.Count - 1
                If newCode = DataGridViewPart.Rows(rowCounter).Cells(0).Value Then
                    newCode = CounterCommFunc.GeneratePartNewCode(newCode)
                End If
            Next
            ' The code is written to the row chosen by the right-click in
            ' DataGridViewPart_CellMouseClick.
            DataGridViewPart.Rows(rowIndex - 1).Cells(0).Value = newCode
        End If
    End Sub

    ''' <summary>
    ''' 初始化Excel对应的表格
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitDataGridForExcel()
        'Title
        '显示这个文件页的内容（以Grid的形式）:需要初始化Datagrid

        Dim classField As New ColProperties
        ' The document grid gets one column per property of class ClsId. Each column is named by
        ' the property name and titled by its alias, and GetCatchInfo matches title names against
        ' those titles.
        Dim classProperty As ClassProperty
        classField.ClsId = ClsId
        classField.ClassprosInitialize()

        For Each classProperty In classField
            ' Properties with attribute bit 16 set get no column. Properties named "oid" or "id"
            ' are also skipped unless ClsType is "psn".
            If (classProperty.Attrib And 16) = 16 Then

            ElseIf ClsType <> "psn" AndAlso (classProperty.Name = "oid" Or classProperty.Name = "id") Then
            Else
                DataGridViewDoc.Columns.Add(classProperty.Name, classProperty.PdmAlias)
            End If
        Next
        ' Document classes get a part id column and a C_corrimgdoc column. The latter is last, so
        ' GetCatchInfo writes the local file path into it.
        If ClsType = "doc" Then
            '加入图号
            DataGridViewDoc.Columns.Add("partid", ResourceComm.GetResourceInfoReplace("C_dylId"))
            DataGridViewDoc.Columns.Add(ResourceComm.GetResourceInfo("C_corrimgdoc"), ResourceComm.GetResourceInfo("C_corrimgdoc"))

        End If
        DataGridViewDoc.RowHeadersWidth = 52
    End Sub
End Class

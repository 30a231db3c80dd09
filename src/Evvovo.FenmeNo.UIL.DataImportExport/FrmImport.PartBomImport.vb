' Imports the part grid into the database inside a single global transaction. Each row is handled
' in the order of its header number. The row's class is checked, then the part is updated or
' created, and the row can then be added as a BOM child of its parent part or linked to a file
' document. Two lookups are built once before the row loop: the BOM column names and, for each
' part type, its revision properties. Parent id, edit result and parent object carry over between
' rows so that a parent's BOM is cleared once per run of its rows. Any exception rolls back every
' row and returns False.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Protel
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Counter

Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.SystemParameter

Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource

Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document

Partial Public Class FrmImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' 零件数据至数据库
    ''' </summary>
    Private Function PartBomToDb() As Boolean

        ' Stays False unless the loop finishes and the commit succeeds.
        Dim ret As Boolean
        Try
            ' BOM attribute names taken from grid columns 2 onward, in column order. Columns 0 and
            ' 1 hold the part and its parent and are not scanned. A column qualifies only if it is
            ' a known part property whose class id is "parttopart". "number" is left out because
            ' the quantity is passed to AddSubWithViewType as its own argument.
            Dim ColMainBom As New Collection
            For iCol As Integer = 2 To DataGridViewPart.ColumnCount - 1
                If g_GetPartProp.Contains(DataGridViewPart.Columns(iCol).Name) Then
                    Dim ClsProp As ClassProperty = g_GetPartProp.Item(DataGridViewPart.Columns(iCol).Name)
                    If ClsProp.ClsId = "parttopart" And ClsProp.Name <> "number" Then
                        ColMainBom.Add(ClsProp.Name)
                    End If
                End If
            Next
            '获取零件属性单据的属性集合
            Dim ColPartProp As New Collection
            ' Builds, for each part type, the list of user-defined "partrevision" properties. Row
            ' 0 of ColPartType holds the type names. The loop covers indices 0 to UBound-1 of the
            ' second dimension, the same range used later to validate a row's class.
            With g_PartTypeProcess
                For i As Integer = 0 To UBound(.ColPartType, 2) - 1
                    '获取零件属性集合
                    Dim colProp As Collection = PartProperty.GetPartProperty(.ColPartType(0, i))
                    Dim ColRevData As New Collection
                    '添加修订信息
                    For j As Integer = 1 To colProp.Count
                        If CType(colProp.Item(j), ClassProperty).IsUserDefine = True And CType(colProp.Item(j), ClassProperty).ClsId = "partrevision" Then
                            ' With partPropSet "2", only properties that have a grid column are
                            ' kept. Otherwise every revision property is kept, and properties with
                            ' no column are later saved as "".
                            If partPropSet = "2" Then
                                If DataGridViewPart.Columns.Contains(CType(colProp.Item(j), ClassProperty).Name) Then
                                    ColRevData.Add(colProp.Item(j))
                                End If
                            Else
                                ColRevData.Add(colProp.Item(j))
                            End If
                        End If
                    Next
                    ' The list is keyed by type name, so ColPartProp(partClass) below finds it. A
                    ' duplicate type name would make Add throw and roll back the import.
                    ColPartProp.Add(ColRevData, .ColPartType(0, i))
                Next
            End With

            Dim ObjDocType As New FolderDocType
            ' Part types allowed in the target folder. Contains is matched against the keys of
            ' this collection.
            Dim ColDocType As Collection = ObjDocType.GetFolderType(FolderId, "PartMaster")

            Dim objId As String
            Dim partID As String
            Dim partVer As String = ""
            Dim partName As String
            Dim partClass As String
            Dim checkOutOwner As String = ""
            Dim holder As String = ""
            Dim attrName As String
            Dim ColValue As Collection
            Dim number As Double
            Dim Serial As Integer
            Dim status As String = ""
            Dim docId As String
            Dim docVer As Integer
            Dim docTypeRoot As String
            Dim docPath As String
            Dim docName As String
            Dim ColFileDoc As Collection
            Dim partDoc As String()
            Dim isDataRet As Boolean

            ' Everything written from here on belongs to one transaction. It ends only at the
            ' commit after the loops or at the rollback in Catch.
            AccessDatabase.StartGlobalTransaction()

            Dim bDocChange As Boolean = False
            ' Set only when a new parent passes its edit check. Later child rows of the same
            ' parent reuse this object.
            Dim pdmPart As PDMPart
            ' Starts empty, so the first row that has a parent counts as a new parent.
            Dim parentPartId As String = ""
            Dim parentPartName As String = ""

            ' The outer index is a sequence number and the inner loop looks for the row whose
            ' header cell equals m + 1. Rows are therefore processed in header order, whatever the
            ' grid's sort order. With headers 3, 1, 2, the second, third and first grid rows run
            ' in that order. A row whose header is not in 1..RowCount is never processed.
            For m As Integer = 0 To DataGridViewPart.RowCount - 1
                For j As Integer = 0 To DataGridViewPart.RowCount - 1

                    '找到同一行数据
                    If DataGridViewPart.Rows(j).HeaderCell.Value = m + 1 Then
                        ' Reset for each row. The attachment step runs only if this row updated or
                        ' created a part.
                        bDocChange = False
                        ' Fixed at "1" for every row. Updates, edit checks, BOM clearing and
                        ' document lookups all use version 1.
                        partVer = "1"
                        partID = DataGridViewPart.Rows(j).Cells(0).Value
                        partName = DataGridViewPart.Rows(j).Cells("name").Value
                        partClass = DataGridViewPart.Rows(j).Cells("type").Value
                        ' Continue For here skips to the next j in the inner scan. The m loop goes
                        ' on, so one bad row does not stop the import.
                        If partClass = "" Then
                            lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_NTypeNOp"))
                            lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                            lvInfo.Refresh()
                            Continue For
                        End If
                        '检查分类是否合法
                        Dim isExist As Boolean = False
                        ' The class must be one of the types read into ColPartProp. Otherwise the
                        ' ColPartProp(partClass) lookup below would fail.
                        For l As Integer = 0 To UBound(g_PartTypeProcess.ColPartType, 2) - 1
                            If g_PartTypeProcess.ColPartType(0, l) = partClass Then
                                isExist = True
                                Exit For
                            End If
                        Next
                        If isExist = False Then
                            lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_TypeNBeNOp"))
                            lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                            lvInfo.Refresh()
                            Continue For
                        End If

                        ' A valid class may still not be creatable in the current folder. Such a
                        ' row is skipped, not imported into another type.
                        If ColDocType.Contains(partClass) = False Then
                            lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 的分类不能在当前目录中创建。")
                            lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                            lvInfo.Refresh()
                            Continue For
                        End If
                        SetOnlyValue("1", partClass, DataGridViewPart.Rows(j))

                        ' The object id comes from the cell's Tag, while partID is the displayed
                        ' value. Both are read again after SetOnlyValue has run on this row.
                        objId = DataGridViewPart.Rows(j).Cells(0).Tag
                        partID = DataGridViewPart.Rows(j).Cells(0).Value
                        If PartCommFunc.CheckPartForExist(objId, 0, holder, "") = True Then
                            Dim partClassOld As String = PartCommFunc.GetPartClass(objId)
                            ' With partTypeUpdateSet "1", a class change on an existing part is
                            ' ignored and the stored class is kept. The update then uses that
                            ' class's property list. With any other setting the row is rejected.
                            If partClass <> partClassOld Then
                                If partTypeUpdateSet = "1" Then
                                    partClass = partClassOld
                                Else
                                    lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_HadTyDiffNRn"))
                                    lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                    lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                    lvInfo.Refresh()
                                    Continue For
                                End If
                            End If

                            ' The part is updated only if CheckObjEdit returns True. Otherwise
                            ' only a red line is logged and the row continues to the BOM and
                            ' document steps.
                            If BrlCommFunc.CheckObjEdit(objId, partVer, checkOutOwner, status, True) = True Then
                                bDocChange = True
                                lvInfo.Items.Add("")
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") + "  " & j + 1 & "  " + ResourceComm.GetResourceInfoReplace("M_LineCPart") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_HadReNew"))
                                lvInfo.Refresh()

                                ' ColSave runs parallel to ColValue, one entry per property in the
                                ' same order. A missing column or a Nothing cell gives "".
                                ' Example: properties [color, weight] with only a color column of
                                ' "red" gives ["red", ""].
                                Dim ColSave As New Collection
                                ColValue = ColPartProp(partClass)
                                For p As Integer = 1 To ColValue.Count
                                    attrName = CType(ColValue(p), ClassProperty).Name

                                    If DataGridViewPart.Columns.Contains(attrName) Then
                                        ColSave.Add(IIf(IsNothing(DataGridViewPart.Rows(j).Cells(attrName).Value), "", DataGridViewPart.Rows(j).Cells(attrName).Value))
                                    Else
                                        ColSave.Add("")
                                    End If
                                Next
                                PartCommFunc.UpdatePart(objId, CInt(partVer), ColValue, ColSave, partClass, partName, partID)

                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("C_ReNewS") + "。")
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                            Else
                                lvInfo.Items.Add("")
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") + "  " & j + 1 & "  " + ResourceComm.GetResourceInfoReplace("M_LineCPart") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_NChgNOp"))
                                lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                            End If
                        Else
                            ' When IsCreatePart is False, an unknown part is not created. The row
                            ' still reaches the BOM step, using the object id from the cell Tag.
                            If IsCreatePart = True Then
                                lvInfo.Items.Add("")
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") + "  " & j + 1 & "  " + ResourceComm.GetResourceInfoReplace("M_LNewLId") + " 【" & partID & "】。")
                                lvInfo.Refresh()

                                Dim ColSave As New Collection

                                ColValue = ColPartProp(partClass)
                                For p As Integer = 1 To ColValue.Count
                                    attrName = CType(ColValue(p), ClassProperty).Name

                                    If DataGridViewPart.Columns.Contains(attrName) Then
                                        ColSave.Add(IIf(IsNothing(DataGridViewPart.Rows(j).Cells(attrName).Value), "", DataGridViewPart.Rows(j).Cells(attrName).Value))
                                    Else
                                        ColSave.Add("")
                                    End If
                                Next
                                ' A return of 2 means creation failed, and the row is skipped
                                ' entirely. Any other value is treated as success, and the new
                                ' part is filed as "PartMaster" in the current folder.
                                If PartCommFunc.CreateSinglePart(objId, partID, partName, partClass, ColValue, ColSave) = 2 Then
                                    lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfoReplace("M_NewELProOr"))
                                    lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                    lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                    lvInfo.Refresh()
                                    Continue For
                                Else
                                    lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_NewScs"))
                                    lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                    lvInfo.Refresh()
                                    pdmFolder.InsertObj(objId, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), FolderId, "", 0)
                                    bDocChange = True
                                End If
                            End If
                        End If
                        ' The BOM step runs only for rows whose column 1 holds a parent. The
                        ' parent's id is read from that cell's Tag.
                        If IsCreatePartStr = True AndAlso DataGridViewPart.Rows(j).Cells(1).Value IsNot Nothing Then
                            ' The parent's existing children are deleted once each time the parent
                            ' id changes. Consecutive child rows are then appended to that emptied
                            ' BOM. Rows A→X, A→Y, B→Z, A→W delete A's children twice, so A ends up
                            ' with W only.
                            If parentPartId <> DataGridViewPart.Rows(j).Cells(1).Tag.ToString Then
                                parentPartId = DataGridViewPart.Rows(j).Cells(1).Tag.ToString
                                parentPartName = DataGridViewPart.Rows(j).Cells(1).Value.ToString
                                ' The edit check runs once per run of rows with the same parent.
                                ' isDataRet keeps its result for the following rows.
                                If BrlCommFunc.CheckObjEdit(parentPartId, partVer, checkOutOwner, status, True) = True Then
                                    isDataRet = True
                                    pdmPart = New PDMPart
                                    pdmPart.PartID = parentPartId
                                    pdmPart.Ver = partVer
                                    DeleteSubPart(parentPartId, partVer, 0)
                                Else
                                    lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_FJ") + " 【" & parentPartName & "】 " + ResourceComm.GetResourceInfo("M_NCgNBOM"))
                                    lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                    lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                    lvInfo.Refresh()
                                    isDataRet = False
                                    Continue For
                                End If
                            Else
                                ' isDataRet carries the first row's edit check to the later
                                ' rows of the same parent. Those rows are skipped with the
                                ' same message without checking again. parentPartId has already
                                ' been updated, so a failed parent still counts as seen.
                                If isDataRet = False Then
                                    lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_FJ") + " 【" & parentPartName & "】 " + ResourceComm.GetResourceInfo("M_NCgNBOM"))
                                    lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                    lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                    lvInfo.Refresh()
                                    Continue For
                                End If
                            End If

                            ' CDbl of Nothing gives 0. A row whose quantity is an empty or
                            ' non-numeric string is logged and skipped.
                            If DataGridViewPart.Rows(j).Cells("number").Value IsNot Nothing AndAlso IsNumeric(DataGridViewPart.Rows(j).Cells("number").Value) = False Then
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 数量无效。")
                                lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                                Continue For
                            End If
                            ' Validated above, so CDbl sees a number or Nothing, and Nothing gives
                            ' a quantity of 0.
                            number = CDbl(DataGridViewPart.Rows(j).Cells("number").Value)

                            ' The serial column is optional. A missing column or a non-numeric
                            ' value gives 0.
                            If DataGridViewPart.Columns.Contains("serial") = True Then
                                If IsNumeric(DataGridViewPart.Rows(j).Cells("serial").Value) = True Then
                                    Serial = DataGridViewPart.Rows(j).Cells("serial").Value
                                Else
                                    Serial = 0
                                End If
                            Else
                                Serial = 0
                            End If

                            ' ColValue is reused here to hold the row's BOM attribute values. They
                            ' follow the order of ColMainBom, matching the names passed alongside
                            ' them.
                            ColValue = New Collection
                            For k As Integer = 1 To ColMainBom.Count
                                ColValue.Add(DataGridViewPart.Rows(j).Cells(ColMainBom.Item(k).ToString).Value)
                            Next
                            ' Adds this row's part as a child of pdmPart with the quantity and
                            ' serial. A False result is only logged. It does not skip the row or
                            ' roll back the transaction.
                            If pdmPart.AddSubWithViewType(objId, 0, number, ColMainBom, ColValue, Serial, True) Then
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_FdFJ") + " 【" & parentPartName & "】 " + ResourceComm.GetResourceInfo("M_AndSJ") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_BOMScs"))
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                            Else
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("M_FdFJ") + " 【" & parentPartName & "】 " + ResourceComm.GetResourceInfo("M_AndSJ") + " 【" & partID & "】 建立BOM关系失败。")
                                lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                            End If

                        End If
                        ' The document step runs only for rows without a parent whose part was
                        ' updated or created here. Child rows in a BOM never get documents
                        ' attached.
                        If IsCreatePartToDoc = True AndAlso (DataGridViewPart.Rows(j).Cells(1).Value Is Nothing And bDocChange = True) Then
                            ' The row Tag must contain "<$$>". Without it IndexOf returns -1,
                            ' Substring throws, and the whole import rolls back.
                            Dim DocTypePathRev = DataGridViewPart.Rows(j).Tag.ToString
                            Dim DocTypePath = DocTypePathRev.Substring(0, DocTypePathRev.IndexOf("<$$>"))
                            ' The part before the marker has four "__"-separated fields: id, type
                            ' root, file path and display name. "D1__T__C:\a\b.dwg__b" gives docId
                            ' "D1", docTypeRoot "T", docPath "C:\a\b.dwg" and docName "b".
                            Dim docPathArr = Split(DocTypePath, "__")
                            '附件路径 
                            docId = docPathArr(0)
                            docTypeRoot = docPathArr(1)
                            docPath = docPathArr(2)
                            docName = docPathArr(3)
                            If isPartAttachment = True Then
                                Dim boolRet As Boolean = False
                                Dim boolCurr As Boolean = False

                                ' Searches the part's existing documents for one whose file name
                                ' matches the file name of the import path. Element 0 is used as
                                ' the document id, 1 as the file name, 3 as its version and 4 as
                                ' its type.
                                ColFileDoc = Evvovo.FenmeNo.BRL.Part.PartCommFunc.GetPartDocFile(objId, CInt(partVer))
                                For Each partDoc In ColFileDoc
                                    If partDoc(1) = My.Computer.FileSystem.GetName(docPathArr(2)) Then
                                        '是否允许附件修改
                                        If DocCommFunc.DocIsEditForAttachment(partDoc(0), g_DocType.GetTypeName(partDoc(4))) = True Then
                                            If DocCommFunc.UpLoadFile(docPath, partDoc(0), partDoc(3), partDoc(4)) Then
                                                lvInfo.Items.Add("更新附件成功。")
                                                lvInfo.Refresh()
                                            Else
                                                lvInfo.Items.Add("更新附件出错。")
                                                lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                                lvInfo.Refresh()
                                            End If
                                        Else
                                            lvInfo.Items.Add("附件不能修改。")
                                            lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                            lvInfo.Refresh()
                                        End If
                                        ' Once a match is found, the link below uses the existing
                                        ' document's id and version, whether or not the upload
                                        ' succeeded. The type root is cleared.
                                        docId = partDoc(0)
                                        docVer = partDoc(3)
                                        docTypeRoot = ""
                                        boolRet = True
                                        Exit For
                                    End If
                                Next
                                If boolRet = False Then
                                    boolCurr = False
                                    '先查找之前修的版本所对应的文档
                                    If partVer > 1 Then
                                        ' Older part versions are searched newest first, and the
                                        ' search stops at the first file-name match. partDoc is
                                        ' declared outside the loop, so it still holds the matched
                                        ' entry afterwards.
                                        For vi As Integer = partVer - 1 To 1 Step -1
                                            ColFileDoc = Evvovo.FenmeNo.BRL.Part.PartCommFunc.GetPartDocFile(objId, vi)
                                            For Each partDoc In ColFileDoc
                                                If partDoc(1) = My.Computer.FileSystem.GetName(docPathArr(2)) Then
                                                    boolCurr = True
                                                    Exit For
                                                End If
                                            Next
                                            If boolCurr = True Then
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        boolCurr = False
                                    End If
                                    Dim pdmDoc As New PdmDocMaster
                                    If boolCurr = True Then
                                        'CheckOut
                                        docId = partDoc(0)
                                        ' The existing document is checked out, and the file is
                                        ' uploaded as the next version. For example, version 3
                                        ' becomes 4, which is the version linked below.
                                        docVer = partDoc(3) + 1
                                        docTypeRoot = ""
                                        pdmDoc.CheckOut(docId, partDoc(4), g_PdmSystem.CurUser, partDoc(3), g_DocType.GetTypeName(partDoc(4)), "", "", "")
                                        If DocCommFunc.UpLoadFile(docPath, docId, CStr(docVer), "") = True Then
                                            lvInfo.Items.Add("上传附件成功。")
                                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                            lvInfo.Refresh()
                                        Else
                                            lvInfo.Items.Add("上传附件失败。")
                                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                            lvInfo.Refresh()
                                        End If
                                    Else
                                        'NewDoc
                                        Dim docSec As New ClassSecurityLevel
                                        ' Reads the security level configured for the document
                                        ' class. The quote doubling keeps ClsId intact inside the
                                        ' SQL string literal. A level of -1 is replaced by 4
                                        ' below.
                                        docSec.DbSelect("where class='" & Replace(ClsId, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
                                        Dim secLev As Integer = docSec.SecurityLevel
                                        Dim pdmDocIn As New PdmDocFactories
                                        pdmDocIn.ClsId = ClsId
                                        pdmDocIn.ClassName = g_DocType.GetTypeName(ClsId)
                                        pdmDocIn.ClassprosInitialize("")
                                        pdmDocIn.NewObj()
                                        ' The new document gets a fresh code from the "2" counter
                                        ' and starts at version 1. Its object id field refers to
                                        ' the part number, not to objId.
                                        docId = OrdinalCode.GetCode("2")
                                        docVer = CInt("1")
                                        docTypeRoot = ""
                                        pdmDocIn("oid").Value = docId
                                        pdmDocIn("EvvovoObjectId").Value = partID
                                        pdmDocIn("CreateTime").Value = DatNow()
                                        pdmDocIn("creater").Value = g_PdmSystem.CurUser
                                        pdmDocIn("status").Value = 1
                                        ' The text after the last backslash is taken as the file
                                        ' name. With no backslash, LastIndexOf returns -1, so the
                                        ' whole path is used.
                                        Dim fileNameNew As String = docPath.Substring(docPath.LastIndexOf("\") + 1)
                                        pdmDocIn("filename").Value = fileNameNew
                                        ' A file name without a dot is used whole. For
                                        ' "plate.v2.dwg" the name becomes "plate.v2".
                                        pdmDocIn("name").Value = If(fileNameNew.LastIndexOf(".") >= 0, fileNameNew.Substring(0, fileNameNew.LastIndexOf(".")), fileNameNew)
                                        pdmDocIn("version").Value = docVer
                                        If secLev = -1 Then
                                            pdmDocIn("securitylevel").Value = 4
                                        Else
                                            pdmDocIn("securitylevel").Value = secLev
                                        End If
                                        ' The document record is saved before its file is
                                        ' uploaded. The upload then targets the id and version
                                        ' just stored.
                                        UilDocCommFunc.SaveDocObject(OpType.OpAdd, pdmDocIn, False, Nothing)
                                        If DocCommFunc.UpLoadFile(docPath, docId, CStr(docVer), "") = True Then
                                            lvInfo.Items.Add("上传附件成功。")
                                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                            lvInfo.Refresh()
                                        Else
                                            lvInfo.Items.Add("上传附件失败。")
                                            lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                            lvInfo.Refresh()
                                        End If
                                    End If
                                End If
                            End If
                            ' Links the part to whichever docId and docVer the branches above
                            ' chose. The part's document status is set to "1" only if the link
                            ' succeeds.
                            If DocCommFunc.PartRelatedDoc(objId, partVer, docId, docVer.ToString, ClsName, g_PdmSystem.CurUser, docTypeRoot, g_View.CurViewValue) = True Then
                                '更新零件状态
                                PartCommFunc.UpdatePartWithDocStatus(objId, CInt(partVer), "1")
                                lvInfo.Items.Add(ResourceComm.GetResourceInfoReplace("C_Fdl") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_AndT") + " 【" & docName & "】 " + ResourceComm.GetResourceInfo("M_RRScs"))
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                            Else
                                lvInfo.Items.Add(ResourceComm.GetResourceInfo("l") + " 【" & partID & "】 " + ResourceComm.GetResourceInfo("M_AndT") + " 【" & docName & "】 " + ResourceComm.GetResourceInfo("M_RRHad"))
                                lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
                                lvInfo.Items(lvInfo.Items.Count - 1).EnsureVisible()
                                lvInfo.Refresh()
                            End If
                        End If
                    End If
                Next
            Next

            ' Rows skipped or logged in red along the way do not stop the commit. Only an
            ' exception prevents it.
            AccessDatabase.CommitGlobalTransaction()
            ret = True
        Catch ex As Exception
            ' Rolls back every row written so far, including rows already logged as successful in
            ' lvInfo.
            AccessDatabase.RollbackGlobalTransaction()
            ret = False
            lvInfo.Items.Add(ResourceComm.GetResourceInfoReplace("M_LSIE") + ex.Message)
            lvInfo.Items(lvInfo.Items.Count - 1).ForeColor = Color.Red
            lvInfo.Refresh()

        End Try
        Return ret
    End Function
End Class

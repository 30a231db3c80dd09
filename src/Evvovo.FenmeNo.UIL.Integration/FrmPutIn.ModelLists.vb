' Builds the two list views of the put-in form from one set of parsed model records. InitLv2 loads
' the attribute dictionary for the selected document type and has PartDocDict split it into
' document, part and title attribute arrays, noting the display names of the id and name fields on
' the way. It then derives the column headers from those arrays and walks partSets, adding a
' document row and, when parts are enabled, a part row for each record. Rows are coloured red when
' the existing object cannot be edited, and records with blank ids or no resolvable part type are
' gathered into the form-level strNullDoc and partTypeArray buffers.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Integration.IntegrationCommFunc
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.Common.Resource

Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''保存无编号的零件

    Private Sub InitLv2()

        Dim colHeader As System.Windows.Forms.ColumnHeader
        Dim docNo As String
        Dim docName As String
        Dim drwFileName As String
        Dim docTypeId As String
        Dim docTypeName As String
        Dim bOK As Boolean

        Dim lvDocItem As System.Windows.Forms.ListViewItem
        Dim lvPartItem As System.Windows.Forms.ListViewItem

        Dim tagOID As String
        Dim tagName As String

        Dim firCharItem As String
        Dim secCharItem As String

        Dim firstItem As String
        Dim secItem As String
        Dim partId As String
        Dim partName As String
        Dim partType As String
        Dim docIsEdit As Boolean
        Dim checkOutRev As String
        Dim holder As String
        Dim i As Integer
        Dim k As Integer
        Dim bSetOK As Boolean

        Dim defDict As Evvovo.FenmeNo.DEL.Dictionary.DELDictionary
        Dim ex As Exception
        Dim checkOutStatus As String

        ' These buffers are rebuilt on every call, so rows from an earlier fill are dropped. They
        ' hold 1001 blank-id entries (one more raises an exception, which the Catch below turns
        ' into a message that ends the fill) and start with room for 501 untyped parts, growing when full.
        ReDim strNullDoc(1000)
        nNullDocNum = 0
        ReDim partTypeArray(500, 2)
        partTypeArrayNum = 0

        Try

            docTypeName = Trim(docTypeSelName)
            docTypeId = g_DocType.GetTypeId(docTypeName)

            ' A failed dictionary load returns before any column is cleared, so both list views
            ' keep whatever they showed before.
            bOK = NewInitPDMDict(docTypeId, arrPDMdict, False, "", True, False)
            If Not bOK Then
                MsgBox(ResourceComm.GetResourceInfo("M_imgdoctype") & " [" & docTypeId & "] " & ResourceComm.GetResourceInfo("M_NDefineExtraRSoCn") & vbCrLf & ResourceComm.GetResourceInfo("M_PSaDefineExtraR"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Must run before the record loop, because it sets oidItem and nameItem, which
            ' identify the id and name fields in each record.
            PartDocDict(arrPDMdict, DocDictAttr, PartDictAttr, PartDictTitle)

            If g_FunctionConfig.HasPart Then

                ' The row fill below depends on this layout: columns 0 and 1 hold id and name,
                ' "type" is always last, and the attribute columns in between are keyed by system
                ' name with the customer name as header text.
                LvPart.Columns.Clear()
                LvPart.Columns.Add("EvvovoObjectId", ResourceComm.GetResourceInfoReplace("C_partid"))
                LvPart.Columns.Add("name", ResourceComm.GetResourceInfoReplace("C_LName"))

                ' Dictionary arrays are 1-based; index 0 is never filled.
                For i = 1 To UBound(PartDictAttr)
                    If PartDictAttr(i).systemName <> "id" And PartDictAttr(i).systemName <> "name" And PartDictAttr(i).systemName <> "EvvovoObjectId" Then
                        LvPart.Columns.Add(PartDictAttr(i).systemName, PartDictAttr(i).customerName)
                    End If
                Next


                LvPart.Columns.Add("type", ResourceComm.GetResourceInfoReplace("C_parttype"))

            End If

            ' The last three document columns (file type, file name, drawing) are filled
            ' explicitly per row, so the attribute loop skips them by position.
            lvDoc.Columns.Clear()
            lvDoc.Columns.Add("EvvovoObjectId", ResourceComm.GetResourceInfo("C_imgdocumentid"))
            lvDoc.Columns.Add("name", ResourceComm.GetResourceInfo("C_TName"))


            For i = 1 To UBound(DocDictAttr)
                If DocDictAttr(i).systemName <> "oid" And DocDictAttr(i).systemName <> "name" And DocDictAttr(i).systemName <> "EvvovoObjectId" Then
                    lvDoc.Columns.Add(DocDictAttr(i).systemName, DocDictAttr(i).customerName)
                End If
            Next

            lvDoc.Columns.Add("filetype", ResourceComm.GetResourceInfo("M_filetype"))
            lvDoc.Columns.Add("filename", ResourceComm.GetResourceInfo("C_corrimgdoc"))
            lvDoc.Columns.Add("drwfilename", ResourceComm.GetResourceInfo("M_SubordinateDocument"))

            ' The two rule values name part columns by key; their cell values feed the part-type
            ' lookup.
            defDict = New Evvovo.FenmeNo.DEL.Dictionary.DELDictionary("PartTypeCharacter")
            firCharItem = defDict.GetPdmDictionaryRule("FirstCharacter")
            secCharItem = defDict.GetPdmDictionaryRule("SecondCharacter")

            For i = 1 To partSets.Count

                '点击纳入按扭时，检测编号是不是真为标准件编号
                tagOID = partSets(i)(0)
                ' For a recognised standard part, the docNo value left after the IsStandard call
                ' serves as both id and name.
                If SoftUseStyle.Soft = "PROENGINEER" And IsStandard(tagOID, docNo) Then
                    partId = docNo
                    partName = docNo
                Else
                    ' Parameter names are matched case-insensitively against the display names
                    ' found by PartDocDict; if neither matches, partId and partName keep the
                    ' previous record's values because they are not reset per record.
                    For k = 0 To paraNum - 1
                        If LCase(ParaName(k)) = LCase(oidItem) Then
                            partId = partSets(i)(k)
                        ElseIf LCase(ParaName(k)) = LCase(nameItem) Then
                            partName = partSets(i)(k)
                        End If
                    Next
                End If

                If lvDoc.Items.Count > 0 Then

                    ' Exact, case-insensitive match on the first column only; a duplicate id skips
                    ' the document row but still builds the part row at SKIP.
                    If lvDoc.FindItemWithText(partId, False, 0, False) Is Nothing Then
                    Else
                        GoTo SKIP
                    End If

                End If

                '判断是否已经纳入

                If partSets(i)(paraNum - 1) = "" Then
                    ' A blank last field (the file name) drops the record entirely, including its
                    ' part row.
                    Continue For
                Else
                    lvDocItem = lvDoc.Items.Add(partId)
                    lvDocItem.SubItems.Add(partName)
                End If

                For Each colHeader In lvDoc.Columns '1-2个头暂缺，不含最后的三项，还有“类型”
                    If colHeader.Index <> 0 And colHeader.Index <> 1 And colHeader.Index < lvDoc.Columns.Count - 3 Then
                        bSetOK = False
                        For k = 0 To paraNum - 1
                            ' Matching uses the header text, which is the customer name, not the
                            ' column key.
                            If LCase(ParaName(k)) = LCase(colHeader.Text) Then
                                lvDocItem.SubItems.Add(partSets(i)(k))
                                bSetOK = True
                                Exit For
                            End If
                        Next
                        If Not bSetOK Then
                            lvDocItem.SubItems.Add("")
                        End If
                    End If
                Next

                lvDocItem.SubItems.Add(filetype)     '将无参考真正转为文件名称 
                ' The last record field is the model file path, shown under the "filename" column.
                lvDocItem.SubItems.Add(partSets(i)(paraNum - 1))

                drwFileName = lvDocItem.SubItems(lvDoc.Columns("filename").Index).Text

                If SoftUseStyle.Soft = "SOLIDWORKS" Then
                    ' For example "C:\m\a.sldprt" keeps everything up to and including the last
                    ' dot, giving "C:\m\a.slddrw".
                    docName = Strings.Left(drwFileName, InStrRev(drwFileName, ".")) & "slddrw"
                ElseIf SoftUseStyle.Soft = "UNIGRAPHICS" Then
                    ' Here the extension is kept, so "a.prt" becomes "a.prt.cgm".
                    docName = drwFileName & ".cgm"
                ElseIf SoftUseStyle.Soft = "PROENGINEER" Then
                    docName = GetProeDrw(drwFileName)
                ElseIf SoftUseStyle.Soft = "IDEAS" Then
                    docName = Strings.Left(drwFileName, InStrRev(drwFileName, ".")) & "mf2"
                ElseIf SoftUseStyle.Soft = "SOLIDEDGE" Then
                    docName = Strings.Left(drwFileName, InStrRev(drwFileName, ".")) & "dft"
                ElseIf SoftUseStyle.Soft = "INVENTOR" Then
                    docName = Strings.Left(drwFileName, InStrRev(drwFileName, ".")) & "idw"
                    ' Inventor drawings are looked for as .idw first, then as .dwg beside the
                    ' model.
                    If Not My.Computer.FileSystem.FileExists(docName) Then
                        docName = Strings.Left(drwFileName, InStrRev(drwFileName, ".")) & "dwg"
                    End If
                Else
                End If

                ' Only a drawing that exists on disk is listed; docName is not reset per record,
                ' so an unlisted CAD package reuses the previous value.
                If My.Computer.FileSystem.FileExists(docName) Then
                    lvDocItem.SubItems.Add(docName)
                Else
                    lvDocItem.SubItems.Add("")
                End If

                ' The row name is a freshly generated ordinal code, and the existence and edit
                ' checks below look it up by that name.
                lvDocItem.Name = Evvovo.FenmeNo.BRL.Counter.OrdinalCode.GetCode("2")

                '不一定是附加资料，给的lvDocItem.Name 有可能是图号，要区分是文档还是资料
                If DocIsExisted(lvDocItem.Name) Then

                    ' Attachments and ordinary documents use different editability checks; either
                    ' way a non-editable existing document is shown in red.
                    If isPartAttachment Then
                        docIsEdit = DocIsEditForAttachment(lvDocItem.Name, docTypeName)
                    Else
                        docIsEdit = CheckObjEdit(lvDocItem.Name, checkOutRev, holder, checkOutStatus, False)
                    End If

                    If Not docIsEdit Then
                        lvDocItem.ForeColor = Drawing.Color.Red
                    End If

                End If
SKIP:
                ' Reached both after a document row and directly from the duplicate-id jump, so
                ' every non-blank-file record gets a part row.
                If g_FunctionConfig.HasPart Then 'haspart的情况
                    tagOID = partSets(i)(0)
                    tagName = partSets(i)(1)

                    If tagOID = "" Or tagName = "" Then
                        ' Records lacking an id or a name are remembered by file path; the
                        ' buffer's capacity is set when the buffers are reset above.
                        strNullDoc(nNullDocNum) = partSets(i)(paraNum - 1)
                        nNullDocNum += 1
                    End If

                    lvPartItem = LvPart.Items.Add(tagOID)
                    lvPartItem.SubItems.Add(tagName)

                    For Each colHeader In LvPart.Columns
                        ' The first two columns and the trailing "type" column are filled
                        ' separately.
                        If colHeader.Index <> 0 And colHeader.Index <> 1 And colHeader.Index <> LvPart.Columns.Count - 1 Then
                            bSetOK = False
                            ' Starts at 2 because fields 0 and 1 are already used as id and name.
                            For k = 2 To paraNum - 1
                                If LCase(ParaName(k)) = LCase(colHeader.Text) Then
                                    lvPartItem.SubItems.Add(partSets(i)(k))
                                    bSetOK = True
                                    Exit For
                                End If
                            Next
                            If Not bSetOK Then
                                lvPartItem.SubItems.Add("")
                            End If
                        End If
                    Next

                    ' ContainsKey checks the column key, which is the system name, so a rule value
                    ' that names no column yields an empty string.
                    If LvPart.Columns.ContainsKey(firCharItem) Then
                        firstItem = lvPartItem.SubItems(LvPart.Columns.Item(firCharItem).Index).Text
                    Else
                        firstItem = ""
                    End If

                    If LvPart.Columns.ContainsKey(secCharItem) Then
                        secItem = lvPartItem.SubItems(LvPart.Columns.Item(secCharItem).Index).Text
                    Else
                        secItem = ""
                    End If

                    partType = g_PartTypeProcess.GetPartType(firstItem, secItem, False)

                    '零件名称有空的也要列到这张表
                    If partType = "" Or partType = "error" Then
                        ' Grows partTypeArray when it is full before the write; only the first two
                        ' slots of each entry are filled here.
                        EnsurePartTypeRoom()
                        partTypeArray(partTypeArrayNum, 0) = tagOID
                        partTypeArray(partTypeArrayNum, 1) = tagName
                        partTypeArrayNum += 1
                    End If

                    lvPartItem.SubItems.Add(partType)

                    If partType <> "" And partType <> "error" Then
                        '零件分类编号替换
                        SetOnlyValue("1", partType, lvPartItem)
                    End If

                    ' Links the part row to the id used for the document row of the same record.
                    lvPartItem.Tag = partId

                    ' Existence and edit checks use the row's Name; a part that exists but cannot
                    ' be edited is shown in red.
                    If CheckPartForExist(lvPartItem.Name, 0, holder, "") Then
                        If Not CheckObjEdit(lvPartItem.Name, checkOutRev, holder, checkOutStatus, True) Then
                            lvPartItem.ForeColor = Drawing.Color.Red
                        End If
                    End If
                End If

            Next

        Catch ex
            ' Any exception ends the whole fill; rows already added stay in the views.
            MsgBox(ResourceComm.GetResourceInfo("M_ExtraFailPCkTTyp") & ex.Message, MsgBoxStyle.Information)

        End Try

    End Sub

    ''' <summary>
    ''' Splits the full dictionary into 1-based arrays by entry type: "1" for document attributes,
    ''' "2" for part attributes and "3" for title fields. Entries with an empty system name are
    ''' skipped.
    ''' </summary>
    Private Sub PartDocDict(ByVal Dict() As pdmDict, ByRef ColDocAttr() As pdmDict, ByRef colPartAttr() As pdmDict, ByRef colPartTitle() As pdmDict)
        ''将整理好的字典 附给文档资料有属性 零件属性 图号标题 
        Dim i As Integer
        Dim iDict As Integer
        Dim iPart As Integer
        Dim iTitle As Integer

        iDict = 1
        iPart = 1
        iTitle = 1

        For i = 1 To UBound(Dict)
            If Dict(i).type = "1" Then
                If Dict(i).systemName <> "" Then
                    ' Each array grows to exactly the number of entries copied; a type with no
                    ' entries leaves its ByRef array as it was passed in.
                    ReDim Preserve ColDocAttr(iDict)
                    ColDocAttr(iDict) = Dict(i)
                    iDict = iDict + 1
                    ' These customer names are what InitLv2 compares against ParaName to find each
                    ' record's id and name fields.
                    If Dict(i).systemName = "EvvovoObjectId" Then
                        oidItem = Dict(i).customerName
                    ElseIf Dict(i).systemName = "name" Then
                        nameItem = Dict(i).customerName
                    End If
                End If
            ElseIf Dict(i).type = "2" Then
                If Dict(i).systemName <> "" Then
                    ReDim Preserve colPartAttr(iPart)
                    colPartAttr(iPart) = Dict(i)
                    iPart = iPart + 1
                    If Dict(i).systemName = "EvvovoObjectId" Then
                        idItem = Dict(i).customerName
                    End If
                End If
            ElseIf Dict(i).type = "3" Then
                If Dict(i).systemName <> "" Then
                    ReDim Preserve colPartTitle(iTitle)
                    colPartTitle(iTitle) = Dict(i)
                    iTitle = iTitle + 1
                End If
            End If
        Next

    End Sub

End Class

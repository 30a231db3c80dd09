' Fills the form's two list views from a title file and a bill-of-materials file: lvDoc gets one
' document row, and LvPart gets one row for the title's part plus one row per BOM part. TitleGet
' parses the title file into name/value pairs in TitleInfo; InitLvDoc fills that array, and
' InitLvPart reads it again and only proceeds when TitleNum is above zero. BomGet turns the BOM
' file into one property collection per part, which InitLvPart adds as further rows. Columns come
' from the data dictionary, and every row gets exactly one subitem per column, so subitem indexes
' match column indexes. Part numbers may be replaced by generated codes, missing part types are
' derived from two characteristic columns, SetOnlyValue matches typed rows against existing
' records by their unique properties, and rows for records that already exist turn red.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource

Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '图档路径

    '图档分离时，选择的图档类型名称

    Private bomPropNames() As String

    ''' <summary>
    ''' 初始化零件清单
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitLvPart()
        ' Receives the BOM parts from BomGet and is released once they have been turned into rows.
        Dim docContentX As DocContent

        Dim partIsExisted As Boolean
        Dim strTypeText As String
        ' Starts as a detached item, so if no title pair fills the object-id column, the first
        ' pass writes into an item that is not in LvPart; the ListView check before the first
        ' SetOnlyValue skips that case.
        Dim LvpItem As New ListViewItem
        Dim strName As String
        Dim firstCharacter As String
        Dim secondCharacter As String
        Dim ChaFirstData As String  '第一个特征值
        Dim ChaSecondData As String '第二个特征值
        Dim partType As String
        Dim CheckoutRev As String
        Dim CheckoutUser As String
        Dim CheckoutStatus As String
        Dim remarkIsEx As Boolean
        Dim remark As String
        Dim partIdSet As String
        Dim partTypeSet As String
        Dim i As Integer
        Dim k As Integer
        Dim col As Integer
        Dim isGetProp As Boolean
        Dim dictHeadLoc As Integer

        '初始化数据字典
        ReDim partTypeArray(500, 2)
        ' Starts with room for 501 parts whose type could not be derived and grows when full: column 0 is the part number,
        ' column 1 the name.
        partTypeArrayNum = 0

        ' TitleNum is filled by TitleGet, which InitLvDoc calls, so this method relies on the
        ' title having been loaded already.
        If strItemFilename = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_TitlMessNull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If TitleNum <= 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_TitlMessNull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '初始化所需使用的文档结构
        initContent()


        Dim index As Integer
        Dim row As Integer  '序号
        index = 0

        '清空listview
        LvPart.Columns.Clear()
        LvPart.Items.Clear()
        LvPart.Clear()

        '读取数据字典定义
        '获取文档和零件的属性定义，以及零件的标题项定义
        PartDocDict(arrPDMdict, DocDictAttr, PartDictAttr, PartDictTitle)

        ' Column 0 is the object-id column, keyed EvvovoObjectId with header oidItem; its value is
        ' the item's own Text, which is why the subitem loops start at column 1.
        LvPart.Columns.Add("EvvovoObjectId", oidItem)

        ' The loop starts at 1, so PartDictAttr(0) is not used; id and EvvovoObjectId are skipped
        ' because column 0 already carries the identifier.
        For i = 1 To UBound(PartDictAttr)
            If Trim(PartDictAttr(i).systemName) <> "id" And Trim(PartDictAttr(i).systemName) <> "EvvovoObjectId" Then
                LvPart.Columns.Add(PartDictAttr(i).systemName, PartDictAttr(i).customerName)
            End If
        Next

        '确定所有需要加载的属性
        For i = 1 To UBound(PartDictTitle)
            ' Title items are linked to columns through Tag, not header text. A title item that is
            ' also a dictionary attribute reuses that column, and any other title item gets a new
            ' column. Columns whose Tag stays empty never receive title values.
            dictHeadLoc = isExistHead(PartDictTitle(i).systemName)
            If dictHeadLoc >= 0 Then    'listview已经包含了此属性
                LvPart.Columns(dictHeadLoc).Tag = PartDictTitle(i).customerName
            Else
                LvPart.Columns.Add(PartDictTitle(i).systemName, PartDictTitle(i).customerName)
                LvPart.Columns(LvPart.Columns.Count - 1).Tag = PartDictTitle(i).customerName
            End If
        Next

        '在最后添加字段"零件类型"
        If LvPart.Columns.ContainsKey("type") = False Then
            ' The type column is always present afterwards, so typeTag is a valid index for every
            ' row.
            LvPart.Columns.Add("type", ResourceComm.GetResourceInfoReplace("C_parttype"))
        End If

        Dim typeTag As Integer
        typeTag = LvPart.Columns("type").Index
        strName = ""
        '获取零件类型的特征字段
        Dim dictObj As DELDictionary
        dictObj = New DELDictionary("PartTypeCharacter")

        ' These dictionary rules name the columns whose values feed GetPartType; a named column
        ' missing from LvPart contributes an empty string.
        firstCharacter = dictObj.GetPdmDictionaryRule("FirstCharacter")
        secondCharacter = dictObj.GetPdmDictionaryRule("SecondCharacter")

        If LvPart.Columns.ContainsKey("remark") = True Then
            remarkIsEx = True
        Else
            remarkIsEx = False
        End If

        ' A missing or blank BOM file name still yields an empty DocContent, so the second loading
        ' pass simply does nothing.
        BomGet(strBomFileName, docContentX)

        '加载第一个零件及其属性
        For row = 2 To TitleNum Step 2
            ' TitleInfo holds name/value pairs at (row, row+1) for row = 2, 4, … TitleNum; the
            ' pair whose name equals the object-id column's Tag supplies the first part's number.
            For col = 0 To LvPart.Columns.Count - 1
                If LvPart.Columns.Item(col).Tag = TitleInfo(row) And LvPart.Columns.Item(col).Name = "EvvovoObjectId" Then
                    LvpItem = LvPart.Items.Add(Trim(TitleInfo(row + 1)))
                    Exit For
                End If
            Next
        Next

        '加载零件的其他属性
        For col = 1 To LvPart.Columns.Count - 1
            '从INF中查找相同属性的值
            isGetProp = False
            For row = 2 To TitleNum Step 2
                If LvPart.Columns.Item(col).Tag <> "" Then
                    If LvPart.Columns.Item(col).Tag = TitleInfo(row) And LvPart.Columns.Item(col).Name <> "id" Then
                        '如果是名称
                        If LvPart.Columns.Item(col).Name = "name" Then
                            ' strName is kept so a part whose type cannot be derived can be
                            ' recorded with its name.
                            strName = Trim(TitleInfo(row + 1))
                        End If
                        LvpItem.SubItems.Add(Trim(TitleInfo(row + 1)))
                        isGetProp = True
                        Exit For
                    End If
                End If
            Next

            If Not isGetProp Then
                If Not LvpItem Is Nothing Then
                    LvpItem.SubItems.Add("")
                End If
            End If
        Next


        If remarkIsEx = True Then
            remark = LvpItem.SubItems(LvPart.Columns("remark").Index).Text
        End If

        ' PartIdSet "2" always replaces the part number with a code from OrdinalCode.GetCode("3"),
        ' "3" only fills a blank number, and any other value keeps the title's number; the first
        ' document row is given the same number.
        partIdSet = BrlCommFunc.GetUserOption("system", "system", "PartIdSet")
        If partIdSet = "2" Then    '2--工具生成模式
            LvpItem.Text = OrdinalCode.GetCode("3")
            If lvDoc.Items.Count > 0 Then lvDoc.Items(0).Text = LvpItem.Text
        ElseIf partIdSet = "3" Then '3--标题存在模式
            If LvpItem.Text = "" Then  '如果标题中不存在，则直接使用编码工具获取编号
                LvpItem.Text = OrdinalCode.GetCode("3")
                If lvDoc.Items.Count > 0 Then lvDoc.Items(0).Text = LvpItem.Text
            End If
        End If

        strTypeText = LvpItem.SubItems(typeTag).Text
        partTypeSet = BrlCommFunc.GetUserOption("system", "system", "CatchPartTypeSet")

        ' A type is derived when CatchPartTypeSet is "2" or the title gave none. For example, if
        ' the rules name columns material and spec holding "Steel" and "M6", both go to
        ' GetPartType; a result of "" or "error" records the part number and name in
        ' partTypeArray, and the result is written into the type column either way.
        If partTypeSet = "2" Or strTypeText = "" Then
            If LvPart.Columns.ContainsKey(firstCharacter) = True Then
                ChaFirstData = LvpItem.SubItems(LvPart.Columns(firstCharacter).Index).Text
            Else
                ChaFirstData = ""
            End If
            If LvPart.Columns.ContainsKey(secondCharacter) = True Then
                ChaSecondData = LvpItem.SubItems(LvPart.Columns(secondCharacter).Index).Text
            Else
                ChaSecondData = ""
            End If
            partType = Define.g_PartTypeProcess.GetPartType(ChaFirstData, ChaSecondData, False)

            If partType = "" Or partType = "error" Then
                ' Grows the array before writing, so index partTypeArrayNum always exists.
                EnsurePartTypeRoom()
                partTypeArray(partTypeArrayNum, 0) = Trim(LvpItem.Text)
                partTypeArray(partTypeArrayNum, 1) = strName
                partTypeArrayNum = partTypeArrayNum + 1
            End If
            LvpItem.SubItems(typeTag).Text = partType
        End If

        '设置零件的唯一性属性
        If LvpItem.SubItems(typeTag).Text <> "" Then
            If LvpItem.ListView IsNot Nothing Then SetOnlyValue("1", LvpItem.SubItems(typeTag).Text, LvpItem)
            If lvDoc.Items.Count > 0 Then SetOnlyValue("2", docTypeId, lvDoc.Items(0))
        End If

        ' bomInfo is indexed from 1 like DocContentProperties and finally holds each BOM row's
        ' Text after code generation and SetOnlyValue.
        ReDim bomInfo(docContentX.DocContentProperties.count)
        '加载第二个零件及其属性
        For i = 1 To docContentX.DocContentProperties.count
            '获得id赋零件号
            For row = 1 To docContentX.DocContentProperties.item(i).count
                ' The property named idItem supplies the row text, so each BOM part adds one row.
                If docContentX.DocContentProperties.item(i).item(row).name = idItem Then
                    LvpItem = LvPart.Items.Add(Trim(docContentX.DocContentProperties.item(i).item(row).value))
                    bomInfo(i) = Trim(LvpItem.Text)
                    Exit For
                End If
            Next

            remark = ""
            '获得remark的值，如果remark列不存在，则被赋成空
            For row = 1 To docContentX.DocContentProperties.item(i).count
                For col = 1 To LvPart.Columns.Count - 1
                    If LvPart.Columns(col).Text = docContentX.DocContentProperties.item(i).item(row).name And _
                        LvPart.Columns(col).Text <> idItem Then
                        If LvPart.Columns(col).Name = "remark" Then
                            remark = docContentX.DocContentProperties.item(i).item(row).value
                        End If
                        Exit For
                    End If
                Next
            Next

            '加载零件的其他属性
            For col = 1 To LvPart.Columns.Count - 1
                '从INF中查找相同属性的值
                isGetProp = False
                For row = 1 To docContentX.DocContentProperties.item(i).count
                    If LvPart.Columns(col).Text = docContentX.DocContentProperties.item(i).item(row).name And _
                        LvPart.Columns(col).Text <> idItem Then
                        '如果是名称
                        If LvPart.Columns(col).Name = "name" Then
                            strName = docContentX.DocContentProperties.item(i).item(row).value
                        End If
                        LvpItem.SubItems.Add(docContentX.DocContentProperties.item(i).item(row).value)
                        isGetProp = True
                        Exit For
                    End If
                Next

                If isGetProp = False Then
                    LvpItem.SubItems.Add("")
                End If
            Next

            ' The numbering rules match the first row's, but BOM rows leave lvDoc untouched.
            If partIdSet = "2" Then   '2--工具生成模式
                LvpItem.Text = OrdinalCode.GetCode("3")
            ElseIf partIdSet = "3" Then '3--标题存在模式
                If LvpItem.Text = "" Then  '如果标题中不存在，则直接使用编码工具获取编号
                    LvpItem.Text = OrdinalCode.GetCode("3")
                End If
            End If

            strTypeText = LvpItem.SubItems(typeTag).Text
            If partTypeSet = "2" Or strTypeText = "" Then
                If LvPart.Columns.ContainsKey(firstCharacter) = True Then
                    ChaFirstData = LvpItem.SubItems(LvPart.Columns(firstCharacter).Index).Text
                Else
                    ChaFirstData = ""
                End If
                If LvPart.Columns.ContainsKey(secondCharacter) = True Then
                    ChaSecondData = LvpItem.SubItems(LvPart.Columns(secondCharacter).Index).Text
                Else
                    ChaSecondData = ""
                End If
                partType = Define.g_PartTypeProcess.GetPartType(ChaFirstData, ChaSecondData, False)

                If partType = "" Or partType = "error" Then
                    EnsurePartTypeRoom()
                    partTypeArray(partTypeArrayNum, 0) = Trim(LvpItem.Text)
                    partTypeArray(partTypeArrayNum, 1) = strName
                    partTypeArrayNum = partTypeArrayNum + 1
                End If
                LvpItem.SubItems(typeTag).Text = partType
            End If
            '设置零件的唯一性属性
            If LvpItem.SubItems(typeTag).Text <> "" Then
                SetOnlyValue("1", LvpItem.SubItems(typeTag).Text, LvpItem)
            End If

            bomInfo(i) = LvpItem.Text
        Next
        ' The BOM data is no longer needed once every part has become a row.
        docContentX = Nothing

        '检测零件是否已存在，设置已经存在时的零件为红色
        For k = 0 To LvPart.Items.Count - 1
            Dim partNo As String
            partNo = LvPart.Items(k).Name
            Dim partVer As Integer
            partVer = 0

            Dim dbId As String
            Dim holder As String
            holder = ""

            partIsExisted = PartCommFunc.CheckPartForExist(partNo, partVer, holder, dbId)
            If partIsExisted Then
                If Not BrlCommFunc.CheckObjEdit(LvPart.Items(k).Name, CheckoutRev, CheckoutUser, CheckoutStatus, True) Then     '如果零件没有存在未签入但已经检出的文档，则将零件项变为红色
                    LvPart.Items(k).ForeColor = Color.Red
                End If
            End If
        Next k
    End Sub

    ''' <summary>
    ''' When partTypeArrayNum has passed the upper bound of the first dimension, that dimension
    ''' grows to twice its bound plus one while the second stays the same. Array.Copy works in
    ''' row-major order, so with the width unchanged each old row lands in the same row: 501 rows of
    ''' 3 become 1002 rows, and the 1503 copied elements fill rows 0 to 500.
    ''' </summary>
    Private Sub EnsurePartTypeRoom()
        If partTypeArrayNum > UBound(partTypeArray, 1) Then
            Dim old As Array = partTypeArray
            ReDim partTypeArray(UBound(old, 1) * 2 + 1, UBound(old, 2))
            Array.Copy(old, partTypeArray, old.Length)
        End If
    End Sub

    '获得零件清单的项目数据（从零件清单文件）
    Public Sub BomGet(ByVal strName As String, ByRef docContentX As DocContent)

        Dim strFileName As String
        Dim strLine As String
        Dim intFileNum As Integer
        Dim row As Integer
        Dim col As Integer
        Dim propRow As Integer
        Dim needBomPropNum As Integer
        Dim objProperties As ObjProperties
        Dim objProperty As ObjProperty

        '获得零件清单文件名
        strFileName = strName

        ' The DocContent is created before any check, so every early exit still returns an object
        ' with zero parts.
        docContentX = New DocContent
        docContentX.DocContentProperties.Clear()


        '打开零件清单文件
        intFileNum = FreeFile()
        Try
            If strFileName = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_PFirstSeleImgDocFile"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' A missing file is not reported and simply yields no parts.
            If My.Computer.FileSystem.FileExists(strFileName) = False Then
                needBomPropNum = 0
                Exit Sub
            End If
            intFileNum = FreeFile()
            FileOpen(intFileNum, strFileName, OpenMode.Input)

            '读属性个数
            strLine = LineInput(intFileNum)
            needBomPropNum = CInt(strLine)
            ReDim bomPropNames(needBomPropNum + 2)
            If needBomPropNum = 0 Then
                FileClose(intFileNum)
                Exit Sub
            End If

            '一个产品
            col = 0
            row = 0

            Dim isFirstRow As Boolean

            isFirstRow = True
            Do While Not EOF(intFileNum)
                strLine = LineInput(intFileNum) '读文件的每一行
                If row < needBomPropNum Then
                    ' The names fill bomPropNames(1) to bomPropNames(N); a value's name is bomPropNames(propRow + 1).
                    bomPropNames(row + 1) = strLine
                End If

                ' row counts the lines after the count line, starting at 0, so row N+1 is file
                ' line N+3; a zero there ends the read with no parts.
                If row = 1 + needBomPropNum Then
                    If CInt(strLine) = 0 Then
                        needBomPropNum = 0
                        FileClose(intFileNum)
                        Exit Sub
                    End If
                End If

                ' A line containing "---->" starts a part. The part being built is stored first,
                ' but only after at least one property has been read. propRow = -1 keeps the
                ' marker line out of the properties, so the following lines map to
                ' bomPropNames(1), (2), …. With N=2, "Bolt" and "M6" after a marker become
                ' name=Bolt and spec=M6.
                If InStr(1, strLine, "---->") > 0 Then  '一个新的零件（找到-号）
                    col = col + 1
                    propRow = -1
                    If Not isFirstRow Then
                        docContentX.DocContentProperties.Add(objProperties)
                    End If
                    objProperties = New ObjProperties
                End If

                ' col stays 0 until the first marker, so the header lines never become properties.
                If col > 0 And propRow >= 0 Then
                    objProperty = New ObjProperty
                    objProperty.name = bomPropNames(propRow + 1)
                    objProperty.value = CommFunc.ReplaceApp(strLine)
                    objProperties.Add(objProperty)
                    isFirstRow = False
                End If
                propRow = propRow + 1
                row = row + 1
            Loop
            FileClose(intFileNum)
            ' The last part has no following marker, so it is stored here.
            docContentX.DocContentProperties.Add(objProperties)
        Catch ex As Exception
            ' On any read or conversion error the file is closed; parts already stored stay in
            ' docContentX, and the part still being built is dropped.
            FileClose(intFileNum)
        End Try
    End Sub

    ''' <summary>
    ''' ColName is 1-based: the BOM property names come first in collection order, with "num"
    ''' renamed to "number", and "serial" goes in the extra last slot.
    ''' </summary>
    Private Sub initContent()

        Dim row As Integer
        Dim c As Collection  '所需属性的集合
        Dim ctp As ClassProperty

        '获取bom属性
        c = PartCommFunc.GetBomProperty()

        '计算所包含的列数
        ReDim ColName(c.Count + 1)

        For row = 1 To c.Count
            ctp = c(row)
            If ctp.Name = "num" Then      '将零件号转变为下标的形式数字化
                ColName(row) = "number"
            Else
                ColName(row) = ctp.Name
            End If
        Next
        ' After the loop, row equals c.Count + 1, the last index of ColName; with 4 properties,
        ' ColName(5) is "serial".
        ColName(row) = "serial"  '增加一个序号字段
    End Sub

    '判断系统属性是否已经在listview的表头存在
    'Parameter: sysname-系统属性名称
    '功能：返回所在的位置，不存在就返回-1
    Private Function isExistHead(ByVal sysname As String) As Integer
        '现有表头的数量
        Dim col As Integer

        ' Matches the column key (Name), not the header text, and returns the first matching
        ' index, or -1 when none matches.
        isExistHead = -1
        For col = 0 To LvPart.Columns.Count - 1
            If LvPart.Columns(col).Name = sysname Then
                isExistHead = col
                Exit Function
            End If
        Next

        isExistHead = -1
    End Function

    ''' <summary>
    ''' Builds lvDoc's columns from the document dictionary, loads the title file through TitleGet,
    ''' fills one document row from it and marks that row red if the document already exists; any
    ''' error jumps to PROC_ERR.
    ''' </summary>
    Private Sub InitLvDoc()
        Dim filename As String
        Dim docTypeName As String
        Dim docTypeCode As String
        Dim isGetProp As Boolean
        Dim row As Integer
        Dim col As Integer
        Dim structUser As String
        Dim structStatus As String
        Dim structRev As String

        Dim newDocItem As New ListViewItem
        docTypeCode = ""
        On Error GoTo PROC_ERR

        filename = strItemFilename  '从按钮选择文件中设置获得文件名称

        If filename = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_TitleNull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '为编制文档列表的表头作准备
        docTypeName = Trim(docTypeSelName)
        docTypeCode = Define.g_DocType.GetTypeId(docTypeName)

        PartDocDict(arrPDMdict, DocDictAttr, PartDictAttr, PartDictTitle)

        lvDoc.Columns.Clear()
        lvDoc.Items.Clear()

        lvDoc.Columns.Add("EvvovoObjectId", oidItem)

        ' Without document attributes the list keeps only the object-id column and no row is
        ' built.
        If DocDictAttr Is Nothing = True Then Exit Sub

        '循环读取DocDictAttr中需要的字段，因为从数据库中该数组没有保存顺序，所以必须先按列循环，然后判断其对应行的属性名称
        For col = 1 To UBound(DocDictAttr)
            If DocDictAttr(col).systemName <> "oid" And DocDictAttr(col).systemName <> "EvvovoObjectId" Then
                lvDoc.Columns.Add(DocDictAttr(col).systemName, DocDictAttr(col).customerName)
            End If
        Next

        ' filetype is always the last column, so its subitem index is Columns.Count - 1.
        lvDoc.Columns.Add("filetype", ResourceComm.GetResourceInfo("M_filetype"))

        '获取'临时'文档标题
        TitleGet(strItemFilename, TitleInfo, TitleNum)

        '加载第一个文档的第一个属性-标识
        For row = 2 To TitleNum Step 2
            ' Document pairs are matched by header text, not by Tag as in InitLvPart; the pair
            ' whose name equals oidItem supplies the row text.
            For col = 0 To lvDoc.Columns.Count - 1
                If lvDoc.Columns(col).Text = TitleInfo(row) And lvDoc.Columns(col).Name = "EvvovoObjectId" Then
                    newDocItem = lvDoc.Items.Add(Trim(TitleInfo(row + 1)))
                    Exit For
                End If
            Next
        Next

        '加载其他的文档属性
        For col = 1 To lvDoc.Columns.Count - 1
            ' One subitem per column keeps the filetype column's subitem at index Count-1, where
            ' it is overwritten below.
            isGetProp = False
            For row = 2 To TitleNum Step 2
                If lvDoc.Columns(col).Text = TitleInfo(row) And lvDoc.Columns(col).Name <> "EvvovoObjectId" Then
                    newDocItem.SubItems.Add(Trim(TitleInfo(row + 1)))
                    isGetProp = True
                    Exit For
                End If
            Next

            If isGetProp = False Then
                newDocItem.SubItems.Add("")
            End If
        Next
        '显示文档属性

        '如果是protel集成则将活动的protel文档进行检出形成30个零件，如果是cad集成则调用cad接口函数获得所有的零件信息
        If IntegrationCommFunc.SoftUseStyle.Soft = "PROTEL" And schBomFilename = "" Then
            ' This replaces whatever title value the filetype column received; PROTEL without a
            ' schematic BOM file takes dictOid of DocDictAttr(2).
            newDocItem.SubItems(lvDoc.Columns.Count - 1).Text = DocDictAttr(2).dictOid
        Else
            newDocItem.SubItems(lvDoc.Columns.Count - 1).Text = filetype
        End If

        '检测文档是否已存在，设置已经存在时的文档名为红色
        For row = 0 To lvDoc.Items.Count - 1
            ' Documents are checked by row Text, whereas parts are checked by Name.
            If DocCommFunc.DocIsExisted(lvDoc.Items(row).Text) Then
                If Not BrlCommFunc.CheckObjEdit(lvDoc.Items(row).Text, structRev, structUser, structStatus, False) Then     '如果文档没有存在未签入但已经检出的文档，则将文档项变为红色
                    lvDoc.Items(row).ForeColor = Color.Red
                End If
            End If
        Next
        Exit Sub
PROC_ERR:
        ' Reached only through On Error; lvDoc keeps the columns and rows built before the
        ' failure.
        MsgBox(ResourceComm.GetResourceInfo("M_ExtraFailPCkTTyp"), MsgBoxStyle.Information)
    End Sub

    '设置零件的唯一性属性
    Private Sub SetOnlyValue(ByVal typeId As String, ByVal clsId As String, ByVal listViewItem As ListViewItem)

        ' Asks PropValueIsOnly whether the row's unique-property values match an existing record
        ' of class clsId. It passes a SQL expression that joins each unique column, null-safe and
        ' trimmed, with '@#$%' separators, and a string that joins the row's own values in the
        ' same order.
        Dim onlyBasePartNo As String
        Dim onlyBasePartName As String

        Dim sqlOnlyBase As String

        Dim onlyPropvalues As String
        Dim onlyPropCols As String
        Dim alsoOnly As Boolean
        Dim onlyProp As Collection  '唯一性属性集合
        Dim onlyCol As String

        sqlOnlyBase = "("
        onlyPropCols = ""
        onlyProp = BrlCommFunc.GetAllOnlyProp(clsId)

        sqlOnlyBase = "("
        onlyPropvalues = ""

        For Each onlyCol In onlyProp
            sqlOnlyBase = sqlOnlyBase + "iif(isnull(" + onlyCol + "),'',trim(cstr(" + onlyCol + ")))+'@#$%'" + "+"
            ' A unique property with no column in this list adds an empty field, which keeps the
            ' field positions of the two strings aligned.
            If listViewItem.ListView.Columns.ContainsKey(onlyCol) Then
                onlyPropvalues = onlyPropvalues + listViewItem.SubItems(listViewItem.ListView.Columns.Item(onlyCol).Index).Text + "@#$%"
            Else
                onlyPropvalues = onlyPropvalues + "@#$%"
            End If
        Next

        ' Drops the trailing "+". For columns name and spec:
        ' "(iif(isnull(name),'',trim(cstr(name)))+'@#$%'+iif(isnull(spec),'',trim(cstr(spec)))+'@#$%')",
        ' matched against "Bolt@#$%M6@#$%". With no unique properties the result is "()".
        sqlOnlyBase = sqlOnlyBase.TrimEnd("+"c) + ")"
        onlyBasePartNo = ""
        onlyBasePartName = ""

        alsoOnly = BrlCommFunc.PropValueIsOnly(typeId, clsId, sqlOnlyBase, onlyPropvalues, onlyBasePartNo, onlyBasePartName)
        ' When the values are not unique, the row takes onlyBasePartNo as Name and
        ' onlyBasePartName as Text; otherwise it gets a fresh code from
        ' OrdinalCode.GetCode(typeId) as Name, and Text is left unchanged.
        If alsoOnly = False Then   '不是唯一基本类型则使用原始基本零件号
            listViewItem.Name = onlyBasePartNo
            listViewItem.Text = onlyBasePartName
        Else
            listViewItem.Name = OrdinalCode.GetCode(typeId)
        End If
    End Sub

    '获得标题信息
    Public Shared Sub TitleGet(ByVal strName As String, ByRef title() As String, ByRef TitleNum As Integer)
        Dim intFileNum As Integer
        Dim row As Integer
        Dim titleId As Integer
        Dim strLine As String


        Try
            '检查文件是否存在
            If My.Computer.FileSystem.FileExists(strName) = False Then
                Exit Sub
            End If

            '打开文件
            intFileNum = FreeFile()
            FileOpen(intFileNum, strName, OpenMode.Input)

            row = 1
            titleId = 1
            Do While Not EOF(intFileNum)
                titleId = titleId + 1
                If titleId > TitleNum Then '如果是第一次使用则是titleNum=0，此后如果<titleId才更新数组，这样确保数组不断扩充
                    ReDim Preserve title(titleId + 1)
                    TitleNum = titleId
                End If
                strLine = LineInput(intFileNum) '分别将每一行读入字符数组strArr中
                If row = 1 Then    '第一行为标题名称
                    title(1) = strLine
                ElseIf row = 3 Then     '标题总数
                    ' A blank or non-positive pair count closes the file and returns without
                    ' loading any pairs.
                    If strLine = "" Then
                        FileClose(intFileNum)
                        Exit Sub
                    ElseIf CInt(strLine) <= 0 Then
                        FileClose(intFileNum)
                        Exit Sub
                    Else
                        TitleNum = CInt(strLine) * 2  '动态定义需要的数组个数，使用redim时只能更改最后一维
                        ReDim Preserve title(TitleNum + 1)
                        titleId = 0
                    End If
                End If

                If row > 2 Then
                    title(row - 2) = CommFunc.ReplaceApp(strLine)
                End If

                row = row + 1
            Loop
            FileClose(intFileNum)
        Catch ex As Exception
            ' On a read or conversion error the file is closed, and title keeps the lines already
            ' read.
            FileClose(intFileNum)
        End Try
    End Sub

End Class

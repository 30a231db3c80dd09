' Validates and saves the part entered on this form, then adds its BOM, a linked document and
' automatic associations. SaveData reads the header text boxes and the extended-property grid and
' rejects bad input. It checks the unique property group against existing parts, then either
' creates a new part, optionally copying a source part's structure, or updates the current one.
' The saved row is left in colNewpart or colModifyPart, and objCurPart is set so the later steps
' can use its ID and version. Part creation, BOM, document and association work each run in their
' own global transaction, and the running summary in strMsg is shown at the end.
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Function.CommFunc
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.Common.AccessDatabase
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Part.PartAccess
Imports Evvovo.FenmeNo.DEL.Document.DocumentAccess
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.BRL.Product.ProductCommFunc
Imports Evvovo.FenmeNo.BRL.Counter.OrdinalCode
Imports Evvovo.FenmeNo.UIL.DataObject.DataObjFunc
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Configuration.ConfigurationCommFunc


Partial Public Class FrmCreatePart
    Inherits BRL.UserControl.CustomForm

#Region "方法 自定义"

#Region "--------------------保存数据 ---------------------"

    ''' <summary>
    ''' Returns True after the full path, or after a relation failure when strMsg already reports a
    ''' success. Every early Exit Function leaves the default False, and each exit first resets the
    ''' wait cursor.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim success As Boolean
        Dim colNewDocAttr As New Collection
        Dim res As Integer
        Dim createPart As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim AttrList() As ProCol
        Dim strDocExtent As String
        Dim cOIDS As New Collection
        Dim cNames As New Collection
        Dim outPartId As String
        Dim syncInfo As String
        Dim outInfo As String
        Dim partVer As Integer

        Dim partTypeStr As String

        Dim pid As String
        Dim coldata() As String
        Dim pvid As New Collection

        Dim colObjAssociated() As ObjAssociated
        Dim colObjAssociated2() As ObjAssociated

        Dim strMsg As String

        ' The source part ID and version are captured before anything can replace objCurPart,
        ' because copy mode clones the structure from them after the new part exists.
        pid = partId
        partVer = partVersion
        strDocExtent = ""

        success = False

        Cursor = Cursors.WaitCursor

        Dim strPartNo As String = Trim(txtPartId.Text) '代号
        Dim strPartName As String '名称
        Dim strPartType As String = Trim(cboType.Text) '类型

        strPartName = Trim(tbDocuName.Text)

        ' Single quotes in the code or the name stop the save before any other check runs. The
        ' code is also checked for special symbols through CheckSpecCode.
        If InStr(1, strPartNo, "'", CompareMethod.Binary) > 0 Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartIdProObtSQ"), MsgBoxStyle.Information)
            Cursor = Cursors.Default
            Exit Function

        End If

        If InStr(1, strPartName, "'", CompareMethod.Binary) > 0 Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartNameProObtSQ"), MsgBoxStyle.Information)
            Cursor = Cursors.Default
            Exit Function

        End If

        If CheckSpecCode(strPartNo) Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartIdProCantObtSpecSym"), MsgBoxStyle.Information)
            Cursor = Cursors.Default
            Exit Function

        End If

        Dim dictTypeCode As DEL.Dictionary.DELDictionary

        ' In this mode every part code in column 1 of fgdDocContents is checked, skipping header
        ' row 0. All disused codes are listed in one message, one per line, and nothing is saved.
        If define.g_ClientConfig.SjVer = True Then

            Dim colPartid As New Collection
            Dim disusedIds As String

            '实物版本需检查是否取消过的零件编号
            For i = 1 To fgdDocContents.Rows - 1

                colPartid.Add(fgdDocContents.TextMatrix(i, 1))

            Next
            Dim ColDisusedPart As Collection = GetColDisusedPart(colPartid)
            If ColDisusedPart.Count <> 0 Then
                disusedIds = ""
                For i = 1 To ColDisusedPart.Count
                    disusedIds = disusedIds + vbLf + ColDisusedPart.Item(i).ToString
                Next
                MsgBox(ResourceComm.GetResourceInfoReplace("M_ThePartBeenDisuse") & vbLf & disusedIds, MsgBoxStyle.Information)
                Cursor = Cursors.Default
                Exit Function
            End If

        End If


        ' The code is passed through ReplaceApp only after the quote and symbol checks. The
        ' rewritten value is the one used for the uniqueness check, creation and update.
        strPartNo = ReplaceApp(strPartNo)


        ' These three failures show a message and then fall through to End Function, so the
        ' function returns False without an explicit exit.
        If Len(Trim(strPartName)) = 0 Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PAPartNameCantEmpty"), MsgBoxStyle.Information)
            Cursor = Cursors.Arrow

        ElseIf Not bUserDefine And bHasBom AndAlso Not Validatebom() Then
            Cursor = Cursors.Arrow

        ElseIf (Len(strPartName) > CType(define.g_GetPartProp.Item("name"), ClassProperty).Length) Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartNameOverLenInputSave"), MsgBoxStyle.Information)
            Cursor = Cursors.Arrow

        Else

            ' strPro becomes a concatenation of the unique columns, each followed by the '@#$%'
            ' separator. strValue holds the entered values in the same order. With id and name
            ' unique: strPro "(EvvovoObjectId+'@#$%'+name+'@#$%')", strValue "P100@#$%Bolt@#$%".
            Dim strPro As String = "("
            Dim strValue As String = ""

            '判断限定的属性唯一组的保险值
            If evvovoObjectIdIsOnly Then
                strPro += "EvvovoObjectId+'@#$%'+"
                strValue += strPartNo + "@#$%"
            End If

            If nameIsOnly Then
                strPro += "name+'@#$%'+"
                strValue += strPartName + "@#$%"

            End If



            ' Each rule names the property that supplies a character for type detection. "remark"
            ' gives an empty string, "EvvovoObjectId" and "name" use the header fields, and any
            ' other name is matched to an extended property in the loop below.
            dictTypeCode = New DEL.Dictionary.DELDictionary("PartTypeCharacter")

            ' A rule that matches none of the cases here or a property in the grid leaves its
            ' character unassigned when it is passed to GetPartType.
            Dim firstRule As String
            Dim secondRule As String
            Dim firstChar As String
            Dim secondChar As String

            firstRule = dictTypeCode.GetPdmDictionaryRule("FirstCharacter")
            secondRule = dictTypeCode.GetPdmDictionaryRule("SecondCharacter")

            If firstRule = "remark" Then
                firstChar = ""
            End If

            If secondRule = "remark" Then
                secondChar = ""
            End If

            If firstRule = "EvvovoObjectId" Then
                firstChar = strPartNo
            End If

            If secondRule = "EvvovoObjectId" Then
                secondChar = strPartNo
            End If

            If firstRule = "name" Then
                firstChar = strPartName
            End If

            If secondRule = "name" Then
                secondChar = strPartName
            End If

            Dim proVal As String

            proVal = ""
            Dim classProp As ClassProperty
            ' Every property in colAttr is compared with every grid row. A row matches when its
            ' column-0 label equals the alias, either plain or with the "(*)" suffix, and column 1
            ' holds the value.
            For i = 1 To colAttr.Count
                For j = 1 To fgdDocuExtraType.Rows - 1
                    classProp = CType(colAttr.Item(i), ClassProperty)

                    If fgdDocuExtraType.TextMatrix(j, 0) = classProp.PdmAlias Or fgdDocuExtraType.TextMatrix(j, 0) = classProp.PdmAlias + "(*)" Then

                        proVal = Trim(fgdDocuExtraType.TextMatrix(j, 1))

                        '判断属性的类型是否匹配
                        If Not classProp.DataType = "" Then
                            ' For decimal, int and float an empty value passes this test. "12.5"
                            ' is accepted, while "12a" shows the mismatch message and aborts the
                            ' save.
                            If LCase(Trim(classProp.DataType)) = "decimal" Or
                           LCase(Trim(classProp.DataType)) = "int" Or
                           LCase(Trim(classProp.DataType)) = "float" Then

                                If Not IsNumeric(proVal) And Not proVal = "" Then

                                    MsgBox(
                                        ResourceComm.GetResourceInfo("M_ExtendPro") & "  [" &
                                        classProp.PdmAlias + "]  " + ResourceComm.GetResourceInfo("M_DataTypeNotMatchNumber"),
                                        MsgBoxStyle.Information
                                    )
                                    Me.Cursor = Cursors.Arrow
                                    Exit Function
                                End If
                            End If

                        End If

                        ' Emptiness is checked after trimming, so a value of only spaces counts as
                        ' empty for a property that does not allow null.
                        If Not classProp.IsAllowNull And proVal = "" Then
                            MsgBox(ResourceComm.GetResourceInfo("C_property") & "  [" &
                                classProp.PdmAlias + "]  " + ResourceComm.GetResourceInfo("M_notallowempty"),
                                MsgBoxStyle.Information
                            )
                            Me.Cursor = Cursors.Arrow
                            Exit Function
                        End If

                        If LCase(Trim(classProp.DataType)) = "char" Or
                           LCase(Trim(classProp.DataType)) = "varchar" Then

                            '字符串类型属性值长度必须小于属性模型定义长度
                            If Len(proVal) > classProp.Length Then
                                MsgBox(ResourceComm.GetResourceInfo("M_ExtendPro") & "  [" &
                                    classProp.PdmAlias + "]  " + ResourceComm.GetResourceInfo("M_ProOverLenReInputSave"), MsgBoxStyle.Information)
                                Me.Cursor = Cursors.Arrow
                                Exit Function
                            End If
                        End If

                        '判断属性的组的保险值
                        If classProp.IsOnly = 1 Then

                            '如果改sqlserver数据库，这里的convert必须变动
                            strPro += "isnull(convert(varchar(128)," + classProp.Name + "),'')+'@#$%'+"
                            strValue += proVal + "@#$%"
                        End If

                        ' A grid property named by a rule overrides whatever the header fields
                        ' supplied for that character.
                        If classProp.Name = firstRule Then
                            firstChar = proVal
                        End If

                        If classProp.Name = secondRule Then
                            secondChar = proVal
                        End If

                    End If

                Next j
            Next i

            '判断限定的属性唯一组的保险值
            If strPro.Length > 1 Then
            ' A length above 1 means at least one column follows "(". The trailing "+" is trimmed
            ' and the bracket is closed, so "(name+'@#$%'+" becomes "(name+'@#$%')". With no
            ' unique columns the check is skipped and the save may proceed.
            strPro = strPro.TrimEnd("+"c) + ")"

            ' createPart is reused here to mean "the value group is free". outPartId receives the
            ' ID of a conflicting part, and outInfo receives the text shown to the user.
            createPart = PropValueIsOnly("1", PartClass, strPro, strValue, outPartId, outInfo)
            Else
                createPart = True
            End If

            If Not createPart Then
                If (bNew) Then

                    '新建零件

                    MsgBox("敏感属性组的值已经存在，代号为[" + outInfo + "]。请确认",
                        MsgBoxStyle.Information)
                    Me.Cursor = Cursors.Arrow
                    Exit Function
                Else
                    ' When editing, a match whose ID is the current part is the record itself, so
                    ' only a different part blocks the save.
                    If outPartId <> objCurPart.PartID Then
                        MsgBox("敏感属性组的值已经存在，代号为[" + outInfo + "]。请确认",
                        MsgBoxStyle.Information)
                        Me.Cursor = Cursors.Arrow
                        Exit Function
                    End If

                End If

            End If

            ' Grid row j is paired with colAttr item j by position. colNewDocAttr therefore has to
            ' keep the colAttr order for CreateSinglePart, UpdatePart and the association step. A
            ' row "Material" with value "Steel" adds "Material:Steel;" to strDocExtent.
            fgdDocuExtraType.Col = 1
            For j = 1 To fgdDocuExtraType.Rows - 1
                fgdDocuExtraType.Row = j
                colNewDocAttr.Add(Trim(fgdDocuExtraType.Text))
                strDocExtent = strDocExtent + CType(colAttr.Item(j), ClassProperty).PdmAlias + ":" + Trim(fgdDocuExtraType.Text) + ";"
            Next

            If strDocExtent.Length > 0 Then
                ' Drops the final ";" so "A:1;B:2;" becomes "A:1;B:2".
                strDocExtent = Mid(strDocExtent, 1, strDocExtent.Length - 1)
            End If

            If bNew Then
                ' newPartId is the generated internal ID, and strPartNo remains the code the user
                ' typed. Both are passed to CreateSinglePart.
                newPartId = GetCode("1")

                partTypeStr = define.g_PartTypeProcess.GetPartType(firstChar, secondChar, False)

                ' An empty suggestion from GetPartType means no type was inferred, so there is no
                ' prompt. Answering Yes keeps the type chosen in cboType.
                If (partTypeStr = "") = False And (partTypeStr = strPartType) = False Then
                    res = MsgBox("根据特征项" +
                                ResourceComm.GetResourceInfoReplace("M_JudgPartClassify") +
                                "【" +
                                partTypeStr + "】," +
                                ResourceComm.GetResourceInfo("M_NotBeLongCurrSeleCWheCon"),
                                MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If res = MsgBoxResult.No Then
                        Cursor = Cursors.Arrow
                        Exit Function
                    End If
                End If

                For i = 1 To colAttr.Count
                    ' ReDim Preserve grows the array one slot at a time, and slot 0 is never
                    ' filled. The properties take slots 1 to colAttr.Count, then id, name, type
                    ' and version 1 follow in the next four slots.
                    ReDim Preserve AttrList(i)
                    AttrList(i).PropId = CType(colAttr.Item(i), ClassProperty).Name
                    AttrList(i).PropValue = CType(colNewDocAttr(i), String)

                Next

                ReDim Preserve AttrList(colAttr.Count + 1)
                AttrList(colAttr.Count + 1).PropId = "id"
                AttrList(colAttr.Count + 1).PropValue = newPartId

                ReDim Preserve AttrList(colAttr.Count + 2)
                AttrList(colAttr.Count + 2).PropId = "name"
                AttrList(colAttr.Count + 2).PropValue = strPartName

                ReDim Preserve AttrList(colAttr.Count + 3)
                AttrList(colAttr.Count + 3).PropId = "type"
                AttrList(colAttr.Count + 3).PropValue = strPartType

                ReDim Preserve AttrList(colAttr.Count + 4)
                AttrList(colAttr.Count + 4).PropId = "version"
                AttrList(colAttr.Count + 4).PropValue = CStr(1)
            End If


            If bNew Then
                '新建零件

                Call StartGlobalTransaction()

                ' CreateSinglePart returns 0 on success. Codes 2 and 3 get specific messages, and
                ' any other non-zero code rolls back and exits silently.
                res = CreateSinglePart(newPartId, _
                                        strPartNo, _
                                        strPartName, _
                                        strPartType, _
                                        colAttr, _
                                        colNewDocAttr)
                If res <> 0 Then
                    Call RollbackGlobalTransaction()
                    If res = 2 Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_ErrNoCreaPart") + "[" + newPartId + "]" + vbCrLf + _
                               ResourceComm.GetResourceInfoReplace("M_PChePartProValueIncurr"), MsgBoxStyle.Information)

                    End If
                    If res = 3 Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_ErrPart") + "[" + newPartId + "]" + ResourceComm.GetResourceInfo("M_alreadyexist") + "。", MsgBoxStyle.Information)

                    End If
                    Cursor = Cursors.Default
                    Exit Function
                End If

                intPartType = 0
                ' Copy mode is recognised by the form caption matching the copy-part resource text
                ' together with the checkbox. The clone runs inside the same transaction, so a
                ' failure also undoes the new part.
                If Me.Text = ResourceComm.GetResourceInfoReplace("C_CopyPart") And IsCopyCheckBox.Checked = True Then '判断副本
                    createPart = ClonePartStructure(pid, partVer, newPartId)
                    If createPart = False Then
                        Call RollbackGlobalTransaction()
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_ErrCopyPart") + "[" + newPartId + "]" + ResourceComm.GetResourceInfo("M_StruErr") + Chr(13) + Chr(10) + ResourceComm.GetResourceInfoReplace("M_PChePartStruIncurr"), MsgBoxStyle.Information)
                        Cursor = Cursors.Default
                        Exit Function
                    End If
                End If

                ' A single commit covers both the part record and any cloned structure.
                Call CommitGlobalTransaction()


                strMsg = ""
                strMsg = strMsg + ResourceComm.GetResourceInfoReplace("C_FdLL") + " [" + strPartNo + "] " + ResourceComm.GetResourceInfo("M_sucess") + "。" + vbLf

                ' The new-part row holds ten fields in order: id, version "1", type, "PartMaster",
                ' name, timestamp, check-out text, user, extended-property string and user code.
                ' colNewpart is recreated, so only this save's rows are kept.
                ReDim coldata(9)

                coldata(0) = newPartId
                coldata(1) = "1"
                coldata(2) = strPartType
                coldata(3) = "PartMaster"
                coldata(4) = Trim(Me.tbDocuName.Text)
                coldata(5) = VB6.Format(Now(), "yyyy-MM-dd HH:mm:ss")
                coldata(6) = ResourceComm.GetResourceInfo("C_checkout")
                coldata(7) = define.g_PdmSystem.CurUser
                coldata(8) = strDocExtent
                coldata(9) = strPartNo

                colNewpart = New Collection
                colNewpart.Add(coldata)
                ' A fresh object replaces the current part here, and it is filled in once the
                ' branch ends.
                objCurPart = New BRL.Part.PDMPart

            Else
                '修改

                Call UpdatePart(objCurPart.PartID, _
                                objCurPart.Ver, _
                                colAttr, _
                                colNewDocAttr, _
                                strPartType, Trim(Me.tbDocuName.Text), strPartNo)


                strMsg = ""
                strMsg = strMsg + ResourceComm.GetResourceInfoReplace("M_ModiPart") + " [" + strPartNo + "] " + ResourceComm.GetResourceInfo("M_ProSucc") + vbLf


                ' Edit rows reuse the ten-slot layout but leave slots 5 to 7 empty. They go into
                ' colModifyPart instead of colNewpart.
                ReDim coldata(9)

                coldata(0) = objCurPart.PartID
                coldata(1) = CStr(objCurPart.Ver)
                coldata(2) = strPartType
                coldata(3) = "PartMaster"
                coldata(4) = Trim(Me.tbDocuName.Text)
                coldata(8) = strDocExtent
                coldata(9) = strPartNo
                colModifyPart = New Collection
                colModifyPart.Add(coldata)

            End If

            If bNew Then
                objCurPart.PartID = newPartId
                objCurPart.Ver = 1
                objCurPart.PartProperty = define.g_GetPartProp
                objCurPart.IsCfg = False
                objCurPart.BDate = False
                ' The property model, ID and version must be set before GetProperty, because later
                ' steps read objCurPart.GetValue("version") and SuperName.
                objCurPart.GetProperty(Nothing)

            End If


            '无实物模式下创建物料清单
            If Not bUserDefine And bHasBom Then
                Call StartGlobalTransaction()
                ' CreateBom returns an empty string on success and a message otherwise. The part
                ' was committed earlier, so a failure only rolls back the BOM work, while the
                ' function still exits with False.
                syncInfo = CreateBom(objCurPart)


                If syncInfo <> "" Then
                    Call RollbackGlobalTransaction()
                    strMsg += syncInfo
                    MsgBox(syncInfo, MsgBoxStyle.Information)
                    Cursor = Cursors.Default
                    Exit Function
                Else
                    Call CommitGlobalTransaction()
                    strMsg += ResourceComm.GetResourceInfoReplace("M_CreDetSubPart") + " [" + objCurPart.PartID + "] " + ResourceComm.GetResourceInfo("M_AndSubPartStruRelSucc") + vbLf
                End If

            End If


            '创建关联文档
            If Not frmDoc Is Nothing Then
                ' A cancelled document form or one with no oid is discarded, and no document is
                ' saved or linked.
                If frmDoc.bCancel Then
                    frmDoc = Nothing
                ElseIf CType(frmDoc.curOBJ("oid").Value, String).ToString = "" Then
                    frmDoc = Nothing
                Else
                    ' bisSave is set to True after the first attempt, whatever the outcome, so a
                    ' later call to SaveData does not save or link the document again.
                    If bisSave = False Then
                        Call StartGlobalTransaction() 'start
                        success = frmDoc.SaveOBJ
                        If Not success Then
                            ' If SaveOBJ fails, a new document form opens modally in add mode with
                            ' the same file name and document type. Its successSave flag then
                            ' decides the next branch.
                            frmDoc = New FrmDocCreateNormal
                            With frmDoc
                                .bIsCallbyPart = True
                                .successSave = False
                                .bCancel = False
                                .strFileName = strFileName
                                .docTypeID = DocTypeID
                                .operate = OpType.AddObj
                                .ShowDialog()

                            End With
                        End If

                        If frmDoc.successSave Then
                            If bNew Then
                                ' Document rows have nine fields: oid, version "1", class name,
                                ' class ID, name, creation time, check-out text, user and custom
                                ' properties. They are appended after the part row, and only for
                                ' new parts.
                                ReDim coldata(8)

                                coldata(0) = CType(frmDoc.curOBJ("oid").Value, String)
                                coldata(1) = "1"
                                coldata(2) = frmDoc.curOBJ.ClassName
                                coldata(3) = CType(frmDoc.curOBJ, ColProperties).ClsId
                                coldata(4) = CType(frmDoc.curOBJ("name").Value, String)
                                coldata(5) = CType(frmDoc.curOBJ("createtime").Value, String)
                                coldata(6) = ResourceComm.GetResourceInfo("C_checkout")
                                coldata(7) = define.g_PdmSystem.CurUser
                                coldata(8) = Evvovo.FenmeNo.BRL.Document.DocCommFunc.GetCustomProp(frmDoc.curOBJ)

                                If colNewpart Is Nothing Then

                                    colNewpart = New Collection
                                End If
                                colNewpart.Add(coldata)

                            End If

                            strMsg = strMsg + ResourceComm.GetResourceInfo("C_FdT") + " [" + CType(frmDoc.curOBJ("oid").Value, String) + "] " + ResourceComm.GetResourceInfo("M_sucess") + "。" + vbLf

                            Dim IsSuccess As Boolean
                            ' The document link uses the current view value as its last argument.
                            ' The association step below passes 1 instead.
                            IsSuccess = PartRelatedDoc(objCurPart.PartID, objCurPart.GetValue("version"), CType(frmDoc.curOBJ("oid").Value, String), CType(frmDoc.curOBJ("version").Value, String), frmDoc.curOBJ.ClassName, _
                                define.g_PdmSystem.CurUser, CType(frmDoc.curOBJ("name").Value, String), define.g_View.CurViewValue)
                            If IsSuccess Then
                                CommitGlobalTransaction()
                                strMsg = strMsg + ResourceComm.GetResourceInfoReplace("C_FdLL") + " [" + objCurPart.PartID + "] " + ResourceComm.GetResourceInfo("M_AndT") + "  [" + CType(frmDoc.curOBJ("oid").Value, String) + "] " + ResourceComm.GetResourceInfo("M_OfRelSucc") + vbLf
                                frmDoc.strFileName = ""
                                frmDoc = Nothing

                            Else
                                strMsg = strMsg + ResourceComm.GetResourceInfoReplace("C_FdLL") + " [" + objCurPart.PartID + "]  " + ResourceComm.GetResourceInfo("M_AndT") + "  [" + CType(frmDoc.curOBJ("oid").Value, String) + "] " + ResourceComm.GetResourceInfo("M_OfRelfail") + vbLf
                                ' A failed link jumps to RelFailed, which rolls back the document
                                ' save still open in this transaction.
                                GoTo RelFailed
                            End If

                        Else
                            ' An unsaved document only rolls back its transaction and adds a
                            ' failure line to strMsg, and the save continues.
                            Call RollbackGlobalTransaction() 'end

                            strMsg = strMsg + ResourceComm.GetResourceInfo("C_FdT") + " [" + CType(frmDoc.curOBJ("oid").Value, String) + "] 。" + ResourceComm.GetResourceInfo("M_fail") + vbLf

                        End If
                        bisSave = True
                    End If
                End If
            End If


            ''' 添加附属信息的代码

            Dim strPartRel As String = ""
            ' With NyVer on, associations are looked up for both new and edited parts. The Else
            ' branch handles only new parts that are not copies.
            If define.g_ClientConfig.NyVer = True Then
                If define.g_Dictionary Is Nothing Then
                    Call InitDictionary()
                End If
                If define.g_Dictionary.InitDictionary Then

                    For i = 1 To colAttr.Count
                        cNames.Add(CType(colAttr.Item(i), ClassProperty).Name)
                    Next

                    ' cOIDS and colNewDocAttr now point at the same Collection, so the adds below
                    ' also change colNewDocAttr. With colAttr [material, spec] and values [Steel,
                    ' M8], names become [id, material, spec, name] and values become [partID,
                    ' Steel, M8, Bolt]. The before-argument 1 places id first in both lists.
                    cOIDS = colNewDocAttr
                    cNames.Add("name") '添加名称列
                    cOIDS.Add(Trim(Me.tbDocuName.Text))
                    cNames.Add("id", , 1) '添加id列
                    cOIDS.Add(objCurPart.PartID, , 1)


                    ' GetAssociatedObj fills the array, which is read from index 1 to UBound.
                    ' Entries with a blank ID are skipped.
                    If GetAssociatedObj(cNames, cOIDS, "partrevision", colObjAssociated) Then
                        Call StartGlobalTransaction()
                        For i = 1 To UBound(colObjAssociated)

                            If Trim(colObjAssociated(i).objAssociatedId) <> "" Then
                                If Not PartRelatedDoc(objCurPart.PartID, _
                                                objCurPart.GetValue("version").ToString, _
                                                colObjAssociated(i).objAssociatedId, _
                                               colObjAssociated(i).objAssociatedVer, _
                                               colObjAssociated(i).objAssociatedType, _
                                               define.g_PdmSystem.CurUser, _
                                               colObjAssociated(i).objAssociatedName, 1) Then
                                    ' Any single link failure rolls back every link made so far in
                                    ' this loop through RelFailed.
                                    GoTo RelFailed
                                End If

                            ' IDs are joined with "、", and the trailing separator is removed
                            ' before the list is shown.
                            strPartRel += colObjAssociated(i).objAssociatedId + "、"

                            SaveToLog(Trim(objCurPart.PartID), _
                                    Trim(objCurPart.SuperName), _
                                    GetResourceInfo("l"), _
                                    define.g_PdmSystem.CurUser, _
                                    GetResourceInfoReplace("M_AddPartImgDoc") + colObjAssociated(i).objAssociatedId + "", True, "")
                            End If

                        Next i
                        Call CommitGlobalTransaction()
                        If strPartRel.Length > 0 Then
                            strPartRel = Mid(strPartRel, 1, strPartRel.Length - 1)
                            MsgBox(ResourceComm.GetResourceInfo("M_AccSysSetAutoRel") + "：" + strPartRel + ResourceComm.GetResourceInfo("M_CreaAutoRel"), MsgBoxStyle.Information)

                        End If
                    End If
                End If
            Else
                If bNew Then
                    ' A copied part gets no automatic associations here, because its structure was
                    ' cloned from the source part.
                    If Me.Text = ResourceComm.GetResourceInfoReplace("C_CopyPart") And IsCopyCheckBox.Checked = True Then '这里副本时不创建关系
                    Else
                        If define.g_Dictionary Is Nothing Then
                            Call InitDictionary()
                        End If
                        If define.g_Dictionary.InitDictionary Then

                            For i = 1 To colAttr.Count
                                cNames.Add(CType(colAttr.Item(i), ClassProperty).Name)
                            Next

                            cOIDS = colNewDocAttr
                            cNames.Add("name") '添加名称列
                            cOIDS.Add(Trim(Me.tbDocuName.Text))
                            cNames.Add("id", , 1) '添加id列
                            cOIDS.Add(objCurPart.PartID, , 1)

                            If GetAssociatedObj(cNames, cOIDS, "partrevision", colObjAssociated2) Then
                                Call StartGlobalTransaction()
                                For i = 1 To UBound(colObjAssociated2)

                                    If Trim(colObjAssociated2(i).objAssociatedId) <> "" Then
                                        If Not PartRelatedDoc(objCurPart.PartID, _
                                               objCurPart.GetValue("version").ToString, _
                                               colObjAssociated2(i).objAssociatedId, _
                                              colObjAssociated2(i).objAssociatedVer, _
                                              colObjAssociated2(i).objAssociatedType, _
                                              define.g_PdmSystem.CurUser, _
                                              colObjAssociated2(i).objAssociatedName, 1) Then
                                            GoTo RelFailed
                                        End If

                                    strPartRel += colObjAssociated2(i).objAssociatedId + "、"
                                    SaveToLog(Trim(objCurPart.PartID), _
                                            Trim(objCurPart.SuperName), _
                                            GetResourceInfo("l"), _
                                            define.g_PdmSystem.CurUser, _
                                            GetResourceInfoReplace("M_AddPartImgDoc") + colObjAssociated2(i).objAssociatedId + "", True, "")
                                    End If

                                Next i
                                Call CommitGlobalTransaction()
                                If strPartRel.Length > 0 Then
                                    strPartRel = Mid(strPartRel, 1, strPartRel.Length - 1)
                                    MsgBox(ResourceComm.GetResourceInfo("M_AccSysSetAutoRel") + "：" + strPartRel + ResourceComm.GetResourceInfo("M_CreaAutoRel"), MsgBoxStyle.Information)

                                End If
                            End If
                        End If
                    End If

                End If
            End If


            ' The attribute collection is released; cOIDS still refers to the same object.
            colNewDocAttr = Nothing
            pvid = Nothing

            MsgBox(strMsg, MsgBoxStyle.Information)

            SaveData = True
            Cursor = Cursors.Arrow
            Exit Function
' Reached only from a failed relation. The open transaction is rolled back and whatever strMsg has
' gathered so far is shown.
RelFailed:
            Call RollbackGlobalTransaction()
            MsgBox(strMsg, MsgBoxStyle.Information)
            ' The return value depends on whether the summary contains the "M_sucess" resource
            ' text. New-part and new-document lines include it, while the modify line uses a
            ' different key, so an edit with no new document returns False.
            If (InStr(1, strMsg, ResourceComm.GetResourceInfo("M_sucess"), CompareMethod.Binary) > 0) Then '"成功"
                SaveData = True

            Else
                SaveData = False

            End If
            Cursor = Cursors.Arrow


        End If


    End Function


#End Region


#End Region
End Class

' Saves edits made on a part-structure form back to the part store: the part's own attributes from
' dgvPart, its child parts from dgvSub and its linked documents from dgvDoc. GetUserAttr or
' GetUserDefineAttr first fill the shared userAttr and userBOMAttr collections. The save routines
' rely on the order of those collections when pairing properties with grid values. HasRight
' decides whether the current part may be changed, based on its check-out state, the user's view
' rights and who holds it. The child-part and document saves each run inside one global
' transaction that deletes the existing links and writes every grid row again, so a rollback
' restores the previous links.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports System.Data.SqlClient
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.RightClass
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Folder


Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '当前零件

    '更新零件属性
    Private Sub UpdatePartAttr()
        ' Values are added in userAttr order, one per property, and are read back as viewValues(i)
        ' with the same 1-based index. Each property therefore needs a matching row in column 0 of
        ' dgvPart for the pairing to hold.
        Dim viewValues As New Collection
        Dim i, intPartTypeRowIndex As Integer

        Try
            ' Each property is matched to the grid row whose first cell equals its alias. Float
            ' and int properties must then be numeric or blank, and properties that disallow null
            ' must be non-blank. The first failure shows a message and ends the save before
            ' anything is written.
            For i = 1 To userAttr.Count
                For j As Integer = 0 To dgvPart.RowCount - 1
                    If dgvPart.Rows(j).Cells(0).Value.ToString = CType(userAttr(i), ClassProperty).PdmAlias Then
                        viewValues.Add(Trim(dgvPart.Rows(j).Cells(1).Value.ToString))
                        Exit For
                    End If
                Next
                If CType(userAttr(i), ClassProperty).DataType <> "" Then
                    If LCase(Trim(CType(userAttr(i), ClassProperty).DataType)) = "float" Or LCase(Trim(CType(userAttr(i), ClassProperty).DataType)) = "int" Then
                        ' For example, "12.5" or an empty cell passes for a float property, while
                        ' "abc" stops the save.
                        If Not IsNumeric(viewValues(i)) And Not Trim(viewValues(i).ToString) = "" Then
                            MsgBox(ResourceComm.GetResourceInfo("M_ExtendPro") + "  [" + CType(userAttr(i), ClassProperty).PdmAlias + "]  " + _
                                ResourceComm.GetResourceInfo("M_DataTypeNotMatchNumber"), MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                End If
                '属性值不允许为空
                If Not (CType(userAttr(i), ClassProperty).IsAllowNull) And Trim(viewValues(i).ToString) = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("C_property") + "  [" + CType(userAttr(i), ClassProperty).PdmAlias + "]  " + _
                     ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
                    Exit Sub
                End If

            Next
            ' After this loop, i holds the index of the part-classification row, or RowCount when
            ' no such row exists; the next line turns that second case into a single space.
            For i = 0 To dgvPart.RowCount - 1
                If dgvPart.Rows(i).Cells(0).Value.ToString = ResourceComm.GetResourceInfoReplace("C_partClassify") Then
                    intPartTypeRowIndex = i
                    Exit For
                End If
            Next
            Dim _partTypeCodeValue As String = If(i >= dgvPart.RowCount OrElse IsDBNull(dgvPart.Rows(i).Cells(1).Value), " ", dgvPart.Rows(i).Cells(1).Value)
            ' The name row is searched from index 1, and the part-type value is then read from the
            ' row directly above it. The grid must therefore list that value immediately before
            ' the name row; for example, a name at row 4 takes its type from row 3.
            For i = 1 To dgvPart.RowCount
                If dgvPart.Rows(i).Cells(0).Value.ToString = ResourceComm.GetResourceInfoReplace("C_LName") Then

                    intPartTypeRowIndex = i
                    Exit For
                End If
            Next
            Dim _partTypeValue As String = IIf(IsDBNull(dgvPart.Rows(intPartTypeRowIndex - 1).Cells(1).Value), " ", dgvPart.Rows(intPartTypeRowIndex - 1).Cells(1).Value)

            Dim _partName As String = IIf(IsDBNull(dgvPart.Rows(intPartTypeRowIndex).Cells(1).Value), " ", dgvPart.Rows(intPartTypeRowIndex).Cells(1).Value)
            ' Any exception here or in the lookups above lands in the Catch and is reported only
            ' as a generic save failure.
            PartCommFunc.UpdatePart(objCurPartClick.PartID, objCurPartClick.Ver, userAttr, viewValues, _partTypeCodeValue, _partName, _partTypeValue)
            '保存成功
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartPropInforSaveSucc"), MsgBoxStyle.Information)
        Catch Ex As Exception
            '保存失败
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartInforSaveFail"), MsgBoxStyle.Information)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Returns True only when the part passes every check. On the first failed check, the matching
    ''' message text is built and control jumps to messageString, which shows it when msg is True
    ''' and returns False.
    ''' </summary>
    Private Function HasRight(ByRef curPart As PDMPart, ByVal msg As Boolean, Optional ByVal checkInCreateVer As Boolean = True) As Boolean
        Dim partString, partVerString, whereString, partFileString As String
        Dim canOutCreate, canOutOverWrite, returnValue As Boolean
        returnValue = False
        partString = curPart.PartID
        partVerString = curPart.Ver
        whereString = ""
        ' Fills canOutCreate and canOutOverWrite for the part's current version. The first flag
        ' selects which view right is required; the second blocks the update outright.
        PartCommFunc.PartChkOutNoIncreateVer(partString, partVerString, canOutCreate, canOutOverWrite, whereString)
        If canOutCreate Then
            ' When check-out would create a version and checkInCreateVer is set, the
            ' version-create right on the selected view is required, and without views enabled the
            ' update is refused. Passing False skips this branch entirely.
            If checkInCreateVer Then
                If Define.g_FunctionConfig.HasView Then
                    If Not Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), _
                    Trim(CmbViewType.Text), _
                        FenmeNoRightEnum.FenmeNoVerCREATE, _
                        "1") Then
                        partFileString = ResourceComm.GetResourceInfo("M_DontHaveIn") + _
                        Trim(CmbViewType.Text) + _
                        ResourceComm.GetResourceInfoReplace("M_PerForNPartToUpdProStruInfor")
                        GoTo messageString
                    End If
                Else
                    partFileString = ResourceComm.GetResourceInfo( _
                    "l") + " [" + curPart.EvvovoObjectId + "] " + _
                    ResourceComm.GetResourceInfoReplace("M_ForNPartNoUpdProStruInfor")
                    GoTo messageString
                End If
            End If
        Else
            ' When no new version would be created, only the check-out right on the selected view
            ' is needed, and only if views are enabled.
            If Define.g_FunctionConfig.HasView Then
                If Not Define.g_RightClass.IfHasObjRight("view" & Trim(CmbViewType.Text), _
                    Trim(CmbViewType.Text), _
                      FenmeNoRightEnum.FenmeNoVerCHECKOUT, _
                      "1") Then
                    partFileString = ResourceComm.GetResourceInfo("M_DontHaveIn") + _
                        Trim(CmbViewType.Text) + _
                        ResourceComm.GetResourceInfo("M_PerToUpdProStruInfor")
                    GoTo messageString
                End If
            End If
        End If
        If canOutOverWrite Then
            partFileString = ResourceComm.GetResourceInfo( _
            "l") + " [" + curPart.EvvovoObjectId + "] " + _
            ResourceComm.GetResourceInfoReplace("M_WorkflowPartNotUpd")
            GoTo messageString
        Else
            ' A part that is not editable may still be updated by the user who holds it. With no
            ' holder it is refused as being in an effective state; with another holder, the
            ' message names that user.
            If Not curPart.IsEditable Then
                If Trim(curPart.GetValue("holder")) = "" Then
                    partFileString = ResourceComm.GetResourceInfo( _
                    "l") + curPart.EvvovoObjectId + ResourceComm.GetResourceInfo( _
                    "M_EffStaNoUpdProStru")
                    GoTo messageString
                Else
                    If Not Trim(curPart.GetValue("holder")) = Define.g_PdmSystem.CurUser Then
                        partFileString = ResourceComm.GetResourceInfo( _
                            "l") + curPart.EvvovoObjectId + _
                            ResourceComm.GetResourceInfo( _
                            "M_AlreadyBe") + _
                            Trim(curPart.GetValue("holder")) + ResourceComm.GetResourceInfo( _
                            "M_CheckoutNotUpdPSInfor")
                        GoTo messageString
                    End If
                End If
            End If
        End If
        returnValue = True
        Return returnValue
' Reached only through GoTo, with returnValue still False and partFileString set by the failing
' check.
messageString:
        If msg Then MsgBox(partFileString, MsgBoxStyle.OkOnly)
        Return returnValue
    End Function


    ''' <summary>
    ''' Splits the global part property list into user-defined part-revision properties (userAttr)
    ''' and part-to-part link properties other than number (userBOMAttr), keeping the source order.
    ''' </summary>
    Private Sub GetUserAttr()
        userAttr = New Collection
        userBOMAttr = New Collection

        For i As Integer = 1 To Define.g_GetPartProp.Count
            If CType(Define.g_GetPartProp(i), ClassProperty).IsUserDefine And CType(Define.g_GetPartProp(i), ClassProperty).ClsId = "partrevision" Then
                userAttr.Add(Define.g_GetPartProp(i))
            ElseIf CType(Define.g_GetPartProp(i), ClassProperty).ClsId = "parttopart" And Not CType(Define.g_GetPartProp(i), ClassProperty).Name = "number" Then
                userBOMAttr.Add(Define.g_GetPartProp(i))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Performs the same split as GetUserAttr, but over the properties returned for the given part
    ''' class.
    ''' </summary>
    Private Sub GetUserDefineAttr(ByVal partClass As String)
        userAttr = New Collection
        userBOMAttr = New Collection
        Dim objClass As ClassProperty
        For Each objClass In PartProperty.GetPartProperty(partClass)
            If objClass.IsUserDefine And objClass.ClsId = "partrevision" Then
                userAttr.Add(objClass)
            ElseIf objClass.ClsId = "parttopart" And Not objClass.Name = "number" Then
                userBOMAttr.Add(objClass)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the current part's children in the selected view with the rows of dgvSub. Returns
    ''' True after commit, or False after rollback on a validation failure, a refused save or a
    ''' runtime error.
    ''' </summary>
    Private Function UpdateSubPart() As Boolean
        Dim subSetCollection As New Collection
        Dim viewvalues As New Collection
        Dim i, j, k, m, intrecordCodeIndex, intQuantiCol, intRecCol, intsubtypeCol, intVercol, intCatCol As Integer
        Dim subpartID, subpartQuanti, subpartVer, strDeletedSubs, fileString As String
        Dim subFolder As Evvovo.FenmeNo.BRL.Folder.PDMFolder
        Dim errString() As String, tempcollection As Collection
        strDeletedSubs = ""
        k = 0
        intCatCol = 0
        intrecordCodeIndex = 0
        ' Columns are found by their header text starting from index 1; a header that is not found
        ' leaves its index at 0.
        For j = 1 To (dgvSub.ColumnCount - 1)
            If dgvSub.Columns(j).Name.ToString = ResourceComm.GetResourceInfo("C_quantity") Then
                intQuantiCol = j
            ElseIf dgvSub.Columns(j).Name.ToString = ResourceComm.GetResourceInfo("C_note") Then
                intRecCol = j
            ElseIf dgvSub.Columns(j).Name.ToString = ResourceComm.GetResourceInfoReplace("C_LName") Then
                intrecordCodeIndex = j
            ElseIf dgvSub.Columns(j).Name.ToString = ResourceComm.GetResourceInfo("M_VersionId") Then
                intVercol = j
            ElseIf dgvSub.Columns(j).Name.ToString = ResourceComm.GetResourceInfoReplace("C_partClassify") Then
                intsubtypeCol = j
            End If
        Next

        ' Everything below, including the deletions, runs in one global transaction that is
        ' committed only after every row is saved.
        AccessDatabase.StartGlobalTransaction()
        ' From here on, any runtime error jumps to err_Update, which rolls the transaction back
        ' and shows the error description.
        On Error GoTo err_Update
        '先删除子件
        tempcollection = PartCommFunc.GetPartSub(objCurPartClick.PartID, objCurPartClick.Ver, viewType)
        If tempcollection.Count > 0 Then
            For i = 1 To tempcollection.Count
                For j = 1 To dgvSub.RowCount - 1
                    If Trim(dgvSub.Rows(j).Cells(1).Value.ToString) = tempcollection(i).ToString Then
                    End If
                Next
                ' Every existing child ID is quoted and joined; for example, children A and B give
                ' 'A','B' once the trailing comma is trimmed below. All of them are deleted before
                ' the grid rows are saved again.
                strDeletedSubs = strDeletedSubs & "'" & tempcollection(i).ToString & "',"
            Next i
        End If
        If strDeletedSubs <> "" Then
            strDeletedSubs = Microsoft.VisualBasic.Left(strDeletedSubs, Len(strDeletedSubs) - 1)
            PartCommFunc.DeletePartSub(objCurPartClick.PartID, objCurPartClick.Ver, strDeletedSubs, viewType)
            BrlCommFunc.SaveToLog(objCurPartClick.EvvovoObjectId, "", objCurPartClick.PartType, Define.g_PdmSystem.CurUser, "删除子件" + strDeletedSubs, True, "")
            '''删除其它的视图的子件自动同步
            If Define.g_FunctionConfig.HasView Then
                ' The deletion is repeated for each view in viewtypeAutoCols so that those views
                ' stay in step with the current one.
                For i = 1 To viewtypeAutoCols.Count
                    PartCommFunc.DeletePartSub(objCurPartClick.PartID, objCurPartClick.Ver, strDeletedSubs, viewtypeAutoCols(i))
                Next
            End If
        End If

        subFolder = New Evvovo.FenmeNo.BRL.Folder.PDMFolder
        For i = 0 To dgvSub.RowCount - 1
            subpartID = CommFunc.ReplaceApp(Trim(dgvSub.Rows(i).Cells(1).Value.ToString))
            subpartVer = IIf(IsDBNull(Trim(dgvSub.Rows(i).Cells(intrecordCodeIndex).Value.ToString)), " ", Trim(dgvSub.Rows(i).Cells(intrecordCodeIndex).Value.ToString))
            ' A row naming the part itself is reported and its row index recorded in errString.
            ' The loop then continues with the other rows rather than aborting.
            If subpartID = objCurPartClick.PartID Then
                MsgBox(ResourceComm.GetResourceInfo("l") + " [ " + objCurPartClick.EvvovoObjectId + " ] " + ResourceComm.GetResourceInfo("M_CantAsSelfSubPart"), MsgBoxStyle.Information)
                ReDim Preserve errString(k)
                errString(k) = CStr(i)
                k = k + 1
            Else
                subpartQuanti = Trim(dgvSub.Rows(i).Cells(intQuantiCol).Value.ToString)

                ' A non-numeric quantity aborts the whole save through err_ShowMSg, which also
                ' rolls back the earlier deletions.
                If Not IsNumeric(subpartQuanti) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_LSon") + _
                     " [" + subpartID + "] " + _
                    ResourceComm.GetResourceInfo("M_OfQanIsNumber"), MsgBoxStyle.Information)
                    GoTo err_ShowMSg
                End If
                viewvalues = New Collection

                ' Builds the link property values in the order of the global property list,
                ' skipping number. A property's value comes from grid column m, where
                ' columnPointFiled(m) holds its name, so that array must follow the grid's column
                ' order.
                For j = 1 To Define.g_GetPartProp.Count
                    If Not CType(Define.g_GetPartProp(j), ClassProperty).Name = "number" And _
                        CType(Define.g_GetPartProp(j), ClassProperty).ClsId = "parttopart" Then
                        For m = 1 To UBound(columnPointFiled) - 1
                            If columnPointFiled(m) = CType(Define.g_GetPartProp(j), ClassProperty).Name Then
                                If CType(Define.g_GetPartProp(j), ClassProperty).DataType = "int" Or _
                                CType(Define.g_GetPartProp(j), ClassProperty).DataType = "float" Then
                                    ' Numeric link properties accept a number or a blank cell;
                                    ' anything else aborts the save and rolls back.
                                    If Not IsNumeric(Trim(dgvSub.Rows(i).Cells(m).Value.ToString)) And Not Trim(dgvSub.Rows(i).Cells(m).Value.ToString) = "" Then
                                        MsgBox(ResourceComm.GetResourceInfo("M_LSon") + " [" + subpartID + "] " + ResourceComm.GetResourceInfo("M_OfRelProperty") + " [" + CType(Define.g_GetPartProp(j), ClassProperty).PdmAlias + "] " + ResourceComm.GetResourceInfo("M_ShouldbeNumber"), MsgBoxStyle.Information)
                                        GoTo err_ShowMSg
                                    End If
                                End If
                                viewvalues.Add(Trim(dgvSub.Rows(i).Cells(m).Value.ToString))
                            End If
                        Next
                    End If
                Next
                ' The quantity has already passed IsNumeric, so it is converted to Double here. A
                ' False result from the save rolls back everything, including the deletions.
                If Not PartCommFunc.SavePartSub(objCurPartClick, Trim(subpartID), userBOMAttr, viewvalues, _
                                CType(subpartQuanti, Double), viewType, viewtypeAutoCols) Then
                    GoTo err_ShowMSg
                End If
            End If
        Next i
        fileString = ""
        AccessDatabase.CommitGlobalTransaction()
        '更新成功
        MsgBox(ResourceComm.GetResourceInfo("M_SubPartSaveSucc"), MsgBoxStyle.Information)
        Return True
err_Update:
        AccessDatabase.RollbackGlobalTransaction()
        '更新失败
        MsgBox(ResourceComm.GetResourceInfo("M_SubPartSaveErr") + Err.Description, MsgBoxStyle.Information)
        ' Exit Function here returns False, the default value of the Boolean result.
        Exit Function
err_ShowMSg:
        ' The user has already seen the specific message before jumping here, so only the rollback
        ' remains.
        AccessDatabase.RollbackGlobalTransaction()
        Return False
    End Function

    ''' <summary>
    ''' Replaces all document links of the current part in the selected view with the rows of
    ''' dgvDoc, inside one transaction. Any exception shows its message, rolls back and returns
    ''' False.
    ''' </summary>
    Private Function UpdatePartDoc() As Boolean
        Dim i As Integer
        Dim strDocTag, strDocID, strDocTitle, strDocVer, strDocRev As String
        AccessDatabase.StartGlobalTransaction()
        Try
            ' Existing links are removed first, so a document left out of the grid is unlinked
            ' when the transaction commits.
            objCurPartClick.DelDoc()
            For i = 0 To dgvDoc.RowCount - 1
                ' Cells 1, 5 and 7 hold the document ID, title and revision. The row Tag is passed
                ' as the document tag, and the version is always sent empty.
                strDocID = Trim(dgvDoc.Rows(i).Cells(1).Value.ToString)
                strDocTitle = Trim(dgvDoc.Rows(i).Cells(5).Value.ToString)
                strDocVer = ""
                strDocTag = dgvDoc.Rows(i).Tag
                strDocRev = Trim(dgvDoc.Rows(i).Cells(7).Value.ToString)
                DocCommFunc.PartRelatedDoc(objCurPartClick.PartID, objCurPartClick.Ver, strDocID, strDocTitle, strDocTag, strDocRev, strDocVer, viewType)
            Next i
            AccessDatabase.CommitGlobalTransaction()
            '保存成功
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocSaveSucc"), MsgBoxStyle.Information)
            Return True
        Catch Ex As Exception
            MsgBox(Ex.Message)
            AccessDatabase.RollbackGlobalTransaction()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads both part-type combo boxes with an empty first entry, followed by the type names.
    ''' </summary>
    Private Sub InitPartProTOCMB()
        cboType.Items.Clear()
        cboType2.Items.Clear()
        cboType.Items.Insert(0, "")
        cboType2.Items.Insert(0, "")

        Dim partsCol As String(,) = Define.g_PartTypeProcess.ColPartType
        ' Names come from row 0 of the two-dimensional ColPartType array, taking columns 0 through
        ' UBound(partsCol, 2) - 1.
        For i As Integer = 0 To UBound(partsCol, 2) - 1
            cboType.Items.Add(partsCol(0, i))
            cboType2.Items.Add(partsCol(0, i))
        Next
    End Sub

End Class

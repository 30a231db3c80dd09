' Writes imported rows into the PDM store and reports each outcome in LvInfo, with failures in
' red. SaveOBJ saves one document object inside a global transaction: it adds or updates the
' object, can link it to a part, can register it in the current user's workspace, and can upload
' its file. It then commits or rolls back. PartToDb first builds the property sets it needs, then
' walks DataGridViewDoc row by row and either updates an existing part or creates a new one. Both
' functions catch every exception, log its message and return False.
Imports Microsoft.Office.Interop
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.Product


Partial Public Class FrmImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Returns True only when the add or update succeeds. A missing or unlinkable part and a failed
    ''' upload are only reported, and the transaction is still committed.
    ''' </summary>
    Private Function SaveOBJ(ByVal partId As String, ByVal operate As PDMGlobal.OpType, ByVal fileName As String, ByVal curObj As PdmDocFactories) As Boolean
        Dim bResult As Boolean
        Dim docVersion As New PdmDocVersion
        Dim workSpace As PdmWorkSpace
        Dim ObjState As String = String.Empty
        Dim partVer As String
        Dim checkOutOwner As String
        Dim partDbId As String
        SaveOBJ = False
        ' Started before the Try so that every path through it ends in exactly one commit or
        ' rollback, including the exception path in the Catch.
        AccessDatabase.StartGlobalTransaction()
        Try
            ' An operate value other than pdmNew or pdmUpdate leaves bResult False, so the
            ' transaction is rolled back and the function returns False.
            Select Case operate
                Case PDMGlobal.OpType.pdmNew
                    bResult = DocCommFunc.AddNewDoc(curObj, False)
                Case PDMGlobal.OpType.pdmUpdate
                    bResult = DocCommFunc.UpdateDoc(curObj, False)
            End Select
            If bResult = True Then
                ''更新零件与图档关联表
                If partId <> "" Then
                    ' partId holds the part code typed in the import. Its database id is looked up
                    ' here, and an empty result is treated as a part that does not exist.
                    partDbId = PartCommFunc.GetPropValue(partId, "id", 0)
                    If partDbId = "" Then
                        LvInfo.Items.Add(ResourceComm.GetResourceInfo("l") & " 【" & partId & "】 不存在。")
                        LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                        LvInfo.Refresh()
                    Else
                        ' The document is linked only when CheckObjEdit returns True, which marks
                        ' the part as checked out. Otherwise the link is skipped and only
                        ' reported.
                        If BrlCommFunc.CheckObjEdit(partDbId, partVer, checkOutOwner, ObjState, True) = True Then '零件已检出
                            DocCommFunc.PartRelatedDoc(partDbId, partVer, curObj("oid").Value.ToString, curObj("version").Value.ToString, curObj.ClassName, g_PdmSystem.CurUser, Trim(curObj("name").Value.ToString), 1)
                            LvInfo.Items.Add(ResourceComm.GetResourceInfoReplace("C_Fdl") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("M_TRScs"))
                            LvInfo.Refresh()
                        Else
                            LvInfo.Items.Add(ResourceComm.GetResourceInfo("l") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("M_NChgTNR")) ''零件未检出
                            LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                            LvInfo.Refresh()
                        End If
                    End If
                End If
                ' Part attachments are kept out of the workspace. Other classes get a new
                ' workspace entry when operate is 0, and have their existing entry renamed for any
                ' other value.
                If g_DocType.IsPartAttachment(CType(curObj, ColProperties).ClsId, True) = False Then
                    workSpace = New PdmWorkSpace()
                    If operate = 0 Then
                        workSpace.AddNew(curObj("oid").Value.ToString, curObj("version").Value.ToString, curObj.ClassName, curObj("name").Value.ToString, g_PdmSystem.CurUser, "", False, CType(curObj("createtime").Value, String))
                    Else
                        workSpace.UpdateName(curObj("oid").Value.ToString, curObj("version").Value.ToString, curObj.ClassName, curObj("name").Value.ToString)
                    End If
                End If
                ''''上载文件
                If fileName <> "" Then
                    ' The upload is keyed by the document's oid and version but uses the form's
                    ' ClsId. A log entry is written only when the upload succeeds.
                    If DocCommFunc.UpLoadFile(fileName, curObj("oid").Value.ToString, curObj("version").Value.ToString, Me.ClsId) Then
                        BrlCommFunc.SaveToLog(curObj("EvvovoObjectId").Value.ToString, curObj("name").Value.ToString, curObj.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_LoadT"), True, "")
                        LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_LTScScs"))
                        LvInfo.Refresh()
                    Else
                        LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_LTScECkOr")) ''上载文件失败
                        LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                        LvInfo.Refresh()
                    End If
                End If
                ' Reached whenever the add or update succeeded, so the part-link and upload
                ' messages above never undo the save.
                SaveOBJ = True
                AccessDatabase.CommitGlobalTransaction()
            Else
                AccessDatabase.RollbackGlobalTransaction()
                SaveOBJ = False
            End If
            docVersion = Nothing
            workSpace = Nothing
        Catch err As Exception
            ' Rolls back everything done since StartGlobalTransaction, including a document
            ' already added before a later step threw.
            AccessDatabase.RollbackGlobalTransaction()
            SaveOBJ = False
            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_SvTScERsn") & err.Message)
            LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
            LvInfo.Refresh()
        End Try
    End Function

    ''' <summary>
    ''' Returns False only when an exception stops the loop, which leaves any remaining rows
    ''' unprocessed. Rows skipped for bad type, name, class change or missing check-out still give
    ''' True.
    ''' </summary>
    Private Function PartToDb() As Boolean
        Dim i As Integer, j As Integer, m As Integer
        Dim blnArrayTemp As Boolean
        Dim colPartProp As New Collection
        Dim partName As String = String.Empty
        Dim holder As String = ""
        Dim partDbId As String = String.Empty
        Dim partVer As String = String.Empty
        Dim checkOutOwner As String = String.Empty
        Dim partTypeSet As String = String.Empty
        Dim status As String = ""
        Dim partId As String
        Dim ColValue As Collection
        Dim partClass As String
        Dim arrPart As String(,)
        Dim arrPartType As Collection
        Dim colTypeProp As Collection

        Try
            ' For parts, builds one property collection per part type, keyed by the type id in row
            ' 0 of ColPartType. Only user-defined partrevision properties are kept. When
            ' partPropSet is "2", only those that are also columns of DataGridViewPart are kept.
            If ClsId = "partrevision" Then ''生成零件属性集合
                arrPartType = New Collection
                arrPart = g_PartTypeProcess.ColPartType
                ' The loop stops at UBound - 1, so the last column of ColPartType is not used. For
                ' example, UBound 3 visits columns 0, 1 and 2. The type check further down uses
                ' the same bound.
                For i = 0 To UBound(arrPart, 2) - 1
                    colTypeProp = PartProperty.GetPartProperty(arrPart(0, i))
                    colPartProp = New Collection
                    For m = 1 To colTypeProp.Count
                        If CType(colTypeProp(m), ClassProperty).IsUserDefine = True And CType(colTypeProp(m), ClassProperty).ClsId = "partrevision" Then
                            If partPropSet = "2" Then
                                If Me.DataGridViewPart.Columns.Contains(CType(colTypeProp(m), ClassProperty).Name) = True Then
                                    colPartProp.Add(colTypeProp(m))
                                End If
                            Else

                                colPartProp.Add(colTypeProp(m))
                            End If
                        End If
                    Next
                    arrPartType.Add(colPartProp, arrPart(0, i))
                Next i
            Else ''生成图档属性集合
                ' For documents, a single collection is built from the grid's columns. Column 0 is
                ' skipped because it holds the object code, and each column name is looked up in
                ' g_GetPartProp.
                For j = 1 To Me.DataGridViewDoc.ColumnCount - 1
                    If CType(g_GetPartProp.Item(DataGridViewDoc.Columns(j).Name), ClassProperty).IsUserDefine = True Then
                        colPartProp.Add(g_GetPartProp.Item(DataGridViewDoc.Columns(j).Name))
                    End If
                Next
            End If

            ' These are set only when the matching character columns exist. Otherwise they stay
            ' empty, and GetPartType receives empty strings.
            Dim nameFirst As String
            Dim nameSecond As String
            nameFirst = ""
            nameSecond = ""
            For i = 0 To Me.DataGridViewDoc.RowCount - 1
                partId = CStr(Me.DataGridViewDoc.Rows(i).Cells(0).Value)
                partName = CStr(Me.DataGridViewDoc.Rows(i).Cells("name").Value)
                If ClsId = "partrevision" Then ''零件分类处理
                    partTypeSet = CStr(Me.DataGridViewDoc.Rows(i).Cells("type").Value)
                    ' An empty type cell makes the type come from the first- and second-character
                    ' columns through GetPartType. A non-empty cell must match a known type id, or
                    ' it becomes the "error" marker.
                    If partTypeSet = "" Then
                        If Me.DataGridViewDoc.Columns.Contains(Me.firstCharacter) = True Then
                            nameFirst = CStr(Me.DataGridViewDoc.Rows(i).Cells(Me.firstCharacter).Value)
                        End If
                        If Me.DataGridViewDoc.Columns.Contains(Me.secondCharacter) = True Then
                            nameSecond = CStr(Me.DataGridViewDoc.Rows(i).Cells(Me.secondCharacter).Value)
                        End If
                        partTypeSet = g_PartTypeProcess.GetPartType(nameFirst, nameSecond, False)
                    Else
                        arrPart = g_PartTypeProcess.ColPartType
                        blnArrayTemp = False
                        For j = 0 To UBound(arrPart, 2) - 1
                            If arrPart(0, j) = partTypeSet Then
                                blnArrayTemp = True
                                Exit For
                            End If
                        Next
                        If blnArrayTemp = False Then
                            partTypeSet = "error"
                        End If
                    End If
                Else
                    partTypeSet = ClsId
                End If
                ' The checks run in order: missing type, unknown type, then missing name. Only the
                ' first failure is reported for the row, using the 1-based row number i + 1, and
                ' the row is then skipped.
                If partTypeSet = "" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LLTypeNNOp"))
                    Me.LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                ElseIf partTypeSet = "error" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LLTypeENNOp"))
                    Me.LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                ElseIf partName = "" Then
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LLNmNNOp"))
                    Me.LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                    Me.LvInfo.Refresh()
                    Continue For
                End If
                ''编码处理
                SetOnlyValue("1", partTypeSet, Me.DataGridViewDoc.Rows(i))
                partDbId = CStr(Me.DataGridViewDoc.Rows(i).Cells(0).Tag)
                partId = CStr(Me.DataGridViewDoc.Rows(i).Cells(0).Value)

                If PartCommFunc.CheckPartForExist(partDbId, 0, holder, "") = True Then '零件存在
                    partClass = PartCommFunc.GetPartClass(partDbId)
                    ' An existing part whose stored class differs from the row's type is either
                    ' kept in its stored class when partTypeUpdateSet is "1", or skipped.
                    If partTypeSet <> partClass Then
                        If partTypeUpdateSet = "1" Then
                            partTypeSet = partClass
                        Else
                            Me.LvInfo.Items.Add("")
                            Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LineCPart") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("M_HadCDfcltNOp")) ''零件存在，类型变化的零件不允许更新，不予更新
                            Me.LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                            Me.LvInfo.Refresh()
                            Continue For
                        End If
                    End If
                    ' An existing part is updated only when CheckObjEdit returns True. Otherwise
                    ' the row is skipped with the "not checked out" message.
                    If BrlCommFunc.CheckObjEdit(partDbId, partVer, checkOutOwner, status, True) = True Then '零件存在，已被检出
                        Me.LvInfo.Items.Add("")
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LineCPart") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("M_HadReNew")) ''零件存在，已被检出，再次检出，可以更新零件
                        Me.LvInfo.Refresh()

                        ColValue = New Collection
                        If ClsId = "partrevision" Then ''属性赋值
                            ' The Collection lookup throws if partTypeSet is not a key built
                            ' above. This can happen with a stored class taken from partClass, and
                            ' it ends the whole import through the Catch.
                            colPartProp = CType(arrPartType(partTypeSet), Collection)
                        End If
                        ' Values are added in the same order as colPartProp, so the update pairs
                        ' each property with its value by position. Reading a cell by a column
                        ' name the grid lacks throws.
                        For j = 1 To colPartProp.Count
                            ColValue.Add(Me.DataGridViewDoc.Rows(i).Cells(CType(colPartProp(j), ClassProperty).Name).Value)
                        Next
                        ' CInt throws if partVer is not numeric, which ends the
                        ' import through the catch.
                        PartCommFunc.UpdatePart(partDbId, CInt(partVer), colPartProp, ColValue, partTypeSet, partName, partId)
                        ''输出信息提示
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("l") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("C_ReNewS") & "。")
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()
                    Else
                        Me.LvInfo.Items.Add("")
                        ' Reported without red colouring, unlike the validation failures above.
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LineCPart") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("M_NChgNOp"))
                        Me.LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()
                    End If
                Else
                    ' A part that does not exist yet is created from the row's values, gathered
                    ' the same way as for an update.
                    Me.LvInfo.Items.Add("")
                    Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfoReplace("M_LNewLId") & " 【" & partId & "】。")
                    Me.LvInfo.Refresh()
                    ColValue = New Collection
                    If ClsId = "partrevision" Then ''属性赋值
                        colPartProp = CType(arrPartType(partTypeSet), Collection)
                    End If
                    For j = 1 To colPartProp.Count
                        ColValue.Add(Me.DataGridViewDoc.Rows(i).Cells(CType(colPartProp(j), ClassProperty).Name).Value)
                    Next
                    ''计数器、零件及子类处理
                    If PartCommFunc.CreateSinglePart(partDbId, partId, partName, partTypeSet, colPartProp, ColValue) = 2 Then
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("l") & " 【" & partId & "】 " & ResourceComm.GetResourceInfoReplace("M_NewELProOr"))
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()
                    Else
                        Me.LvInfo.Items.Add(ResourceComm.GetResourceInfo("l") & " 【" & partId & "】 " & ResourceComm.GetResourceInfo("M_NewScs"))
                        Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
                        Me.LvInfo.Refresh()
                        pdmFolder.InsertObj(partDbId, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), FolderId, "", 0)
                    End If
                End If
            Next
            ' Set only after every row has been visited, whether or not individual rows were
            ' skipped.
            PartToDb = True
        Catch err As Exception
            PartToDb = False
            Me.LvInfo.Items.Add(ResourceComm.GetResourceInfoReplace("M_LObjIERs") & err.Message)
            Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).ForeColor = Color.Red
            Me.LvInfo.Items(Me.LvInfo.Items.Count - 1).EnsureVisible()
            Me.LvInfo.Refresh()
        End Try
    End Function

End Class

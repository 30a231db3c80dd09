' Imports parent–child BOM rows from the form's list view into the part store and saves generated
' documents, recording one message per row or step in string tables. BomToDb maps list-view
' columns through propRel and validates each row. It looks up both parts by upper-cased id, checks
' that the parent can be edited, and adds the child with its quantity and extra attributes in a
' per-row task batch. It then deletes stored children that the sheet did not list for each parent
' it touched, and hands its messages to ImportLog. SaveOBJ adds or updates the form's current
' document object curOBJ inside one global transaction, links it to a part, records it in the
' workspace and log, and optionally uploads the file. Both rely on form state kept outside these
' methods: curOBJ, isChangeFileName, propRel, LvData and the progress controls.
Imports Microsoft.VisualBasic.Collection
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class FrmExcelImport
   Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "全局变量"


#End Region

#Region "处理生成的文档"
   '操作文档,及上载
   '功能类似Frmadddoc中的AddDoc的功能
   Private Function SaveOBJ(ByVal PartID As String, ByVal Operate As OpType, ByVal filename As String, ByRef docInfo As String(,), ByRef dimension As Integer, Optional ByVal upLoadType As String = "") As Boolean
       ' Returns True only when the add or update of curOBJ succeeded and the transaction was
       ' committed. docInfo and dimension are the caller's message table and its next free column.
       ' Each message goes into docInfo(1, dimension), rows 2 and 3 are left blank, and dimension
       ' is increased, so the caller gets every message appended in order.
       Dim Doc As New PdmDocVersion
       Dim curWS As PdmWorkSpace

       Dim info As String = String.Empty
       Dim flagResult As Boolean
       Dim ReturnValue As Boolean
       Dim cantEditName As String
       ' PartVer and cantEditName go to CheckEdit empty; whatever it leaves in them becomes the
       ' part version for the link and the name shown in the failure message.
       Dim PartVer As String
       flagResult = False

       '如下处理生成了文档.
       AccessDatabase.StartGlobalTransaction()

       ' The handler is set only after the transaction starts, so any runtime error from here on
       ' jumps to Err, rolls the whole transaction back, shows a message box and returns False.
       On Error GoTo Err

       ' An Operate other than add or modify leaves ReturnValue False, which takes the rollback
       ' branch below.
       Select Case Operate
           Case OpType.nPLMAddNew
               ReturnValue = DocCommFunc.AddNewDoc(curOBJ, False)

           Case OpType.nPLMModify
               ReturnValue = DocCommFunc.UpdateDoc(curOBJ, False)

       End Select

       If ReturnValue Then
           ' With no part id the document is still saved and committed; only a message is recorded
           ' and no part link is made.
           If PartID = "" Then

               '记录错误
               ReDim Preserve docInfo(3, dimension)
               docInfo(1, dimension) = ResourceComm.GetResourceInfoReplace("C_LIdNlTLRs")
               docInfo(2, dimension) = ""
               docInfo(3, dimension) = ""
               dimension += 1

           Else
               ' A failed edit check does not roll back: the document, workspace entry and log are
               ' still committed, only the part link is skipped and the reason is recorded.
               If CheckEdit(PartID, PartVer, cantEditName, info, True) = True Then

                   ' Links the part to the document's oid and version under the current user,
                   ' passing the trimmed document name.
                   DocCommFunc.PartRelatedDoc(PartID, PartVer, curOBJ("oid").Value.ToString, curOBJ("version").Value.ToString, curOBJ.ClassName, g_PdmSystem.CurUser, Trim(curOBJ("name").Value.ToString), 1)
                   ReDim Preserve docInfo(3, dimension)
                   docInfo(1, dimension) = ResourceComm.GetResourceInfoReplace("C_Fdl") & PartID & ResourceComm.GetResourceInfo("C_TRs")
                   docInfo(2, dimension) = ""
                   docInfo(3, dimension) = ""
                   dimension += 1

               Else
                   '部件编辑不成功, 记录错误
                   ReDim Preserve docInfo(3, dimension)
                   docInfo(1, dimension) = cantEditName & ResourceComm.GetResourceInfo("l") & PartID & ResourceComm.GetResourceInfo("C_TRsFau")
                   docInfo(2, dimension) = ""
                   docInfo(3, dimension) = ""
                   dimension += 1

               End If
           End If

           curWS = New PdmWorkSpace


           ' Add registers the new document in the workspace with its creation time and logs an
           ' add. Modify renames the workspace entry, saves curOBJ again and logs by curOBJ.ClsId,
           ' where the other log calls pass ClassName.
           If Operate = OpType.nPLMAddNew Then


               '工作空间要增加内容
               curWS.AddNew(curOBJ("oid").Value.ToString, curOBJ("version").Value.ToString, curOBJ.ClassName, curOBJ("name").Value.ToString, g_PdmSystem.CurUser, "", False, CType(curOBJ("createtime").Value, String))

               BrlCommFunc.SaveToLog(curOBJ("oid").Value.ToString, curOBJ("name").Value.ToString, curOBJ.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_AddDocument"), True, "")
           Else

               curWS.UpdateName(curOBJ("oid").Value.ToString, curOBJ("version").Value.ToString, curOBJ.ClassName, curOBJ("name").Value.ToString)

               DocCommFunc.UpdateDoc(curOBJ, False)
               BrlCommFunc.SaveToLog(curOBJ("oid").Value.ToString, curOBJ("name").Value.ToString, curOBJ.ClsId, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_ModifyT"), True, "")
           End If

           ' The upload runs only when isChangeFileName is set. A failed upload records a message
           ' but does not stop the commit, so the function still returns True.
           If isChangeFileName Then
               If DocCommFunc.UpLoadFile(filename, curOBJ("oid").Value.ToString, curOBJ("version").Value.ToString, upLoadType) = True Then
                   BrlCommFunc.SaveToLog(curOBJ("oid").Value.ToString, curOBJ("name").Value.ToString, curOBJ.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_LoadT"), True, "")

                   ReDim Preserve docInfo(3, dimension)
                   docInfo(1, dimension) = ResourceComm.GetResourceInfo("C_LoadTSc")
                   docInfo(2, dimension) = ""
                   docInfo(3, dimension) = ""
                   dimension += 1
               Else
                   ReDim Preserve docInfo(3, dimension)
                   docInfo(1, dimension) = ResourceComm.GetResourceInfo("C_LoadTFauOrT")
                   docInfo(2, dimension) = ""
                   docInfo(3, dimension) = ""
                   dimension += 1
               End If

           End If

           flagResult = True
           ' Commit comes last, so the part link, workspace entry, log entries and upload record
           ' all land together.
           AccessDatabase.CommitGlobalTransaction()

       Else

           AccessDatabase.RollbackGlobalTransaction()
           flagResult = False

       End If

       Doc = Nothing
       curWS = Nothing

       Return flagResult
' Reached from any runtime error after the transaction started; docInfo keeps the messages added
' before the error.
Err:
       AccessDatabase.RollbackGlobalTransaction()
       MsgBox(ResourceComm.GetResourceInfo("C_SysSaveFau"), MsgBoxStyle.Information)
       flagResult = False

       Doc = Nothing
       curWS = Nothing

       Return flagResult
   End Function
#End Region


#Region "处理包含部件信息的bom"
   ''' <summary>
   ''' Returns True once every row has been processed, even if some were rejected; accepted and
   ''' rejected rows show only in the log. tmpArray collects messages from column 1 on, because
   ''' dimension starts at 1, and column 0 stays empty.
   ''' </summary>
   Private Function BomToDb() As Boolean
       Dim i, j As Integer
       Dim curColProperty As New ColProperties
       Dim dimension As Integer
       Dim tmpArray(,) As String
       Dim stVal As Double
       Dim SerialNumber As Integer
       Dim PartID As String = String.Empty
       Dim cause As String = String.Empty
       Dim ColCategorie As Collection
       Dim PropColl As Collection
       Dim ObjColl As Collection
       Dim SupCol As Integer, SubCol As Integer, PartSubId As String
       ' Blank text, used to test for empty cells.
       Const stNone As String = ""
       Dim NumCol As Integer
       Dim keyParts(,) As String
       Dim AllSubIdString As String = String.Empty
       Dim PartVer As String = String.Empty
       Dim SerialCol As Integer
       Dim ListCount As Integer
       Dim status As String = String.Empty

       ' keyParts holds one column per parent from index 1 on: row 0 the parent id, row 1 its
       ' version, row 2 a comma-prefixed list of quoted child ids. For example, children A and O'B
       ' give ,'A','O''B'.
       ReDim Preserve keyParts(2, 0)
       dimension = 1
       ReDim tmpArray(3, dimension)
       ListCount = 1

       Try

           ' Parts are looked up in the partrevision class, and both the parent and the child must
           ' exist there.
           curColProperty.ClsId = "partrevision"
           curColProperty.ClassprosInitialize()

           ' propRel rows hold a field name in column 2 and its list-view column in column 5. A
           ' field with no mapping leaves its column at 0, which is the item's own text.
           For j = 1 To UBound(propRel)
               If propRel(j, 2) = "superid" Then
                   SupCol = propRel(j, 5)
               End If
               If propRel(j, 2) = "subid" Then
                   SubCol = propRel(j, 5)
               End If

               If propRel(j, 2) = "number" Then
                   NumCol = propRel(j, 5)
               End If
               If propRel(j, 2) = "serial" Then
                   SerialCol = propRel(j, 5)
               End If
           Next


           ' Progress advances once per row, accepted or not, and messages number rows from 1 as
           ' i+1.
           For i = 0 To LvData.Items.Count - 1

               Progress.Increment(1)

               ColCategorie = New Collection

               ' Checks run in a fixed order and the first failure ends the row: blank parent,
               ' blank child, parent equal to child, blank quantity, non-numeric quantity,
               ' non-numeric serial, unknown parent, unknown child, parent not editable.
               If LvData.Items(i).SubItems(SupCol).Text.Trim.ToString = stNone Then
                   ReDim Preserve tmpArray(3, dimension)
                   tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("MC_Line") & LvData.Columns(SupCol).Text.ToString & ResourceComm.GetResourceInfo("C_NullNOp")
                   tmpArray(2, dimension) = ""
                   tmpArray(3, dimension) = ""
                   dimension = dimension + 1
               Else
                   PartID = LvData.Items(i).SubItems(SupCol).Text

                   If LvData.Items(i).SubItems(SubCol).Text.Trim = stNone Then

                       ReDim Preserve tmpArray(3, dimension)
                       tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("MC_Line") & LvData.Columns(SubCol).Text.ToString() & ResourceComm.GetResourceInfo("C_NullNOp")
                       tmpArray(2, dimension) = ""
                       tmpArray(3, dimension) = ""

                       dimension = dimension + 1


                   Else
                       PartSubId = LvData.Items(i).SubItems(SubCol).Text

                       ' Compared trimmed and upper-cased, so ab and " AB" count as the same part
                       ' and the row is rejected.
                       If UCase(Trim(LvData.Items(i).SubItems(SubCol).Text)) = UCase(Trim(LvData.Items(i).SubItems(SupCol).Text)) Then
                           ReDim Preserve tmpArray(3, dimension)
                           tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_FSSameNOp")
                           tmpArray(2, dimension) = ""
                           tmpArray(3, dimension) = ""
                           dimension = dimension + 1

                       ElseIf LvData.Items(i).SubItems(NumCol).Text = stNone Then

                           ReDim Preserve tmpArray(3, dimension)
                           tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("MC_Line") & LvData.Columns(NumCol).Text.ToString() & ResourceComm.GetResourceInfo("C_NullNOp")
                           tmpArray(2, dimension) = ""
                           tmpArray(3, dimension) = ""
                           dimension = dimension + 1

                       Else

                           ' IsNumeric guards the implicit conversion to Double; for example, 2.5
                           ' is stored as 2.5, while a word is rejected and the loop moves to the
                           ' next row.
                           If IsNumeric(LvData.Items(i).SubItems(NumCol).Text) Then

                               stVal = LvData.Items(i).SubItems(NumCol).Text

                           Else

                               ReDim Preserve tmpArray(3, dimension)
                               tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("MC_Line") & LvData.Columns(NumCol).Text.ToString() & "  " & ResourceComm.GetResourceInfo("C_NNumNOp")
                               tmpArray(2, dimension) = ""
                               tmpArray(3, dimension) = ""
                               dimension = dimension + 1
                               Continue For

                           End If

                           ' With no serial column mapped, the serial comes from the item text
                           ' with no numeric check. A non-numeric value there raises a conversion
                           ' error, and the Catch turns that into an aborted import.
                           If (SerialCol = 0) Then
                               SerialNumber = LvData.Items(i).Text
                           Else
                               ' A blank serial gives 0. A non-numeric serial rejects the row,
                               ' like a non-numeric quantity above.
                               If LvData.Items(i).SubItems(SerialCol).Text.Trim <> stNone AndAlso Not IsNumeric(LvData.Items(i).SubItems(SerialCol).Text) Then
                                   ReDim Preserve tmpArray(3, dimension)
                                   tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("MC_Line") & LvData.Columns(SerialCol).Text.ToString() & "  " & ResourceComm.GetResourceInfo("C_NNumNOp")
                                   tmpArray(2, dimension) = ""
                                   tmpArray(3, dimension) = ""
                                   dimension = dimension + 1
                                   Continue For
                               End If
                               ' The string is converted to Integer implicitly; for example, " 10
                               ' " trims to 10, and a blank cell gives 0.
                               SerialNumber = IIf(LvData.Items(i).SubItems(SerialCol).Text.ToString.Trim() = stNone, 0, LvData.Items(i).SubItems(SerialCol).Text.Trim.ToString())
                           End If


                           ' Ids are matched case-insensitively through upper(id), with single
                           ' quotes doubled so an id such as O'B stays inside the SQL literal.
                           ' Nothing back means no such part.
                           ColCategorie = curColProperty.GetObjColWhere("upper(id) =" & "'" & Replace(UCase(Trim(LvData.Items(i).SubItems(SupCol).Text)), "'", "''") & "' ")

                           If ColCategorie Is Nothing Then

                               ReDim Preserve tmpArray(3, dimension)
                               tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_FNullNOp")
                               tmpArray(2, dimension) = ""
                               tmpArray(3, dimension) = ""
                               dimension = dimension + 1

                           Else
                               ColCategorie = curColProperty.GetObjColWhere("upper(id) =" & "'" & Replace(UCase(Trim(LvData.Items(i).SubItems(SubCol).Text)), "'", "''") & "' ")

                               If ColCategorie Is Nothing Then

                                   ReDim Preserve tmpArray(3, dimension)
                                   tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_SNullNOp")
                                   tmpArray(2, dimension) = ""
                                   tmpArray(3, dimension) = ""
                                   dimension = dimension + 1

                               Else
                                   ' The parent must pass the edit check before anything is
                                   ' written for this row. PartVer, as this call leaves it, is
                                   ' what keyParts stores for the deletion pass.
                                   If CheckEdit(PartID, PartVer, cause, status, True) = True Then


                                       '注意需判断能否成功插入数据,主要是看能否被编辑,如果不能被编辑,就不能插入.

                                       Dim PartDef As PDMPart = New PDMPart
                                       PartDef.PartID = PartID
                                       PartDef.Ver = PartVer
                                       PropColl = New Collection
                                       ObjColl = New Collection
                                       ' Each other mapped field becomes an extra BOM attribute,
                                       ' with the name in PropColl and the cell text in ObjColl at
                                       ' the same position. Structure fields and blank mappings
                                       ' are left out.
                                       For j = 1 To UBound(propRel)
                                           If propRel(j, 2) <> "" And propRel(j, 2) <> "superid" And propRel(j, 2) <> "superver" And propRel(j, 2) <> "subid" _
                                           And propRel(j, 2) <> "subver" And propRel(j, 2) <> "serial" And propRel(j, 2) <> "number" And propRel(j, 2) <> "viewtype" Then
                                               PropColl.Add(propRel(j, 2))
                                               ObjColl.Add(LvData.Items(i).SubItems(CInt(propRel(j, 5))).Text)
                                           End If
                                       Next

                                       ' Each row runs in its own task batch. ExecuteTransTasks
                                       ' keeps a successful add and CancelTransTasks discards a
                                       ' failed one, so earlier rows stay saved if a later row
                                       ' fails.
                                       AccessDatabase.StartTransTasks()
                                       ' Both branches call AddSubWithViewType the same way, with
                                       ' 0 as the second argument and the current view.
                                       ' SerialNumber only chooses the branch, and the second
                                       ' branch also hides PnlProgress when the parent is already
                                       ' listed.
                                       If SerialNumber = 0 Then
                                           '下面这条语句指的是向bom结构中添加部件     
                                           If PartDef.AddSubWithViewType(PartSubId, 0, stVal, PropColl, ObjColl, g_View.CurViewValue, True) Then
                                               ReDim Preserve tmpArray(3, dimension)
                                               tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_LBOMFdSc")
                                               tmpArray(2, dimension) = ""
                                               tmpArray(3, dimension) = ""
                                               dimension = dimension + 1
                                               '把所有子件相同的替代件都记录下来,最后在删除不在记录中的.

                                               Dim hasExp As Boolean = False
                                               ' keyParts is searched by the exact text of the
                                               ' parent id, so the same part written with other
                                               ' case or padding gets a separate column.
                                               For k As Integer = 1 To UBound(keyParts, 2)
                                                   If keyParts(0, k) = PartID Then
                                                       keyParts(2, k) = keyParts(2, k) & ",'" & Replace(PartSubId, "'", "''") & "'"
                                                       hasExp = True

                                                       Exit For
                                                   End If
                                               Next

                                               If Not hasExp Then

                                                   ReDim Preserve keyParts(2, ListCount)
                                                   keyParts(0, ListCount) = PartID
                                                   keyParts(1, ListCount) = PartVer
                                                   ' In a new column row 2 starts as Nothing, so the
                                                   ' concatenation opens the list as ,'child'.
                                                   keyParts(2, ListCount) = keyParts(2, ListCount) & ",'" & Replace(PartSubId, "'", "''") & "'"
                                                   ListCount = ListCount + 1
                                               End If
                                               AccessDatabase.ExecuteTransTasks()

                                           Else
                                               ReDim Preserve tmpArray(3, dimension)
                                               AccessDatabase.CancelTransTasks()
                                               tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_LBOMFdFauPCheck")
                                               tmpArray(2, dimension) = ""
                                               tmpArray(3, dimension) = ""
                                               dimension = dimension + 1

                                           End If
                                       Else
                                           If PartDef.AddSubWithViewType(PartSubId, 0, stVal, PropColl, ObjColl, g_View.CurViewValue, True) Then
                                               ReDim Preserve tmpArray(3, dimension)
                                               tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_LBOMFdSc")
                                               tmpArray(2, dimension) = ""
                                               tmpArray(3, dimension) = ""
                                               dimension = dimension + 1

                                               Dim hasExp As Boolean = False
                                               For k As Integer = 1 To UBound(keyParts, 2)
                                                   If keyParts(0, k) = PartID Then
                                                       keyParts(2, k) = keyParts(2, k) & ",'" & Replace(PartSubId, "'", "''") & "'"
                                                       hasExp = True
                                                       PnlProgress.Visible = False
                                                       Exit For
                                                   End If
                                               Next

                                               If Not hasExp Then

                                                   ReDim Preserve keyParts(2, ListCount)
                                                   keyParts(0, ListCount) = PartID
                                                   keyParts(1, ListCount) = PartVer
                                                   keyParts(2, ListCount) = keyParts(2, ListCount) & ",'" & Replace(PartSubId, "'", "''") & "'"
                                                   ListCount = ListCount + 1
                                               End If
                                               AccessDatabase.ExecuteTransTasks()

                                           Else
                                               ReDim Preserve tmpArray(3, dimension)
                                               AccessDatabase.CancelTransTasks()
                                               tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_LBOMFdFauPCheck")
                                               tmpArray(2, dimension) = ""
                                               tmpArray(3, dimension) = ""
                                               dimension = dimension + 1

                                           End If

                                       End If

                                   Else
                                       ReDim Preserve tmpArray(3, dimension)
                                       AccessDatabase.CancelTransTasks()
                                       tmpArray(1, dimension) = ResourceComm.GetResourceInfo("TM_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("C_LBOMFdFauPCheckOrRe")
                                       tmpArray(2, dimension) = ""
                                       tmpArray(3, dimension) = ""
                                       dimension = dimension + 1
                                       Continue For

                                   End If

                               End If

                               'As long as this part has subpart inline, we should compare it's children,
                           End If

                       End If

                   End If
               End If
           Next


           '删除子件bom结构中有,而excel中没有的部件
           For i = 1 To UBound(keyParts, 2)
               ' Each touched parent's list has its leading comma stripped and goes to
               ' DeletePartSubNotInString, which removes that parent's stored children missing
               ' from it; for example, ,'A','B' becomes 'A','B'. CInt(PartVer) needs a numeric
               ' version. Parents whose rows all failed are not in keyParts, so their structure is
               ' left as it was.
               PartID = keyParts(0, i)
               PartVer = keyParts(1, i)
               AllSubIdString = keyParts(2, i)
               AllSubIdString = Mid(AllSubIdString, 2)
               PartCommFunc.DeletePartSubNotInString(PartID, CInt(PartVer), AllSubIdString)
           Next

           ' The log gets all row messages; when no row produced one, it receives the single empty
           ' column 1.
           ImportLog(tmpArray, "else")
           Return True

       Catch ex As Exception
           ' An exception skips both the deletion pass and the log. Rows already executed stay
           ' saved, and only the current batch is cancelled.
           AccessDatabase.CancelTransTasks()
           MsgBox(ResourceComm.GetResourceInfo("M_ImpFltOR") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & ex.Message, MsgBoxStyle.Information)
           Return False
       End Try
   End Function
#End Region

   Private Sub TsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExit.Click
       ' Dispose closes the form and releases its controls.
       Me.Dispose()
   End Sub

 End Class

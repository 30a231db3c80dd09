' Imports mapped spreadsheet rows from the list view LvData into the database, either as generic
' class objects or as documents. Both functions read the mapping table propRel, where column 2
' holds a property name and column 5 holds the sub-item index in LvData. They advance Progress
' once per row and collect messages in a 1-based log(3, n) array. Column 1 of that array holds the
' text and columns 2 and 3 stay empty. At the end they pass the array to ImportLog. Any exception
' shows a message box and returns False without calling ImportLog.
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.UIL
Imports Microsoft.Office.Interop.Excel
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.ProtelTreat
Imports Evvovo.FenmeNo.BRL.Protel
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Part
Partial Public Class FrmExcelImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Writes every LvData row as an object of class objtype. A row's id is matched
    ''' case-insensitively, and a matching object is edited while other ids create a new object. The
    ''' same ColProperties instance is reused for every row, so the class is initialised only once.
    ''' </summary>
    Private Function GeneralObjToDb(ByVal objtype As String) As Boolean

        Dim iOid As Integer
        Dim obj As New ColProperties
        Dim oid As String
        Dim collid As Microsoft.VisualBasic.Collection
        Dim log(,) As String
        Dim n As Integer = 1
        Try
            Dim m As Integer
            ' There is no Exit For here, so the last mapping named "id" wins. If none exists, iOid
            ' stays 0 and sub-item 0 is read as the id.
            For m = 1 To UBound(propRel, 1)
                If propRel(m, 2) = "id" Then
                    iOid = propRel(m, 5)
                End If
            Next
            obj.ClsId = objtype.ToLower
            obj.ClassprosInitialize()
            Dim I As Integer
            For I = 0 To LvData.Items.Count - 1
                Progress.Increment(1)
                oid = LvData.Items(I).SubItems(iOid).Text
                collid = New Microsoft.VisualBasic.Collection
                ' This unfiltered lookup is repeated for every row. Its only use is the Count
                ' check below.
                collid = obj.GetObjColWhere("")
                If oid = "" Then
                    ReDim Preserve log(3, n)
                    log(1, n) = ResourceComm.GetResourceInfo("TM_di") & "  " & I + 1 & "  " & ResourceComm.GetResourceInfo("M_LObjIdNNOp")
                    log(2, n) = ""
                    log(3, n) = ""
                    n += 1
                Else
                    ' An empty result ends the whole import with False before ImportLog runs, so
                    ' the lines logged for earlier rows are never shown.
                    If collid.Count = 0 Then
                        ReDim Preserve log(3, n)
                        log(1, n) = ResourceComm.GetResourceInfo("M_NCatF")
                        log(2, n) = ""
                        log(3, n) = ""
                        n += 1
                        Return False
                    End If
                    Dim tableName As String = obj.ObjsTable.Trim
                    Dim Mclass As String = obj.ClsName
                    collid = New Microsoft.VisualBasic.Collection
                    ' Quotes are doubled and both sides are upper-cased. For example, id "ab'c"
                    ' gives upper(id)='AB''C'.
                    collid = obj.GetObjColWhere(" upper(id)='" & Replace(UCase(oid), "'", "''") & "'")
                    ' A new object is created only when the lookup returns Nothing. Any collection
                    ' that comes back, even an empty one, takes the GetObj/EditObj branch.
                    If collid Is Nothing Then
                        obj.NewObj()
                        obj.Item("createtime").Value = DelCommFunc.DatNow
                        obj.Item("creator").Value = Define.g_PdmSystem.CurUser
                        obj.Item("password").Value = ""
                        obj.Item("status").Value = 0
                        obj.Item("SecurityLevel").Value = 4
                        ReDim Preserve log(3, n)
                        log(1, n) = ResourceComm.GetResourceInfo("TM_di") & "  " & I + 1 & "  " & ResourceComm.GetResourceInfo("C_LOpNew") & Mclass & ResourceComm.GetResourceInfo("C_ObjId") & oid
                        log(2, n) = ""
                        log(3, n) = ""
                        n += 1
                    Else
                        ' The record is loaded by the raw cell text, not the upper-cased form used
                        ' in the lookup.
                        obj.GetObj(oid)
                        obj.EditObj()
                        ReDim Preserve log(3, n)
                        log(1, n) = ResourceComm.GetResourceInfo("TM_di") & "  " & I + 1 & "  " & ResourceComm.GetResourceInfo("C_LOpReN") & Mclass & ResourceComm.GetResourceInfo("C_ObjIdIs") & oid & ResourceComm.GetResourceInfo("C_DeNatureIdea")
                        log(2, n) = ""
                        log(3, n) = ""
                        n += 1
                    End If
                    Dim k As Integer
                    ' Every mapped property is copied, "id" included. Unlike DocToDb, this loop
                    ' has no IsUserDefine filter.
                    For k = 1 To UBound(propRel, 1)
                        If propRel(k, 2) <> "" Then
                            ' VB And evaluates both sides, so the cell is read even for properties
                            ' that are not datetime. A blank datetime cell is stored as
                            ' "1900-01-01" instead of an empty string.
                            If obj.Item(propRel(k, 2)).DataType.ToLower = "datetime" And LvData.Items(I).SubItems(CInt(propRel(k, 5))).Text.Trim = "" Then
                                obj.Item(propRel(k, 2)).Value = "1900-01-01"
                            Else
                                obj.Item(propRel(k, 2)).Value = LvData.Items(I).SubItems(CInt(propRel(k, 5))).Text
                            End If
                        End If
                    Next
                    ' One UpdateObj call saves both newly created and edited objects.
                    obj.UpdateObj()
                    ReDim Preserve log(3, n)
                    log(1, n) = ResourceComm.GetResourceInfo("TM_di") & "  " & I + 1 & "  " & ResourceComm.GetResourceInfo("C_Line") & " " & Mclass & ResourceComm.GetResourceInfo("C_ObjIdIs") & oid & ResourceComm.GetResourceInfo("C_IdeaImpFinish")
                    log(2, n) = ""
                    log(3, n) = ""
                    n += 1
                End If

            Next
            ' Slot 0 of log is never filled, because n starts at 1.
            ImportLog(log, "else")
            obj = Nothing
            Return True

        Catch ex As Exception
            ' An exception in any row stops the rows after it, and the partial log is not shown.
            MsgBox(ResourceComm.GetResourceInfo("M_ImpFltOR") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & ex.Message, MsgBoxStyle.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Imports document rows for the class selected in TvObj. Existing documents whose CheckEdit
    ''' passes get their properties and file name updated. Unknown oids create version 1 documents,
    ''' which need a valid file path, a known extension and a name. New documents can also be placed
    ''' into the folder chosen in CtrlFolder.
    ''' </summary>
    Private Function DocToDb() As Boolean   '文件:导入导出excel时（读取并加入数据库或对数据库数据修改）
        Dim class_security As ClassSecurityLevel
        Try
            Dim iOid, iCls As Integer
            Dim partId As String = String.Empty
            Dim iDoc As Integer
            iDoc = 1
            Dim log(,) As String
            Dim m As Integer
            ' The first "oid" mapping gives the column for the document key. Without one, iOid
            ' stays 0.
            For m = 1 To UBound(propRel, 1)
                If propRel(m, 2) = "oid" Then
                    iOid = propRel(m, 5)
                    Exit For
                End If
            Next

            ' The first "id" mapping gives the column that feeds partId, which is passed to
            ' SaveOBJ.
            For m = 1 To UBound(propRel, 1)
                If propRel(m, 2) = "id" Then
                    iCls = propRel(m, 5)
                    Exit For
                End If
            Next
            Dim j As Integer
            Dim l As Integer
            Dim iFilename As Integer
            ' The file path is always read from the last column of LvData, whatever propRel says.
            iFilename = LvData.Columns.Count - 1
            Dim iMode As OpType
            Dim filename As String = String.Empty
            Dim FileExt As String
            Dim slashPos As Integer
            Dim cause As String = String.Empty
            Dim status As String = String.Empty
            Dim V_version As String = String.Empty
            For j = 0 To LvData.Items.Count - 1
                Progress.Increment(1)
                ' Each row gets a new document object, so values loaded or set for an earlier
                ' row do not carry over into this one.
                curOBJ = New PdmDocFactories
                ' TvObj must have a selected node. Its Name serves as both class id and class name
                ' for every row.
                curOBJ.ClsId = TvObj.SelectedNode.Name
                curOBJ.ClassName = TvObj.SelectedNode.Name
                curOBJ.ClassprosInitialize("")
                curOBJ.NewObj()
                curOBJ.Item("creater").Value = Define.g_PdmSystem.CurUser
                curOBJ.Item("CreateTime").Value = DelCommFunc.DatNow
                curOBJ.Item("oid").Value = LvData.Items(j).SubItems(iOid).Text
                filename = LvData.Items(j).SubItems(iFilename).Text
                ' An iCls of 0 is treated as no "id" mapping, so a mapping to column 0 is ignored.
                ' partId keeps the value from the last row that set it.
                If iCls > 0 Then
                    partId = LvData.Items(j).SubItems(iCls).Text
                End If
                ' A row with a blank oid is logged and skipped, and nothing is saved for it.
                If Trim(curOBJ.Item("oid").Value.ToString) = "" Then
                    ReDim Preserve log(3, iDoc)
                    log(1, iDoc) = ResourceComm.GetResourceInfo("TM_di") & "  " & j + 1 & "  " & ResourceComm.GetResourceInfo("C_LTIdNullNOp")
                    log(2, iDoc) = ""
                    log(3, iDoc) = ""
                    iDoc = iDoc + 1
                Else
                    If DocCommFunc.DocIsExisted(Trim(curOBJ.Item("oid").Value.ToString)) Then
                        ' The flag is cleared before an existing document is processed. It is set
                        ' back to True only when a file type is resolved below.
                        isChangeFileName = False
                        ' A blank log line separates each existing document's block from the one
                        ' before it.
                        ReDim Preserve log(3, iDoc)
                        log(1, iDoc) = ""
                        log(2, iDoc) = ""
                        log(3, iDoc) = ""
                        iDoc += 1
                        ReDim Preserve log(3, iDoc)
                        log(1, iDoc) = ResourceComm.GetResourceInfo("C_ReNT") & Trim(curOBJ.Item("oid").Value.ToString) & ResourceComm.GetResourceInfo("C_property")
                        log(2, iDoc) = ""
                        log(3, iDoc) = ""
                        iDoc += 1

                        ' CheckEdit fills V_version and cause through its arguments. When it
                        ' returns False, only cause plus a fixed text is logged and the row is
                        ' left unchanged.
                        If CheckEdit(Trim(curOBJ.Item("oid").Value.ToString), V_version, cause, status, False) = True Then
                            iMode = OpType.MOD_OBJ
                            ' 文档增版
                            curOBJ.Item("version").Value = CInt(V_version)
                            ' The stored record is loaded using the oid and the version number
                            ' returned by CheckEdit.
                            curOBJ.GetObjWhere("oid='" & Replace(Trim(curOBJ.Item("oid").Value.ToString), "'", "''") & "' and version='" & curOBJ.Item("version").Value.ToString & "'", False)
                            Dim g As Integer
                            ' This loop starts at propRel row 0, while the new-document loop
                            ' starts at row 1.
                            For g = 0 To UBound(propRel, 1)
                                If propRel(g, 2) <> "" And propRel(g, 2) <> "id" And propRel(g, 2) <> ResourceComm.GetResourceInfo("C_corrimgdoc") Then
                                    If curOBJ.Item(propRel(g, 2)).IsUserDefine Then
                                        curOBJ.Item(propRel(g, 2)).Value = LvData.Items(j).SubItems(CInt(propRel(g, 5))).Text
                                    End If
                                End If
                                ' This inner loop sits outside the exclusion check above. It
                                ' assigns any mapped property whose name matches an item from
                                ' position 10 on, even "id" or an item without IsUserDefine. For
                                ' example, Count = 12 gives l = 1..3 and compares items 10, 11 and
                                ' 12.
                                For l = 1 To curOBJ.Count - 9
                                    If curOBJ.Item(9 + l).Name = propRel(g, 2) Then
                                        curOBJ.Item(propRel(g, 2)).Value = LvData.Items(j).SubItems(CInt(propRel(g, 5))).Text
                                    End If
                                Next
                            Next
                            ' Example: "C:\docs\a.DWG" gives slashPos = 7, file name "a.DWG" and
                            ' extension "dwg" after LCase. Without a backslash slashPos is -1 and the
                            ' whole text is the file name. slashPos = 0 only for a path starting with
                            ' "\".
                            slashPos = filename.LastIndexOf("\")
                            ' A blank path or one ending in "\" leaves the loaded file name and
                            ' file type as they are, and the update is still saved.
                            If slashPos <> Len(filename) - 1 And Trim(filename) <> "" Then
                                curOBJ.Item("filename").Value = filename.Substring(slashPos + 1)
                                ' With no dot the extension is empty.
                                If filename.LastIndexOf(".") <> -1 Then FileExt = filename.Substring(filename.LastIndexOf(".") + 1) Else FileExt = ""
                                ' A path starting with "\" sets only the file name. The file type
                                ' and isChangeFileName stay as before.
                                If slashPos = 0 Then
                                Else
                                    FileExt = LCase(FileExt)
                                    Dim fileformat As pdmfileType
                                    ' Here the file type is set even if the lookup returns an
                                    ' empty fileId. The new-document path rejects that case.
                                    fileformat = Define.g_FileType.GetFileType(FileExt, "ext")
                                    curOBJ.Item("filetype").Value = fileformat.fileId
                                    isChangeFileName = True '将变更文件名通知文件属性页
                                End If
                            End If
                            ' The class-name argument is empty on updates but carries the selected
                            ' class when creating. log and iDoc are handed to SaveOBJ together
                            ' with the row's data.
                            If SaveOBJ(partId, iMode, filename, log, iDoc, "") Then
                                ReDim Preserve log(3, iDoc)
                                log(1, iDoc) = ResourceComm.GetResourceInfo("C_ReNTPryF")
                                log(2, iDoc) = ""
                                log(3, iDoc) = ""
                                iDoc = iDoc + 1
                            Else
                                ReDim Preserve log(3, iDoc)
                                log(1, iDoc) = ResourceComm.GetResourceInfo("C_ReNTPryFauNOp")
                                log(2, iDoc) = ""
                                log(3, iDoc) = ""
                                iDoc = iDoc + 1
                            End If
                        Else
                            ReDim Preserve log(3, iDoc)
                            log(1, iDoc) = cause & ResourceComm.GetResourceInfo("C_NReNNOp")
                            log(2, iDoc) = ""
                            log(3, iDoc) = ""
                            iDoc = iDoc + 1
                        End If
                    Else  '文档不存在 添加
                        iMode = OpType.NEW_OBJ
                        ' A fresh security query object is created for each new document.
                        class_security = New ClassSecurityLevel()

                        ReDim Preserve log(3, iDoc)
                        log(1, iDoc) = ""
                        log(2, iDoc) = ""
                        log(3, iDoc) = ""
                        iDoc += 1

                        ReDim Preserve log(3, iDoc)
                        log(1, iDoc) = ResourceComm.GetResourceInfo("C_ReT") & curOBJ.Item("oid").Value.ToString
                        log(2, iDoc) = ""
                        log(3, iDoc) = ""
                        iDoc = iDoc + 1


                        '默认密级
                        class_security.DbSelect("where class='" & Me.TvObj.SelectedNode.Name.Trim.ToString.Replace("'", "''") & "'", 0)
                        If class_security.Tables(0).Rows.Count = 0 Then
                            curOBJ.Item("securitylevel").Value = 4
                        Else
                            curOBJ.Item("securitylevel").Value = class_security.SecurityLevel
                        End If
                        ' New documents always start at version "1" in Working status. The status
                        ' item's Attrib is set to 1 as well.
                        curOBJ.Item("version").Value = "1"
                        curOBJ.Item("status").Attrib = 1
                        curOBJ.Item("status").Value = pdmDocMetaStatus.Working


                        slashPos = filename.LastIndexOf("\")
                        ' A blank path or one ending in "\" cannot give a file name, so the row is
                        ' logged and not saved.
                        If slashPos = Len(filename) - 1 Or Trim(filename) = "" Then
                            ReDim Preserve log(3, iDoc)
                            log(1, iDoc) = ResourceComm.GetResourceInfo("C_NMeetingNOp")
                            log(2, iDoc) = ""
                            log(3, iDoc) = ""
                            iDoc += 1
                        Else
                            curOBJ.Item("filename").Value = filename.Substring(slashPos + 1)
                            If filename.LastIndexOf(".") <> -1 Then FileExt = filename.Substring(filename.LastIndexOf(".") + 1) Else FileExt = ""
                            ' A leading "\" (slashPos = 0) rejects the row. For example, "\a.dwg"
                            ' is logged as skipped.
                            If slashPos = 0 Then
                                ReDim Preserve log(3, iDoc)
                                log(1, iDoc) = ResourceComm.GetResourceInfo("C_NNameNOp")
                                log(2, iDoc) = ""
                                log(3, iDoc) = ""
                                iDoc += 1
                            Else
                                FileExt = LCase(FileExt)
                                Dim fileformat As pdmfileType
                                fileformat = Define.g_FileType.GetFileType(FileExt, "ext")
                                ' An extension that GetFileType does not know gives an empty
                                ' fileId, and the row is skipped. A path without a dot searches
                                ' with an empty extension.
                                If fileformat.fileId = vbNullString Then
                                    ReDim Preserve log(3, iDoc)
                                    log(1, iDoc) = ResourceComm.GetResourceInfo("C_TStyleNullNOp")
                                    log(2, iDoc) = ""
                                    log(3, iDoc) = ""
                                    iDoc += 1
                                Else
                                    curOBJ.Item("filetype").Value = fileformat.fileId
                                    isChangeFileName = True '将变更文件名通知文件属性页
                                    Dim i As Integer
                                    ' This mapping loop is the same as the update path, except
                                    ' that it starts at row 1.
                                    For i = 1 To UBound(propRel, 1)
                                        If propRel(i, 2) <> "" And propRel(i, 2) <> "id" And propRel(i, 2) <> ResourceComm.GetResourceInfo("C_corrimgdoc") Then
                                            If curOBJ.Item(propRel(i, 2)).IsUserDefine Then
                                                curOBJ.Item(propRel(i, 2)).Value = LvData.Items(j).SubItems(CInt(propRel(i, 5))).Text
                                            End If
                                        End If
                                        For l = 1 To curOBJ.Count - 9
                                            If curOBJ.Item(9 + l).Name = propRel(i, 2) Then
                                                curOBJ.Item(propRel(i, 2)).Value = LvData.Items(j).SubItems(CInt(propRel(i, 5))).Text
                                            End If
                                        Next
                                    Next
                                    ' The name must be non-blank after mapping, otherwise nothing
                                    ' is saved.
                                    If curOBJ.Item("name").Value.ToString.Trim = "" Then
                                        ReDim Preserve log(3, iDoc)
                                        log(1, iDoc) = ResourceComm.GetResourceInfo("C_TNmNullNOp")
                                        log(2, iDoc) = ""
                                        log(3, iDoc) = ""
                                        iDoc += 1
                                    Else
                                        If SaveOBJ(partId, iMode, filename, log, iDoc, TvObj.SelectedNode.Name.Trim) Then
                                            ReDim Preserve log(3, iDoc + 1)
                                            log(1, iDoc) = ResourceComm.GetResourceInfo("C_CreaseTF")
                                            log(2, iDoc) = ""
                                            log(3, iDoc) = ""
                                            iDoc += 1
                                            ' A folder link is made only after a successful save
                                            ' and only when CtrlFolder shows text. Its Tag must
                                            ' convert with CInt, or the exception ends the import.
                                            If CtrlFolder.Text <> "" Then
                                                g_pdmFolder.InsertObj(curOBJ.Item("oid").Value.ToString.Trim, 1, curOBJ.ClsId, curOBJ.ClassName, CInt(CtrlFolder.Tag), "", 0)
                                                ReDim Preserve log(3, iDoc)
                                                log(1, iDoc) = ResourceComm.GetResourceInfo("C_CrsTRF")
                                                log(2, iDoc) = ""
                                                log(3, iDoc) = ""
                                                iDoc += 1
                                            End If
                                        Else
                                            ReDim Preserve log(3, iDoc)
                                            log(1, iDoc) = ResourceComm.GetResourceInfo("C_CrsTFauNOp")
                                            log(2, iDoc) = ""
                                            log(3, iDoc) = ""
                                            iDoc += 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' The document types are re-initialised once after all rows, before the log is shown.
            Define.InitDocType()

            ' The "doc" mode passed here differs from the "else" mode used by GeneralObjToDb.
            ImportLog(log, "doc")
            DocToDb = True
        Catch ex As Exception
            ' Rows already saved before the exception stay saved. Only the remaining rows and the
            ' log display are skipped.
            MsgBox(ResourceComm.GetResourceInfo("M_ImpFltOR") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & ex.Message, MsgBoxStyle.Information)
            DocToDb = False
        End Try
    End Function

End Class

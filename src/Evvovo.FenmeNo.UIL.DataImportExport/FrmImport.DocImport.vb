' Writes the rows of the import grid DataGridViewDoc into storage, one object per row, and logs
' each row's outcome to LvInfo, with failures in red. ObjToDb handles plain class objects and
' inserts or updates each one by the id in the first column. DocToDb first validates each row,
' then creates or updates a document that carries a file, and links each new document to a folder.
' Both read shared form state (ClsId, ClsName, ImportType, IDCreateMode, IsCreateFolder, FolderId,
' colFolderId), which must be filled before they run. A bad row is skipped and the loop goes on,
' but any exception ends the whole run with False.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Rule

Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.Protel.Common.ProtelCommFun
Imports Evvovo.FenmeNo.BRL.User

Imports Evvovo.FenmeNo.UIL.Common.Common
Imports Evvovo.FenmeNo.UIL.Document


Partial Public Class FrmImport
    Inherits CustomForm

    ''' <summary>
    ''' Returns True when the loop reaches the end, even if some rows were skipped or failed to
    ''' save. It returns False only when an exception stopped the loop, and rows saved before that
    ''' point stay saved. The class id comes from objType, lowercased, while the messages use the
    ''' form's ClsName.
    ''' </summary>
    Private Function ObjToDb(ByVal objType As String) As Boolean
        Dim obj As New ColProperties
        Dim KeyValue As String
        Dim i, j As Integer
        Try
            ' Property definitions must be loaded before the Item lookups, NewObj or GetObj in the
            ' loop.
            obj.ClsId = objType.ToLower
            obj.ClassprosInitialize()
            For i = 0 To DataGridViewDoc.RowCount - 1  '每行记录
                ' Column 0 holds the object id. A Nothing cell becomes an empty string before
                ' trimming, so a blank or whitespace-only id skips the row with a red message.
                KeyValue = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells(0).Value), "", DataGridViewDoc.Rows(i).Cells(0).Value).ToString.Trim
                If KeyValue = "" Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LNullNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                End If
                'to check id is existed
                If obj.GetObjColWhere(" upper(id)='" & Replace(UCase(KeyValue), "'", "''") & "'") Is Nothing Then
                    ' No existing object matched the id case-insensitively, so a new object is
                    ' started with defaults. The lookup compares upper(id) with the uppercased key
                    ' and doubles any single quotes. The column loop below runs afterwards, so a
                    ' grid column with the same name as one of these defaults overwrites it.
                    obj.NewObj()
                    obj.Item("createtime").Value = DelCommFunc.DatNow
                    obj.Item("creator").Value = Define.g_PdmSystem.CurUser
                    obj.Item("password").Value = ""
                    obj.Item("status").Value = 0
                    obj.Item("SecurityLevel").Value = 4
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LNew") & ClsName & ResourceComm.GetResourceInfo("M_ObjId") & " 【" & KeyValue & "】。")
                    LvInfo.Refresh()
                Else
                    ' Loads the existing object and puts it into edit mode; each grid column below
                    ' then overwrites its matching property.
                    obj.GetObj(KeyValue)
                    obj.EditObj()
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LReNew") & ClsName & ResourceComm.GetResourceInfo("M_ObjId") & " 【" & KeyValue & "】 " & ResourceComm.GetResourceInfo("C_DeNatureIdea"))
                    LvInfo.Refresh()
                End If
                ' Each grid column, including column 0, is written to the property of the same
                ' name, so the grid's column names must match the class's property names.
                For j = 0 To DataGridViewDoc.ColumnCount - 1   '每列
                    ' CStr of an empty or Nothing cell gives "", so a blank date becomes the
                    ' placeholder 1900-01-01 rather than an empty string. Blank cells in other
                    ' columns are stored as "".
                    If obj.Item(DataGridViewDoc.Columns(j).Name).DataType.ToLower = "datetime" And CStr(DataGridViewDoc.Rows(i).Cells(j).Value) = "" Then
                        obj.Item(DataGridViewDoc.Columns(j).Name).Value = "1900-01-01"
                    Else
                        obj.Item(DataGridViewDoc.Columns(j).Name).Value = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells(j).Value), "", DataGridViewDoc.Rows(i).Cells(j).Value)
                    End If
                Next
                ' UpdateObj reports success with the string "0". Anything else is logged as a
                ' failed row, and the loop moves on to the next one.
                If obj.UpdateObj() = "0" Then
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_IdIs") & " 【" & KeyValue & "】 " & ResourceComm.GetResourceInfo("C_IdeaImpFinish") & "。")
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                Else
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_IdIs") & " 【" & KeyValue & "】 " & ResourceComm.GetResourceInfo("C_IdeaImpFail"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                End If
            Next
            ObjToDb = True
        Catch ex As Exception
            ' Any exception abandons all remaining rows; the message is appended to the log in
            ' red.
            ObjToDb = False
            LvInfo.Items.Add(ClsName & ResourceComm.GetResourceInfo("M_ObjImpError") & ex.Message)
            LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
            LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
            LvInfo.Refresh()
        End Try
    End Function

    ''' <summary>
    ''' Expected column layout: the Value of column 0 is the source id and its Tag is the document
    ''' oid; there is a "name" column and then property columns. For ImportType 2, the
    ''' second-to-last column holds a folder path, and the last column always holds the file path.
    ''' The return value follows the same rule as ObjToDb.
    ''' </summary>
    Private Function DocToDb() As Boolean
        Dim strExt As String
        Dim n As Integer
        Dim pdmdoc As PdmDocFactories
        Dim oid As String = String.Empty
        Dim version As String = String.Empty
        Dim checkOutOwner As String = String.Empty
        Dim fName As String
        Dim optype As PDMGlobal.OpType
        Dim j As Integer
        Dim classlevel As ClassSecurityLevel
        Dim strSourceid As String
        Dim i As Integer
        Dim iDocDisplayFieldCount As Integer
        Dim folderpath As String = String.Empty
        version = String.Empty
        fName = String.Empty
        Dim status As String = String.Empty
        Try
            pdmdoc = New PdmDocFactories
            pdmdoc.ClsId = ClsId
            pdmdoc.ClassName = ClsName
            pdmdoc.ClassprosInitialize("")
            ' The update branch keeps the current pdmdoc instance and reloads it with GetObjWhere.
            ' The add branch replaces it with a fresh instance.
            For i = 0 To DataGridViewDoc.RowCount - 1
                '标记必填属性
                SetOnlyValue("2", ClsId, DataGridViewDoc.Rows(i))
                ' The oid comes from the Tag of the first cell, not its text, so the Tag must be
                ' set when the grid is filled.
                oid = DataGridViewDoc.Rows(i).Cells(0).Tag.ToString
                pdmdoc("oid").Value = oid
                strSourceid = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells(0).Value), "", DataGridViewDoc.Rows(i).Cells(0).Value).ToString.Trim
                ' A source id containing either path separator is rejected before any other check
                ' on the row.
                If (strSourceid.Contains("\")) Or (strSourceid.Contains("/")) Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_ImgDocNameNotContainBackslashCharacter"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                Else
                    pdmdoc("EvvovoObjectId").Value = strSourceid
                End If
                pdmdoc("name").Value = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells("name").Value), "", DataGridViewDoc.Rows(i).Cells("name").Value).ToString.Trim

                fName = CStr(DataGridViewDoc.Rows(i).Cells(DataGridViewDoc.ColumnCount - 1).Value)
                ' Only ImportType 2 supplies a per-row folder path; otherwise folderpath stays
                ' empty when it is passed to SaveOBJ.
                If ImportType = 2 Then
                    folderpath = CStr(DataGridViewDoc.Rows(i).Cells(DataGridViewDoc.ColumnCount - 2).Value)
                End If

                If oid = "" Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LTIdNNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                End If

                If pdmdoc("name").Value.ToString.Trim = "" Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LTNmNNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                End If

                ' n is the position of the last separator, with / and \ treated alike, or -1 when
                ' there is none. For "C:\docs\a.dwg" n is 7 and the stored file name will be
                ' "a.dwg". For "a.dwg" n is -1 and the whole string becomes the file name.
                n = Replace(fName, "/", "\").LastIndexOf("\")
                ' A path that is blank or ends in a separator (n equals length minus 1) has no
                ' file name part, so it is rejected.
                If n = Len(fName) - 1 Or Trim(fName) = "" Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LTTypeNNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                End If

                ' A separator at index 0, as in "\a.dwg", leaves nothing before it, so the row is
                ' rejected.
                If n = 0 Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LTNmNExistNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                End If
                strExt = String.Empty
                ' The extension is the text after the last dot of the whole path, "dwg" for
                ' "C:\docs\a.dwg", or empty when there is no dot.
                If fName.LastIndexOf(".") <> -1 Then
                    strExt = fName.Substring(fName.LastIndexOf(".") + 1)
                End If

                Dim retFileType As PDMGlobal.pdmfileType
                retFileType = Define.g_FileType.GetFileType(strExt, "ext")

                ' The extension must map to a registered file type. An unmatched lookup leaves
                ' fileId at its default value, and the row is skipped.
                If retFileType.fileId = Nothing Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LTFlNNOp"))
                    LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                    LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                    LvInfo.Refresh()
                    Continue For
                End If
                ' An oid that already exists takes the update path; otherwise a new document is
                ' created at version 1.
                If DocCommFunc.DocIsExisted(oid) Then
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LRenewT") & " 【" & strSourceid & "】。")
                    LvInfo.Refresh()

                    ' The update goes ahead only when CheckObjEdit allows editing. The version it
                    ' supplies is the one the load below relies on.
                    If BrlCommFunc.CheckObjEdit(oid, version, checkOutOwner, status, False) Then
                        optype = PDMGlobal.OpType.opupdateDoc
                        pdmdoc("version").Value = CInt(version)
                        ' Loads the stored record for this oid and version into pdmdoc, so that
                        ' grid values are written over the current data.
                        pdmdoc.GetObjWhere("oid='" & Replace(oid, "'", "''") & "' and version='" & Replace(version, "'", "''") & "'", False)
                        ' The property range skips column 0 (the source id) and the trailing path
                        ' columns. With 6 columns and ImportType 2, it copies columns 1 to 3 and
                        ' leaves column 4 (folder path) and column 5 (file path). Otherwise it
                        ' copies up to ColumnCount - 2.
                        If ImportType = 2 Then
                            iDocDisplayFieldCount = DataGridViewDoc.ColumnCount - 3
                        Else
                            iDocDisplayFieldCount = DataGridViewDoc.ColumnCount - 2
                        End If
                        For j = 1 To iDocDisplayFieldCount
                            If pdmdoc(DataGridViewDoc.Columns(j).Name).DataType.ToLower = "datetime" And CStr(DataGridViewDoc.Rows(i).Cells(j).Value) = "" Then
                                pdmdoc(DataGridViewDoc.Columns(j).Name).Value = "1900-01-01"
                            Else
                                pdmdoc(DataGridViewDoc.Columns(j).Name).Value = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells(j).Value), "", DataGridViewDoc.Rows(i).Cells(j).Value)
                            End If
                        Next
                        ' These are set after the column loop so they win over any grid column of
                        ' the same name. The filename is the part of the path after the last
                        ' separator.
                        pdmdoc("filename").Value = fName.Substring(n + 1)
                        pdmdoc("filetype").Value = retFileType.fileId
                        If SaveOBJ(folderpath, optype, fName, pdmdoc) Then
                            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_RenewTFnsh"))
                            LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                            LvInfo.Refresh()
                        Else
                            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_RnTENOp"))
                            LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                            LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                            LvInfo.Refresh()
                        End If
                    Else
                        LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_TNChgNOp"))
                        LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                        LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                        LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                        LvInfo.Refresh()
                    End If
                Else
                    optype = PDMGlobal.OpType.opaddDoc
                    ' A fresh instance ensures that no values loaded or copied for an earlier row
                    ' reach the new document; oid and name are set again for that reason.
                    pdmdoc = New PdmDocFactories
                    pdmdoc.ClsId = ClsId
                    pdmdoc.ClassName = ClsName
                    pdmdoc.ClassprosInitialize("")
                    pdmdoc("oid").Value = oid
                    pdmdoc("name").Value = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells("name").Value), "", DataGridViewDoc.Rows(i).Cells("name").Value).ToString.Trim
                    LvInfo.Items.Add("")
                    LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_di") & "  " & (i + 1) & "  " & ResourceComm.GetResourceInfo("M_LNewT") & " 【" & strSourceid & "】。")
                    LvInfo.Refresh()
                    ' Uses the class's configured security level when a ClassSecurityLevel row
                    ' exists for ClsId; otherwise the level is 4.
                    classlevel = New ClassSecurityLevel
                    classlevel.DbSelect("where class='" & ClsId & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
                    If classlevel.Tables(0).Rows.Count = 0 Then
                        pdmdoc("securitylevel").Value = 4
                    Else
                        pdmdoc("securitylevel").Value = classlevel.SecurityLevel
                    End If
                    pdmdoc("version").Value = "1"
                    pdmdoc("status").Value = PDMGlobal.pdmDocMetaStatus.pdmStatusInWork
                    pdmdoc("creater").Value = Define.g_PdmSystem.CurUser
                    pdmdoc("CreateTime").Value = DelCommFunc.DatNow
                    pdmdoc("EvvovoObjectId").Value = strSourceid
                    If ImportType = 2 Then
                        iDocDisplayFieldCount = DataGridViewDoc.ColumnCount - 3
                    Else
                        iDocDisplayFieldCount = DataGridViewDoc.ColumnCount - 2
                    End If
                    For j = 1 To iDocDisplayFieldCount
                        If pdmdoc(DataGridViewDoc.Columns(j).Name).DataType.ToLower = "datetime" And CStr(DataGridViewDoc.Rows(i).Cells(j).Value) = "" Then
                            pdmdoc(DataGridViewDoc.Columns(j).Name).Value = "1900-01-01"
                        Else
                            pdmdoc(DataGridViewDoc.Columns(j).Name).Value = IIf(IsNothing(DataGridViewDoc.Rows(i).Cells(j).Value), "", DataGridViewDoc.Rows(i).Cells(j).Value)
                        End If
                    Next
                    pdmdoc("filename").Value = fName.Substring(n + 1)
                    pdmdoc("filetype").Value = retFileType.fileId
                    ' In IDCreateMode "1", the counter maximum is updated only when the source id
                    ' equals the code that NewGetDocCode returns for the class. Any other id
                    ' leaves the counter alone.
                    If IDCreateMode = "1" Then
                        If Not strSourceid = CounterCommFunc.NewGetDocCode(pdmdoc.ClsId, True) Then
                        Else
                            CounterCommFunc.UpdateCounterMax(pdmdoc.ClsId, strSourceid)
                        End If
                    End If
                    If SaveOBJ(folderpath, optype, fName, pdmdoc) Then
                        If Define.g_DocType.IsPartAttachment(pdmdoc.ClsId, True) = False Then
                            ' Only documents that are not part attachments get a folder link.
                            ' ImportType 1 or 2, or IsCreateFolder False, links the document to
                            ' the single FolderId.
                            If (ImportType = 2 Or ImportType = 1) Or IsCreateFolder = False Then
                                'provide folder path
                                pdmFolder.InsertObj(oid, 1, pdmdoc.ClsId, pdmdoc.ClassName, FolderId, "", 0)
                            Else
                                ' Otherwise the folder id is looked up in colFolderId by the
                                ' directory part of the original path, for example "C:\docs" for
                                ' "C:\docs\a.dwg". The key keeps the path's own slashes, because
                                ' only the index search treats / and \ alike.
                                pdmFolder.InsertObj(oid, 1, pdmdoc.ClsId, pdmdoc.ClassName, CInt(colFolderId(fName.Substring(0, Replace(fName, "/", "\").LastIndexOf("\")))), "", 0)
                            End If
                        End If
                        LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_NewTFnsh"))
                        LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                        LvInfo.Refresh()
                    Else
                        LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_NewTENOp"))
                        LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
                        LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
                        LvInfo.Refresh()
                    End If
                End If
            Next
            ' This is reached even when rows were skipped or failed; per-row results appear only
            ' in LvInfo.
            DocToDb = True
        Catch ex As Exception
            ' The exception stops all remaining rows. Documents saved for earlier rows are not
            ' undone here.
            DocToDb = False
            LvInfo.Items.Add(ResourceComm.GetResourceInfo("M_TObjImpE") & ex.Message)
            LvInfo.Items(LvInfo.Items.Count - 1).ForeColor = Color.Red
            LvInfo.Items(LvInfo.Items.Count - 1).EnsureVisible()
            LvInfo.Refresh()
        End Try
    End Function

End Class

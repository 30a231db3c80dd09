' Maps labels read from a template file's title and BOM lists to class properties, for the
' extraction-template page of the class definition form. FillCatchInfo loads a saved mapping into
' the DGDoc and DGPart grids after InitComboBox fills each mapping column with "Alias(name)"
' items. cmdCatchSel_Click parses a chosen file, and InitDG rebuilds the grids from its labels.
' cmdCatchApply_Click validates the grids and saves them as dictionary entries of type 1
' (document), 2 (part) or 3 (part-document relation). The handlers share the chosen path in
' catchFile and the add-or-modify state in catchOper, while chkSW and g_FunctionConfig.HasPart
' decide whether the part grid and DGDoc's third column take part; two more handlers download
' stored files to a local path.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Browser
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.Part

Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Security
Imports Evvovo.FenmeNo.BRL.FileService

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '提取模板
    Private Sub FillCatchInfo()
        ' Loads the saved mapping for classId into the grids and sets catchOper and chkDefault
        ' from it; InitComboBox must run first so each stored system name can be matched to a
        ' dropdown item.
        Dim pdmDictAttr() As pdmDict
        Dim cboCatPart As DataGridViewComboBoxColumn, cboCatDoc As DataGridViewComboBoxColumn
        Dim i, j As Integer
        Dim isExist As Boolean
        Dim rnt As Boolean

        ' Without parts, the part grid is hidden, and DGDoc's third (relation) column is dropped
        ' when chkSW is off; the column-count check stops a repeated call from removing another
        ' column.
        If Not g_FunctionConfig.HasPart Then
            lbMX.Visible = False : DGPart.Visible = False
            If chkSW.Checked = False And DGDoc.Columns.Count > 2 Then
                DGDoc.Columns.RemoveAt(2) : DGDoc.Columns(1).Width = 225
            End If
        End If
        ' With chkSW on, the labels are reworded and the third DGDoc column is removed too, so
        ' relation mappings are not shown in that mode.
        If chkSW.Checked = True Then
            lbMX.Text = ResourceComm.GetResourceInfoReplace("M_partExtract") & "："
            lbBT.Text = ResourceComm.GetResourceInfoReplace("M_tuExtract") & "："
            If DGDoc.Columns.Count > 2 Then DGDoc.Columns.RemoveAt(2) : DGDoc.Columns(1).Width = 225
        End If
        ' Columns are removed before this call because InitComboBox reads DGDoc.Columns(2) only in
        ' the combinations where that column is kept.
        InitComboBox()
        If g_FunctionConfig.HasPart Then cboCatPart = CType(DGPart.Columns(1), DataGridViewComboBoxColumn)
        cboCatDoc = CType(DGDoc.Columns(1), DataGridViewComboBoxColumn)
        ' The ByRef flag isExist is filled here and is read below to decide which saved entries
        ' are shown and whether chkDefault is ticked.
        If chkSW.Checked = True Then
            rnt = BrlCommFunc.NewInitPDMDict(classId, pdmDictAttr, False, "", False, isExist)
        Else
            rnt = BrlCommFunc.NewInitPDMDict(classId, pdmDictAttr, False, "", False, isExist)
        End If

        ' Saved entries are shown when chkSW is off, or when it is on and isExist came back False;
        ' otherwise the grids stay empty and catchOper becomes isAdd.
        If rnt = True And ((chkSW.Checked = True And isExist = False) Or chkSW.Checked = False) Then
            ' Entries are read from index 1, so element 0 is never visited; type 1 adds DGDoc
            ' rows, type 2 adds DGPart rows, and type 3 waits for the second pass because it fills
            ' a cell of a document row that must already exist.
            For i = 1 To UBound(pdmDictAttr)
                Select Case pdmDictAttr(i).type
                    Case "1"
                        DGDoc.Rows.Add()
                        DGDoc.Rows(DGDoc.Rows.Count - 1).Cells(0).Value = pdmDictAttr(i).customerName
                        For j = 0 To cboCatDoc.Items.Count - 1
                            ' The pattern matches an item ending in the system name in
                            ' parentheses, e.g. systemName "name" matches "Name(name)"; a name
                            ' with no matching item leaves the cell blank.
                            If CStr(cboCatDoc.Items(j)) Like "*(" & pdmDictAttr(i).systemName & ")" Then
                                DGDoc.Rows(DGDoc.Rows.Count - 1).Cells(1).Value = cboCatDoc.Items(j).ToString
                                Exit For
                            End If
                        Next
                    Case "2"
                        If g_FunctionConfig.HasPart Then
                            DGPart.Rows.Add()
                            DGPart.Rows(DGPart.Rows.Count - 1).Cells(0).Value = pdmDictAttr(i).customerName
                            For j = 0 To cboCatPart.Items.Count - 1
                                If CStr(cboCatPart.Items(j)) Like "*(" & pdmDictAttr(i).systemName & ")" Then
                                    DGPart.Rows(DGPart.Rows.Count - 1).Cells(1).Value = cboCatPart.Items(j).ToString
                                    Exit For
                                End If
                            Next
                        End If
                    Case "3"

                End Select
            Next
            ' Each non-empty type 3 entry is matched against DGDoc's third column and written into
            ' the document row whose label equals its customerName; cboCatPart is reused to refer
            ' to that column.
            If g_FunctionConfig.HasPart And chkSW.Checked = False Then
                cboCatPart = CType(DGDoc.Columns(2), DataGridViewComboBoxColumn)
                For i = 1 To UBound(pdmDictAttr)
                    If pdmDictAttr(i).type = "3" And pdmDictAttr(i).systemName <> "" Then
                        For j = 0 To cboCatPart.Items.Count - 1
                            If CStr(cboCatPart.Items(j)) Like "*(" & pdmDictAttr(i).systemName & ")" Then
                                Dim m As Integer
                                For m = 0 To DGDoc.Rows.Count - 1
                                    If DGDoc.Rows(m).Cells(0).Value.ToString = pdmDictAttr(i).customerName Then
                                        DGDoc.Rows(m).Cells(2).Value = cboCatPart.Items(j).ToString : Exit For
                                    End If
                                Next
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        End If

        ' Empty grids mean no mapping is stored yet, so the next apply creates one instead of
        ' updating.
        If (DGPart.Rows.Count = 0 And DGDoc.Rows.Count = 0) Then
            catchOper = AttrOper.isAdd
        Else
            catchOper = AttrOper.isModify
        End If
        ' The default box is ticked only when chkSW is off and isExist came back True.
        If isExist = True And chkSW.Checked = False Then
            chkDefault.Checked = True
        Else
            chkDefault.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Refills the dropdown items of the mapping columns. Each item reads "Alias(name)", and the
    ''' leading empty item lets a row stay unmapped.
    ''' </summary>
    Private Sub InitComboBox()
        'init part
        Dim cboCatDoc As DataGridViewComboBoxColumn, cbo2DDoc As DataGridViewComboBoxColumn, cboCatPart As DataGridViewComboBoxColumn
        Dim clsPropties As ColProperties
        If g_FunctionConfig.HasPart Then
            cboCatPart = New DataGridViewComboBoxColumn
            cboCatPart = CType(DGPart.Columns(1), DataGridViewComboBoxColumn)
            cboCatPart.Items.Clear()
            cboCatPart.Items.Add("")
            cbo2DDoc = New DataGridViewComboBoxColumn
            If chkSW.Checked = False Then
                cbo2DDoc = CType(DGDoc.Columns(2), DataGridViewComboBoxColumn)
                cbo2DDoc.Items.Clear() : cbo2DDoc.Items.Add("")
            End If

            ' PartRevision properties other than id go to the part column and, with chkSW off, to
            ' DGDoc's relation column, so both can map to the same part properties.
            clsPropties = New ColProperties : clsPropties.ClsId = "PartRevision" : clsPropties.ClassprosInitialize()
            For Each perData As ClassProperty In clsPropties
                If perData.Name <> "id" Then
                    cboCatPart.Items.Add(perData.PdmAlias & "(" & perData.Name & ")")
                    If chkSW.Checked = False Then
                        cbo2DDoc.Items.Add(perData.PdmAlias & "(" & perData.Name & ")")
                    End If
                End If
            Next

            If chkSW.Checked = False Then
                ' Only the part column gains the non-system parttopart properties, and only when
                ' chkSW is off.
                clsPropties = New ColProperties : clsPropties.ClsId = "parttopart" : clsPropties.ClassprosInitialize()
                For Each perData As ClassProperty In clsPropties
                    If Not perData.IsSystem Then
                        cboCatPart.Items.Add(perData.PdmAlias & "(" & perData.Name & ")")
                    End If
                Next
            End If

        End If
        'init document
        cboCatDoc = New DataGridViewComboBoxColumn
        cboCatDoc = CType(DGDoc.Columns(1), DataGridViewComboBoxColumn)
        cboCatDoc.Items.Clear()
        cboCatDoc.Items.Add("")

        ' Document column items come from the properties of the class being edited, skipping oid.
        clsPropties = New ColProperties : clsPropties.ClsId = Me.classId : clsPropties.ClassprosInitialize()
        For Each perData As ClassProperty In clsPropties
            If perData.Name <> "oid" Then
                cboCatDoc.Items.Add(perData.PdmAlias & "(" & perData.Name & ")")
            End If
        Next
    End Sub

    '下载模板
    Private Sub cmdCatchDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCatchDown.Click
        ' Nothing is downloaded while no document mapping is shown.
        If DGDoc.Rows.Count = 0 Then MsgBox(ResourceComm.GetResourceInfo("M_currTunodw"), MsgBoxStyle.Information) : Exit Sub
        Dim DefaultFilePath_structure As String
        Dim localFolder As String
        Dim localFileName As String
        Dim outPutFilePath As String
        Dim fileSourName As String
        Dim tempStr As String

        ' The class's own structure file is tried first; an empty name from GetDrwFile means none
        ' is stored, so the shared default_docclass_structure is used instead.
        DefaultFilePath_structure = Me.classId + "_structure"
        fileSourName = DocCommFunc.GetDrwFile(DefaultFilePath_structure, "1111", "")
        If fileSourName = "" Then
            DefaultFilePath_structure = "default_docclass_structure"
            fileSourName = DocCommFunc.GetDrwFile(DefaultFilePath_structure, "1111", "")
        End If

        ' The extension after the last dot drives the save-dialog filter, e.g. "x.dwg" gives
        ' "dwg"; with no dot, InStrRev returns 0 and the whole name is used.
        tempStr = Mid(fileSourName, InStrRev(fileSourName, ".") + 1)
        outPutFilePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_downloadtxt"), fileSourName, ResourceComm.GetResourceInfo("M_file") & " (*. " & tempStr & ")|*." & tempStr, SaveFileDlg, True)
        ' An empty path means the save dialog was cancelled.
        If outPutFilePath = "" Then Exit Sub
        ' localFolder gets the folder and localFileName the file name (split at the last "\" or "/"), so "C:\out\a.dwg" gives "C:\out"
        ' and "a.dwg".
        localFolder = Mid(outPutFilePath, 1, InStrRev(Replace(outPutFilePath, "/", "\"), "\") - 1)
        localFileName = Mid(outPutFilePath, InStrRev(Replace(outPutFilePath, "/", "\"), "\") + 1)

        ' Success is reported only when GetFileToLocal returns True; a failed download shows
        ' nothing here.
        If DocCommFunc.GetFileToLocal(DefaultFilePath_structure, localFileName, "1111", False, "", localFolder, "") Then
            MsgBox(ResourceComm.GetResourceInfo("C_template") & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
        End If
    End Sub

    '提取对话框
    Private Sub cmdCatchSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCatchSel.Click

        ' The wait cursor is set before the dialog and restored at the end on every path through
        ' the handler.
        Me.Cursor = Cursors.WaitCursor
        OpenFileDlg.CheckFileExists = True
        OpenFileDlg.CheckPathExists = True
        OpenFileDlg.ShowReadOnly = False

        ' With chkSW on, text parameter files or mod files can be picked; otherwise mod templates
        ' or gwd drawings.
        If chkSW.Checked = True Then
            OpenFileDlg.Filter = ResourceComm.GetResourceInfo("C_paramFile") & "(*.Txt)|*.Txt|(*.mod)|*.mod"
        Else
            OpenFileDlg.Filter = ResourceComm.GetResourceInfo("C_templFile") & "(*.mod)|*.mod|MDS图档(*.gwd)|*.gwd"
        End If
        OpenFileDlg.FileName = ""
        OpenFileDlg.Title = ResourceComm.GetResourceInfo("M_choExTemp")
        OpenFileDlg.ShowDialog()
        ' catchFile keeps the chosen path for cmdCatchApply_Click, which stores it with the
        ' mapping; a cancelled dialog sets it to an empty string, dropping any earlier choice.
        catchFile = OpenFileDlg.FileName
        Dim catchMsg, tempExtent As String
        Dim arry_title() As String : Dim arry_Bom() As String
        Dim titleNum, bomNum As Integer

        If catchFile <> "" Then
            ' The parser is chosen from the last three characters, lower-cased, so ".MOD" and
            ' ".mod" are treated alike; an empty return lets the grids be rebuilt, and any other
            ' text is shown as a message.
            tempExtent = LCase(Microsoft.VisualBasic.Right(catchFile, 3))
            If tempExtent = "mod" Then
                catchMsg = UilCommFunc.GetAutoCADMod(catchFile, arry_title, titleNum, arry_Bom, bomNum)
            ElseIf tempExtent = "gwd" Then
                catchMsg = UilCommFunc.GetMDSMod(catchFile, arry_title, titleNum, arry_Bom, bomNum)
            ElseIf tempExtent = "txt" Then
                catchMsg = UilCommFunc.Get3DMod(catchFile, arry_title, titleNum, arry_Bom, bomNum)
            End If
            If catchMsg = "" Then
                InitDG(arry_title, titleNum, arry_Bom, bomNum)
            Else
                MsgBox(catchMsg)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    '把提取出来的字段转换为下拉框，并填充到DataGridView
    Private Sub InitDG(ByVal title() As String, ByVal titleNum As Integer, ByVal bom() As String, ByVal bomNum As Integer)
        ' Rebuilds both grids from freshly parsed labels and preselects the item whose alias
        ' equals each label; arrays are read from index 1, so label i lands in row i - 1 of a grid
        ' that was just cleared.
        Dim cboCatPart As DataGridViewComboBoxColumn, cboCatDoc As DataGridViewComboBoxColumn
        Dim cbo2DDoc As DataGridViewComboBoxColumn
        Dim i As Integer
        Dim j As Integer

        If g_FunctionConfig.HasPart Then
            DGPart.Rows.Clear()
            ' bomNum only gates the fill, while the row count comes from the array length.
            If bomNum > 0 Then
                cboCatPart = CType(DGPart.Columns(1), DataGridViewComboBoxColumn)
                For i = 1 To bom.Length - 1
                    DGPart.Rows.Add()
                    DGPart.Rows(i - 1).Cells(0).Value = bom(i)
                    For j = 0 To cboCatPart.Items.Count - 1
                        ' The pattern label & "(*" matches an item starting with the label and an
                        ' opening parenthesis, e.g. "Name" matches "Name(name)"; this matches on
                        ' the alias, whereas FillCatchInfo matches on the system name.
                        If CStr(cboCatPart.Items(j)) Like bom(i) & "(*" Then
                            DGPart.Rows(i - 1).Cells(1).Value = cboCatPart.Items(j).ToString : Exit For
                        End If
                    Next

                Next
            End If
        End If

        cboCatDoc = CType(DGDoc.Columns(1), DataGridViewComboBoxColumn)
        If (chkSW.Checked = False) And (g_FunctionConfig.HasPart = True) Then
            cbo2DDoc = CType(DGDoc.Columns(2), DataGridViewComboBoxColumn)
        End If

        ' The document grid is cleared even when titleNum is 0, so a file with no title labels
        ' leaves it empty.
        DGDoc.Rows.Clear()
        If titleNum > 0 Then
            For i = 1 To title.Length - 1
                DGDoc.Rows.Add()
                DGDoc.Rows(i - 1).Cells(0).Value = title(i)
                For j = 0 To cboCatDoc.Items.Count - 1
                    If CStr(cboCatDoc.Items(j)) Like title(i) & "(*" Then
                        DGDoc.Rows(i - 1).Cells(1).Value = cboCatDoc.Items(j).ToString : Exit For
                    End If
                Next

                ' The third column is filled under the same condition that assigned cbo2DDoc
                ' above, chkSW off with parts enabled.
                If (chkSW.Checked = False) And (g_FunctionConfig.HasPart = True) Then
                    For j = 0 To cbo2DDoc.Items.Count - 1
                        If CStr(cbo2DDoc.Items(j)) Like title(i) & "(*" Then
                            DGDoc.Rows(i - 1).Cells(2).Value = cbo2DDoc.Items(j).ToString
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    '生成关联关系
    Private Sub cmdCatchApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCatchApply.Click
        ' Turns the grid rows into dictionary entries and saves them for this class or for the
        ' shared default; any validation failure shows a message and saves nothing.
        Dim attrDict() As pdmDict
        Dim i, n As Integer
        Dim strSql As String
        Dim tempPartCol As Collection, tempBlueTupeCol As Collection
        n = 0
        If DGDoc.Rows.Count = 0 Then Exit Sub
        Dim dictOid As String
        Dim strDefaultFileName As String

        ' chkDefault decides whether the mapping and its file are stored under the default
        ' document-class key or this class's own key.
        If chkDefault.Checked = True Then
            dictOid = "@default_docclass@"
            strDefaultFileName = "default_docclass_structure"
        Else
            dictOid = "@" & Me.classId & "@"
            strDefaultFileName = Me.classId + "_structure"
        End If

        ' Part rows become type 2 entries first; n is the next free index, and ReDim Preserve
        ' grows attrDict by one for each entry.
        If g_FunctionConfig.HasPart Then
            tempPartCol = New Collection
            For i = 0 To DGPart.Rows.Count - 1
                ReDim Preserve attrDict(n)
                attrDict(n).dictOid = dictOid : attrDict(n).type = "2"
                attrDict(n).customerName = DGPart.Rows(i).Cells(0).Value.ToString
                ' An empty or Nothing cell compares equal to "" in VB, so the row is kept with an
                ' empty system name and skips the duplicate check.
                strSql = DGPart.Rows(i).Cells(1).Value
                If strSql = "" Then attrDict(n).systemName = "" : GoTo next_i
                ' Takes the text between the first "(" and the last character, e.g. "Name(name)":
                ' length 10, "(" at 5, so Mid from 6 for 10 - 5 - 1 = 4 characters gives "name".
                strSql = Mid(strSql, InStr(strSql, "(") + 1, Len(strSql) - InStr(strSql, "(") - 1)
                attrDict(n).systemName = strSql
                ' The collection is keyed by system name, so mapping two part labels to the same
                ' property stops the save.
                If tempPartCol.Contains(strSql) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_listSysname") & " 【" & CStr(DGPart.Rows(i).Cells(1).Value) & "】" & ResourceComm.GetResourceInfo("M_reSet")) : Exit Sub
                Else
                    tempPartCol.Add(strSql, strSql)
                End If

next_i:
                n = n + 1
            Next
            ' With parts on, the part mapping must include EvvovoObjectId and name; number is
            ' required only when chkSW is off.
            If DGPart.Rows.Count > 0 Then
                If Not tempPartCol.Contains("EvvovoObjectId") Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_listChopartid")) : Exit Sub
                ElseIf Not tempPartCol.Contains("name") Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_listChopartname")) : Exit Sub
                ElseIf (Not tempPartCol.Contains("number")) And (chkSW.Checked = False) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_listChopartnumb")) : Exit Sub
                End If
            Else
                ' With parts enabled, an empty part grid also stops the save.
                MsgBox(ResourceComm.GetResourceInfo("M_listinformano")) : Exit Sub
            End If
        End If
        ' Fresh collections let tempPartCol track type 1 names and tempBlueTupeCol type 3 names,
        ' so a property may appear once in each document column but not twice in one column.
        tempPartCol = New Collection : tempBlueTupeCol = New Collection
        For i = 0 To DGDoc.Rows.Count - 1
            '文档
            ReDim Preserve attrDict(n)
            attrDict(n).dictOid = dictOid : attrDict(n).type = "1"
            attrDict(n).customerName = DGDoc.Rows(i).Cells(0).Value.ToString
            strSql = DGDoc.Rows(i).Cells(1).Value
            If strSql = "" Then attrDict(n).systemName = "" : GoTo next0
            strSql = Mid(strSql, InStr(strSql, "(") + 1, Len(strSql) - InStr(strSql, "(") - 1)
            attrDict(n).systemName = strSql
            If tempPartCol.Contains(strSql) Then
                MsgBox(ResourceComm.GetResourceInfo("M_titleTupro") & " 【" & CStr(DGDoc.Rows(i).Cells(1).Value) & "】" & ResourceComm.GetResourceInfo("M_reSet")) : Exit Sub
            Else
                tempPartCol.Add(strSql, strSql)
            End If

next0:
            n = n + 1

            '零件与文档的关系
            If g_FunctionConfig.HasPart And chkSW.Checked = False Then
                ' Each document row then gives a type 1 entry followed by a type 3 entry for its
                ' third column, both under the same label.
                ReDim Preserve attrDict(n)
                attrDict(n).dictOid = dictOid : attrDict(n).type = "3"
                attrDict(n).customerName = DGDoc.Rows(i).Cells(0).Value.ToString
                strSql = DGDoc.Rows(i).Cells(2).Value
                If strSql = "" Then attrDict(n).systemName = "" : GoTo next2
                strSql = Mid(strSql, InStr(strSql, "(") + 1, Len(strSql) - InStr(strSql, "(") - 1)
                attrDict(n).systemName = strSql
                If tempBlueTupeCol.Contains(strSql) Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_titlePartpro") & " 【" & CStr(DGDoc.Rows(i).Cells(2).Value) & "】" & ResourceComm.GetResourceInfo("M_reSet")) : Exit Sub
                Else
                    tempBlueTupeCol.Add(strSql, strSql)
                End If
next2:
                n = n + 1
            End If
        Next
        ' The document mapping must include EvvovoObjectId and name even when parts are off.
        If Not tempPartCol.Contains("EvvovoObjectId") Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_titleChotuid"), MsgBoxStyle.Information) : Exit Sub
        ElseIf Not tempPartCol.Contains("name") Then
            MsgBox(ResourceComm.GetResourceInfo("M_listChotuname"), MsgBoxStyle.Information) : Exit Sub
        End If
        ' The relation column, when shown, must also map EvvovoObjectId and name.
        If g_FunctionConfig.HasPart And chkSW.Checked = False Then
            If Not tempBlueTupeCol.Contains("EvvovoObjectId") Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_titleChopartid"), MsgBoxStyle.Information) : Exit Sub
            ElseIf Not tempBlueTupeCol.Contains("name") Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_titleChopartname"), MsgBoxStyle.Information) : Exit Sub
            End If
        End If

        ' catchOper picks update or create; the log entry is written before the result is checked,
        ' so it records the attempt either way, and catchFile is whatever file was last picked on
        ' this form.
        If catchOper = AttrOper.isModify Then
            strSql = ConfigCommFunc.UpdatePDMDict(dictOid, attrDict, catchFile, strDefaultFileName, "")
            BrlCommFunc.SaveToLog(Me.classId, strDefaultFileName, "图文档设置", g_PdmSystem.CurUser, "修改提取模板", True, "")
        Else
            strSql = ConfigCommFunc.CreatePDMDict(dictOid, attrDict, catchFile, strDefaultFileName)
            BrlCommFunc.SaveToLog(Me.classId, strDefaultFileName, "图文档设置", g_PdmSystem.CurUser, "新建提取模板", True, "")
        End If
        ' An empty return means success; catchOper switches to isModify so a later apply updates
        ' the record just created.
        If strSql = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_tuExtrsavesucess"), MsgBoxStyle.Information)
            catchOper = AttrOper.isModify
        Else
            MsgBox(strSql)
        End If
    End Sub

    ''' <summary>
    ''' Downloads the stored type template to a local file; chkTemplete must be ticked, and unlike
    ''' the structure download there is no fallback to a default file.
    ''' </summary>
    Private Sub cmdTemDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTemDown.Click
        If Me.chkTemplete.Checked = False Then MsgBox(ResourceComm.GetResourceInfo("M_tuTypetemno"), MsgBoxStyle.Information) : Exit Sub
        Dim DefaultFilePath_template As String
        Dim localFolder As String
        Dim localFileName As String
        Dim outPutFilePath As String
        Dim fileSourName As String
        Dim tempStr As String

        ' The template key has two underscores after classId, unlike the single one in the
        ' structure key.
        DefaultFilePath_template = Me.classId + "__template"
        fileSourName = DocCommFunc.GetDrwFile(DefaultFilePath_template, "1111", "")
        tempStr = Mid(fileSourName, InStrRev(fileSourName, ".") + 1)
        outPutFilePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_downloadtxt"), fileSourName, ResourceComm.GetResourceInfo("M_file") & " (*. " & tempStr & ")|*." & tempStr, SaveFileDlg, True)
        If outPutFilePath = "" Then Exit Sub
        ' Same split as the structure download: the folder before the last slash or backslash, the
        ' file name after it.
        localFolder = Mid(outPutFilePath, 1, InStrRev(Replace(outPutFilePath, "/", "\"), "\") - 1)
        localFileName = Mid(outPutFilePath, InStrRev(Replace(outPutFilePath, "/", "\"), "\") + 1)

        If DocCommFunc.GetFileToLocal(DefaultFilePath_template, localFileName, "1111", False, "", localFolder, "") Then
            MsgBox(ResourceComm.GetResourceInfo("C_template") & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
        End If
    End Sub

End Class

' Provides the Excel import form's localized captions, its splitter-based layout, the object-type
' tree that decides what kind of data is imported, and the import button that writes the listed
' rows to the database. Selecting a leaf in TvObj sets the shared objType field and fills CmbModel
' through InitCmbModel. Opening a file then stores the path in the filename field and hands off to
' DataInput. The import button dispatches on objType to a per-type routine; PartToDb creates or
' updates parts row by row from LvData, using the column mapping in propRel. Every routine runs
' under a progress window, and the results are written out through ImportLog.
Imports System.Resources
Imports System.Data.OleDb
Imports excel = Microsoft.Office.Interop.Excel
Imports Evvovo.FenmeNo.DEL.ClassProp.ClsDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.BRL.Protel.ProtelSrv
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common

Partial Public Class FrmExcelImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "窗体初始化"
    ''' <summary>
    ''' 初始化窗体中的文本信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitText()
        ' Every caption comes from a resource key, so the UI language follows the loaded resources
        ' rather than literal strings.
        TsbOpenFile.Text = GetResourceInfo("C_OpenFile")
        TsbInput.Text = GetResourceInfo("C_DataImport")
        TsbDownLoadModel.Text = GetResourceInfo("C_LoadStructure")
        TsbExit.Text = GetResourceInfo("C_exit")
        GbSelection.Text = GetResourceInfo("C_ImportSelect")
        LbFolder.Text = GetResourceInfo("C_FileSelect")
        LbModel.Text = GetResourceInfo("C_StructureSelect")
        GbInfo.Text = GetResourceInfo("C_ImportDList")

        Label1.Text = GetResourceInfo("C_ObjDImport") '"对象数据导入"

        ' Image keys are assigned by position 0 to 8, so ImageList1 must already hold at least
        ' nine images in this order; each key is the localized name plus ".ico".
        ImageList1.Images.SetKeyName(0, GetResourceInfo("C_oidStyle") & ".ico")
        ImageList1.Images.SetKeyName(1, GetResourceInfo("l") & ".ico")
        ImageList1.Images.SetKeyName(2, GetResourceInfo("C_DwgClass") & ".ico")
        ImageList1.Images.SetKeyName(3, GetResourceInfo("C_SpecificDwgClass") & ".ico")
        ImageList1.Images.SetKeyName(4, GetResourceInfo("M_product") & ".ico")
        ImageList1.Images.SetKeyName(5, GetResourceInfo("C_produBclass") & ".ico")
        ImageList1.Images.SetKeyName(6, GetResourceInfo("C_BomFormation") & ".ico")
        ImageList1.Images.SetKeyName(7, GetResourceInfo("M_staff") & ".ico")
        ImageList1.Images.SetKeyName(8, GetResourceInfo("M_org") & ".ico")

        ' The form caption reuses the same resource key as Label1, so both always show the same
        ' title.
        Me.Text = GetResourceInfo("C_ObjDImport")
        TsbOpenFile.Image = GetResourceImage("ICO_OpenFold")
        TsbInput.Image = GetResourceImage("IMA_Import")
        TsbDownLoadModel.Image = GetResourceImage("IMA_DownLoad")
        TsbExit.Image = GetResourceImage("ICO_Exit")
    End Sub
#End Region

#Region "自定义函数"
    ''' <summary>
    ''' 改变窗体中控件的大小
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeForm()
        '导出选择框
        GbSelection.Width = SpContainer.Panel1.Width - 10
        ' Each group box fills its splitter panel with a 5 px margin on every side; for example, a
        ' panel 300 px wide gives a box 290 px wide at left 5.
        GbSelection.Height = SpContainer.Panel1.Height - 10
        GbSelection.Left = 5
        GbSelection.Top = 5

        '列表框
        GbInfo.Width = SpContainer.Panel2.Width - 10
        GbInfo.Height = SpContainer.Panel2.Height - 10
        GbInfo.Left = 5

        ' The list view sits inside GbInfo, inset 5 px from the sides and pushed down 15 px to
        ' clear the group box caption.
        LvData.Width = GbInfo.Width - 10
        LvData.Height = GbInfo.Height - 20
        LvData.Left = 5
        LvData.Top = 15


        LbModel.Left = 17
        LbModel.Top = 22
        ' CmbModel starts 5 px right of its label and stretches to 5 px short of the group box's
        ' right edge, so it widens as the panel grows.
        CmbModel.Left = LbModel.Left + LbModel.Width + 5
        CmbModel.Top = 18
        CmbModel.Width = GbSelection.Width - CmbModel.Left - 5

        ' The folder control is aligned under CmbModel with a 10 px gap and takes its width, so
        ' CmbModel must be positioned before these lines run.
        CtrlFolder.Left = CmbModel.Left
        CtrlFolder.Top = CmbModel.Top + CmbModel.Height + 10
        CtrlFolder.Width = CmbModel.Width

        ' LbFolder is placed 12 px left of LbModel, presumably because its caption is longer, and
        ' it shares the folder control's top edge.
        LbFolder.Left = LbModel.Left - 12
        LbFolder.Top = CtrlFolder.Top

        TvObj.Width = GbSelection.Width - 5
        ' The tree takes the height left below the folder control; for example, a box 400 px high
        ' with the folder at top 50 and height 20 gives 400-20-50-15 = 315 px at top 80.
        TvObj.Height = GbSelection.Height - CtrlFolder.Height - CtrlFolder.Top - 15
        TvObj.Top = 10 + CtrlFolder.Top + CtrlFolder.Height
        TvObj.Left = 2
    End Sub

#End Region

#Region "按钮单击"
    Private Sub TsbDownLoadModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbDownLoadModel.Click
        ' Answering No downloads the structure chosen in CmbModel by its trimmed name; answering
        ' Yes builds a default structure from the properties of the selected class.
        If MsgBox(GetResourceInfo("M_SIsNo"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            If CmbModel.Text = "" Then
                MsgBox(GetResourceInfo("M_PSlctSOp"), MsgBoxStyle.Information)
                Exit Sub
            ElseIf CmbModel.SelectedIndex = 1 Then
                MsgBox(GetResourceInfo("M_PSlctSetS"), MsgBoxStyle.Information)
                Exit Sub
            Else
                DownLoadMod(Trim(CmbModel.Text))
            End If
        Else
            ' For part revisions no tree node is needed, because the class id is fixed to
            ' "partrevision"; any other type needs a selected node, whose trimmed Name becomes the
            ' class id.
            If TvObj.SelectedNode Is Nothing AndAlso objType.ToLower <> "partrevision" Then Exit Sub
            colProp = New ColProperties
            If objType.ToLower = "partrevision" Then
                colProp.ClsId = "partrevision"
            Else
                colProp.ClsId = TvObj.SelectedNode.Name.Trim
            End If

            ' ClsId must be set before ClassprosInitialize runs, and the fresh colProp is filled
            ' before CreateDefaultModel is called.
            colProp.ClassprosInitialize()
            CreateDefaultModel()
        End If
    End Sub
#End Region

#Region "窗体事件"
    ''' <summary>
    ''' Resizing the form and moving the splitter both rerun the same layout, so every control
    ''' tracks both panels.
    ''' </summary>
    Private Sub FrmLoadExcel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeForm()
    End Sub

    Private Sub Container_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SpContainer.SplitterMoved
        ResizeForm()
    End Sub
#End Region

#Region "树事件"
    Private Sub TvObj_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvObj.AfterSelect
        ' The rows are cleared first; otherwise rows loaded for the previous type would stay in
        ' LvData and be imported under the newly chosen objType.
        LvData.Items.Clear()
        Try
            ' The "AllType" node stands for no specific type, so it clears objType and the
            ' structure list and disables folder selection.
            If TvObj.SelectedNode.Tag.ToString = "AllType" Then
                objType = ""
                CmbModel.Items.Clear()
                CtrlFolder.Text = ""
                CtrlFolder.Enabled = False
                Exit Sub
            End If
            ' Only leaf nodes choose an import type; a node with children resets the form in the
            ' same way as "AllType".
            If TvObj.SelectedNode.Nodes.Count = 0 Then
                ' Tags beginning with "prd" mark predefined classes, and the three-character
                ' prefix is stripped only for InitCmbModel; for example, a tag "prdabc" loads
                ' structures for "abc".
                If TvObj.SelectedNode.Tag.ToString.Trim.StartsWith("prd") Then
                    objType = TvObj.SelectedNode.Tag.ToString.Substring(3) '对于预定义的类，先去掉prd
                Else
                    objType = TvObj.SelectedNode.Tag.ToString.Trim
                End If
                Call InitCmbModel(objType)

                ' objType is then reset to the full tag, prefix included, because TsbInput_Click
                ' recognises predefined classes through StartsWith("prd").
                objType = TvObj.SelectedNode.Tag.ToString.Trim
                ' Only part and document imports can file objects into a folder, so CtrlFolder is
                ' enabled just for those two tags.
                If objType = "partrevision" Or objType = "doc" Then
                    CtrlFolder.Enabled = True
                Else
                    CtrlFolder.Text = ""
                    CtrlFolder.Enabled = False
                End If
            Else
                objType = ""
                CmbModel.Items.Clear()
                CtrlFolder.Text = ""
                CtrlFolder.Enabled = False
            End If
        Catch ex As Exception
            ' Any failure while reading the node, such as a node with no Tag, is shown as a
            ' message and leaves objType as it was at that point.
            MsgBox(ex.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try
    End Sub
#End Region

#Region "工具栏"
    Private Sub TsbOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbOpenFile.Click
        ' A structure must be chosen first, since it defines how the file's columns are read.
        If CmbModel.Text = "" Then
            MsgBox(GetResourceInfo("M_MustSlctS"), MsgBoxStyle.Information)
        Else
            OpenFile.Filter = GetResourceInfo("M_excel")
            ' FileName is cleared before the dialog opens, so a cancelled dialog leaves it empty
            ' and the method exits without loading anything.
            OpenFile.FileName = ""
            OpenFile.ShowDialog()
            filename = OpenFile.FileName
            If filename = "" Then
                Exit Sub
            End If

            ' The chosen path is kept in the filename field, which DataInput reads for the load.
            DataInput()
        End If
    End Sub

    Private Function CheckEdit(ByVal partId As String, ByRef ver As String, ByRef cause As String, ByRef status As String, ByVal isPart As Boolean) As Boolean
        ' CheckObjEdit fills ver, cause and status through ByRef; if it returns False, cause keeps
        ' whatever that call set and nothing more is checked.
        CheckEdit = BrlCommFunc.CheckObjEdit(partId, ver, cause, status, isPart)
        If CheckEdit = False Then
            Exit Function
        End If

        ' Here cause holds the name of the user who checked the object out, compared
        ' case-insensitively with the current user; for any other user it is replaced with a
        ' message naming the part and that user.
        If LCase(cause) <> LCase(g_PdmSystem.CurUser) Then
            cause = GetResourceInfo("C_object") & "[" & partId & "] " & GetResourceInfo("C_HadUser") & cause & GetResourceInfo("C_checkout") & "!"
            CheckEdit = False
        ElseIf CInt(status) = 1 Then
            cause = GetResourceInfo("C_object") & " [" & partId & "] " & GetResourceInfo("M_HadSubNotEdit")
            CheckEdit = False
        Else
            ver = ver
            CheckEdit = True
        End If
    End Function
    ''' <summary>
    ''' Imports each LvData row as a part: a row with no code or no name is logged and skipped, an
    ''' existing part is updated if the current user may edit it, and a new part is created and
    ''' optionally filed into the chosen folder. In propRel, each 1-based row holds the target
    ''' property name in column 2 and the list view column index in column 5. Returns False after
    ''' cancelling pending transactions if anything throws.
    ''' </summary>
    Private Function PartToDb() As Boolean
        Dim i, j As Integer
        Dim partId As String = String.Empty
        Dim Errorline As String = ""
        Dim newVer As String = ""
        Dim cause As String = String.Empty
        Dim partType As String = String.Empty
        Dim bName As Boolean
        Dim status As String = ""
        Dim partName As String = String.Empty
        Dim partTypeName As String = String.Empty
        Dim c_Value As Collection
        Dim UpColProp As Collection
        Dim UpColValue As Collection
        Dim checkDoc(,) As String
        ' Log entries start at index 1 of checkDoc's second dimension; index 0 is never filled.
        Dim m As Integer = 1

        UpColProp = New Collection
        UpColValue = New Collection
        Try
            ' Collects the user-defined part properties that have a mapped column, only the first
            ' matching property per mapping row; UpColProp and UpColValue stay parallel, so entry
            ' j in one pairs with entry j in the other.
            For i = 1 To UBound(propRel, 1)
                If propRel(i, 2) <> "" Then
                    For j = 1 To g_GetPartProp.Count
                        If propRel(i, 2) = CType(g_GetPartProp.Item(j), ClassProperty).Name And CType(g_GetPartProp.Item(j), ClassProperty).IsUserDefine Then
                            UpColProp.Add(g_GetPartProp.Item(j))
                            UpColValue.Add(propRel(i, 5))
                            Exit For
                        End If
                    Next
                End If
            Next

            ' partId, partName and partType are declared outside this loop, so a value set for one
            ' row stays in place for later rows unless that row's own column overwrites it.
            For i = 0 To LvData.Items.Count - 1
                '零件操作——检入更名

                For j = 1 To UBound(propRel, 1)
                    If propRel(j, 2) = "EvvovoObjectId" Then partId = LvData.Items(i).SubItems(CInt(propRel(j, 5))).Text
                Next
                For j = 1 To UBound(propRel, 1)
                    If propRel(j, 2) <> "" Then
                        If propRel(j, 2) = "EvvovoObjectId" Then
                            partId = LvData.Items(i).SubItems(CInt(propRel(j, 5))).Text
                        ElseIf propRel(j, 2) = "name" Then
                            bName = True
                            partName = LvData.Items(i).SubItems(CInt(propRel(j, 5))).Text
                        ElseIf propRel(j, 2) = "type" Then
                            ' The type column is read as the type's standard name; if it is empty,
                            ' the fallback below derives the type.
                            partTypeName = LvData.Items(i).SubItems(CInt(propRel(j, 5))).Text '看零件的名字为类型标准名称
                            If partTypeName = "" Then
                                If g_PartTypeProcess Is Nothing Then
                                    InitPartType()
                                End If
                                ' This fallback derives the type from partId, which is read before
                                ' the other columns of the row. The type processor is created on
                                ' first use only.
                                partTypeName = g_PartTypeProcess.GetPartType(partId, "", False)
                            End If
                            partType = partTypeName
                        End If
                    End If
                Next
                If partId = "" Then
                    ' ReDim Preserve can only grow the last dimension, so each log entry is a new
                    ' column m with rows 1 to 3, and only row 1 carries text.
                    ReDim Preserve checkDoc(3, m)
                    checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                         GetResourceInfoReplace("C_LlCodeNullNOp")
                    checkDoc(2, m) = ""
                    checkDoc(3, m) = ""
                    m = m + 1
                Else
                    If partName = "" Then
                        ReDim Preserve checkDoc(3, m)
                        checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                          GetResourceInfoReplace("C_LlNameNullNOp")
                        checkDoc(2, m) = ""
                        checkDoc(3, m) = ""
                        m = m + 1
                    Else
                        ' For an existing part, a start entry is logged, edit rights are checked,
                        ' and the mapped values are written over the current ones.
                        If CheckPartForExist(partId, 0, Errorline, "") = True Then '同一个零件编码可重复导入，后面导入的内容将前面的导入的内容值覆盖
                            ReDim Preserve checkDoc(3, m)
                            checkDoc(1, m) = GetResourceInfo("C_StartImp") & GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                 GetResourceInfoReplace("M_LineCPart") & "[" & partId & "]" & GetResourceInfo("M_HadReNew")
                            checkDoc(2, m) = ""
                            checkDoc(3, m) = ""
                            m = m + 1

                            c_Value = New Collection
                            ' Values are read in UpColValue order, so c_Value lines up position by
                            ' position with the properties in UpColProp.
                            If CheckEdit(partId, newVer, cause, status, True) Then
                                For j = 1 To UpColValue.Count
                                    c_Value.Add(LvData.Items(i).SubItems(CInt(UpColValue(j))).Text)
                                Next

                                ' bPartType decides whether the type passed is the name read from
                                ' the row or partType.
                                If bPartType Then
                                    UpdatePart(partId, newVer, UpColProp, c_Value, partTypeName, partName, partId)
                                Else
                                    UpdatePart(partId, newVer, UpColProp, c_Value, partType, partName, partId)
                                End If

                                ReDim Preserve checkDoc(3, m)
                                checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                     GetResourceInfoReplace("M_LineCPart") & "[" & partId & "]" & GetResourceInfo("C_ReNewS")
                                checkDoc(2, m) = ""
                                checkDoc(3, m) = ""
                                m = m + 1

                            Else
                                ReDim Preserve checkDoc(3, m)
                                checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                     GetResourceInfo("C_Line") & "," & cause & GetResourceInfo("C_NotOp")
                                checkDoc(2, m) = ""
                                checkDoc(3, m) = ""
                                m = m + 1

                            End If

                        Else
                            ' New part path: the part code is passed as both of the first two
                            ' arguments to CreateSinglePart.
                            c_Value = New Collection
                            ReDim Preserve checkDoc(3, m)
                            checkDoc(1, m) = GetResourceInfo("C_StartImp") & GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                 GetResourceInfoReplace("C_LlCode") & "[" & partId & "]"
                            checkDoc(2, m) = ""
                            checkDoc(3, m) = ""
                            m = m + 1
                            For j = 1 To UpColValue.Count
                                c_Value.Add(LvData.Items(i).SubItems(CInt(UpColValue(j))).Text)
                            Next

                            ' A return value of 2 is treated as a creation failure; any other
                            ' value counts as success.
                            If CreateSinglePart(partId, partId, partName, partType, UpColProp, c_Value) = 2 Then '创建零件主记录
                                ReDim Preserve checkDoc(3, m)
                                checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                GetResourceInfoReplace("M_LineCPart") & "[" & partId & "]" & _
                                GetResourceInfoReplace("M_CreaErrChePartProIncorr")
                                checkDoc(2, m) = ""
                                checkDoc(3, m) = ""
                                m = m + 1
                            Else
                                ReDim Preserve checkDoc(3, m)
                                checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                GetResourceInfoReplace("M_LineCPart") & "[" & partId & "]" & _
                                GetResourceInfo("C_ImpSc")
                                checkDoc(2, m) = ""
                                checkDoc(3, m) = ""
                                m = m + 1

                                    '顺便将零件添加到相应目录下
                                    If CtrlFolder.Text <> "" Then
                                        ' Only newly created parts are filed into the folder
                                        ' chosen in CtrlFolder, identified by the control's Tag;
                                        ' updated parts keep their current location.
                                        g_pdmFolder.InsertObjWithNoCheck(partId, 1, "PartMaster", GetResourceInfo("l"), CtrlFolder.Tag, "", 0)

                                        ReDim Preserve checkDoc(3, m)
                                        checkDoc(1, m) = GetResourceInfo("TM_di") & "  " & CStr(i + 1) & "  " & _
                                GetResourceInfoReplace("M_LineCPart") & "[" & partId & "]" & _
                                GetResourceInfo("C_RF") & "[" & CtrlFolder.Text & "]" & _
                                GetResourceInfo("M_sucess")
                                        checkDoc(2, m) = ""
                                        checkDoc(3, m) = ""
                                        m = m + 1
                                    End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Every processed row adds at least one log entry, and the caller refuses to run with
            ' an empty list, so checkDoc is always allocated by this point.
            Call ImportLog(checkDoc, "item")

            PartToDb = True
        Catch ex As Exception
            ' Pending transaction tasks are cancelled, and False stops the caller from offering
            ' the result file.
            Call AccessDatabase.CancelTransTasks()
            MsgBox(GetResourceInfo("M_ImpFltOR") & vbLf & GetResourceInfo("M_ErrorReason") & ex.Message, MsgBoxStyle.Information)
            PartToDb = False
        End Try
    End Function
#End Region

    Private Sub TsbInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbInput.Click
        Dim r As Boolean
        Dim prog As Evvovo.FenmeNo.UIL.Common.TaskProgress = Nothing
        Try
            ' Importing needs at least one loaded row and a selected tree node.
            If LvData.Items.Count = 0 Then
                MsgBox(GetResourceInfo("M_ImpDNullSlcE"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If TvObj.SelectedNode Is Nothing = True Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            prog = New Evvovo.FenmeNo.UIL.Common.TaskProgress
            prog.title = GetResourceInfo("M_ImpingPW")
            prog.BeginProgress()

            ' The specific type names are tested before the "prd" prefix, and any other tag goes
            ' to GeneralObjToDb with objType passed through unchanged.
            If objType = "partrevision" Then
                r = PartToDb()
            ElseIf objType = "parttopart" Then
                r = BomToDb()
            ElseIf objType = "doc" Then
                r = DocToDb()
                '工步操作，导入
            ElseIf objType = "org" Then
                r = OrgToDb()
            ElseIf objType.StartsWith("prd") Then
                r = PrdToDb()
            Else
                r = GeneralObjToDb(objType)
            End If

            prog.EndProgress()
            prog = Nothing
            Me.Cursor = Cursors.Default
            ' The result file in the work folder is offered for opening only when the import
            ' routine returned True.
            If r Then
                If MsgBox(GetResourceInfo("M_ImpFImpResult") & " [" & g_PdmSystem.WorkFolder & GetResourceInfo("C_ExcelCheckresult") & "] " & GetResourceInfo("M_OWResult"), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    System.Diagnostics.Process.Start(g_PdmSystem.WorkFolder + GetResourceInfo("C_ExcelCheckresult"))
                End If
            End If
            ' The import button is disabled after any routine returns, whether it succeeded or
            ' not; it stays enabled only when an exception escapes.
            TsbInput.Enabled = False
        Catch ex As Exception
            ' On an exception the progress window is closed, the cursor is restored and pending
            ' transaction tasks are cancelled before the error is reported.
            If prog IsNot Nothing Then prog.EndProgress()
            PnlProgress.Visible = False
            Me.Cursor = Cursors.Default
            Call AccessDatabase.CancelTransTasks()
            MsgBox(GetResourceInfo("M_ImpFltOR") & vbLf & GetResourceInfo("M_ErrorReason") & Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub
End Class

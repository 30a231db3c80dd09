' Submits a drawing's data to the PDM store from the check-in form: documents, parts built from
' the part list, part-to-document links and BOM sub-part entries. PutinSch and the two-dimensional
' branch of PutInPDM each open one global transaction, commit only after every row succeeds, and
' roll back when a step fails. They share form state: lvDoc holds the document rows, LvPart holds
' the title-block part in row 0 and BOM parts after it, and docTypeSelName names the document
' type. The create helpers return False instead of throwing, and the callers turn that False into
' a rollback.
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.User.UserCommFunc
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.[Declare]
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.View


Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Prepares the temporary title-block and BOM files for a drawing, choosing the handling from
    ''' the file extension, and returns True when the drawing can be processed further.
    ''' </summary>
    Private Function DealwithDwgDoc(ByVal filename As String) As Boolean
        Dim Result As Boolean
        Result = False
        Dim docId As String
        Dim catchResult As Integer

        ' These fixed paths are reset on every call; the "gwd" branch replaces them with its own
        ' pair.
        strBomFileName = "c:\bom123.bom"
        strItemFilename = "c:\title123.tle"

        ' Only the last three characters are compared, after lowercasing, so "Plan.EXB" also
        ' matches. Success depends only on CatchCaxa returning a non-empty id.
        If LCase(Strings.Right(filename, 3)) = "exb" Then
            docId = CatchCaxa(filename, strItemFilename, strBomFileName)
            If docId = "" Then
                Result = False
                Return Result
            End If
            Result = True
            Return Result
        End If

        ' For this extension the old output files are only deleted and True is returned; no
        ' extraction is run here.
        If LCase(Strings.Right(filename, 3)) = "gwd" Then
            strBomFileName = "c:\billd123.~mp"
            strItemFilename = "c:\title123.~mp"
            If My.Computer.FileSystem.FileExists(strItemFilename) Then
                Kill(strItemFilename)
            End If
            If My.Computer.FileSystem.FileExists(strBomFileName) Then
                Kill(strBomFileName)
            End If
            Result = True
            Return Result
        End If

        ' Leftover output files are removed before CatchProc runs, so nothing from an earlier
        ' drawing stays at these paths.
        If My.Computer.FileSystem.FileExists(strItemFilename) Then
            Kill(strItemFilename)
        End If
        If My.Computer.FileSystem.FileExists(strBomFileName) Then
            Kill(strBomFileName)
        End If

        ' Passes the init file from the application folder, modFile and the trimmed drawing name.
        ' Only a return value of 1 counts as success.
        catchResult = PDMDeclare.CatchProc(My.Application.Info.DirectoryPath & "\ADINIT.DAT", modFile, Trim(filename))
        If catchResult <> 1 Then
            MsgBox(ResourceComm.GetResourceInfo("M_custeminquestion"), MsgBoxStyle.Information)
            Result = False
            Return Result
        End If
        Result = True
        Return Result
    End Function

    ''' <summary>
    ''' Adds up the option constants for the checked boxes. PutInPDM tests the result with And, so
    ''' this only works as a mask when each constant is a distinct bit; with flags 1 and 4, checking
    ''' those two boxes gives 5.
    ''' </summary>
    Private Function SaveStyle() As Integer
        Dim doc As Integer
        Dim part As Integer
        Dim Partdoc As Integer
        Dim SubPart As Integer
        If ChkDoc.Checked Then
            doc = createdoc
        End If
        If ChkPart.Checked Then
            part = createpart
        End If
        If Me.ChkPartDoc.Checked Then
            Partdoc = createpartdoc
        End If
        If ChkSubPart.Checked Then
            SubPart = createsubpart
        End If

        Return doc + part + Partdoc + SubPart
    End Function

   
    ''' <summary>
    ''' Stores every lvDoc row as a document and links each one to the part strSchPartId, all in one
    ''' transaction.
    ''' </summary>
    Private Sub PutinSch()
        If lvDoc.Items.Count = 0 Then
            Return
        End If

        With lvDoc
            Dim i As Integer
            For i = 0 To .Items.Count - 1
                ' Blank rows are rejected before the transaction starts, so nothing is written.
                If Trim(.Items(i).Text) = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_TidHvNullNStg"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next
        End With

        Dim Pos As Integer
        Dim docTypeText As String = Trim(docTypeSelName)
        ' Splits "name(id)". For "Drawing(12)" Pos is 8 and Len is 11, so the id is Mid(text, 9,
        ' 2) = "12" and the name is "Drawing". Without a "(" both fields keep their earlier
        ' values.
        Pos = InStr(1, docTypeText, "(", CompareMethod.Binary)
        If Pos > 0 Then
            docTypeId = Mid(docTypeText, Pos + 1, Len(docTypeText) - Pos - 1)
            docTypeName = Mid(docTypeText, 1, Pos - 1)
        End If

        Dim schVer As Integer
        Dim perPartExist As Boolean
        ' The part's version is read once and reused for every row.
        schVer = PartCommFunc.GetPartVer(strSchPartId, perPartExist, "")

        Dim objItem As ListViewItem
        AccessDatabase.StartGlobalTransaction()
        With lvDoc
            Dim i As Integer
            Dim fileName As String
            Dim docVersion As Integer
            Dim docExist As Boolean
            Dim strType As String
            For i = 0 To .Items.Count - 1
                objItem = .Items(i)
                fileName = Trim(objItem.Text)
                docVersion = DocCommFunc.GetDocNewVer(fileName, docExist)
                strType = objItem.SubItems(1).Text
                If docExist Then
                    ' Red rows skip ModifyDoc but are still linked below.
                    If objItem.ForeColor <> Color.Red Then
                        ModifyDoc(fileName, docVersion, 1)
                    End If
                Else
                    If CreateNewDoc(1) = False Then
                        MsgBox(ResourceComm.GetResourceInfo("M_FdTIsFail"), MsgBoxStyle.Information)
                        GoTo Err_Handle
                    End If
                End If
                ' SubItems(1) supplies the document name. CreatePartToDoc shows its own message
                ' before returning False, so the user sees that message before the failure notice.
                If CreatePartToDoc(strSchPartId, schVer, fileName, docVersion, docTypeName, Define.g_PdmSystem.CurUser, strType) = False Then
                    GoTo Err_Handle
                End If
            Next
        End With
        AccessDatabase.CommitGlobalTransaction()
        MsgBox(ResourceComm.GetResourceInfo("M_SubmTheoryScs"), MsgBoxStyle.Information)
        Me.Close()
        Return
' This point is reached only by GoTo; the success path returns before it.
Err_Handle:
        MsgBox(ResourceComm.GetResourceInfo("M_SubmTheoryFail"), MsgBoxStyle.Information)
        AccessDatabase.RollbackGlobalTransaction()
    End Sub

    ''' <summary>
    ''' The submit button's work. A three-dimensional check-in (the lists InitLv2 fills) goes to the
    ''' routine for its kind. A two-dimensional drawing stores what the four boxes ask (SaveStyle):
    ''' the title-block document with its file, the title-block part and the BOM parts, the link
    ''' between that part and the document, and the BOM parts as its sub-parts, in one transaction.
    ''' </summary>
    Private Sub PutInPDM()
        ' Three-dimensional check-ins go to one routine each, chosen by whether the part is an
        ' attachment and whether parts are configured, and skip everything below.
        If Not SoftUseStyle.IsTwoDimension Then
            If isPartAttachment Then
                SWcheckInForAttachment()
            ElseIf g_FunctionConfig.HasPart Then
                SWcheckIn()
            Else
                SWcheckInForDoc()
            End If
            Exit Sub
        End If
        ' Row 0 of lvDoc is the document being submitted, so it must have text.
        If lvDoc.Items.Count = 0 OrElse Trim(lvDoc.Items(0).Text) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_PEditTidThenSubm"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim nStyle As Integer = SaveStyle()
        Dim docItem As ListViewItem = lvDoc.Items(0)
        Dim docVer As Integer, docExist As Boolean
        Dim partItem As ListViewItem, partVer As Integer, partExist As Boolean
        Dim colValues As Collection, prop As ClassProperty
        Dim i As Integer, typeCol As Integer = LvPart.Columns("type").Index
        docTypeName = Trim(docTypeSelName)
        docTypeId = g_DocType.GetTypeId(docTypeName)
        ' The row's Name serves as the document id; a new code is assigned when it is empty.
        If docItem.Name = "" Then docItem.Name = BRL.Counter.OrdinalCode.GetCode("2")

        ' Any runtime error from here on also goes to the rollback.
        On Error GoTo Err_Handle
        Me.Cursor = Cursors.WaitCursor
        AccessDatabase.StartGlobalTransaction()
        docVer = DocCommFunc.GetDocNewVer(docItem.Name, docExist)
        ' A new document is created and, if a folder is chosen, filed under the folder id kept in
        ' FolderTree1.Tag. An existing document that is not red is modified, and strDocfilename is
        ' uploaded as its new version.
        If (nStyle And createdoc) <> 0 Then
            If Not docExist Then
                If Not CreateNewDoc(1) Then GoTo Err_Handle
                If FolderTree1.Text <> "" Then m_pdmFolder.InsertObj(docItem.Name, 1, docTypeId, docTypeName, CInt(FolderTree1.Tag), "", 0)
            ElseIf docItem.ForeColor <> Color.Red Then
                If Not ModifyDoc(docItem.Name, docVer, 1) Then GoTo Err_Handle
                If Not DocCommFunc.UpLoadFile(strDocfilename, docItem.Name, docVer, docTypeId) Then GoTo Err_Handle
            End If
        End If

        For i = 0 To LvPart.Items.Count - 1
            partItem = LvPart.Items(i)
            ' Rows without a Name (the part id) are skipped everywhere below.
            If partItem.Name = "" Then Continue For
            PartCommFunc.GetPartVer(partItem.Name, partExist, "")
            If (nStyle And createpart) <> 0 And Not partExist Then
                colValues = New Collection
                ' Values are gathered in the order of the type's attribute list, with "" for
                ' attributes that have no column. Value n therefore matches attribute n, which
                ' CreateNewPart relies on.
                For Each prop In allClassAttrs(partItem.SubItems(typeCol).Text)
                    If LvPart.Columns.ContainsKey(prop.Name) Then
                        colValues.Add(partItem.SubItems(LvPart.Columns(prop.Name).Index).Text)
                    Else
                        colValues.Add("")
                    End If
                Next
                If Not CreateNewPart(partItem.Name, partItem.Text, partItem.SubItems(LvPart.Columns("name").Index).Text, partItem.SubItems(typeCol).Text, allClassAttrs(partItem.SubItems(typeCol).Text), colValues) Then GoTo Err_Handle
                If FolderTree1.Text <> "" Then m_pdmFolder.InsertObj(partItem.Name, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), CInt(FolderTree1.Tag), "", 0)
            End If
        Next

        ' Row 0 is the title-block part; it needs an id to become the BOM parent or the linked
        ' part.
        If LvPart.Items.Count > 0 AndAlso LvPart.Items(0).Name <> "" Then
            partItem = LvPart.Items(0)
            ' Existence is checked again here, because the loop above may have just created this
            ' part.
            partVer = PartCommFunc.GetPartVer(partItem.Name, partExist, "")
            ' The link is made only when both sides now exist. Its return value is not checked, so
            ' a failed link does not roll back.
            If (nStyle And createpartdoc) <> 0 And partExist And DocCommFunc.DocIsExisted(docItem.Name) Then
                CreatePartToDoc(partItem.Name, partVer, docItem.Name, docVer, docTypeName, Define.g_PdmSystem.CurUser, docItem.Text)
            End If
            If (nStyle And createsubpart) <> 0 And partExist Then
                Dim objPart As New PDMPart
                objPart.PartID = partItem.Name
                objPart.Ver = partVer
                objPart.PartProperty = Define.g_GetPartProp
                ' Starts at 1 so the parent row is not added as its own child. Each row's index
                ' becomes its serial number, and its quantity is the "number" cell parsed with
                ' Val.
                For i = 1 To LvPart.Items.Count - 1
                    With LvPart.Items(i)
                        If .Name <> "" Then
                            If Not CreateSubParts(.Name, .Text, .SubItems(LvPart.Columns("name").Index).Text, .SubItems(typeCol).Text, IIf(LvPart.Columns.ContainsKey("number"), Val(.SubItems(LvPart.Columns("number").Index).Text), 1), "", allClassAttrs(.SubItems(typeCol).Text), New Collection, objPart, Nothing, Nothing, i) Then GoTo Err_Handle
                        End If
                    End With
                Next
            End If
        End If
        AccessDatabase.CommitGlobalTransaction()
        Me.Cursor = Cursors.Default
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFnsh"), MsgBoxStyle.Information)
        CheckInSuccess = True
        Me.Close()
        Exit Sub
' Err.Description is empty when the jump came from a False return rather than an exception.
Err_Handle:
        AccessDatabase.RollbackGlobalTransaction()
        Me.Cursor = Cursors.Default
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFailRsn") & Err.Description, MsgBoxStyle.Information)
        CheckInSuccess = False
    End Sub

    ''' <summary>
    ''' Removes sub-part links of SuperID that no longer appear in the current list. It uses
    ''' partArray when bSW is set and LvPart otherwise.
    ''' </summary>
    Private Sub DeleteSubPart(ByVal SuperID As String, ByVal superVer As Integer, ByVal Viewtype As Integer, Optional ByVal bSW As Boolean = False)
        Dim arr As Collection = PartCommFunc.GetPartSub(SuperID, superVer, Viewtype)
        Dim strDelete As String
        Dim i, j As Integer
        If arr.Count > 0 Then
            If bSW Then
                For i = 1 To arr.Count
                    ' Index 0 is not searched; a sub-part is kept only when a row pairs it with
                    ' this same parent.
                    For j = 1 To partArrayNum - 1
                        If (partArray(j, 0) = arr(i).ToString) And (partArray(j, 1) = SuperID) Then
                            GoTo L1
                        End If
                    Next
                    ' Ids are quoted and single quotes are doubled: subs A, B and O'K, with only A
                    ' still listed, give "'B','O''K'," before the trailing comma is cut.
                    strDelete &= "'" & Replace(arr(i).ToString, "'", "''") & "',"
L1:
                Next
            Else
                For i = 1 To arr.Count
                    ' Matches on the row Text, starting from row 1; row 0 is the parent row.
                    For j = 1 To LvPart.Items.Count - 1
                        If Trim(LvPart.Items(j).Text) = arr(i).ToString Then
                            GoTo L2
                        End If
                    Next
                    strDelete &= "'" & Replace(arr(i).ToString, "'", "''") & "',"
L2:
                Next
            End If
        End If
        If strDelete <> "" Then
            strDelete = Strings.Left(strDelete, Len(strDelete) - 1)
            PartCommFunc.DeletePartSub(SuperID, superVer, strDelete, Viewtype)
            ' When views are enabled, the same removal is repeated for each view type returned for
            ' Viewtype.
            If Define.g_FunctionConfig.HasView Then
                Dim arrViewType As Collection = Define.g_View.GetAutoViewtypeCol1(Viewtype)
                For i = 1 To arrViewType.Count
                    PartCommFunc.DeletePartSub(SuperID, superVer, strDelete, arrViewType(i))
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the sub-part if it is missing, otherwise updates it, and then adds it to objPart's
    ''' BOM.
    ''' </summary>
    Private Function ModifySubParts(ByVal id As String, ByVal objectId As String, ByVal name As String, ByVal sType As String, ByVal num As Double, ByVal strRemark As String, _
                                    ByVal colAttr As Collection, ByVal colValues As Collection, ByVal objPart As PDMPart, _
                                     ByVal colBomAttr As Collection, ByVal colBomAttrValue As Collection, Optional ByVal SerialNo As Integer = 0) As Boolean
        ' Any error jumps to L0, which returns the False set on the next line.
        On Error GoTo L0
        ModifySubParts = False

        Dim partNo As String = id, partName As String = name, idExist As Boolean
        Dim type As String = sType, quantity As Double = num, remarks As String = strRemark
        Dim ver As Integer
        ver = PartCommFunc.GetPartVer(partNo, idExist, "")

        If idExist = False Then
            If PartCommFunc.CreateSinglePart(partNo, objectId, partName, type, colAttr, colValues) = 0 Then
                If FolderTree1.Text <> "" Then
                    m_pdmFolder.InsertObj(partNo, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), FolderTree1.Tag, "", 0)
                End If
            Else
                Return False
            End If
        Else
            Dim strStatus As String
            ' An existing part is updated only when CheckObjEdit allows editing. If it does not,
            ' the update is skipped silently and the BOM entry is still added.
            If BrlCommFunc.CheckObjEdit(partNo, ver, "part", strStatus, True) Then
                PartCommFunc.UpdatePart(partNo, ver, colAttr, colValues, type, partName, objectId)
            End If
        End If
        objPart.AddSubWithViewType(partNo, 0, quantity, colBomAttr, colBomAttrValue, SerialNo, True)
        Return True
L0:
        Return ModifySubParts
    End Function
    ''' <summary>
    ''' Ensures the part exists, then adds it under objPart. Exceptions become False, which PutInPDM
    ''' treats as a reason to roll back.
    ''' </summary>
    Private Function CreateSubParts(ByVal id As String, ByVal objectId As String, ByVal name As String, ByVal sType As String, ByVal dblNum As Double, ByVal strRemark As String, _
                      ByVal colAttr As Collection, ByVal colValues As Collection, ByVal objPart As PDMPart, _
                       ByVal colBomAttr As Collection, ByVal colBomAttrValue As Collection, Optional ByVal SerialNo As Integer = 0) As Boolean
        Dim partVer As Integer
        Dim strUser As String
        Dim editStatus As Integer
        Try
            ' Existence is checked at version 0; a new part is filed in the selected folder only
            ' when one is chosen.
            If Not PartCommFunc.CheckPartForExist(id, 0, strUser, "") Then
                If PartCommFunc.CreateSinglePart(id, objectId, name, sType, colAttr, colValues) = 0 Then
                    If FolderTree1.Text <> "" Then
                        m_pdmFolder.InsertObj(id, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), FolderTree1.Tag, "", 0)
                    End If
                Else
                    Return False
                End If
            End If

            ' partVer is never assigned, so the check runs with 0. When CheckObjEdit refuses, the
            ' entry is not added and True is still returned.
            If BrlCommFunc.CheckObjEdit(objPart.PartID, partVer, "", editStatus, True) Then
                objPart.AddSubWithViewType(id, 0, dblNum, colBomAttr, colBomAttrValue, SerialNo, True)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Links an existing part version to an existing document. Each missing side shows its id in a
    ''' message and returns False.
    ''' </summary>
    Public Function CreatePartToDoc(ByVal PartID As String, ByVal PartVersion As Integer, ByVal docID As String, ByVal DocVersion As Integer, ByVal typeName As String, ByVal DocCreater As String _
    , ByVal docName As String) As Boolean
        Try
            '首先判断零件是否存在
            If Not PartCommFunc.CheckPartForExist(PartID, PartVersion, DocCreater, "") Then
                MsgBox(ResourceComm.GetResourceInfo("M_IdIs") & " [" & PartID & "]、" & ResourceComm.GetResourceInfo("M_reversionis") & " [" & PartVersion & "] " & ResourceComm.GetResourceInfoReplace("M_LNNRT"), MsgBoxStyle.Information)
                Return False
            End If
            If Not DocCommFunc.DocIsExisted(docID) Then
                MsgBox(ResourceComm.GetResourceInfo("M_IdIs") & " [" & docID & "]、" & ResourceComm.GetResourceInfo("M_reversionis") & " [" & DocVersion & "] " & ResourceComm.GetResourceInfoReplace("M_TNNRL"), MsgBoxStyle.Information)
                Return False
            End If

            Dim docTypeName As String = typeName
            ' The trailing 1 is passed unchanged; any exception from the link call is turned into
            ' False.
            DocCommFunc.PartRelatedDoc(PartID, PartVersion, docID, DocVersion, docTypeName, DocCreater, docName, 1)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Validates numeric attributes, creates the part, and logs the creation only when
    ''' CreateSinglePart returns 0.
    ''' </summary>
    Private Function CreateNewPart(ByVal id As String, ByVal objectId As String, ByVal name As String, ByVal sType As String, ByVal colAttr As Collection, ByVal colValues As Collection) As Boolean
        On Error GoTo L0
        Dim num As Integer, Result As Integer
        Dim type As String = sType
        '创建前检查输入属性的合法性。
        For num = 1 To colAttr.Count
            ' For "float" or "int" attributes the value must be numeric or empty: "12.5" and ""
            ' pass, "abc" fails with the attribute's alias in the message.
            If (LCase(Trim(CType(colAttr(num), ClassProperty).DataType)) = "float" Or _
                LCase(Trim(CType(colAttr(num), ClassProperty).DataType)) = "int") _
               AndAlso (Not IsNumeric(colValues(num)) And (colValues(num).ToString <> "")) Then
                MsgBox(ResourceComm.GetResourceInfo("M_Extendattri") & " [" & (CType(colAttr(num), ClassProperty)).PdmAlias & "] " & ResourceComm.GetResourceInfo("M_DNMatchNdDig"), MsgBoxStyle.Information)
                Return False
            End If
        Next

        ' A non-zero result falls through to L0 and returns False without a message.
        Result = PartCommFunc.CreateSinglePart(id, objectId, name, type, colAttr, colValues)
        If Result = 0 Then
            BrlCommFunc.SaveToLog(objectId, name, ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("C_FdLL"), True, "")
            colValues = Nothing
            Return True
        End If
L0:
        Return False
    End Function

    ''' <summary>
    ''' Writes the combo text into the "filetype" cell of row lastRow and hides the editor.
    ''' </summary>
    Private Sub CboFileType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        lvDoc.Items(lastRow).SubItems(lvDoc.Columns("filetype").Index) _
             .Text = CboFileType.Text
        CboFileType.Visible = False
    End Sub


End Class

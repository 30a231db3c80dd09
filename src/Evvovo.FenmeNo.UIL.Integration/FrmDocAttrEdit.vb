' Lets the user pick a document type and fill in its attribute values in a grid, then saves them
' as a new document or as an update to an existing one, and uploads the file. In add mode, Load
' restores the last-used type from an ini file next to the program. Setting the combo text fires
' the TextChanged handler, which rebuilds the grid from the type's property list and fills in
' defaults, captured values or a counter code. In modify mode, Load fills the grid from the stored
' record and locks the type. Clicking the grid floats a combo box or text box over the value cell,
' and the Leave handlers write the edit back into the row kept in oldRow. OK reads the grid row by
' row in the order proDoc enumerates its properties and commits everything in one global
' transaction.
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule

Public Class FrmDocAttrEdit
    ''' <summary>
    ''' Picks between the add path, where the user chooses the type and the grid is built from
    ''' defaults, and the modify path, where the type is locked and the grid comes from the stored
    ''' record. The TextChanged and click handlers also branch on it.
    ''' </summary>
    Public Oper As PDMGlobal.OpType '=================================0为增加，1为修改
    ''' <summary>
    ''' Path of the file being registered. Its extension gives the file type, its name seeds the
    ''' filename and name rows and the fallback drawing number, and OK uploads it.
    ''' </summary>
    Public fileName As String
    ''' <summary>
    ''' Supplied by the caller in modify mode. In add mode it is overwritten from the chosen type
    ''' name whenever the combo text changes, and it is saved to the ini file on close.
    ''' </summary>
    Public docTypeId As String
    ''' <summary>
    ''' Together with docVer, identifies the record Load reads in modify mode. OK instead looks up
    ''' the record by the number in row 1.
    ''' </summary>
    Public docOid As String
    Public docVer As Integer
    ''' <summary>
    ''' Target folder, passed to the type combo and used by OK to file a new document.
    ''' </summary>
    Public folderId As Integer


    ''' <summary>
    ''' Set only once a type is chosen or loaded. While it is blank, FormClosing writes nothing to
    ''' the ini file.
    ''' </summary>
    Private docTypeName As String
    ''' <summary>
    ''' Property template for the chosen type. Its enumeration order, minus the five system fields,
    ''' fixes which grid row holds which property, and the click and OK handlers rely on that same
    ''' order.
    ''' </summary>
    Private proDoc As PdmDocFactories
    ''' <summary>
    ''' Grid row the floating editor belongs to; the Leave handlers write back into it.
    ''' </summary>
    Private oldRow As Integer
    ''' <summary>
    ''' File type id derived from the extension of fileName, used as the default of the filetype
    ''' row.
    ''' </summary>
    Private fileTypeId As String

    ''' <summary>
    ''' Remembers the chosen type name and id in the ini file, so the next add starts with the same
    ''' type.
    ''' </summary>
    Private Sub FrmDocAttrEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If docTypeName <> "" Then
            PDMDeclare.WritePrivateProfileString(Me.Name & "__doc", "name", docTypeName, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            PDMDeclare.WritePrivateProfileString(Me.Name & "__doc", "id", docTypeId, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        End If
    End Sub
    Private Sub FrmDocAttrEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fileExt As String
        Dim tbuf As String
        Dim lngLen As Integer
        Dim proDoc2 As PdmDocFactories
        Dim proDocTemp As PdmDocFactory

        Call InitText()

        If Oper = PDMGlobal.OpType.Add Then
            ' Takes the text after the last dot. For C:\a\part.dwg the length is 13 and the last
            ' dot is at 10, so the right 3 characters give dwg. A name without a dot yields the
            ' whole name.
            fileExt = Microsoft.VisualBasic.Right(fileName, Len(fileName) - InStrRev(fileName, "."))

            ' Must run before the combo text is set below, because that assignment can fire the
            ' TextChanged handler, which writes fileTypeId into the filetype row.
            fileTypeId = Define.g_FileType.GetFileType(fileExt, "ext").fileId
            ' The API fills this space-padded buffer with a null-terminated string, so only the
            ' text before the first null is kept.
            tbuf = Space(128)
            Call PDMDeclare.GetPrivateProfileString(Me.Name & "__doc", "name", "", tbuf, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            ' A non-blank value fires the TextChanged handler, which builds the grid for this
            ' type.
            CboDocType.Text = Strings.Left(tbuf, InStr(tbuf, Chr(0)) - 1)
            tbuf = Space(128)
            Call PDMDeclare.GetPrivateProfileString(Me.Name & "__doc", "id", "", tbuf, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            CboDocType.Tag = Strings.Left(tbuf, InStr(tbuf, Chr(0)) - 1)
            CboDocType.FolderId = folderId
            CboDocType.InitControl()
        ElseIf Oper = PDMGlobal.OpType.Modify Then
            proDoc2 = New PdmDocFactories
            docTypeName = Define.g_DocType.GetTypeName(docTypeId)
            CboDocType.Text = docTypeName
            CboDocType.Tag = docTypeId
            ' The type cannot change for an existing record. The TextChanged handler also returns
            ' at once in this mode, so the grid is filled here instead.
            CboDocType.Enabled = False
            Call proDoc2.ClassprosInitialize(docTypeId)
            ' Loads the record by oid and version, doubling single quotes so they stay inside the
            ' SQL literal.
            proDoc2.GetObjWhere("oid='" & Replace(docOid, "'", "''") & "' and version='" & docVer & "'", False)

            For Each proDocTemp In proDoc2
                ' The five system fields are set by OK rather than edited, so they get no row.
                ' Every other property takes the next row after the header.
                If Not proDocTemp.Name = "createtime" And Not proDocTemp.Name = "creater" And Not proDocTemp.Name = "version" And Not proDocTemp.Name = "status" And Not proDocTemp.Name = "securitylevel" Then
                    lngLen = lngLen + 1
                    ' Row 0 is the header, so n value rows need n + 1 grid rows. The first
                    ' property lands in row 1, which the rest of the form treats as the drawing
                    ' number.
                    Me.msfgAttr.Rows = lngLen + 1
                    Me.msfgAttr.TextMatrix(lngLen, 0) = proDocTemp.PdmAlias
                    Me.msfgAttr.RowHeight(lngLen) = 345
                    ' Database nulls show as empty cells.
                    Me.msfgAttr.TextMatrix(lngLen, 1) = IIf(IsDBNull(proDoc2(proDocTemp.Name).Value), "", proDoc2(proDocTemp.Name).Value).ToString
                End If
            Next
            ' A fresh template, not the loaded record, is kept in proDoc. The click and OK
            ' handlers enumerate properties in the same order used to fill the rows.
            proDoc = New PdmDocFactories
            proDoc.ClsId = docTypeId
            Call proDoc.ClassprosInitialize("")
        End If

    End Sub

    Private Sub InitText()
        GroupBox1.Text = ResourceComm.GetResourceInfo("T_tuProEdit")

        Label1.Text = ResourceComm.GetResourceInfo("M_PSlctTType")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        cmdOk.Text = ResourceComm.GetResourceInfo("C_Fix")


        Me.Text = ResourceComm.GetResourceInfo("T_tuProEdit")

        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
    End Sub
    Private Sub InitCboDocType()
        Dim fileExt As String
        If Oper = PDMGlobal.OpType.Add Then
            ' Derives fileTypeId from the extension the same way Load does.
            fileExt = Microsoft.VisualBasic.Right(fileName, Len(fileName) - InStrRev(fileName, "."))
            fileTypeId = Define.g_FileType.GetFileType(fileExt, "ext").fileId
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid whenever the type combo text changes in add mode. It sets docTypeName and
    ''' docTypeId from the combo, so FormClosing and OK see the current choice.
    ''' </summary>
    Private Sub CboDocType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDocType.TextChanged
        Dim proDocTemp As PdmDocFactory
        Dim lngLen As Integer

        If Trim(CboDocType.Text) = "" Then Exit Sub

        If Oper = PDMGlobal.OpType.Modify Then
            Exit Sub
        End If
        Dim bHasCatch As Boolean
        Dim PdmDictArr() As PDMGlobal.pdmDict
        Dim msg As String
        Dim catchText As String, catchInfo As String
        Dim varBuf() As String, lngCount As Integer

        bHasCatch = False


        '应用软件使用格式
        docTypeName = CboDocType.Text
        docTypeId = Define.g_DocType.GetTypeId(docTypeName)
        '获得抓取记录
        If IntegrationCommFunc.SoftUseStyle.IsCatch Then
            ' Capture runs only when the integration is set up for it and the type's dictionary
            ' loads. Any message from CatchProcess is shown, and the grid falls back to defaults.
            If BrlCommFunc.NewInitPDMDict(docTypeId, PdmDictArr, False, "", True, False) Then

                msg = UilCommFunc.CatchProcess(fileName, catchText, catchInfo, "")
                If msg = "" Then
                    ' Splits the captured text into varBuf with lngCount entries, which are read
                    ' below as name/value pairs.
                    Call UilCommFunc.TitleGet(catchText, varBuf, lngCount)
                    bHasCatch = True
                Else
                    MsgBox(msg, MsgBoxStyle.Information)
                End If
            End If
        End If

        '抓取信息赋值
        proDoc = New PdmDocFactories
        proDoc.ClsId = docTypeId
        proDoc.ClassprosInitialize("")
        For Each proDocTemp In proDoc
            If Not proDocTemp.Name = "createtime" And Not proDocTemp.Name = "creater" And Not proDocTemp.Name = "version" And Not proDocTemp.Name = "status" And Not proDocTemp.Name = "securitylevel" Then
                lngLen = lngLen + 1
                ' Each assignment resizes the grid to the rows filled so far, so rows left from a
                ' previous type are dropped.
                Me.msfgAttr.Rows = lngLen + 1
                Me.msfgAttr.TextMatrix(lngLen, 0) = proDocTemp.PdmAlias
                Me.msfgAttr.RowHeight(lngLen) = 345
                Me.msfgAttr.TextMatrix(lngLen, 1) = ""
                ' Defaults are the file type from the extension, the file name with its extension,
                ' and the name without it. A captured value below overrides them.
                If proDocTemp.Name = "filetype" Then
                    Me.msfgAttr.TextMatrix(lngLen, 1) = fileTypeId
                End If
                If proDocTemp.Name = "filename" Then
                    Me.msfgAttr.TextMatrix(lngLen, 1) = System.IO.Path.GetFileName(fileName)
                End If
                If proDocTemp.Name = "name" Then
                    Me.msfgAttr.TextMatrix(lngLen, 1) = System.IO.Path.GetFileNameWithoutExtension(fileName)
                End If


                If bHasCatch Then
                    Dim i As Integer
                    ' Walks keys at even indexes and takes the entry after each as the value. With
                    ' lngCount 4 it checks varBuf(2), then varBuf(4), using varBuf(3) or
                    ' varBuf(5). The first key the dictionary maps to this property wins.
                    For i = 2 To lngCount Step 2
                        If BrlCommFunc.PdmDictCheck(varBuf(i), proDocTemp.Name, docTypeId, PDMGlobal.DictType.NonCls, PdmDictArr) Then
                            '采集值存在
                            Me.msfgAttr.TextMatrix(lngLen, 1) = Trim(varBuf(i + 1))
                            Exit For
                        End If
                    Next

                End If
            End If

        Next

        ' Row 1 gets a number only when nothing was captured: a counter code if the type has a
        ' counter, otherwise the file name without its extension.
        If Not bHasCatch Then
            '图号编码
            If Define.g_DocType.GetCounterID(docTypeId) <> "" Then
                Me.msfgAttr.TextMatrix(1, 1) = CounterCommFunc.NewGetDocCode(docTypeId, True)
            Else
                Me.msfgAttr.TextMatrix(1, 1) = System.IO.Path.GetFileNameWithoutExtension(fileName)

            End If

        End If


        If Oper = PDMGlobal.OpType.Add Then

            ' The button lets the user draw a fresh counter code into row 1.
            Me.cmdEcms.Visible = True
        End If
    End Sub

    Private Sub CboFileType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFileType.Leave
        ' Writes the choice back into the row the combo was opened for, then hides it until the
        ' next click.
        Me.msfgAttr.TextMatrix(oldRow, 1) = CboFileType.Text
        CboFileType.Visible = False
        CboFileType.Enabled = False
    End Sub

    Private Sub tbInput_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbInput.Leave
        ' Same write-back as the combo, for free-text cells.
        Me.msfgAttr.TextMatrix(oldRow, 1) = tbInput.Text
        tbInput.Visible = False
        tbInput.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens an editor over the value cell of the clicked row; the editor type depends on the
    ''' property.
    ''' </summary>
    Private Sub msfgAttr_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msfgAttr.ClickEvent
        If msfgAttr.Row = 1 And Oper = PDMGlobal.OpType.Modify Then '图号不可以修改
            Exit Sub
        End If
        If CboDocType.Text = "" Then
            Exit Sub
        End If
        Dim lngLen As Integer
        Dim proDocTemp As PdmDocFactory
        Dim StrBuf() As String

        ' Row 0 is the header and has no value to edit.
        If Me.msfgAttr.Row = Me.msfgAttr.Rows Or Me.msfgAttr.Row = 0 Then Exit Sub
        ' Finds the property by its alias in column 0; the first property with that alias is used.
        For Each proDocTemp In proDoc
            If msfgAttr.TextMatrix(msfgAttr.Row, 0) = proDocTemp.PdmAlias Then Exit For
        Next
        ' The file name row stays read-only.
        If proDocTemp.Name = "filename" Then Exit Sub

        ' A property with a fixed value list gets a drop-down holding those values.
        If proDocTemp.IsCombox(StrBuf) Then

            ' ColPos and RowPos are in twips. They are converted to pixels and nudged a few pixels
            ' so the editor sits inside the cell.
            Me.CboFileType.Left = Me.msfgAttr.Left + CInt(VB6.TwipsToPixelsX(msfgAttr.ColPos(1))) + 4
            Me.CboFileType.Top = Me.msfgAttr.Top + CInt(VB6.TwipsToPixelsY(msfgAttr.RowPos(Me.msfgAttr.Row))) + 3
            Me.CboFileType.Enabled = True
            Me.CboFileType.Visible = True
            Me.CboFileType.Items.Clear()
            For lngLen = 0 To UBound(StrBuf)
                CboFileType.Items.Add(Trim(StrBuf(lngLen)))
            Next

            ' From here to the end of the method, errors are skipped and execution carries on with
            ' the next statement.
            On Error Resume Next
            Me.CboFileType.Text = msfgAttr.Text
            Me.CboFileType.Focus()

        Else
            ' The file type row, found by its localized alias, offers a blank entry plus every
            ' known file type id.
            If msfgAttr.TextMatrix(msfgAttr.Row, 0) = ResourceComm.GetResourceInfo("M_filetype") Then
                Me.CboFileType.Left = Me.msfgAttr.Left + CInt(VB6.TwipsToPixelsX(msfgAttr.ColPos(1))) + 4
                Me.CboFileType.Top = Me.msfgAttr.Top + CInt(VB6.TwipsToPixelsY(msfgAttr.RowPos(Me.msfgAttr.Row))) + 3
                Me.CboFileType.Enabled = True
                Me.CboFileType.Visible = True
                On Error Resume Next
                Me.CboFileType.Items.Clear()
                CboFileType.Items.Add("")
                For lngLen = 0 To UBound(Define.g_FileType.ColFileType)
                    CboFileType.Items.Add(Define.g_FileType.ColFileType(lngLen).fileId)

                Next
                Me.CboFileType.Text = msfgAttr.Text
                Me.CboFileType.Focus()
            Else

                ' Any other property is edited as free text.
                Me.tbInput.Left = Me.msfgAttr.Left + CInt(VB6.TwipsToPixelsX(msfgAttr.ColPos(1))) + 4
                Me.tbInput.Top = Me.msfgAttr.Top + CInt(VB6.TwipsToPixelsY(msfgAttr.RowPos(Me.msfgAttr.Row))) + 3
                Me.tbInput.Enabled = True
                Me.tbInput.Visible = True
                Me.tbInput.Text = Me.msfgAttr.Text
                Me.tbInput.Focus()
            End If
        End If
        ' Set after the editor opens, so that editor's Leave handler writes into this row.
        Me.oldRow = Me.msfgAttr.Row


    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdEcms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEcms.Click
        Dim tbuf As String
        ' Replaces row 1 with a new counter code; an empty result keeps the current value.
        tbuf = CounterCommFunc.NewGetDocCode(docTypeId, True)
        If tbuf <> "" Then
            Me.msfgAttr.TextMatrix(1, 1) = tbuf
        End If
    End Sub

    ''' <summary>
    ''' Saves the grid as a new document, or as an update to the existing document whose number is
    ''' in row 1, inside one global transaction.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim tbuf As String

        Dim docOidTemp As String
        Dim isOld As Boolean
        Dim newVer As Integer
        Dim myWorkSpace As New PdmWorkSpace
        Dim proDoc2 As PdmDocFactories
        Dim lngLen As Integer
        Dim proDocTemp As PdmDocFactory

        If CboDocType.Text = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_TTypeNull"), vbOKOnly)
            Exit Sub
        End If
        '图号编码
        tbuf = Trim(msfgAttr.TextMatrix(1, 1))
        If tbuf = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_TIdNull"), vbOKOnly)
            Exit Sub
        End If
        ' Sets isOld when a document with this number exists, and returns the version used to find
        ' it below.
        newVer = DocCommFunc.GetDocNewVer(tbuf, isOld)
        Try
            ' Every failure path after this point rolls back before leaving, and the Catch does
            ' the same for exceptions.
            AccessDatabase.StartGlobalTransaction()
            If Not isOld Then


                '路径:确定新的文档编码 
                docOidTemp = tbuf

                '文件密级
                Dim docSecret As New ClassSecurityLevel
                ' Takes the first security level row for this class; its value goes into the new
                ' record.
                Call docSecret.DbSelect("where class='" & Replace(docTypeId, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Top1)

                Dim lngSecretLevel As Integer
                lngSecretLevel = docSecret.SecurityLevel

                proDoc2 = New PdmDocFactories
                proDoc2.ClsId = docTypeId
                proDoc2.ClassName = docTypeName
                Call proDoc2.ClassprosInitialize("")
                proDoc2.NewObj()
                ' System fields are filled here, since the grid never holds them.
                proDoc2("CreateTime").Value = DelCommFunc.DatNow
                proDoc2("creater").Value = Define.g_PdmSystem.CurUser
                proDoc2("status").Value = 1
                proDoc2("securitylevel").Value = lngSecretLevel
                proDoc2("version").Value = 1
                ' lngLen rises in the order the rows were filled, so grid row n maps to the nth
                ' non-system property of proDoc.
                For Each proDocTemp In proDoc
                    If Not proDocTemp.Name = "createtime" And Not proDocTemp.Name = "creater" And Not proDocTemp.Name = "version" And Not proDocTemp.Name = "status" And Not proDocTemp.Name = "securitylevel" Then
                        lngLen = lngLen + 1
                        ' An empty cell for a time-generating property gets the current time
                        ' instead of an empty string.
                        If proDocTemp.IsGenerateTime And msfgAttr.TextMatrix(lngLen, 1) = "" Then
                            proDoc2(proDocTemp.Name).Value = DelCommFunc.DatNow
                        Else
                            proDoc2(proDocTemp.Name).Value = msfgAttr.TextMatrix(lngLen, 1)
                        End If

                    End If
                Next

                ' On success the document is added to the workspace as version 1 and the file is
                ' uploaded. Otherwise the transaction is undone and the save stops.
                If DocCommFunc.AddNewDoc(proDoc2, True) Then
                    myWorkSpace.AddNew(docOidTemp, "1", docTypeName, proDoc2("name").Value.ToString, Define.g_PdmSystem.CurUser, "", False)

                    DocCommFunc.UpLoadFile(fileName, docOidTemp, "1", docTypeId)
                Else
                    AccessDatabase.RollbackGlobalTransaction()
                    MsgBox(ResourceComm.GetResourceInfo("M_SubmErrorRsn"), vbOKOnly + vbInformation)
                    Exit Sub
                End If

                Dim tempPdmFolder As New PDMFolder
                tempPdmFolder.FolderType = 2
                ' Files the new document, version 1, under folderId.
                tempPdmFolder.InsertObj(docOidTemp, 1, docTypeId, docTypeName, folderId, "", 0)
            Else
                proDoc2 = New PdmDocFactories
                proDoc2.ClsId = docTypeId
                proDoc2.ClassName = docTypeName
                Call proDoc2.ClassprosInitialize("")
                ' Loads the existing record by number and by the version from GetDocNewVer. A
                ' missing oid means no such record, so the save is abandoned.
                proDoc2.GetObjWhere("oid='" & Replace(tbuf, "'", "''") & "' and version=" & newVer & "", False)

                If proDoc2("oid").Value Is Nothing Then
                    AccessDatabase.RollbackGlobalTransaction()
                    MsgBox(ResourceComm.GetResourceInfo("M_TSlctError"), vbOKOnly)
                    Exit Sub
                End If

                ' Each non-system property is overwritten with its grid cell, here without the
                ' generate-time default used for new documents.
                For Each proDocTemp In proDoc
                    If Not proDocTemp.Name = "createtime" And Not proDocTemp.Name = "creater" And Not proDocTemp.Name = "version" And Not proDocTemp.Name = "status" And Not proDocTemp.Name = "securitylevel" Then
                        lngLen = lngLen + 1
                        proDoc2(proDocTemp.Name).Value = msfgAttr.TextMatrix(lngLen, 1)
                    End If
                Next
                ' On success, renames the workspace entry and uploads the file under that version.
                If DocCommFunc.UpdateDoc(proDoc2, True) Then
                    myWorkSpace.UpdateName(tbuf, newVer, docTypeName, proDoc2("name").Value.ToString)

                    DocCommFunc.UpLoadFile(fileName, tbuf, newVer, docTypeId)

                Else
                    AccessDatabase.RollbackGlobalTransaction()
                    MsgBox(ResourceComm.GetResourceInfo("M_SubmErrorRsn"), vbOKOnly + vbInformation)
                    Exit Sub
                End If
            End If

            ' The commit happens only after every database step succeeds; the form then closes.
            AccessDatabase.CommitGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_SubmitFnsh"), vbOKOnly + vbInformation)
            Me.Close()

        Catch ex As Exception
            ' Any exception undoes the transaction and shows its message after the generic one.
            AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ResourceComm.GetResourceInfo("M_SubmErrorRsn") & ex.Message, vbOKOnly + vbInformation)
        End Try

    End Sub
End Class

' Shows a dialog where the user picks a document type, then downloads that type's structure file
' to a local folder. On load, createSoft is set and the combo is filled with "name(id)" entries
' for that software. Confirming splits the chosen entry back into name and id and stores them in
' DocTypeName and DocTypeId. It then fetches "<id>_structure", or "default_docclass_structure" if
' that file is not found. IsLoad ends True only when the download succeeds.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.GlobalDefine


Public Class FrmDownLoadParas

    Private Sub frmDownLoadParas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        IsLoad = False
        ' createSoft must be set before InitCboDocType, because the list is filtered by it.
        createSoft = IntegrationCommFunc.SoftUseStyle.Soft
        Call InitCboDocType()
    End Sub

    Private Sub InitText()
        Me.Label1.Text = ResourceComm.GetResourceInfoReplace("C_SlctTType")
        Me.bnload.Text = ResourceComm.GetResourceInfo("C_Fix")
        Me.bnQuit.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfoReplace("C_SlctTType")
    End Sub

    Public IsLoad As Boolean
    Public DocTypeName As String
    Public DocTypeId As String

    Private docFileType As String
    Private createSoft As String
    Private docoid As String
    Private Sub bnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnload.Click

        Dim fileName, localFileName, tempdocoid, filetype As String
        Dim dot_struct_pos As Integer
        docoid = ""
        docFileType = Me.cmbDocType.Text
        ' An empty text means the blank first entry is chosen; the form stays open so the user can
        ' pick again.
        If docFileType = "" Then

            MsgBox(ResourceComm.GetResourceInfo("M_PSlctLdTType"))

            IsLoad = False
            Exit Sub
        End If
        Dim docTypeSelName As String
        Dim docTypeSelId As String

        ' If the text has no "(", both outputs stay Nothing and the file name becomes just
        ' "_structure".
        GetDocTypeId(docFileType, docTypeSelName, docTypeSelId)
        DocTypeName = docTypeSelName
        DocTypeId = docTypeSelId

        tempdocoid = docTypeSelId

        Dim tempFile As String
        Dim localPath As String
        tempFile = tempdocoid & "_structure"
        fileName = DocCommFunc.GetDrwFile(tempFile, "1111", "")
        ' An empty result means no type-specific structure file was found, so the shared default
        ' is used.
        If fileName = "" Then
            tempFile = "default_docclass_structure"
            fileName = DocCommFunc.GetDrwFile(tempFile, "1111", "")
        End If
        filetype = Mid(fileName, InStrRev(fileName, ".") + 1)
        ' In two-dimension mode the file is saved as structure.mod in the application directory;
        ' otherwise it goes to the GetSWPath folder under a resource-based .txt name.
        If IntegrationCommFunc.SoftUseStyle.IsTwoDimension Then
            localPath = My.Application.Info().DirectoryPath
            localFileName = "structure.mod"
        Else
            localPath = IntegrationCommFunc.GetSWPath()
            localFileName = ResourceComm.GetResourceInfo("M_Three") & ".txt"
        End If
        ' tempFile holds whichever name was found, so the default file is fetched when the
        ' specific one is missing.
        If DocCommFunc.GetFileToLocal(tempFile, localFileName, "1111", False, "", localPath, "") = True Then
            IsLoad = True
            Dispose()
        Else
            IsLoad = False
            Dispose()
        End If

    End Sub

    Private Sub bnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnQuit.Click
        IsLoad = False
        Me.Close()
    End Sub

    Private Sub InitCboDocType()
        Dim TmpItem As Object, TypeName As String

        Dim docTypeIdStr, docTypeNameStr, strAll As String


        Dim docTypeAll As Collection
        Dim TmpIndex As Integer
        Dim i As Integer
        cmbDocType.Items.Clear()
        ' This blank entry is what the empty-text check in bnload_Click catches.
        cmbDocType.Items.Add("")
        docTypeAll = Define.g_DocType.GetDocTypeByCreateSoft(createSoft)
        i = 1
        For TmpIndex = 1 To docTypeAll.Count
            ' The Collection is 1-based, and each item is a String array with the id at index 0
            ' and the name at index 1.
            docTypeIdStr = CType(docTypeAll(TmpIndex), String())(0)
            docTypeNameStr = CType(docTypeAll(TmpIndex), String())(1)
            strAll = docTypeNameStr & "(" & docTypeIdStr & ")"
            cmbDocType.Items.Add(strAll)
        Next

    End Sub

    ''' <summary>
    ''' For "Drawing(A01)", the name is Left 7 = "Drawing", the rest is "A01)", and the id is "A01".
    ''' Any exception is swallowed, leaving the outputs as they were.
    ''' </summary>
    Private Sub GetDocTypeId(ByVal strText As String, ByRef docTypeSelName As String, ByRef docTypeSelId As String)
        Try
            Dim strStart As String
            Dim strEnd As String

            Dim tempStr As String

            strStart = "("
            strEnd = ")"
            If InStr(strText, strStart) > 0 Then
                docTypeSelName = Strings.Left(strText, InStr(strText, strStart) - 1)

                tempStr = Strings.Right(strText, Len(strText) - InStr(strText, strStart))
                If InStr(tempStr, strEnd) > 0 Then
                    docTypeSelId = Strings.Left(tempStr, InStr(tempStr, strEnd) - 1)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub


End Class

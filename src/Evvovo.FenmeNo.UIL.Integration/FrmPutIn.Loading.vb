' Prepares the put-in form. On load it collapses the part panels when parts are switched off,
' picks the file type for the current software, and restores the last storage folder from an INI
' file next to the executable. It then gathers the document data, and on closing it writes the
' folder back. In two-dimension mode the document's attributes, parts and one-level BOM fill the
' lists and a flat tree. Otherwise the part structure is parsed from delimited strings into a row
' table of name, parent and quantity, which is expanded recursively into TvPSM, with intKey
' keeping node keys unique.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Declare.PDMDeclare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Integration
Partial Public Class FrmPutIn
    Inherits BRL.UserControl.CustomForm

    ''' <summary>
    ''' Saves the folder tree's caption and its Tag (the folder id) under the "folder" section, so
    ''' the next load can reselect the same storage folder.
    ''' </summary>
    Private Sub FrmCheckIn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        With Me.FolderTree1
            WritePrivateProfileString("folder", "name", .Text, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            WritePrivateProfileString("folder", "id", Me.FolderTree1.Tag.ToString, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        End With
    End Sub
    ''' <summary>
    ''' The order here matters: CatchDocInfos may cancel and close the form, so the check after it
    ''' stops the remaining setup from running on a closed form.
    ''' </summary>
    Private Sub FrmCheckIn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '获取功能配置
        If Not g_FunctionConfig.HasPart Then
            ' Setting the splitter distance to the full width or height pushes the part panel out
            ' of view, and fixing the splitter keeps the user from dragging it back.
            Me.SplitContainer2.SplitterWidth = 1
            Me.SplitContainer2.SplitterDistance = Me.SplitContainer2.Width
            Me.SplitContainer2.IsSplitterFixed = True
            Me.SplitContainer3.SplitterDistance = 162
            Me.SplitContainer4.SplitterWidth = 1
            Me.SplitContainer4.SplitterDistance = Me.SplitContainer4.Height
            Me.SplitContainer4.IsSplitterFixed = True
        End If


        '初始化UI
        Call InitCboFileType()
        ' The file type is looked up by the current software's "createsoft" entry, and its id
        ' becomes the default file type for the submission.
        fType = g_FileType.GetFileType(SoftUseStyle.Soft, "createsoft")
        filetype = fType.fileId

        Dim checkedOutOid As String, checkedOutTypeId As String, checkedOutVer As Integer
        ' Only the two-dimension mode lets the user choose what to generate; the other mode builds
        ' the part tree directly and locks the four options, which all start checked.
        If SoftUseStyle.IsTwoDimension Then
            Call IsCheckOutDoc(strDocfilename, checkedOutOid, checkedOutVer, checkedOutTypeId)
            Me.ChkDoc.Enabled = True
            Me.ChkPart.Enabled = True
            Me.ChkPartDoc.Enabled = True
            Me.ChkSubPart.Enabled = True
        Else
            Call InitTvPSM2()
            Me.ChkDoc.Enabled = False
            Me.ChkPart.Enabled = False
            Me.ChkPartDoc.Enabled = False
            Me.ChkSubPart.Enabled = False
        End If

        Me.ChkDoc.CheckState = CheckState.Checked
        Me.ChkPart.CheckState = CheckState.Checked
        Me.ChkPartDoc.CheckState = CheckState.Checked
        Me.ChkSubPart.CheckState = CheckState.Checked

        Me.FolderTree1.InitControl()

        ' GetPrivateProfileString fills a 128-character buffer and null-terminates the value, so
        ' the text is cut at the first null character; for example "Design" becomes "Design"
        ' followed by a null, and six characters are kept.
        Dim strValue As String = New String(" "c, 128)
        GetPrivateProfileString("folder", "name", "", strValue, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        Me.FolderTree1.Text = Microsoft.VisualBasic.Left(strValue, InStr(strValue, vbNullChar) - 1)
        strValue = New String(" "c, 128)
        GetPrivateProfileString("folder", "id", "", strValue, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        Me.FolderTree1.Tag = Microsoft.VisualBasic.Left(strValue, InStr(strValue, vbNullChar) - 1)

        ' 获取需登入的文档文件的属性值
        CatchDocInfos()
        If Me.IsDisposed OrElse Me.DialogResult = DialogResult.Cancel Then Exit Sub

        If g_FunctionConfig.HasPart Then
            '获取所有部件属性，用于部分模式生成
            GetAllPartProps()
        End If

        ' 初始化语言
        Call InitText()
    End Sub
    ''' <summary>
    ''' Loads every caption and the cancel icon from the resource tables, so the form shows the
    ''' configured language.
    ''' </summary>
    Private Sub InitText()
        Me.ToolStripButtonCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.cmdCatch.Text = ResourceComm.GetResourceInfo("C_SubmitPDM")
        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("C_StorageMode")
        Me.ChkSubPart.Text = ResourceComm.GetResourceInfo("C_RigOutSL")
        Me.ChkPartDoc.Text = ResourceComm.GetResourceInfo("M_reltudang")
        Me.ChkPart.Text = ResourceComm.GetResourceInfoReplace("C_ProduceL")
        Me.ChkDoc.Text = ResourceComm.GetResourceInfo("C_ProduceT")
        Me.Label1.Text = ResourceComm.GetResourceInfoReplace("C_SlctStgD")
        Me.Text = ResourceComm.GetResourceInfo("C_TSubmit")
        Me.ToolStripButtonCancel.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
    ''' <summary>
    ''' Builds the part tree from the row table: each row whose parent is "0" becomes a top-level
    ''' node with key "name__intKey" and text "name,quantity", and tvExpand then adds its
    ''' descendants. Any runtime error is shown with its description and the tree stays partial.
    ''' </summary>
    Private Sub InitTvPSM2()
        On Error GoTo L0
        TvPSM.Nodes.Clear()
        If strItemFilename <> "" Then
            Call processUGStru()
            partArray = partArrayTemp

        End If
        Dim i As Integer
        For i = 0 To partArrayNum - 1
            If partArray(i, 1) = "0" Then
                Dim strPartName As String = partArray(i, 0)
                Dim tempNode As TreeNode = TvPSM.Nodes.Add(strPartName & "__" & intKey, strPartName & "," & partArray(i, 2))
                Call tvExpand(tempNode)
                intKey += 1
            End If
        Next
        Exit Sub
L0:
        MsgBox(ResourceComm.GetResourceInfoReplace("M_SubmWinEPCkLidNullOr") & Err.Description, MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' strItemFilename holds part entries separated by the four-character "&lt;&amp;&amp;&gt;", and
    ''' each entry goes to analyseStr. The remainder is taken as Right(Len - pos - 3); for
    ''' "A&lt;&amp;&amp;&gt;B", pos is 2 and the length is 6, so one character "B" is kept.
    ''' </summary>
    Private Sub processUGStru()
        partSets = New Collection
        '   将strItemFilename中的数据读入 partArray
        Dim intLoc1 As Integer
        Dim strRest As String
        Dim strEntry As String
        intLoc1 = InStr(strItemFilename, "<&&>")
        strRest = strItemFilename
        Do While intLoc1 > 0
            strEntry = Microsoft.VisualBasic.Left(strRest, intLoc1 - 1)
            Call analyseStr(strEntry)

            strRest = Microsoft.VisualBasic.Right(strRest, Len(strRest) - intLoc1 - 3)
            intLoc1 = InStr(strRest, "<&&>")
        Loop
        strEntry = strRest
        Call analyseStr(strEntry)
        intLoc1 = InStr(strBomFileName, "<$@$>")
        ' Row 0 is always the root, named from the first field of the first parsed part, with
        ' parent "0" and quantity 1. With BOM data, the text before the first "<$@$>" is skipped,
        ' and each later segment adds one row through analyseBom.
        If intLoc1 > 0 Then
            '修改为操作strBomFileName

            partArrayTemp(0, 0) = partSets.Item(1)(0)
            partArrayTemp(0, 1) = "0"
            partArrayTemp(0, 2) = "1"
            strRest = Microsoft.VisualBasic.Right(strBomFileName, Len(strBomFileName) - intLoc1 - 4)
            intLoc1 = InStr(strRest, "<$@$>")
            partArrayNum = 1
            Do While intLoc1 > 0
                strEntry = Microsoft.VisualBasic.Left(strRest, intLoc1 - 1)
                Call analyseBom(strEntry)
                strRest = Microsoft.VisualBasic.Right(strRest, Len(strRest) - intLoc1 - 4)
                intLoc1 = InStr(strRest, "<$@$>")
            Loop
            Call analyseBom(strRest)
        Else
            partArrayTemp(0, 0) = partSets.Item(1)(0)
            partArrayTemp(0, 1) = "0"
            partArrayTemp(0, 2) = 1
            partArrayNum = 1
        End If
    End Sub
    ''' <summary>
    ''' Splits an entry of the form key "@-&gt;" name "&lt;$@$&gt;" num "&lt;$@$&gt;" followed by
    ''' fields each ending in "&lt;$@$&gt;". For "K@-&gt;F&lt;$@$&gt;N&lt;$@$&gt;X&lt;$@$&gt;" it
    ''' stores {N, X, F} in partSets and the pair (K, N) in NameToPindex. Text after the last
    ''' delimiter is dropped, and tempstr holds at most 101 slots.
    ''' </summary>
    Private Sub analyseStr(ByVal strPart As String)
        Dim intLoc1, i As Integer
        Dim tempstr(100) As String
        Dim tempArray(2) As String
        Dim recordKey As String
        Dim fName As String, num As String
        intLoc1 = InStr(strPart, "@->")
        recordKey = Microsoft.VisualBasic.Left(strPart, intLoc1 - 1)
        strPart = Microsoft.VisualBasic.Right(strPart, Len(strPart) - intLoc1 - 2)

        intLoc1 = InStr(strPart, "<$@$>")

        fName = Microsoft.VisualBasic.Left(strPart, intLoc1 - 1)
        strPart = Microsoft.VisualBasic.Right(strPart, Len(strPart) - intLoc1 - 4)

        intLoc1 = InStr(strPart, "<$@$>")
        num = Microsoft.VisualBasic.Left(strPart, intLoc1 - 1)
        i = 0
        tempstr(i) = num
        strPart = Microsoft.VisualBasic.Right(strPart, Len(strPart) - intLoc1 - 4)
        intLoc1 = InStr(strPart, "<$@$>")
        Do Until intLoc1 = 0
            i = i + 1
            tempstr(i) = Microsoft.VisualBasic.Left(strPart, intLoc1 - 1)
            strPart = Microsoft.VisualBasic.Right(strPart, Len(strPart) - intLoc1 - 4)
            intLoc1 = InStr(strPart, "<$@$>")
        Loop

        If tempstr(i) = "" Then
        End If
        tempstr(i + 1) = fName
        partSets.Add(tempstr)

        tempArray(0) = recordKey
        tempArray(1) = num
        NameToPindex.Add(tempArray)
    End Sub
    ''' <summary>
    ''' Parses "childKey@-&gt;parentKey@-&gt;quantity" and maps both keys to the second field that
    ''' analyseStr stored for them; when a key is listed twice, the last match wins. A parent key of
    ''' "0" with no match becomes "0", which marks a top-level row. The result is appended as the
    ''' next row of partArrayTemp.
    ''' </summary>
    Private Sub analyseBom(ByVal strBom As String)
        Dim parentKey, childKey As String, num As String
        Dim partName As String, parentName As String
        Dim i As Integer
        Dim tempLoc As Integer
        tempLoc = InStr(strBom, "@->")
        childKey = Microsoft.VisualBasic.Left(strBom, tempLoc - 1)
        strBom = Microsoft.VisualBasic.Right(strBom, Len(strBom) - tempLoc - 2)
        tempLoc = InStr(strBom, "@->")
        parentKey = Microsoft.VisualBasic.Left(strBom, tempLoc - 1)
        num = Microsoft.VisualBasic.Right(strBom, Len(strBom) - tempLoc - 2)
        For i = 1 To NameToPindex.Count
            If NameToPindex.Item(i)(0) = childKey Then
                partName = NameToPindex.Item(i)(1)
            End If
            If NameToPindex.Item(i)(0) = parentKey Then
                parentName = NameToPindex.Item(i)(1)
            End If
        Next
        If parentName Is Nothing And parentKey = "0" Then
            parentName = "0"
        End If

        partArrayTemp(partArrayNum, 0) = partName
        partArrayTemp(partArrayNum, 1) = parentName
        partArrayTemp(partArrayNum, 2) = num
        partArrayNum += 1
    End Sub
    ''' <summary>
    ''' The part name is recovered from the node text: Name is "name__key" and Text is "name,qty",
    ''' so the position of "__" in Name gives the name's length in Text. For Name "P1__3" and Text
    ''' "P1,2", InStr returns 3 and Left keeps "P1". Row 0 is the root, so the search starts at row
    ''' 1.
    ''' </summary>
    Private Sub tvExpand(ByVal SuperNode As TreeNode)
        Dim tempNode As TreeNode
        Dim strPartName As String
        Dim i As Integer
        strPartName = Microsoft.VisualBasic.Left(SuperNode.Text, InStr(SuperNode.Name, "__") - 1)
        For i = 1 To partArrayNum - 1
            If partArray(i, 1) = strPartName Then
                Dim strName As String = partArray(i, 0)
                If strName <> Nothing Then
                    ' If a name already appears among this node's ancestors, the structure loops
                    ' back on itself, so expansion stops after the message instead of recursing
                    ' without end.
                    If IsInPath(SuperNode, strName) Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_PNmTOrL") & strName, MsgBoxStyle.Information)
                        Return
                    End If
                    tempNode = SuperNode.Nodes.Add(strName & "__" & intKey, strName & "," & partArray(i, 2))
                    intKey += 1
                    Call tvExpand(tempNode)
                End If
                ' After the first child, only the rows that directly follow with the same parent
                ' are read, and Exit For ends the search. Children of one parent are therefore
                ' expected to sit next to each other in the table.
                Dim j As Integer = i + 1
                ' A row whose parent equals its own name is reported and stops this branch.
                If partArray(j, 1) = partArray(j, 0) And partArray(j, 0) <> "" Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_PNmTOrL") & partArray(j, 0), MsgBoxStyle.Information)
                    Return
                End If

                Do While partArray(j, 1) = strPartName And j < partArrayNum
                    strName = partArray(j, 0)
                    ' A row that repeats the previous row's part name is not added again.
                    If strName <> partArray(j - 1, 0) Then
                        If IsInPath(SuperNode, strName) Then
                            MsgBox(ResourceComm.GetResourceInfoReplace("M_PNmTOrL") & strName, MsgBoxStyle.Information)
                            Return
                        End If
                        tempNode = SuperNode.Nodes.Add(strName & "__" & intKey, strName & "," & partArray(j, 2))
                        intKey += 1
                        Call tvExpand(tempNode)
                    End If
                    j = j + 1
                Loop

                Exit For

            End If
        Next
        tempNode = Nothing
    End Sub
    ''' <summary>
    ''' Walks from the node up to the root, comparing each node's part name, taken the same way as
    ''' in tvExpand, with the given name.
    ''' </summary>
    Private Function IsInPath(ByVal node As TreeNode, ByVal strName As String) As Boolean
        Do While node IsNot Nothing
            If Microsoft.VisualBasic.Left(node.Text, InStr(node.Name, "__") - 1) = strName Then Return True
            node = node.Parent
        Loop
        Return False
    End Function
    ''' <summary>
    ''' The empty first entry allows no file type to be chosen. File types are read from index 1
    ''' upward, so index 0 of ColFileType is never listed.
    ''' </summary>
    Private Sub InitCboFileType()
        CboFileType.Items.Clear()
        CboFileType.Items.Add("")
        g_FileType.InitFileType()
        For i As Integer = 1 To UBound(g_FileType.ColFileType)
            CboFileType.Items.Add(g_FileType.ColFileType(i).fileId)
        Next
    End Sub
    Private Sub CatchDocInfos()

        ' Without a document type, the user is asked for one. Cancelling closes the form.
        If Trim(docTypeSelName) = "" Then
            With New FrmDownLoadParas
                .ShowDialog()
                If Not .IsLoad Then
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                Else
                    Evvovo.FenmeNo.BRL.Integration.IntegrationCommFunc.DocTypeFileName = .DocTypeName
                    docTypeSelName = .DocTypeName '用于修改提交
                End If
            End With
        End If
        ' The trimmed type name decides the type id and whether documents of this type count as
        ' part attachments.
        docTypeName = Trim(docTypeSelName)
        isPartAttachment = g_DocType.IsPartAttachment(docTypeName, False)

        If SoftUseStyle.IsTwoDimension Then
            If Me.strDocfilename = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_TScNmNullCnExtract"), MsgBoxStyle.Information)
                Exit Sub
            End If

            docTypeId = g_DocType.GetTypeId(docTypeName)
            ' Loads the attribute dictionary for the document type into arrPDMdict. If this fails,
            ' the lists are not filled and the form stays open without extracted data.
            If Not NewInitPDMDict(docTypeId, arrPDMdict, False, modFile, True, False) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_TRSExtractFail"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Attributes are read from the file in catch mode, and also for MDS when part
            ' structure data was passed in.
            If (SoftUseStyle.IsCatch Or (strItemFilename <> "" And SoftUseStyle.Soft = "MDS")) Then


                Dim bReadSuc As Boolean = CatchFilesInfo(strDocfilename)

                ' When reading fails, the parameter dialog is shown again so a document type
                ' chosen there is kept for a later submission. The form is cancelled and closed
                ' whatever the user picks.
                If Not bReadSuc Then
                    modFile = ""
                    With New FrmDownLoadParas
                        .ShowDialog()
                        If .IsLoad Then
                            Evvovo.FenmeNo.BRL.Integration.IntegrationCommFunc.DocTypeFileName = .DocTypeName
                            docTypeSelName = .DocTypeName '用于修改提交
                        End If
                    End With
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                Else
                    '如果文件名以.dwg结尾，则自动切换为autocad
                    If SoftUseStyle.Soft = "MDS" AndAlso LCase(Microsoft.VisualBasic.Right(strDocfilename, 3)) = "dwg" Then
                        SoftUseStyle.Soft = "AUTOCAD"
                        fType = g_FileType.GetFileType(SoftUseStyle.Soft, "createsoft")
                        filetype = fType.fileId
                        SoftUseStyle.Soft = "MDS"
                    End If
                End If
            End If

            If SoftUseStyle.Soft = "MECHANICAL" AndAlso (FileLen("c:\bom123.bom") = 0) Then


            End If
            ' The part tree is built last because InitTvPSM reads the first item of LvPart and
            ' does nothing when lvDoc is empty.
            InitLvDoc()
            InitLvPart()
            InitTvPSM()
            modFile = ""
        Else
            GetParaName()
            InitLv2()
        End If
    End Sub

    Private Sub cmdCatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCatch.Click

        Call PutInPDM()

    End Sub
    ''' <summary>
    ''' Fills ParaName and paraNum through the shared integration routine, then appends one extra
    ''' entry, the linked image document caption, at index paraNum and raises the count to include
    ''' it. Any failure is reported as a message and not raised further.
    ''' </summary>
    Private Sub GetParaName()
        Dim i As Integer
        Try
            IntegrationCommFunc.GetParaName(ParaName, i, paraNum)
            ParaName(paraNum) = ResourceComm.GetResourceInfo("C_corrimgdoc")
            paraNum += 1
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ThreeEIntegCtrlPC"), MsgBoxStyle.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a one-level tree: the first part in LvPart is the root, and each non-empty bomInfo
    ''' entry from index 1 up becomes its child. When bomInfo has nothing beyond index 0, only the
    ''' root is shown.
    ''' </summary>
    Private Sub InitTvPSM()
        If lvDoc.Items.Count = 0 Then Exit Sub

        TvPSM.Nodes.Clear()
        Try
            Dim nodeSup As TreeNode = TvPSM.Nodes.Add(LvPart.Items.Item(0).Text)

            If UBound(bomInfo) = 0 Then Exit Sub
            Dim i As Integer

            For i = 1 To UBound(bomInfo)
                If bomInfo(i) <> "" Then
                    Dim nodeSub As TreeNode = nodeSup.Nodes.Add(bomInfo(i))
                End If
            Next
            ' The BOM entries are cleared after use, so a later load does not add the same
            ' children again.
            Array.Clear(bomInfo, 0, bomInfo.Length)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub


End Class

' Packages files into zip archives by starting an external archiver, checks whether the selected
' document type may be created in the folder chosen in FolderTree1, and caches the user-defined
' revision properties of the part types. All three archive methods share one flow: GetWinRarPath
' finds the archiver, GetFilePathAndFileName splits the incoming name, the .ed file's existence
' gates the work, and the process is awaited. GetAllPartProps must fill allClassAttrs before
' GetIsPartDefProp reads it.
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.RightClass

Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "写属性部分"
    ''' <summary>
    ''' Returns True only when the id of the type named by docTypeSelName is among the document
    ''' types allowed for the folder id held in FolderTree1.Tag. An empty list or no match leaves it
    ''' False. The Collection is 1-based, so the loop starts at 1.
    ''' </summary>
    Private Function IsHaveRightCreateSelDoc() As Boolean
        Dim folderDocType As Collection
        Dim folderDocTypeProcess As FolderDocType
        Dim i As Integer
        Dim selDocTypeId As String
        IsHaveRightCreateSelDoc = False
        selDocTypeId = Define.g_DocType.GetTypeId(Trim(docTypeSelName))
        folderDocTypeProcess = New FolderDocType
        folderDocType = folderDocTypeProcess.GetFolderType(FolderTree1.Tag, "doc")
        If folderDocType.Count > 0 Then
            For i = 1 To folderDocType.Count
                If CStr(folderDocType(i)) = selDocTypeId Then
                    IsHaveRightCreateSelDoc = True
                    Exit Function
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Drops the last dot-suffix, then the next one, and what remains is filePath. fileName is the
    ''' text after filePath's last backslash. Example: C:\work\part.prt.3 gives filePath
    ''' C:\work\part and fileName part. If a dot or the backslash is missing, the matching ByRef
    ''' argument keeps the caller's value.
    ''' </summary>
    Private Sub GetFilePathAndFileName(ByVal fileFullPath As String, ByRef filePath As String, ByRef fileName As String)
        Dim nameWithoutExt As String
        Dim fileSepa As String = "\"
        If InStrRev(fileFullPath, ".") > 0 Then
            nameWithoutExt = Microsoft.VisualBasic.Left(fileFullPath, InStrRev(fileFullPath, ".") - 1)
            If InStrRev(nameWithoutExt, ".") > 0 Then
                filePath = Microsoft.VisualBasic.Left(nameWithoutExt, InStrRev(nameWithoutExt, ".") - 1)
                If InStrRev(filePath, fileSepa) > 0 Then
                    fileName = Microsoft.VisualBasic.Right(filePath, Len(filePath) - InStrRev(filePath, fileSepa))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Archives the whole directory crtlFileNamePath into a zip of the same name inside it, e.g.
    ''' C:\work\part\part.zip, but only if the .ed file exists there. Returns empty when the archive
    ''' is made or the .ed file is absent, and returns a localized message when no archiver path is
    ''' found.
    ''' </summary>
    Private Function TranslateZIPForFolder(ByVal fileName As String) As String
        Dim bodyFileNameR As String
        TranslateZIPForFolder = ""
        Dim crtlFileName As String = ""
        Dim crtlFileNamePath As String = ""

        Dim bodyFileNameRFullPath As String
        Dim bodyFileNameLFullPath As String

        Dim proc As System.Diagnostics.Process

        Dim rarArgs, parentDir As String

        Dim WinRarPath As String

        WinRarPath = GetWinRarPath()

        If String.IsNullOrEmpty(WinRarPath) Then
            TranslateZIPForFolder = ResourceComm.GetResourceInfo("M_NWinrarNProe")
            Exit Function
        End If

        GetFilePathAndFileName(fileName, crtlFileNamePath, crtlFileName)
        bodyFileNameR = crtlFileNamePath + "\" + crtlFileName + ".zip"
        bodyFileNameRFullPath = crtlFileNamePath + "\" + crtlFileName + ".ed"
        bodyFileNameLFullPath = crtlFileNamePath + "\" + crtlFileName + ".ol"

        If Not My.Computer.FileSystem.FileExists(bodyFileNameRFullPath) Then
            Exit Function
        End If

        ' The arguments depend on depth. For C:\work\part\part.ed, the parent C:\work\part still
        ' holds a backslash, so the longer switch set is used. A file directly under a drive root
        ' gets only the add command.
        If InStr(bodyFileNameRFullPath, "\", CompareMethod.Binary) > 0 Then
            parentDir = Microsoft.VisualBasic.Left(bodyFileNameRFullPath, InStrRev(bodyFileNameRFullPath, "\") - 1)
            If InStr(parentDir, "\") > 0 Then
                rarArgs = " a  -r -ep "
            Else
                rarArgs = " a  "
            End If
        End If

        ' A leftover archive is deleted first, so the result holds only this run's files instead
        ' of being added to.
        If (My.Computer.FileSystem.FileExists(bodyFileNameR)) Then
            Kill(bodyFileNameR)
        End If

        ' Quotes keep paths with spaces as single arguments. WaitForExit blocks the form until the
        ' archiver finishes, so the zip exists when the method returns.
        proc = System.Diagnostics.Process.Start(WinRarPath, rarArgs & " """ & bodyFileNameR & """ """ & crtlFileNamePath & """")
        proc.WaitForExit()
    End Function

    ''' <summary>
    ''' Packs the .ed and .ol files of the part directory into &lt;path&gt;_DRW\&lt;name&gt;.zip,
    ''' e.g. C:\work\part\part.ed and part.ol into C:\work\part_DRW\part.zip. It has the same gating
    ''' and return rules as TranslateZIPForFolder.
    ''' </summary>
    Private Function TranslateZIP(ByVal fileName As String) As String
        Dim bodyFileNameR As String
        Dim crtlFileName As String = ""
        Dim crtlFileNamePath As String = ""
        Dim parentDir As String
        Dim bodyFileNameRFullPath As String
        Dim bodyFileNameLFullPath As String
        Dim fileListFileName As String
        Dim fileListFileNameFullPath As String
        Dim fileListWriter As IO.StreamWriter
        Dim proc As System.Diagnostics.Process
        Dim rarArgs As String
        Dim WinRarPath As String
        TranslateZIP = ""
        fileListFileName = "zipFileList.lst"
        WinRarPath = GetWinRarPath()

        If String.IsNullOrEmpty(WinRarPath) Then
            TranslateZIP = ResourceComm.GetResourceInfo("M_NWinrarNProe")
            Exit Function
        End If

        GetFilePathAndFileName(fileName, crtlFileNamePath, crtlFileName)
        bodyFileNameR = crtlFileNamePath + "_DRW\" + crtlFileName + ".zip"
        bodyFileNameRFullPath = crtlFileNamePath + "\" + crtlFileName + ".ed"
        bodyFileNameLFullPath = crtlFileNamePath + "\" + crtlFileName + ".ol"

        If Not My.Computer.FileSystem.FileExists(bodyFileNameRFullPath) Then
            Exit Function
        End If

        If InStr(bodyFileNameRFullPath, "\", CompareMethod.Binary) > 0 Then
            parentDir = Microsoft.VisualBasic.Left(bodyFileNameRFullPath, InStrRev(bodyFileNameRFullPath, "\") - 1)
            If InStr(parentDir, "\") > 0 Then
                rarArgs = " a  -r -ep "
            Else
                rarArgs = " a  "
            End If
        End If

        ' The _DRW directory must exist before the list file and the archive can be written into
        ' it.
        If (Not IO.Directory.Exists(crtlFileNamePath + "_DRW")) Then
            IO.Directory.CreateDirectory(crtlFileNamePath + "_DRW")
        End If

        ' The list file is rebuilt on each call with one path per line, in the system default code
        ' page. It is closed before the archiver starts, so its contents are on disk.
        fileListFileNameFullPath = crtlFileNamePath + "_DRW\" + fileListFileName
        If My.Computer.FileSystem.FileExists(fileListFileNameFullPath) Then
            Kill(fileListFileNameFullPath)
        End If
        fileListWriter = New IO.StreamWriter(fileListFileNameFullPath, False, System.Text.Encoding.Default)
        fileListWriter.WriteLine(bodyFileNameRFullPath)
        fileListWriter.WriteLine(bodyFileNameLFullPath)
        fileListWriter.Flush()
        fileListWriter.Close()
        fileListWriter = Nothing
        If (My.Computer.FileSystem.FileExists(bodyFileNameR)) Then
            Kill(bodyFileNameR)
        End If
        ' The @ prefix makes the archiver read the files to add from the list file.
        proc = System.Diagnostics.Process.Start(WinRarPath, rarArgs & " """ & bodyFileNameR & """ ""@" & fileListFileNameFullPath & """")
        proc.WaitForExit()
    End Function

    ''' <summary>
    ''' Packs the .ed and .plt files that sit beside the part directory, e.g. C:\work\part.ed and
    ''' C:\work\part.plt, into C:\work\part_DRW\part_DRW.zip. It uses its own list file name, so it
    ''' does not overwrite the list from TranslateZIP.
    ''' </summary>
    Private Function TranslateDRWZIP(ByVal fileName As String) As String
        Dim bodyFileNameR As String

        Dim crtlFileName As String = ""
        Dim crtlFileNamePath As String = ""

        Dim parentDir As String

        Dim bodyFileNameRFullPath As String
        Dim bodyFileNameLFullPath As String

        Dim fileListFileName As String
        Dim fileListFileNameFullPath As String

        Dim fileListWriter As IO.StreamWriter
        Dim proc As System.Diagnostics.Process

        Dim rarArgs As String

        Dim WinRarPath As String
        TranslateDRWZIP = ""
        fileListFileName = "zipDrwFileList.lst"

        WinRarPath = GetWinRarPath()

        If String.IsNullOrEmpty(WinRarPath) Then
            TranslateDRWZIP = ResourceComm.GetResourceInfo("M_NWinrarNProe")
            Exit Function
        End If

        GetFilePathAndFileName(fileName, crtlFileNamePath, crtlFileName)
        bodyFileNameR = crtlFileNamePath + "_DRW\" + crtlFileName + "_DRW.zip"
        bodyFileNameRFullPath = crtlFileNamePath + ".ed"
        bodyFileNameLFullPath = crtlFileNamePath + ".plt"

        If Not My.Computer.FileSystem.FileExists(bodyFileNameRFullPath) Then
            Exit Function
        End If

        If InStr(bodyFileNameRFullPath, "\", CompareMethod.Binary) > 0 Then
            parentDir = Microsoft.VisualBasic.Left(bodyFileNameRFullPath, InStrRev(bodyFileNameRFullPath, "\") - 1)
            If InStr(parentDir, "\") > 0 Then
                rarArgs = " a  -r -ep "
            Else
                rarArgs = " a  "
            End If
        End If

        If (Not IO.Directory.Exists(crtlFileNamePath + "_DRW")) Then
            IO.Directory.CreateDirectory(crtlFileNamePath + "_DRW")
        End If

        fileListFileNameFullPath = crtlFileNamePath + "_DRW\" + fileListFileName
        If My.Computer.FileSystem.FileExists(fileListFileNameFullPath) Then
            Kill(fileListFileNameFullPath)
        End If
        fileListWriter = New IO.StreamWriter(fileListFileNameFullPath, False, System.Text.Encoding.Default)

        fileListWriter.WriteLine(bodyFileNameRFullPath)
        fileListWriter.WriteLine(bodyFileNameLFullPath)
        fileListWriter.Flush()
        fileListWriter.Close()
        fileListWriter = Nothing

        If (My.Computer.FileSystem.FileExists(bodyFileNameR)) Then
            Kill(bodyFileNameR)
        End If

        proc = System.Diagnostics.Process.Start(WinRarPath, rarArgs & " """ & bodyFileNameR & """ ""@" & fileListFileNameFullPath & """")
        proc.WaitForExit()
    End Function
    ''' <summary>
    ''' Reads the registered DefaultIcon value, which has the form path,iconIndex, and keeps the
    ''' text before the last comma. For example, C:\Tools\arc.exe,0 gives C:\Tools\arc.exe. With no
    ''' comma the result stays empty, which the archive methods report as a localized message.
    ''' </summary>
    Private Function GetWinRarPath() As String
        Dim path As String
        Dim strPos As String

        GetWinRarPath = ""
        path = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CLASSES\WINRAR\DefaultIcon", "", "")
        strPos = ","

        If InStr(path, strPos) > 0 Then
            GetWinRarPath = Microsoft.VisualBasic.Left(path, InStrRev(path, ",") - 1)
        End If

    End Function
    ''' <summary>
    ''' Resolves the part type of a code through the shared part type process. Any exception is
    ''' swallowed and yields an empty string.
    ''' </summary>
    Private Function GetPartType(ByVal partCode As String) As String
        Dim fullCode As String
        Dim PartTypeID As String = String.Empty
        GetPartType = ""

        PartTypeID = String.Empty

        Dim ColPartType(,) As String = Define.g_PartTypeProcess.ColPartType


        Try

            fullCode = partCode
            GetPartType = Define.g_PartTypeProcess.GetPartType(fullCode, "", False)

        Catch ex As Exception
            GetPartType = ""
        End Try
    End Function
    ''' <summary>
    ''' Tells whether partProp names a cached property of partType. It reads allClassAttrs, so
    ''' GetAllPartProps must have run first. A partType that is not a key there makes the Item
    ''' lookup throw.
    ''' </summary>
    Public Function GetIsPartDefProp(ByVal partType As String, ByVal partProp As String) As Boolean
        Dim tpe As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim cols As Collection
        Dim i As Integer

        GetIsPartDefProp = False
        cols = allClassAttrs.Item(partType)

        For i = 1 To cols.Count
            tpe = cols.Item(i)
            If partProp = tpe.Name Then
                GetIsPartDefProp = True
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Rebuilds allClassAttrs as one Collection per part type, keyed by row 0 of ColPartType. Only
    ''' properties that are user-defined and belong to partrevision are kept. When the PartPropSet
    ''' option is 2, a property must also match a column key of LvPart, so LvPart's columns must
    ''' exist first. An error such as a repeated type key is shown in a message box and leaves the
    ''' cache partly filled.
    ''' </summary>
    Public Sub GetAllPartProps()

        Dim colsTmp As Collection
        Dim classAttrs As Collection

        Dim ColPartType(,) As String

        Dim i, j As Integer
        allClassAttrs = New Collection
        classAttrs = New Collection
        Dim strPartPropSetVer As String = BrlCommFunc.GetUserOption("system", "system", "PartPropSet")
        Try
            ColPartType = Define.g_PartTypeProcess.ColPartType
            For j = 0 To UBound(ColPartType, 2) - 1
                colsTmp = Evvovo.FenmeNo.DEL.Part.PartProperty.GetPartProperty(ColPartType(0, j))

                classAttrs = New Collection
                With colsTmp
                    For i = 1 To .Count
                        If CType(.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).IsUserDefine And CType(.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).ClsId = "partrevision" Then
                            If strPartPropSetVer = "2" Then
                                If LvPart.Columns.ContainsKey(CType(.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Name) Then
                                    classAttrs.Add(.Item(i))
                                End If
                            Else
                                classAttrs.Add(.Item(i))
                            End If

                        End If
                    Next
                End With

                ' Every type gets an entry even when no property passes the filter, so
                ' GetIsPartDefProp then finds an empty Collection rather than a missing key.
                allClassAttrs.Add(classAttrs, ColPartType(0, j))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
#End Region
End Class

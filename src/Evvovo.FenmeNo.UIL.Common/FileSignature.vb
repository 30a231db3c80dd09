' Downloads a batch of documents to a user-chosen folder and stamps workflow sign-off data into
' each file, picking a handler by file extension. PrintDocSign drives the loop and fetches the
' signer array for each file through PostilCommFunc.GetSignFile. Some handlers stamp the file
' directly: DwgSignProcess through the native SignProc1, OfficeSignProcess through
' SignProcess.OfficeSign, GxkSignProcess through KmA_SignatureToFile, and ProtelSignProcess
' through the add-in. Others write text files and defer the work to a batch step after the loop.
' Before DwgSignProcess or ProtelSignProcess runs, a structure.mod layout must be copied into the
' application folder. The shared bFirst flag is reset per batch so that ProeSignProcess clears its
' shared instruction file only once.
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.OfficeSign
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Common
Imports BaseProtelSign


Public Class FileSignature
    Private Declare Function GetLayerName Lib "dwgcatch.dll" (ByVal StrucFile As String, ByVal LayerName As String) As Short
    Private Declare Function SignProc Lib "dwgcatch.dll" (ByVal OpendwgPath As String, ByVal FileFormat As String, ByVal LocalFile As String) As Integer
    ''' <summary>
    ''' DwgSignProcess calls this with the init file, the structure.mod layout, the target file and
    ''' a comma-joined sign string. Any return other than 1 is reported as an error.
    ''' </summary>
    Private Declare Function SignProc1 Lib "dwgcatch.dll" (ByVal initFile As String, ByVal modfile As String, ByVal strFileName As String, ByVal SignInfo As String) As Short
    ''' <summary>
    ''' GxkSignProcess calls this twice per signer and ignores both return values.
    ''' </summary>
    Private Declare Function KmA_SignatureToFile Lib "kmcappdll" (ByVal sfilename As String, ByVal RoleIdentity As String, ByVal UserName As String, ByVal color As Short, ByVal ParameterName As String, ByVal ParameterValue As String) As Integer

    ''' <summary>
    ''' PrintDocSign sets this to False at the start of each batch. ProeSignProcess sets it to True
    ''' after deleting the old signinfos.txt, so later drw files in the same batch append to that
    ''' file.
    ''' </summary>
    Private Shared bFirst As Boolean = False

    ''' <summary>
    ''' Columns of docOid are read from index 1 upward, and rows 1 to 5 hold id, version, class,
    ''' source type and description; column 0 and row 0 are never read. sType selects how signers
    ''' are rendered: 1 uses image paths, 2 uses person names, and 3 uses the image if present and
    ''' the name otherwise.
    ''' </summary>
    Public Shared Sub PrintDocSign(ByVal docOid(,) As String, ByVal sType As Integer)
        Dim strTmp As String = ""

        bFirst = False

        ' An empty result ends the sub before the progress window opens. Otherwise a trailing
        ' backslash is ensured so that tgtPath & fileName forms a valid path; tgtPath is non-empty
        ' here, so Len - 1 is a valid index.
        Dim tgtPath As String = GetFolderBrowserPath(ResourceComm.GetResourceInfo("C_DownLoadPath"), True)
        If tgtPath = "" Then Exit Sub
        If tgtPath.Substring(Len(tgtPath) - 1, 1) <> "\" Then
            tgtPath = tgtPath + "\"
        End If

        Dim objId, objVer, FromType, objClass, objDesc, strFromFile, strFileName, strFilePath, strExt As String
        Dim tFileSignInfo As String

        Dim process As New TaskProgress
        process.title = ResourceComm.GetResourceInfo("M_dwimgdocwait")

        process.BeginProgress()

        Dim i, typ As Integer
        Dim bDownOk As Boolean


        Dim ArrSigPsn() As PDMGlobal.WkfSigPsn

        ' The exb, slddrw and drw lists are 1-based because the counter is raised before ReDim.
        ' The gwd table fills column 0 first because its counter is raised after assignment.
        Dim strCaxaFile() As String
        Dim intCaxaCount As Integer
        Dim strGwdFile(,) As String
        Dim intGwdCount As Integer
        Dim strSldFile() As String
        Dim intSldCount As Integer
        Dim strProeFile() As String
        Dim intProeCount As Integer
        Dim strProtelFile() As String
        Dim intProtelCount As Integer

        For i = 1 To UBound(docOid, 2)
            objId = docOid(1, i)
            objVer = docOid(2, i)
            objClass = docOid(3, i)
            FromType = docOid(4, i)
            objDesc = docOid(5, i)
            ' Or evaluates both sides, and in VB comparing Nothing with "" yields True, so null
            ' and empty ids are both skipped.
            If objId Is Nothing Or objId = "" Then Continue For
            strFilePath = ""
            ' Bit 64 of the class attributes selects the database-content download; every other
            ' class goes through DownLoadDoc.
            typ = g_DocType.GetTypeAttr(objClass)
            If (typ And 64) = 64 Then  '把文件内容作为文件下载，如数据图表。
                bDownOk = DocCommFunc.FormFileDownLoadFromDB(objId, objVer, objClass, tgtPath, strFilePath)
            Else
                bDownOk = DocCommFunc.DownLoadDoc(objId, objId, objVer, objClass, strFilePath, tgtPath, "")

                '如果是三类文件的话
                If g_DocType.Is3DType(objClass) Then
                    strFromFile = DocCommFunc.GetDrwFile(objId & "_drw", objVer, objClass)

                    If strFromFile <> "" Then
                        strFilePath = tgtPath & strFromFile
                    End If
                End If
            End If

            If bDownOk Then
                BrlCommFunc.SaveToLog(FromType, "", g_DocType.GetTypeName(objClass), "", ResourceComm.GetResourceInfo("C_downloadFile"), True, "")

                ' The extension is the text after the last dot. If it is numeric, one more suffix
                ' is stripped: "C:\out\a.dwg.3" gives "3", then "C:\out\a.dwg", then "dwg". With
                ' no dot at all, InStrRev returns 0 and the whole path becomes strExt.
                strExt = LCase(Right(strFilePath, Len(strFilePath) - InStrRev(strFilePath, ".")))
                If IsNumeric(strExt) Then
                    Dim tempFile As String
                    tempFile = Left(strFilePath, InStrRev(strFilePath, ".") - 1)
                    strExt = LCase(Right(tempFile, Len(tempFile) - InStrRev(tempFile, ".")))
                End If
                ' For these formats the signer array is loaded first. A non-empty return from
                ' GetSignFile is treated as a message, added to the summary, and the file is
                ' skipped. gwd never reaches this call.
                If strExt = "dwg" Or strExt = "doc" Or strExt = "docx" Or strExt = "xls" Or strExt = "xlsx" Or strExt = "exb" Or strExt = "gxk" Or strExt = "slddrw" Or strExt = "drw" Or strExt = "schdoc" Or strExt = "dft" Or strExt = "kmg" Or strExt = "dxf" Then

                    If strExt = "doc" Or strExt = "xls" Or strExt = "docx" Or strExt = "xlsx" Or strExt = "dft" Then
                        tFileSignInfo = PostilCommFunc.GetSignFile(objId, objVer, objClass, ArrSigPsn, True, True, "", FromType, objDesc)
                    ElseIf strExt = "schdoc" Then
                        tFileSignInfo = PostilCommFunc.GetSignFile(objId, objVer, objClass, ArrSigPsn, True, False, "sgn", FromType, objDesc)
                    Else
                        tFileSignInfo = PostilCommFunc.GetSignFile(objId, objVer, objClass, ArrSigPsn, True, False, "", FromType, objDesc)
                    End If
                    If tFileSignInfo <> "" Then
                        strTmp = strTmp & tFileSignInfo & vbCrLf
                        Continue For
                    End If

                End If

                ' Each case either stamps the file now or queues it for the batch step after the
                ' loop.
                Select Case strExt
                    Case "dwg", "dft", "dxf"
                        tFileSignInfo = ""
                        ' The class-specific "<class>_structure" layout is tried first, then
                        ' "default_docclass_structure". The file is copied over structure.mod in
                        ' the application folder, where DwgSignProcess reads it. If neither
                        ' exists, a message is added and the file is skipped.
                        If DocCommFunc.GetFileToLocal(objClass & "_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                            My.Computer.FileSystem.CopyFile(tFileSignInfo, My.Application.Info.DirectoryPath & "\structure.mod", True)
                        Else
                            tFileSignInfo = ""
                            If DocCommFunc.GetFileToLocal("default_docclass_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                                My.Computer.FileSystem.CopyFile(tFileSignInfo, My.Application.Info.DirectoryPath & "\structure.mod", True)
                            Else
                                strTmp = strTmp & ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & objDesc & "】 " & ResourceComm.GetResourceInfo("M_TemDWFailNoOutputSignInfor") & vbCrLf '开始取得图形【{0}】的图章格式失败，不能求该图的和。
                                Continue For
                            End If
                        End If
                        ' DwgSignProcess returns Nothing or "" on success, and VB treats both as
                        ' equal to "", so only error text is appended.
                        tFileSignInfo = DwgSignProcess(strFilePath, ArrSigPsn, sType)
                        If tFileSignInfo = "" Then
                            Continue For
                        Else
                            strTmp &= tFileSignInfo
                        End If
                    ' gwd files are moved into a printallmds subfolder and queued for FrmGwdSign
                    ' after the loop; no signer array is fetched for them here.
                    Case "gwd"
                        If Not My.Computer.FileSystem.DirectoryExists(tgtPath & "\printallmds") Then
                            My.Computer.FileSystem.CreateDirectory(tgtPath & "\printallmds")
                        End If
                        tFileSignInfo = tgtPath & "\printallmds\" & Right(strFilePath, Len(strFilePath) - InStrRev(strFilePath, "\"))
                        My.Computer.FileSystem.MoveFile(strFilePath, tFileSignInfo, True)

                        ' ReDim Preserve may only grow the last dimension, so files are indexed on
                        ' the second dimension. Rows 0 to 3 hold id, version, class and the moved
                        ' path.
                        ReDim Preserve strGwdFile(3, intGwdCount)
                        strGwdFile(0, intGwdCount) = objId
                        strGwdFile(1, intGwdCount) = objVer
                        strGwdFile(2, intGwdCount) = objClass
                        strGwdFile(3, intGwdCount) = tFileSignInfo

                        intGwdCount += 1
                    Case "doc", "xls", "docx", "xlsx"
                        ' The Boolean result is ignored, so Office stamping failures add nothing
                        ' to the summary.
                        OfficeSignProcess(strFilePath, objId, objVer, objClass, ArrSigPsn, sType)
                    Case "exb"
                        tFileSignInfo = ""
                        ' For exb the layout is copied into the download folder rather than the
                        ' application folder; CAXASignProcess itself does not read structure.mod.
                        If DocCommFunc.GetFileToLocal(objClass & "_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                            My.Computer.FileSystem.CopyFile(tFileSignInfo, tgtPath & "\structure.mod", True)
                        Else
                            tFileSignInfo = ""
                            If DocCommFunc.GetFileToLocal("default_docclass_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                                My.Computer.FileSystem.CopyFile(tFileSignInfo, tgtPath & "\structure.mod", True)
                            Else
                                strTmp = strTmp & ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & objDesc & "】 " & ResourceComm.GetResourceInfo("M_TemDWFailNoOutputSignInfor") & vbCrLf '开始取得图形【{0}】的图章格式失败，不能求该图的和。
                                Continue For
                            End If
                        End If

                        ' Queued exb paths are later written to caxa.txt, and the first one is
                        ' opened.
                        intCaxaCount += 1
                        ReDim Preserve strCaxaFile(intCaxaCount)

                        strCaxaFile(intCaxaCount) = strFilePath

                        CAXASignProcess(strFilePath, ArrSigPsn, sType)
                    Case "kmg"
                        tFileSignInfo = ""
                        If DocCommFunc.GetFileToLocal(objClass & "_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                            My.Computer.FileSystem.CopyFile(tFileSignInfo, My.Application.Info.DirectoryPath & "\structure.mod", True)
                        Else
                            tFileSignInfo = ""
                            If DocCommFunc.GetFileToLocal("default_docclass_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                                My.Computer.FileSystem.CopyFile(tFileSignInfo, My.Application.Info.DirectoryPath & "\structure.mod", True)
                            Else
                                strTmp = strTmp & ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & objDesc & "】 " & ResourceComm.GetResourceInfo("M_TemDWFailNoOutputSignInfor") & vbCrLf '开始取得图形【{0}】的图章格式失败，不能求该图的和。
                                Continue For
                            End If
                        End If
                        ' kmg reuses the SignProc1 path with sType fixed at 2, so signers are
                        ' always written as names.
                        tFileSignInfo = DwgSignProcess(strFilePath, ArrSigPsn, 2)
                        If tFileSignInfo <> "" Then strTmp &= tFileSignInfo
                    Case "gxk"
                        GxkSignProcess(strFilePath, ArrSigPsn, sType)

                    Case "slddrw"
                        ' Queued slddrw paths are later written to SignInfos.txt in the download
                        ' folder, after each has its own .txt sidecar.
                        intSldCount += 1
                        ReDim Preserve strSldFile(intSldCount)
                        strSldFile(intSldCount) = strFilePath
                        SolidWorksSignProcess(strFilePath, ArrSigPsn, sType)
                    Case "drw"
                        Dim proemodFile As String
                        ' proe.mod sits under the registry APPLICATIONPATH. If the value is
                        ' absent, the default "" leaves just "\proe.mod".
                        proemodFile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", "APPLICATIONPATH", "")
                        proemodFile &= "\proe.mod"

                        intProeCount += 1
                        ReDim Preserve strProeFile(intProeCount)
                        strProeFile(intProeCount) = strFilePath

                        ProeSignProcess(strFilePath, proemodFile, ArrSigPsn, sType)

                    Case "schdoc"
                        tFileSignInfo = ""
                        ' schdoc has no fallback to the default layout; a missing class layout
                        ' skips the file with a message.
                        If DocCommFunc.GetFileToLocal(objClass & "_structure", tFileSignInfo, "1111", False, "", "", "") Then    '取得
                            My.Computer.FileSystem.CopyFile(tFileSignInfo, My.Application.Info.DirectoryPath & "\structure.mod", True)
                        Else
                            strTmp = strTmp & ResourceComm.GetResourceInfo("M_picturetxt") & " 【" & objDesc & "】 " & ResourceComm.GetResourceInfo("M_TemDWFailNoOutputSignInfor") & vbCrLf '开始取得图形【{0}】的图章格式失败，不能求该图的和。
                            Continue For
                        End If
                        tFileSignInfo = ProtelSignProcess(strFilePath, ArrSigPsn, sType)
                        If tFileSignInfo <> "" Then strTmp &= tFileSignInfo
                End Select
            Else
                ' Reached when either download call returns False.
                strTmp = strTmp & ResourceComm.GetResourceInfo("M_picturetxt") & "【" & objDesc & "】 " & ResourceComm.GetResourceInfo("M_ScFLdFail") & vbCrLf '开始下载图形【{0}】的电子文件失败。
            End If

        Next

        ' The batch step for exb stores the download folder in the registry and appends every
        ' queued path to caxa.txt in GB2312. Because the file is opened in append mode, lines from
        ' earlier runs stay. Only the first queued file is then opened through its shell
        ' association.
        If intCaxaCount >= 1 Then

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "DownloadPath", tgtPath)

            Dim wr As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(tgtPath & "\caxa.txt", True, Text.Encoding.GetEncoding("gb2312"))
            For i = 1 To intCaxaCount
                wr.WriteLine(strCaxaFile(i))
            Next

            wr.Close()
            PDMDeclare.ShellExecute(0, Nothing, strCaxaFile(1), Nothing, Nothing, CInt(ShowWindowStyle.Normal))
        End If

        ' The dialog is modal, so the final summary waits until it closes.
        If intGwdCount >= 1 Then

            Dim fGwdSign As New FrmGwdSign
            fGwdSign.gwdSignFile = strGwdFile
            fGwdSign.sType = sType
            fGwdSign.ShowDialog()
        End If

        If intSldCount >= 1 Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "DownloadPath", tgtPath)

            Dim wr As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(tgtPath & "\SignInfos.txt", True, Text.Encoding.GetEncoding("gb2312"))
            For i = 1 To intSldCount
                wr.WriteLine(strSldFile(i))
            Next

            wr.Close()
            PDMDeclare.ShellExecute(0, Nothing, strSldFile(1), Nothing, Nothing, CInt(ShowWindowStyle.Normal))
        End If

        ' The drw batch step only opens and closes SignInfos.txt, creating it if missing. Windows
        ' paths ignore case, so this is the same file ProeSignProcess already filled. The first
        ' drw file is then opened.
        If intProeCount >= 1 Then
            Dim appPath As String
            appPath = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", "APPLICATIONPATH", "")

            Dim wr As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(appPath & "\filetemp\SignInfos.txt", True, Text.Encoding.GetEncoding("gb2312"))
            wr.Close()
            PDMDeclare.ShellExecute(0, Nothing, strProeFile(1), Nothing, Nothing, CInt(ShowWindowStyle.Normal))
        End If

        process.EndProgress()

        ' strTmp collects every per-file error or notice; the completion message always shows,
        ' with those notices appended when there are any.
        If strTmp <> "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_DrawingSignComplete") & "，" & strTmp, MsgBoxStyle.Information)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_DrawingSignComplete") & "。", MsgBoxStyle.Information)
        End If


    End Sub

    ''' <summary>
    ''' Builds one string of "step,value,path,flag," groups, drops the final comma, and passes it to
    ''' SignProc1 together with ADINIT.DAT and structure.mod. Example with sType 3: a signer with
    ''' path "C:\s\a.bmp" and id "u1", plus a signer with no path whose name is "N2", gives
    ''' "S1,u1,C:\s\a.bmp,1,S2,N2,,0". Returns Nothing when nothing was sent or the call returned 1;
    ''' otherwise it returns an error line that includes the code.
    ''' </summary>
    Private Shared Function DwgSignProcess(ByVal strFile As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sType As Integer = 3) As String

        Dim returnStr As String

        Dim i As Integer

        '初始化
        Dim dwginitFile As String = My.Application.Info.DirectoryPath & "\ADINIT.DAT"

        '图章定义文件
        Dim moddwgFile As String = My.Application.Info.DirectoryPath & "\structure.mod"

        Dim strSignInfo As String = ""
        Dim retvalue As Short
        '文件处理
        For i = 1 To UBound(arrSigPsn) '开始处理文件
            ' A step whose last two characters equal the resource C_date text sends signPsn
            ' unchanged with flag 0. Any other step follows sType, and an sType outside 1 to 3
            ' adds nothing for that step.
            If Microsoft.VisualBasic.Right(arrSigPsn(i).signStep, 2) = ResourceComm.GetResourceInfo("C_date") Then
                strSignInfo &= arrSigPsn(i).signStep & "," & arrSigPsn(i).signPsn & "," & arrSigPsn(i).signPath & ",0,"
            Else   '如果控件不为签审日期的话
                Select Case sType
                    Case 1
                        strSignInfo &= arrSigPsn(i).signStep & "," & arrSigPsn(i).signPsn & "," & arrSigPsn(i).signPath & ",1,"
                    Case 2
                        strSignInfo &= arrSigPsn(i).signStep & "," & g_Person.GetPsnName(arrSigPsn(i).signPsn) & "," & arrSigPsn(i).signPath & ",0,"
                    Case 3
                        If arrSigPsn(i).signPath <> "" Then
                            strSignInfo &= arrSigPsn(i).signStep & "," & arrSigPsn(i).signPsn & "," & arrSigPsn(i).signPath & ",1,"
                        Else
                            strSignInfo &= arrSigPsn(i).signStep & "," & g_Person.GetPsnName(arrSigPsn(i).signPsn) & "," & arrSigPsn(i).signPath & ",0,"
                        End If
                End Select
            End If
        Next

        ' With no groups SignProc1 is not called at all.
        If Len(strSignInfo) > 0 Then
            strSignInfo = Left(strSignInfo, Len(strSignInfo) - 1)
            retvalue = SignProc1(dwginitFile, moddwgFile, strFile, strSignInfo)  '调用动态链接库中的函数SignProc1进行签章
            If retvalue <> 1 Then
                returnStr &= ResourceComm.GetResourceInfo("C_SignatureErr") & "：" & retvalue & ResourceComm.GetResourceInfo("M_Dwg") & "【" & strFile & "】" & vbCrLf
            End If
        End If

        Return returnStr
    End Function

    '返回值：true签章成功，false签章失败
    Public Shared Function OfficeSignProcess(ByVal strFile As String, _
                                            ByVal objId As String, ByVal objVer As String, ByVal objclass As String, _
                                            ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, _
                                            Optional ByVal sTyle As Integer = 3 _
                                            ) As Boolean
        Dim loc, i, r As Integer

        Dim txt_Rev As String
        Dim Err_Message As Object
        Dim sID, stp, sPsn, ssign, PostilContent As String

        OfficeSignProcess = True

        SignProcess.OfficeSign(strFile, objVer, "<" & ResourceComm.GetResourceInfo("C_rev") & ">", txt_Rev, Err_Message, False)
        SignProcess.OfficeSign(strFile, VB6.Support.Format(Evvovo.FenmeNo.DEL.Common.DelCommFunc.DatNow, "YYYY/MM/DD"), "<" & ResourceComm.GetResourceInfo("C_PrintDate") & ">", txt_Rev, Err_Message, False)

        For loc = 1 To UBound(arrSigPsn)

            stp = arrSigPsn(loc).signPath
            sPsn = stp
            ' r is reset for each signer, so a skipped signer never marks failure.
            r = 1

            ' A signer qualifies when it has an image path, or when it has both person and step
            ' but no path.
            If stp <> "" Or (arrSigPsn(loc).signPsn <> "" And arrSigPsn(loc).signStep <> "" And arrSigPsn(loc).signPath = "") Then
                sID = "<" & arrSigPsn(loc).signStep & ">"
                ' Date placeholders take signPsn as stored. Otherwise sTyle 1 keeps the image
                ' path, 2 looks up the name, and 3 uses the path when present and the name
                ' otherwise.
                If sID Like "*" & ResourceComm.GetResourceInfo("C_date") & ">" Then
                    sPsn = arrSigPsn(loc).signPsn
                Else
                    Select Case sTyle
                        Case Is = 1
                        Case Is = 2
                            sPsn = g_Person.GetPsnName(arrSigPsn(loc).signPsn)
                        Case Is = 3
                            If stp = "" Then sPsn = g_Person.GetPsnName(arrSigPsn(loc).signPsn) '由于无法确定图章的类型，因此取名称
                    End Select
                End If
                PostilContent = arrSigPsn(loc).signPostil
                If PostilContent <> "" Then
                    ' If the signer call below also runs, r is overwritten, so only the signer
                    ' call's code is then checked.
                    r = SignProcess.OfficeSign(strFile, PostilContent, "<" & arrSigPsn(loc).signStep & ResourceComm.GetResourceInfo("C_annotation") & ">", txt_Rev, Err_Message, False)
                End If

                ' With sTyle 1 and an empty value, the placeholder is left untouched.
                If sTyle <> 1 Or (sTyle = 1 And sPsn <> "") Then '当有审核时需要赋值
                    ' Only the OfficeSign call for the array's last index passes True in the final
                    ' argument; if that signer does not qualify, no call in the loop passes True.
                    If loc = UBound(arrSigPsn) Then
                        r = SignProcess.OfficeSign(strFile, sPsn, sID, txt_Rev, Err_Message, True)
                    Else
                        r = SignProcess.OfficeSign(strFile, sPsn, sID, txt_Rev, Err_Message, False)
                    End If
                End If

                ' The listed codes from -5 to 0 mark failure; 1 and any other code leave the
                ' result True.
                If r <> 1 Then
                    If r = -1 Then
                        OfficeSignProcess = False
                    ElseIf r = 0 Then
                        OfficeSignProcess = False
                    ElseIf r = -2 Then
                        OfficeSignProcess = False
                    ElseIf r = -3 Then
                        OfficeSignProcess = False
                    ElseIf r = -4 Then
                        OfficeSignProcess = False
                    ElseIf r = -5 Then
                        OfficeSignProcess = False
                    End If
                End If
            End If
        Next loc
    End Function


    ''' <summary>
    ''' Opens the file through EBInfo only to read its paper scale string m, then closes it. It then
    ''' appends a sidecar text file beside the drawing, for example "D:\a\b.exb" becomes
    ''' "D:\a\b.txt". The sidecar holds a header line, then m, then a step line and a value line for
    ''' each signer, where date steps keep signPsn and other steps use the person name. sTyle is not
    ''' read, and nothing is returned.
    ''' </summary>
    Private Shared Function CAXASignProcess(ByVal strFile As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sTyle As Integer = 3) As String

        Dim i As Integer
        Dim myEBInfo As New CAXAINFOLib.EBInfo
        myEBInfo.OpenFile(strFile)
        Dim txtFile As String
        Dim mystream As StreamWriter

        Dim scale As Double
        Dim m As String
        Dim dblPageSize As Double

        myEBInfo.GetPaperSizeAndScale(dblPageSize, scale, m)
        myEBInfo.CloseFile()
        txtFile = Left(strFile, InStrRev(strFile, ".")) & "txt"
        mystream = My.Computer.FileSystem.OpenTextFileWriter(txtFile, True, Text.Encoding.GetEncoding("gb2312"))
        mystream.WriteLine("evvovo" & ResourceComm.GetResourceInfo("C_FigureProportional"))
        mystream.WriteLine(m)
        For i = 1 To UBound(arrSigPsn)
            mystream.WriteLine(arrSigPsn(i).signStep)
            If Microsoft.VisualBasic.Right(arrSigPsn(i).signStep, 2) = ResourceComm.GetResourceInfo("C_date") Then
                mystream.WriteLine(arrSigPsn(i).signPsn)
            Else
                mystream.WriteLine(g_Person.GetPsnName(arrSigPsn(i).signPsn))
            End If
        Next i

        mystream.Close()
    End Function


    ''' <summary>
    ''' Each signer gives two KmA_SignatureToFile calls: the first uses the resource C_Design role
    ''' with an empty value, and the second uses the step as role and signPsn as value. Date steps
    ''' pass the literal "wtd" as user name. Return codes are overwritten and discarded, and nothing
    ''' is returned.
    ''' </summary>
    Private Shared Function GxkSignProcess(ByVal strFile As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sTyle As Integer = 3) As String

        Dim i As Integer, r As Integer

        For i = 1 To UBound(arrSigPsn) '开始处理文件
            If Microsoft.VisualBasic.Right(arrSigPsn(i).signStep, 2) <> ResourceComm.GetResourceInfo("C_date") Then
                r = KmA_SignatureToFile(strFile, ResourceComm.GetResourceInfo("C_Design"), arrSigPsn(i).signPsn, 1, arrSigPsn(i).signStep, "")
                r = KmA_SignatureToFile(strFile, arrSigPsn(i).signStep, arrSigPsn(i).signPsn, 1, arrSigPsn(i).signStep, arrSigPsn(i).signPsn)
            Else
                r = KmA_SignatureToFile(strFile, ResourceComm.GetResourceInfo("C_Design"), "wtd", 1, arrSigPsn(i).signStep, "")
                r = KmA_SignatureToFile(strFile, arrSigPsn(i).signStep, "wtd", 1, arrSigPsn(i).signStep, arrSigPsn(i).signPsn)
            End If
        Next

    End Function


    Private Shared Function SolidWorksSignProcess(ByVal strFile As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sTyle As Integer = 3) As String

        Dim i As Integer
        Dim txtFile As String
        Dim mystream As StreamWriter
        txtFile = Left(strFile, InStrRev(strFile, ".")) & "txt"

        mystream = My.Computer.FileSystem.OpenTextFileWriter(txtFile, True, Text.Encoding.GetEncoding("gb2312"))

        For i = 1 To UBound(arrSigPsn)
            mystream.WriteLine(arrSigPsn(i).signStep)
            If Microsoft.VisualBasic.Right(arrSigPsn(i).signStep, 2) = ResourceComm.GetResourceInfo("C_date") Then
                mystream.WriteLine(arrSigPsn(i).signPsn)
            Else
                mystream.WriteLine(g_Person.GetPsnName(arrSigPsn(i).signPsn))
            End If
        Next i

        mystream.Close()
    End Function


    ''' <summary>
    ''' Appends one block per drw file to the shared filetemp\signinfos.txt under APPLICATIONPATH.
    ''' Each block has a FILEPATH line, a MODFILEPATH line, one "SIGN,step,1,value" line per signer,
    ''' and a blank separator line. For example, one signer gives "SIGN,S1,1,N1". The sign flag is
    ''' always "1" and sTyle is not read.
    ''' </summary>
    Private Shared Function ProeSignProcess(ByVal strFile As String, ByVal strModFile As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sTyle As Integer = 3) As String

        Dim foldPath As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", "APPLICATIONPATH", "")
        foldPath &= "\filetemp\"
        Dim txtFile As String = foldPath & "signinfos.txt"
        Dim mystream As StreamWriter
        Dim i As Integer

        ' Only the first drw file of a batch deletes the previous file, so blocks accumulate
        ' across the rest of the batch.
        If Not bFirst Then
            If Not My.Computer.FileSystem.DirectoryExists(foldPath) Then
                My.Computer.FileSystem.CreateDirectory(foldPath)
            End If
            If My.Computer.FileSystem.FileExists(txtFile) Then
                Kill(txtFile)
            End If
            bFirst = True
        End If

        mystream = My.Computer.FileSystem.OpenTextFileWriter(txtFile, True, Text.Encoding.GetEncoding("gb2312"))

        Dim psnName, stepNo As String
        Dim strLine, sign As String
        Dim totalNum As Integer

        mystream.WriteLine("FILEPATH," & strFile)
        mystream.WriteLine("MODFILEPATH," & strModFile)

        For i = 1 To UBound(arrSigPsn)
            stepNo = arrSigPsn(i).signStep
            sign = "1"
            If Microsoft.VisualBasic.Right(arrSigPsn(i).signStep, 2) = ResourceComm.GetResourceInfo("C_date") Then
                psnName = arrSigPsn(i).signPsn
            Else
                psnName = g_Person.GetPsnName(arrSigPsn(i).signPsn)
            End If

            strLine = "SIGN," & stepNo & "," & sign & "," & psnName
            mystream.WriteLine(strLine)
        Next i
        mystream.WriteLine("")

        mystream.Close()
    End Function


    ''' <summary>
    ''' Parses structure.mod into a sheet size and layout items, then has transLocation map them
    ''' onto strFile. A non-empty err_msg is returned at once. Otherwise each located item is filled
    ''' from the signer with the same step, unmatched items are dropped, and signSchFile writes the
    ''' remaining items. The text collected in binaryText is returned, and PrintDocSign appends it
    ''' to the summary.
    ''' </summary>
    Private Shared Function ProtelSignProcess(ByVal strFile As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sType As Integer = 3) As String

        Dim strModFile As String = My.Application.Info.DirectoryPath & "\structure.mod"

        Dim signSch As New ProtelAD6SignAddin.SignProtelSch

        Dim szSch As System.Drawing.Size
        Dim baseSgnInfo, filesign As ProtelAD6SignAddin.ImpModItem
        Dim allItemInfo As ArrayList
        Dim err_msg As String

        signSch.ParseMod(strModFile, szSch, baseSgnInfo, filesign, allItemInfo)
        Dim tmpArray As ArrayList = signSch.transLocation(strFile, szSch, baseSgnInfo, filesign, allItemInfo, err_msg)
        If Not String.IsNullOrEmpty(err_msg) Then Return err_msg & vbCrLf
        Dim i, j As Integer

        ' The loop runs backwards so that RemoveAt(i) never shifts items that are still to be
        ' visited.
        For i = tmpArray.Count - 1 To 0 Step -1   '循环将所有的文档上有的图章信息赋上值
            Dim tempSgn As ProtelAD6SignAddin.SgnInfo
            tempSgn = tmpArray(i)
            Dim bIsHasSgn As Boolean = False
            For j = 1 To UBound(arrSigPsn)
                If arrSigPsn(j).signStep = tempSgn.strItemName Then     '先确保图章和图章信息的步骤一致
                    If Right(arrSigPsn(j).signStep, 2) = ResourceComm.GetResourceInfo("C_date") Then    '如果该控件是日期的话
                        tempSgn.flagSgnType = 1    '1表示签章
                        tempSgn.strTxtContent = arrSigPsn(j).signPsn
                    Else   '如果控件不为签审日期的话
                        ' With sType 1 and no image path, Exit For leaves bIsHasSgn False and the
                        ' item is removed. With an sType outside 1 to 3, nothing is assigned but
                        ' the item is still kept.
                        Select Case sType
                            Case 1    '当按照文件类型处理时
                                If arrSigPsn(j).signPath <> "" Then
                                    tempSgn.flagSgnType = 0   '0表示图形
                                    tempSgn.strFullPath = arrSigPsn(j).signPath
                                    tempSgn.strFileName = My.Computer.FileSystem.GetName(arrSigPsn(j).signPath)
                                Else
                                    bIsHasSgn = False    '如果该图章没有内容则不做任何处理
                                    Exit For
                                End If
                            Case 2   '当按照姓名文字处理时
                                tempSgn.flagSgnType = 1   '1表示签章
                                tempSgn.strTxtContent = g_Person.GetPsnName(arrSigPsn(j).signPsn)  '取得用户名
                            Case 3   '都打印的时候
                                If arrSigPsn(j).signPath <> "" Then
                                    tempSgn.flagSgnType = 0   '0表示图形
                                    tempSgn.strFullPath = arrSigPsn(j).signPath
                                    tempSgn.strFileName = My.Computer.FileSystem.GetName(arrSigPsn(j).signPath)
                                Else
                                    tempSgn.flagSgnType = 1   '1表示签章
                                    tempSgn.strTxtContent = g_Person.GetPsnName(arrSigPsn(j).signPsn)  '取得用户名
                                End If
                        End Select
                    End If
                    bIsHasSgn = True
                    Exit For
                End If
            Next
            If bIsHasSgn = False Then
                tmpArray.RemoveAt(i)
            End If
        Next

        Dim CommandOutput As String
        Dim binaryText As New System.Text.StringBuilder

        signSch.signSchFile(strFile, tmpArray, Nothing, CommandOutput, binaryText)

        Return binaryText.ToString
    End Function


End Class

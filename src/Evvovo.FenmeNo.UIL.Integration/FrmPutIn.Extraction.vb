' Extraction helpers for FrmPutIn that turn captured drawing and bill-of-materials data into form
' state. ProcessDocBom splits the shared strDocBom string into a two-row table kept in cfgCols.
' CatchFilesInfo picks temporary title and BOM paths by the file's last three characters and runs
' UilCommFunc.CatchProcess on them. It leaves those paths in the shared fields strItemFilename,
' strBomFileName and, for sch files, schBomFilename for later reading. TranslateJT runs the batch
' translator found under UGII_BASE_DIR on one file, writes its output beside that file, and
' returns failures as resource messages instead of raising.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.DEL.SystemParameter

Partial Public Class FrmPutIn
    Inherits CustomForm

#Region "处理物料明细表字符串"

    Private Sub ProcessDocBom()
        ' Records are separated by "<$@$>" and each splits at "@->" into two cells, so
        ' "A@->B<$@$>C@->D" gives TempCell(0,0)="A", (1,0)="B", (0,1)="C", (1,1)="D".
        Dim d() As String = Split(strDocBom, "<$@$>")
        Dim TempCell(,) As String
        ReDim TempCell(1, UBound(d))
        Dim I As Integer, s As String
        For I = 0 To UBound(d)      '暂时只取知识卡片中的包含"物料明细表的.doc,xls,ppt文件的物料明细表"
            s = d(I)
            TempCell(0, I) = Split(s, "@->")(0)
            TempCell(1, I) = Split(s, "@->")(1)
        Next I
        ' cfgCols is rebuilt on each call and holds this one array as its only item.
        cfgCols = New Collection
        cfgCols.Add(TempCell)
    End Sub
#End Region

#Region "通过翻译插件翻译指定文件"
    ''' <summary>
    ''' 通过翻译插件翻译指定文件
    ''' </summary>
    ''' <param name="fileName">文件全名</param>
    ''' <returns>"" 成功；否则为失败原因</returns>
    ''' <remarks></remarks>
    Private Function TranslateJT(ByVal fileName As String) As String

        '翻译组件路径
        Dim jtpath As String = CStr(My.Computer.Registry.GetValue( _
            "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Control\Session Manager\Environment", _
            "UGII_BASE_DIR", ""))
        ' A non-empty return is the failure reason; callers treat "" alone as success.
        If String.IsNullOrEmpty(jtpath) Then
            Return GetResourceInfo("M_NUGNJT")
        End If

        '翻译组件
        Dim exePath As String = jtpath & "PVTRANS\run_ugtopv.bat"
        ' jtpath is joined directly to the relative path, so the registry value must end with a
        ' backslash for this check to find the file.
        If Not My.Computer.FileSystem.FileExists(exePath) Then
            Return GetResourceInfo("M_NJTNJT")
        End If

        '翻译组件配置文件
        Dim configPath As String = jtpath & "PVTRANS\tessUG.config"
        If Not My.Computer.FileSystem.FileExists(configPath) Then
            Return GetResourceInfo("M_NJTFileNJT")
        End If

        '输出路径
        Dim outputdir As String = Strings.Left(fileName, InStrRev(fileName, "\") - 1)

        '调用run_ugtopv.bat来转换排版文件
        'run_ugtopv.bat zfj.exp -honour_structure  -config="D:\UGII\PVTRANS\tessUG.config" -force_output_dir="D:\UGII"
        Dim startInfo As New System.Diagnostics.ProcessStartInfo(exePath, _
        """" & fileName & """ -honour_structure " & _
           " -config=""" & configPath & """ -force_output_dir=""" & outputdir & """")

        startInfo.WindowStyle = ProcessWindowStyle.Hidden
        Dim translateProcess As Process
        translateProcess = Process.Start(startInfo)
        ' Blocks the calling thread until the batch ends, and "" is then returned whatever the
        ' translator produced.
        translateProcess.WaitForExit()
        translateProcess.Dispose()
        Return ""
    End Function
#End Region

#Region "抓取零件信息,并返回物料清单及标题栏所在路径"

    Private Function CatchFilesInfo(ByVal strFile As String) As Boolean
        ' Only the last three characters are compared, lowercased below, so "PART.DWG" matches the
        ' "dwg" branch.
        Dim strExt As String = Strings.Right(strFile, 3)
        CatchFilesInfo = False
        ' Any runtime error, such as Kill failing on a locked file, jumps to errhand, which shows
        ' a message and returns False.
        On Error GoTo errhand
        If LCase(strExt) = "dwg" Or LCase(strExt) = "exb" Then
            strBomFileName = "c:\bom123.bom"
            strItemFilename = "c:\title123.tle"
            ' Old output is deleted first so that any file present after the capture comes from
            ' this run.
            If My.Computer.FileSystem.FileExists(strItemFilename) Then
                Kill(strItemFilename)
            End If
            If My.Computer.FileSystem.FileExists(strBomFileName) Then
                Kill(strBomFileName)
            End If
            If UilCommFunc.CatchProcess(strFile, strItemFilename, strBomFileName, "") = "" Then
                Return True
            Else
                GoTo errhand
            End If
        ElseIf LCase(strExt) = "gwd" Then
            strItemFilename = "c:\title123.~mp"
            strBomFileName = "c:\billd123.~mp"
            If My.Computer.FileSystem.FileExists(strItemFilename) Then
                Kill(strItemFilename)
            End If
            If My.Computer.FileSystem.FileExists(strBomFileName) Then
                Kill(strBomFileName)
            End If
            If UilCommFunc.CatchProcess(strFile, strItemFilename, strBomFileName, "") = "" Then
                Return True
            Else
                GoTo errhand
            End If
        ElseIf LCase(strExt) = "sch" Then
            strSchFilename = strFile
            ' Unlike the other branches, this one reuses whatever title and BOM paths the fields
            ' already hold and passes docTypeId.
            If UilCommFunc.CatchProcess(strFile, strItemFilename, strBomFileName, docTypeId) = "" Then
                ' The capture's c:\ files by their full path: off Windows c: is a folder in the working
                ' directory, which a file check finds only so.
                strItemFilename = IO.Path.GetFullPath(strItemFilename)
                strBomFileName = IO.Path.GetFullPath(strBomFileName)
                ' Keeps the sch BOM path apart from strBomFileName, which later captures
                ' overwrite.
                schBomFilename = strBomFileName
                Return True
            Else
                GoTo errhand
            End If
        ElseIf LCase(strExt) = "gxk" Then
            ' When SjVer is off, nothing runs and the function falls through to return False
            ' without a message.
            If g_ClientConfig.SjVer Then
                strItemFilename = "c:\title123.tle"
                strBomFileName = "c:\bom123.bom"
                If UilCommFunc.CatchProcess(strFile, strItemFilename, strBomFileName, "") = "" Then
                    Return True
                Else
                    ' Unlike the dwg, exb, gwd and sch branches, this failure shows no message.
                    Return False
                End If
            End If
        End If
        ' Extensions matching no branch return the False set at the start, silently.
        Exit Function
errhand:
        MsgBox(GetResourceInfo("M_ExtractFailCkSOr") & "具体原因：" & Err.Description, MsgBoxStyle.Information)
        Return False
    End Function


#End Region

End Class

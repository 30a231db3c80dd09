' Applies signature images or signature text to Word and Excel files through Office automation,
' and searches such files for marker tags and form attributes. OfficeSign and
' OfficeFormGridSignForNet check their inputs and pick Word or Excel from the file extension. They
' then hand off to WordSign/ExcelSign or WordFormSign/ExcelFormSign, which open the file in a
' visible Office instance and call the matching macro helper. The ByRef msOffice value carries the
' Office application name between calls: while it is Nothing and officeCloseTag is False, an
' instance is opened, and once it is set, later calls reuse that session. A call with
' officeCloseTag True saves and closes through the stored wordApp/wordDoc or
' excelApp/excelWorkbook references. The tag and attribute lookups open their own instance, then
' search, save, close and quit within a single call.
Imports System.Reflection

Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word

Imports Evvovo.FenmeNo.Common.Resource

Public Class SignProcess

    ''' <summary>
    ''' Registry subkey under HKEY_LOCAL_MACHINE; GetPathAPPName appends an executable name such as
    ''' "Winword.exe" to it to tell whether that Office program is registered.
    ''' </summary>
    Public Const APP_OFFICE As String = "software\microsoft\windows\currentversion\app paths\"

#Region "单个Office印章"
    '******************************************
    '单个印章
    '返回：-5 非文档附件
    '返回：-4 签字信息为空,未设置印章提示信息
    '返回：-3 无对应印章图片
    '返回：-2 无附件
    '返回：-1 文档被加密
    '返回：0  打开Office出错
    '返回：1  签字成功
    '******************************************
    Public Shared Function OfficeSign(ByVal signFile As String, ByVal signPIC As String, ByVal signString As String, ByVal officeProsInfo As String, ByRef msOffice As Object, ByVal officeCloseTag As Boolean) As Integer

        Try
            ' The result starts at 1, so any path that leaves without reassigning it, such as the
            ' Exit Function for a missing Word picture, reports 1.
            OfficeSign = 1
            ' Dir returns an empty string when nothing matches the path, so a missing document
            ' gives -2 before any Office work starts.
            If Dir(signFile) = "" Then
                Return -2
            End If
            ' A signPIC containing a drive separator is treated as an image path and skips the
            ' text checks; any other value means text signing, which needs signString and a
            ' passing OfficeFileCheck.
            If InStr(signPIC, ":\") > 0 Then
                If Dir(signPIC) = "" Then
                    If Trim(signPIC) = "" Then
                        Return -3
                    End If
                End If
            Else
                If signString = "" Then
                    Return -4
                End If
                If OfficeFileCheck(signFile, signString) = False Then
                    Return -1
                End If
            End If

            '设置office窗口打开
            If IsFileType(signFile) = "word" Then
                ' Word image signing needs the picture file to exist; if it is absent, Exit
                ' Function returns the initial 1 without calling WordSign.
                If InStr(signPIC, ":\") > 0 Then
                    If Dir(signPIC) = "" Then
                        Exit Function
                    End If
                    OfficeSign = WordSign(signFile, signPIC, signString, True, officeProsInfo, msOffice, officeCloseTag)
                Else
                    OfficeSign = WordSign(signFile, signPIC, signString, False, officeProsInfo, msOffice, officeCloseTag)
                End If
            ElseIf IsFileType(signFile) = "excel" Then
                ' For Excel the image-or-text choice depends only on whether signPIC names an
                ' existing file, so a path that does not exist is signed in text mode.
                If System.IO.File.Exists(signPIC) Then
                    OfficeSign = ExcelSign(signFile, signPIC, signString, True, officeProsInfo, msOffice, officeCloseTag)
                Else
                    OfficeSign = ExcelSign(signFile, signPIC, signString, False, officeProsInfo, msOffice, officeCloseTag)
                End If
            ElseIf IsFileType(signFile) = "" Then
                Return -5
            End If
        Catch ex As Exception
            ' Exceptions are shown to the user and not rethrown. The caller receives 0.
            MsgBox(ResourceComm.GetResourceInfo("M_OfficeSignaturePoint") & ex.Message, MsgBoxStyle.Exclamation)
            OfficeSign = 0
        End Try
    End Function
#End Region

#Region "Office表格签字"
    ''' <summary>
    ''' Grid signing for Word or Excel: signValue holds the picture entries joined by "&lt;$$&gt;",
    ''' and the target file must exist and signString must be non-empty before the form-sign helpers
    ''' run.
    ''' </summary>
    Public Shared Function OfficeFormGridSignForNet(ByVal signFile As String, ByVal bFirst As Boolean, ByVal signValue As String, ByVal signString As String, ByVal officeProsInfo As String, ByRef msOffice As Object, ByVal officeCloseTag As Boolean) As Integer

        OfficeFormGridSignForNet = 1
        Dim aSignValue() As String
        Try

            If Dir(signFile) = "" Then
                Return -2
            End If
            If signString = "" Then
                Return -4
            End If
            If OfficeFileCheck(signFile, signString) = False Then
                Return -1
            End If

            Dim aPic As New Collection
            ' Example: "a.png<$$>b.png<$$>" splits into "a.png", "b.png" and "", so UBound is 2.
            aSignValue = Split(signValue, "<$$>")
            ' The loop stops one short of UBound, so only entries followed by a delimiter are
            ' added; in the example above that is two pictures, and "a<$$>b" would add only "a".
            For i As Integer = 0 To UBound(aSignValue) - 1
                aPic.Add(aSignValue(i))
            Next
            '设置office窗口打开
            If IsFileType(signFile) = "word" Then
                ' Both branches pass signType False, so grid signing always runs the macro helpers
                ' in their False mode.
                OfficeFormGridSignForNet = WordFormSign(signFile, bFirst, aPic, signString, False, officeProsInfo, msOffice, officeCloseTag)
            ElseIf IsFileType(signFile) = "excel" Then
                OfficeFormGridSignForNet = ExcelFormSign(signFile, bFirst, aPic, signString, False, officeProsInfo, msOffice, officeCloseTag)
            ElseIf IsFileType(signFile) = "" Then
                Return -5
            End If

        Catch ex As Exception
            ' Exceptions are shown to the user and not rethrown. The caller receives 0.
            MsgBox("Office网格签字.Net提示：" & ex.Message, MsgBoxStyle.Exclamation)
            OfficeFormGridSignForNet = 0
        End Try
    End Function
#End Region

#Region "Word及Execel"

    ''' <summary>
    ''' Opens Word when needed, runs WordMacro on the session named by msWord, and optionally saves,
    ''' closes and quits; returns 1 on success.
    ''' </summary>
    Private Shared Function WordSign(ByVal signFile As String, ByVal signPIC As String, ByVal signString As String, ByVal signType As Boolean, ByVal officeProsInfo As String, ByRef msWord As Object, ByVal officeCloseTag As Boolean) As Integer
        Try

            ' Opening happens only when the caller is not closing and has no session yet; with
            ' officeCloseTag True, the save and close below act on whatever wordApp and wordDoc
            ' hold from an earlier call.
            If officeCloseTag = False And msWord Is Nothing Then
                Dim pathName As String
                pathName = GetPathAPPName("Winword.exe")
                If pathName = "" Then
                    ' In this Integer function False converts to 0, so an unregistered Word yields
                    ' 0.
                    Return False
                End If
                wordApp = New Word.Application
                Dim missingValue As Object
                Dim isReadOnly As Boolean = False, visible As Boolean = True
                missingValue = System.Reflection.Missing.Value
                wordDoc = wordApp.Documents.Open(signFile, missingValue, isReadOnly, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, visible)
                wordDoc.Activate()  '文件置前
                wordApp.Visible = True
                ' Storing the application name in the ByRef argument makes the caller's value
                ' non-Nothing, so the next call with the same variable skips opening.
                msWord = wordApp.Name
            End If

            If signType Then
                WordMacro(msWord, signFile, signPIC, signString, True)
            Else
                WordMacro(msWord, signFile, signPIC, signString, False)
            End If

            WordSign = 1
            ' The document is saved explicitly before the close, so the do-not-save option drops
            ' nothing; the instance is then quit and the reference cleared, and a collection is
            ' forced so the released COM wrappers can be finalised.
            If officeCloseTag Then
                wordDoc.Save()
                wordDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                wordApp.Quit()
                wordApp = Nothing
                GC.Collect()
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_WordSignaturePoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function

#Region "EXCEL"
    ''' <summary>
    ''' The Excel counterpart of WordSign, with the same open-once, reuse-by-name and close-on-tag
    ''' rules, using excelApp and excelWorkbook.
    ''' </summary>
    Private Shared Function ExcelSign(ByVal signFile As String, ByVal signPIC As String, ByVal signString As String, ByVal signType As Boolean, ByVal officeProsInfo As String, ByRef msExcel As Object, ByVal officeCloseTag As Boolean) As Integer
        Try
            If officeCloseTag = False And msExcel Is Nothing Then
                Dim pathName As String
                pathName = GetPathAPPName("EXCEL.EXE")
                If pathName = "" Then
                    Return False
                End If

                ' A separate handler for opening lets a failed launch or open return 0 with its
                ' own message instead of the general signing message.
                Try

                    excelApp = New Excel.Application
                    ' An open failure shows a message and returns 0.
                    excelWorkbook = excelApp.Workbooks.Open(signFile, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
                    excelApp.Visible = True
                    msExcel = excelApp.Name
                Catch ex As Exception
                    MsgBox(ResourceComm.GetResourceInfo("M_OpenExcelPoint") & ex.Message, MsgBoxStyle.Exclamation)
                    Return 0
                End Try

            End If
            If signType Then
                ExcelMacro(msExcel, signFile, signPIC, signString, True)
            Else
                ExcelMacro(msExcel, signFile, signPIC, signString, False)
            End If

            ExcelSign = 1

            ' Saves, closes the workbook with default options, quits Excel and forces a
            ' collection, as WordSign does for Word.
            If officeCloseTag Then
                excelWorkbook.Save()
                excelWorkbook.Close(Missing.Value, Missing.Value, Missing.Value)
                excelApp.Quit() '退出
                excelApp = Nothing
                GC.Collect()
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ExcelSignaturePoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function
#End Region

#Region "Word及Execel按表格签字"

    ''' <summary>
    ''' Grid-signing driver for Word: it reuses or opens a Word session, checks the file with
    ''' IsWordSignFile, and passes the picture collection and bFirst to WordFormMacro.
    ''' </summary>
    Private Shared Function WordFormSign(ByVal signFile As String, ByVal bFirst As Boolean, ByVal signPIC As Collection, ByVal signString As String, ByVal signType As Boolean, ByVal officeProsInfo As String, ByRef msWord As Object, ByVal officeCloseTag As Boolean) As Integer
        Try
            If officeCloseTag = False And msWord Is Nothing Then
                Dim pathName As String = ""
                pathName = GetPathAPPName("Winword.exe")
                If pathName = "" Then
                    Return False
                End If

                Dim i As Integer = 0
                Dim mypro(), pro As Process
                '定义一个process类型的数组
                mypro = Process.GetProcesses()

                ' If any process named WINWORD is running, msWord is set to "Microsoft Word" and
                ' no document is opened here, so WordFormMacro works against that already running
                ' Word.
                For Each pro In mypro
                    If (pro.ProcessName = "WINWORD") Then
                        msWord = "Microsoft Word"
                        i = i + 1
                        Exit For
                    End If
                Next

                If i = 0 Then
                    wordApp = New Word.Application
                    Dim missingValue As Object
                    Dim isReadOnly As Boolean = False, visible As Boolean = True
                    missingValue = System.Reflection.Missing.Value
                    wordDoc = wordApp.Documents.Open(signFile, missingValue, isReadOnly, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, visible)
                    wordDoc.Activate()  '文件置前
                    wordApp.Visible = True
                    msWord = wordApp.Name
                End If
            End If
            ' A file that IsWordSignFile rejects returns -1 and skips the macro, but the close
            ' step below still runs when officeCloseTag is set.
            If IsWordSignFile(msWord, signFile, signString) = False Then
                WordFormSign = -1
            Else
                If signType Then
                    WordFormMacro(msWord, signFile, bFirst, signPIC, signString, True)
                Else
                    WordFormMacro(msWord, signFile, bFirst, signPIC, signString, False)
                End If

                WordFormSign = 1
            End If
            ' Unlike WordSign, this saves and closes only the document held in wordDoc and leaves
            ' the Word application running.
            If officeCloseTag Then
                wordDoc.Save()
                wordDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_WordGridSignaturePoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function

#Region "EXCEL按表格签字"
    ''' <summary>
    ''' Grid-signing driver for Excel, mirroring WordFormSign: it detects a running EXCEL process,
    ''' checks the file with IsExcelSignFile and fills rows through ExcelFormFixRow.
    ''' </summary>
    Private Shared Function ExcelFormSign(ByVal signFile As String, ByVal bFirst As Boolean, ByVal signPIC As Collection, ByVal signString As String, ByVal signType As Boolean, ByVal officeProsInfo As String, ByRef msExcel As Object, ByVal officeCloseTag As Boolean) As Integer
        Try
            If officeCloseTag = False And msExcel Is Nothing Then
                Dim pathName As String = ""
                pathName = GetPathAPPName("EXCEL.EXE")
                If pathName = "" Then
                    Return False
                End If

                Dim i As Integer = 0
                Dim mypro(), pro As Process
                '定义一个process类型的数组
                mypro = Process.GetProcesses()

                ' A running Excel sets msExcel to "Microsoft Excel" and skips opening, so the
                ' signing acts on that instance's workbooks.
                For Each pro In mypro
                    If (pro.ProcessName = "EXCEL") Then
                        msExcel = "Microsoft Excel"
                        i = i + 1
                        Exit For
                    End If
                Next

                If i = 0 Then
                    excelApp = New Excel.Application
                    excelWorkbook = excelApp.Workbooks.Open(signFile, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
                    excelApp.Visible = True
                    msExcel = excelApp.Name
                End If

            End If

            If IsExcelSignFile(msExcel, signFile, signString) = False Then
                ExcelFormSign = -1
            Else
                If signType Then
                    ExcelFormFixRow(msExcel, signFile, bFirst, signPIC, signString, True)
                Else
                    ExcelFormFixRow(msExcel, signFile, bFirst, signPIC, signString, False)
                End If

                ExcelFormSign = 1
            End If

            ' Saving and closing go through the active workbook of excelApp rather than the stored
            ' excelWorkbook, and Excel itself is not quit.
            If officeCloseTag Then
                excelApp.ActiveWorkbook.Save()
                excelApp.ActiveWorkbook.Close(Missing.Value, Missing.Value, Missing.Value)
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ExcelGridSignaturePoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Function
#End Region

#End Region

#End Region

#Region "公用函数"
    '***************************
    '检测office文件
    '***************************
    Private Shared Function OfficeFileCheck(ByVal officeFile As String, ByVal signString As String) As Boolean
        ' Returns True for every file and signString, so the -1 branches that depend on it in the
        ' public signers are not taken.
        OfficeFileCheck = True
    End Function


    '***************************8
    '返回文件类型
    '返回Word：word
    '返回EXCEL：excel
    '返回空：非附件
    '***************************8
    Private Shared Function IsFileType(ByVal signFile As String) As String

        Dim fType As String
        ' The extension is everything after the last dot, lower-cased: for "C:\f\Report.DOCX",
        ' InStrRev gives the dot position, Right takes the last 4 characters and "docx" maps to
        ' "word"; with no dot, InStrRev is 0 and the whole string is compared.
        fType = LCase(Strings.Right(signFile, Len(signFile) - InStrRev(signFile, ".")))
        If fType = "doc" Or fType = "docx" Then
            IsFileType = "word"
            ' Resetting the attributes to normal clears flags such as read-only, so the later Save
            ' calls can write the file; this happens whenever the type is Word or Excel.
            SetAttr(signFile, vbNormal)
        ElseIf fType = "xls" Or fType = "xlsx" Then
            IsFileType = "excel"
            SetAttr(signFile, vbNormal)
        Else
            IsFileType = ""
        End If
    End Function


    '获取对应应用程序的完整路径
    Private Shared Function GetPathAPPName(ByVal appName As String) As String
        ' The default value of the App Paths key is read with "" as the fallback, and Trim turns a
        ' missing key (Nothing) into "", so "" means not registered.
        GetPathAPPName = Trim(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & APP_OFFICE & appName, "", ""))
    End Function

#End Region

#Region "获取tipdm标签"
    ''' <summary>
    ''' Opens the file in a new Office instance, asks FindWordTag or FindExcelTag for the
    ''' "&lt;fenmeno_" marker, then saves, closes and quits; other file types return "".
    ''' </summary>
    Public Shared Function GetFenmenoTag(ByVal temFileString As String) As String

        Try
            Dim fType As String

            ' Knowing the type first decides which Office program is started, and it also clears
            ' the file's attributes.
            fType = IsFileType(temFileString)
            If fType = "word" Then
                wordApp = New Word.Application
                Dim missingValue As Object
                Dim isReadOnly As Boolean = False, visible As Boolean = True
                missingValue = System.Reflection.Missing.Value
                wordDoc = wordApp.Documents.Open(temFileString, missingValue, isReadOnly, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, visible)
                wordDoc.Activate()  '文件置前
                Dim msWord As Object
                msWord = wordApp.Name
                ' Searches the document for the "<fenmeno_" marker and returns what
                ' FindWordTag reports.
                GetFenmenoTag = FindWordTag(msWord, temFileString, "<fenmeno_")
                wordDoc.Save()
                wordDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                wordApp.Quit()
                wordApp = Nothing
                GC.Collect()
            ElseIf fType = "excel" Then
                ' The Excel path never sets Visible, so the workbook is searched in a hidden
                ' instance.
                excelApp = New Excel.ApplicationClass
                excelWorkbook = excelApp.Workbooks.Open(temFileString, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
                Dim msExcel As Object
                msExcel = excelApp.Name
                ' Searches the workbook for the "<fenmeno_" marker and returns what
                ' FindExcelTag reports.
                GetFenmenoTag = FindExcelTag(msExcel, temFileString, "<fenmeno_")
                excelWorkbook.Save()
                excelWorkbook.Close(Missing.Value, Missing.Value, Missing.Value)
                excelApp.Quit()
                excelApp = Nothing
                GC.Collect()
            Else
                GetFenmenoTag = ""
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_GetTModAllFenmenoId") & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Function
#End Region

#Region "检测是否有对应的标识值"

    ''' <summary>
    ''' Checks whether one form attribute is present, using FindWordFormAttr or FindExcelFormAttr in
    ''' a new instance that is closed and quit afterwards.
    ''' </summary>
    Public Shared Function IsExistFormAttr(ByVal sFile As String, ByVal sFormAttr As String) As Boolean
        Try
            Dim fType As String

            fType = IsFileType(sFile)
            If fType = "word" Then
                wordApp = New Word.Application
                Dim missingValue As Object
                Dim isReadOnly As Boolean = False, visible As Boolean = True
                missingValue = System.Reflection.Missing.Value
                wordDoc = wordApp.Documents.Open(sFile, missingValue, isReadOnly, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, visible)
                wordDoc.Activate()  '文件置前
                Dim msWord As Object
                msWord = wordApp.Name
                IsExistFormAttr = FindWordFormAttr(msWord, sFile, sFormAttr)
                wordDoc.Save()
                wordDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                wordApp.Quit()
                wordApp = Nothing
                GC.Collect()
            ElseIf fType = "excel" Then
                excelApp = New Excel.ApplicationClass
                excelWorkbook = excelApp.Workbooks.Open(sFile, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
                Dim msExcel As Object
                msExcel = excelApp.Name
                IsExistFormAttr = FindExcelFormAttr(msExcel, sFile, sFormAttr)
                excelWorkbook.Save()
                excelWorkbook.Close(Missing.Value, Missing.Value, Missing.Value)
                excelApp.Quit()
                excelApp = Nothing
                GC.Collect()
            Else
                IsExistFormAttr = False
            End If
        Catch ex As Exception
            IsExistFormAttr = False
        End Try


    End Function

    '******************************************************
    '功能：判断对应的标准十六进制数组是否设置
    '返回：func：true 存在 false:不存在
    '参数：ByRef sFormAttrCol() As String   A--标准十六进制数组名称 b--是否存在旧的tipdm_  标识X--对应的缩写
    '******************************************************
    Public Shared Function IsExistFormAttrCol(ByVal sFile As String, ByRef sFormAttrCol(,) As String) As Boolean
        ' Opens the file once and checks several attributes in the same session, marking the
        ' missing ones in the caller's array.
        Try
            Dim fType As String
            Dim i As Integer

            fType = IsFileType(sFile)
            If fType = "word" Then
                wordApp = New Word.Application
                Dim missingValue As Object
                Dim isReadOnly As Boolean = False, visible As Boolean = True
                missingValue = System.Reflection.Missing.Value
                wordDoc = wordApp.Documents.Open(sFile, missingValue, isReadOnly, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, missingValue, visible)
                wordDoc.Activate()  '文件置前
                Dim msWord As Object
                msWord = wordApp.Name
                ' Each column i holds one attribute: row 1 is the name searched for and row 2 is
                ' set to "0" when it is absent; found columns are left unchanged.
                For i = 0 To UBound(sFormAttrCol, 2)
                    ' The function value is overwritten on every pass, so it reports only the last
                    ' column: for found, missing, found it returns True while column 1 row 2
                    ' becomes "0".
                    IsExistFormAttrCol = FindWordFormAttr(msWord, sFile, sFormAttrCol(1, i))
                    If IsExistFormAttrCol = False Then
                        sFormAttrCol(2, i) = "0"
                    End If
                Next i
                wordDoc.Save()
                wordDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                wordApp.Quit()
                wordApp = Nothing
                GC.Collect()
            ElseIf fType = "excel" Then
                excelApp = New Excel.ApplicationClass
                excelWorkbook = excelApp.Workbooks.Open(sFile, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
                Dim msExcel As Object
                msExcel = excelApp.Name
                For i = 0 To UBound(sFormAttrCol, 2)
                    IsExistFormAttrCol = FindExcelFormAttr(msExcel, sFile, sFormAttrCol(1, i))
                    If IsExistFormAttrCol = False Then
                        sFormAttrCol(2, i) = "0"
                    End If
                Next i
                excelWorkbook.Save()
                excelWorkbook.Close(Missing.Value, Missing.Value, Missing.Value)
                excelApp.Quit()
                excelApp = Nothing
                GC.Collect()
            Else
                IsExistFormAttrCol = False
            End If
        Catch ex As Exception
            IsExistFormAttrCol = False
        End Try

    End Function

#End Region

End Class

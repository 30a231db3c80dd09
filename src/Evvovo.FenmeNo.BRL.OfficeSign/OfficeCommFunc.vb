' Finds tag text in the open Word document or Excel workbook and replaces it with a signature
' picture or signature text, or lists the tags and checks for attribute markers the file holds.
' Every method works through the shared wordApp or excelApp fields (the Excel fill methods also
' use excelWorkbook), so these must reference the running application and open file before any
' call. The Word methods search with the Selection's Find object, so each call moves the selection
' and the next call starts from wherever the last one left it. The Find methods return tags joined
' by "<$$>" or a Boolean; the Macro methods delete each tag, put the picture or text in its place
' and save the file.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl

Public Class OfficeCommFunc
    ''' <summary>
    ''' Shared Office objects read by every method; all callers share the same instances and the
    ''' same current selection or active cell.
    ''' </summary>
    Public Shared wordApp As Word.Application
    Public Shared wordDoc As Word.Document
    Public Shared excelApp As Excel.Application
    Public Shared excelWorkbook As Excel.Workbook

    ''' <summary>
    ''' Fills one tag with a list of entries: it finds the tag searching backward from the
    ''' selection, optionally adds table rows, then writes a picture or one text entry per line; it
    ''' returns False on any Office error.
    ''' </summary>
    Public Shared Function WordFormMacro(ByRef winWord As Object, ByVal signFile As String, ByVal bFirst As Boolean, ByVal signPIC As Collection, ByVal signString As String, ByVal signType As Boolean) As Boolean
        Dim i As Object
        WordFormMacro = True
        Try
            ' Scrolls the window to the top before searching.
            wordApp.ActiveWindow.ActivePane.VerticalPercentScrolled = 0
            wordApp.Selection.Find.ClearFormatting()
            ' Forward = False with wdFindContinue searches backward from the selection and wraps,
            ' matching whole words and ignoring case.
            With wordApp.Selection.Find
                '定义要找的内容
                .Text = signString
                '定义要替换的内容
                .Replacement.Text = ""
                '向前搜索
                .Forward = False
                ' 定义查找范围为当前文档
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                ' 是否区分大小写
                .MatchCase = False
                ' 是否全字匹配
                .MatchWholeWord = True
                .MatchByte = True
                '全方位搜索
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            ' 开始搜索
            wordApp.Selection.Find.Execute()
            '是否为第一个图片
            If (bFirst = True) Then
                ' With bFirst, one table row is added below for each entry after the first, so
                ' three entries add two rows; MoveLeft collapses the selection after each insert.
                For i = 1 To signPIC.Count - 1
                    Call wordApp.Selection.InsertRowsBelow(1)
                    Call wordApp.Selection.MoveLeft(1, 1)
                Next
                ' Inserting rows moves the selection off the tag, so the tag is searched again to
                ' reselect it before writing.
                wordApp.Selection.Find.ClearFormatting()
                With wordApp.Selection.Find
                    '定义要找的内容
                    .Text = signString
                    '定义要替换的内容
                    .Replacement.Text = ""
                    '向前搜索
                    .Forward = False
                    ' 定义查找范围为当前文档
                    .Wrap = Word.WdFindWrap.wdFindContinue
                    .Format = False
                    ' 是否区分大小写
                    .MatchCase = False
                    ' 是否全字匹配
                    .MatchWholeWord = True
                    .MatchByte = True
                    '全方位搜索
                    .MatchWildcards = False
                    .MatchSoundsLike = False
                    .MatchAllWordForms = False
                End With
                ' 开始搜索
                wordApp.Selection.Find.Execute()
            End If
            If signType = True Then
                ' Setting the selection text to empty deletes the found tag, so the picture or
                ' text lands where the tag was.
                wordApp.Selection.Text = ""
                ' Picture mode inserts only the first file in signPIC, not linked and saved inside
                ' the document.
                wordApp.Selection.InlineShapes.AddPicture(signPIC(1), False, True)
            Else
                ' Text mode types each entry, selects it back by its length (MoveLeft with
                ' wdCharacter and wdExtend), sets the font and black colour, then moves down one
                ' line (unit 5, wdLine), so the entries stack one per line.
                For i = 1 To signPIC.Count
                    wordApp.Selection.Text = ""
                    wordApp.Selection.TypeText(signPIC(i))
                    wordApp.Selection.MoveLeft(1, Len(signPIC(i)), 1)
                    wordApp.Selection.Font.Name = "宋体"
                    wordApp.Selection.Font.Color = RGB(0, 0, 0)
                    wordApp.Selection.MoveDown(5, 1)
                Next
            End If
            ' Saved once, after all entries are written; an error before this point skips the
            ' save.
            wordApp.ActiveDocument.Save()
        Catch ex As Exception
            WordFormMacro = False
        End Try
    End Function

    '******************************************
    ' 此过程实现了插入签章的功能
    ' 已插入过为TRUE 没有插入过为FALSE
    '******************************************
    ' 查找签章标签及插入签章图片或签章字符
    Public Shared Function WordMacro(ByRef winWord As Object, ByVal signFile As String, ByVal signPIC As String, _
            ByVal signString As String, ByVal signType As Boolean) As Boolean

        ' Stays True when no tag is found or when every occurrence was replaced; it becomes False
        ' only on a mismatched selection or an error.
        WordMacro = True

        Try
            wordApp.ActiveWindow.ActivePane.VerticalPercentScrolled = 0

            wordApp.Selection.Find.ClearFormatting()
            With wordApp.Selection.Find
                '定义要找的内容
                .Text = signString
                '定义要替换的内容
                .Replacement.Text = ""
                '向前搜索
                .Forward = True
                ' 定义查找范围为当前文档
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                ' 是否区分大小写
                .MatchCase = False
                ' 是否全字匹配
                .MatchWholeWord = True
                .MatchByte = True
                '全方位搜索
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            ' 开始搜索
            Do While wordApp.Selection.Find.Execute()
                ' Find ignores case, so the compare ignores case too; a selection that is not the
                ' tag ends the method with False.
                If UCase(wordApp.Selection.Text) <> UCase(signString) Then
                    ' 说明该图片没有插入过
                    WordMacro = False
                    Exit Function
                Else
                    '说明该图片已经插入过
                    If signType = True Then
                        wordApp.Selection.Text = ""
                        wordApp.Selection.InlineShapes.AddPicture(signPIC, False, True)
                    Else
                        ' The font is set on the emptied selection before TypeText, so the typed
                        ' text takes 宋体 in black.
                        wordApp.Selection.Text = ""
                        wordApp.Selection.Font.Name = "宋体"  '20090622
                        wordApp.Selection.Font.Color = RGB(0, 0, 0)
                        wordApp.Selection.TypeText(signPIC)
                    End If
                    ' Saving after each replacement keeps earlier replacements on disk if a later
                    ' one fails. Because the tag text is gone, the next Execute finds the next
                    ' occurrence, and the loop ends when none remain.
                    wordApp.ActiveDocument.Save()
                End If
            Loop
        Catch ex As Exception
            WordMacro = False
        End Try

    End Function

    ' 判断该文件中是否插入有已插入过的Word文件的内容，去掉已插入过的内容，为重新插入做准备。
    Public Shared Function IsWordSignFile(ByRef winWord As Object, ByVal signFile As String, _
            ByVal signString As String) As Boolean

        Try
            IsWordSignFile = True

            ' HomeKey with unit 6 (wdStory) moves to the document start; with wdFindStop below,
            ' the loop visits each match once, up to the document end.
            wordApp.Selection.HomeKey(6)
            wordApp.Selection.Find.ClearFormatting()
            With wordApp.Selection.Find
                '定义要找的内容
                .Text = signString
                '定义要替换的内容
                .Replacement.Text = ""
                '向前搜索
                .Forward = True
                ' 定义查找范围为当前文档
                .Wrap = Word.WdFindWrap.wdFindStop
                .Format = False
                ' 是否区分大小写
                .MatchCase = False
                ' 是否全字匹配
                .MatchWholeWord = False
                .MatchByte = True
                '全方位搜索
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            ' 开始搜索
            Do While wordApp.Selection.Find.Execute()
                If UCase(wordApp.Selection.Text) <> UCase(signString) Then
                    ' 说明该图片没有插入过
                    IsWordSignFile = False
                    Exit Function
                Else
                    '说明该图片已经插入过
                    wordApp.Selection.Cut()
                    If UCase(wordApp.Selection.Text) = UCase(signString) Then
                        ' 一个 Word 文档不需要插入两次
                        IsWordSignFile = False
                    Else
                        wordApp.Selection.Paste()
                    End If
                End If
            Loop

        Catch ex As Exception
            IsWordSignFile = False
        End Try
    End Function

    Public Shared Function IsExcelSignFile(ByRef winExcel As Object, ByVal signFile As String, _
            ByVal signString As String) As Boolean

        Dim mysign As Excel.Range
        Dim mysigntext As String
        Dim oldaddress As String = Nothing

        mysigntext = String.Empty
        Try
            IsExcelSignFile = True
            ' Starting from A1 makes Find search the cells after A1 and reach A1 last.
            excelApp.Range("A1").Select()

            ' A Find given only What reuses the LookIn, LookAt and SearchOrder settings from the
            ' previous Find in the same Excel session, so partial matches follow whatever an
            ' earlier call set.
            mysign = excelApp.Cells.Find(What:=signString)
            If mysign Is Nothing = False Then
                mysigntext = mysign.Value
            End If
            If mysigntext <> "" Then
                ' FindNext after A1 lands on the same first match and activates it, moving the
                ' active cell onto the tag.
                excelApp.Cells.FindNext(After:=excelApp.ActiveCell).Activate()
                ' The matched cell must hold exactly the tag, ignoring outer spaces and case: "
                ' sign " matches "SIGN", but "SIGN1" does not.
                If UCase(Trim(mysigntext)) <> UCase(Trim(signString)) Then
                    IsExcelSignFile = False
                    Exit Function  '20090525
                End If
                oldaddress = excelApp.ActiveCell.Column & excelApp.ActiveCell.Row
                If oldaddress <> excelApp.ActiveCell.Column & excelApp.ActiveCell.Row Then
                    IsExcelSignFile = False
                End If
            Else
                ' No match, or an empty cell value, means the tag is absent.
                IsExcelSignFile = False
            End If
        Catch ex As Exception
            IsExcelSignFile = False
        End Try

    End Function

    Public Shared Function ExcelMacro(ByRef winExcel As Object, ByVal signFile As String, ByVal signPIC As String, _
            ByVal signString As String, ByVal signType As Boolean) As Boolean

        Dim targetRange As Excel.Range
        Dim sheet As Excel.Worksheet
        ' Never set to False afterward, so the method returns True whenever it returns.
        ExcelMacro = True

        For Each sheet In excelWorkbook.Sheets
            sheet.Activate()

            ' The loop ends when Find returns Nothing: calling Activate on it throws, and the
            ' empty Catch moves on to the next sheet. An error during a replacement also ends that
            ' sheet.
            Try

                '查找电子章标签
                '创建标签的查找函数
                Do While excelApp.Cells.Find(What:=signString, After:=excelApp.ActiveCell, LookAt:=Excel.XlLookAt.xlPart, _
                        LookIn:=Excel.XlFindLookIn.xlFormulas, SearchOrder:=Excel.XlSearchOrder.xlByRows, _
                        SearchDirection:=Excel.XlSearchDirection.xlNext, MatchCase:=False).Activate()
                    ' Find activated one match; FindNext after it activates the next one (or the
                    ' same cell when only one is left), and that cell is the one cleared and
                    ' filled.
                    excelApp.Cells.FindNext(After:=excelApp.ActiveCell).Activate()
                    ' Clearing the cell removes the tag, so each pass uses up one occurrence until
                    ' Find finds none.
                    excelApp.ActiveCell.FormulaR1C1 = ""
                    '插入签章
                    If signType = True Then
                        targetRange = excelApp.Range(excelApp.ActiveCell.Address())
                        excelApp.Range(excelApp.ActiveCell.Address()).Select()
                        If targetRange.MergeCells Then       ' 往合并的单元格中插入图片
                            ' The picture is inset 2 points on each side of the merged area: an
                            ' area at Left 50, Top 30 sized 120×40 gives a picture at 52, 32 sized
                            ' 116×36. It is not linked and is saved with the workbook.
                            sheet.Shapes.AddPicture(signPIC, Office.MsoTriState.msoFalse, Office.MsoTriState.msoTrue, CSng(targetRange.Left) + 2, CSng(targetRange.Top) + 2, CSng(targetRange.MergeArea.Width) - 4, CSng(targetRange.MergeArea.Height) - 4)
                        Else
                            sheet.Shapes.AddPicture(signPIC, Office.MsoTriState.msoFalse, Office.MsoTriState.msoTrue, CSng(targetRange.Left) + 2, CSng(targetRange.Top) + 2, CSng(targetRange.Width) - 4, CSng(targetRange.Height) - 4)
                        End If
                    Else
                        ' Text mode writes signPIC as the cell content and formats it as 宋体, size
                        ' 10, palette colour index 1.
                        excelApp.ActiveCell.FormulaR1C1 = signPIC
                        excelApp.ActiveCell.Select()
                        With excelApp.ActiveCell.Font
                            .Name = "宋体"
                            .Size = 10
                            .Strikethrough = False
                            .Superscript = False
                            .Subscript = False
                            .OutlineFont = False
                            .Shadow = False
                            .ColorIndex = 1
                        End With
                    End If
                    ' Saved after each replacement, so earlier sheets and cells stay written if a
                    ' later one fails.
                    excelApp.ActiveWorkbook.Save()

                Loop


            Catch ex As Exception

            End Try

        Next

    End Function

    Public Shared Sub ExcelFormFixRow(ByRef winExcel As Object, ByVal signFile As String, ByVal bFirst As Boolean, _
            ByVal signPIC As Collection, ByVal signString As String, ByVal signType As Boolean)

        Dim entryIndex As Integer
        Dim colNo, rowNo As Integer
        Dim CurrSheet As Excel.Worksheet
        CurrSheet = excelWorkbook.ActiveSheet

        Try

            ' Only one tag is processed: the search runs on the active sheet, after the active
            ' cell. If no tag exists, Activate on Nothing throws and the message box below reports
            ' it.
            excelApp.Cells.Find(What:=signString, After:=excelApp.ActiveCell, LookAt:=Excel.XlLookAt.xlPart, LookIn:=Excel.XlFindLookIn.xlFormulas, _
                    SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, MatchCase:=False).Activate()
            excelApp.Cells.FindNext(After:=excelApp.ActiveCell).Activate()
            rowNo = excelApp.ActiveCell.Row
            colNo = excelApp.ActiveCell.Column
            If signType = True Then
            Else
                ' 插入文字
                For entryIndex = 1 To (signPIC.Count)
                    ' Entries go down the tag's column starting at the tag cell, one per row,
                    ' overwriting existing content: a tag at C5 with three entries fills C5, C6
                    ' and C7.
                    excelApp.Cells(rowNo, colNo) = signPIC(entryIndex)
                    excelApp.ActiveCell.Cells.Select()
                    With CType(excelApp.Cells(rowNo, colNo), Excel.Range).Font
                        .Name = "宋体"
                        .Size = 10
                        .Strikethrough = False
                        .Superscript = False
                        .Subscript = False
                        .OutlineFont = False
                        .Shadow = False
                        .ColorIndex = 1
                    End With
                    rowNo = rowNo + 1
                Next
            End If

            excelApp.ActiveWorkbook.Save()

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the caller gets no failure value.
            MsgBox(ResourceComm.GetResourceInfo("M_HandleExcelOutputFixLinePoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ' 收集文档中全部的标签
    Public Shared Function FindWordTag(ByRef winWord As Object, ByVal signFile As String, ByVal signString As String) As String
        Dim myAllTag As String
        Dim sOneTagStr As String

        Try
            wordApp.Selection.Find.ClearFormatting()
            With wordApp.Selection.Find
                '定义要找的内容
                .Text = signString
                '定义要替换的内容
                .Replacement.Text = ""
                '向前搜索
                .Forward = True
                ' 定义查找范围为当前文档
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                ' 是否区分大小写
                .MatchCase = False
                ' 是否全字匹配
                .MatchWholeWord = False
                .MatchByte = True
                '全方位搜索
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            ' 开始搜索
            wordApp.Selection.Find.Execute()
            ' This compare is case-sensitive while Find is not, so a hit in another case also
            ' returns an empty string.
            If wordApp.Selection.Text <> signString Then
                myAllTag = ""
                Exit Try
            End If
            ' 移动光标至文档尾(原标签接下面->处理连续标签)
            wordApp.Selection.EndKey(5, 1)
            ' EndKey(5, 1) above extends the selection from the tag to the end of its line
            ' (wdLine, wdExtend), and this drops the last selected character, so each collected
            ' text is the tag plus what follows it on that line.
            wordApp.Selection.MoveLeft(1, 1, 1)

            sOneTagStr = Trim(wordApp.Selection.Text)
            ' Find wraps, so collection stops when a text already collected comes around again.
            ' InStr tests containment, so a text that is a substring of the collected string also
            ' ends the loop.
            While InStr(myAllTag, sOneTagStr) = 0
                ' The result is each text followed by the separator, e.g. "A<$$>B<$$>".
                myAllTag = myAllTag + sOneTagStr + "<$$>"
                ' Moves the cursor past the current text so the next Find starts after it.
                wordApp.Selection.MoveRight(1, 1)    '移动光标到后一位

                wordApp.Selection.Find.ClearFormatting()
                With wordApp.Selection.Find
                    '定义要找的内容
                    .Text = signString
                    '定义要替换的内容
                    .Replacement.Text = ""
                    '向前搜索
                    .Forward = True
                    ' 定义查找范围为当前文档
                    .Wrap = Word.WdFindWrap.wdFindContinue
                    .Format = False
                    ' 是否区分大小写
                    .MatchCase = False
                    ' 是否全字匹配
                    .MatchWholeWord = False
                    .MatchByte = True
                    '全方位搜索
                    .MatchWildcards = False
                    .MatchSoundsLike = False
                    .MatchAllWordForms = False
                End With
                ' 开始搜索
                wordApp.Selection.Find.Execute()

                wordApp.Selection.EndKey(5, 1)
                wordApp.Selection.MoveLeft(1, 1, 1)
                sOneTagStr = Trim(wordApp.Selection.Text)
            End While
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_GetWordIdStringPoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' On an error, the texts gathered before it are returned after the message box.
        FindWordTag = myAllTag
    End Function

    ' 收集文档中全部的标签
    ''' <summary>
    ''' 查找EXCEL文档中全部的标签
    ''' </summary>
    Public Shared Function FindExcelTag(ByRef winExcel As Object, ByVal signFile As String, ByVal signString As String) As String
        Dim mysign As Excel.Range
        Dim myAllTag As String
        Dim sOneTagStr As String

        Try
            excelApp.Range("A1").Select()
            mysign = excelApp.Cells.Find(What:=signString, After:=excelApp.ActiveCell, LookAt:=Excel.XlLookAt.xlPart, LookIn:=Excel.XlFindLookIn.xlFormulas, _
                                SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, MatchCase:=False)
            ' Without a match, myAllTag is never assigned and the function returns Nothing.
            If mysign Is Nothing = False Then
                mysign.Activate()
                sOneTagStr = Trim(excelApp.ActiveCell.Text)
                ' Uses the same stop rule as FindWordTag: FindNext wraps around the sheet, and the
                ' loop ends once a cell's trimmed text is already contained in the collected
                ' string.
                While InStr(myAllTag, sOneTagStr) = 0
                    myAllTag = myAllTag + sOneTagStr + "<$$>"
                    '创建标签的查找函数//原函数找的是最左上方的标签(后续程序再遇重复时会出错)
                    excelApp.Cells.FindNext(After:=excelApp.ActiveCell).Activate()
                    sOneTagStr = Trim(excelApp.ActiveCell.Text)
                End While
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_GetExcelIdStringPoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        FindExcelTag = myAllTag	 '返回所有标签
    End Function

    '查找表单属性
    Public Shared Function FindWordFormAttr(ByRef winWord As Object, ByVal signFile As String, ByVal sAttr As String) As Boolean
        Dim retValue As Boolean
        Try
            wordApp.Selection.Find.ClearFormatting()
            With wordApp.Selection.Find
                '定义要找的内容
                .Text = sAttr
                '定义要替换的内容
                .Replacement.Text = ""
                '向前搜索
                .Forward = True
                ' 定义查找范围为当前文档
                .Wrap = Word.WdFindWrap.wdFindContinue
                .Format = False
                ' 是否区分大小写
                .MatchCase = False
                ' 是否全字匹配
                .MatchWholeWord = False
                .MatchByte = True
                '全方位搜索
                .MatchWildcards = False
                .MatchSoundsLike = False
                .MatchAllWordForms = False
            End With
            ' 开始搜索
            wordApp.Selection.Find.Execute()
            ' True only when the selection after Find reads exactly as sAttr, ignoring case; with
            ' whole-word matching off, the attribute may sit inside longer text.
            If UCase(wordApp.Selection.Text) <> UCase(sAttr) Then
                retValue = False
            Else
                retValue = True
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_QueryWordFeatureCharacterPoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' An error leaves retValue at its default False.
        FindWordFormAttr = retValue
    End Function

    ''' <summary>
    ''' 查找属性表单
    ''' </summary>
    Public Shared Function FindExcelFormAttr(ByRef winExcel As Object, ByVal signFile As String, ByVal sAttr As String) As Boolean
        Dim mysign As Excel.Range
        Dim sSelectText As String
        Dim retValue As Boolean

        Try
            excelApp.Range("A1").Select()
            mysign = excelApp.Cells.Find(What:=sAttr, After:=excelApp.ActiveCell, LookAt:=Excel.XlLookAt.xlPart, LookIn:=Excel.XlFindLookIn.xlFormulas, _
                                SearchOrder:=Excel.XlSearchOrder.xlByRows, SearchDirection:=Excel.XlSearchDirection.xlNext, MatchCase:=False)
            If mysign Is Nothing = False Then
                mysign.Activate()
                sSelectText = Trim(excelApp.ActiveCell.Text)
                ' Find matches part of a cell, but this requires the whole trimmed cell text to
                ' equal sAttr ignoring case: " form " matches "FORM", but "FORM-A" does not.
                If UCase(sSelectText) <> UCase(sAttr) Then
                    retValue = False
                Else
                    retValue = True
                End If
            Else
                retValue = False
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_QueryExcelFeatureCharacterPoint") & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        FindExcelFormAttr = retValue
    End Function
End Class

' Validates the BOM grid fgdDocContents before saving, arranges the extra-attribute grid
' fgdDocuExtraType, and removes stored child links of a parent part. Validatebom finds the grid's
' quantity, name and child-ID columns by the field names in colName. It rejects bad rows with a
' message, then merges the first duplicate child it finds and asks for another save. InitFgAttr
' writes colAttr into fgdDocuExtraType and rebuilds colAttr in row order. CustomResourceControl1
' takes a cell's text on Enter and writes it back to column 1 of oldRow on Leave.
Option Strict Off
Option Explicit On 

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.File
Imports Evvovo.FenmeNo.Common.Word
Imports Evvovo.FenmeNo.Common.String
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Image
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.AllObj
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp

Partial Public Class FrmCreatePart
    Inherits BRL.UserControl.CustomForm

#Region "窗体变量"

    Public Delegate Sub RelatePartEventHandler(ByVal colObj As Collection)

#End Region

#Region "保存BOM表"

    ''' <summary>
    ''' 检查BOM，如果有重复的，则合并
    ''' </summary>
    ''' <returns></returns>
    Private Function Validatebom() As Boolean
        Dim i, snumbercol, idcol, remarkcol, row, rowCheck As Integer
        Dim temnumber As String
        Dim bCancel As Boolean = False

        ' Any runtime error, such as a failed conversion or an overflow while adding quantities,
        ' jumps to ErrorHandle, which shows the error text and returns False.
        On Error GoTo ErrorHandle


        ' idcol starts at grid column 1. The first loop may move it to the id field, and the
        ' second loop moves it again to a SubItemID field, so duplicates are checked on child IDs
        ' when that column exists.
        idcol = 1
        With fgdDocContents
            ' colName is read from index 1. Entry (i, 0) holds the field name, compared
            ' case-insensitively, and i doubles as the grid column.
            For i = 1 To UBound(colName)
                If LCase(colName(i, 0)) = LCase("id") Then idcol = i
                If LCase(colName(i, 0)) = LCase("remark") Then remarkcol = i
            Next

            For i = 1 To UBound(colName)
                If LCase(colName(i, 0)) = LCase("number") Then
                    snumbercol = i
                    ' Row 0 is the header, so data rows run from 1 to Rows - 1, and the header
                    ' text of column i is used in the messages.
                    For row = 1 To .Rows - 1
                        '序号必需是数字
                        If Not IsNumeric(Trim(.get_TextMatrix(row, i))) Then
                            MsgBox(ResourceComm.GetResourceInfo("M_DetailD") & "  [" & row & "]  " & ResourceComm.GetResourceInfo("C_Line") & ResourceComm.GetResourceInfo("M_of") & "  [" & .get_TextMatrix(0, i) & "]  " & ResourceComm.GetResourceInfo("M_MustInputNumberic"), MsgBoxStyle.Information)
                            Return False
                        End If
                    Next
                ElseIf LCase(colName(i, 0)) = LCase("Name") Then
                    '名称不可以空
                    For row = 1 To .Rows - 1
                        If Trim(.get_TextMatrix(row, i)) = "" Then
                            MsgBox(ResourceComm.GetResourceInfo("M_DetailD") & "  [" & row & "] " & ResourceComm.GetResourceInfo("M_LineMustInput") & "   [" & Trim(.get_TextMatrix(0, i)) & "]。", MsgBoxStyle.Information)
                            Return False
                        End If
                    Next

                ElseIf LCase(colName(i, 0)) = LCase("SubItemID") Then
                    idcol = i

                    For row = 1 To .Rows - 1
                        '自循环
                        If Trim(.get_TextMatrix(row, i)) = Trim(txtPartId.Text) Then
                            MsgBox(ResourceComm.GetResourceInfo("M_DetailD") & "  [" & row & "]  " & ResourceComm.GetResourceInfo("M_LineAppCycleCheDetCont"), MsgBoxStyle.Information)
                            Return False
                        End If
                        ' Rows whose class column intClassPos shows the option-group label may
                        ' leave the child ID blank; other rows must fill it.
                        If Trim(.get_TextMatrix(row, intClassPos)) <> ResourceComm.GetResourceInfo("C_OptionPartGroup") Then

                            If Len(Trim(.get_TextMatrix(row, i))) = 0 Then
                                MsgBox(ResourceComm.GetResourceInfo("M_DetailD") & "  [" & row & "]  " & ResourceComm.GetResourceInfo("M_LineAppCycleCheDetCont"), MsgBoxStyle.Information)
                                Return False
                            End If
                        End If
                    Next
                End If
            Next

            ' 检验BOM表是否有重复的零件
        End With

        ' Each row is compared with every row below it, trimmed and case-insensitive, and blank
        ' IDs are skipped. Only the first duplicate pair found is handled per call.
        For rowCheck = 1 To fgdDocContents.Rows - 1
            temnumber = Trim(fgdDocContents.get_TextMatrix(rowCheck, idcol))

            For row = rowCheck + 1 To fgdDocContents.Rows - 1
                If Len(temnumber) <> 0 And UCase(temnumber) = UCase(Trim(fgdDocContents.get_TextMatrix(row, idcol))) Then


                    ' Cancel leaves the grid unchanged and returns False.
                    If MsgBox(ResourceComm.GetResourceInfo("M_InBomTableFind") & "  [" & temnumber & "]  " & ResourceComm.GetResourceInfo("M_DupPheno") & "  [" & rowCheck & "]  " & ResourceComm.GetResourceInfo("M_LineAndD") & "  [" & row & "]  " & ResourceComm.GetResourceInfo("M_SeleConfMergDupOption") & ")。" & vbCr & ResourceComm.GetResourceInfo("M_SeleCancRefreshData") & vbCr & ResourceComm.GetResourceInfo("C_Line"), MsgBoxStyle.Information + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Function
                    If Trim(fgdDocContents.get_TextMatrix(row, snumbercol)) <> "" Then
                        ' Example: rows 2 and 5 both hold child P-100 with quantities 3 and 4. Row
                        ' 2 becomes 7 and row 5 is removed. Both values are converted to Integer
                        ' before adding.
                        fgdDocContents.set_TextMatrix(rowCheck, snumbercol, CType(fgdDocContents.get_TextMatrix(row, snumbercol), Integer) + CType(fgdDocContents.get_TextMatrix(rowCheck, snumbercol), Integer))
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_di") & "[" & row & "]" & ResourceComm.GetResourceInfo("M_LineQanIsNull"), MsgBoxStyle.Information)
                        Exit Function
                    End If
                    fgdDocContents.RemoveItem(row)
                    bCancel = False

                    MsgBox(ResourceComm.GetResourceInfoReplace("M_MergPartComAgaStor"), MsgBoxStyle.Information)

                    ' Column 0 holds the sequence number, rewritten as 1..Rows-1 after the
                    ' removal.
                    For i = 1 To fgdDocContents.Rows - 1
                        fgdDocContents.set_TextMatrix(i, 0, i)
                    Next


                    ' Returns False even after a merge, so the caller stops saving and the user
                    ' saves again after seeing the merged grid.
                    Exit Function
                End If
            Next
        Next
        ' Reached only when every check passed and no duplicate was found.
        Return True

ErrorHandle:
        MsgBox(ResourceComm.GetResourceInfo("M_DetailInvalCheckFail") & "： [" & vbCrLf & Err.Description & "]  ", MsgBoxStyle.Information)
        Return bCancel

    End Function

    ''' <summary>
    ''' Any change to the part ID re-enables import and save.
    ''' </summary>
    Private Sub txtPartId_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtPartId.TextChanged
        cmdImport.Enabled = True
        cmdSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Merges title entries from oldTitle into newTitle, returning True with the gathered titles or
    ''' False when nothing was produced.
    ''' </summary>
    Private Function DealwithMultiTitleDWG(ByRef oldTitle() As String, ByRef oldTitlenum As Integer, ByRef newTitle() As String, ByRef newTitlenum As Integer) As Boolean
        Dim oldtitleKind As Boolean
        Dim i, count As Integer
        Dim isHeadest As Integer
        Dim mytitle() As String


        On Error GoTo ErrorHandle

        isHeadest = 1

        For i = 0 To UBound(oldTitle)

            If Trim(oldTitle(i)) <> "" Then
                oldtitleKind = True
            End If

        Next

        ' When every entry is blank, the function returns False and leaves newTitle and
        ' newTitlenum untouched.
        If oldtitleKind = False Then

            Exit Function
        End If

        Dim realtitlecount As Integer
        Dim h As Integer
        realtitlecount = 0
        ReDim mytitle(realtitlecount)
        ' Entries from index 1 up to, but not including, the first one containing the text head
        ' (case-sensitive) are copied into mytitle from index 1. Example: {"x","A","B","head1"}
        ' gives mytitle {unset,"A","B"} and realtitlecount 2.
        For i = 1 To UBound(oldTitle)

            If InStr(1, Trim(oldTitle(i)), "head", CompareMethod.Binary) > 0 Then
                isHeadest = 2
                Exit For
            Else
                realtitlecount = realtitlecount + 1
                ReDim Preserve mytitle(realtitlecount)
                mytitle(realtitlecount) = Trim(oldTitle(i))

            End If
        Next
        count = realtitlecount
        ' From here, any runtime error jumps to CheckIsError and the titles gathered so far are
        ' returned with True. One such error is indexing mytitle(h + 1) past its end when its
        ' upper bound is odd.
        On Error GoTo CheckIsError
        ' Scanning resumes two entries after the copied block. An entry containing head is counted
        ' and the next entry skipped. Otherwise, blank even slots of mytitle are filled from
        ' oldTitle(i + 1), and i is advanced inside the inner loop, so one outer pass consumes
        ' several entries.
        For i = realtitlecount + 3 To UBound(oldTitle)

            If InStr(1, Trim(oldTitle(i)), "head", CompareMethod.Binary) > 0 Then
                isHeadest = isHeadest + 1
                i = i + 1

            Else
                If i >= UBound(oldTitle) Then
                    Exit For
                Else
                    For h = 1 To UBound(mytitle) Step 2

                        If mytitle(h + 1) = "" And Trim(oldTitle(i + 1)) <> "" Then
                            mytitle(h + 1) = Trim(oldTitle(i + 1))
                        End If
                        If h + 2 < UBound(mytitle) Then
                            i = i + 2
                        Else
                            i = i + 1
                        End If
                    Next


                End If
            End If

        Next

CheckIsError:
        newTitle = mytitle
        ' Index 0 is unused, so the upper bound equals the number of titles.
        newTitlenum = UBound(mytitle)
        Return True

' Errors raised before the handler switch land here and return False.
ErrorHandle:


    End Function

    ''' <summary>
    ''' Fills the attribute grid from colAttr: one row per attribute, label in column 0, value in
    ''' column 1.
    ''' </summary>
    Private Sub InitFgAttr()
        cboType.Enabled = False

        '编辑时才可以修改名称
        If bEdit Then
            tbDocuName.Enabled = True
        Else
            tbDocuName.Enabled = False
        End If

        Dim Count As Integer
        Dim attr As ClassProperty

        ' colAttr is 1-based. oldAttr and temAttr leave index 0 unused so their indexes match grid
        ' rows.
        Count = colAttr.Count
        Dim oldAttr() As ClassProperty

        Dim temAttr(0) As ClassProperty
        Dim i, n As Integer
        Dim strAlias As String

        If Count > 0 Then
            ReDim Preserve oldAttr(Count)
        Else
            ReDim oldAttr(0)
        End If

        ' Row 0 is the header, followed by one row per attribute.
        fgdDocuExtraType.Rows = Count + 1
        n = 1

        Dim Values() As String
        For i = 1 To Count Step 1
            Me.fgdDocuExtraType.set_RowHeight(i, 300)
            attr = CType(colAttr.Item(i), ClassProperty)

            ' bEdit doesn't change inside the loop, so only one branch runs per call. Edit mode
            ' writes rows at once with white value cells and the first combo value Values(1).
            ' Otherwise attributes are queued in temAttr and written by the next loop.
            ' Decrementing Count doesn't shorten this loop, because the For bound is read once.
            If bEdit = False Then


                ReDim Preserve temAttr(UBound(temAttr) + 1)

                temAttr(UBound(temAttr)) = attr
                Count = Count - 1
            Else
                oldAttr(n) = attr
                Me.fgdDocuExtraType.Row = n
                ' IsOnly = 1 marks the label with (*).
                If attr.IsOnly = 1 Then
                    strAlias = attr.PdmAlias & "(*)"

                Else
                    strAlias = attr.PdmAlias
                End If
                Me.fgdDocuExtraType.set_TextMatrix(n, 0, strAlias)
                Me.fgdDocuExtraType.Col = 1
                fgdDocuExtraType.CellBackColor = Color.White
                n = n + 1

                If CType(colAttr.Item(i), ClassProperty).IsCombox(Values) Then
                    Me.fgdDocuExtraType.set_TextMatrix(Me.fgdDocuExtraType.Row, 1, Values(1))
                End If
            End If
        Next

        ' Outside edit mode n is still 1, so queued attributes fill rows 1..Count with a light
        ' blue value cell. Col is returned to 0 after each row.
        For i = 1 To UBound(temAttr)
            oldAttr(n - 1 + i) = temAttr(i)
            Me.fgdDocuExtraType.Row = n - 1 + i
            attr = temAttr(i)
            If attr.IsOnly = 1 Then
                strAlias = attr.PdmAlias & "(*)"

            Else
                strAlias = attr.PdmAlias
            End If
            Me.fgdDocuExtraType.set_TextMatrix(Me.fgdDocuExtraType.Row, 0, strAlias)
            Me.fgdDocuExtraType.Col = 1
            fgdDocuExtraType.CellBackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
            fgdDocuExtraType.Col = 0
        Next
        ' colAttr is rebuilt from oldAttr in row order, so item k of the collection matches grid
        ' row k.
        colAttr = Nothing
        colAttr = New Collection
        For i = 1 To UBound(oldAttr)
            colAttr.Add(oldAttr(i))
        Next

    End Sub

    '带着零部件版本到另一窗体时，若返回更改下级零部件的版本，则需要删除BOM中下级零部件，因为到另一窗体会自动再加下级零部件（自循环则不再加）
    Private Sub DeleteSubPart(ByRef superId As String, ByRef superVer As Integer, ByRef viewType As Integer)
        Dim i, j As Integer
        Dim strsub As String
        Dim colSub As Collection

        strsub = ""
        ' colSub holds the child IDs stored for this part, version and view type.
        colSub = PartCommFunc.GetPartSub(superId, superVer, viewType)
        For j = 1 To colSub.Count
            For i = 1 To fgdDocContents.Rows - 1
                If Trim(fgdDocContents.get_TextMatrix(i, 1)) = colSub.Item(j).ToString Then Exit For
            Next
            ' Each ID is wrapped in single quotes with embedded quotes doubled. Children A and O'B
            ' give ",'A','O''B'", and Mid drops the leading comma before the list goes to
            ' DeletePartSub.
            strsub = strsub & ",'" & Replace(colSub.Item(j).ToString, "'", "''") & "'"
        Next

        ' No stored children means no delete call.
        If strsub <> "" Then
            strsub = Mid(strsub, 2)
            PartCommFunc.DeletePartSub(superId, superVer, strsub, viewType)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Both Cancel and Exit close the form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click, cmdExit.Click
        Me.Close()
    End Sub

    Private Sub CustomResourceControl1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomResourceControl1.Enter

        ' Enter copies the current extra-attribute cell into the editor, or clears the editor for
        ' an empty cell.
        If Me.fgdDocuExtraType.get_TextMatrix(Me.fgdDocuExtraType.Row, Me.fgdDocuExtraType.Col) <> "" Then
            Me.CustomResourceControl1.Text = Me.fgdDocuExtraType.get_TextMatrix(Me.fgdDocuExtraType.Row, Me.fgdDocuExtraType.Col)
        Else
            Me.CustomResourceControl1.Text = ""
        End If

    End Sub

    Private Sub CustomResourceControl1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomResourceControl1.Leave
        ' Leave writes to column 1 of the row held in oldRow, not the grid's current row, then
        ' hides the editor.
        Me.fgdDocuExtraType.set_TextMatrix(Me.oldRow, 1, CustomResourceControl1.Text)
        CustomResourceControl1.Visible = False
    End Sub
End Class

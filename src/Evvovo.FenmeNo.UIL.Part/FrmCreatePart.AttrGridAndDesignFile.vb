' Edits the part attribute grid in place and loads title-block and bill-of-materials data from a
' chosen design file. A click on a grid row looks up that row's property and floats one editor
' over the cell (a combo box, a text box with a code button, a resource control, or a plain text
' box) and records the row in oldRow. The matching Leave handler writes the editor's text back to
' that row and hides the editor, and the arrow-key handlers commit and then move one row.
' cmdFindFile_Click picks a drawing file, has an external process write title and BOM text files,
' clears the grid and passes the paths to GetInfo; TitleGet and BomGet parse files of that layout.
' The grid's Row and Col act as a shared cursor that these handlers move and then restore.
#Region "Imports"
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#End Region

Partial Public Class FrmCreatePart
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "从界面读取输入条件"
    '从界面读取输入条件
#End Region

    ''' <summary>
    ''' Number of records started in BomGet so far; each line containing "----&gt;" adds one, and
    ''' values are stored only once it is above zero.
    ''' </summary>
    Private FieldNum As Integer
    ''' <summary>
    ''' Zero-based count of the lines BomGet has read after its first line. It decides which lines
    ''' are field names and which line holds the part count.
    ''' </summary>
    Private RecNum As Integer
    ''' <summary>
    ''' Field names read by BomGet, stored from index 1 so that fieldname(ColumnId + 1) names the
    ''' value at position ColumnId in a record.
    ''' </summary>
    Private fieldname() As String
    Private fieldLen() As Integer
    ''' <summary>
    ''' Position of the current line within a BomGet record. A "----&gt;" line sets it to -1, so the
    ''' increment at the end of that iteration makes the next line position 0.
    ''' </summary>
    Private ColumnId As Integer

#Region "初始化PPR及MSG的内部文件"
    ''' <summary>
    ''' Picks the editor for the clicked row from the kind of property named in column 0 and lays it
    ''' over the clicked cell. If the cell's back color is RGB(218, 226, 237), the editor is
    ''' prepared but not shown and oldRow is left unchanged.
    ''' </summary>
    Private Sub fgdDocuExtraType_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles fgdDocuExtraType.ClickEvent
        Dim strName As String
        Dim strPropId As String
        Dim comboValues() As String
        '判断第0行，只能选择是否简码
        If fgdDocuExtraType.Row = 0 Then
            Me.cmdImport.Focus()
            Exit Sub
        End If
        Dim oldCol As Integer
        '将行列信息保存起来，但要注意，行列到处都会用到，所以，在其它地方使用时，一定要将行列信息设置为需要的信息
        oldCol = fgdDocuExtraType.Col
        fgdDocuExtraType.Col = 0
        '获取属性名称
        strName = fgdDocuExtraType.Text
        ' Drops everything from the first "(*)" on, so "Weight(*)" becomes "Weight" before the
        ' property lookup.
        If strName.Contains("(*)") Then
            strName = strName.Substring(0, strName.IndexOf("(*)"))
        End If
        strPropId = PartCommFunc.GetPropId(strName)
        '将行列信息恢复
        fgdDocuExtraType.Col = oldCol
        '显示提示信息
        ToolTip1.SetToolTip(fgdDocuExtraType, fgdDocuExtraType.Text)
        '首先判读是否为组合框
        If (CType(Define.g_GetPartProp(strPropId), ClassProperty).IsCombox(comboValues)) Then
            '隐藏输入文本框及生成简码按钮
            tbInput.Visible = False
            tbInput.Enabled = False
            cmdAttrCode.Visible = False
            cmdAttrCode.Enabled = False
            Me.CustomResourceControl1.Visible = False
            cbInput.Items.Clear()
            Dim i As Integer
            ' Element 0 of comboValues is never listed.
            For i = 1 To UBound(comboValues)
                cbInput.Items.Add(comboValues(i))
            Next
            '设置Combox的位置及大小
            cbInput.Top = Me.fgdDocuExtraType.Top + _
                VB6.TwipsToPixelsY(fgdDocuExtraType.get_RowPos(fgdDocuExtraType.Row)) + 4
            cbInput.Left = Me.fgdDocuExtraType.Left + _
                VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColPos(fgdDocuExtraType.Col)) + 4
            cbInput.Width = VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColWidth(fgdDocuExtraType.Col)) _
                - 3
            ' When this test fails the combo has already been filled but stays hidden, so cells
            ' with this back color cannot be edited.
            If ColorTranslator.ToOle(fgdDocuExtraType.CellBackColor) <> RGB(218, 226, 237) Then
                '显示点击的值
                If fgdDocuExtraType.Text = "" Then
                    '默认选择第一项
                    cbInput.SelectedIndex = 0
                Else
                    cbInput.Text = fgdDocuExtraType.Text
                End If
                cbInput.Visible = True
                cbInput.Enabled = True
                ' cbInput_Leave writes back to oldRow rather than to the current Row, because the
                ' key handlers move Row before the new click runs.
                Me.oldRow = fgdDocuExtraType.Row
                cbInput.Focus()
            End If
        ElseIf (CType(Define.g_GetPartProp(strPropId), ClassProperty).IsGenerateCode) Then
            '隐藏输入文本框及Combox
            cbInput.Visible = False
            cbInput.Enabled = False
            Me.CustomResourceControl1.Visible = False
            If ColorTranslator.ToOle(fgdDocuExtraType.CellBackColor) <> RGB(218, 226, 237) Then
                ' The code button is right-aligned in the cell: its Left is the column's left
                ' position plus the column width, converted to pixels, minus the button's own
                ' width. The text box is then laid over the same cell.
                cmdAttrCode.Top = Me.fgdDocuExtraType.Top + _
                    VB6.TwipsToPixelsY(fgdDocuExtraType.get_RowPos(fgdDocuExtraType.Row)) + 4
                cmdAttrCode.Left = Me.fgdDocuExtraType.Left + _
                    VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColPos(fgdDocuExtraType.Col) _
                    + fgdDocuExtraType.get_ColWidth(fgdDocuExtraType.Col)) - _
                    cmdAttrCode.Width
                cmdAttrCode.Visible = True
                cmdAttrCode.Enabled = True

                tbInput.Top = Me.fgdDocuExtraType.Top + _
                    VB6.TwipsToPixelsY(fgdDocuExtraType.get_RowPos(fgdDocuExtraType.Row)) + 4
                tbInput.Left = Me.fgdDocuExtraType.Left + _
                    VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColPos(fgdDocuExtraType.Col)) + 4
                tbInput.Width = VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColWidth( _
                    fgdDocuExtraType.Col)) - 3
                ' tbInput.Text is not set in this branch; tbInput_Enter copies the cell text in
                ' when the box takes focus.
                tbInput.Visible = True
                tbInput.Enabled = True
                tbInput.Focus()
                Me.oldRow = fgdDocuExtraType.Row
            End If
        ElseIf (CType(Define.g_GetPartProp(strPropId), ClassProperty).IsResource()) Then
            If ColorTranslator.ToOle(fgdDocuExtraType.CellBackColor) <> RGB(218, 226, 237) Then
                ' The resource control opens with the property's default value, not with the text
                ' already in the cell.
                Me.CustomResourceControl1.Data = CType(Define.g_GetPartProp(strPropId), ClassProperty).DefaultValue
                Me.CustomResourceControl1.Top = Me.fgdDocuExtraType.Top + _
                VB6.TwipsToPixelsY(fgdDocuExtraType.get_RowPos(fgdDocuExtraType.Row)) + 4
                Me.CustomResourceControl1.Left = Me.fgdDocuExtraType.Left + _
                    VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColPos(fgdDocuExtraType.Col)) + 4
                Me.CustomResourceControl1.Width = VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColWidth( _
                    fgdDocuExtraType.Col)) - 3
                Me.CustomResourceControl1.Visible = True
                Me.oldRow = fgdDocuExtraType.Row
                Me.CustomResourceControl1.Focus()
            End If
        Else
            tbInput.Top = Me.fgdDocuExtraType.Top + _
                VB6.TwipsToPixelsY(fgdDocuExtraType.get_RowPos(fgdDocuExtraType.Row)) + 4
            tbInput.Left = Me.fgdDocuExtraType.Left + _
                VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColPos(fgdDocuExtraType.Col)) + 4
            tbInput.Width = VB6.TwipsToPixelsY(fgdDocuExtraType.get_ColWidth( _
                fgdDocuExtraType.Col)) - 3
            ' Only the plain-text branch sizes the text box height to the row height minus 4; the
            ' code-button branch keeps the previous height.
            tbInput.Height = VB6.TwipsToPixelsY(fgdDocuExtraType.get_RowHeight(fgdDocuExtraType.Row)) - 4

            cbInput.Visible = False
            cbInput.Enabled = False
            cmdAttrCode.Visible = False
            cmdAttrCode.Enabled = False
            Me.CustomResourceControl1.Visible = False
            '非组合框
            If ColorTranslator.ToOle(fgdDocuExtraType.CellBackColor) <> RGB(218, 226, 237) Then
                tbInput.Text = fgdDocuExtraType.Text
                tbInput.Visible = True
                tbInput.Enabled = True
                oldRow = fgdDocuExtraType.Row
                tbInput.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the box from the grid's current cell each time it takes focus, so the box always
    ''' starts from the stored cell value.
    ''' </summary>
    Private Sub tbInput_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tbInput.Enter
        Me.tbInput.Text = fgdDocuExtraType.Text
    End Sub

    Private Sub tbInput_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tbInput.KeyDown
        ' Down arrow commits the text to the current row and moves one row down. From row 11
        ' onward, TopRow is set to Row - 9, so at row 12 the grid scrolls to show row 3 at the top
        ' and the edited row stays in view. The click handler then opens the right editor for the
        ' new row.
        If e.KeyCode = Keys.Down And fgdDocuExtraType.Row <> fgdDocuExtraType.Rows - 1 Then
            tbInput_Leave(tbInput, New EventArgs)
            If fgdDocuExtraType.Row >= 11 Then
                fgdDocuExtraType.TopRow = fgdDocuExtraType.Row - 9
            End If
            fgdDocuExtraType.Row = fgdDocuExtraType.Row + 1
            fgdDocuExtraType_ClickEvent(fgdDocuExtraType, New EventArgs)
        End If
        ' Up arrow stops at row 1 because row 0 is skipped by the click handler. The grid scrolls
        ' by one only when the edited row is already the top visible row.
        If e.KeyCode = Keys.Up And fgdDocuExtraType.Row <> 1 Then
            tbInput_Leave(tbInput, New EventArgs)
            If fgdDocuExtraType.Row = fgdDocuExtraType.TopRow Then
                fgdDocuExtraType.TopRow = fgdDocuExtraType.TopRow - 1
            End If
            fgdDocuExtraType.Row = fgdDocuExtraType.Row - 1
            fgdDocuExtraType_ClickEvent(fgdDocuExtraType, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Switches Row to oldRow just long enough to write the text, then restores it, so a caller
    ''' that has already moved Row keeps its position. The column written is whatever Col is
    ''' current.
    ''' </summary>
    Private Sub tbInput_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tbInput.Leave
        Dim row As Integer
        row = fgdDocuExtraType.Row
        fgdDocuExtraType.Row = Me.oldRow
        fgdDocuExtraType.Text = tbInput.Text
        fgdDocuExtraType.Row = row
        tbInput.Visible = False
        tbInput.Enabled = False
    End Sub
#End Region

#Region "combox事件区域"

    Private Sub cbInput_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbInput.Enter
        If fgdDocuExtraType.Text = "" Then
            cbInput.SelectedIndex = 0
        Else
            cbInput.Text = fgdDocuExtraType.Text
        End If
    End Sub

    ''' <summary>
    ''' The combo box uses Right and Left to move down and up, because Up and Down change the
    ''' selected item. Moving to row 0 lands on the click handler's early exit, which focuses
    ''' cmdImport.
    ''' </summary>
    Private Sub cbInput_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbInput.KeyDown
        If e.KeyCode = Keys.Right And fgdDocuExtraType.Row <> fgdDocuExtraType.Rows - 1 Then
            cbInput_Leave(cbInput, New EventArgs)
            If fgdDocuExtraType.Row >= 11 Then
                fgdDocuExtraType.TopRow = fgdDocuExtraType.Row - 9
            End If
            fgdDocuExtraType.Row = fgdDocuExtraType.Row + 1
            fgdDocuExtraType_ClickEvent(fgdDocuExtraType, New EventArgs)
        End If
        If e.KeyCode = Keys.Left And fgdDocuExtraType.Row <> 0 Then
            cbInput_Leave(cbInput, New EventArgs)
            If fgdDocuExtraType.Row = fgdDocuExtraType.TopRow Then
                fgdDocuExtraType.TopRow = fgdDocuExtraType.TopRow - 1
            End If
            fgdDocuExtraType.Row = fgdDocuExtraType.Row - 1
            fgdDocuExtraType_ClickEvent(fgdDocuExtraType, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Same write-back as tbInput_Leave: the combo text goes to oldRow, and then the caller's Row
    ''' is restored.
    ''' </summary>
    Private Sub cbInput_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbInput.Leave
        Dim row As Integer
        row = fgdDocuExtraType.Row
        fgdDocuExtraType.Row = Me.oldRow
        fgdDocuExtraType.Text = cbInput.Text
        fgdDocuExtraType.Row = row
        cbInput.Visible = False
        cbInput.Enabled = False
    End Sub
#End Region
#Region "获取工艺路线、材料清单"
    Public Sub TitleGet(ByRef strName As String, ByRef title() As String, ByRef titleNum As Integer)
        Dim i, MsgId, filenum As Integer
        Dim fName As String
        Dim strLine As String

        fName = strName
        ' A missing file only shows a message; title and titleNum are returned as they came in.
        If Not My.Computer.FileSystem.FileExists(fName) Then
            MsgBox(ResourceComm.GetResourceInfo("M_CantExtImgDocProPInput"), MsgBoxStyle.Information)
            Exit Sub
        End If

        filenum = FreeFile()
        FileOpen(filenum, fName, OpenMode.Input)
        '置循环控制变量初值为0
        i = 0
        '置标题栏循环计数器初值为0
        MsgId = 0
        '循环体：不断从发送文件中读取数据，追加到设计文件中
        Do While Not EOF(filenum)

            '标题栏循环计数器加1
            MsgId = MsgId + 1
            '如果标题栏行数大于已存在标题栏行数，增加行数
            If MsgId > titleNum Then
                ReDim Preserve title(MsgId + 1)
                titleNum = MsgId
            End If

            '从文件中读取数据
            strLine = LineInput(filenum)
            If i = 2 Then
                ' An empty count line ends the read quietly, while a count of zero or below also
                ' shows a message.
                If strLine = "" Then
                    FileClose(filenum)
                    Exit Sub
                Else
                    If CInt(strLine) <= 0 Then
                        MsgBox(ResourceComm.GetResourceInfo("M_DrawNoTitlebar"), MsgBoxStyle.Information)
                        FileClose(filenum)
                        Exit Sub
                    End If

                    titleNum = CShort(strLine) * 2
                    ' This resize drops anything kept before, and MsgId is reset so that the line
                    ' at index i fills title(i - 2).
                    ReDim title(titleNum + 1)
                    MsgId = 0
                End If
            End If

            If i > 2 Then title(i - 2) = CommFunc.ReplaceApp(strLine)
            '循环控制变量加1
            i = i + 1
        Loop
        FileClose(filenum)
    End Sub

    ''' <summary>
    ''' Parses a BOM file into docContentX, one ColProperties per record. The first line gives the
    ''' number of fields, the next lines give the field names, and each line containing "----&gt;"
    ''' starts a record whose following lines are values in field order. With 2 fields "A" and "B",
    ''' a marker followed by "x" and "y" adds a record holding A=x and B=y.
    ''' </summary>
    Public Sub BomGet(ByRef strName As String, ByRef docContentX As Microsoft.VisualBasic.Collection)
        Dim fileNum, iQTY As Integer
        Dim isFirst As Boolean
        Dim fName As String
        Dim strLine As String
        Dim strMessage As String
        Dim objColProperties As ColProperties
        Dim objProperty As ClassProperty

        fName = strName
        On Error GoTo L0
        ' The check is on the form's strFileName, not on the path passed in, so the method needs a
        ' design file to have been chosen first.
        If strFileName = "" Then
            strMessage = ResourceComm.GetResourceInfo("M_PFirstSeleImgDocFile")

            MsgBox(strMessage, MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not My.Computer.FileSystem.FileExists(fName) Then
            iQTY = 0
            MsgBox(ResourceComm.GetResourceInfo("M_CantExtDetCont"), MsgBoxStyle.Information)
            Exit Sub
        End If
        fileNum = FreeFile()
        FileOpen(fileNum, fName, OpenMode.Input)
        '读数据条目总数
        strLine = LineInput(fileNum)
        iQTY = CInt(strLine)
        ReDim fieldname(iQTY + 2)
        If iQTY = 0 Then
            FileClose(fileNum)
            Exit Sub
        End If
        FieldNum = 0
        RecNum = 0
        isFirst = True
        Do While Not EOF(fileNum)
            strLine = LineInput(fileNum)
            ' Lines at RecNum 0 to iQTY - 1 are the field names, filling fieldname(1) to
            ' fieldname(iQTY).
            If RecNum < iQTY Then
                fieldname(RecNum + 1) = strLine
            End If
            ' RecNum counts lines after the first, so this is the part count, which follows the
            ' iQTY field names and one more line.
            If RecNum = 1 + iQTY Then
                If CInt(strLine) = 0 Then
                    iQTY = 0
                    FileClose(fileNum)
                    Exit Sub
                End If
            End If

            If InStr(1, strLine, "---->", CompareMethod.Binary) > 0 Then
                FieldNum = FieldNum + 1
                ColumnId = -1
                ' A record is added only when the next marker arrives, and only after some value
                ' has been stored, so a marker with no records before it adds nothing.
                If Not isFirst Then
                    docContentX.Add(Item:=objColProperties)
                End If
                objColProperties = New ColProperties
            End If

            ' Lines before the first marker and the marker line itself have FieldNum 0 or ColumnId
            ' -1, so they are not stored as values.
            If FieldNum > 0 And ColumnId >= 0 Then
                '将读出的数据项旋入相应的位置
                objProperty = New ClassProperty
                objProperty.Name = fieldname(ColumnId + 1)
                objProperty.Value = CommFunc.ReplaceApp(strLine)
                objColProperties.Add(objProperty)
                isFirst = False
            End If

            ColumnId = ColumnId + 1
            RecNum = RecNum + 1
        Loop
        FileClose(fileNum)
        ' The last record has no marker after it, so it is added here once the file ends.
        docContentX.Add(Item:=objColProperties)
        Exit Sub

' Any runtime error while reading closes the file and shows the error text; records added before
' the error stay in docContentX.
L0:
        FileClose(fileNum)
        MsgBox(Err.Description, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Picks a design file and loads its title-block and BOM data into the form. For an existing
    ''' part, a check-out is requested first, and the method stops if retChkOut is set and the user
    ''' lacks right 1024 on the current view.
    ''' </summary>
    Private Sub cmdFindFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindFile.Click

        Dim blnModifyAdd As Boolean
        Dim blnModifyUpd As Boolean
        Dim strExt As String                    '文档的扩展名
        Dim pDoctype As PDMGlobal.pdmfileType   '文档类型的ID
        Dim lPos As Integer

        If Not bNew Then
            Dim retChkOut As Boolean
            Dim chkRes As Boolean
            Dim strChkMsg As String = ""
            ' 将零部件检出
            PartCommFunc.PartChkOutNoIncreateVer(objCurPart.PartID, CStr(objCurPart.Ver), retChkOut, chkRes, strChkMsg, 0)
            ' 没检出 并且没删除权限
            If retChkOut AndAlso Not Define.g_RightClass.IfHasObjRight("view" & Define.g_View.CurViewName, CStr(Define.g_View.CurViewValue), 1024, "1") Then
                MsgBox(ResourceComm.GetResourceInfo("l") + " [ " + objCurPart.PartID + " ]" + ResourceComm.GetResourceInfoReplace("M_NotDetePartNoPerToUpd") + " ，" + vbNewLine + vbNewLine + ResourceComm.GetResourceInfoReplace("M_NotUpdPartStruOrExtDrawInfor"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' The selection dialog is shown again until the user cancels or picks a file whose type is
        ' dwg, dxf, gwd or exb. If the file type defines an attached view, that view's name is
        ' used for the check instead of the file's own extension.
        While True
            Dim frmSelDocClassX As New FrmSelDocClass
            frmSelDocClassX.FolderId = FolderId
            frmSelDocClassX.ShowDialog()
            If CStr(frmSelDocClassX.Tag) = "OK" Then
                Me.strFileName = frmSelDocClassX.FileNameStr
                Me.DocTypeID = frmSelDocClassX.DocClassID
                blnModifyAdd = False
                blnModifyUpd = False
                arrPDMDict = frmSelDocClassX.ArrPDMdict
            Else
                frmSelDocClassX.Dispose()
                Exit Sub
            End If
            frmSelDocClassX.Dispose()
            strExt = ""
            lPos = InStrRev(Me.strFileName, ".")
            ' The extension is taken after the last "." in the name; a name with no dot gives an
            ' empty extension and is rejected.
            If lPos Then strExt = Mid(Me.strFileName, lPos + 1)
            pDoctype = Define.g_FileType.GetFileType(strExt, "ext")

            If pDoctype.attachView <> "" Then
                strExt = pDoctype.attachView
            End If

            If LCase(strExt) <> "dwg" And LCase(strExt) <> "dxf" And LCase(strExt) <> "gwd" And LCase(strExt) <> "exb" Then
                MsgBox(ResourceComm.GetResourceInfo("M_ErrMustSeleMAEFile"), MsgBoxStyle.Information)
            Else
                Exit While
            End If

        End While

        Dim strTitle1 As String
        Dim strTitle2 As String
        Dim strShell As String

        ' gwd files use their own pair of output paths; all the other accepted types share the
        ' .tle/.bom pair.
        If LCase(strExt) = "gwd" Then
            strTitle1 = "c:\title123.~mp"
            strTitle2 = "c:\billd123.~mp"
        Else
            strTitle1 = "c:\title123.tle"
            strTitle2 = "c:\bom123.bom"
        End If

        '清除c:\title123.txt
        If My.Computer.FileSystem.FileExists(strTitle1) Then
            Kill(strTitle1)
        End If
        '清除c:\bom123.txt
        If My.Computer.FileSystem.FileExists(strTitle2) Then
            Kill(strTitle2)
        End If

        ' CatchProcess returns an empty string on success and message text otherwise. After that
        ' message the flow falls into ErrProc, which resets the cursor and, with no error raised,
        ' shows nothing more.
        strShell = UilCommFunc.CatchProcess(strFileName, strTitle1, strTitle2, "")
        If strShell <> "" Then
            MsgBox(strShell, MsgBoxStyle.OkOnly)
        Else
            On Error GoTo ErrProc

            ' 新建状态下
            If bNew Then
                txtPartId.Text = ""
                tbDocuName.Text = ""
            End If

            '清空cell的数据，包括填写的缺省值
            fgdDocuExtraType.Col = 1
            ' Clears column 1 of every data row, defaults included, so only values read from the
            ' new file remain.
            For i As Integer = 1 To fgdDocuExtraType.Rows - 1
                fgdDocuExtraType.Row = i
                fgdDocuExtraType.Text = ""
            Next i

            ' GetInfo receives the document type and both output paths, which TitleGet and BomGet
            ' are built to parse.
            Call GetInfo(DocTypeID, strTitle1, strTitle2)
            Exit Sub
        End If
ErrProc:
        Me.Cursor = Cursors.Default
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Information)
        End If
    End Sub

#End Region
End Class

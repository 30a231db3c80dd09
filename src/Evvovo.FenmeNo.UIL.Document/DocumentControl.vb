' Builds one label and one textbox for each property of the document object curOBJ, stacks them
' down picPanel, and keeps the property values in step with what the user types. InitInputControls
' must run after curOBJ and Operate are set; it sizes every label to the longest alias and calls
' SetCtlSize to place each row below the last. Each textbox's Tag holds its property name, which
' is the key the handlers use to look the property up in curOBJ and to find the textbox again.
' Entering a textbox may lay a shared combo box, date picker or code button over it, and
' lastTextPropId records which field that overlay serves so its Leave or Click handler writes back
' to the right textbox and property.
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Rule

Public Class DocumentControl
    ''' <summary>
    ''' Layout sizes in pixels used by SetCtlSize: row height, vertical gap between rows, left
    ''' margin and textbox width.
    ''' </summary>
    Private Const ControlHeight As Integer = 20
    Private Const ControlHSpace As Integer = 10
    Private Const ControlLSpace As Integer = 16
    Private Const ControltxtWidth As Integer = 440
    Dim curHeight As Integer                  '用于计算屏幕中下一个对象起使高度
    Dim contlTxtIndex As Integer                     '用于从colproperty定位object pdmProperty
    ''' <summary>
    ''' Tag of the textbox the current overlay editor belongs to; set in txtX_Enter and read by
    ''' cobX_Leave, DtpX_Leave and cmdCode_Click.
    ''' </summary>
    Dim lastTextPropId As String
    ''' <summary>
    ''' Pixels per character, measured once and then reused on later calls.
    ''' </summary>
    Dim weightperchar As Single
    ''' <summary>
    ''' Holds a character count during the first pass of InitInputControls, then the label width in
    ''' pixels.
    ''' </summary>
    Dim ControlLbWidth As Single
    Public curOBJ As PdmDocFactories
    ''' <summary>
    ''' ReadOnly makes every textbox read-only and freezes every property; any other value leaves
    ''' only frozen properties locked.
    ''' </summary>
    Public Operate As PDMGlobal.OpType


    Dim Linenum As Integer
    Dim Eno As Integer
    Dim proIndex() As Integer

    ''' <summary>
    ''' Sets the text of the first panel control whose Tag equals propId; if none matches, the value
    ''' goes to a new TextBox that is never added to the panel, so nothing on screen changes.
    ''' </summary>
    Public WriteOnly Property TextBox(ByVal propId As String) As String
        Set(ByVal Value As String)
            Dim i As Integer
            Dim txtTemp As New TextBox
            For i = 0 To picPanel.Controls.Count - 1
                If Not IsNothing(picPanel.Controls(i).Tag) Then
                    If picPanel.Controls(i).Tag.ToString = propId Then
                        '非空可能有验证Control.Tag是哪里来的！
                        txtTemp = picPanel.Controls(i)
                        Exit For
                    End If
                End If
            Next
            txtTemp.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Matches a control whose Tag text equals the decimal form of index, so index 3 finds only a
    ''' Tag of "3".
    ''' </summary>
    Public WriteOnly Property TextBox(ByVal index As Integer) As String
        Set(ByVal Value As String)
            Dim i As Integer
            Dim txtTemp As New TextBox
            For i = 0 To picPanel.Controls.Count - 1
                If Not IsNothing(picPanel.Controls(i).Tag) Then
                    If picPanel.Controls(i).Tag.ToString = CStr(index) Then
                        '非空可能有验证Control.Tag是哪里来的！
                        txtTemp = picPanel.Controls(i)
                        Exit For
                    End If
                End If
            Next
            txtTemp.Text = Value
        End Set
    End Property


    Public Sub InitInputControls()
        Dim i As Integer
        Dim lblX As New Label
        Dim PdmProp As PdmDocFactory
        Dim txtX As New TextBox

        Linenum = 12
        curHeight = 5
        Eno = 0
        ControlLbWidth = 0
        i = 0

        Me.DtpX.Value = Now
        ' Taken on the first call, while lbX0 still holds its one-character designer text, so the
        ' result is pixels per character. The loop below overwrites lbX0.Text.
        If weightperchar = 0 Then weightperchar = Me.lbX0.Width / Len(Trim(Me.lbX0.Text))
        ' First pass finds the longest alias plus the full-width colon, counted in characters. For
        ' example, "Name：" is 5 characters; at 12 pixels per character the labels become 60 pixels
        ' wide.
        For Each PdmProp In curOBJ
            Me.lbX0.Text = Trim(PdmProp.PdmAlias) & "："
            If (ControlLbWidth < Len(Trim(PdmProp.PdmAlias) & "：")) Then
                ControlLbWidth = Len(Trim(PdmProp.PdmAlias) & "：")
            End If
        Next
        ControlLbWidth *= weightperchar
        For Each PdmProp In curOBJ
            ' The oid property gets no row.
            If PdmProp.Name <> "oid" Then
                i = i + 1
                Eno = Eno + 1
                lblX = New Label
                txtX = New TextBox
                txtX.Multiline = True
                picPanel.Controls.Add(txtX)
                picPanel.Controls.Add(lblX)
                ' The handlers are attached before the text is filled in, so the text assignments
                ' below already fire txtX_TextChanged and write back into the property.
                AddHandler txtX.Leave, AddressOf txtX_Leave
                AddHandler txtX.Enter, AddressOf txtX_Enter
                AddHandler txtX.TextChanged, AddressOf txtX_TextChanged
                ' The property name in Tag is the lookup key used by every handler and by both
                ' TextBox properties.
                txtX.Tag = PdmProp.Name
                SetCtlSize(lblX, txtX, PdmProp)
                lblX.Text = Trim(PdmProp.PdmAlias) & "："
                lblX.Visible = True
                txtX.Visible = True
                ' Status shows a resource text, the checkout text for 1 and the effect text for
                ' anything else. The value is saved and put back because setting the text fires
                ' TextChanged, which would otherwise overwrite it with the display text.
                If PdmProp.Name = "status" Then
                    Dim statusValue As Object = PdmProp.Value
                    txtX.Text = IIf(CInt(PdmProp.Value) = 1, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                    PdmProp.Value = statusValue
                Else
                    txtX.Text = IIf(IsNothing(PdmProp.Value), "", PdmProp.Value).ToString
                End If
                ' In read-only mode every property is frozen, so txtX_Enter later opens no editor
                ' for any row.
                If Operate = PDMGlobal.OpType.ReadOnly Then
                    txtX.ReadOnly = True
                    txtX.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
                    PdmProp.Frozen()
                Else
                    If PdmProp.IsFrozen Then
                        txtX.ReadOnly = True
                        txtX.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places one label and textbox pair at curHeight, then moves curHeight down for the next pair.
    ''' </summary>
    Private Sub SetCtlSize(ByVal lbX As Label, ByVal txtX As TextBox, ByVal pro As PdmDocFactory)
        lbX.Top = curHeight
        txtX.Top = curHeight
        lbX.Height = ControlHeight
        Dim SelectStr() As String
        If pro.DataType = "int" Or pro.DataType = "float" Or pro.DataType = "datetime" Or pro.Name = "filetype" Then
            txtX.Height = ControlHeight
        ElseIf pro.IsCombox(SelectStr) Then
            txtX.Height = ControlHeight
        Else
            ' Free-text rows get one row of height per 64 characters of Length. For example,
            ' Length 200 gives 3.125 + 0.499 = 3.624, rounded to 4 rows (80 pixels); Length 64
            ' gives 1; Length 0 gives 0.
            txtX.Height = ControlHeight * CInt(pro.Length / 64 + 0.499)
        End If

        lbX.Left = ControlLSpace
        lbX.Width = ControlLbWidth
        txtX.Left = ControlLbWidth + ControlLSpace
        txtX.Width = ControltxtWidth
        ' The next pair starts below this textbox plus the gap, so taller textboxes push later
        ' rows down.
        curHeight = curHeight + txtX.Height + ControlHSpace
    End Sub
    Private Sub txtX_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Chooses the editor for the entered field: a combo box for list values, a date picker for
    ''' time fields, a code button for generated codes, the file type list, or plain typing.
    ''' </summary>
    Private Sub txtX_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim txtTemp As TextBox
        Dim fld As PdmDocFactory
        Dim propId As String
        Dim resultArr() As String     '返回指定的属性值数组
        txtTemp = CType(sender, TextBox)
        propId = CType(txtTemp.Tag, String)

        fld = curOBJ.Item(propId)
        ' Frozen fields get no overlay editor and keep their current text.
        If (fld.IsFrozen) Then Exit Sub

        ' All overlays are hidden first, so at most one is shown at a time.
        Me.cobX.Visible = False
        Me.DtpX.Visible = False
        Me.cmdCode.Visible = False

        ' Normalises the stored value to a trimmed string, with Nothing becoming "".
        fld.Value = Trim(IIf(IsNothing(fld.Value), "", fld.Value).ToString)
        '编码由系统自动生成 
        If CType(fld.Value, String) = "" And fld.Name = "EvvovoObjectId" Then
            fld.ObjID = CounterCommFunc.NewGetDocCode(curOBJ.ClsId, True)
            txtTemp.Text = fld.ObjID
        End If

        If fld.IsCombox(resultArr) Then '设置选择的下拉框的内容  
            '获取对象属性
            If fld.IsFromObject Then
                fld.GetDefaultValueFromObj(resultArr, Trim(fld.DefaultValue))
            End If


            Me.cobX.Items.Clear()
            ' Items are taken from index 1 upward, so resultArr(0) never appears in the list.
            For i = 1 To UBound(resultArr)
                Me.cobX.Items.Add(Trim(resultArr(i)))
            Next i
            lastTextPropId = propId

            Me.cobX.SetBounds(txtTemp.Left, txtTemp.Top, 0, 0, BoundsSpecified.Location)
            Me.cobX.Width = txtTemp.Width + 2
            Me.cobX.Text = ""
            ' Preselects the item equal to the current text; if none matches, the combo text stays
            ' empty.
            For i = 0 To Me.cobX.Items.Count - 1
                If Me.cobX.Items(i).ToString = txtTemp.Text Then
                    Me.cobX.SelectedIndex = i
                    Exit For
                End If
            Next
            Me.cobX.Visible = True
            ' The textbox is made read-only so its value changes only through the overlay, while
            ' the Window back colour keeps it looking editable.
            txtTemp.ReadOnly = True
            txtTemp.BackColor = System.Drawing.SystemColors.Window
        ElseIf fld.IsGenerateTime Then
            lastTextPropId = propId
            Me.DtpX.SetBounds(txtTemp.Left, txtTemp.Top, 0, 0, BoundsSpecified.Location)
            Me.DtpX.Width = txtTemp.Width + 2

            ' An empty value opens the picker on the current date.
            Me.DtpX.Value = IIf(fld.Value.ToString = "", DelCommFunc.DatNow(), fld.Value)
            Me.DtpX.Visible = True
            txtTemp.ReadOnly = True
            txtTemp.BackColor = System.Drawing.SystemColors.Window
        ElseIf fld.IsGenerateCode Then
            lastTextPropId = propId
            ' The button sits 5 pixels to the right of the textbox instead of covering it.
            Me.cmdCode.SetBounds(txtTemp.Left + txtTemp.Width + 5, txtTemp.Top, 0, 0, BoundsSpecified.Location)

            Me.cmdCode.Visible = True

        ElseIf fld.Name = "filetype" Then
            Me.cobX.Items.Clear()
            ' The leading blank entry lets the user clear the file type.
            Me.cobX.Items.Add("")
            For i = 0 To UBound(Define.g_FileType.ColFileType)
                Me.cobX.Items.Add(Define.g_FileType.ColFileType(i).fileId)
            Next i
            lastTextPropId = propId

            Me.cobX.SetBounds(txtTemp.Left, txtTemp.Top, 0, 0, BoundsSpecified.Location)
            Me.cobX.Width = txtTemp.Width + 2
            For i = 0 To Me.cobX.Items.Count - 1
                If Me.cobX.Items(i).ToString = txtTemp.Text Then
                    Me.cobX.SelectedIndex = i
                    Exit For
                End If
            Next
            Me.cobX.Visible = True
            txtTemp.ReadOnly = True
            txtTemp.BackColor = System.Drawing.SystemColors.Window

        Else
            ' Plain fields simply reload the textbox from the trimmed property value.
            txtTemp.Text = IIf(IsNothing(fld.Value), "", fld.Value).ToString
        End If

    End Sub

    ''' <summary>
    ''' Copies edited text back into the property. Single values become 0 when blank; text that is
    ''' not a number throws, and the empty Catch leaves the property unchanged. The same Catch hides
    ''' any failure of the lookup by Tag.
    ''' </summary>
    Private Sub txtX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fld As PdmDocFactory
        Dim propId As String
        Dim txtTemp As TextBox = CType(sender, TextBox)
        propId = CType(txtTemp.Tag, String)
        Try
            fld = curOBJ.Item(propId)
            If fld.IsSingle Then
                If Trim(txtTemp.Text) = "" Then
                    fld.Value = 0
                Else
                    fld.Value = CSng(Trim(txtTemp.Text))
                End If
            ElseIf fld.IsPassword Then
                ' Passwords are stored untrimmed, since spaces at the ends count.
                fld.Value = txtTemp.Text ''开始密码时不能去掉两边空格的
            Else
                fld.Value = Trim(txtTemp.Text)
            End If
            ' Editing the class's id field also updates the object's ObjId.
            If fld.Name = curOBJ.ClsIdField Then
                curOBJ.ObjId = fld.Value.ToString
            End If
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Hides the combo and copies its text into the textbox and the property of the field recorded
    ''' in lastTextPropId.
    ''' </summary>
    Public Sub cobX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cobX.Leave
        Dim i As Integer
        Dim fld As PdmDocFactory
        Dim txtTemp As New TextBox
        Me.cobX.Visible = False
        For i = 0 To picPanel.Controls.Count - 1
            If Not IsNothing(picPanel.Controls(i).Tag) Then
                If picPanel.Controls(i).Tag.ToString = lastTextPropId Then
                    txtTemp = picPanel.Controls(i)
                    Exit For
                End If
            End If
        Next
        txtTemp.Text = Me.cobX.Text
        txtTemp.Visible = True
        fld = curOBJ.Item(lastTextPropId)
        fld.Value = txtTemp.Text
    End Sub
    ''' <summary>
    ''' Hides the picker and stores its date as a four-digit year, two-digit month and two-digit day
    ''' joined by hyphens, with no time part.
    ''' </summary>
    Public Sub DtpX_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpX.Leave
        Dim i As Integer
        Dim fld As PdmDocFactory
        Dim txtTemp As New TextBox
        Me.DtpX.Visible = False
        For i = 0 To picPanel.Controls.Count - 1
            If Not IsNothing(picPanel.Controls(i).Tag) Then
                If picPanel.Controls(i).Tag.ToString = lastTextPropId Then
                    txtTemp = picPanel.Controls(i)
                    Exit For
                End If
            End If
        Next
        txtTemp.Text = Format(DtpX.Value, "yyyy-MM-dd")
        txtTemp.Visible = True
        fld = curOBJ.Item(lastTextPropId)
        fld.Value = txtTemp.Text
    End Sub

    ''' <summary>
    ''' Each click asks the counter for a fresh code and overwrites whatever the field held.
    ''' </summary>
    Private Sub cmdCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCode.Click
        Dim i As Integer
        Dim fld As PdmDocFactory
        Dim txtTemp As New TextBox
        For i = 0 To picPanel.Controls.Count - 1
            If Not IsNothing(picPanel.Controls(i).Tag) Then
                If picPanel.Controls(i).Tag.ToString = lastTextPropId Then
                    txtTemp = picPanel.Controls(i)
                    Exit For
                End If
            End If
        Next
        txtTemp.Text = CounterCommFunc.NewGetDocCode(curOBJ.ClsId, True)
        txtTemp.Visible = True
        fld = curOBJ.Item(lastTextPropId)
        fld.Value = txtTemp.Text
    End Sub
End Class

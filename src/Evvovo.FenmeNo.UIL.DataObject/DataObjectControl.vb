' Builds a form of label and text box rows for the properties of a ColProperties object, and keeps
' each property's Value in step with what the user types or picks. InitInputControls must run
' after curOBJ and Operate are set: it measures the longest alias, then lays out one row per
' property through SetCtlSize and tags each text box with its property name. Entering a box may
' float the shared combo box, date picker or code button over it, and records that property's name
' in lastTextPropId. The Leave and Click handlers use that name to find the box again and write
' the value back.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Document

Imports Evvovo.FenmeNo.BRL.Counter

Public Class DataObjectControl
    ''' <summary>有关控件的定义缺省值</summary>
    Private Const ControlHeight As Integer = 20
    ''' <summary>
    ''' Vertical gap between rows; SetCtlSize adds it after each text box's height when it advances
    ''' curHeight.
    ''' </summary>
    Private Const ControlHSpace As Integer = 10
    ''' <summary>
    ''' Left margin of every label; each text box starts at this margin plus the label column width.
    ''' </summary>
    Private Const ControlLSpace As Integer = 16

    ''' <summary>
    ''' Width of every text box, read by SetCtlSize, so a caller must change it before
    ''' InitInputControls for it to take effect.
    ''' </summary>
    Public ControltxtWidth As Integer = 440

    ''' <summary>绘制控件的线条数</summary>
    Private Linenum As Integer 
    ''' <summary>元素个数</summary>
    Private Eno As Integer
    ''' <summary>保存当前控件的元素序号</summary>
    Private proIndex() As Integer
    ''' <summary>记录当前的高度</summary>
    Private curHeight As Integer
    ''' <summary>记录需要显示下拉箭头的序号</summary>
    Private contlTxtIndex As Integer
    ''' <summary>
    ''' Name of the property whose box the combo, date picker or code button last covered;
    ''' txtX_Enter sets it and cobX_Leave, DtpX_Leave and cmdCode_Click use it to find that box and
    ''' property.
    ''' </summary>
    Private lastTextPropId As String
    ''' <summary>每个字符所占字符宽度</summary>
    Private weightperchar As Single
    ''' <summary>
    ''' Label column width: a character count during the first loop of InitInputControls, then
    ''' pixels once multiplied by weightperchar.
    ''' </summary>
    Private ControlLbWidth As Single
    ''' <summary>需要处理的对象，如果是装载，则是克隆的
    ''' 如果是修改新增，则要保存到数据库中</summary>
    Public curOBJ As ColProperties

    ''' <summary>对象的操作类型</summary>
    Public Operate As OpType

    ''' <summary>
    ''' 所关联的编辑界面是否为零件
    ''' </summary>
    Public IsPart As Boolean

    ''' <summary>
    ''' Counters and label width are reset on each call, but weightperchar keeps its first measured
    ''' value and controls already in picPanel are not removed.
    ''' </summary>
    Public Sub InitInputControls()
        Dim LbX As New Label
        Dim Pro As ClassProperty
        Dim txtX As New TextBox
        Linenum = 12
        curHeight = 5
        Eno = 0
        ControlLbWidth = 0
        Dim idx As Integer = 0
        DtpX.Value = Now
        ' Pixels per character, taken on the first call from the designer label's sample text
        ' before the loop below overwrites it. A 17 px label holding one character gives 17.
        If weightperchar = 0 Then weightperchar = lbX0.Width / Len(Trim$(lbX0.Text))
        ' The first pass only measures: it counts securitylevel too, although that property gets
        ' no row.
        For Each Pro In curOBJ
            If Pro.Name <> "oid" And Pro.Name <> "id" Then
                lbX0.Text = Trim$(Pro.PdmAlias) + "："
                ' In this loop ControlLbWidth counts characters of the longest alias plus its
                ' colon.
                If ControlLbWidth < Len(Trim$(Pro.PdmAlias) + "：") Then
                    ControlLbWidth = Len(Trim$(Pro.PdmAlias) + "：")
                End If
            End If
        Next
        ' Example: a longest alias of four characters plus the colon gives 5, and at 12 px per
        ' character the column becomes 60 px.
        ControlLbWidth *= weightperchar
        For Each Pro In curOBJ
            ' The second pass builds one row per property, skipping oid, id and securitylevel (the
            ' last compared case-insensitively).
            If Pro.Name <> "oid" And Pro.Name <> "id" And LCase(Pro.Name) <> "securitylevel" Then
                idx += 1
                Eno += 1
                LbX = New Label
                txtX = New TextBox
                txtX.Multiline = True
                picPanel.Controls.Add(txtX)
                picPanel.Controls.Add(LbX)
                ' TextChanged is attached only after Text is set below, so the shown status word
                ' is not written back into Pro.Value.
                AddHandler txtX.Leave, AddressOf txtX_Leave
                AddHandler txtX.Enter, AddressOf txtX_Enter
                ' The property name in Tag is the key every other handler uses to map a box back
                ' to its property in curOBJ.
                txtX.Tag = Pro.Name
                SetCtlSize(LbX, txtX, Pro)
                LbX.Text = Trim$(Pro.PdmAlias) + "："
                LbX.Visible = True
                txtX.Visible = True

                ' Status is shown as a word rather than its number. For parts the value 2 shows
                ' the checked-out text, for other objects the value 1 does, and any other value
                ' shows the effective text.
                If Pro.Name = "status" Then
                    If Me.IsPart Then
                        '修改，设置文档生命周期状态
                        txtX.Text = IIf(CType(Pro.Value, Integer) = 2, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString()
                    Else
                        txtX.Text = IIf(CType(Pro.Value, Integer) = 1, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString()
                    End If
                Else
                    txtX.Text = IIf(IsNothing(Pro.Value), "", Pro.Value).ToString()
                End If
                AddHandler txtX.TextChanged, AddressOf txtX_TextChanged

                ' With the 其它 operation every row is locked and each property is frozen, which
                ' also makes txtX_Enter return early; otherwise only properties already frozen are
                ' locked.
                If Operate = OpType.其它 Then
                    txtX.ReadOnly = True
                    txtX.BackColor = ColorTranslator.FromOle(&H8000000F)
                    Pro.Frozen()
                Else
                    If Pro.IsFrozen() Then
                        txtX.ReadOnly = True
                        txtX.BackColor = ColorTranslator.FromOle(&H8000000F)
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>设置控件的显示位置和大小，并设定文本提示信息</summary>
    Private Sub SetCtlSize(ByVal lbX As Label, ByVal txtX As TextBox, ByVal pro As ClassProperty)
        lbX.Top = curHeight
        txtX.Top = curHeight
        lbX.Height = ControlHeight
        Dim sInfo() As String
        ' Numeric, date, filetype and combo-backed properties get a single-height row; other rows
        ' grow with Length.
        If pro.DataType = "int" Or pro.DataType = "float" Or pro.DataType = "datetime" Or pro.Name = "filetype" Then
            txtX.Height = ControlHeight
        ElseIf pro.IsCombox(sInfo) Then
            txtX.Height = ControlHeight
        Else
            ' Example: Length 128 gives 20 * (2 + 0.499) = 49.98, stored as 50; Length 64 gives
            ' 29.98, stored as 30.
            txtX.Height = ControlHeight * ((pro.Length / 64) + 0.499)
        End If

        lbX.Left = ControlLSpace
        lbX.Width = ControlLbWidth
        txtX.Left = ControlLbWidth + ControlLSpace
        txtX.Width = ControltxtWidth
        ' curHeight now holds the top of the next row.
        curHeight = curHeight + txtX.Height + ControlHSpace
    End Sub


    Private Sub txtX_Leave(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub txtX_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim Pro As ClassProperty
        Dim propId As String
        Dim sInfo() As String
        Dim txtX As TextBox = sender
        propId = txtX.Tag
        Pro = curOBJ(propId)
        ' Frozen properties get no overlay editor.
        If Pro.IsFrozen() Then
            Return
        End If
        ' The combo box is shared by all rows, so it is hidden first in case another row left it
        ' showing.
        cobX.Visible = False
        ' On entry, an empty EvvovoObjectId gets a new document code from the counter for this
        ' class. Setting txtX.Text also fires txtX_TextChanged, which copies the code into
        ' Pro.Value.
        If Pro.Name = "EvvovoObjectId" AndAlso Pro.Value = "" Then
            Pro.ObjID = CounterCommFunc.NewGetDocCode(curOBJ.ClsId, True)
            txtX.Text = Pro.ObjID
        End If
        ' Items are added from index 1 of sInfo, so element 0 never appears in the list.
        If Pro.IsCombox(sInfo) Then
            If Pro.IsFromObject() Then
                Pro.GetDefaultValueFromObj(sInfo, Trim$(Pro.DefaultValue))
            End If

            cobX.Items.Clear()
            For i = 1 To UBound(sInfo)
                cobX.Items.Add(Trim$(sInfo(i)))
            Next
            lastTextPropId = propId
            ' SetBounds moves only the location; the width is set next to the box width plus 2.
            cobX.SetBounds(txtX.Left, txtX.Top, 0, 0, BoundsSpecified.Location)
            cobX.Width = txtX.Width + 2
            ' Clearing the text first leaves the combo empty when no item equals the current text.
            cobX.Text = ""
            For i = 0 To cobX.Items.Count - 1
                If cobX.Items(i).ToString() = txtX.Text Then
                    cobX.SelectedIndex = i
                    Exit For
                End If
            Next
            cobX.Visible = True
            Me.ActiveControl = cobX
            ' The box becomes read-only but keeps the normal window colour, and it stays read-only
            ' after the overlay closes.
            txtX.ReadOnly = True
            txtX.BackColor = SystemColors.Window

        ElseIf Pro.IsGenerateTime Then
            lastTextPropId = propId
            DtpX.SetBounds(txtX.Left, txtX.Top, 0, 0, BoundsSpecified.Location)
            DtpX.Width = txtX.Width + 2
            ' An empty stored value opens the picker at DatNow(), otherwise at the stored value.
            DtpX.Value = IIf(Pro.Value.ToString() = "", DatNow(), Pro.Value)
            DtpX.Visible = True
            Me.ActiveControl = DtpX
            txtX.ReadOnly = True
            txtX.BackColor = SystemColors.Window

        ElseIf Pro.IsGenerateCode Then
            lastTextPropId = propId
            ' The code button sits 5 px right of the box and is never hidden by this class, so
            ' cmdCode_Click fills whichever row last set lastTextPropId.
            cmdCode.SetBounds(txtX.Left + txtX.Width + 5, txtX.Top, 0, 0, BoundsSpecified.Location)
            cmdCode.Visible = True

        ElseIf Pro.Name = "filetype" Then
            ' File types get a blank first item followed by each fileId in the global table;
            ' unlike the combo branch, the combo text is not cleared before matching.
            cobX.Items.Clear()
            cobX.Items.Add("")
            Dim j As Integer
            For i = 0 To UBound(Define.g_FileType.ColFileType)
                cobX.Items.Add(Define.g_FileType.ColFileType(i).fileId)
            Next
            lastTextPropId = propId
            cobX.SetBounds(txtX.Left, txtX.Top, 0, 0, BoundsSpecified.Location)
            cobX.Width = txtX.Width + 2
            For j = 0 To cobX.Items.Count - 1
                If cobX.Items(j).ToString() = txtX.Text Then
                    cobX.SelectedIndex = j
                    Exit For
                End If
            Next
            cobX.Visible = True
            Me.ActiveControl = cobX
            txtX.ReadOnly = True
            txtX.BackColor = SystemColors.Window
        Else
            ' Plain rows are refreshed from Pro.Value, with Nothing shown as an empty string.
            txtX.Text = IIf(IsNothing(Pro.Value), "", Pro.Value).ToString()
        End If
    End Sub

    ''' <summary>
    ''' 文本框内容变更事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtX_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim Pro As ClassProperty
        Dim propId As String
        Dim txtX As TextBox = sender
        propId = txtX.Tag

        Try
            Pro = curOBJ(propId)
            ' Single properties store a number, with blank text stored as 0; passwords keep their
            ' spaces; everything else is trimmed.
            If Pro.IsSingle Then
                If Trim$(txtX.Text) = "" Then
                    Pro.Value = 0
                Else
                    ' Text that fails this conversion throws, the Catch discards it, and Pro.Value
                    ' keeps its previous value.
                    Pro.Value = CType(Trim$(txtX.Text), Single)
                End If
            ElseIf Pro.IsPassword Then
                Pro.Value = txtX.Text
            Else
                Pro.Value = Trim$(txtX.Text)
            End If
            ' When the edited property is the class's id field, the object's ObjId follows it.
            If Pro.Name = curOBJ.ClsIdField Then
                curOBJ.ObjId = Pro.Value.ToString()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub cobX_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cobX.Leave
        Dim i As Integer
        Dim Pro As ClassProperty
        Dim txtX As New TextBox
        cobX.Visible = False
        ' Labels have no Tag and are skipped; the first box whose Tag matches lastTextPropId is
        ' used.
        For i = 0 To picPanel.Controls.Count - 1
            If Not (IsNothing(picPanel.Controls(i).Tag)) Then
                If picPanel.Controls(i).Tag.ToString() = lastTextPropId Then
                    txtX = picPanel.Controls(i)
                    Exit For
                End If
            End If
        Next
        ' Assigning Text fires txtX_TextChanged, which stores a trimmed or converted value; the
        ' lines below then overwrite Pro.Value with the raw combo text.
        txtX.Text = cobX.Text
        txtX.Visible = True

        Pro = curOBJ(lastTextPropId)
        Pro.Value = txtX.Text
    End Sub
    Public Sub DtpX_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles DtpX.Leave
        Dim i As Integer
        Dim Pro As ClassProperty
        Dim txtX As New TextBox
        DtpX.Visible = False
        For i = 0 To picPanel.Controls.Count - 1
            If Not (IsNothing(picPanel.Controls(i).Tag)) Then
                If picPanel.Controls(i).Tag.ToString() = lastTextPropId Then
                    txtX = picPanel.Controls(i)
                    Exit For
                End If
            End If
        Next
        ' The date is written as a four-digit year, a two-digit month and a two-digit day joined
        ' by hyphens, and the time of day is dropped.
        txtX.Text = Format$(DtpX.Value, "yyyy-MM-dd")
        txtX.Visible = True

        Pro = curOBJ(lastTextPropId)
        Pro.Value = txtX.Text
    End Sub

    Private Sub cmdCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCode.Click
        Dim i As Integer
        Dim Pro As ClassProperty
        Dim txtX As New TextBox
        For i = 0 To picPanel.Controls.Count - 1
            If Not (IsNothing(picPanel.Controls(i).Tag)) Then
                If picPanel.Controls(i).Tag.ToString() = lastTextPropId Then
                    txtX = picPanel.Controls(i)
                    Exit For
                End If
            End If
        Next
        ' Each click asks the counter for a fresh code for the object's class, replacing the
        ' current text.
        txtX.Text = CounterCommFunc.NewGetDocCode(curOBJ.ClsId, True)
        txtX.Visible = True

        Pro = curOBJ(lastTextPropId)
        Pro.Value = txtX.Text
    End Sub

    ''' <summary>
    ''' The index is compared as text against Tags holding property names, so index 5 finds only a
    ''' box whose property is named "5".
    ''' </summary>
    Public Default WriteOnly Property TextBox(ByVal index As Integer) As String
        Set(ByVal value As String)
            Dim i As Integer
            Dim txtX As New TextBox
            For i = 0 To picPanel.Controls.Count - 1
                If Not (IsNothing(picPanel.Controls(i).Tag)) Then
                    If picPanel.Controls(i).Tag.ToString() = CStr(index) Then
                        txtX = picPanel.Controls(i)
                        Exit For
                    End If
                End If
            Next
            txtX.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Sets a row's text by property name; txtX_TextChanged then stores it in curOBJ as if it had
    ''' been typed.
    ''' </summary>
    Public Default WriteOnly Property TextBox(ByVal propId As String) As String
        Set(ByVal value As String)
            Dim i As Integer
            Dim txtX As New TextBox
            For i = 0 To picPanel.Controls.Count - 1
                If Not (IsNothing(picPanel.Controls(i).Tag)) Then
                    If picPanel.Controls(i).Tag.ToString() = propId Then
                        txtX = picPanel.Controls(i)
                        Exit For
                    End If
                End If
            Next
            txtX.Text = value
        End Set
    End Property


End Class

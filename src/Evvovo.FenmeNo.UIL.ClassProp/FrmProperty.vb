''' <summary>
''' Builds a property-entry dialog at run time: for each property in InObj that is not a system
''' property and not securitylevel it creates a label and a TextBox in picbox, and for person
''' objects it adds an extra organisation field. Load runs InitText, then EnableButton, then
''' InitControls, so Operation and InObj must be set before the form is shown. Field handlers find
''' their property through TabIndex, then proIndex, then InObj.Item, and write edits back into the
''' property when focus leaves. The shared cobX and DtpX controls are laid over the field being
''' edited, and contltxtIndex records which field that is. cmdOK checks the input, saves through
''' InObj, updates organisation relations for person objects and raises ProOkClick.
''' </summary>
Public Class FrmProperty
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Holds the alias of the "id" property, taken while fields are built; cmdOK puts it into the
    ''' messages for save codes "1" and "2".
    ''' </summary>
    Dim msgInfo As String

    ''' <summary>
    ''' Raised after the form has already been closed.
    ''' </summary>
    Public Event ProCancelClick()
    ''' <summary>
    ''' Raised only after a save goes through; an Edit with no changed text jumps past it.
    ''' </summary>
    Public Event ProOkClick()
    Public Delegate Sub QueryPart() '选择零件弹出零件查询窗口事件委托    
    ''' <summary>
    ''' Set by RegisterDelegateForCallback and called with no arguments by cmdPart_Click.
    ''' </summary>
    Private delegatePart As QueryPart

    ''' <summary>
    ''' Row pitch in pixels; it is the scroll step, the unit used to count rows, and the spacing
    ''' used to centre labels and text boxes in a row.
    ''' </summary>
    Const ControlHeight As Integer = 30
    Const ControlSpace As Integer = 8
    ''' <summary>
    ''' Copied into lineNum on Load; it is the number of 30-pixel rows shown before a scrollbar is
    ''' needed (11 × 30 = 330 pixels of fields).
    ''' </summary>
    Const CharPerHeight As Integer = 11

    ''' <summary>
    ''' Read by EnableButton and InitControls during Load, so it must be set before the form is
    ''' shown; Print clicks OK automatically.
    ''' </summary>
    Public Operation As Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType
    ''' <summary>
    ''' Properties are read 1-based through proIndex, so item positions must not change while the
    ''' form is open.
    ''' </summary>
    Public InObj As Evvovo.FenmeNo.DEL.ClassProp.ColProperties    ' 所有属性集合
    ''' <summary>
    ''' When True, the securitylevel, name and ipaddress fields are locked, the organisation field
    ''' is read-only, and the signature dialog opens read-only for the current user.
    ''' </summary>
    Public ByPsn As Boolean     '是否改签名

    Private lineNum As Integer
    ''' <summary>
    ''' After InitControls this is the highest TabIndex given to a field; KeyPress wraps to field 1
    ''' after it.
    ''' </summary>
    Private fieldCount As Integer  ' valid Controls num
    ''' <summary>
    ''' Built in field order from each field's starting text, and compared with the same text
    ''' gathered in cmdOK.
    ''' </summary>
    Private initialText As String
    ''' <summary>
    ''' Index 0 is never filled; entries start at 1, matching TabIndex values.
    ''' </summary>
    Private proIndex() As Integer
    ''' <summary>
    ''' The stored password value captured while fields are built; txtX_Leave writes it back into
    ''' the property, so a newly typed password reaches the property only through txtPassword_Leave.
    ''' </summary>
    Private oldPassWord As String
    ''' <summary>
    ''' Trimmed starting text of the password field; txtPassword_Leave leaves the property alone
    ''' when the confirm box still holds this text.
    ''' </summary>
    Private oldTxtPassWord As String
    ''' <summary>
    ''' Organisations loaded on Edit, joined by full-width commas with no trailing comma; cmdOK
    ''' removes each of these relations before it adds the new list.
    ''' </summary>
    Private oldOrg As String '记录原来相关机构
    ''' <summary>
    ''' TabIndex of the field that cobX or DtpX is covering; their Leave handlers use it to find the
    ''' property to update.
    ''' </summary>
    Private contltxtIndex As Integer '控件互斥，当前活动的txt
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As QueryPart)
        ' 指定委托
        Me.delegatePart = delegateInstance
    End Sub
    ''' <summary>
    ''' Close runs before the event is raised, so handlers of ProCancelClick run after the form has
    ''' closed.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        RaiseEvent ProCancelClick()
    End Sub
    ''' <summary>
    ''' Puts focus on the first usable field each time the form is activated. The loop starts at
    ''' index 1, so the control at index 0 of picbox is never chosen. On Error Resume Next hides any
    ''' failure to focus.
    ''' </summary>
    Private Sub FrmProperty_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim i As Integer
        On Error Resume Next
        For i = 1 To picbox.Controls.Count - 1
            ' Locked fields get BackColor FromOle(&H8000000F) in InitControls, so matching that
            ' same OLE value skips them, along with hidden controls and the confirm box.
            If Not (ColorTranslator.ToOle(picbox.Controls(i).BackColor) = &H8000000F) And picbox.Controls(i).Visible And (picbox.Controls(i).Name <> "txtPassword") Then
                picbox.Controls(i).Focus()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The order matters: InitText sets lbX0's text, which InitControls measures, and lineNum must
    ''' be set before InitControls decides whether to show the scrollbar. For Print, EnableButton
    ''' clicks OK before InitControls has run.
    ''' </summary>
    Private Sub FrmProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call InitText()
        lineNum = CharPerHeight
        Call EnableButton()
        Call InitControls()
    End Sub
    ''' <summary>
    ''' lbX0 gets its text here, and InitControls then divides lbX0.Width by that text's length to
    ''' get the width of one character.
    ''' </summary>
    Private Sub InitText()
        lbX0.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Chinescharacter")
        lbcheck.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Checkpw")
        cmdOK.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        cmdCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        chkPreserve.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_continuinput")
    End Sub
    ''' <summary>
    ''' chkPreserve, which keeps the form open after a save, can be shown only for New and only when
    ''' the title is not the new-product title.
    ''' </summary>
    Private Sub EnableButton() '控制按钮及其属性是否显示
        Select Case Operation
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Copy
                cmdCancel.Visible = True
                cmdOK.Visible = True
                chkPreserve.Visible = False
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New]
                If Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_newproduct") Then
                    chkPreserve.Visible = False
                Else
                    chkPreserve.Visible = True
                End If

                cmdCancel.Visible = True
                cmdOK.Visible = True
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Edit
                chkPreserve.Visible = False
                cmdCancel.Visible = True
                cmdOK.Visible = True
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Print
                chkPreserve.Visible = False
                cmdCancel.Visible = False
                ' Print does not wait for the user: it saves at once through cmdOK_Click.
                cmdOK.PerformClick()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Lays out one row per editable property, sets default values for New, shows stored values for
    ''' Edit, and locks protected fields. The Static variables keep their values between calls on
    ''' the same form, so measuring, hiding the template controls and sizing the panel happen only
    ''' on the first call; after that, only fields, TabIndex values, proIndex and initialText are
    ''' rebuilt.
    ''' </summary>
    Private Function InitControls() As Boolean
        '根据 InObj 创建相应的控件
        Static isInit As Boolean '是否初始化开关创建控件
        Static sngX0 As Single '单位y长度，单位x长度
        Static sngmax As Single
        Static sngLabelTopOffset As Single
        Static sngTextTopOffset As Single
        Dim oneProValues() As String
        Dim arrOrg(,) As String
        Dim linesCount As Integer '行数统计

        Dim r As Integer
        Dim oneLabel As New Label
        Dim r_in_org As Evvovo.FenmeNo.BRL.User.OrgPerRel
        Dim pro As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim oneTxt As New TextBox

        On Error Resume Next

        '初始化一些变量
        If Not isInit Then
            ' Width of one character in pixels; for example, a 24-pixel label holding 2 characters
            ' gives 12.
            sngX0 = lbX0.Width / Len(Trim(lbX0.Text)) '汉字所占的长度
            ' Centres a control vertically in a 30-pixel row; a 23-pixel label gives 30 − 3.5 =
            ' 26.5, so it sits 26.5 pixels above the running picbox height.
            sngLabelTopOffset = 30 - (ControlHeight - lbX0.Height) / 2
            sngTextTopOffset = 30 - (ControlHeight - txtX0.Height) / 2
            lbX0.Visible = False
            txtX0.Visible = False
            cobX.Visible = False
            txtPassword.Text = ""
            txtPassword.Visible = False
            lbcheck.Visible = False
            '计算标识字数同宽度
            Dim InTest As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty

            ' Finds the length in characters of the longest alias plus its colon; lbX0 is already
            ' hidden, so overwriting its text has no visible effect.
            For Each InTest In InObj
                lbX0.Text = Trim(InTest.PdmAlias) & "："
                If sngmax < Len(Trim(InTest.PdmAlias) & "：") Then
                    sngmax = Len(Trim(InTest.PdmAlias) & "：")
                End If
            Next

            ' Converts characters to pixels; 5 characters × 12 gives a 60-pixel label column, and
            ' text boxes then start at 68.
            sngmax = sngmax * sngX0
            picbox.Top = 0
            picPanel.Top = 12
            picbox.Left = 0
            picbox.Height = 0
            picbox.Width = picPanel.Width - VScroll1.Width
        End If

        picbox.Left = 0
        picbox.Height = 0
        ' −1 means there is no password field; KeyPress compares this Tag with index − 1, which is
        ' always 0 or more, so Enter never jumps to the confirm box unless a password field set
        ' the Tag.
        txtPassword.Tag = -1
        fieldCount = 0
        linesCount = 0
        initialText = ""

        ' linesCount counts every property, shown or hidden, so it stays equal to the property's
        ' 1-based position in InObj.
        For Each pro In InObj
            linesCount = linesCount + 1
            If pro.IsSystem = False And LCase(pro.Name) <> "securitylevel" Then
                fieldCount = fieldCount + 1
                ' On the first build each field gets its own new label and text box.
                If Not isInit Then
                    oneLabel = New Label
                    oneTxt = New TextBox
                End If

                oneTxt.Multiline = True

                ' TabIndex and Tag both hold the field number; every handler finds its property
                ' through this number and proIndex.
                oneTxt.TabIndex = fieldCount
                picbox.Controls.Add(oneTxt)
                picbox.Controls.Add(oneLabel)
                AddHandler oneTxt.Leave, AddressOf txtX_Leave
                AddHandler oneTxt.Enter, AddressOf txtX_Enter
                AddHandler oneTxt.KeyPress, AddressOf txtX_KeyPress

                ReDim Preserve proIndex(fieldCount)

                ' Later rules override earlier ones: over 255 gives 50, a varchar gives its
                ' length, and anything over 32 is set back to its full length further down. A
                ' varchar(20) ends at 20, and a length of 300 ends at 300.
                If pro.IsSingle Then
                    oneTxt.MaxLength = pro.Length
                End If

                If pro.Length > 255 Then
                    oneTxt.MaxLength = 50
                ElseIf pro.DataType = "varchar" Then
                    oneTxt.MaxLength = pro.Length
                End If

                ' proIndex maps a field's ordinal (its Tag and TabIndex) to the property's 1-based
                ' position in InObj. linesCount also counts hidden system properties, so the two
                ' numbers differ once any property is skipped. Every handler looks properties up
                ' through this array, so TabIndex must stay equal to fieldCount.
                proIndex(fieldCount) = linesCount
                oneLabel.Left = 8
                oneLabel.Width = sngmax

                ' Fields named id and name get an asterisk in their label.
                If pro.Name = "id" Or pro.Name = "name" Then
                    If pro.Name = "id" Then
                        msgInfo = pro.PdmAlias
                    End If
                    oneLabel.Text = Trim(pro.PdmAlias) & "*:"
                Else
                    oneLabel.Text = Trim(pro.PdmAlias) & ":"
                End If

                oneTxt.Tag = fieldCount
                oneTxt.Name = pro.Name
                oneTxt.Left = sngmax + 8
                oneTxt.Width = 200
                oneTxt.Height = 20
                oneTxt.Text = ""

                ' IsCombox fills oneProValues, a 1-based list; on New the first choice becomes the
                ' default, except that the deputy field starts empty and the security-level field
                ' starts as "4".
                If pro.IsCombox(oneProValues) = True And Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] Then
                    '组合框
                    If pro.IsFromObject Then
                        '从对象取值
                        pro.GetDefaultValueFromObj(oneProValues, Trim(pro.DefaultValue))
                    End If

                    If pro.PdmAlias = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Deputy") Then '副经理
                        oneTxt.Text = ""
                    ElseIf Trim(pro.PdmAlias) = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_seculevel") Then '密级
                        oneTxt.Text = "4"
                    Else
                        oneTxt.Text = oneProValues(1)
                    End If

                    ' Stored manager values drop the "(…)" display suffix: for "abc(xyz)", InStr
                    ' finds 4 and Left keeps "abc".
                    If pro.Name = "manager" Or pro.Name = "vicemanager" Then
                        '去掉用户名
                        If InStr(Trim(oneTxt.Text), "(") > 0 Then
                            pro.Value = Microsoft.VisualBasic.Left(Trim(oneTxt.Text), InStr(Trim(oneTxt.Text), "(") - 1)
                        Else
                            pro.Value = Trim(oneTxt.Text)
                        End If
                    Else
                        pro.Value = Trim(oneTxt.Text)
                    End If
                ElseIf pro.IsPassword = False And pro.IsCombox(oneProValues) = False And Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] Then
                    If Trim(pro.DefaultValue) = "code" Then
                        oneTxt.Text = ""
                    Else
                        oneTxt.Text = pro.DefaultValue
                    End If

                    If Not pro.IsReadonly Then
                        '非只读
                        pro.Value = oneTxt.Text
                    End If
                End If

                '对长度大的进行处理
                r = pro.Length
                ' Long fields stretch across the panel and grow in height; with length 100,
                ' 12-pixel characters and a 300-pixel width, the height is 11 × 4 = 44.
                If r > 32 Then
                    oneTxt.Width = picPanel.Width - oneLabel.Left - oneLabel.Width - 90
                    oneTxt.Height = 11 * (r * sngX0 / oneTxt.Width)
                    oneTxt.MaxLength = pro.Length
                End If

                ' The first row adds one extra row height, so it sits 3.5 pixels down when the
                ' offset is 26.5.
                If fieldCount = 1 Then
                    picbox.Height = picbox.Height + ControlHeight
                End If

                ' Rows stack downward: each row is placed against the current picbox height, which
                ' then grows by the text box height plus 10.
                oneLabel.Top = picbox.Height - sngLabelTopOffset
                oneTxt.Top = picbox.Height - sngTextTopOffset
                picbox.Height = picbox.Height + oneTxt.Height + 10

                oneLabel.Visible = True
                oneTxt.Visible = True

                ' For Edit, the stored value is shown; the charge person and deputy are shown as
                ' "id(name)" using GetPsnName, and the name is cut off again when the value is
                ' stored.
                If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Edit Then
                    '编辑时，将已有值显示出来
                    If IsDBNull(pro.Value) = False Then
                        If pro.PdmAlias = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_chargeperson") Or pro.PdmAlias = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Deputy") Then
                            oneTxt.Text = CStr(pro.Value) & "(" & Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_Person.GetPsnName(pro.Value.ToString) & ")"
                        Else
                            oneTxt.Text = pro.Value
                        End If
                    Else
                        oneTxt.Text = ""
                    End If
                End If

                ' The confirm box and its label sit to the right of the narrowed password field.
                ' The confirm box's Tag takes this field's number so that Enter in the password
                ' field moves to it.
                If pro.IsPassword Then
                    If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] Then
                        oneTxt.Text = ""
                        pro.Value = ""
                    End If
                    txtPassword.Visible = True
                    '密码区要缩小
                    oneTxt.Width = sngX0 * 10
                    lbcheck.Visible = True

                    lbcheck.Top = oneLabel.Top
                    lbcheck.Left = oneTxt.Left + oneTxt.Width + 8
                    txtPassword.Top = oneTxt.Top
                    txtPassword.Left = lbcheck.Left + lbcheck.Width
                    txtPassword.Text = Trim(oneTxt.Text)

                    oldPassWord = pro.Value.ToString
                    oldTxtPassWord = Trim(oneTxt.Text)

                    oneTxt.PasswordChar = "*"
                    txtPassword.Width = oneTxt.Width
                    txtPassword.MaxLength = oneTxt.MaxLength
                    txtPassword.Tag = fieldCount

                    If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Print Then
                        oneTxt.ReadOnly = True
                        lbcheck.Visible = False
                        txtPassword.Visible = False
                    End If
                End If

                ' Each locking block removes the border, sets the text back to the stored value,
                ' makes the field read-only and gives it the colour that Activated skips. Later
                ' blocks overwrite any text set above.
                If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Copy And pro.IsReadonly Then
                    oneTxt.BorderStyle = BorderStyle.None
                    oneTxt.Text = pro.Value.ToString
                    oneTxt.ReadOnly = True
                    oneTxt.BackColor = ColorTranslator.FromOle(&H8000000F)
                End If
                '新建时只读字段不能修改
                If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] And pro.IsReadonly Then
                    oneTxt.BorderStyle = BorderStyle.None
                    oneTxt.Text = pro.Value.ToString
                    oneTxt.ReadOnly = True
                    oneTxt.BackColor = ColorTranslator.FromOle(&H8000000F)
                End If
                '修改时主键字段不能修改
                If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Edit And pro.IsPKey() = True Or pro.IsReadonly() = True Then
                    oneTxt.BorderStyle = BorderStyle.None
                    oneTxt.Text = pro.Value.ToString
                    oneTxt.ReadOnly = True
                    oneTxt.BackColor = ColorTranslator.FromOle(&H8000000F)
                ElseIf InObj.ClsId = "parttopart" Then '关系对象的父零件不需要写
                End If

                If (LCase(Trim(pro.Name)) = "securitylevel" Or LCase(Trim(pro.Name)) = "name" Or LCase(Trim(pro.Name)) = "ipaddress") And ByPsn Then '修改本人属性，不能改密级，不能改IP
                    oneTxt.BorderStyle = BorderStyle.None
                    oneTxt.Text = pro.Value.ToString
                    oneTxt.ReadOnly = True
                    oneTxt.BackColor = ColorTranslator.FromOle(&H8000000F)
                End If
                '签名时不能改变值
                If LCase(Trim(pro.Name)) = "sign" Then
                    oneTxt.BorderStyle = BorderStyle.None
                    oneTxt.Text = pro.Value.ToString
                    oneTxt.ReadOnly = True
                    oneTxt.BackColor = ColorTranslator.FromOle(&H8000000F)
                End If

                ' initialText concatenates the starting text of every field. On Edit, cmdOK builds the same
                ' concatenation and skips the update when nothing differs.
                initialText = initialText & Trim(oneTxt.Text)
            Else
                ' Hidden properties get values here without a control: status becomes 0, creator
                ' and creation time are set on New, and securitylevel becomes 0 unless ClsId
                ' starts with "prd".
                Select Case LCase(Trim(pro.Name))
                    Case "status"
                        '状态
                        pro.Value = 0
                    Case "creator"
                        '创建人
                        If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] Then
                            pro.Value = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser
                        End If
                    Case "createtime"
                        '创建时间
                        If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] Then
                            pro.Value = Evvovo.FenmeNo.DEL.Common.DelCommFunc.DatNow
                        End If
                    Case "securitylevel"
                        If LCase(Microsoft.VisualBasic.Left(InObj.ClsId, 3)) = "prd" Then Continue For
                        '密级
                        pro.Value = 0
                End Select
            End If
        Next

        ' Person objects get one more field with no property behind it; its proIndex entry points
        ' one past the last property. Its Tag is the label text, not a number, so cmdOK leaves it
        ' out of the numbered fields, and Enter and KeyPress recognise it by that Tag.
        If InObj.ClsId = "psn" Then
            '输入人员的所属机构
            linesCount = linesCount + 1
            fieldCount = fieldCount + 1

            If Not isInit Then
                oneLabel = New Label
                oneTxt = New TextBox
            End If

            AddHandler oneTxt.Enter, AddressOf txtX_Enter
            AddHandler oneTxt.KeyPress, AddressOf txtX_KeyPress
            picbox.Controls.Add(oneTxt)
            picbox.Controls.Add(oneLabel)

            ReDim Preserve proIndex(fieldCount)

            oneTxt.MaxLength = 255
            proIndex(fieldCount) = linesCount
            oneLabel.Left = 8
            oneLabel.Width = sngmax
            ' Uses the current picbox height but does not grow it; the final height is set after
            ' the loop.
            oneLabel.Top = picbox.Height - sngLabelTopOffset
            oneLabel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_RespectiveOrg") & "："
            oneTxt.Left = sngmax + 8
            oneTxt.Top = picbox.Height - sngTextTopOffset
            oneTxt.Width = 200

            oneTxt.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_RespectiveOrg") & "："
            oneTxt.Name = "psn__in__orgs"
            oneLabel.Visible = True
            oneTxt.Visible = True

            ' The stored memberships are read from the second dimension, starting at 1; entries
            ' equal to the excluded literal are skipped. Each name is put in front with a trailing
            ' full-width comma, so A, B becomes "B，A，", and the last comma is then cut off.
            If Me.Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Edit Then
                r_in_org = New Evvovo.FenmeNo.BRL.User.OrgPerRel
                r_in_org.ObjectTwo = InObj.ObjId
                If r_in_org.GetOneObject(arrOrg) Then
                    For r = 1 To UBound(arrOrg, 2)
                        If arrOrg(1, r) <> "PDM" Then
                            oneTxt.Text = arrOrg(1, r) & "，" & oneTxt.Text
                            oldOrg = arrOrg(1, r) & "，" & oldOrg
                        End If
                    Next r
                    oneTxt.Text = Mid(oneTxt.Text, 1, Len(oneTxt.Text) - 1)
                    oldOrg = Mid(oldOrg, 1, Len(oldOrg) - 1)
                End If
            Else
                oneTxt.Text = ""
            End If

            initialText = initialText & Trim(oneTxt.Text)
        End If

        '窗口客户区的高度
        r = ((oneTxt.Top + oneTxt.Height) / 30)
        picbox.Height = oneTxt.Top + oneTxt.Height

        '处理高度控制问题
        If Not isInit Then
            If r <= lineNum Then
                '不要滚动条
                VScroll1.Visible = False
                ' With no scrollbar, the panel fits the content plus 12 pixels of border and
                ' padding.
                picPanel.Height = picbox.Height + 2 + 10
            Else
                '使用滚动条
                VScroll1.Visible = True
                VScroll1.Height = lineNum * ControlHeight
                VScroll1.Top = 0
                VScroll1.Left = picPanel.Width - VScroll1.Width - 5
                VScroll1.Value = 0
                VScroll1.Minimum = VScroll1.Top
                VScroll1.Maximum = picbox.Height - VScroll1.Height + 60 '滚动条与实际滚动位置有60的差距！！
                VScroll1.SmallChange = ControlHeight
                VScroll1.LargeChange = 60
                ' With a scrollbar, the panel shows exactly lineNum rows: 11 × 30 + 12 = 342.
                picPanel.Height = lineNum * ControlHeight + 2 + 10 '本身边距高度2，内边距高度
            End If

            ' The check box and buttons sit 10 pixels below the panel, and the form height follows
            ' the panel.
            chkPreserve.Top = picPanel.Top + picPanel.Height + 10
            cmdOK.Top = chkPreserve.Top - 5
            cmdCancel.Top = chkPreserve.Top - 5

            Me.Height = picPanel.Top + picPanel.Height + 80
        End If

        If Not isInit Then
            isInit = True
        End If
    End Function
    ''' <summary>
    ''' Copies the edited text into the field's property: a Single property gets a number (an empty
    ''' box gives 0), a password property gets its old value back, manager and vicemanager lose any
    ''' "(…)" suffix, and anything else is trimmed. A failed conversion shows a message and sends
    ''' focus back to the field.
    ''' </summary>
    Private Sub txtX_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        '有效性检查
        Dim txt_x As TextBox
        Dim Index As Integer
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty

        txt_x = CType(sender, TextBox)
        Index = txt_x.TabIndex

        Try
            prop = InObj.Item(proIndex(Index))

            If prop.IsSingle = True Then
                If Trim(txt_x.Text) = "" Then
                    prop.Value = 0
                Else
                    prop.Value = CType(Microsoft.VisualBasic.Trim(txt_x.Text), Single)
                End If
            ElseIf prop.IsPassword Then
                prop.Value = oldPassWord
            ElseIf prop.Name = "manager" Or prop.Name = "vicemanager" Then
                If InStr(Trim(txt_x.Text), "(") > 0 Then
                    prop.Value = Microsoft.VisualBasic.Left(Trim(txt_x.Text), InStr(Trim(txt_x.Text), "(") - 1)
                Else
                    prop.Value = Trim(txt_x.Text)
                End If
            Else
                prop.Value = Trim(txt_x.Text)
            End If

            ' If the field is the class's identifying field, its value also becomes InObj.ObjId.
            If prop.Name = InObj.ClsIdField Then
                InObj.ObjId = prop.Value.ToString
            End If

        Catch ex As Exception
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_InputDataErr") + vbCrLf + Err.Description, _
            MsgBoxStyle.Information)
            txt_x.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the field that is getting focus. The organisation field only shows cmdOrg, and
    ''' cmdOrg.Tag remembers its number, which cmdOK later needs. For other fields the matching
    ''' helper button is shown, and an overlay is opened for list and time properties; otherwise the
    ''' box is reset to the property value.
    ''' </summary>
    Private Sub txtX_Enter(ByVal sender As Object, ByVal e As EventArgs)

        Dim txt_x As TextBox
        Dim Index As Integer
        Dim OneProValues() As String
        Dim j As Integer
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty

        txt_x = CType(sender, TextBox)
        Index = txt_x.TabIndex
        If txt_x.Tag.ToString = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_RespectiveOrg") & "：" Then
            '修改时，所属机构不能改变
            If ByPsn = True Then
                txt_x.ReadOnly = True
            Else
                txt_x.ReadOnly = False

                cmdOrg.Top = txt_x.Top
                cmdOrg.Left = txt_x.Left + txt_x.Width + 10
                cmdOrg.Tag = CStr(Index)
                cmdOrg.Height = txt_x.Height
                cmdOrg.Visible = True
            End If
            Return
        Else
            cmdOrg.Visible = False
        End If

        prop = InObj.Item(proIndex(Index))
        With prop
            ' Makes the value a trimmed string, so Nothing becomes "" before it is compared below.
            .Value = Microsoft.VisualBasic.Trim(IIf(IsNothing(.Value), "", .Value).ToString)
        End With

        ' Read-only fields stop here; the one exception is a person's signature field, which still
        ' needs CmdSign.
        If txt_x.ReadOnly AndAlso Not (prop.Name = "sign" And prop.ClsId = "psn") Then
            Exit Sub
        End If

        ' Tests the code bit in Attrib. cmdCode takes the property name as its Tag, and on the
        ' new-product form cmdPart appears next to it.
        If (prop.Attrib And Evvovo.FenmeNo.Common.Declare.PDMGlobal.EvvovoEnumAttribute.EcmsCode) = Evvovo.FenmeNo.Common.Declare.PDMGlobal.EvvovoEnumAttribute.EcmsCode And Not txt_x.ReadOnly Then
            CmdSign.Visible = False
            cmdCode.Top = txt_x.Top
            cmdCode.Left = txt_x.Left + txt_x.Width + 5
            cmdCode.Tag = prop.Name
            cmdCode.Height = txt_x.Height
            cmdCode.Visible = True

            If Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_newproduct") Then
                cmdPart.Top = txt_x.Top
                cmdPart.Left = cmdCode.Left + cmdCode.Width + 5
                cmdPart.Tag = prop.Name
                cmdPart.Height = txt_x.Height
                cmdPart.Visible = True
            End If

        ElseIf prop.Name = "sign" And prop.ClsId = "psn" Then
            cmdCode.Visible = False
            cmdPart.Visible = False
            CmdSign.Top = txt_x.Top
            CmdSign.Left = txt_x.Left + txt_x.Width + 10
            CmdSign.Tag = CStr(Index)
            CmdSign.Visible = True
            ' When the signature already reads as present, the button stays visible; otherwise it
            ' is hidden in personal mode.
            If prop.Value.ToString = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_have") Then '已写名有签名，用户可以改签名，或是改自己的签名
            Else
                If ByPsn Then
                    CmdSign.Visible = False
                End If
            End If
        Else
            cmdCode.Visible = False
            cmdPart.Visible = False
            CmdSign.Visible = False
        End If

        If prop.IsPassword Then
            Exit Sub
        End If

        If prop.IsCombox(OneProValues) = True Then
            '枚举型
            If prop.IsFromObject() Then
                '从对象取值
                prop.GetDefaultValueFromObj(OneProValues, Trim(prop.DefaultValue))
            End If

            cobX.Items.Clear()
            ' The list is 1-based, so element 0 is not shown; the deputy list gets an extra blank
            ' entry so the choice can be cleared.
            For j = 1 To UBound(OneProValues)
                cobX.Items.Add(Trim(OneProValues(j)))
            Next
            If prop.PdmAlias = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Deputy") Then '副经理
                cobX.Items.Add("")
            End If

            contltxtIndex = Index

            With txt_x
                ' Only the position is copied; the width is the box width plus 30, with a minimum
                ' of 45.
                cobX.SetBounds(.Left, .Top, 0, 0, BoundsSpecified.Location)

                cobX.Width = .Width + ControlHeight
                If cobX.Width < 45 Then
                    cobX.Width = 45
                End If
            End With

            ' For the charge person and deputy, items are matched on the text before "(", so the
            ' item "abc(xyz)" is selected when the box holds "abc".
            If prop.PdmAlias = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_chargeperson") Or prop.PdmAlias = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Deputy") Then
                '负责人 或 副经理
                For j = 0 To cobX.Items.Count - 1
                    If InStr(1, Trim(CStr(Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(cobX, j))), "(") > 0 Then
                        If Mid(Trim(cobX.Items(j).ToString), 1, InStr(1, cobX.Items(j).ToString, "(") - 1) = txt_x.Text Then
                            cobX.SelectedIndex = j
                            Exit For
                        End If
                    End If
                Next
            Else
                For j = 0 To cobX.Items.Count - 1
                    If cobX.Items(j).ToString = txt_x.Text Then
                        cobX.SelectedIndex = j
                        Exit For
                    End If
                Next
            End If
            cobX.Tag = prop.Name
            cobX.Visible = True
        ElseIf prop.IsGenerateTime Then
            contltxtIndex = Index
            With txt_x
                ' The picker is moved up by the current scroll value and covers the text box,
                ' which is hidden until DtpX_Leave.
                DtpX.SetBounds(.Left, .Top - VScroll1.Value, 0, 0, BoundsSpecified.Location)
                DtpX.Width = .Width
                DtpX.Height = .Height

                If txt_x.Text = "" Then
                    DtpX.Value = Now
                Else
                    ' An empty box starts the picker at the current time; otherwise the text must
                    ' convert with CDate.
                    DtpX.Value = CDate(txt_x.Text)
                End If

                DtpX.Visible = True
                DtpX.Tag = prop.Name
                .Visible = False
            End With

        Else
            txt_x.Text = IIf(IsNothing(prop.Value), "", prop.Value).ToString
        End If

    End Sub

    ''' <summary>
    ''' Enter and Tab move focus to the field with the next TabIndex, going back to field 1 after
    ''' fieldCount. For Single properties, ASCII letters are blocked. The organisation field blocks
    ''' every key, so it can only be filled through cmdOrg.
    ''' </summary>
    Private Sub txtX_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim i, index As Integer
        Dim txt_x As TextBox
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        i = Asc(e.KeyChar)
        txt_x = CType(sender, TextBox)
        index = txt_x.TabIndex
        On Error Resume Next
        If txt_x.Tag.ToString = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_RespectiveOrg") & "：" Then
            i = 0
        End If
        If i = Keys.Enter Or i = Keys.Tab Then '回车或TAB键
            '转到下一控件
            If index = fieldCount Then   '实际控件数

                index = 0
            End If
            index = index + 1

            ' When the field is more than 7 rows below the top of the view and the scrollbar is
            ' shown, the scroll value goes down by one row.
            If (txt_x.Top - Math.Abs(VScroll1.Value)) / 30 > 7 And VScroll1.Visible Then '当前个控件flag
                VScroll1.Value = VScroll1.Value - ControlHeight
            End If

            If index = 1 Then
                VScroll1.Value = VScroll1.Minimum
            End If

            ' When there is a password field at number 3, Enter there gives index 4, and 4 − 1 = 3
            ' sends focus to the confirm box instead of field 4.
            If index - 1 = CShort(txtPassword.Tag) Then
                '有密码
                txtPassword.Focus()
            Else
                i = 0
                For Each c As Control In picbox.Controls
                    If TypeOf c Is TextBox AndAlso c.TabIndex = index AndAlso c.Visible AndAlso Not c Is txtPassword Then
                        c.Focus()
                        Exit For
                    End If
                Next
            End If
        Else '限制数值输入
            prop = InObj.Item(proIndex(index))
            If prop.IsSingle Then
                If (i >= Microsoft.VisualBasic.Asc("A") And i <= Microsoft.VisualBasic.Asc("Z")) Or (i >= Microsoft.VisualBasic.Asc("a") And i <= Microsoft.VisualBasic.Asc("z")) Or (i >= Microsoft.VisualBasic.Asc("j") And i <= Microsoft.VisualBasic.Asc("m")) Or i = Microsoft.VisualBasic.Asc("o") Then
                    i = 0
                End If
            End If
        End If
        ' Setting the key to Chr(0) and Handled to True drops the keystroke.
        e.KeyChar = Microsoft.VisualBasic.Chr(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Moves picbox to match the scroll value, keeping to whole rows. A value of 45 from a top of 0
    ''' gives (0 − 45) \ 30 = −1, so picbox.Top becomes −30.
    ''' </summary>
    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        Dim r As Short
        r = VScroll1.Value
        If (r - VScroll1.Top) Mod ControlHeight = 0 Then
            picbox.Top = -r
        Else
            picbox.Top = (VScroll1.Top - r) \ ControlHeight * ControlHeight + VScroll1.Top
        End If
    End Sub

    ''' <summary>
    ''' Opens the signature dialog for the right person: the current user in personal mode, the
    ''' typed id on New, and ObjId on Edit. The text boxes are found by the property names that
    ''' InitControls used as control names. A dialog Tag of "ok" marks the signature present, "no"
    ''' clears it to "" after trimming, and any other Tag leaves it unchanged.
    ''' </summary>
    Private Sub CmdSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSign.Click
        '确定 ID 属性
        Dim Index As Short
        Dim prop As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim txtId, txtSign As TextBox
        txtSign = New TextBox
        txtId = New TextBox
        Dim oneFrm As New FrmSignImg

        txtId = CType(picbox.Controls("id"), TextBox)
        txtSign = CType(picbox.Controls("sign"), TextBox)
        ' The field number that txtX_Enter stored, used to reach the property through proIndex.
        Index = CmdSign.Tag

        If ByPsn Then
            oneFrm.IsSignReadOnly = True
            oneFrm.PsnId = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser
        Else
            oneFrm.IsSignReadOnly = False
            If Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New] Then
                oneFrm.PsnId = txtId.Text
            Else
                oneFrm.PsnId = InObj.ObjId
            End If
        End If

        If txtSign.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_have") Then
            oneFrm.HasSign = True
        Else
            oneFrm.HasSign = False
        End If

        oneFrm.ShowDialog()

        If oneFrm.Tag.ToString = "ok" Then
            txtSign.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_have")
            prop = InObj.Item(proIndex(Index))
            prop.Value = Trim(txtSign.Text)
        ElseIf oneFrm.Tag.ToString = "no" Then
            txtSign.Text = " "
            prop = InObj.Item(proIndex(Index))
            prop.Value = Trim(txtSign.Text)
        End If

        oneFrm.Close()
        oneFrm.Dispose()
    End Sub
    ''' <summary>
    ''' Lets the user pick organisations; the last character of SelSend is removed before it goes
    ''' into the organisation box, which cmdOK later splits on full-width commas.
    ''' </summary>
    Private Sub cmdOrg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrg.Click
        '选择机构
        Dim curFrm As New Evvovo.FenmeNo.UIL.Common.FrmSelRole
        Dim w_Sel As String
        Dim txtOrg As TextBox
        txtOrg = New TextBox

        curFrm.IsSelOrg = True
        curFrm.IsMessage = False
        curFrm.IsRight = False
        curFrm.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_selectorg")
        curFrm.ShowDialog()
        If Not curFrm.SelSend = "" Then
            txtOrg = picbox.Controls("psn__in__orgs")
            w_Sel = curFrm.SelSend
            If w_Sel = "" Then
                txtOrg.Text = ""
            Else
                txtOrg.Text = Microsoft.VisualBasic.Left(w_Sel, Len(w_Sel) - 1)
            End If
        End If
        curFrm.IsSelOrg = False
        curFrm.Dispose()
    End Sub
    ''' <summary>
    ''' Checks the input and saves it. Controls were added to picbox in field order, so the joined
    ''' text in alltxt follows the same order as initialText. Tags "1" and "2" mark the first two
    ''' fields shown, and these are focused when a save is refused.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim w_Mesg As String
        Dim oneObjRel As Evvovo.FenmeNo.BRL.User.OrgPerRel
        Dim orgList As String

        Dim id_access As TextBox
        Dim name_access As TextBox
        Dim orginfo As TextBox

        Dim alltxt As String = ""
        Dim psts As Int32 = 0
        Dim edts As Int32
        For edts = psts To picbox.Controls.Count - 1 Step 1

            If TypeOf picbox.Controls(edts) Is TextBox And Not picbox.Controls(edts).Tag Is Nothing Then
                If picbox.Controls(edts).Tag.ToString = "1" Then
                    id_access = CType(picbox.Controls(edts), TextBox)
                End If
                If picbox.Controls(edts).Tag.ToString = "2" Then
                    name_access = CType(picbox.Controls(edts), TextBox)
                End If

                If InObj.ClsId = "psn" Then
                    If Not IIf(IsNothing(cmdOrg.Tag), "", cmdOrg.Tag).ToString = "" Then
                        If picbox.Controls(edts).TabIndex = CShort(cmdOrg.Tag) Then
                            orginfo = CType(picbox.Controls(edts), TextBox)
                        End If
                    End If
                End If

                ' Only fields with a number Tag are joined here; the organisation field's text is
                ' added after the loop.
                If IsNumeric(picbox.Controls(edts).Tag) AndAlso CInt(picbox.Controls(edts).Tag) <= fieldCount Then
                    alltxt = alltxt + Trim(picbox.Controls(edts).Text)
                End If
            End If
        Next

        If Not orginfo Is Nothing Then
            alltxt = alltxt + Trim(orginfo.Text)
        End If

        ' Organisations, people and the frl class need a name before they can be saved.
        If (InObj.ClsId = "org" Or InObj.ClsId = "psn" Or InObj.ClsId = "frl") Then
            If Trim(name_access.Text) = "" Then
                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_NameNotAllowEmpty"), MsgBoxStyle.Information)
                name_access.Focus()
                Return
            End If
        End If
        '副经理不能与主管相同
        If InObj.ClsId = "org" Then
            ' The same manager and deputy, or both left empty, asks for confirmation, and
            ' answering No cancels the save.
            If InObj.Item("manager").Value.ToString = InObj.Item("viceManager").Value.ToString Then
                If InObj.Item("manager").Value.ToString = "" Then
                    If MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_OrgLeaderAndDeputyNoSele"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Return
                    End If
                Else
                    If MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_OrgLeaderAndDeputySamePer"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Return
                    End If
                End If
            End If
        End If
        ' On the new-product form, an innercode that already exists is replaced with a new one
        ' before the save.
        If Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_newproduct") Then '新建零件所选的标准零件，可能重复
            If Evvovo.FenmeNo.BRL.Product.ProductCommFunc.InnercodeExist(InObj.Item("innercode").Value.ToString) Then
                InObj.Item("innercode").Value = Evvovo.FenmeNo.BRL.Product.ProductCommFunc.NewInnercode
            End If
        End If
        ' Runs the confirm check even if the confirm box never lost focus, and stops the save
        ' while the two entries differ.
        If Me.txtPassword.Visible Then
            txtPassword_Leave(Me.txtPassword, New EventArgs)
            Dim pwdTxt As TextBox = TryCast(picbox.Controls("password"), TextBox)
            If Not pwdTxt Is Nothing AndAlso Trim(Me.txtPassword.Text) <> Trim(pwdTxt.Text) Then
                Me.txtPassword.Focus()
                Return
            End If
        End If

        Dim strReturn As String

        ' Copy and New create and then save. Edit saves only when StrComp finds the joined text
        ' differs; unchanged input jumps to label1, which skips the error check, the relation
        ' update and ProOkClick.
        Select Case Operation
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Copy
                InObj.NewObj()
                strReturn = InObj.UpdateObj
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New]
                InObj.NewObj()
                strReturn = InObj.UpdateObj
            Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Edit
                '编辑对象
                InObj.EditObj()
                If StrComp(alltxt, initialText) Then
                    strReturn = InObj.UpdateObj
                Else
                    GoTo label1
                End If
        End Select

        ' A positive return value refuses the save: "1" reports that the id already exists and "2"
        ' that it must not be empty. The form stays open with focus on the id field, or the name
        ' field if the id is disabled.
        If CInt(strReturn) > 0 Then
            Select Case strReturn
                Case "1"
                    w_Mesg = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_payattention") + "，" + msgInfo + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_alreadyexist") + "。"
                    MsgBox(w_Mesg, MsgBoxStyle.Information)
                Case "2"
                    w_Mesg = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_payattention") + "，" + msgInfo + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_IsnotEmpty")
                    MsgBox(w_Mesg, MsgBoxStyle.Information)
            End Select
            If id_access.Enabled Then
                id_access.Focus()
            Else
                name_access.Focus()
            End If
            Exit Sub
        End If

        oneObjRel = New Evvovo.FenmeNo.BRL.User.OrgPerRel()
        ' Relations are written only when cmdOrg.Tag was set, which happens when the organisation
        ' field was entered. "A，B" creates a relation to A and then to B. On Edit, when the text
        ' changed, every old relation is removed before the new ones are added.
        If InObj.ClsId = "psn" And Not IIf(IsNothing(cmdOrg.Tag), "", cmdOrg.Tag).ToString = "" Then
            oneObjRel.ObjectTwo = InObj.Item("id").Value.ToString
            Select Case Operation
                Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.[New]
                    orgList = orginfo.Text
                    Do While InStr(orgList, "，") > 0
                        oneObjRel.ObjectOne = Microsoft.VisualBasic.Left(orgList, InStr(orgList, "，") - 1)
                        oneObjRel.CreateRelation()
                        orgList = Microsoft.VisualBasic.Right(orgList, Len(orgList) - InStr(orgList, "，"))
                    Loop
                    If Not orgList = "" Then
                        oneObjRel.ObjectOne = orgList
                        oneObjRel.CreateRelation()
                    End If
                Case Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.Edit
                    If Not oldOrg = orginfo.Text Then '相关机构有改动，
                        orgList = oldOrg
                        Do While InStr(orgList, "，") > 0
                            oneObjRel.ObjectOne = Microsoft.VisualBasic.Left(orgList, InStr(orgList, "，") - 1)
                            oneObjRel.DeleteRelation()
                            orgList = Microsoft.VisualBasic.Right(orgList, Len(orgList) - InStr(orgList, "，"))
                        Loop
                        If Not orgList = "" Then
                            oneObjRel.ObjectOne = orgList
                            oneObjRel.DeleteRelation()
                        End If

                        orgList = orginfo.Text
                        Do While InStr(orgList, "，") > 0
                            oneObjRel.ObjectOne = Microsoft.VisualBasic.Left(orgList, InStr(orgList, "，") - 1)
                            oneObjRel.CreateRelation()
                            orgList = Microsoft.VisualBasic.Right(orgList, Len(orgList) - InStr(orgList, "，"))
                        Loop
                        If Not orgList = "" Then
                            oneObjRel.ObjectOne = orgList
                            oneObjRel.CreateRelation()
                        End If
                    End If
            End Select
        End If

        RaiseEvent ProOkClick()
label1:
        ' With chkPreserve checked, the form stays open and shows a success message; otherwise it
        ' closes.
        If chkPreserve.CheckState = CheckState.Checked Then
            MsgBox(Me.Text & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' InObj starts as an empty collection, so it is not Nothing before the caller assigns one.
    ''' </summary>
    Public Sub New()
        ' 该调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        InObj = New Evvovo.FenmeNo.DEL.ClassProp.ColProperties

    End Sub

    ''' <summary>
    ''' Checks the confirm box against the "password" field and, when the entry is new, puts the
    ''' plain trimmed text into the first password property and marks it Changed. Nothing is written
    ''' when the text still equals oldTxtPassWord or when JaMi of the text equals oldPassWord. The
    ''' local txtPassword hides the form's field, which is reached through Me.
    ''' </summary>
    Private Sub txtPassword_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.Leave
        '确认密码
        Dim p As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim txtPassword As New TextBox
        On Error Resume Next

        txtPassword = CType(picbox.Controls("password"), TextBox)
        If Microsoft.VisualBasic.Trim(Me.txtPassword.Text) <> Microsoft.VisualBasic.Trim(txtPassword.Text) Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_InputPWInconReEnter"), MsgBoxStyle.Information)
            Exit Sub
        End If
        '不是从数据库提取出来的密文，用户改变密码后才进行加密
        If Microsoft.VisualBasic.Trim(Me.txtPassword.Text) <> oldTxtPassWord Then
            If Evvovo.FenmeNo.Common.Encrypt.StringCryptography.JaMi(Microsoft.VisualBasic.Trim(Me.txtPassword.Text)) <> oldPassWord Then
                For Each p In InObj
                    If p.IsPassword Then
                        p.Value = Microsoft.VisualBasic.Trim(Me.txtPassword.Text)
                        p.Changed = True
                        Exit For
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the list and writes the choice into the text box named by cobX.Tag, then into the
    ''' property found through contltxtIndex, without the "(…)" suffix for manager and vicemanager.
    ''' </summary>
    Private Sub cobX_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobX.Leave
        Dim p As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim txt As New TextBox
        Me.cobX.Visible = False
        txt = CType(picbox.Controls(cobX.Tag.ToString), TextBox)
        txt.Text = cobX.Text
        txt.Visible = True

        p = InObj.Item(proIndex(contltxtIndex))
        If p.Name = "manager" Or p.Name = "vicemanager" Then
            If InStr(txt.Text, "(") > 0 Then
                p.Value = Microsoft.VisualBasic.Left(Trim(txt.Text), InStr(Trim(txt.Text), "(") - 1)
            Else
                p.Value = Trim(txt.Text)
            End If
        Else
            p.Value = Trim(txt.Text)
        End If

    End Sub

    ''' <summary>
    ''' Writes the picker's value back as text; txtX_Enter reads it again with CDate, so the text
    ''' format must round-trip.
    ''' </summary>
    Private Sub DtpX_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpX.Leave
        '失去时间控件焦点
        Dim p As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
        Dim txt As New TextBox
        Me.DtpX.Visible = False
        txt = CType(picbox.Controls(DtpX.Tag.ToString), TextBox)
        txt.Text = DtpX.Value.ToString
        txt.Visible = True
        p = InObj.Item(proIndex(contltxtIndex))
        p.Value = Trim(txt.Text)
    End Sub

    ''' <summary>
    ''' Runs the part-query callback that the host registered.
    ''' </summary>
    Private Sub cmdPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPart.Click
        delegatePart.Invoke()
    End Sub
End Class

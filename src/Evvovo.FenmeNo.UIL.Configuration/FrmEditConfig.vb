' Provides a dialog for adding configuration variable groups, configuration variables and their
' selectable values, and for editing a variable's or value's text. The caller sets Style, IsNew,
' SuperID, GroupNum, ConfigNum and, for edits, OutPut1 to OutPut4 before showing the form. Load
' then relabels the fields, shows or hides them and resizes the layout for that style. On OK,
' CheckText rejects parentheses and spaces in the visible boxes, and validateinputstr turns
' ValidateInput's numeric code into a message. The add styles then write through PDMConfiguration
' and log the action, while the other cases only copy the fields back into OutPut1 to OutPut4.
' HasContent tells the caller whether anything was saved or returned.
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm

Public Class FrmEditConfig
    '输入参数
    Private m_outPut1 As String
    Private m_outPut2 As String
    Private m_outPut3 As String
    Private m_outPut4 As String
    ''' <summary>
    ''' Load also handles 5, an edit of an existing value with id and value locked. Any other number
    ''' matches no Load branch, so the designer layout stays as it is.
    ''' </summary>
    Private m_style As Integer  '窗体样式 1组名2变量3值 4修改
    Private m_isNew As Boolean  '是（true 新增）否（false编辑）
    ''' <summary>
    ''' Id of the parent record. It is passed as the first value for new variables and values, and
    ''' it is recorded as the object of each log entry.
    ''' </summary>
    Private m_superID As String
    ''' <summary>
    ''' When zero or less, style 1 skips the duplicate-group lookup. Style 2 then skips the
    ''' duplicate-id lookup and runs the name, type, numeric and space checks instead.
    ''' </summary>
    Private m_groupNum As Integer
    ''' <summary>
    ''' Only read by style 2 when GroupNum is positive. The duplicate-id lookup runs only if this is
    ''' positive too.
    ''' </summary>
    Private m_configNum As Integer
    '输出参数
    Private m_HasContent As Boolean   '是否修改变量组等信息

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The flag is raised only while designer setup runs, so event handlers that test it can
        ' ignore changes made while the controls are built.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Public ReadOnly Property HasContent() As Boolean
        Get
            HasContent = m_HasContent
        End Get
    End Property
    Public WriteOnly Property SuperID() As String
        Set(ByVal Value As String)
            m_superID = Value
        End Set
    End Property
    Public Property Style() As Integer
        Get
            Style = m_style
        End Get
        Set(ByVal Value As Integer)
            m_style = Value
        End Set
    End Property
    Public WriteOnly Property IsNew() As Boolean
        Set(ByVal Value As Boolean)
            m_isNew = Value
        End Set
    End Property
    ''' <summary>
    ''' OutPut1 to OutPut4 work both ways. In styles 4 and 5 Load copies them into the fields, and
    ''' the fallback OK branch overwrites them with the edited text, with OutPut4 taking the type
    ''' combo's trimmed text.
    ''' </summary>
    Public Property OutPut1() As String
        Get
            OutPut1 = m_outPut1
        End Get
        Set(ByVal Value As String)
            m_outPut1 = Value
        End Set
    End Property
    Public Property OutPut2() As String
        Get
            OutPut2 = m_outPut2
        End Get
        Set(ByVal Value As String)
            m_outPut2 = Value
        End Set
    End Property
    Public Property OutPut3() As String
        Get
            OutPut3 = m_outPut3
        End Get
        Set(ByVal Value As String)
            m_outPut3 = Value
        End Set
    End Property
    Public Property OutPut4() As String
        Get
            OutPut4 = m_outPut4
        End Get
        Set(ByVal Value As String)
            m_outPut4 = Value
        End Set
    End Property
    Public WriteOnly Property GroupNum() As Integer
        Set(ByVal Value As Integer)
            m_groupNum = Value
        End Set
    End Property
    Public WriteOnly Property ConfigNum() As Integer
        Set(ByVal Value As Integer)
            m_configNum = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the parenthesis and space check first, then the per-style validation, and only then
    ''' dispatches on style and IsNew. Any exception from the business layer is shown in a message
    ''' box and the form stays open.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim pdmConfig As New BRL.Configuration.PDMConfiguration
        Try
            If CheckText() = True Then
                MsgBox(GetResourceInfo("M_ErrorCannotContainSpacePReinter"))
                Exit Sub
            End If
            If validateinputstr() = 0 Then
                '如果是组名
                If m_style = 1 And m_isNew Then
                    ' The group name is trimmed, quote-doubled and wrapped in single quotes, so
                    ' the method receives a ready SQL literal such as 'Body' rather than a bare
                    ' string.
                    pdmConfig.AddCFGGroup("'" & SqlText(textbox1.Text.Trim.ToString) & "'")
                    Dim strTransact As String
                    Dim strContent As String
                    ' Each log entry passes the parent id and the current user with a localized
                    ' action and description. The variable and value branches repeat the same
                    ' pattern.
                    strTransact = GetResourceInfo("C_confdimgrou")       '配置变量组
                    strContent = GetResourceInfo("M_AddConfigurationVarGroup")       '添加配置变量组
                    '写入日志
                    BRL.Common.BrlCommFunc.SaveToLog(m_superID, "", strTransact, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, strContent, True, "")
                    ' In continuous mode only the name box is cleared so another group can be
                    ' typed. Otherwise the dialog closes.
                    If Not ChbContinuous.Checked Then
                        m_HasContent = True
                        Me.Close()
                    Else
                        m_HasContent = True
                        Me.textbox1.Text = ""
                    End If
                ElseIf m_style = 2 And m_isNew Then
                    'textbox2不为空
                    If textbox2.Text.ToString.Trim.Length = 0 Then
                        ' An empty variable name is accepted after the user confirms. Answering No
                        ' returns without saving.
                        If MsgBox(GetResourceInfo("M_ConfigurationVarNameNullIfContinue"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                    ' Builds a five-value literal list in this order: parent id, variable id,
                    ' name, type text from the combo, remark. Each value is trimmed and
                    ' quote-doubled, e.g. id A1 and name it's give 'A1','it''s' in the list.
                    pdmConfig.AddCFGArgument("'" & SqlText(m_superID) & "','" & SqlText(Trim(textbox1.Text)) & "','" & SqlText(Trim(textbox2.Text)) & "','" & SqlText(ComboBox1.Text.ToString.Trim) & "','" & SqlText(TextBox3.Text.ToString.Trim) & "'")
                    Dim strTransact As String
                    Dim strContent As String
                    strTransact = GetResourceInfo("C_confidim")
                    strContent = GetResourceInfo("M_AddConfigurationVar")
                    '写入日志
                    BRL.Common.BrlCommFunc.SaveToLog(m_superID, "", strTransact, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, strContent, True, "")
                    ' Besides the id, the name and remark are cleared, but the type combo keeps
                    ' its selection for the next variable.
                    If Not ChbContinuous.Checked Then
                        m_HasContent = True
                        Me.Close()
                    Else
                        m_HasContent = True
                        Me.textbox1.Text = ""
                        Me.textbox2.Text = ""
                        Me.TextBox3.Text = ""
                    End If
                ElseIf m_style = 3 And m_isNew Then
                    ' The value text (textbox2) comes before the id (textbox1) here. The remark is
                    ' quote-doubled but not trimmed, and the fifth value is passed as SQL null.
                    pdmConfig.AddCFGCode("'" & SqlText(m_superID) & "','" & SqlText(Trim(textbox2.Text)) & "','" & SqlText(Trim(textbox1.Text)) & "','" & SqlText(TextBox3.Text) & "',null")
                    Dim strTransact As String
                    Dim strContent As String
                    strTransact = GetResourceInfo("M_ConfigurationVarGetValue")
                    strContent = GetResourceInfo("M_AddConfigurationVarGetValue")
                    '写入日志
                    BRL.Common.BrlCommFunc.SaveToLog(m_superID, "", strTransact, BRL.GlobalDefine.Define.g_PdmSystem.CurUser, strContent, True, "")
                    If Not ChbContinuous.Checked Then
                        ' Only this branch sets DialogResult.OK, so a caller showing the form
                        ' modally can also test the dialog result after adding a value.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        m_HasContent = True
                        Me.Close()
                    Else
                        m_HasContent = True
                        Me.textbox1.Text = ""
                        Me.textbox2.Text = ""
                        Me.TextBox3.Text = ""
                    End If
                Else
                    ' Reached for a group rename (style 1, not new), for styles 4 and 5, and for
                    ' any style outside 1 to 3. Nothing is written to the database here; the
                    ' edited text is only handed back through OutPut1 to OutPut4.
                    m_outPut1 = textbox1.Text
                    m_outPut2 = textbox2.Text
                    m_outPut3 = TextBox3.Text
                    m_outPut4 = ComboBox1.Text.ToString.Trim
                    m_HasContent = True
                    Me.Close()
                End If
            End If
        Catch ee As System.Exception
            MsgBox(ee.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a single-quoted SQL literal, e.g.
    ''' it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Returns True when a visible textbox1 or textbox2, after trimming, contains an opening or
    ''' closing parenthesis or a space. Hidden boxes are skipped, so style 1 checks only textbox1.
    ''' When textbox2 is visible, its check decides the result after textbox1 has passed.
    ''' </summary>
    Private Function CheckText() As Boolean
        If Me.textbox1.Visible = True Then
            ' Trimming first means leading and trailing spaces are ignored, and only inner ones,
            ' as in "Var A", are refused.
            If InStr(1, Trim(Me.textbox1.Text), "(") > 0 Or InStr(1, Trim(Me.textbox1.Text), ")") > 0 Then
                Return True
            ElseIf InStr(1, Trim(Me.textbox1.Text), " ") > 0 Or InStr(1, Trim(Me.textbox1.Text), " ") > 0 Then
                Return True
            Else
                CheckText = False
            End If
        End If
        If Me.textbox2.Visible = True Then
            If InStr(1, Trim(Me.textbox2.Text), "(") > 0 Or InStr(1, Trim(Me.textbox2.Text), ")") > 0 Then
                Return True
            ElseIf InStr(1, Trim(Me.textbox2.Text), " ") > 0 Or InStr(1, Trim(Me.textbox2.Text), " ") > 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns 1 after showing the message that matches ValidateInput's code for the current style,
    ''' and 0 when that code is 0.
    ''' </summary>
    Private Function validateinputstr() As Integer
        Try
            validateinputstr = 0
            ' Validation runs once, up front. The same number means different things per style,
            ' e.g. 3 is an empty name in style 2 but an empty value in style 3.
            Dim result As Integer = Me.ValidateInput()
            If m_style = 1 Then
                If result = 1 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarGroupNameCannotNull"), MsgBoxStyle.Information)
                ElseIf result = 2 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarGroupHadExistPCheckIfHaveTheSameName"), MsgBoxStyle.Information)
                ElseIf result = 3 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarGroupNameCannotBeNumber"), MsgBoxStyle.Information)
                End If
            ElseIf m_style = 2 Then
                If result = 1 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarNameCannotNull"), MsgBoxStyle.Information)
                ElseIf result = 2 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarHadExistPCheckIfHaveTheSameName"), MsgBoxStyle.Information)
                ElseIf result = 3 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarNameCannotNull"), MsgBoxStyle.Information)
                ElseIf result = 4 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorNotSpecifiedConfigurationVarType"), MsgBoxStyle.Information)
                ElseIf result = 5 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarIdCannotBeNumber"), MsgBoxStyle.Information)
                ElseIf result = 6 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorConfigurationVarIdCannotHaveSpace"), MsgBoxStyle.Information)
                End If
            ElseIf m_style = 3 Then
                If result = 1 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorNumberCannotBeNull"), MsgBoxStyle.Information)
                ElseIf result = 2 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorOptionalValueHadExist"), MsgBoxStyle.Information)
                ElseIf result = 3 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorGetValueCannotBeNull"), MsgBoxStyle.Information)
                ElseIf result = 4 Then
                    validateinputstr = 1
                    MsgBox(GetResourceInfo("M_ErrorNumberCannotHaveSpace"), MsgBoxStyle.Information)
                End If
            End If
        Catch ee As System.Exception
            ' On an exception the message is shown and the function keeps what it had already
            ' assigned: 0, unless a branch had set 1.
            MsgBox(ee.Message)
        End Try
    End Function

    '验证输入参数
    Public Function ValidateInput() As Integer
        ' Returns 0 when no rule fails. Styles other than 1 to 3 have no checks here, so they
        ' return 0 straight away.
        Try
            '如果是组名
            If Style = 1 Then
                ' Length is tested without trimming, so a name made only of spaces passes this
                ' test. When called from OK, CheckText has already refused any space.
                If Me.textbox1.Text.Length <= 0 Then
                    Return 1
                Else
                    If m_groupNum > 0 Then
                        ' Exact-name duplicate check. It runs only when the caller reports at
                        ' least one existing group.
                        If Among(Trim(Me.textbox1.Text), "group") Then
                            Return 2
                        End If
                    End If
                End If
            Else
                '变量
                If Style = 2 Then
                    If Me.textbox1.Text.Length <= 0 Then
                        Return 1
                    Else
                        If m_groupNum > 0 Then
                            If m_configNum > 0 Then
                                ' Looks up the trimmed id as a specification id. It is reached
                                ' only when both GroupNum and ConfigNum are positive.
                                If Among(Trim(Me.textbox1.Text), "spec") Then
                                    Return 2
                                End If
                            End If
                        Else
                            ' These format checks run only when GroupNum is not positive, in the
                            ' order name, type selection, numeric id, space in id. For example, id
                            ' 123 with a name and a type returns 5.
                            If Me.textbox2.Text.Length <= 0 Then
                                Return 3
                            End If
                            If Me.ComboBox1.SelectedIndex = -1 Then
                                Return 4
                            End If
                            If IsNumeric(Me.textbox1.Text) = True Then
                                Return 5
                            End If
                            If InStr(Trim(Me.textbox1.Text), " ") <> 0 Then
                                Return 6
                            End If
                        End If
                    End If
                Else
                    If Style = 3 Then
                        If Me.textbox1.Text.Length <= 0 Then
                            Return 1
                        Else
                            If Len(Trim(Me.textbox2.Text)) <= 0 Then
                                Return 3
                            Else
                                ' A space inside either the id or the value returns 4, and a
                                ' parenthesis returns 5. Both assign the result and leave with
                                ' Exit Function instead of Return.
                                If InStr(Trim(Me.textbox1.Text), " ") <> 0 Or InStr(Trim(Me.textbox2.Text), " ") <> 0 Then
                                    ValidateInput = 4
                                    Exit Function
                                Else
                                    If InStr(Trim(Me.textbox1.Text), "(") <> 0 Or InStr(Trim(Me.textbox2.Text), "(") <> 0 Then
                                        ValidateInput = 5
                                        Exit Function
                                    Else
                                        ' Unlike the group and spec lookups, this passes a whole
                                        ' condition fragment, code='…', as the search text, with
                                        ' the id already quote-doubled.
                                        If Among(" code='" & SqlText(Trim(Me.textbox1.Text)) & "'", "code") Then
                                            Return 2
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Return 0
        Catch ee As System.Exception
            MsgBox(ee.Message)
        End Try
    End Function

    '在表中寻找有无相匹配的内容
    Private Function Among(ByVal str As String, ByVal strType As String, Optional ByVal group As String = "", Optional ByVal spec As String = "", Optional ByVal Code As String = "") As Boolean
        Try
            Dim SPDMconfig As New BRL.Configuration.PDMConfiguration
            Dim PDMUserCode As New BRL.Configuration.ConfigurationUserCode
            Dim Array As ArrayList
            Select Case strType
                Case "group"
                    ' Each case builds its filter in a different shape: a full where clause for
                    ' groups, a bare condition for specifications, and the text the caller built
                    ' for codes.
                    SPDMconfig.GetConfigGroup(Array, "where groupname='" & SqlText(str) & "'")
                Case "spec"
                    SPDMconfig.GetGroupConfig(Array, "", " cfgspecificationsid='" & SqlText(str) & "'")
                Case "code"
                    PDMUserCode.GetConfigValue(Array, "", str)
            End Select
            If Array Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ee As System.Exception
            MsgBox(ee.Message)
        End Try
    End Function

    Private Sub FrmEditConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Button captions are set before the Try, so they are localized even if the style-specific
        ' setup below throws.
        Me.InitText()
        Try
            '如果是组名
            If m_style = 1 Then
                If m_isNew Then
                    Me.Text = GetResourceInfo("M_InputConfigurationVarGroupName")
                    textbox1.Text = ""
                Else
                    Me.Text = GetResourceInfo("M_ModifyConfigurationVarGroupName")
                End If
                Label1.Text = GetResourceInfo("M_ConfigurationVarGroupName") + "："
                Me.Label1.Visible = True
                Me.textbox1.Visible = True
                Me.Label2.Visible = False
                Me.Label3.Visible = False
                Me.Label4.Visible = False
                Me.textbox2.Visible = False
                Me.TextBox3.Visible = False
                Me.ComboBox1.Visible = False
                ' Shrinks the group box to just below textbox1 and moves the buttons under it. For
                ' example, with textbox1 at Top 20 and Height 21 the box becomes 51 high, and OK
                ' sits 7 below its bottom edge.
                GroupBox1.Height = 10 + textbox1.Height + textbox1.Top
                Me.Height = GroupBox1.Top + GroupBox1.Height + CmdCancel.Height + 40
                CmdOk.Top = GroupBox1.Top + GroupBox1.Height + 7
                CmdCancel.Top = CmdOk.Top
                textbox1.Left = Label1.Left + Label1.Width + 10
                If m_isNew Then
                    Me.ChbContinuous.Visible = True
                    Me.ChbContinuous.Top = CmdOk.Top
                    ' New entries default to continuous mode, so the dialog stays open after each
                    ' save. Edits turn it off, so OK closes the form.
                    Me.ChbContinuous.Checked = True
                Else
                    Me.ChbContinuous.Checked = False
                End If
            Else
                If m_style = 2 Then
                    Me.Text = GetResourceInfo("M_FoundConfigurationVar")
                    Label1.Text = GetResourceInfo("M_ConfigurationVarId") + "："
                    Label2.Text = GetResourceInfo("M_ConfigurationVarName") + "："
                    Label3.Text = GetResourceInfo("M_Remarks") + "："
                    Label4.Text = GetResourceInfo("M_ConfigurationVarType") + "："
                    textbox1.Text = ""
                    textbox2.Text = ""
                    TextBox3.Text = ""
                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add(GetResourceInfo("M_Character"))
                    ComboBox1.Items.Add(GetResourceInfo("M_NumberValue"))
                    ' Index 0 is the character type and 1 the numeric type. Preselecting 0 means
                    ' the no-type code 4 can occur only if the selection is later cleared.
                    ComboBox1.SelectedIndex = 0
                    Me.Label1.Visible = True
                    Me.textbox1.Visible = True
                    Me.Label2.Visible = True
                    Me.Label3.Visible = True
                    Me.Label4.Visible = True
                    Me.textbox2.Visible = True
                    Me.TextBox3.Visible = True
                    Me.ComboBox1.Visible = True
                    If m_isNew Then
                        Me.ChbContinuous.Visible = True
                        Me.ChbContinuous.Top = CmdOk.Top
                        Me.ChbContinuous.Checked = True
                    Else
                        Me.ChbContinuous.Checked = False
                    End If
                Else
                    If m_style = 3 Then
                        Me.Text = GetResourceInfo("M_FoundConfigurationVarOptionalValue")
                        Label1.Text = GetResourceInfo("M_Id") + "："
                        Label2.Text = GetResourceInfo("M_GetValue") + "："
                        Label3.Text = GetResourceInfo("M_Remarks") + "："
                        textbox1.Text = ""
                        textbox2.Text = ""
                        TextBox3.Text = ""
                        Me.Label1.Visible = True
                        Me.textbox1.Visible = True
                        Me.Label2.Visible = True
                        Me.Label3.Visible = True
                        Me.Label4.Visible = False
                        Me.textbox2.Visible = True
                        Me.TextBox3.Visible = True
                        Me.ComboBox1.Visible = False
                        ' Removes the space of the hidden type row (combo height plus 30) and
                        ' places the buttons 10 below the box. The form height adds two button
                        ' heights plus 20.
                        GroupBox1.Height = GroupBox1.Height - ComboBox1.Height - 30
                        Me.Height = GroupBox1.Top + GroupBox1.Height + CmdCancel.Height + CmdCancel.Height + 20
                        CmdOk.Top = GroupBox1.Height + GroupBox1.Top + 10
                        CmdCancel.Top = CmdOk.Top
                        ChbContinuous.Top = CmdOk.Top + 2
                        If m_isNew Then
                            Me.ChbContinuous.Visible = True
                            Me.ChbContinuous.Top = CmdOk.Top
                            Me.ChbContinuous.Checked = True
                        Else
                            Me.ChbContinuous.Checked = False
                        End If
                    Else
                        If m_style = 4 Then
                            Me.Text = GetResourceInfo("M_ChangeConfigurationVar")
                            Label1.Text = GetResourceInfo("M_ConfigurationVarId") + "："
                            Label2.Text = GetResourceInfo("M_ConfigurationVarName") + "："
                            Label3.Text = GetResourceInfo("M_Remarks") + "："
                            Label4.Text = GetResourceInfo("M_ConfigurationVarType") + "："
                            textbox1.Text = m_outPut1
                            textbox2.Text = m_outPut2
                            TextBox3.Text = m_outPut3
                            ComboBox1.Items.Clear()
                            ComboBox1.Items.Add(GetResourceInfo("M_Character"))
                            ComboBox1.Items.Add(GetResourceInfo("M_NumberValue"))
                            ' Maps the stored type text back to an index. Only an exact match of
                            ' the localized character label selects 0; any other text, including
                            ' an empty one, selects numeric.
                            If m_outPut4 = GetResourceInfo("M_Character") Then
                                ComboBox1.SelectedIndex = 0
                            Else
                                ComboBox1.SelectedIndex = 1
                            End If
                            Me.Label1.Visible = True
                            Me.textbox1.Visible = True
                            Me.Label2.Visible = True
                            Me.Label3.Visible = True
                            Me.Label4.Visible = True
                            Me.textbox2.Visible = True
                            Me.TextBox3.Visible = True
                            Me.ComboBox1.Visible = True
                            ' The id and type are locked, so only the name and remark can change.
                            ' OK then takes the fallback branch, which returns values without
                            ' saving.
                            Me.textbox1.Enabled = False
                            Me.ComboBox1.Enabled = False
                            ' Continuous entry is hidden and off because an edit always closes on
                            ' OK.
                            Me.ChbContinuous.Visible = False
                            Me.ChbContinuous.Checked = False
                        Else
                            If m_style = 5 Then
                                Me.Text = GetResourceInfo("M_FoundConfigurationVarOptionalValue")
                                Label1.Text = GetResourceInfo("M_Id") + "："
                                Label2.Text = GetResourceInfo("M_GetValue") + "："
                                Label3.Text = GetResourceInfo("M_Remarks") + "："
                                textbox1.Text = m_outPut1
                                textbox2.Text = m_outPut2
                                TextBox3.Text = m_outPut3
                                Me.Label1.Visible = True
                                Me.textbox1.Visible = True
                                Me.Label2.Visible = True
                                Me.Label3.Visible = True
                                Me.Label4.Visible = False
                                Me.textbox2.Visible = True
                                Me.TextBox3.Visible = True
                                Me.ComboBox1.Visible = False
                                ' Both id and value are locked, leaving only the remark editable.
                                Me.textbox1.Enabled = False
                                Me.textbox2.Enabled = False
                                ' Here only the combo height is removed, without the extra 30 used
                                ' in style 3, and the form height adds 40 instead of 20.
                                GroupBox1.Height = GroupBox1.Height - ComboBox1.Height
                                Me.Height = GroupBox1.Top + GroupBox1.Height + CmdCancel.Height + CmdCancel.Height + 40
                                CmdOk.Top = GroupBox1.Height + GroupBox1.Top + 10
                                CmdCancel.Top = CmdOk.Top
                                ChbContinuous.Top = CmdOk.Top + 2
                            End If
                        End If
                    End If
                End If
            End If
        Catch ee As System.Exception
            MsgBox(ee.Message)
        End Try
    End Sub


    Private Sub InitText()
        ' The (&O) and (&C) suffixes give the buttons Alt+O and Alt+C access keys.
        Me.CmdOk.Text = GetResourceInfo("C_Fix") + "(&O)"
        Me.CmdCancel.Text = GetResourceInfo("C_cancel") + "(&C)"
        Me.ChbContinuous.Text = GetResourceInfo("M_ContinuousInput")
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Closes without touching HasContent, so the caller sees False unless a save in continuous
        ' mode already happened.
        Me.Close()
    End Sub
End Class

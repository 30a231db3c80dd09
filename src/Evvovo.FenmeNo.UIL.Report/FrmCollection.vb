#Region " 类说明 "
'*************************************************************************************************
'  模块名称：报表应用程序
'  描述：汇聚条件定义
'*************************************************************************************************
#End Region

#Region "Imports 引用命名空间"
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
#End Region

''' <summary>
''' Builds and stores named report "collection" conditions: each is a text expression of property
''' comparisons joined with And/Or. On load it fills the collection-name list and the class list
''' from ReportParameter.ReportBrl. Choosing a class loads that class's attributes into m_Collection
''' and the property list. Choosing a property fills the operator list and picks which value editor
''' is shown (combo, date picker or text box), recording the choice in txtORCmb; the And/Or buttons
''' read m_Collection and txtORCmb to append one clause to TxtDescription. With ReportForm set, OK
''' only hands the expression back through StrWhere; otherwise OK saves it under the typed name and
''' Delete removes a stored one.
''' </summary>
Friend Class FrmCollection
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing, inherited from the base form, makes FrmCollection_Resize return early,
        ' so ResizeForm does not run on the size changes InitializeComponent makes.
        IsInitializing = True
        InitializeComponent()
        ' Cleared here so every later resize goes through ResizeForm.
        IsInitializing = False
    End Sub

#Region "Property & 属性"

    ''' <summary>
    ''' When True the form acts as a picker: Load disables Delete, And and Or, and OK returns the
    ''' expression through StrWhere and hides the form instead of saving. Load reads it once for the
    ''' button states, while OK reads it on every click.
    ''' </summary>
    Friend Property ReportForm() As Boolean
        Get
            Return m_ReportForm
        End Get
        Set(ByVal Value As Boolean)
            m_ReportForm = Value
        End Set
    End Property
    Private m_ReportForm As Boolean

    ''' <summary>
    ''' Set only by CmdOk_Click in ReportForm mode, from the trimmed TxtDescription text; the form
    ''' stays open when that text is empty, so a hidden form always leaves a non-empty value here.
    ''' </summary>
    Friend Property StrWhere() As String
        Get
            Return m_StrWhere
        End Get
        Set(ByVal Value As String)
            m_StrWhere = Value
        End Set
    End Property
    Private m_StrWhere As String

#End Region

#Region "Private Method & 私有方法"

    '/*******************************************************************************************
    ' 功能描述：
    '       初始化汇总名称
    '*******************************************************************************************/
    Private Sub InitCollections()
        ' Each entry GetAllCollections returns is itself a Collection whose first item is the name
        ' shown in CmbClassName.
        Dim objCollections As New Collection
        objCollections = ReportParameter.ReportBrl.GetAllCollections()

        CmbClassName.Items.Clear()

        '初始状态下汇总类型设置为空；
        CmbClassName.Items.Add("")

        ' VB Collection indexes start at 1, so the loop runs 1 to Count. The blank item added
        ' first sits at combo index 0, and an empty result leaves only that blank.
        For i As Integer = 1 To objCollections.Count
            CmbClassName.Items.Add(CType(objCollections.Item(i), Collection).Item(1).ToString.Trim)
        Next
    End Sub



    ''' <summary>
    ''' Class list from GetAllClsObj plus the appended part-relation entry. Each entry is a
    ''' Collection with the class ID at item 1 and the display name at item 2, and GetClsId searches
    ''' it by display name.
    ''' </summary>
    Private objCls As New Collection
    ''' <summary>
    ''' Attributes of the class chosen in CmbClsID, replaced by CmbClsID_SelectedIndexChanged. Each
    ''' entry holds the property name at item 2 and its type name at item 3, which the And/Or
    ''' handlers use to decide numeric handling. If a class selection resolves to no ID, the
    ''' previous class's list stays.
    ''' </summary>
    Private m_Collection As New Collection
    '/*******************************************************************************************
    ' 功能描述：绑定类名称/中文描述和类ID；
    '*******************************************************************************************/
    Private Sub InitCls()
        Try
            Dim ObjCls1 As New Collection
            CmbClsID.Items.Clear()
            ' objCls is replaced by the fetched list on every call, so the pseudo-class appended
            ' below appears once per load rather than accumulating.
            objCls = ReportParameter.ReportBrl.GetAllClsObj()
            '在类定义集合中加入“件件关系”类信息
            ObjCls1.Add("parttopart", Nothing, Nothing, Nothing)
            ObjCls1.Add(ResourceComm.GetResourceInfo("C_partrelation"), Nothing, Nothing, Nothing)
            ' Appended after the fetched classes, so it is the last entry of CmbClsID; GetClsId
            ' maps its resource display name to "parttopart".
            objCls.Add(ObjCls1, Nothing, Nothing, Nothing)

            CmbClsID.Items.Clear()
            '在类ID下拉列表中加入空值
            CmbClsID.Items.Add("")
            ' Item 2, the display name, is what the user sees and what GetClsId later matches; the
            ' blank item at combo index 0 has no entry in objCls.
            For i As Integer = 1 To objCls.Count
                CmbClsID.Items.Add(CType(objCls.Item(i), Collection).Item(2).ToString.Trim)
            Next

        Catch ex As Exception
            ' Any exception while fetching or filling is shown as a message and swallowed, leaving
            ' CmbClsID with whatever items were added before the failure.
            MsgBox(Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a display name from CmbClsID back to a class ID by exact comparison with item 2 and
    ''' returns item 1 trimmed. The blank combo entry or an unknown name falls through to "".
    ''' </summary>
    Private Function GetClsId(ByVal ClsName As String) As String
        For i As Integer = 1 To objCls.Count
            If ClsName = CType(objCls.Item(i), Collection).Item(2).ToString Then
                GetClsId = CType(objCls.Item(i), Collection).Item(1).ToString.Trim
                Exit Function
            End If
        Next
        GetClsId = ""
    End Function
    '/*******************************************************************************************
    ' 功能描述:
    '		判断指定的值是否存在于控件中
    ' 参数说明:
    '		Cmb 指定的控件 
    '		Txt 指定文本
    '*******************************************************************************************/
    Private Function TxtIsExist(ByVal Txt As String, ByVal Cmb As ComboBox) As Boolean
        Dim i As Integer
        For i = 0 To Cmb.Items.Count - 1
            ' Both sides are trimmed and lowercased, so "Sales " and "sales" count as the same
            ' entry; an empty combo gives False.
            If LCase(Cmb.Items(i).ToString.Trim) = LCase(Trim(Txt)) Then
                TxtIsExist = True
                Exit Function
            End If
        Next
        TxtIsExist = False
    End Function

    '/*******************************************************************************************
    ' 功能描述:
    '		生成条件中的比较值：数字原样输出，其它值加单引号
    ' 参数说明:
    '		Value 比较值
    '*******************************************************************************************/
    Private Function FormatConditionValue(ByVal Value As String) As String
        Dim dec As Decimal
        ' NumberStyles.Float accepts surrounding spaces, a leading sign, a decimal point and an
        ' exponent, but no thousands separator, and the invariant culture fixes '.' as the decimal
        ' point. So "12.5" and "1E+20" come back bare, while "1,000" and "abc" come back as
        ' '1,000' and 'abc'. A text value that happens to parse, such as 42, is also left bare.
        If Decimal.TryParse(Value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dec) Then
            Return Value
        End If
        Return "'" + Value + "'"
    End Function
#End Region

#Region "Private Event & 私有事件"

    Private Sub FrmCollection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        InitText()
        InitCollections()
        InitCls()

        ' Picker mode blocks building and deleting. The else branch also enables CmdClear, which
        ' picker mode leaves as the designer set it.
        If Me.ReportForm Then
            Me.CmdDelete.Enabled = False
            Me.CmdAddOR.Enabled = False
            Me.CmdAddAND.Enabled = False
        Else
            Me.CmdDelete.Enabled = True
            Me.CmdAddAND.Enabled = True
            Me.CmdAddOR.Enabled = True
            Me.CmdClear.Enabled = True
        End If

        ' Fixing Panel1 means extra space on resize goes to Panel2, whose size ResizeForm uses for
        ' the value fields, the description box and the buttons.
        SplitContainer1.IsSplitterFixed = True
        SplitContainer1.FixedPanel = FixedPanel.Panel1

    End Sub
    '/*******************************************************************************************
    ' 功能描述:
    '		初始化画面里面文本
    '*******************************************************************************************/
    Private Sub InitText()
        ' Each "(&X)" suffix adds an Alt access key after the localized caption, e.g. Alt+C clicks
        ' Cancel.
        Me.CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        Me.CmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        Me.CmdClear.Text = ResourceComm.GetResourceInfo("C_cleardescri") + "(&L)"
        Me.CmdAddOR.Text = ResourceComm.GetResourceInfo("C_or") + "(&R)"
        Me.CmdAddAND.Text = ResourceComm.GetResourceInfo("C_and") + "(&N)"
        Me.LbCollection.Text = ResourceComm.GetResourceInfo("C_summarytype")
        Me.CmdDelete.Text = ResourceComm.GetResourceInfo("C_deltype") + "(&D)"
        Me.LbDescription.Text = ResourceComm.GetResourceInfo("C_description") + ":"
        Me.LbValue.Text = ResourceComm.GetResourceInfo("C_value") + ":"
        Me.LbOperator.Text = ResourceComm.GetResourceInfo("C_mathopera")
        Me.LbPropertys.Text = ResourceComm.GetResourceInfo("C_fieldname")
        Me.LbObject.Text = ResourceComm.GetResourceInfo("C_oidName")
        Me.Text = ResourceComm.GetResourceInfo("C_sotcdefine")
    End Sub
    '/*******************************************************************************************
    ' 功能描述：
    '       删除一个汇聚逻辑定义
    '*******************************************************************************************/
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' Deletion goes by the combo's text, so a name typed in but not in the list is still sent
        ' to DeleteReportCollection.
        Dim strCollname As String = Me.CmbClassName.Text.Trim.ToString
        Dim strResult As String
        Dim i As Integer

        i = CmbClassName.SelectedIndex
        If strCollname = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_choosumcondi"), MsgBoxStyle.Information)
        Else
            ' An empty return string counts as success; any other text is shown as the failure
            ' reason.
            strResult = ReportParameter.ReportBrl.DeleteReportCollection(strCollname)

            If strResult = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_delsumtypesucc"), MsgBoxStyle.Information)
                CmbClassName.Text = ""
                TxtDescription.Text = ""

                ' Removes the list item equal to the name; when the name was typed and is not in
                ' the list, Items.Remove leaves the list unchanged.
                CmbClassName.Items.Remove(strCollname)
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_delsumtypefail") + vbLf + ResourceComm.GetResourceInfo("M_ErrorReason") + strResult, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one clause, "&lt;left side&gt; &lt;operator&gt; &lt;value&gt;", joined with " And ".
    ''' The left side is what ClsPropID returns for the chosen property and class; the value comes
    ''' from the editor named by txtORCmb. Example: an int property with "&gt;=" and text 7 gives
    ''' "... &gt;= 7", while a text property with "=" and abc gives "... = 'abc'" after
    ''' ConversionSQL.
    ''' </summary>
    Private Sub CmdAddAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddAND.Click
        Dim propertyName As String = ""
        Dim propertyValue As String = ""
        Dim strTemp As String = ""
        ' An empty operator aborts before anything is appended.
        If Trim(CmbOperator.Text) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_mathoperanotnull"), MsgBoxStyle.Information)
            Return
        End If
        ' Finds the chosen property's type name in m_Collection; with no match propertyName stays
        ' "" and the value is treated as non-numeric.
        For i As Integer = 1 To m_Collection.Count
            If CType(m_Collection(i), Collection).Item(2).ToString = CmbPartName.Text.ToString.Trim Then
                propertyName = CType(m_Collection(i), Collection).Item(3).ToString
                Exit For
            End If
        Next
        strTemp = ReportParameter.ReportBrl.ClsPropID(CmbPartName.Text.Trim.ToString, CmbClsID.Text.Trim.ToString())

        ' txtORCmb is set only by CmbPartName_SelectedIndexChanged. Before any property is chosen
        ' it is Nothing, which matches none of the three names, so the value falls back to "%".
        If Me.txtORCmb = "txt" Then
            ' Only these five type names count as numeric here. IsNumeric follows the current
            ' culture, so an accepted value is rewritten in invariant form for FormatConditionValue.
            If propertyName = "int" Or propertyName = "float" Or propertyName = "tinyint" Or propertyName = "decimal" Or propertyName = "numeric" Then
                If Not IsNumeric(TxtValue.Text) Then
                    MsgBox(ResourceComm.GetResourceInfo("C_property") & Trim(CmbPartName.Text.Trim.ToString) & ResourceComm.GetResourceInfo("M_valueisnumber"), MsgBoxStyle.Information)
                    Return
                End If
                ' Example: under a culture with a comma decimal separator, 1,5 passes IsNumeric,
                ' CDbl gives 1.5 and "R" writes 1.5, which FormatConditionValue then leaves bare.
                propertyValue = CDbl(TxtValue.Text).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            Else
                propertyValue = CommFunc.ConversionSQL(Trim(TxtValue.Text))
            End If
        ElseIf Me.txtORCmb = "cmb" Then
            propertyValue = CommFunc.ConversionSQL(Trim(CmbValue.Text))
        ElseIf Me.txtORCmb = "dtp" Then
            ' Dates are written as text in this fixed pattern. The invariant culture keeps the
            ' slash as the date separator.
            propertyValue = DtpValue.Value.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
        Else
            propertyValue = "%"
        End If

        ' The relational operators send the value through FormatConditionValue, which leaves it
        ' bare when it parses as a number and quotes it otherwise. "<>" does so only for the five
        ' numeric types and always quotes for other types. Every other operator, such as "=",
        ' always quotes the value.
        If Trim(CmbOperator.Text) = "<" Or Trim(CmbOperator.Text) = "<=" Or Trim(CmbOperator.Text) = ">" Or Trim(CmbOperator.Text) = ">=" Or Trim(CmbOperator.Text) = "<>" Then
            If Trim(CmbOperator.Text) = "<>" Then
                If propertyName = "int" Or propertyName = "float" Or propertyName = "tinyint" Or propertyName = "decimal" Or propertyName = "numeric" Then
                    strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " " + FormatConditionValue(propertyValue) + ""
                Else
                    strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " '" + propertyValue + "'"
                End If
            Else
                ' A date from the picker also lands here with "<" or ">", and FormatConditionValue
                ' quotes it because the date text does not parse as a number.
                strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " " + FormatConditionValue(propertyValue) + ""
            End If
        Else
            strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " '" + propertyValue + "'"
        End If

        ' No parentheses are added: a first clause, then an Or clause, then an And clause reads "A
        ' Or B And C".
        If Trim(TxtDescription.Text.Trim.ToString) = "" Then
            Me.TxtDescription.Text = strTemp
        Else
            Me.TxtDescription.Text = TxtDescription.Text.Trim.ToString + " And " + strTemp
        End If
        ' OK and Clear become usable once at least one clause exists.
        Me.CmdOk.Enabled = True
        Me.CmdClear.Enabled = True
    End Sub

    ''' <summary>
    ''' Works like CmdAddAND_Click but joins the clause with " Or ". The type name here is trimmed
    ''' before the numeric-type checks, while the And handler compares it as stored.
    ''' </summary>
    Private Sub CmdAddOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddOR.Click
        Dim strTemp As String = ""
        Dim strType As String = ""
        Dim propertyValue As String = ""

        If Trim(CmbOperator.Text) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_mathoperanotnull"), MsgBoxStyle.Information)
            Return
        End If

        For i As Integer = 1 To m_Collection.Count
            If CType(m_Collection(i), Collection).Item(2).ToString = CmbPartName.Text.ToString.Trim Then
                strType = CType(m_Collection(i), Collection).Item(3).ToString.Trim
                Exit For
            End If
        Next
        strTemp = ReportParameter.ReportBrl.ClsPropID(CmbPartName.Text.Trim.ToString, CmbClsID.Text.Trim.ToString())

        If Me.txtORCmb = "txt" Then
            If strType = "int" Or strType = "float" Or strType = "tinyint" Or strType = "decimal" Or strType = "numeric" Then
                If Not IsNumeric(TxtValue.Text) Then
                    MsgBox(ResourceComm.GetResourceInfo("C_property") + CmbPartName.Text.Trim + ResourceComm.GetResourceInfo("M_valueisnumber"), MsgBoxStyle.Information)
                    Return
                End If
                ' Same current-culture check and invariant round-trip text as in the And handler,
                ' so both buttons write numbers the same way.
                propertyValue = CDbl(TxtValue.Text).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            Else
                propertyValue = CommFunc.ConversionSQL(TxtValue.Text.Trim)
            End If
        ElseIf Me.txtORCmb = "cmb" Then
            propertyValue = CommFunc.ConversionSQL(CmbValue.Text.Trim)
        ElseIf Me.txtORCmb = "dtp" Then
            propertyValue = DtpValue.Value.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
        Else
            propertyValue = "%"
        End If

        If Trim(CmbOperator.Text.Trim.ToString) = "<" Or Trim(CmbOperator.Text.Trim.ToString) = "<=" Or Trim(CmbOperator.Text.Trim.ToString) = ">" Or Trim(CmbOperator.Text.Trim.ToString) = ">=" Or Trim(CmbOperator.Text.Trim.ToString) = "<>" Then
            If Trim(CmbOperator.Text.Trim.ToString) = "<>" Then
                If strType = "int" Or strType = "float" Or strType = "tinyint" Or strType = "decimal" Or strType = "numeric" Then
                    strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " " + FormatConditionValue(propertyValue) + ""
                Else
                    strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " '" + propertyValue + "'"
                End If
            Else
                strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " " + FormatConditionValue(propertyValue) + ""
            End If
        Else
            strTemp += " " + Trim(CmbOperator.Text.Trim.ToString) + " '" + propertyValue + "'"
        End If

        If Trim(TxtDescription.Text.Trim.ToString) = "" Then
            Me.TxtDescription.Text = strTemp
        Else
            Me.TxtDescription.Text = Trim(TxtDescription.Text.Trim.ToString) + " Or " + strTemp
        End If
        Me.CmdOk.Enabled = True
        Me.CmdClear.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears only the expression; OK and Clear stay enabled, and OK rejects an empty expression in
    ''' either mode.
    ''' </summary>
    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        Me.TxtDescription.Text = ""
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Picker mode clears the value editors and puts the expression in StrWhere. Hide rather
        ' than Close keeps the instance, so StrWhere stays readable afterwards.
        If Me.ReportForm Then
            Me.TxtValue.Text = ""
            Me.CmbValue.Text = ""
            Me.StrWhere = TxtDescription.Text.Trim
            If Me.StrWhere = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_choosumcondi"), MsgBoxStyle.Information)
            Else
                Me.Hide()
            End If
        Else
            Dim Collname As String = Trim(CmbClassName.Text)

            Dim descp As String = Trim(TxtDescription.Text)

            If Collname = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_sumtypenotnull"), MsgBoxStyle.Information)
                Return
            End If

            If descp = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_descripnotnull"), MsgBoxStyle.Information)
                Return
            End If

            ' Saves under the trimmed name, and an empty return means success. After success the
            ' name is added to CmbClassName only when TxtIsExist finds no case-insensitive match,
            ' so saving over an existing name adds no duplicate.
            Dim strResult As String = ReportParameter.ReportBrl.SaveReportCollection(Collname, descp)

            If strResult = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_stsavesucc"), MsgBoxStyle.Information)
                CmbClassName.Text = ""
                TxtDescription.Text = ""
                If TxtIsExist(Collname, CmbClassName) = False Then
                    CmbClassName.Items.Add(Collname)
                End If
                ' Resets the builder inputs; the items in CmbPartName and the value of txtORCmb
                ' stay as they were.
                Me.CmbClsID.Text = ""
                Me.CmbOperator.Text = ""
                Me.CmbValue.Text = ""
                Me.CmbPartName.Text = ""
                Me.TxtValue.Text = ""
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_stsavefail") + vbLf + ResourceComm.GetResourceInfo("M_ErrorReason") + strResult, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click

        ' Closes in both modes without touching StrWhere, so any value set by an earlier OK
        ' remains.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Selecting a collection name loads its stored expression into TxtDescription, replacing any
    ''' clauses built so far; the blank entry passes "" to GetDescription.
    ''' </summary>
    Private Sub CmbClassName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbClassName.SelectedIndexChanged
        Dim Collname As String = Trim(Me.CmbClassName.Text)
        Me.TxtDescription.Text = ReportParameter.ReportBrl.GetDescription(Collname)
        Me.TxtDescription.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' Changing the class clears the property list and resolves the display name to a class ID
    ''' through GetClsId. The blank entry or an unknown name returns early, leaving m_Collection
    ''' unchanged.
    ''' </summary>
    Private Sub CmbClsID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbClsID.SelectedIndexChanged
        Dim ClsName As String
        Dim objAttribute As New Collection
        Me.CmbPartName.Text = ""
        Me.CmbPartName.Items.Clear()

        ClsName = GetClsId(Trim(Me.CmbClsID.Text))
        If ClsName = "" Then
            Return
        End If

        objAttribute = ReportParameter.GetAttribute(ClsName, "", 0)
        ' From here the And/Or handlers search this class's attributes for property types.
        m_Collection = objAttribute

        Me.CmbPartName.Items.Add("")
        For i As Integer = 1 To objAttribute.Count
            Me.CmbPartName.Items.Add(CType(objAttribute.Item(i), Collection).Item(2).ToString.Trim)
        Next

    End Sub

    ''' <summary>
    ''' Names the active value editor ("cmb", "dtp" or "txt"). It is set by
    ''' CmbPartName_SelectedIndexChanged, read by the And/Or handlers, and Nothing until a property
    ''' is first selected.
    ''' </summary>
    Dim txtORCmb As String
    Private Sub CmbPartName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPartName.SelectedIndexChanged
        Dim objAttribute As New Collection
        Dim StrOpers() As String
        Dim StrValues() As String
        Dim strType As String = ""
        Dim StrEnumDesc As String = ""
        Dim ClassName As String = Me.CmbClsID.Text.Trim

        Dim PropertyName As String = CmbPartName.Text.Trim

        ' Operators arrive as one string separated by "@@": "=@@<@@>" gives "=", "<" and ">" after
        ' the leading blank. An empty string still yields one empty element, so the list then
        ' holds two blanks.
        StrOpers = Split(ReportParameter.ReportBrl.GetPropOp(ClassName, PropertyName), "@@")

        Me.CmbOperator.Items.Clear()
        Me.CmbOperator.Items.Add("")
        For i As Integer = 0 To UBound(StrOpers)
            Me.CmbOperator.Items.Add(StrOpers(i))
        Next

        ' Fetches the attributes again, through GetClassID on the display text rather than from
        ' m_Collection, to read the chosen property's type (item 3) and enum list (item 4).
        Dim strClsID As String = GetClassID(ClassName)

        objAttribute = ReportParameter.GetAttribute(strClsID, "", 0)


        For j As Integer = 1 To objAttribute.Count
            If (CType(objAttribute.Item(j), Collection).Item(2).ToString = Me.CmbPartName.Text.Trim.ToString) Then
                strType = CType(objAttribute.Item(j), Collection).Item(3).ToString.Trim
                StrEnumDesc = CType(objAttribute.Item(j), Collection).Item(4).ToString.Trim
                Exit For
            End If
        Next

        ' The enum list takes priority over the type, so a property that has both an enum list and
        ' type datetime gets the combo. Values are split on commas and trimmed: "Yes, No" gives a
        ' blank, "Yes" and "No".
        If StrEnumDesc <> "" Then
            Me.CmbValue.Visible = True
            Me.TxtValue.Visible = False
            Me.DtpValue.Visible = False
            StrValues = Split(StrEnumDesc, ",")
            Me.CmbValue.Items.Clear()
            Me.CmbValue.Items.Add("")
            For i As Integer = 0 To UBound(StrValues)
                Me.CmbValue.Items.Add(StrValues(i).Trim.ToString)
            Next
            Me.txtORCmb = "cmb"
        ElseIf strType = "datetime" Then
            Me.CmbValue.Visible = False
            Me.TxtValue.Visible = False
            Me.DtpValue.Visible = True
            Me.DtpValue.Value = Now()
            Me.TxtValue.Text = ""
            Me.txtORCmb = "dtp"
        Else
            ' Any other type, including the numeric ones, uses the free text box.
            Me.CmbValue.Visible = False
            Me.TxtValue.Visible = True
            Me.DtpValue.Visible = False
            Me.TxtValue.Text = ""
            Me.txtORCmb = "txt"
        End If
    End Sub

    '/*******************************************************************************************
    ' 功能描述:
    '		重新调节画面控件位置
    '*******************************************************************************************/
    Private Sub ResizeForm()
        ' Positions chain left to right and top to bottom from LbObject at (10, 5). Each control
        ' is placed from ones set earlier, so the order of these assignments matters.
        LbObject.Left = 10
        LbObject.Top = 5
        LbCollection.Left = Me.LbObject.Left
        CmbClsID.Left = Me.LbObject.Left + Me.LbObject.Width + 10
        CmbClsID.Top = Me.LbObject.Top
        CmbClassName.Left = Me.LbCollection.Left + Me.LbCollection.Width + 10
        LbPropertys.Left = Me.LbObject.Left
        LbPropertys.Top = Me.LbObject.Top + Me.LbObject.Height + 15
        CmbPartName.Top = Me.LbPropertys.Top + Me.LbPropertys.Height + 5
        CmbPartName.Left = Me.LbPropertys.Left
        LbOperator.Left = Me.CmbPartName.Left + Me.CmbPartName.Width + 10
        LbOperator.Top = Me.LbPropertys.Top
        CmbOperator.Left = Me.LbOperator.Left
        CmbOperator.Top = Me.CmbPartName.Top
        LbValue.Left = Me.CmbOperator.Left + Me.CmbOperator.Width + 10
        LbValue.Top = Me.LbOperator.Top
        CmbValue.Left = Me.LbValue.Left
        DtpValue.Left = Me.LbValue.Left
        DtpValue.Top = Me.CmbPartName.Top
        TxtValue.Left = Me.LbValue.Left
        TxtValue.Top = Me.CmbPartName.Top
        CmbValue.Top = Me.CmbPartName.Top
        CmbValue.Width = Me.SplitContainer1.Width - Me.CmbValue.Left - 10
        TxtValue.Width = Me.CmbValue.Width
        DtpValue.Width = Me.CmbValue.Width
        ' Right-aligns the pair within the split container's width W: AND.Left = W − OR.Width −
        ' AND.Width − 12, and OR follows 2 pixels later, so OR ends at W − 10. Example: W 600 with
        ' both buttons 75 wide puts AND at 438 and OR at 515, ending at 590.
        CmdAddAND.Left = Me.SplitContainer1.Width - Me.CmdAddOR.Width - Me.CmdAddAND.Width - 12
        CmdAddOR.Left = Me.CmdAddAND.Left + Me.CmdAddAND.Width + 2
        CmdAddAND.Top = Me.CmbValue.Top + Me.CmbValue.Height + 5
        CmdAddOR.Top = Me.CmdAddAND.Top
        LbDescription.Left = Me.LbPropertys.Left
        ' Centers the label on the AND button's height; CInt rounds half to even, so Top 50 and
        ' Height 25 give 62.5, which becomes 62.
        LbDescription.Top = CInt(Me.CmdAddAND.Top + Me.CmdAddAND.Height / 2)
        TxtDescription.Width = SplitContainer1.Width - 20
        ' Height is computed from the LbDescription.Top set above and leaves room for the button
        ' row below, so it shrinks as Panel2 gets shorter.
        TxtDescription.Height = SplitContainer1.Panel2.Height - LbDescription.Top - LbDescription.Height - Me.CmdClear.Height - 20
        TxtDescription.Top = Me.LbDescription.Top + Me.LbDescription.Height + 5
        TxtDescription.Left = Me.LbDescription.Left
        ' Same right alignment for three buttons with 2-pixel gaps; Cancel ends at W − 10.
        CmdClear.Left = Me.SplitContainer1.Width - Me.CmdClear.Width - Me.CmdOk.Width - Me.CmdCancel.Width - 14
        CmdOk.Left = Me.CmdClear.Left + Me.CmdClear.Width + 2
        CmdCancel.Left = Me.CmdOk.Left + Me.CmdOk.Width + 2
        CmdClear.Top = Me.TxtDescription.Top + Me.TxtDescription.Height + 10
        CmdOk.Top = Me.CmdClear.Top
        CmdCancel.Top = Me.CmdOk.Top
    End Sub

    Private Sub FrmCollection_Resize(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Skips layout while the constructor is running InitializeComponent.
        If MyBase.IsInitializing Then
            Return
        End If

        Call Me.ResizeForm()
    End Sub
#End Region


End Class

' A dialog for editing one configuration condition. The condition is a list of sub-conditions,
' each built from a logic word, a specification id, an operator and a code. objChild holds them,
' and LboxSubCondition shows row i as objChild.GetChild(i). On load, the form fills the group and
' specification combos from PDMConfiguration, caches every cfgSpecification and SpecificationCode
' record in parallel arrays, passes them to objChild.TransAll and parses the incoming Condition
' with objChild.Init. Clicking a row calls ShowSpec to load that row into the combos, while CmdAdd
' and CmdInsert push the combos back through CheckNew. CmdOk copies objChild's text and the assign
' controls into the public properties for the caller.
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Resource

Friend Class FrmEditCFGCondition
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Set through IsGetValue. When False, the load hides CmbAssign and TxtValue, and CmdOk blanks
    ''' operation and Value.
    ''' </summary>
    Private m_GetValue As Boolean
    Private m_Condition As String
    Private m_ConditionName As String
    Private m_Operation As String
    Private m_Value As String
    Private m_intType As Integer
    ''' <summary>
    ''' CheckNew returns at once unless this is True. CmdAdd and CmdInsert raise it only around
    ''' their own CheckNew call, so the calls from row clicks, OK, Cancel and assign changes do
    ''' nothing.
    ''' </summary>
    Private BOperation As Boolean
    ''' <summary>
    ''' Spec, specGroup, specId and specType are parallel arrays with one entry per cfgSpecification
    ''' record. They are grown with ReDim Preserve to the running count, so each keeps one extra
    ''' trailing slot (two records give upper bound 2).
    ''' </summary>
    Dim Spec() As String
    Dim specGroup() As String
    Dim specId() As String
    Dim specType() As String
    ''' <summary>
    ''' Number of cfgSpecification records loaded, so it is one less than the arrays' upper bound
    ''' plus one.
    ''' </summary>
    Dim iSpecNumber As Integer
    ''' <summary>
    ''' Index into specId, specType and specGroup of the specification whose codes and operators are
    ''' currently listed.
    ''' </summary>
    Dim iCurSpec As Integer
    ''' <summary>
    ''' Operator index ShowSpecCode selects after rebuilding CmbOperator. Every assignment in this
    ''' form sets it to 0.
    ''' </summary>
    Dim iCurAction As Integer
    ''' <summary>
    ''' Position in CmbValue of the code passed to ShowSpecCode, or -1 when that code is not among
    ''' the specification's codes.
    ''' </summary>
    Dim iCurSpecCode As Integer
    ''' <summary>
    ''' Position in CmbValue of the specification's code marked "Y" as default, which is used when
    ''' no code was requested.
    ''' </summary>
    Dim iCurSpecDefault As Integer
    Dim SpecValue() As String
    Dim SpecCode() As String

    ''' <summary>
    ''' Codes of the current specification, in the same order as CmbValue's items, so CheckNew
    ''' stores Code(CmbValue.SelectedIndex).
    ''' </summary>
    Dim Code() As String
    ''' <summary>
    ''' AllCode, AllCodeId, AllCodeValue and AllCodeDefault are parallel arrays over all
    ''' SpecificationCode records in code order. Like the specification arrays, they keep a spare
    ''' trailing slot.
    ''' </summary>
    Dim AllCode() As String
    Dim AllCodeId() As String
    Dim AllCodeValue() As String
    Dim AllCodeDefault() As String
    ''' <summary>
    ''' Row being edited, used as the same index in LboxSubCondition and objChild. -1 means no row,
    ''' and ShowSpec then disables the combos.
    ''' </summary>
    Dim iCurPos As Integer
    ''' <summary>
    ''' Count of loaded code records. ShowSpecCode loops to this count rather than to UBound, so the
    ''' spare slot is skipped.
    ''' </summary>
    Dim iCodeNumber As Integer
    ''' <summary>
    ''' IsNest selects the append branch of CheckNew, and IsInsert selects the insert branch.
    ''' </summary>
    Dim IsNest As Boolean
    Dim IsInsert As Boolean
    ''' <summary>
    ''' Set True by CmdDEL once a delete has started, which keeps CheckNew from replacing the row at
    ''' iCurPos.
    ''' </summary>
    Dim bDel As Boolean
    ''' <summary>
    ''' Group names in the same order as CmbCfgGroup's items, so a Find result here can be used as
    ''' the combo index.
    ''' </summary>
    Dim arrGroup() As String
    ''' <summary>
    ''' Specification ids of the current group, in the same order as CmbSpec's items. ShowGrpSpec
    ''' rebuilds it.
    ''' </summary>
    Dim arrCurSpec() As String
    ''' <summary>
    ''' Index of the selected CmbSpec item. Setting it before CmbSpec.SelectedIndex makes
    ''' CmbSpec_SelectedIndexChanged exit early.
    ''' </summary>
    Dim iCurSpecPos As Integer
    Dim objChild As New ConfigurationChildCondition
    ''' <summary>
    ''' Assigned only on load (0). ShowGrpSpec returns the group combo to it when a group has no
    ''' specifications.
    ''' </summary>
    Dim iCurGroupPos As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing is raised only while InitializeComponent builds the controls.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Public Property IsGetValue() As Boolean
        Get
            Return m_GetValue
        End Get
        Set(ByVal Value As Boolean)
            m_GetValue = Value
        End Set
    End Property

    ''' <summary>
    ''' On load, objChild.Init parses this value. A confirmed OK with rows replaces it with
    ''' objChild.Condition.
    ''' </summary>
    Public Property Condition() As String
        Get
            Return m_Condition
        End Get
        Set(ByVal Value As String)
            m_Condition = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled on OK from objChild.ConditionShow, the displayable form of the condition.
    ''' </summary>
    Public Property ConditionName() As String
        Get
            Return m_ConditionName
        End Get
        Set(ByVal Value As String)
            m_ConditionName = Value
        End Set
    End Property

    ''' <summary>
    ''' On load, an empty value becomes the C_Disable text. Any other value besides C_Disable
    ''' selects the second CmbAssign item and shows Value.
    ''' </summary>
    Public Property operation() As String
        Get
            Return m_Operation
        End Get
        Set(ByVal Value As String)
            m_Operation = Value
        End Set
    End Property

    ''' <summary>
    ''' Whole-number text typed in TxtValue. On OK it becomes "" when the operation is disabled and
    ''' "1" when TxtValue is blank.
    ''' </summary>
    Public Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal Value As String)
            m_Value = Value
        End Set
    End Property
    Public Property IntType() As Integer
        Get
            Return m_intType
        End Get
        Set(ByVal Value As Integer)
            m_intType = Value
        End Set
    End Property


    Private Sub FrmEditCFGCondition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objCol As New ColProperties
        Dim rsTemp As ArrayList
        Dim j As Integer
        Dim objPDMConfiguration As New PDMConfiguration

        ' Stays -1 unless objChild yields rows, so the closing ShowSpec disables editing for an
        ' empty condition.
        iCurPos = -1

        InitText()

        Try
            ' rsTemp is tested after the call. Nothing shows a message and stops the load before
            ' any combo is filled.
            objPDMConfiguration.GetConfigGroup(rsTemp, "")

            If rsTemp Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_ErrorCannotGetConfigurationVarGroup") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If

            j = 0
            CmbCfgGroup.Items.Clear()
            ' arrGroup and CmbCfgGroup grow together, so arrGroup(i) names combo item i.
            For Each str As String In rsTemp
                ReDim Preserve arrGroup(j)
                arrGroup(j) = str.Trim.ToString
                j = j + 1
                CmbCfgGroup.Items.Add(str.Trim.ToString)
            Next

            iCurGroupPos = 0

            CmbSpec.Items.Clear()

            ' Lists the specifications of the group named by CmbCfgGroup.Text at this moment.
            ' CmbSpec item i is paired with the id in arrCurSpec(i).
            objPDMConfiguration.GetGroupConfig(rsTemp, CmbCfgGroup.Text.Trim.ToString, "")

            iCurSpecPos = -1

            If Not rsTemp Is Nothing Then
                j = 0
                For Each arrItem As ArrayList In rsTemp

                    ReDim Preserve arrCurSpec(j)
                    arrCurSpec(j) = arrItem(0).ToString.Trim
                    j = j + 1
                    CmbSpec.Items.Add(arrItem(1).ToString.Trim)
                Next

                ' iCurSpecPos is set to 0 before SelectedIndex, so the raised
                ' CmbSpec_SelectedIndexChanged sees an equal index and exits.
                iCurSpecPos = 0

                CmbSpec.SelectedIndex = 0
            End If

            objCol.ClsId = "cfgSpecification"
            objCol.ClassprosInitialize()
            Dim items As Collection = objCol.GetObjColWhere("")
            ' For each record the count rises first and the arrays are resized to it, then slot
            ' count-1 is filled. The first record is stored at 0 in arrays of upper bound 1.
            iSpecNumber = 0
            If Not items Is Nothing Then
                For Each objCol In items
                    iSpecNumber = iSpecNumber + 1
                    ReDim Preserve specId(iSpecNumber)
                    ReDim Preserve specType(iSpecNumber)
                    ReDim Preserve Spec(iSpecNumber)
                    ReDim Preserve specGroup(iSpecNumber)
                    Dim objID As ClassProperty = objCol("CfgSpecificationsID")
                    Dim objName As ClassProperty = objCol("CfgSpecificationName")
                    Dim objType As ClassProperty = objCol("CfgType")
                    Dim objGroup As ClassProperty = objCol("GroupName")
                    Spec(iSpecNumber - 1) = Trim(objName.Value.ToString)
                    specId(iSpecNumber - 1) = Trim(objID.Value.ToString)
                    specType(iSpecNumber - 1) = Trim(objType.Value.ToString)
                    specGroup(iSpecNumber - 1) = Trim(objGroup.Value.ToString)
                Next
                iCurSpec = 0
                iCurSpecCode = -1
                iCurAction = 0
            Else
                ' Without any specification record the form cannot list codes or operators, so
                ' loading stops here.
                MsgBox(ResourceComm.GetResourceInfo("M_CannotGetConfigurationParameterPFirstDefine") & "!", MsgBoxStyle.Information)
                Exit Sub

            End If

            objCol.ClsId = "SpecificationCode"
            objCol.ClassprosInitialize()
            ' The where text uses LIKE '%' with "order by code", so the code arrays arrive in code
            ' order across all specifications.
            Dim items1 As Collection = objCol.GetObjColWhere(" CfgSpecificationID like '" & "%" & "' " & " order by code")
            iCurSpecDefault = 0
            j = 0
            If Not items1 Is Nothing Then
                For Each objCol In items1
                    j = j + 1
                    ReDim Preserve AllCode(j)
                    ReDim Preserve AllCodeValue(j)
                    ReDim Preserve AllCodeId(j)
                    ReDim Preserve AllCodeDefault(j)
                    Dim objValue As ClassProperty = objCol("Value")
                    Dim objDefault As ClassProperty = objCol("DefaultValue")
                    Dim objCodem As ClassProperty = objCol("Code")
                    Dim objSpecId As ClassProperty = objCol("CfgSpecificationID")
                    AllCode(j - 1) = Trim(objCodem.Value.ToString)
                    AllCodeId(j - 1) = Trim(objSpecId.Value.ToString)
                    AllCodeValue(j - 1) = Trim(objValue.Value.ToString)
                    ' A DBNull default is stored as "", so ShowSpecCode can trim and compare it
                    ' like any other default.
                    If Not IsDBNull(objDefault.Value) Then
                        AllCodeDefault(j - 1) = Trim(objDefault.Value.ToString)
                    Else
                        AllCodeDefault(j - 1) = ""
                    End If
                Next
            End If
            iCodeNumber = j
            ' iCurSpec is 0 here, so this lists the codes of the first cfgSpecification record.
            ' Selecting the group on the next line replaces that list through the group handler.
            ShowSpecCode()

            ' Raises CmbCfgGroup_SelectedIndexChanged, which reloads CmbSpec for group 0 and lists
            ' the first specification's codes.
            CmbCfgGroup.SelectedIndex = 0
            iCodeNumber = j
            ' Item 0 is the disable text and item 1 is "number is". CmbAssign_SelectedIndexChanged
            ' and the check below rely on this order.
            CmbAssign.Items.Add(ResourceComm.GetResourceInfo("C_Disable"))
            CmbAssign.Items.Add(ResourceComm.GetResourceInfo("M_NumberIs"))

            If Trim(m_Operation) = "" Then
                m_Operation = ResourceComm.GetResourceInfo("C_Disable")
            End If
            If Trim(m_Operation) = ResourceComm.GetResourceInfo("C_Disable") Then
                TxtValue.Text = ""
                TxtValue.Enabled = False
                CmbAssign.SelectedIndex = 0
            Else
                TxtValue.Enabled = True
                TxtValue.Text = m_Value
                CmbAssign.SelectedIndex = 1
            End If

            '指示控件使用
            If m_GetValue = False Then
                ' CmdOk tests CmbAssign.Visible, so hiding it here makes the returned operation
                ' C_SelectUse.
                CmbAssign.Visible = False
                TxtValue.Visible = False
                Label6.Text = ResourceComm.GetResourceInfo("M_Then") & "：" & ResourceComm.GetResourceInfo("C_SelectUse")
            End If


            ' The cached specification and code arrays, spare slots included, go to objChild
            ' before Init parses m_Condition. Each parsed child is then added as a row, so row i
            ' matches child i.
            objChild.TransAll(Spec, specId, specType, AllCodeId, AllCodeValue, AllCode)
            objChild.Init(m_Condition)
            Dim i1 As Integer
            If objChild.Number > 0 Then
                For i1 = 0 To objChild.Number - 1
                    LboxSubCondition.Items.Add(objChild.GetChild(i1))
                Next i1
            End If

            ' Index 0 is "and" and index 1 is "or", which is the mapping ShowSpec uses. No row is
            ' selected yet, so the logic handler raised here exits.
            CmbLogic.Items.Add(ResourceComm.GetResourceInfo("C_and"))
            CmbLogic.Items.Add(ResourceComm.GetResourceInfo("C_or"))
            CmbLogic.SelectedIndex = 0

            If objChild.Number <= 0 Then
                iCurPos = -1
            Else
                ' Selecting a row in code does not raise Click, so iCurPos is set by hand and
                ' ShowSpec loads row 0.
                LboxSubCondition.SelectedIndex = 0
                iCurPos = 0
            End If

            ShowSpec()
        Catch Ex As Exception
            ' Any failure during loading shows one generic message and leaves the form with
            ' whatever was filled so far.
            MsgBox(ResourceComm.GetResourceInfo("M_GetConfigurationVarError") & "。", MsgBoxStyle.Information)
        End Try


    End Sub

    Private Sub InitText()
        GroupBox1.Text = ResourceComm.GetResourceInfo("M_ConfigurationSubCondition")
        Label5.Text = ResourceComm.GetResourceInfo("M_SelectConfigurationVarValue") & "："
        Label4.Text = ResourceComm.GetResourceInfo("M_SelectOperator") & "："
        Label3.Text = ResourceComm.GetResourceInfo("M_SelectConfigurationRelation") & "："
        Label2.Text = ResourceComm.GetResourceInfo("M_SelectRelation") & "："
        Label1.Text = ResourceComm.GetResourceInfo("M_SelectConfigurationVarGroup") & "："
        CmdDEL.Text = ResourceComm.GetResourceInfo("C_delete")
        CmdInsert.Text = ResourceComm.GetResourceInfo("M_Insert")
        CmdAdd.Text = ResourceComm.GetResourceInfo("M_Add")
        CmdDelNest.Text = ResourceComm.GetResourceInfo("M_DelNested")
        CmdAddNest.Text = ResourceComm.GetResourceInfo("M_AddNested")
        ' The "&O" and "&C" markers give the OK and Cancel buttons Alt+O and Alt+C access keys.
        CmdOk.Text = ResourceComm.GetResourceInfo("C_Fix") & "(&O)"
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"

        Label6.Text = ResourceComm.GetResourceInfo("M_Then") & "："

        Me.Text = ResourceComm.GetResourceInfo("M_ConfigurationConditionEdit")

    End Sub

    Private Sub ShowGrpSpec()
        Dim rsTemp As ArrayList
        Dim objPDMConfiguration As New PDMConfiguration
        Dim j As Integer

        Try
            ' Rebuilds CmbSpec and arrCurSpec for the group in CmbCfgGroup.Text. ReDim Preserve to
            ' the running index leaves arrCurSpec at the new group's size, so ids from a larger
            ' previous group do not remain.
            objPDMConfiguration.GetGroupConfig(rsTemp, CmbCfgGroup.Text.Trim.ToString, "")
            If Not rsTemp Is Nothing Then
                CmbSpec.Items.Clear()
                j = 0
                For Each arrItem As ArrayList In rsTemp
                    ReDim Preserve arrCurSpec(j)
                    arrCurSpec(j) = arrItem(0).ToString.Trim
                    j = j + 1
                    CmbSpec.Items.Add(arrItem(1).ToString.Trim)
                Next
                ' This raises CmbSpec_SelectedIndexChanged. It exits when iCurSpecPos is already
                ' 0, so CmbCfgGroup_SelectedIndexChanged sets the specification itself afterwards.
                CmbSpec.SelectedIndex = 0
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_ConfigurationVarGroupNotContainConfigurationVar") & "!", MsgBoxStyle.Information)
                ' Going back to the saved group raises CmbCfgGroup_SelectedIndexChanged again when
                ' the index actually changes.
                CmbCfgGroup.SelectedIndex = iCurGroupPos
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub

    Private Sub ShowSpec()
        Dim strLogic As String
        Dim strId As String
        Dim strValue As String
        Dim strOperator As String
        Dim specPos As Integer

        Try
            ' With no current row, every editing combo is disabled and nothing is read from
            ' objChild.
            If iCurPos < 0 Then
                CmbSpec.Enabled = False
                CmbCfgGroup.Enabled = False
                CmbValue.Enabled = False
                CmbOperator.Enabled = False
                CmbLogic.Enabled = False
                Exit Sub
            End If
            CmbSpec.Enabled = True
            CmbCfgGroup.Enabled = True
            CmbValue.Enabled = True
            CmbOperator.Enabled = True
            CmbLogic.Enabled = True

            ' Reads the row's logic word, specification id, operator and code into the four local
            ' strings.
            objChild.getValue(iCurPos, strLogic, strId, strOperator, strValue)
            ' The first row follows no other row, so it has no logic to edit. A logic matching
            ' neither text shows a message and leaves CmbLogic as it was. Changing CmbLogic's
            ' index raises CmbLogic_SelectedIndexChanged, which writes that logic back into the
            ' selected row.
            If iCurPos <> 0 Then
                CmbLogic.Enabled = True
                If Trim(strLogic) = ResourceComm.GetResourceInfo("C_and") Then
                    CmbLogic.SelectedIndex = 0
                ElseIf Trim(strLogic) = ResourceComm.GetResourceInfo("C_or") Then
                    CmbLogic.SelectedIndex = 1
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_SubConditionHaveErrorCannotBeWithBeforeSubConditonOccurLogic") & "!", MsgBoxStyle.Information)
                End If
            Else
                CmbLogic.Enabled = False
            End If

            ' The row's specification is looked up in the cached ids and then in the current
            ' group's ids. An id missing from specId makes Find return -1, and indexing with it
            ' throws into the Catch below.
            iCurSpec = Find(specId, Trim(strId))
            specPos = Find(arrCurSpec, specId(iCurSpec))

            If specPos >= 0 Then
                iCurSpecPos = specPos
                CmbSpec.SelectedIndex = specPos
            Else
                ' The specification belongs to another group, so that group is selected. Its
                ' handler reloads arrCurSpec and moves iCurSpec to the group's first
                ' specification, so both indexes are looked up again afterwards.
                CmbCfgGroup.SelectedIndex = Find(arrGroup, specGroup(iCurSpec))
                iCurSpec = Find(specId, strId.Trim.ToString)
                iCurSpecPos = Find(arrCurSpec, specId(iCurSpec))
                CmbSpec.SelectedIndex = iCurSpecPos
            End If


            ' Every caller selects the row before calling ShowSpec, so this keeps iCurPos equal to
            ' the list selection.
            iCurPos = LboxSubCondition.SelectedIndex

            ' Lists the specification's codes with the row's code preselected, then rebuilds the
            ' operators at iCurAction. The Select below then moves to the row's own operator.
            ShowSpecCode(strValue)

            ' The indexes follow the order in which ShowSpecCode adds operators. A character
            ' specification lists only equal (0) and not-equal (1).
            Select Case Trim(strOperator)
                Case ResourceComm.GetResourceInfo("C_equal")
                    CmbOperator.SelectedIndex = 0
                Case ResourceComm.GetResourceInfo("C_notequal")
                    CmbOperator.SelectedIndex = 1
                Case ResourceComm.GetResourceInfo("C_greaterthan")
                    CmbOperator.SelectedIndex = 2
                Case ResourceComm.GetResourceInfo("C_lessthan")
                    CmbOperator.SelectedIndex = 3
                Case ResourceComm.GetResourceInfo("C_greathanorequal")
                    CmbOperator.SelectedIndex = 4
                Case ResourceComm.GetResourceInfo("C_lessthanequalto")
                    CmbOperator.SelectedIndex = 5
            End Select

        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub

    Private Sub CheckNew()
        Dim ii As Integer
        Dim StrC As String

        If BOperation = False Then Exit Sub

        Try

            ' Nothing is written while either the value or the operator combo is blank.
            If CmbValue.Text = "" Or CmbOperator.Text = "" Then Exit Sub

            If IsNest = True Then
                ' The new child is appended first, then compared with every existing row. A new
                ' text that equals a row, ends with it, or is the end of it ("Q P" against "P",
                ' for example) is taken as a duplicate, removed from objChild again, and no row is
                ' added.
                objChild.Append(Trim(CmbLogic.Text), specId(iCurSpec), Trim(CmbOperator.Text), Code(CmbValue.SelectedIndex))
                StrC = objChild.GetChild(objChild.Number - 1).ToString.Trim
                For ii = 0 To LboxSubCondition.Items.Count - 1
                    If LboxSubCondition.Items(ii).ToString.Trim = StrC Or _
                        StrC.ToString.Trim.EndsWith(LboxSubCondition.Items(ii).ToString.Trim) Or _
                        LboxSubCondition.Items(ii).ToString.Trim.EndsWith(StrC.ToString.Trim) Then
                        objChild.DelItem(objChild.Number - 1)
                        Exit Sub
                    End If
                Next
                ' The list grows by one, and the new last slot (index Number-1, because rows
                ' mirror children) is set to the appended child.
                LboxSubCondition.Items.Add("")
                LboxSubCondition.Items(objChild.Number - 1) = objChild.GetChild(objChild.Number - 1)
                iCurPos = objChild.Number - 1
                IsNest = False
                Exit Sub
            End If

            If IsInsert = True Then
                ' The new child goes in at iCurPos, pushing the child there and those after it
                ' down by one. The duplicate test runs against the rows as they were before the
                ' insert.
                objChild.Insert(iCurPos, Trim(CmbLogic.Text), specId(iCurSpec), Trim(CmbOperator.Text), Code(CmbValue.SelectedIndex))
                StrC = objChild.GetChild(iCurPos).ToString.Trim
                For ii = 0 To LboxSubCondition.Items.Count - 1
                    If LboxSubCondition.Items(ii).ToString.Trim = StrC _
                        Or LboxSubCondition.Items(ii).ToString.Trim.EndsWith(StrC.ToString.Trim) _
                        Or StrC.ToString.Trim.EndsWith(LboxSubCondition.Items(ii).ToString.Trim) Then
                        objChild.DelItem(iCurPos)
                        Exit Sub
                    End If
                Next
                ' After the list gains a slot, every row from iCurPos to the end is redrawn,
                ' because each shifted child now sits one index lower.
                LboxSubCondition.Items.Add("")
                LboxSubCondition.Items(iCurPos) = objChild.GetChild(iCurPos)

                If iCurPos = 0 And objChild.Number > 1 Then
                    LboxSubCondition.Items(1) = (objChild.GetChild(1))
                End If

                For ii = iCurPos + 1 To objChild.Number - 1
                    LboxSubCondition.Items(ii) = objChild.GetChild(ii)
                Next

                IsInsert = False
                Exit Sub
            End If
            If iCurPos >= 0 And bDel = False Then
                objChild.ReplaceItem(iCurPos, Trim(CmbLogic.Text), specId(iCurSpec), Trim(CmbOperator.Text), Code(CmbValue.SelectedIndex))
                LboxSubCondition.Items.Add("")
                LboxSubCondition.Items(iCurPos) = objChild.GetChild(iCurPos)
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub

    Private Sub ShowSpecCode(Optional ByVal cfgcode As String = "")
        Dim iCur As Integer
        Dim iNumber As Integer

        ' CmbValue and Code are rebuilt from the cached code arrays for specId(iCurSpec). Code(i)
        ' holds the code whose display value is CmbValue item i.
        CmbOperator.Items.Clear()
        CmbValue.Items.Clear()
        ReDim Code(0)
        iNumber = 0
        iCurSpecCode = -1
        iCurSpecDefault = 0
        For iCur = 0 To iCodeNumber - 1
            If AllCodeId(iCur) = specId(iCurSpec) Then
                ' iCurSpecDefault starts at 0, so a specification without a "Y" code selects its
                ' first code.
                If Trim(AllCodeDefault(iCur)) = "Y" Then
                    iCurSpecDefault = iNumber
                End If
                ' Example: the specification's codes are A, B (default "Y") and C. Passing "C"
                ' selects index 2. Passing a code not in the list leaves -1, which falls back to
                ' index 1.
                If Trim(AllCode(iCur)) = Trim(cfgcode) Then
                    iCurSpecCode = iNumber
                End If
                iNumber = iNumber + 1
                ReDim Preserve Code(iNumber)
                Code(iNumber - 1) = Trim(AllCode(iCur))
                CmbValue.Items.Add(Trim(AllCodeValue(iCur)))
            End If
        Next

        ' With no codes for this specification, the method returns before the operator list is
        ' filled, so CmbOperator stays empty.
        If CmbValue.Items.Count = 0 Then Exit Sub

        If iCurSpecCode = -1 Then
            iCurSpecCode = iCurSpecDefault
        End If
        CmbValue.SelectedIndex = iCurSpecCode

        ' The type text is compared with resource texts. Character specifications get the two
        ' equality operators, numeric ones get all six, and any other type gets none.
        If specType(iCurSpec) = ResourceComm.GetResourceInfo("M_Character") Then
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_equal"))
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_notequal"))
        ElseIf specType(iCurSpec) = ResourceComm.GetResourceInfo("M_NumberValue") Then
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_equal"))
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_notequal"))
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_greaterthan"))
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_lessthan"))
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_greathanorequal"))
            CmbOperator.Items.Add(ResourceComm.GetResourceInfo("C_lessthanequalto"))
        End If
        CmbOperator.SelectedIndex = iCurAction

    End Sub

    ''' <summary>
    ''' Linear search that returns the index of the first exact match, or -1 when nothing matches.
    ''' The spare trailing slot of the cached arrays is compared too. A Nothing array makes UBound
    ''' throw, and the Catch then returns the default 0.
    ''' </summary>
    Private Function Find(ByVal array() As String, ByVal str As String) As Integer
        Dim iii As Integer

        Try

            For iii = 0 To UBound(array)
                If array(iii) = str Then
                    Find = iii
                    Exit Function
                End If
            Next

            Find = -1
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try

    End Function

    Private Sub LboxSubCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LboxSubCondition.Click
        Dim iii As Integer

        '上一个子条件改变后检查
        CheckNew()

        ' A multi-row selection, as used for nesting, leaves the combos unchanged. An empty
        ' selection disables them.
        If LboxSubCondition.SelectedItems.Count > 1 Then Exit Sub
        If LboxSubCondition.SelectedItems.Count <= 0 Then
            CmbSpec.Enabled = False
            CmbCfgGroup.Enabled = False
            CmbValue.Enabled = False
            CmbOperator.Enabled = False
            CmbLogic.Enabled = False
            Exit Sub
        End If

        ' Only indexes below objChild.Number are accepted, so a selected row with no matching
        ' child loads nothing.
        For iii = 0 To objChild.Number - 1
            If LboxSubCondition.SelectedIndex = iii Then
                iCurPos = iii
                ShowSpec()
                Exit Sub
            End If
        Next
        Exit Sub
    End Sub

    '确定并返回
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Try
            ' With no rows, the dialog returns OK without touching the properties, so Condition
            ' keeps its input value.
            If Me.LboxSubCondition.Items.Count = 0 Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
            m_Condition = Trim(objChild.Condition)
            m_ConditionName = Trim(objChild.ConditionShow)
            ' IIf evaluates both arguments, and the hidden-assign case returns the C_SelectUse
            ' text.
            m_Operation = IIf(CmbAssign.Visible, Trim(CmbAssign.Text), ResourceComm.GetResourceInfo("C_SelectUse"))
            If m_Operation = ResourceComm.GetResourceInfo("C_Disable") Then
                m_Value = ""
            Else
                ' A blank number under a non-disabled operation defaults to "1".
                If Trim(TxtValue.Text) = "" Then
                    m_Value = "1"
                Else
                    m_Value = TxtValue.Text
                End If
            End If

            If Not m_GetValue Then
                m_Operation = ""
                m_Value = ""
            End If


            CheckNew()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '添加并返回
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim iii As Integer
        Try
            ' When the combos were disabled because there were no rows, the first click only
            ' enables them so values can be picked. The next click appends.
            If Not CmbCfgGroup.Enabled Then
                CmbSpec.Enabled = True
                CmbCfgGroup.Enabled = True
                CmbValue.Enabled = True
                CmbOperator.Enabled = True
                CmbLogic.Enabled = True
                Exit Sub
            End If
            IsNest = True
            IsInsert = False
            BOperation = True
            CheckNew()
            BOperation = False
            '对LboxSubCondition中的刚才选择的行消除选择
            For iii = 0 To objChild.Number - 1
                LboxSubCondition.SelectedIndex = -1
            Next
            ' Selects the last row, which is the new one when CheckNew accepted it. Selecting in
            ' code does not raise Click.
            LboxSubCondition.SelectedIndex = objChild.Number - 1
            CmbSpec.Enabled = True
            CmbCfgGroup.Enabled = True
            CmbValue.Enabled = True
            CmbOperator.Enabled = True
            CmbLogic.Enabled = True
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try

    End Sub
    '添加嵌套
    Private Sub CmdAddNest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddNest.Click
        Dim j As Integer
        Dim iStartNest As Integer
        Dim iEndNest As Integer

        Try
            ' A bracket needs a range, so at least two rows must be selected.
            If LboxSubCondition.SelectedItems.Count < 2 Then
                MsgBox(ResourceComm.GetResourceInfo("M_CannotAddNestedMustSelectTwoOrMoreSubCondition") & "。", MsgBoxStyle.Information)
                Exit Sub
            End If


            iStartNest = -1
            iEndNest = -1
            ' The range runs from the first to the last selected child index. Unselected rows
            ' between them fall inside it too.
            For j = 0 To objChild.Number - 1
                If LboxSubCondition.SelectedItems.Contains(LboxSubCondition.Items(j)) Then
                    If iStartNest = -1 Then
                        iStartNest = j
                    End If
                    iEndNest = j
                End If
            Next
            ' Only the first and last rows of the range are redrawn after objChild accepts the
            ' bracket. A refusal shows the crossing-nest message.
            If objChild.AddBracket(iStartNest, iEndNest) Then
                LboxSubCondition.Items(iStartNest) = objChild.GetChild(iStartNest)
                LboxSubCondition.Items(iEndNest) = objChild.GetChild(iEndNest)
                Exit Sub
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_CannotAddNestedPCheckNestIfHaveCross") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try


    End Sub

    '删除嵌套
    Private Sub CmdDelNest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelNest.Click
        Dim j As Integer
        Dim iStartNest As Integer
        Dim iEndNest As Integer
        Try
            If LboxSubCondition.SelectedItems.Count < 2 Then
                MsgBox(ResourceComm.GetResourceInfo("M_CannotDelNestedMustSelectTwoOrMoreSubCondition") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If

            iStartNest = -1
            iEndNest = -1
            For j = 0 To objChild.Number - 1
                If LboxSubCondition.SelectedItems.Contains(LboxSubCondition.Items(j)) Then
                    If iStartNest = -1 Then
                        iStartNest = j
                    End If
                    iEndNest = j
                End If
            Next
            ' Same range rule as CmdAddNest_Click. objChild decides whether a bracket spans
            ' exactly these rows.
            If objChild.RemoveBracket(iStartNest, iEndNest) Then
                LboxSubCondition.Items(iStartNest) = objChild.GetChild(iStartNest)
                LboxSubCondition.Items(iEndNest) = objChild.GetChild(iEndNest)
                Exit Sub
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_CannotDelNested") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try


    End Sub

    '插入
    Private Sub CmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInsert.Click
        Try

            ' An insert needs a selected row. The combos' current values go in at iCurPos, which a
            ' row click keeps equal to the selection.
            If LboxSubCondition.SelectedItem Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_CannotInsertPSelectOneLine"))
                Exit Sub
            End If
            Dim iCur As Integer = LboxSubCondition.SelectedIndex
            BOperation = True
            IsInsert = True
            IsNest = False
            CheckNew()
            BOperation = False

            ' After CheckNew, index iCur holds the inserted child, which is reselected and loaded
            ' into the combos.
            LboxSubCondition.SelectedIndex = iCur
            iCurPos = iCur
            ShowSpec()

        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try
    End Sub

    '删除
    Private Sub CmdDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDEL.Click
        Dim iii As Integer
        Dim iCurDel As Integer

        ' bDel is cleared first, set True once a single child is chosen, and cleared again only on
        ' failure or when the list empties.
        bDel = False

        If LboxSubCondition.SelectedItems.Count <> 1 Then
            MsgBox(ResourceComm.GetResourceInfo("M_CannotDelPSelectTheNeedToDelLine"))
            Exit Sub
        End If

        iCurDel = -1
        ' The selected index must also be a valid child index.
        For iii = 0 To objChild.Number - 1
            If LboxSubCondition.SelectedIndex = iii Then
                iCurDel = iii
                Exit For
            End If
        Next
        If iCurDel = -1 Then
            MsgBox(ResourceComm.GetResourceInfo("M_CannotDelPSelectTheNeedToDelLine"))
            Exit Sub
        End If
        bDel = True
        ' The list row is removed only when objChild confirms the delete, so the rows keep
        ' mirroring the children.
        If objChild.DelItem(iCurDel) Then
            LboxSubCondition.Items.RemoveAt(iCurDel)
        Else
            bDel = False
            Exit Sub
        End If
        If objChild.Number <= 0 Then
            iCurPos = -1
            bDel = False
            Exit Sub
        End If
        ' Example: with three rows, deleting index 2 leaves two rows and selects index 1, while
        ' deleting index 0 selects the new index 0.
        If iCurDel >= objChild.Number Then
            iCurPos = iCurDel - 1
        Else
            iCurPos = iCurDel
        End If
        ' The row now at iCurPos is redrawn from objChild before it is selected and loaded into
        ' the combos.
        LboxSubCondition.Items(iCurPos) = objChild.GetChild(iCurPos)
        LboxSubCondition.SelectedIndex = iCurPos

        ShowSpec()
    End Sub

    '返回
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Closes without setting DialogResult. The properties keep their input values, except that
        ' the load may have turned an empty operation into the C_Disable text.
        CheckNew()
        Me.Close()
    End Sub

    Private Sub TxtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValue.KeyPress
        ' Only digits and backspace (Keys.Back) can be typed, so the value can only be an unsigned
        ' whole number.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCfgGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCfgGroup.SelectedIndexChanged
        ' A cleared or empty selection gives -1 and is ignored.
        If CmbCfgGroup.SelectedIndex < 0 Then
            Exit Sub
        End If

        '该组的参数列表
        ShowGrpSpec()
        If arrCurSpec Is Nothing Then Exit Sub
        ' After the group's specifications reload, the first one becomes current. The reset code
        ' and operator indexes make ShowSpecCode pick the default code and the first operator.
        iCurSpecPos = 0
        iCurSpec = Find(specId, arrCurSpec(iCurSpecPos))
        iCurSpecCode = -1
        iCurAction = 0
        ShowSpecCode()
    End Sub

    Private Sub CmbSpec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSpec.SelectedIndexChanged
        ' Returns when the index equals iCurSpecPos, which code that sets iCurSpecPos before
        ' SelectedIndex relies on, and before any group has been loaded.
        If CmbSpec.SelectedIndex = iCurSpecPos Or arrCurSpec Is Nothing Then Exit Sub
        iCurSpecPos = CmbSpec.SelectedIndex
        iCurSpec = Find(specId, arrCurSpec(iCurSpecPos))
        iCurSpecCode = -1
        iCurAction = 0
        ShowSpecCode()

    End Sub

    Private Sub CmbAssign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAssign.SelectedIndexChanged
        CheckNew()

        ' Index 0 is the disable item, so the number box is enabled only for "number is".
        If CmbAssign.SelectedIndex = 0 Then
            TxtValue.Enabled = False
        Else
            TxtValue.Enabled = True

        End If
    End Sub

    Private Sub CmbLogic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLogic.SelectedIndexChanged
        Dim arrStr As Array

        ' This also runs when ShowSpec or the load sets the index. With no row selected it does
        ' nothing.
        If LboxSubCondition.SelectedItem Is Nothing Then Exit Sub

        arrStr = Split(LboxSubCondition.SelectedItem.ToString, " ")
        ' Only rows with more than three space-separated words carry a logic word. The row's
        ' logic in objChild is replaced with the chosen one, and the row shows it again.
        If arrStr.Length > 3 Then
            Dim strLogic, strId, strOperator, strCode As String
            objChild.getValue(LboxSubCondition.SelectedIndex, strLogic, strId, strOperator, strCode)
            objChild.ReplaceItem(LboxSubCondition.SelectedIndex, CmbLogic.Text.ToString.Trim, strId, strOperator, strCode)
            LboxSubCondition.Items(LboxSubCondition.SelectedIndex) = objChild.GetChild(LboxSubCondition.SelectedIndex)
        End If
    End Sub
End Class

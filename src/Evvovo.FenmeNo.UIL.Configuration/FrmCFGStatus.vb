' Dialog for creating, editing, copying or viewing a configuration status: an ID, a name and a
' remark, plus ticked values chosen in a three-level tree of groups, items and values. Load picks
' the mode from the write-only properties and fills the text boxes. It then fetches the codes
' already in use into arrUsedCode, builds the tree columns, and calls LoadStatusList for the
' groups and for each group's items. Value rows are added when an item is loaded through expanding
' or clicking, and are pre-ticked from arrUsedCode. CmdOK walks every value row, splits the rows
' into ticked and unticked lists, and saves them before closing with DialogResult.OK.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing

Public Class FrmCFGStatus
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Dim iStatusNumber As Integer                        '接受环境变量数目
    Dim intSpecNumber As Integer                        '接受配置规范组数目
    Dim intSelectItem As Integer                        '接受选择项数组
    Dim strSelectItem As String                         '接受选择项
    Dim saSpec As String()                              '接受配置规范组名数组
    Dim saUserCode As String()                          '接受选择项的代码值
    Dim m_isCopy As Boolean                             '属性：复制标记
    Dim m_StatusID As String                            '属性：配置状态代码
    Dim m_InnerCode As String                           '属性：目录的内码
    Dim m_IsNew As Boolean                              '属性：新建(True)还是修改(False)
    Dim m_StatusName As String                          '属性：配置状态名称
    Dim m_Remark As String                              '属性：配置状态备注
    Dim m_isView As Boolean                             '属性：是否是查看
    Dim m_isCompare As Boolean                          '属性：是否是更新配置标记
    Dim m_compareID As String                           '属性：配置状态Id
    Dim m_copyInnerCode As String                       '属性：复制配置的配置内码

    ''' <summary>
    ''' Each entry is an ArrayList whose items 2 and 3 are matched against value labels as name and
    ''' code. Nothing means no value row gets pre-ticked; Cancel sets it back to Nothing.
    ''' </summary>
    Dim arrUsedCode As ArrayList                        '使用的代码值

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing stays True only while InitializeComponent runs.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

  ''' <summary>
  ''' When True, Load hides the status fields and shows ChkRecord, and CmdOK saves user codes
  ''' instead of a status record; set it before the form is shown, since only Load reads it.
  ''' </summary>
  Public WriteOnly Property IsView() As Boolean
        Set(ByVal Value As Boolean)
            m_isView = Value
        End Set
    End Property

  ''' <summary>
  ''' Inner code read from in copy mode, both for the source status and for its used codes; the
  ''' saved copy still goes under m_InnerCode.
  ''' </summary>
  Public WriteOnly Property CopyInnerCode() As String
        Set(ByVal Value As String)
            m_copyInnerCode = Value
        End Set
    End Property

  ''' <summary>
  ''' Has effect only when IsNew is also True, because Load tests it inside the new-status branch.
  ''' </summary>
  Public WriteOnly Property IsCopy() As Boolean
        Set(ByVal Value As Boolean)
            m_isCopy = Value
        End Set
    End Property

   ''' <summary>
   ''' In view mode, True makes Load use CompareID as the status ID; False uses the current user
   ''' instead.
   ''' </summary>
   Public WriteOnly Property IsCompare() As Boolean
        Set(ByVal Value As Boolean)
            m_isCompare = Value
        End Set
    End Property

   Public WriteOnly Property CompareID() As String
        Set(ByVal Value As String)
            m_compareID = Value
        End Set
    End Property

    Public WriteOnly Property InnerCode() As String
        Set(ByVal Value As String)
            m_InnerCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Also decides whether CmdOK checks the ID against products, whether the log says add or
    ''' update, and what SaveCFGStatus is told.
    ''' </summary>
    Public WriteOnly Property IsNew() As Boolean
        Set(ByVal Value As Boolean)
            m_IsNew = Value
        End Set
    End Property

    ''' <summary>
    ''' After Load in view mode this holds the compare ID or the current user; after a successful OK
    ''' in other modes it holds the trimmed ID.
    ''' </summary>
    Public Property StatusID() As String
        Get
            StatusID = m_StatusID
        End Get
        Set(ByVal Value As String)
            m_StatusID = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the text box at call time, so it gives the trimmed text even before or after a save.
    ''' </summary>
    Public ReadOnly Property StatusName() As String
        Get
            StatusName = Trim(Me.TxtStatusName.Text)
        End Get
    End Property

    ''' <summary>
    ''' After a save this returns the trimmed remark, although SaveCFGStatus was given the untrimmed
    ''' text.
    ''' </summary>
    Public Property StatusRemark() As String
        Get
            StatusRemark = m_Remark
        End Get
        Set(ByVal Value As String)
            m_Remark = Value
        End Set
    End Property

    '----------------------------
    '功能：初始化表格
    '----------------------------
    Private Sub InitTreelist()
        ' Columns are added in the order that every AppendNode value array uses: group, item,
        ' value, tick. MouseDown finds the tick column as the last one, so it must stay fourth and
        ' last.
        Dim objCol As DevExpress.XtraTreeList.Columns.TreeListColumn

        '配置分组
        objCol = TlCfgStatus.Columns.AddField(ResourceComm.GetResourceInfo("C_confdimgrou"))
        objCol.OptionsColumn.AllowMove = False
        ' These are starting widths only; LoadStatusList ends with BestFitColumns.
        objCol.Width = 6000
        objCol.VisibleIndex = 0
        objCol.OptionsColumn.AllowEdit = False

        '配置项
        objCol = TlCfgStatus.Columns.AddField(ResourceComm.GetResourceInfo("C_confidim"))
        objCol.OptionsColumn.AllowMove = False
        objCol.Width = 4000
        objCol.VisibleIndex = 1
        objCol.OptionsColumn.AllowEdit = False

        '配置值
        objCol = TlCfgStatus.Columns.AddField(ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue"))
        objCol.OptionsColumn.AllowMove = False
        objCol.Width = 4000
        objCol.VisibleIndex = 2
        objCol.OptionsColumn.AllowEdit = False

        '配置值内容
        objCol = TlCfgStatus.Columns.AddField(ResourceComm.GetResourceInfo("C_usesitu"))      '配置项情况
        objCol.OptionsColumn.AllowMove = False
        objCol.Width = 4000
        objCol.VisibleIndex = 3

        ' Grayed state is off and the unchecked value is CheckState.Unchecked, the same value
        ' every row starts with.
        Dim chkA As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        chkA.AllowFocused = True
        chkA.AllowGrayed = False
        chkA.ReadOnly = False
        chkA.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
        chkA.ValueUnchecked = CheckState.Unchecked
        objCol.ColumnEdit = chkA
        objCol.OptionsColumn.AllowEdit = True
        objCol.OptionsColumn.AllowFocus = True
        objCol.OptionsColumn.ReadOnly = False
    End Sub

     ''' <summary>
     ''' The level of supernode chooses what is built. Nothing adds group rows, level 0 adds that
     ''' group's items, level 1 adds that item's values, and level 2 adds nothing, though the tree
     ''' is still expanded and refitted.
     ''' </summary>
     Private Sub LoadStatusList(Optional ByVal supernode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing)
        Dim aryTemp As ArrayList
        Dim aryValue As ArrayList
        Dim aryGroup As ArrayList
        Dim strName As String
        Dim strValueLabel As String
        Dim strConfigCode As String
        Dim objConfigurationCode As New PDMConfiguration
        Dim objNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim objConfigurationUserCode As New ConfigurationUserCode
        Dim aryValueUserCode As ArrayList
        Dim aryConfigurationCode As ArrayList
        Dim e As Exception

        ' Any exception ends loading with no message; rows appended before it stay in the tree.
        Try
            If supernode Is Nothing Then
                '1、加载顶级节点
                objConfigurationCode.GetConfigGroup(aryGroup, "")         '选出不重复的集，是否底层代码作排重

                If aryGroup Is Nothing Then
                    ' Only a Nothing result stops here; an empty list simply adds no group rows.
                    MsgBox(ResourceComm.GetResourceInfo("M_CannotGetConfigurationParameter"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                For Each strConfigCode In aryGroup
                    ' A parent of -1 makes a root row; only the group column is filled.
                    objNode = Me.TlCfgStatus.AppendNode(New Object() {strConfigCode.ToString.Trim, "", "", CheckState.Unchecked}, -1)
                Next
            Else
                ' Children are rebuilt on every call, so repeated clicks add no duplicate rows.
                ' Any ticks under this node go back to what arrUsedCode gives, which is why
                ' AfterExpand reloads only children that have no rows yet.
                supernode.Nodes.Clear()
                If supernode.Level = 0 Then
                    '2、加载子节点
                    '2.1加载配置规范
                    objConfigurationCode.GetGroupConfig(aryTemp, (supernode.GetValue(supernode.Level)).ToString.Trim(), "")
                    If aryTemp Is Nothing Then
                        Exit Sub
                    End If

                    For Each aryValue In aryTemp
                        ' The item label shows the code with its name. ("Size","Size") gives
                        ' "Size:", ("Color","Colour") gives "Color(Colour):", and ("Size","")
                        ' gives "Size:".
                        If aryValue(0).ToString.Trim = aryValue(1).ToString.Trim Then
                            strName = aryValue(1).ToString.Trim & ":"
                        Else
                            If Not aryValue(1).ToString.Trim = "" Then
                                strName = aryValue(0).ToString.Trim & "(" & aryValue(1).ToString.Trim & "):"
                            Else
                                strName = aryValue(0).ToString.Trim & ":"
                            End If

                        End If
                        ' Item rows fill only column 1; both the level-1 branch below and CmdOK
                        ' parse the item code back out of this label.
                        Me.TlCfgStatus.AppendNode(New Object() {"", strName, "", CheckState.Unchecked}, supernode)
                    Next
                ElseIf supernode.Level = 1 Then
                    ' The item code is recovered from the label: "Color(Colour):" splits at "(" to
                    ' "Color", and "Size:" loses its last character to give "Size".
                    If (supernode.GetValue(supernode.Level)).ToString.Trim.Contains("(") Then
                        strConfigCode = Split((supernode.GetValue(supernode.Level)).ToString.Trim, "(")(0)
                    Else
                        strConfigCode = (supernode.GetValue(supernode.Level)).ToString.Trim.Substring(0, (supernode.GetValue(supernode.Level)).ToString.Trim.Length - 1)
                    End If
                    objConfigurationUserCode.GetConfigValue(aryValueUserCode, strConfigCode, "")
                    If aryValueUserCode Is Nothing Then
                        Exit Sub
                    End If

                    For Each aryConfigurationCode In aryValueUserCode
                        If aryConfigurationCode(0).ToString <> "" Then
                            ' A value ("R","Red") is shown as "Red(R)", and ("","Red") as "Red";
                            ' GetLabelCode later reads the code back from inside the brackets.
                            strValueLabel = aryConfigurationCode(1).ToString.Trim & "(" & aryConfigurationCode(0).ToString.Trim & ")"
                        Else
                            strValueLabel = aryConfigurationCode(1).ToString.Trim
                        End If
                        objNode = Me.TlCfgStatus.AppendNode(New Object() {"", "", strValueLabel, CheckState.Unchecked}, supernode)
                        objNode.Tag = strConfigCode

                        If arrUsedCode Is Nothing Then
                        Else

                            ' Load makes ChkRecord visible only in view mode, so pre-ticking is
                            ' skipped just when viewing with ChkRecord cleared; edit, copy and new
                            ' always pre-tick.
                            If Me.ChkRecord.Visible = True And Me.ChkRecord.Checked = False Then
                            Else
                                '配置项值内容
                                For Each aryConfig As ArrayList In Me.arrUsedCode
                                    ' The match is case-insensitive against name(code) built from
                                    ' the used-code entry: label "Red(R)" matches an entry with
                                    ' "red" at item 2 and "r" at item 3.
                                    If strValueLabel.ToString.Trim.ToLower = aryConfig(2).ToString.Trim.ToLower & "(" & aryConfig(3).ToString.Trim.ToLower & ")" Then
                                        ' This stores Boolean True rather than a CheckState;
                                        ' MouseDown and CmdOK convert with CType, so both forms
                                        ' count as ticked.
                                        objNode.SetValue(3, True)
                                        Exit For
                                    End If
                                Next
                            End If


                        End If
                    Next
                End If
            End If

            ' This runs after Load has set the ID box, so in the end the box is enabled for new
            ' and copied statuses and disabled otherwise.
            If Me.m_isCopy Or Me.m_IsNew Then
                Me.TxtStatusID.Enabled = True
            Else
                Me.TxtStatusID.Enabled = False
            End If

            objNode = Nothing
            objConfigurationCode = Nothing
            aryGroup = Nothing
            aryTemp = Nothing
            aryValue = Nothing
            aryValueUserCode = Nothing
            aryConfigurationCode = Nothing
            objConfigurationUserCode = Nothing

            TlCfgStatus.ExpandAll()
            Me.TlCfgStatus.BestFitColumns()

        Catch e
        End Try
    End Sub

    ''' <summary>
    ''' The tree is filled only after the mode is fixed, because LoadStatusList reads arrUsedCode
    ''' and ChkRecord, which are set here.
    ''' </summary>
    Private Sub FrmCFGStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iLoop, jLoop As Integer             '循环变量
        Dim objCaseSetting1 As New ConfigurationUserCode
        Dim objCaseSetting As New ConfigurationUserCode
        Dim CfgStatus As ArrayList

        ' InitText runs first so that the mode-specific titles set below replace its default
        ' caption.
        InitText()

        Try
            If m_isView = False Then '没有查看的情况
                Me.TxtStatusID.Enabled = True

                If Not m_IsNew Then              ' 更改 
                    Me.Text = ResourceComm.GetResourceInfo("M_ChangeConfigurationState")

                    ' The first row of CfgStatus gives item 1 as ID, item 2 as name and item 4 as
                    ' remark; a Nothing remark becomes an empty box.
                    objCaseSetting.GetCFGStatus(m_InnerCode, m_StatusID, CfgStatus)
                    If CfgStatus Is Nothing Then
                        MsgBox(ResourceComm.GetResourceInfo("M_ErrorCannotGetTheConfigurationState") & "!", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    Me.TxtStatusID.Text = (CType(CfgStatus.Item(0), ArrayList)).Item(1).ToString
                    Me.TxtStatusName.Text = (CType(CfgStatus.Item(0), ArrayList)).Item(2).ToString
                    Me.TxtRemark.Text = If((CType(CfgStatus.Item(0), ArrayList)).Item(4) Is Nothing, "", (CType(CfgStatus.Item(0), ArrayList)).Item(4).ToString).ToString
                    Me.TxtStatusID.Enabled = False
                Else
                    If m_isCopy Then                         '复制
                        Me.Text = ResourceComm.GetResourceInfo("M_CopyConfigurationState")
                        ' The copy reads the source status from m_copyInnerCode under the same
                        ' m_StatusID.
                        objCaseSetting.GetCFGStatus(m_copyInnerCode, m_StatusID, CfgStatus)

                        If CfgStatus Is Nothing Then
                            MsgBox(ResourceComm.GetResourceInfo("M_ErrorCannotGetTheConfigurationState") & "!", MsgBoxStyle.Information)
                            Exit Sub
                        End If

                        Me.TxtStatusID.Text = (CType(CfgStatus.Item(0), ArrayList)).Item(1).ToString
                        Me.TxtStatusName.Text = (CType(CfgStatus.Item(0), ArrayList)).Item(2).ToString
                        Me.TxtRemark.Text = If((CType(CfgStatus.Item(0), ArrayList)).Item(4) Is Nothing, "", (CType(CfgStatus.Item(0), ArrayList)).Item(4).ToString).ToString
                        Me.TxtStatusID.Enabled = False

                    Else                                                '新建
                        ' A new status starts with empty boxes, and the used-code lookup below is
                        ' then made with an empty ID.
                        Me.Text = ResourceComm.GetResourceInfo("M_FoundConfigurationState")
                        Me.TxtStatusID.Text = ""
                        Me.TxtStatusName.Text = ""
                        Me.TxtRemark.Text = ""
                    End If
                End If
            Else
                ' View mode collapses the upper panel and gives the tree the lower panel, with the
                ' buttons and ChkRecord placed just under it.
                Me.SplitContainer1.SplitterDistance = 0
                Me.GroupBox1.Visible = False
                Me.Label4.Visible = True
                Me.Label4.Top = 5
                Me.Label4.Left = 2
                Me.TlCfgStatus.Height = Me.SplitContainer1.Panel2.Height - Me.CmdCancel.Height - 10
                Me.TlCfgStatus.Top = 1
                Me.CmdCancel.Top = Me.TlCfgStatus.Top + Me.TlCfgStatus.Height + 5
                Me.CmdOK.Top = Me.CmdCancel.Top
                Me.ChkRecord.Top = Me.CmdCancel.Top - 2
                Me.ChkRecord.Visible = True

                If m_isCompare Then
                    m_StatusID = Me.m_compareID
                Else
                    m_StatusID = Define.g_PdmSystem.CurUser
                End If

                ' View mode always works under inner code "00", which CmdOK then attaches to each
                ' ticked row.
                m_InnerCode = "00"
                Dim strSelectedValue As String

                ' A missing registry value reads as "false"; only the exact text "True", which is
                ' what Boolean.ToString writes at save, ticks ChkRecord.
                strSelectedValue = If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "SelectedCfgValue", "false"), "false").ToString

                If strSelectedValue = "True" Then
                    Me.ChkRecord.Checked = True
                Else
                    Me.ChkRecord.Checked = False
                End If
            End If

            '使用的文件代码值
            If Not m_isView Then
                ' Copy mode takes the used codes from the source inner code, so the copy starts
                ' with the source's ticks.
                If (m_isCopy) Then
                    objCaseSetting1.GetStatusCode(Me.TxtStatusID.Text, m_copyInnerCode, arrUsedCode)
                Else
                    objCaseSetting1.GetStatusCode(Me.TxtStatusID.Text, m_InnerCode, arrUsedCode)
                End If
            Else
                objCaseSetting1.GetUsedCode(m_StatusID, arrUsedCode)
            End If

            ' Columns must exist before any row is appended with its four values.
            InitTreelist()
            LoadStatusList(Nothing)

            If TlCfgStatus.Nodes.Count > 0 Then
                For iLoop = 0 To TlCfgStatus.Nodes.Count - 1
                     ' Load itself builds only groups and their items; value rows come when an
                     ' item is loaded through AfterExpand or a click.
                     LoadStatusList(TlCfgStatus.Nodes(iLoop))
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub InitText()
        ' Captions come from the resource table, each label with a trailing full-width colon.
        Me.Label4.Text = ResourceComm.GetResourceInfo("M_SelectConfigurationVarValueFromTheList") & "："
        Me.Label3.Text = ResourceComm.GetResourceInfo("C_note") & "："
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_ConfigurationStateName") & "："
        Me.Label1.Text = ResourceComm.GetResourceInfo("C_ConfigurationStateId") & "："

        Me.ChkRecord.Text = ResourceComm.GetResourceInfo("M_KeepTheSelectConfigurationVarValue")

        Me.CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        Me.CmdOK.Text = ResourceComm.GetResourceInfo("C_Fix") & "(&O)"
        Me.Text = ResourceComm.GetResourceInfo("M_SetConfigurationParameter")
    End Sub

    ''' <summary>
    ''' Both modes collect rows the same way. Ticked values become (status ID, item code, value
    ''' code, inner code), and unticked values become (item code, value code); only the save calls
    ''' differ.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim arrUserCode, arrID As ArrayList
        Dim fatherNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim strPrd() As String
        Dim strConfigCode, strUserCode As String
        Dim aryUserCode, aryConfigValue As ArrayList
        Dim objConfigurationUserCode As New ConfigurationUserCode

        Try
            aryUserCode = New ArrayList
            aryConfigValue = New ArrayList

            If Not m_isView Then
                '判断状态Id和状态名称是否为空
                If (Trim(Me.TxtStatusID.Text).Length = 0) Then
                    ' The ID is trimmed before its check, as the name is.
                    MsgBox(ResourceComm.GetResourceInfo("M_NoticeConfigurationStateIdCannotNull"), MsgBoxStyle.Information)
                    ' Focus returns to the empty field so it can be filled without another click.
                    Me.TxtStatusID.Focus()
                    Exit Sub
                End If

                If (Trim(Me.TxtStatusName.Text).Length = 0) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_NoticeConfigurationStateNameCannotNull"), MsgBoxStyle.Information)
                    Me.TxtStatusName.Focus()
                    Exit Sub
                End If

                ' The trimmed ID is used for the product check, the ticked rows and the log entry.
                m_StatusID = Trim(Me.TxtStatusID.Text)

                ' Copy mode also passes here, because copy implies IsNew.
                If m_IsNew Then
                    '检查状态Id 是否在产品中存在
                    objConfigurationUserCode.GetCFGPrd(m_StatusID, strPrd)
                    ' A Nothing result means no product uses the ID. One product is named in the
                    ' message, and several give a general message; either way saving stops.
                    If Not strPrd Is Nothing Then
                        If strPrd.Length = 1 Then
                            MsgBox(ResourceComm.GetResourceInfo("C_configstatus") & " [ " & m_StatusID & " ] " & ResourceComm.GetResourceInfo("M_InProduct") & " [ " & strPrd(0).Trim & " ] " & ResourceComm.GetResourceInfo("M_HadExistPReinter"), MsgBoxStyle.Information)
                        Else
                            MsgBox(ResourceComm.GetResourceInfo("C_configstatus") & " [ " & m_StatusID & " ] " & ResourceComm.GetResourceInfo("M_HadExistAndUsedByManyProductPReinter"), MsgBoxStyle.Information)
                        End If
                        Me.TxtStatusID.Focus()
                        Exit Sub
                    End If
                End If

                ' Walks visible nodes by moving the focus. The tree is expanded first, so values
                ' under a collapsed item are visited too. The loop stops when no
                ' visible node follows.
                TlCfgStatus.ExpandAll()
                fatherNode = TlCfgStatus.MoveFirst
                Do
                    ' Only value rows with a non-empty label are collected; group and item rows,
                    ' and value rows with an empty label, go into neither list.
                    If fatherNode.Level = 2 And ((fatherNode.GetValue(2)).ToString = "") = False Then
                        ' Both Boolean True and CheckState.Checked convert to True here, so
                        ' pre-ticked and clicked rows are treated alike.
                        If CType(fatherNode.GetValue(3), Boolean) Then
                            arrID = New ArrayList
                            arrID.Add(m_StatusID)

                            ' The item code comes from the parent label: "Color(Colour):" loses
                            ' its colon, then splits at "(" to give "Color".
                            strConfigCode = (fatherNode.ParentNode.GetValue(1)).ToString
                            If strConfigCode.EndsWith(":") Then
                                strConfigCode = strConfigCode.Remove(strConfigCode.Length - 1)
                            End If

                            If strConfigCode.Contains("(") Then
                                strConfigCode = Split(strConfigCode, "(")(0).ToString.Trim
                            End If
                            arrID.Add(strConfigCode)
                            ' Recovers the value code from a "name(code)" label: "Red(R)" splits
                            ' to "R)", and GetLabelCode drops the last character, leaving "R".
                            ' A bare name label, built for an empty code, gives an empty code.
                            strUserCode = GetLabelCode((fatherNode(2)).ToString)
                            arrID.Add(strUserCode)
                            ' The fourth element ties each ticked row to the inner code the status
                            ' is saved under.
                            arrID.Add(m_InnerCode)
                            '追加状态Id，配置项，配置值，内码数组
                            aryConfigValue.Add(arrID)
                        Else
                            ' Unticked rows carry no status ID or inner code, only the item and
                            ' value codes.
                            arrUserCode = New ArrayList
                            strConfigCode = (fatherNode.ParentNode.GetValue(1)).ToString
                            If strConfigCode.EndsWith(":") Then
                                strConfigCode = strConfigCode.Remove(strConfigCode.Length - 1)
                            End If

                            If strConfigCode.Contains("(") Then
                                strConfigCode = Split(strConfigCode, "(")(0).ToString.Trim
                            End If

                            arrUserCode.Add(strConfigCode)

                            strUserCode = GetLabelCode((fatherNode(2)).ToString)
                            arrUserCode.Add(strUserCode)
                            '追加配置项名，配置值数组
                            aryUserCode.Add(arrUserCode)
                        End If
                    End If

                    '取下一结点
                    If fatherNode.NextVisibleNode Is Nothing Then
                        Exit Do
                    Else
                        fatherNode = TlCfgStatus.MoveNext
                    End If
                Loop

                '保存字段信息
                If Not (objConfigurationUserCode.SaveCFGStatus(m_InnerCode, Me.TxtStatusID.Text.Trim, Me.TxtStatusName.Text.Trim, Me.TxtRemark.Text, m_IsNew, aryConfigValue, aryUserCode)) Then
                    ' On a failed save the form closes without DialogResult.OK, so the caller sees
                    ' it as cancelled.
                    MsgBox(ResourceComm.GetResourceInfo("M_ErrorCannotSaveResult"), MsgBoxStyle.Information)
                    Me.Close()
                    Exit Sub
                End If

                '日志记录
                BrlCommFunc.SaveToLog(m_StatusID, "", ResourceComm.GetResourceInfo("C_configstatus"), Define.g_PdmSystem.CurUser, IIf(m_IsNew, ResourceComm.GetResourceInfo("C_add"), ResourceComm.GetResourceInfo("C_update")).ToString, True, "")
                ' Kept for StatusRemark; StatusName reads the text box instead.
                m_StatusName = Me.TxtStatusName.Text.ToString.Trim()
                m_Remark = Me.TxtRemark.Text.ToString.Trim()
            Else
                '查看配置，保存配置出代码值
                TlCfgStatus.ExpandAll()
                ' In view mode m_StatusID and m_InnerCode are the values Load set, the compare ID
                ' or current user and "00", not text typed into the form.
                fatherNode = TlCfgStatus.MoveFirst

                Do
                    '配置规范分组和配置规范组结点
                    If fatherNode.Level = 2 And ((fatherNode.GetValue(2)).ToString = "") = False Then
                        If CType(fatherNode.GetValue(3), Boolean) Then
                            arrID = New ArrayList
                            arrID.Add(m_StatusID)
                            strConfigCode = (fatherNode.ParentNode.GetValue(1)).ToString

                            If strConfigCode.EndsWith(":") Then
                                strConfigCode = strConfigCode.Remove(strConfigCode.Length - 1)
                            End If

                            If strConfigCode.Contains("(") Then
                                strConfigCode = Split(strConfigCode, "(")(0).ToString.Trim
                            End If
                            arrID.Add(strConfigCode)
                            strUserCode = GetLabelCode((fatherNode(2)).ToString)
                            arrID.Add(strUserCode)
                            arrID.Add(m_InnerCode)

                            '追加状态Id，配置项名，配置值数组
                            aryConfigValue.Add(arrID)
                        Else
                            arrUserCode = New ArrayList
                            strConfigCode = (fatherNode.ParentNode.GetValue(1)).ToString

                            If strConfigCode.EndsWith(":") Then
                                strConfigCode = strConfigCode.Remove(strConfigCode.Length - 1)
                            End If

                            If strConfigCode.Contains("(") Then
                                strConfigCode = Split(strConfigCode, "(")(0).ToString.Trim
                            End If
                            arrUserCode.Add(strConfigCode)
                            strUserCode = GetLabelCode((fatherNode(2)).ToString)
                            arrUserCode.Add(strUserCode)

                            '追加配置项名，配置值数组
                            aryUserCode.Add(arrUserCode)
                        End If
                    End If

                    '取下一结点
                    If fatherNode.NextVisibleNode Is Nothing Then
                        Exit Do
                    Else
                        fatherNode = TlCfgStatus.MoveNext
                    End If
                Loop

                '首先保存用户代码值，以产生秘钥字 
                objConfigurationUserCode.DelCFGUserCode(m_StatusID, "", aryConfigValue, aryUserCode)
                ' Deletion runs before the save. Unlike the other branch, a failed save here shows
                ' its message and leaves the form open.
                If Not (objConfigurationUserCode.SaveUsercode(aryConfigValue)) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_ErrorCannotSaveResult"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                '日志记录
                BrlCommFunc.SaveToLog(m_StatusID, "", ResourceComm.GetResourceInfo("C_configstatus"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_add"), True, "")

                ' ChkRecord is stored only after a successful save; Load reads it back on the next
                ' view.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "SelectedCfgValue", Me.ChkRecord.Checked.ToString)

            End If

            MsgBox(ResourceComm.GetResourceInfo("M_ConfigurationSuccess"), MsgBoxStyle.Information)

            ' Only this path sets DialogResult.OK; failures and Cancel close without it.
            Me.DialogResult = DialogResult.OK  '返回ok标记
            Me.Close()

        Catch ex As Exception
            ' Any exception in collecting or saving closes the form without DialogResult.OK.
            MsgBox(ex.Message & ResourceComm.GetResourceInfo("M_ErrorCannotSaveResult"), MsgBoxStyle.Information)
            Me.Close()
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Clearing the used codes stops later loads on this instance from pre-ticking anything.
        arrUsedCode = Nothing

        Me.Close()
    End Sub

    Private Sub FrmCFGStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' The tree fills the lower panel, leaving 2 pixels on each side and room for the buttons
        ' beneath it.
        Me.TlCfgStatus.Width = Me.SplitContainer1.Panel2.Width - 4
        Me.TlCfgStatus.Left = 2

        Me.TlCfgStatus.Height = Me.SplitContainer1.Panel2.Height - Me.CmdCancel.Height - 16
        Me.TlCfgStatus.Top = 1
        Me.CmdCancel.Top = Me.TlCfgStatus.Height + Me.TlCfgStatus.Top + 8

        Me.CmdOK.Top = Me.CmdCancel.Top
        ' The buttons are right-aligned with a 3-pixel gap. With a 400-pixel panel and two
        ' 75-pixel buttons, OK sits at 242 and Cancel at 320, so Cancel ends 5 pixels from the
        ' edge.
        Me.CmdOK.Left = Me.SplitContainer1.Panel2.Width - Me.CmdOK.Width - Me.CmdCancel.Width - 8

        Me.CmdCancel.Left = Me.CmdOK.Left + Me.CmdOK.Width + 3
        Me.ChkRecord.Left = 5
    End Sub

    Private Sub CmdCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCode.Click

    End Sub

    ''' <summary>
    ''' Returns the code from a "name(code)" value label, or "" for a bare name label.
    ''' </summary>
    Private Function GetLabelCode(ByVal strLabel As String) As String
        ' A label with no bracket, built from a value with an empty code, has no code to recover.
        If Not strLabel.Contains("(") Then
            Return ""
        End If
        ' Only the text between the first "(" and the next "(" is taken, less its last character:
        ' "A(b)(c)" gives "b".
        Dim strCode As String = strLabel.Split("("c)(1)
        Return strCode.Remove(strCode.Length - 1)
    End Function

    ''' <summary>
    ''' Expanding a node loads each child that has no rows yet, so ticks made under loaded
    ''' children stay. Only children at level 0 or 1 get rows, because LoadStatusList builds
    ''' nothing under level 2 nodes.
    ''' </summary>
    Private Sub TlCfgStatus_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles TlCfgStatus.AfterExpand
        Dim iLoop As Integer

        Try
            For iLoop = 0 To e.Node.Nodes.Count - 1
                If Not e.Node.Nodes(iLoop).HasChildren Then
                    LoadStatusList(e.Node.Nodes(iLoop))
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TlCfgStatus_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TlCfgStatus.MouseClick

        ' Level is never negative, so the only filter is HasChildren. A group or item with no rows
        ' gets loaded, while a value row only re-expands the tree and refits the columns.
        If Not Me.TlCfgStatus.FocusedNode Is Nothing Then
            If Me.TlCfgStatus.FocusedNode.Level >= 0 And Me.TlCfgStatus.FocusedNode.HasChildren = False Then
                  LoadStatusList(Me.TlCfgStatus.FocusedNode)
            End If
        End If
    End Sub

    Private Sub TlCfgStatus_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TlCfgStatus.MouseDown
        Dim objNodeInfo As DevExpress.XtraTreeList.TreeListHitInfo
        Dim objNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim objNodeParent As DevExpress.XtraTreeList.Nodes.TreeListNode

        Try
            ' A click on empty space gives a hit with no node; the next line then throws, and the
            ' empty Catch ends the handler.
            objNodeInfo = Me.TlCfgStatus.CalcHitInfo(New Point(e.X, e.Y))

            ' Group rows, item rows and value rows with an empty label cannot hold a tick; any
            ' checked or grayed state is cleared and the tick column is locked.
            If (objNodeInfo.Node.Level <> 2 Or (objNodeInfo.Node.GetValue(2)).ToString = "") Then
                ' As integers, CheckState.Checked is 1 and Indeterminate is 2; Boolean True
                ' converts to -1, so a True cell is not cleared here.
                If CType(objNodeInfo.Node.GetValue(3), Integer) = 2 Or CType(objNodeInfo.Node.GetValue(3), Integer) = 1 Then
                    objNodeInfo.Node.SetValue(3, False)
                    ' The cell ends holding CheckState.Unchecked, the same value new rows start
                    ' with.
                    objNodeInfo.Node.SetValue(3, CheckState.Unchecked)
                End If

                objNodeInfo.Column.OptionsColumn.AllowEdit = False
                Exit Sub
            End If

            If objNodeInfo.Column Is Me.TlCfgStatus.Columns(Me.TlCfgStatus.Columns.Count - 1) And objNodeInfo.HitInfoType = DevExpress.XtraTreeList.HitInfoType.CheckBox Then
                ' The tick column is unlocked again only when a value row's checkbox is hit, since
                ' the branch above may have locked it.
                objNodeInfo.Column.OptionsColumn.AllowEdit = True
            End If

            ' Runs only when an unticked or grayed value is clicked. A cell holding True converts
            ' to -1, not 2, so clicking a ticked value leaves its siblings alone.
            If objNodeInfo.HitInfoType = DevExpress.XtraTreeList.HitInfoType.CheckBox AndAlso objNodeInfo.Column Is Me.TlCfgStatus.Columns(Me.TlCfgStatus.Columns.Count - 1) AndAlso (Not CType(objNodeInfo.Node.GetValue(3), Boolean) Or CType(objNodeInfo.Node.GetValue(3), Integer) = 2) Then
                objNodeParent = objNodeInfo.Node.ParentNode
                For Each objNode In objNodeParent.Nodes
                    ' Siblings under the same item are cleared, so a click leaves at most one
                    ' ticked value under that item.
                    If CType(objNode.GetValue(3), Boolean) And objNode IsNot objNodeInfo.Node Then
                        objNode.SetValue(3, False)
                        objNode.SetValue(3, CheckState.Unchecked)
                    End If
                Next
                ' Unchecked (0) or grayed (2) becomes Checked; a cell holding False converts to 0
                ' and is ticked as well.
                If CType(objNodeInfo.Node.GetValue(3), Integer) = 2 Or CType(objNodeInfo.Node.GetValue(3), Integer) = 0 Then
                    objNodeInfo.Node.SetValue(3, CheckState.Checked)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class

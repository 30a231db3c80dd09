' Lets a user view and edit the ordered configuration conditions between a parent part and a
' sub-part, keeping a ConfigurationCondition object and the list box LboxCondition in step row for
' row. The caller sets the write-only properties and then shows the form; Load copies them into
' clsCondition, loads its conditions and lists each one as an "if ... then ..." line. The add,
' modify, move and delete handlers each change clsCondition and the list box at the same index, so
' row i of the list always describes condition i. OK saves through clsCondition and, when views
' are enabled, passes each changed configuration to ViewtypeCommFunc to refill the view.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Viewtype

Public Class FrmCfgCondition
    '配置条件界面，创建简单条件和复杂条件,添加，删除
    '修改配置条件，如果选择对同一步骤的配置规格改为不可选
    '或存在选择参考，则自动选择为启用
    '界面仅用来与使用者进行交互，与数据库的交互交给业务类来完成。
    Private m_IsCan As Boolean
    ''' <summary>
    ''' Types 0 and 1 are treated alike everywhere in this form: both let the edit dialogs take
    ''' values and both pass "prt" to the view refill. Type 2 turns value taking off, and type 3 is
    ''' only distinguished when the view is refilled.
    ''' </summary>
    Private m_intType As Integer    '0,1PRT,2GRP,3PRD
    Private m_SuperPartID As String
    Private m_superVer As Integer
    Private m_Group As String
    Private m_subPartID As String
    ''' <summary>
    ''' Condition count read once in Load; later adds and deletes change the list box, not this
    ''' field.
    ''' </summary>
    Private iMaxNumber As Integer

    Dim m_Viewtype As Integer '存储从哪种视图加载的配置 0：常规视图
    ''' <summary>
    ''' Passed unchanged to every view refill call. It is also read in CmdOk whenever views are on,
    ''' so the caller sets it before OK can be pressed.
    ''' </summary>
    Dim m_ViewtypeAutoCol As Collection
    ''' <summary>
    ''' Filled in CmdOk just before Save. Each element is a String array of condition, configuration
    ''' name, configuration version and specification, in that order.
    ''' </summary>
    Dim CfgChange As Collection

    ''' <summary>
    ''' IsInitializing is true only while the designer controls are being built.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    ''' <summary>
    ''' The setters only store values. Type, part, version, group, sub-part and view type reach
    ''' clsCondition only in Load, so they must be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property IsCan() As Boolean
        Set(ByVal Value As Boolean)
            m_IsCan = Value
        End Set
    End Property

    Public WriteOnly Property IntType() As Integer
        Set(ByVal Value As Integer)
            m_intType = Value
        End Set
    End Property
    Public WriteOnly Property SuperPartID() As String
        Set(ByVal Value As String)
            m_SuperPartID = Value
        End Set
    End Property
    Public WriteOnly Property SubPartID() As String
        Set(ByVal Value As String)
            m_subPartID = Value
        End Set
    End Property
    Public WriteOnly Property SuperVer() As Integer
        Set(ByVal Value As Integer)
            m_superVer = Value
        End Set
    End Property
    Public WriteOnly Property GroupId() As String
        Set(ByVal Value As String)
            m_Group = Value
        End Set
    End Property
    Public WriteOnly Property ViewType() As Integer
        Set(ByVal Value As Integer)
            m_Viewtype = Value
        End Set
    End Property
    Public WriteOnly Property ViewTypeAutoCol() As Collection
        Set(ByVal Value As Collection)
            m_ViewtypeAutoCol = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the working set of conditions. Its index order is the list box order, which is why
    ''' every handler below passes the list box's SelectedIndex straight to it.
    ''' </summary>
    Dim clsCondition As New ConfigurationCondition
    ''' <summary>
    ''' Copies the caller's context into clsCondition, loads its conditions and configuration
    ''' specifications, and writes one display line per condition. It then enables or disables every
    ''' editing button and OK from m_IsCan; Cancel is never touched.
    ''' </summary>
    Private Sub FrmCfgCondition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strCondition As String = String.Empty
        Dim strSelect As String
        Dim i As Integer
        Dim strCurCfgName As String = String.Empty '条件对应的配置的配置规格名
        Dim strCFGSpecification As String = String.Empty '条件对应的配置的配置规格,
        strSelect = String.Empty

        InitText()

        Try
            clsCondition.iType = m_intType
            clsCondition.PartID = m_SuperPartID
            clsCondition.SuperVer = m_superVer
            clsCondition.GroupName = m_Group
            clsCondition.SubPartId = m_subPartID
            clsCondition.Viewtype = m_Viewtype
            ' InitConditions comes first so that MaxNumber and GetCondition below see the loaded
            ' conditions.
            clsCondition.InitConditions()
            clsCondition.InitCfgSpecification("", "") '读取全部,其中包含用户不可见部分。
            GroupBox1.Text = ResourceComm.GetResourceInfo("M_FJ") & "：[" & m_SuperPartID & "] " & ResourceComm.GetResourceInfo("M_AndSJ") & "：[" & m_subPartID & "] " & ResourceComm.GetResourceInfo("M_AmongConfigurationRelation")
            iMaxNumber = clsCondition.MaxNumber
            For i = 0 To iMaxNumber - 1
                ' The second and third values filled here hold the operation and value that Add
                ' stores, as CmdModify shows. An empty operation is how a "select use" condition
                ' is kept, and the disable text is kept with an empty value.
                clsCondition.GetCondition(i, strCondition, strCurCfgName, strCFGSpecification) '取第i个条件
                ' GetConditionShow supplies the readable form of condition i in strSelect, and the
                ' values left in the other two variables decide how the line ends.
                clsCondition.GetConditionShow(i, strSelect, strCurCfgName, strCFGSpecification) '使用条件转化为一个程序可接受的条件表达式；
                '清除掉显示的不可用的配置条件
                If Trim(strCurCfgName) = ResourceComm.GetResourceInfo("C_Disable") Then
                    strCFGSpecification = ""
                End If
                ' An empty operation means the condition only selects the configuration for use,
                ' so the line ends with the select-use text instead of an operation and value.
                If strCurCfgName = "" Then
                    LboxCondition.Items.Add(ResourceComm.GetResourceInfo("M_If") & " " & Trim(strSelect) & " " & ResourceComm.GetResourceInfo("M_Then") & " " & ResourceComm.GetResourceInfo("C_SelectUse"))
                Else
                    LboxCondition.Items.Add(ResourceComm.GetResourceInfo("M_If") & " " & Trim(strSelect) & " " & ResourceComm.GetResourceInfo("M_Then") & " " & Trim(strCurCfgName) & " " & Trim(strCFGSpecification))
                End If
            Next

            ' m_IsCan decides whether the form is editable or read-only. If an exception is thrown
            ' before this point, the buttons keep their designer state.
            If m_IsCan Then
                CmdAddComplex.Enabled = True
                CmdAddsimple.Enabled = True
                CmdDel.Enabled = True
                CmdModify.Enabled = True
                CmdUP.Enabled = True
                CmdDown.Enabled = True

                CmdOk.Enabled = True
            Else
                CmdAddComplex.Enabled = False
                CmdAddsimple.Enabled = False
                CmdDel.Enabled = False
                CmdModify.Enabled = False
                CmdUP.Enabled = False
                CmdDown.Enabled = False
                CmdOk.Enabled = False
            End If
        Catch ex As Exception
            ' A load error is only reported; the form still opens with whatever lines were added
            ' before the failure.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Sets every caption from the resource table. The "(&amp;O)" and "(&amp;C)" suffixes give OK
    ''' and Cancel Alt+O and Alt+C access keys.
    ''' </summary>
    Private Sub InitText()
        CmdDel.Text = ResourceComm.GetResourceInfo("M_DelConfigurationCondition")
        CmdModify.Text = ResourceComm.GetResourceInfo("M_ModifyConfigurationCondition")
        CmdAddComplex.Text = ResourceComm.GetResourceInfo("M_AddComplexCondition")
        CmdAddsimple.Text = ResourceComm.GetResourceInfo("M_AddSimpleCondition")
        Label1.Text = ResourceComm.GetResourceInfo("M_SimpleConditionNeedOneConfigurationVar")
        Label2.Text = ResourceComm.GetResourceInfo("M_ComplexConditionNeedManyConfigurationVarCombinOrNested")
        CmdOk.Text = ResourceComm.GetResourceInfo("C_Fix") + "(&O)"
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"

        Me.Text = ResourceComm.GetResourceInfo("M_InputConfigurationCondition")
    End Sub

    ''' <summary>
    ''' Opens the simple-condition dialog and turns each grid row with a filled fourth column into
    ''' one condition. Each row is added to clsCondition and to the list box in the same step, so
    ''' grid order becomes list order.
    ''' </summary>
    Private Sub CmdAddsimple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddsimple.Click
        Dim frmSimpleAdd As New FrmEidtSimpleCondition

        Dim strCondition, strConditionForCls As String
        Dim GridSource As DataGridView

        Dim m As Integer, n As Integer, k As Integer
        Dim strOperation As String
        Dim strPropName, value2 As String
        Dim strValue As String
        Try
            frmSimpleAdd.Condition = ""
            frmSimpleAdd.Operation = ""
            frmSimpleAdd.Value = ""
            ' Only types 0 and 1 let the dialog take a numeric value; for other types only the
            ' select-use result is handled below.
            If m_intType = 0 Or m_intType = 1 Then '如果是零件则可以取值
                frmSimpleAdd.IsGetValue = True '可取值
            Else
                frmSimpleAdd.IsGetValue = False
            End If
            Me.Cursor = Cursors.WaitCursor
            frmSimpleAdd.ShowDialog()
            If frmSimpleAdd.DialogResult = Windows.Forms.DialogResult.OK Then

                GridSource = frmSimpleAdd.GridCFG
                ' The grid columns are read as property label, operator, value label and result.
                ' The first and third columns carry a "(...)" suffix that is stripped before the
                ' condition is stored.
                For m = 0 To GridSource.RowCount - 1
                    If GridSource.Item(3, m).Value IsNot Nothing Then
                        If GridSource.Item(3, m).Value.ToString() <> "" Then

                            If frmSimpleAdd.IsGetValue Then '如果是零件则可以取值
                                ' A disabled result stores the disable text as the operation with
                                ' an empty value, the same shape Load tests for.
                                If GridSource.Item(3, m).Value.ToString().Trim = ResourceComm.GetResourceInfo("C_Disable") Then
                                    strCondition = ResourceComm.GetResourceInfo("M_If") & " " & GridSource.Item(0, m).Value.ToString().Trim & " " & GridSource.Item(1, m).Value.ToString().Trim & " " & GridSource.Item(2, m).Value.ToString().Trim & " " & ResourceComm.GetResourceInfo("M_Then") & " " & ResourceComm.GetResourceInfo("C_Disable")
                                    strOperation = ResourceComm.GetResourceInfo("C_Disable")
                                    strValue = ""
                                Else
                                    ' Any other result is taken as a number: the operation is the
                                    ' "number is" text and the value is the result text.
                                    strCondition = ResourceComm.GetResourceInfo("M_If") & " " & GridSource.Item(0, m).Value.ToString().Trim & " " & GridSource.Item(1, m).Value.ToString().Trim & " " & GridSource.Item(2, m).Value.ToString().Trim & " " & ResourceComm.GetResourceInfo("M_Then") & " " & ResourceComm.GetResourceInfo("M_NumberIs") & " " & GridSource.Item(3, m).Value.ToString().Trim
                                    strOperation = ResourceComm.GetResourceInfo("M_NumberIs")
                                    strValue = GridSource.Item(3, m).Value.ToString().Trim
                                End If

                                ' n is the 1-based position of "(" and Left(s, n - 2) also drops
                                ' the character before it. For example, "Color (1,1)" gives n = 7
                                ' and keeps "Color". If there is no "(", n is 0, Left gets -2 and
                                ' throws, and the outer Catch ends the loop and shows the message.
                                n = InStr(1, GridSource.Item(0, m).Value.ToString().Trim, "(") '求出"(1,1)"的位置
                                strPropName = Strings.Left(Trim(GridSource.Item(0, m).Value.ToString().Trim), n - 2)
                                k = InStr(1, GridSource.Item(2, m).Value.ToString().Trim, "(")
                                ' k works as n does for the value label: "Red (2,3)" gives k = 5
                                ' and keeps "Red". With "Color (1,1)" and "=", strConditionForCls
                                ' becomes "Color = Red".
                                value2 = Strings.Left(GridSource.Item(2, m).Value.ToString().Trim, k - 2)
                                strConditionForCls = strPropName & " " & GridSource.Item(1, m).Value.ToString().Trim & " " & value2
                                clsCondition.Add(strConditionForCls, strOperation, strValue)
                                LboxCondition.Items.Add(strCondition)
                            Else
                                ' Without value taking, only the select-use result is recognised.
                                ' It is stored with an empty operation and value, which Load later
                                ' shows as "then select use".
                                If GridSource.Item(3, m).Value.ToString().Trim = ResourceComm.GetResourceInfo("C_SelectUse") Then
                                    strCondition = ResourceComm.GetResourceInfo("M_If") & " " & GridSource.Item(0, m).Value.ToString().Trim & " " & GridSource.Item(1, m).Value.ToString().Trim & " " & GridSource.Item(2, m).Value.ToString().Trim & " " & ResourceComm.GetResourceInfo("M_Then") & " " & ResourceComm.GetResourceInfo("C_SelectUse")
                                    strOperation = ""
                                    strValue = ""
                                End If
                                n = InStr(1, GridSource.Item(0, m).Value.ToString().Trim, "(") '求出"(1,1)"的位置
                                strPropName = Strings.Left(GridSource.Item(0, m).Value.ToString().Trim, n - 2)
                                k = InStr(1, GridSource.Item(2, m).Value.ToString().Trim, "(")
                                value2 = Strings.Left(GridSource.Item(2, m).Value.ToString().Trim, k - 2)
                                strConditionForCls = strPropName & " " & GridSource.Item(1, m).Value.ToString().Trim & " " & value2
                                clsCondition.Add(strConditionForCls, strOperation, strValue)
                                LboxCondition.Items.Add(strCondition)
                            End If
                        End If
                    End If
                Next
            End If

            ' The dialog is disposed only on this normal path.
            GridSource = Nothing
            frmSimpleAdd.Dispose()
            frmSimpleAdd = Nothing
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            ' The cursor is restored and the error is shown.
            Me.Cursor = Cursors.Arrow
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one complex condition from FrmEditCFGCondition and selects the new last line. For type
    ''' 3, IsGetValue is left at the dialog's own default.
    ''' </summary>
    Private Sub CmdAddComplex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddComplex.Click
        Dim FrmEditCondition As New FrmEditCFGCondition
        Try
            Me.Cursor = Cursors.WaitCursor
            FrmEditCondition.Condition = ""
            FrmEditCondition.operation = ""
            FrmEditCondition.Value = ""
            If m_intType = 0 Or m_intType = 1 Then
                FrmEditCondition.IsGetValue = True
            ElseIf m_intType = 2 Then
                FrmEditCondition.IsGetValue = False
            End If

            FrmEditCondition.ShowDialog()

            ' clsCondition.Add and LboxCondition.Items.Add both append, so the new condition and
            ' its line share the last index.
            If FrmEditCondition.DialogResult = Windows.Forms.DialogResult.OK Then '如果选择正常则在列表中加入一行
                clsCondition.Add(FrmEditCondition.Condition, FrmEditCondition.operation, FrmEditCondition.Value)
                If FrmEditCondition.operation = "" Then
                    LboxCondition.Items.Add(ResourceComm.GetResourceInfo("M_If") & " " & FrmEditCondition.ConditionName & " " & ResourceComm.GetResourceInfo("M_Then") & " " & ResourceComm.GetResourceInfo("C_SelectUse"))
                Else
                    ' Operation and value are joined with no space between them here, unlike the
                    ' lines Load builds.
                    LboxCondition.Items.Add(ResourceComm.GetResourceInfo("M_If") & " " & FrmEditCondition.ConditionName & " " & ResourceComm.GetResourceInfo("M_Then") & " " & FrmEditCondition.operation & FrmEditCondition.Value)
                End If
                LboxCondition.SelectedIndex = LboxCondition.Items.Count - 1
            End If
            FrmEditCondition.Dispose()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Collects view changes, saves, refills views, then closes with DialogResult OK. Any exception
    ''' shows a message and leaves the form open without setting the result.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim aCondition As String
        Dim i As Integer
        Dim strCfgName As String
        Dim strCfgVer As String
        Dim strSpecification As String
        Try
            ' The change list is taken before Save is called. With an empty auto collection, an
            ' empty list is used and no view is refilled.
            If Define.g_FunctionConfig.HasView Then

                If m_ViewtypeAutoCol.Count <> 0 Then
                    CfgChange = clsCondition.GetCFGChange() '获取类中行列配置改变的集合
                Else
                    CfgChange = New Collection
                End If
            End If
            clsCondition.Save() '保存数据到GIP数据库中
            If Define.g_FunctionConfig.HasView Then


                ' The Collection is 1-based, hence the loop from 1 to Count.
                For i = 1 To CfgChange.Count '自动填充视图
                    aCondition = CType(CfgChange(i), String())(0).ToString
                    strCfgName = CType(CfgChange(i), String())(1).ToString
                    strCfgVer = CType(CfgChange(i), String())(2).ToString
                    strSpecification = CType(CfgChange(i), String())(3).ToString
                    ' The branches differ only in the last argument: types 0 and 1 give "prt", 2
                    ' gives "grp" and 3 gives "prd"; any other type refills nothing.
                    If m_intType = 0 Then
                        ViewtypeCommFunc.AutoChangeViewtypePrtCFG(m_SuperPartID, m_superVer, m_Group, m_subPartID, aCondition, strCfgName, strCfgVer, m_Viewtype, m_ViewtypeAutoCol, strSpecification, "prt")
                    ElseIf m_intType = 1 Then
                        ViewtypeCommFunc.AutoChangeViewtypePrtCFG(m_SuperPartID, m_superVer, m_Group, m_subPartID, aCondition, strCfgName, strCfgVer, m_Viewtype, m_ViewtypeAutoCol, strSpecification, "prt")
                    ElseIf m_intType = 2 Then
                        ViewtypeCommFunc.AutoChangeViewtypePrtCFG(m_SuperPartID, m_superVer, m_Group, m_subPartID, aCondition, strCfgName, strCfgVer, m_Viewtype, m_ViewtypeAutoCol, strSpecification, "grp")
                    ElseIf m_intType = 3 Then '采购件配置
                        ViewtypeCommFunc.AutoChangeViewtypePrtCFG(m_SuperPartID, m_superVer, m_Group, m_subPartID, aCondition, strCfgName, strCfgVer, m_Viewtype, m_ViewtypeAutoCol, strSpecification, "prd")
                    End If
                Next
                CfgChange = Nothing

            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    Private Sub CmdUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUP.Click
        Dim iSelectedIndex As Integer = -1
        Dim aItemStr As String
        Try

            If LboxCondition.SelectedItem Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_FirstPSelectOneLine") + "。", MsgBoxStyle.Information)
                Exit Sub

            End If
            iSelectedIndex = LboxCondition.SelectedIndex
            If iSelectedIndex = 0 Then
                Exit Sub
            End If
            ' The stored order changes first; if MoveUp throws, the list is left as it was.
            clsCondition.MoveUp(iSelectedIndex)

            aItemStr = LboxCondition.Items.Item(iSelectedIndex - 1).ToString()
            LboxCondition.Items.Item(iSelectedIndex - 1) = LboxCondition.Items.Item(iSelectedIndex).ToString()
            LboxCondition.Items.Item(iSelectedIndex) = aItemStr
            LboxCondition.SelectedIndex = iSelectedIndex - 1

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of CmdUP: the last line cannot move, and for any other line both lists swap it
    ''' with the next one before the selection follows it down.
    ''' </summary>
    Private Sub CmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDown.Click
        Try
            Dim iSelectedIndex As Integer = -1
            Dim aItemStr As String
            If LboxCondition.SelectedItem Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_FirstPSelectOneLine") + "!", MsgBoxStyle.Information)
                Exit Sub

            End If
            iSelectedIndex = LboxCondition.SelectedIndex
            If iSelectedIndex >= LboxCondition.Items.Count - 1 Then
                Exit Sub
            End If
            clsCondition.MoveDown(iSelectedIndex)

            aItemStr = LboxCondition.Items.Item(iSelectedIndex + 1).ToString()
            LboxCondition.Items.Item(iSelectedIndex + 1) = LboxCondition.Items.Item(iSelectedIndex).ToString()

            LboxCondition.Items.Item(iSelectedIndex) = aItemStr

            LboxCondition.SelectedIndex = iSelectedIndex + 1

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    '编辑条件
    Private Sub CmdModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdModify.Click
        Dim frmEditConditionForModify As New FrmEditCFGCondition
        Dim iselectedIndex As Integer
        Dim strCondition, strOperation, strValue As String
        Try
            Me.Cursor = Cursors.WaitCursor
            iselectedIndex = -1 '经过排序，列表中的条目与条件集合中的条目一一对应，可通过索引确定
            If LboxCondition.SelectedItem Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_FirstPSelectOneLine") & "!", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            iselectedIndex = LboxCondition.SelectedIndex

            ' The three values filled here are the condition, operation and value stored for this
            ' index, the same triple that Add and ReplaceCondition take.
            clsCondition.GetCondition(iselectedIndex, strCondition, strOperation, strValue)
            frmEditConditionForModify.Condition = strCondition
            frmEditConditionForModify.operation = strOperation
            frmEditConditionForModify.Value = strValue

            ' Same value-taking rule as CmdAddComplex; type 3 keeps the dialog's default.
            If m_intType = 0 Or m_intType = 1 Then '如果是零件则可以取值
                frmEditConditionForModify.IsGetValue = True '可取值
            ElseIf m_intType = 2 Then
                frmEditConditionForModify.IsGetValue = False
            End If

            frmEditConditionForModify.ShowDialog()

            If frmEditConditionForModify.DialogResult = Windows.Forms.DialogResult.OK Then
                If frmEditConditionForModify.ConditionName <> "" Then
                    clsCondition.ReplaceCondition(iselectedIndex, frmEditConditionForModify.Condition, frmEditConditionForModify.operation, frmEditConditionForModify.Value)
                    If frmEditConditionForModify.operation = "" Then
                        LboxCondition.Items.Item(iselectedIndex) = ResourceComm.GetResourceInfo("M_If") & " " & frmEditConditionForModify.ConditionName & " " & ResourceComm.GetResourceInfo("M_Then") & " " & ResourceComm.GetResourceInfo("C_SelectUse")
                    Else
                        LboxCondition.Items.Item(iselectedIndex) = ResourceComm.GetResourceInfo("M_If") & " " & frmEditConditionForModify.ConditionName & " " & ResourceComm.GetResourceInfo("M_Then") & " " & frmEditConditionForModify.operation & frmEditConditionForModify.Value
                    End If
                Else
                    ' The list row and the stored condition are removed at the same index, so the
                    ' rows after it stay aligned.
                    LboxCondition.Items.RemoveAt(iselectedIndex)
                    clsCondition.Remove(iselectedIndex)

                End If
            End If
            frmEditConditionForModify.Dispose()
            frmEditConditionForModify = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected condition from both lists, then selects the line that moved into its
    ''' place, or the previous one if the last line was deleted. For example, deleting index 2 of 3
    ''' lines leaves 2 lines, 2 &gt;= 2, so index 1 is selected.
    ''' </summary>
    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        Dim iselectedIndex As Integer

        If LboxCondition.SelectedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_FirstPSelectOneLine") & "!", MsgBoxStyle.Information)
            Exit Sub
        End If
        iselectedIndex = LboxCondition.SelectedIndex
        clsCondition.Remove(iselectedIndex)
        LboxCondition.Items.RemoveAt(iselectedIndex)
        ' With no lines left there is nothing to select, and SelectedIndex stays -1.
        If LboxCondition.Items.Count = 0 Then Exit Sub


        If iselectedIndex >= LboxCondition.Items.Count Then
            LboxCondition.SelectedIndex = iselectedIndex - 1
        Else
            LboxCondition.SelectedIndex = iselectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Shows the selected line's full text both as the list box's hover tooltip and at once on the
    ''' form.
    ''' </summary>
    Private Sub LboxCondition_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LboxCondition.MouseDown
        Try
            ' With no selection, SelectedIndex is -1 and no tip is shown.
            If Me.LboxCondition.SelectedIndex >= 0 Then
                Tip.SetToolTip(Me.LboxCondition, Me.LboxCondition.Items.Item(Me.LboxCondition.SelectedIndex).ToString)
                Tip.Show(Me.LboxCondition.Items.Item(Me.LboxCondition.SelectedIndex).ToString, Me)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class

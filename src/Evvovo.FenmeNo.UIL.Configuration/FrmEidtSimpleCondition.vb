' Dialog for building a simple configuration condition: the user picks a configuration group, then
' a configuration item, and the grid fills with one row per value of that item. Load fills the
' group list, the group list fills the item list, and the item choice fills the grid and the
' relation choices. A hidden ComboBox1 is laid over the fourth grid column to edit a cell, and its
' text is written back when it loses focus. IsGetValue must be set before the form loads, because
' Load and the key handlers read it. OK closes the form with DialogResult.OK so the caller can
' tell it apart from Cancel.
Imports System.Data.SqlClient
Imports System.Collections
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Friend Class FrmEidtSimpleCondition
#Region "变量定义"
    '是否选择取值
    Dim m_IsGetValue As Boolean
    ''' <summary>
    ''' 是否选择取值
    ''' </summary>
    ''' <remarks></remarks>
    Friend Property IsGetValue() As Boolean
        Get
            ' Read during Load to choose the ComboBox1 option, and by GridCfg_KeyPress to allow or
            ' block typing.
            Return m_IsGetValue
        End Get
        Set(ByVal Value As Boolean)
            m_IsGetValue = Value
        End Set
    End Property
    ''' <summary>
    ''' 条件
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_Condition As String
    Friend WriteOnly Property Condition() As String
        Set(ByVal Value As String)
            m_Condition = Value
        End Set
    End Property
    ''' <summary>
    ''' 操作
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_Operation As String
    Friend WriteOnly Property Operation() As String
        Set(ByVal Value As String)
            m_Operation = Value
        End Set
    End Property

    Dim m_Value As String
    Friend Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal Value As String)
            m_Value = Value
        End Set
    End Property

    Dim astrStatus() As String
    Dim iStatusNumber As Integer

    Dim intSpecNumber As Integer

    '获取配置项
    Dim saSpec() As String

    '取值对应的数值
    Dim saUserCode() As String
    ''' <summary>
    ''' Row index last reached with Enter in the grid; Load resets it to -1 so the first Enter acts
    ''' on row 0.
    ''' </summary>
    Dim intSelectItem As Integer
    Dim strSelectItem As String
    Dim IsClear As Boolean


    Dim itmX As ListViewItem
    Dim bflag As Boolean
    ''' <summary>
    ''' Type text from the selected item's group record; it decides which relations the relation
    ''' column offers.
    ''' </summary>
    Dim cfgType As String

    ''' <summary>
    ''' Cell that ComboBox1 is currently editing, recorded on click so LostFocus writes back to the
    ''' same cell.
    ''' </summary>
    Dim rowIndex As Integer
    Dim colIndex As Integer
#End Region

    Private Sub FrmEidtSimpleCondition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oCfg As New PDMConfiguration
        Dim arrayListGrp As ArrayList
        Dim strGrp As String
        Try
            '初始化文本
            InitText()
            intSelectItem = -1
            ' GetConfigGroup is expected to fill the list; if it is still Nothing, a message is
            ' shown and the form stays empty.
            oCfg.GetConfigGroup(arrayListGrp, "")
            If arrayListGrp Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_CannotGetConfigurationParameter") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If
            For Each strGrp In arrayListGrp
                Me.CmbGrp.Items.Add(strGrp.ToString().Trim)
            Next


            ComboBox1.Items.Clear()
            ' The blank first entry lets the user clear a cell; the second entry depends on
            ' IsGetValue, so the property has to be set before Show.
            ComboBox1.Items.Add("")
            If m_IsGetValue Then
                ComboBox1.Items.Add(ResourceComm.GetResourceInfo("C_Disable"))
            Else
                ComboBox1.Items.Add(ResourceComm.GetResourceInfo("C_SelectUse"))
            End If
            IsClear = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 初始化文本
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitText()
        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("M_PSelectConfigurationVar") & " "
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_confidim") & "："
        Me.Label1.Text = ResourceComm.GetResourceInfo("C_confdimgrou") & "："

        Me.CmdOK.Text = ResourceComm.GetResourceInfo("C_Fix") & "(&O)"
        Me.CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        Me.CmdReset.Text = ResourceComm.GetResourceInfo("M_Reconfiguration")

        ColSpec.HeaderText = ResourceComm.GetResourceInfo("C_confidim")
        ColRelation.HeaderText = ResourceComm.GetResourceInfo("C_relation")
        ColCode.HeaderText = ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue")
        ColNum.HeaderText = ResourceComm.GetResourceInfo("M_ConfigurationVarGetNumber")
        Me.Text = ResourceComm.GetResourceInfo("M_EditSimpleConfigurationCondition")
    End Sub

    Private Sub CmbSpec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSpec.SelectedIndexChanged
        Dim arrayListValue As ArrayList
        Dim strSpecNO As String
        Dim arrayListGroupCfg As ArrayList
        Dim oCfg As New PDMConfiguration
        Dim oCfgUserDefine As New ConfigurationUserCode
        Dim cblCfg As DataGridViewComboBoxColumn

        Dim intRowNum As Integer
        Dim i As Integer
        Dim j As Integer
        Dim strSpec(3) As String
        Dim intCurIndex As Integer
        Try
            'if speccode is same
            For i = 0 To Me.GridCFG.RowCount - 1
                If GridCFG.Rows.Count > 0 AndAlso Not GridCFG.Rows(i).IsNewRow Then
                    ' A row with an empty first cell ends the handler with no message and adds
                    ' nothing.
                    If GridCFG(0, i).Value Is Nothing Then
                        Exit Sub
                    End If
                    If GridCFG(0, i).Value.ToString().Trim().ToLower() = Me.CmbSpec.Text.ToString().Trim().ToLower() Then
                        MsgBox(ResourceComm.GetResourceInfo("C_confidim") & " [" & Me.CmbSpec.Text & "] " & ResourceComm.GetResourceInfo("M_HadConfigurationPCheck") & "!", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If

            Next

            If Me.CmbSpec.Text.ToString().Trim() = "" Then
                Exit Sub
            End If
            ' Entries are built as "code (name)", so the item number is the text before the first
            ' "(": for "A01 (Color)" InStr gives 5 and Mid keeps the first 4 characters. With no
            ' "(" the length is -1, Mid throws, and the Catch shows the message.
            intCurIndex = InStr(1, Trim(Me.CmbSpec.Text), "(")
            strSpecNO = Mid(Trim(Me.CmbSpec.Text), 1, intCurIndex - 1)

            oCfg.GetGroupConfig(arrayListGroupCfg, "", " CfgSpecificationsID='" & strSpecNO & "'")
            ' Column 3 of the first record for this item holds its type; an empty result throws
            ' here and is caught below.
            cfgType = CType(arrayListGroupCfg.Item(0), ArrayList).Item(3).ToString().Trim()

            oCfgUserDefine.GetConfigValue(arrayListValue, strSpecNO, "")
            If arrayListValue Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_CannotGetConfigurationParameter") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If

            cblCfg = Me.ColRelation
            cblCfg.Items.Clear()
            ' Character items get two relations (equal, not equal) and numeric items get six; any
            ' other type leaves the list empty.
            If cfgType = ResourceComm.GetResourceInfo("M_Character") Then
                cblCfg.Items.Clear()

                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_equal"))

                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_notequal"))
            ElseIf cfgType = ResourceComm.GetResourceInfo("M_NumberValue") Then
                cblCfg.Items.Clear()
                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_equal"))
                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_notequal"))
                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_greaterthan"))
                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_lessthan"))
                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_greathanorequal"))
                cblCfg.Items.Add(ResourceComm.GetResourceInfo("C_lessthanequalto"))
            End If


            ' Adding rows is allowed only while the values are loaded, so the user cannot append
            ' rows by hand.
            Me.GridCFG.AllowUserToAddRows = True
            '获取配置属性对应的取值
            For i = 0 To arrayListValue.Count - 1


                strSpec(0) = Me.CmbSpec.Text.Trim()

                strSpec(1) = ResourceComm.GetResourceInfo("C_equal")
                ' Each value row shows "code (name)" from columns 0 and 1 of the value record,
                ' starts with the equal relation and has a blank fourth column for the user to
                ' fill.
                strSpec(2) = CType(arrayListValue.Item(i), ArrayList).Item(0).ToString().Trim() + " (" + CType(arrayListValue.Item(i), ArrayList).Item(1).ToString().Trim + ")"
                strSpec(3) = ""
                Me.GridCFG.Rows.Add(strSpec)
                ReDim strSpec(3)
            Next
            Me.GridCFG.AllowUserToAddRows = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub CmbGrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGrp.SelectedIndexChanged
        Dim arrayListCfg As ArrayList
        Dim oCfg As New PDMConfiguration
        Dim arrayListCFGItem As ArrayList

        Dim strSpec As String
        Try
            oCfg.GetGroupConfig(arrayListCfg, Me.CmbGrp.Text.Trim.ToString(), "")
            If arrayListCfg Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_CannotGetConfigurationParameter") & "!", MsgBoxStyle.Information)
                Exit Sub
            End If

            Me.CmbSpec.Items.Clear()
            For Each arrayListCFGItem In arrayListCfg
                ' Items are listed as "code (name)"; CmbSpec_SelectedIndexChanged later splits at
                ' "(" to get the code back. The trailing blank entry lets the user choose no item.
                strSpec = arrayListCFGItem.Item(0).ToString().Trim & " (" & arrayListCFGItem(1).ToString().Trim & ")"
                Me.CmbSpec.Items.Add(strSpec)
            Next
            Me.CmbSpec.Items.Add("")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub CmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReset.Click
        ' IsClear is set only while the item text and rows are cleared.
        Me.IsClear = True
        Me.CmbSpec.Text = ""
        Me.GridCFG.Rows.Clear()
        Me.IsClear = False
    End Sub
    Private Sub CmbNum_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click

        ' Setting DialogResult lets a caller using ShowDialog tell OK apart from Cancel, which
        ' only closes the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub GridCFG_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridCFG.CellClick
        ' Only the fourth column (index 3, left blank when rows are added) is edited through
        ' ComboBox1; header clicks have RowIndex -1 and are ignored.
        If e.ColumnIndex = 3 And e.RowIndex <> -1 Then
            Dim p As Point
            p = GridCFG.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Location

            ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
            ' Value.ToString assumes the cell is not Nothing, which holds for rows added with ""
            ' in CmbSpec_SelectedIndexChanged.
            ComboBox1.Text = GridCFG(e.ColumnIndex, e.RowIndex).Value.ToString
            rowIndex = e.RowIndex
            colIndex = e.ColumnIndex
            ' The cell rectangle is in grid coordinates, so fixed offsets of 8 and 68 place
            ' ComboBox1 in its parent's coordinates; they have to change if the grid moves.
            ComboBox1.Left = p.X + 8
            ComboBox1.Top = p.Y + 68
            ComboBox1.Size = GridCFG.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False).Size
            ComboBox1.Visible = True
        End If
    End Sub

    Private Sub GridCfg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridCFG.KeyPress
        ' Without IsGetValue every key is swallowed, so grid cells cannot be typed into; with it
        ' only digits and Backspace get through.
        If Not m_IsGetValue Then
            e.Handled = True
            Return
        End If

        If Char.IsDigit(e.KeyChar) Or (e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub GridCFG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridCFG.KeyDown
        ' Enter moves to the row after intSelectItem: with intSelectItem = -1 and 3 rows, 0 < 3,
        ' so row 0 gets the equal relation and its fourth cell is cleared. On the last row nothing
        ' happens.
        If e.KeyCode = Keys.Enter AndAlso intSelectItem + 1 < GridCFG.RowCount Then
            Me.GridCFG(3, intSelectItem + 1).Selected = True
            Me.GridCFG(1, intSelectItem + 1).Value = ResourceComm.GetResourceInfo("C_equal")
            Me.GridCFG(3, intSelectItem + 1).Value = ""
            ' The new position is read back from the selected cells instead of simply adding 1, so
            ' later Enters follow the selection.
            intSelectItem = Me.GridCFG.SelectedCells.Item(3).RowIndex
        End If
    End Sub

    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus
        ' The trimmed text goes to the cell recorded at click time; the combo is then hidden until
        ' the next click in column 3.
        GridCFG(colIndex, rowIndex).Value = ComboBox1.Text.ToString.Trim
        ComboBox1.Visible = False
    End Sub


End Class

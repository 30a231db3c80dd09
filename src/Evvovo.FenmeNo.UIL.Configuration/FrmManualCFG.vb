' Shows a part's optional part groups in a checkable list so the user can pick sub-parts, then
' rebuilds the part's structure from those picks. The caller sets ObjPart and ViewType before the
' form is shown. Load builds the columns from the global part property list, adds a blue header
' row per optional group and a row per sub-part, and stores the group count in the list's Tag.
' Checking rows keeps intCount and the status bar current. Creating the structure removes the
' optional groups from the part, then adds each checked row as a sub-part with consecutive serial
' numbers.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports System.Windows.Forms
Imports System

''' <summary> 
''' 功能描述:BOM选择  
''' 创建日期: 2008-10-27
''' </summary>
Public Class FrmManualCFG

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing is True only while the designer-built controls are created.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    ''' <summary>
    ''' Must be set before the form loads, because Load reads its SubGroup collection directly.
    ''' </summary>
    Private m_objPart As PDMPart
    ''' <summary>部件对象</summary>
    Public WriteOnly Property ObjPart() As PDMPart
        Set(ByVal Value As PDMPart)
            m_objPart = Value
        End Set
    End Property

    ''' <summary>
    ''' View type that is stamped on each optional group and passed to every sub-part add and view
    ''' update.
    ''' </summary>
    Dim m_Viewtype As Integer
    ''' <summary>视图对象</summary>
    Public WriteOnly Property ViewType() As Integer
        Set(ByVal Value As Integer)
            m_Viewtype = Value
        End Set
    End Property

    ''' <summary>
    ''' 功能描述:初始化listView
    ''' 创建时间:2006-09-20
    ''' </summary>
    Private Sub InitPartLv()
        Try
            Dim Proper As ClassProperty
            '初始化设置listView
            LvPart.Items.Clear()
            ' Columns are rebuilt from scratch, so each column key afterwards is a property name
            ' from g_GetPartProp. The create step looks up "id", "version", "number" and "remark"
            ' by these keys, so those properties must be in the list.
            LvPart.Columns.Clear()
            LvPart.Columns.Add(ResourceComm.GetResourceInfo("M_OptionalPartName"), ResourceComm.GetResourceInfo("M_OptionalPartName"), 150)
            '创建类型选择时已经设置的全局内存close增加要选择的列-库 版本 创建人等信息
            For Each Proper In g_GetPartProp
                Select Case Proper.DataType
                    Case "varchar"
                        ' This changes the shared property object itself, not just this list; the
                        ' column width stays 150 either way.
                        If Proper.Length < 25 Then
                            Proper.Length = 25
                        End If
                        LvPart.Columns.Add(Proper.Name, Proper.PdmAlias, 150)
                    Case "int"
                        LvPart.Columns.Add(Proper.Name, Proper.PdmAlias, 150)
                    Case "float"
                        LvPart.Columns.Add(Proper.Name, Proper.PdmAlias, 150)
                    Case "datetime"
                        LvPart.Columns.Add(Proper.Name, Proper.PdmAlias, 150)
                    Case Else
                        ' Types not listed above get the default column width.
                        LvPart.Columns.Add(Proper.Name, Proper.PdmAlias)
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' intCount is the number of checked sub-part rows, and intGroup is the number of optional
    ''' groups shown; both appear in the status bar.
    ''' </summary>
    Dim intCount As Integer
    Dim intGroup As Integer

    ''' <summary>
    ''' 功能描述: FrmManualCFGdownLoad
    ''' 创建时间: 2006-09-20
    ''' </summary>
    Private Sub FrmManualCFG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        InitPartLv()
        ' Counters are reset on each load so the status text starts from the current part only.
        intCount = 0
        intGroup = 0
        Dim items As ListViewItem
        Dim optpartGrp As PDMPartGroup
        Dim objsubpart As Collection
        Dim subPart As PDMPart
        Dim lvtemp As ColumnHeader

        Dim intStatus As Integer
        '遍历可选部件组
        For Each optpartGrp In m_objPart.SubGroup
            ' Only groups of type 0 are treated as optional and listed; other groups are ignored
            ' here and in the create step.
            If optpartGrp.GroupType = 0 Then
                ' A group header row has no sub-items, which is how the check handler recognises
                ' it and refuses a check.
                items = LvPart.Items.Add(optpartGrp.Name)
                items.ForeColor = Color.Blue
                intGroup = intGroup + 1
                optpartGrp.ViewType = m_Viewtype
                '该可选部件组所包含的子部件
                objsubpart = optpartGrp.SubPart
                For Each subPart In objsubpart
                    items = LvPart.Items.Add(optpartGrp.Name)
                    For Each lvtemp In LvPart.Columns
                        ' Column 0 is the row text itself, so sub-items start from column 1.
                        If lvtemp.Index <> 0 Then
                            If lvtemp.Name = "status" Then
                                intStatus = CType(subPart.GetValue("status"), Integer)
                                ' Status 0 and 1 both show as effective, 2 as checked out and 16
                                ' as disused.
                                If intStatus = 1 Or intStatus = 0 Then
                                    items.SubItems.Add(ResourceComm.GetResourceInfo("M_effect"))
                                ElseIf intStatus = 2 Then
                                    items.SubItems.Add(ResourceComm.GetResourceInfo("C_checkout"))
                                ElseIf intStatus = 16 Then
                                    items.SubItems.Add(ResourceComm.GetResourceInfo("C_disuse"))
                                End If
                            Else
                                If subPart.GetValue(lvtemp.Name) Is Nothing Then
                                    items.SubItems.Add(" ")
                                Else
                                    items.SubItems.Add(subPart.GetValue(lvtemp.Name.ToString.Trim))
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        Next
        ' Setting Tag last turns on the check handler, which ignores events while Tag is still
        ' Nothing.
        LvPart.Tag = intGroup
        Me.ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_AllHave") & " [" & intGroup & "] " & ResourceComm.GetResourceInfo("M_OptionalPartGroupAllNSubPart")
    End Sub

    ''' <summary>
    ''' 功能描述: 初始化窗体中标签文字提示信息
    ''' 创建时间: 2006-09-20
    ''' </summary>
    Private Sub InitText()
        Me.TsbCreateBom.Text = ResourceComm.GetResourceInfoReplace("M_PartStructureGenerated")
        Me.TsbCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfo("C_HandConfig")
    End Sub

    Private Sub TsbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbCancel.Click
        Me.Close()
    End Sub

    Private Sub TsbCreateBom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbCreateBom.Click
        '重新组合可选部件组信息
        Dim i As Integer
        Dim lvItem As ListViewItem
        Dim SubID As String
        Dim SubVer As Integer
        Dim SubNum As Double
        Dim SubRemark As String
        ' Nothing is removed or added unless at least one sub-part is checked and the user
        ' confirms.
        If intCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_NotSelectAnySunbPartPReselect") & "。", MsgBoxStyle.Information)
            Exit Sub
        End If

        If MsgBox(ResourceComm.GetResourceInfo("M_AllSelect") & " [" & intCount & "] " & ResourceComm.GetResourceInfo("M_SubPartIfGenerateStructureTree"), MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' From here on, any runtime error (for example, a version cell that is not numeric) jumps
        ' to ErrHandle, which restores the cursor and shows the error text.
        On Error GoTo ErrHandle
        '自动修改升级视图
        Dim objAutoViewTypeCol As Collection
        If g_FunctionConfig.HasView Then
            ' The auto-upgrade view collection is fetched once and shared by every delete and add
            ' below.
            objAutoViewTypeCol = g_View.GetAutoViewtypeCol1(m_Viewtype)
        End If
        For Each optpartGrp As PDMPartGroup In m_objPart.SubGroup
            If optpartGrp.GroupType = 0 Then
                optpartGrp.ViewType = m_Viewtype
                '删除可选部件组的所有部件
                m_objPart.RemoveSubGroup(optpartGrp)
                '自动修改升级视图
                If g_FunctionConfig.HasView Then
                    Dim ID As String = optpartGrp.SuperId
                    Dim Ver As Integer = optpartGrp.SuperVer
                    Dim OptPartID As String = optpartGrp.Name
                    Dim Num As Double = optpartGrp.Number
                    Dim Remark As String = optpartGrp.Remark
                    Dim intSerial As Integer = 0 '初始化变量，键值不用
                    ' The group's parent ID, version, name, number and remark describe the link
                    ' being deleted. The serial passed is 0 because this call does not use a key.
                    Call ViewtypeCommFunc.AutoChangeViewtype(ID, Ver, OptPartID, Num, Remark, intSerial, m_Viewtype, objAutoViewTypeCol, "del", 1, Nothing)
                End If
            End If
        Next

        '加入可选部并与父件建立联系.
        Dim NextSerialNo As Integer = m_objPart.GetSerialNo
        For i = 0 To LvPart.Items.Count - 1
            lvItem = LvPart.Items(i)
            If lvItem.Checked Then
                SubID = lvItem.SubItems(LvPart.Columns("id").Index).Text '部件ID
                SubVer = CType(lvItem.SubItems(LvPart.Columns("version").Index).Text, Integer) '部件版本
                SubNum = CType(lvItem.SubItems(LvPart.Columns("number").Index).Text, Double) '部件数量
                SubRemark = lvItem.SubItems(LvPart.Columns("remark").Index).Text '部件备注
                ' If an add fails, the remaining checked rows are skipped, but the groups removed
                ' above stay removed.
                If m_objPart.AddSub(0, SubID, SubVer, SubNum, SubRemark, NextSerialNo, m_Viewtype) = False Then '用新的加默认参数
                    Exit For
                End If

                '自动修改升级视图
                If g_FunctionConfig.HasView Then
                    Call ViewtypeCommFunc.AutoChangeViewtype(m_objPart.PartID, m_objPart.Ver, SubID, SubNum, SubRemark, NextSerialNo, m_Viewtype, objAutoViewTypeCol, "add", 0, Nothing)
                End If

                ' The serial advances only after a successful add, so the numbers stay
                ' consecutive.
                NextSerialNo = NextSerialNo + 1
            End If
        Next

        Me.Cursor = Cursors.Default
        MsgBox(ResourceComm.GetResourceInfo("M_GenerateStructureTreeSuccess") & "。", MsgBoxStyle.Information)
        Me.Close()
        Exit Sub
ErrHandle:
        Me.Cursor = Cursors.Default
        MsgBox(ResourceComm.GetResourceInfo("M_GenerateStructureTreeErrorReason") & "：" & Err.Description, MsgBoxStyle.Information)
    End Sub

    Private Sub LvPart_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvPart.DoubleClick
        Try
            If Me.LvPart.FocusedItem IsNot Nothing Then
                ' Only rows with empty text are toggled; any row that has text returns before
                ' anything changes.
                If Me.LvPart.FocusedItem.Text <> "" Then
                    Return
                End If
                If Me.LvPart.FocusedItem.Checked Then
                    Me.LvPart.FocusedItem.Checked = False
                Else
                    Me.LvPart.FocusedItem.Checked = True
                End If
                If Me.LvPart.FocusedItem.Checked Then
                    intCount = intCount + 1
                Else
                    intCount = intCount - 1
                End If
            End If
            Me.ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_AllHave") & " [" & intGroup & "] " & ResourceComm.GetResourceInfo("M_OptionalPartGroupSelect") & " [" & intCount & "] " & ResourceComm.GetResourceInfo("M_OfSubPart")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub LvPart_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LvPart.ItemChecked
        Try
            ' Tag is Nothing until Load has finished, so check events raised while the list is
            ' being filled are ignored.
            If Me.LvPart.Tag Is Nothing Then
                Return
            End If
            ' A header row holds only its own text, so checking it is undone at once and the count
            ' is left unchanged.
            If e.Item.SubItems.Count = 1 Then
                e.Item.Checked = False
                Exit Sub
            End If
            If e.Item.Checked Then
                intCount = intCount + 1
            Else
                intCount = intCount - 1
            End If
            Me.ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_AllHave") & " [" & intGroup & "] " & ResourceComm.GetResourceInfo("M_OptionalPartGroupSelect") & " [" & intCount & "] " & ResourceComm.GetResourceInfo("M_OfSubPart")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

End Class

' Shows where a part is used in parent assemblies and lists the results in the list view `lv`. The
' user types a child id, a parent id, or both, and picks one of four query modes. `cmdOkClick`
' resolves the typed object ids to internal ids and calls `FormLoad`. `FormLoad` lists the part's
' versions through `FindAllVer` and `InsertItem`, then calls `GetMultiHigh`. `GetMultiHigh` fills
' the usage rows from a temporary table built by `PartCommFunc.GenerateTempTable`. After a search
' that returned rows, the OK button's caption switches to a cycle-finding label, and from then on
' the button steps through rows marked as cycles via `LocateLoopPart`.
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel.Design
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Public Class FrmPartmasterUsed
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    'Private variables
    Public UsedType As String
    ''' <summary>
    ''' `superId` and `subId` hold internal ids resolved from the typed object ids. `superObjectId`
    ''' and `subObjectId` keep the text exactly as typed, and the object id is what the header rows
    ''' and labels display.
    ''' </summary>
    Private superId As String
    Private superObjectId As String
    Private subId As String
    Private subObjectId As String
    ''' <summary>
    ''' Doubles as the loop counter of `GetMultiHigh`, so once the loop ends it equals the number of
    ''' temp-table rows. `FormLoad` reads it to decide whether to switch the OK button into
    ''' cycle-finding mode.
    ''' </summary>
    Public IntLoop As Integer
    ''' <summary>
    ''' View value passed to `GenerateTempTable`. It is set on load from the current view and
    ''' changed by the view combo box.
    ''' </summary>
    Public viewType As Integer
    Private intCount As Integer
    Private intTotal As Integer
    ''' <summary>
    ''' Only index 0 is read or written in this class. `FindAllVer` stores the first returned
    ''' version of the displayed part there, and `GetMultiHigh` passes that version (converted by
    ''' `CInt`) to the query.
    ''' </summary>
    Private arrPrtID(20) As String
    Private arrPrtVer(20) As String
    Private arrPrtNum(20) As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' Raised while the designer builds the controls so that `frmPartmasterUsed_Resize` skips
        ' its layout arithmetic until every control exists.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    '*********************************************************
    '功能：查找指定零件的所有版本，并入库

    '入参： partId--零件ID
    '      isDisplay--是否显示在窗口 默认为显示
    '出参：True成功，False失败
    '
    '日期：2002-5-18
    '******************************************************
    Private Function FindAllVer(ByRef partId As String, Optional ByRef isDisplay As Boolean = True) As Boolean
        Dim i As Integer
        Dim dsAllVer As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
        Dim dataRow As DataRow

        ' Assigning to the function name sets the default result, so the function returns True
        ' unless the part has no versions.
        FindAllVer = True

        dsAllVer = PartCommFunc.GetPartAllVer(partId)
        If (dsAllVer.RecordCount = 0) Then '该零件不存在
            ' The message names the child text when a child id was typed and the lookup was for
            ' `subId`; otherwise it names the parent text. This keeps the message pointing at the
            ' box whose id failed.
            MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & IIf(txtSubID.Text <> "" And partId = subId, txtSubID.Text, txtSuperID.Text) & " ] " & ResourceComm.GetResourceInfo("M_NotExistPCheck"), MsgBoxStyle.Information)
            FindAllVer = False
        Else
            '将所用版本的零件信息暂存入一个数组中
            If isDisplay Then
                ' Only the row current at this point is kept, before the loop moves through the
                ' set. When both ids are given, the parent call passes `isDisplay` False, so these
                ' slots keep the child's values.
                arrPrtID(0) = Trim(dsAllVer.CurrentDataRow().Item("id").ToString)
                arrPrtVer(0) = Trim(dsAllVer.CurrentDataRow().Item("version").ToString)
                ' Layer 0 produces a coloured heading row carrying only the description text. Its
                ' label starts with `subObjectId`, which is empty when only a parent id was typed.
                Call InsertItem(0, Nothing, subObjectId & ResourceComm.GetResourceInfoReplace("M_PartHasVersion"))
                ' Adds one layer-1 row per version, stepping the dataset cursor with `MoveNext`
                ' because `CurrentDataRow` always reads the current position.
                For i = 0 To dsAllVer.RecordCount - 1
                    dataRow = dsAllVer.CurrentDataRow()

                    Call InsertItem(1, dataRow, "")

                    dsAllVer.MoveNext()
                Next
            End If
        End If
    End Function

    '*********************************************************
    '功能：插入一个行节点

    '入参：layer--结点所在层次

    '日期：2002-5-16
    '*********************************************************
    Private Sub InsertItem(ByRef layer As Integer, ByVal dataRow As DataRow, Optional ByRef description As String = "")
        Dim Item As ListViewItem
        Dim i As Integer
        ' Every call appends exactly one row, whatever the layer, so callers control the list
        ' order by their call order.
        Item = lv.Items.Add("")
        If layer <> 0 Then
            ' Indentation is layer minus one dots, so layer 1 rows have none and layer 3 rows get
            ' "..". This differs from `GetMultiHigh`, which uses one dot per level.
            If layer - 1 > 0 Then
                Item.Text = New String(".", layer - 1) & IIf(IsDBNull(dataRow.Item("EvvovoObjectId").ToString()), "", Trim(dataRow.Item("EvvovoObjectId").ToString)).ToString
            Else
                Item.Text = IIf(IsDBNull(dataRow.Item("EvvovoObjectId").ToString()), "", Trim(dataRow.Item("EvvovoObjectId").ToString)).ToString
            End If
            ' Here the tag holds the internal `id`. Rows added by `GetMultiHigh` instead tag the
            ' object id.
            Item.Tag = IIf(IsDBNull(dataRow.Item("id").ToString()), "", Trim(dataRow.Item("id").ToString)).ToString
            Item.SubItems.Add(dataRow.Item("version").ToString)
            ' The three blank cells fill the level, quantity and note columns, so the property
            ' cells line up with column index 5 onward created in the load handler.
            Item.SubItems.Add("")
            Item.SubItems.Add("")
            Item.SubItems.Add("")
            ' Columns from index 5 are the property columns. Each column's `Name` is the property
            ' name, so it doubles as the data row field to read.
            For i = 5 To lv.Columns.Count - 1
                If lv.Columns(i).Name = "status" Then
                    ' Status codes map to captions: "0" history, "1" highest, "2" checked out,
                    ' "16" disused. Any other value shows the not-confirmed caption.
                    Select Case dataRow.Item("status").ToString
                        Case "0"
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("C_HistoryVer"))
                        Case "1"
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("C_HighestVer"))
                        Case "2"
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("C_checkout"))
                        Case "16"
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("C_disuse"))
                        Case Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("C_NoConfirm"))
                    End Select
                ElseIf lv.Columns(i).Name = "creater" Then
                    Dim strCreater As String
                    ' The creator cell shows the person name from `g_Person` followed by the raw
                    ' creator value in parentheses, or an empty string when the field is DB null.
                    strCreater = Trim(If(IsDBNull(dataRow.Item(lv.Columns(i).Name)), "", g_Person.GetPsnName(Trim(dataRow.Item(lv.Columns(i).Name))) & "(" & Trim(dataRow.Item(lv.Columns(i).Name)) & ")"))
                    Item.SubItems.Add(strCreater)
                Else
                    ' Any other property column copies the field as is, trimmed, with DB null
                    ' shown as an empty string.
                    Item.SubItems.Add(Trim(IIf(IsDBNull(dataRow.Item(lv.Columns(i).Name)), "", dataRow.Item(lv.Columns(i).Name))))
                End If
            Next i
        Else
            Item.Text = description
            ' Headings whose first four characters equal the bracketed product caption are blue,
            ' and all other layer-0 headings are red. The same blue marks product rows added by
            ' `IsUsedByPrd`.
            If VB.Left(description, 4) = "[" & ResourceComm.GetResourceInfo("M_product") & "]" Then
                Item.ForeColor = System.Drawing.Color.Blue
            Else
                Item.ForeColor = System.Drawing.Color.Red
            End If
        End If
    End Sub

    '*****************************************
    '函数功能:    窗体LOAD时，调用该函数
    '函数参数:
    '    功能    参数名  输入/输出   说明
    '
    '返回值:
    '产生日期：2002-06-12
    '*****************************************
    Public Sub FormLoad()
        Dim tempDataset, tempSetCol As Object
        Dim i As Integer
        Dim bHigh, bSingle As Boolean
        ' The counters are cleared before each search. `IntLoop` must start at 0 so that an early
        ' exit or an unknown `UsedType` leaves the button in search mode.
        intCount = 0
        IntLoop = 0 : intTotal = 0
        ' With a child id, the child's versions are displayed and the parent is only checked for
        ' existence. With only a parent id, the parent's versions are displayed instead. Any
        ' missing part ends the search before `GetMultiHigh` runs.
        If txtSubID.Text <> "" Then
            If Not FindAllVer(subId, True) Then
                Exit Sub
            End If
            If txtSuperID.Text <> "" Then
                If Not FindAllVer(superId, False) Then
                    Exit Sub
                End If
            End If
        Else
            If txtSuperID.Text <> "" Then
                If Not FindAllVer(superId, True) Then
                    Exit Sub
                End If
            End If
        End If
        Me.Cursor = Cursors.AppStarting
        ' The mode string sets two flags. A "new" prefix sets `bHigh` True, and a "more" suffix
        ' sets `bSingle` False. Any other value runs no query.
        Select Case UsedType
            Case "one" '*****单向最高版本********
                bHigh = False : bSingle = True
                GetMultiHigh(bHigh, bSingle)
            Case "more" '*****多向最高版本*******
                bHigh = False : bSingle = False
                GetMultiHigh(bHigh, bSingle)
            Case "newone" '*****单向最新版本******
                bHigh = True : bSingle = True
                GetMultiHigh(bHigh, bSingle)
            Case "newmore" '*****多向最新版本*******
                bHigh = True : bSingle = False
                GetMultiHigh(bHigh, bSingle)
        End Select
        ' Because `IntLoop` ends at the row count, any search that listed at least one usage row
        ' turns the OK button into the cycle-finder. The next click on it then calls
        ' `LocateLoopPart` instead of searching again.
        If IntLoop > 0 Then cmdOK.Text = ResourceComm.GetResourceInfo("C_FindCycle")
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub CmbViewType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbViewtype.SelectedIndexChanged
        If g_FunctionConfig.HasView Then
            viewType = g_View.GetValueFromName(CmbViewtype.Text)
            ' When the user lacks view permission, the combo reverts to the current view name and
            ' the list is not refreshed.
            If Not g_RightClass.IfHasObjRight("view" & CmbViewtype.Text, CmbViewtype.Text, 2, "1") Then '查看权限
                MsgBox(ResourceComm.GetResourceInfo("M_NoPermisToView") & CmbViewtype.Text & ResourceComm.GetResourceInfo("M_permission"))
                CmbViewtype.Text = g_View.CurViewName
                Exit Sub
            End If
        End If
        ' Calls the handler of whichever option is checked so the search reruns with the new
        ' `viewType`.
        If optOne.Checked Then
            optOne_CheckedChanged(optOne, New System.EventArgs())
        ElseIf optNewOne.Checked Then
            optNewOne_CheckedChanged(optNewOne, New System.EventArgs())
        ElseIf optMore.Checked Then
            optMore_CheckedChanged(optMore, New System.EventArgs())
        ElseIf optNewMore.Checked Then
            optNewMore_CheckedChanged(optNewMore, New System.EventArgs())
        End If

    End Sub

    Private Sub CmdExcel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExcel.Click
        'OPEN FILE
        Dim strFilePath As String
        Dim strType As String
        Dim strFileName As String
        Try
            If optNewOne.Checked Then
                strType = ResourceComm.GetResourceInfo("C_SHighVersion")
            ElseIf optNewMore.Checked Then
                strType = ResourceComm.GetResourceInfo("C_MHighVersion")
            ElseIf optOne.Checked Then
                strType = ResourceComm.GetResourceInfo("C_SHistory")
            Else
                strType = ResourceComm.GetResourceInfo("C_MHistory")
            End If
            ' The file name is built from the child id, the chosen mode caption and, when given,
            ' the parent id. The file is always given the .xls extension.
            If Trim(txtSuperID.Text) = "" Then
                strFileName = ResourceComm.GetResourceInfo("l") & "_" & Trim(txtSubID.Text) & "_" & strType & ResourceComm.GetResourceInfo("C_usesitu") & ".xls"
            Else
                strFileName = ResourceComm.GetResourceInfo("l") & "_" & Trim(txtSubID.Text) & "_" & ResourceComm.GetResourceInfo("M_zai") & Trim(txtSuperID.Text) & ResourceComm.GetResourceInfo("M_InPof") & strType & ResourceComm.GetResourceInfo("C_usesitu") & ".xls"
            End If
            strFilePath = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), strFileName, ResourceComm.GetResourceInfo("M_excel"), cdlFindFileSave, True)
            ' An empty path means the save dialog was cancelled, so nothing is exported or logged.
            If strFilePath = "" Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            UilCommFunc.InputToExcel(strFilePath, lv, True)
            ' The export is logged against the child id only after `InputToExcel` returns. A
            ' failure in either step falls through to the catch, which restores the cursor.
            BrlCommFunc.SaveToLog(Trim(txtSubID.Text), PartCommFunc.GetPartName(Trim(txtSubID.Text), 0), ResourceComm.GetResourceInfoReplace("M_PartUseSitu"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_ExportToExcel"), True, "")
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ResourceComm.GetResourceInfo("M_dataexperror") & ex.Message, MsgBoxStyle.Information)

        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        cmdOkClick()
    End Sub
    Private Sub LocateLoopPart()
        Dim i As Integer
        Dim intAvailCount As Integer
        ' Nothing to search in an empty list. With no focused row, the search starts from row 0 by
        ' focusing it first.
        If lv.Items.Count < 1 Then Exit Sub
        If lv.FocusedItem Is Nothing Then
            lv.Items(0).Selected = True
            lv.Items(0).Focused = True
        End If
        If lv.FocusedItem.Index = lv.Items.Count Then
            lv.Items(0).Selected = True
        End If
        ' The scan begins one row past the focus, so repeated clicks move forward to the next row
        ' whose text contains the cycle caption. When no later match exists, the selection does
        ' not change and the scan does not wrap to the top.
        intAvailCount = lv.FocusedItem.Index + 1
        For i = intAvailCount To lv.Items.Count - 1
            If InStr(lv.Items(i).Text, ResourceComm.GetResourceInfo("C_Cycle")) <> 0 Then
                lv.Items(i).Selected = True
                lv.Items(i).Focused = True
                ' Scrolls so up to 20 rows before and after the match are visible. For example, a
                ' match at row 45 of 100 makes rows 25 and 65 visible. Near the top, row 1 is used
                ' instead, and near the bottom the last row.
                If i < 20 Then
                    lv.Items(1).EnsureVisible()
                Else
                    lv.Items(i - 20).EnsureVisible()
                End If
                If lv.Items.Count - i > 20 Then
                    lv.Items(i + 20).EnsureVisible()
                Else
                    lv.Items(lv.Items.Count - 1).EnsureVisible()
                End If
                Exit For
            End If
        Next i
    End Sub

    Private Sub frmPartmasterUsed_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' When `superId` carries the "SuperID:" marker, the first 8 characters (the marker's
        ' length) are dropped and the rest becomes the fixed parent id. The child box is cleared,
        ' all options but `optNewMore` are disabled, and both boxes become read-only.
        If InStr(superId, "SuperID:") <> 0 Then
            superId = Microsoft.VisualBasic.Right(superId, Len(superId) - 8)
            txtSubID.Text = ""
            txtSuperID.Text = superId
            optOne.Enabled = False
            optMore.Enabled = False
            optNewOne.Enabled = False
            txtSubID.ReadOnly = True
            txtSuperID.ReadOnly = True
        Else
            txtSuperID.Text = ""
        End If
        ' The first five columns are fixed: id, version, layer, quantity and note. `InsertItem`
        ' and `GetMultiHigh` rely on this count when they start property columns at index 5.
        lv.Columns.Clear()
        lv.Items.Clear()
        lv.Columns.Add("", ResourceComm.GetResourceInfoReplace("C_partid"), 200)
        lv.Columns.Add("", ResourceComm.GetResourceInfoReplace("C_PartVersion"), 40)
        lv.Columns.Add("", ResourceComm.GetResourceInfo("C_numberoflayer"), 40)
        lv.Columns.Add("", ResourceComm.GetResourceInfo("C_quantity"), 40)
        lv.Columns.Add("", ResourceComm.GetResourceInfo("C_note"), 70)

        ' Get the columns for the lv from the property array
        With g_GetPartProp
            ' Adds part-revision properties that are user-defined or named creater, status, name
            ' or type. The property name becomes the column `Name` used as the data field key.
            For i = 1 To .Count
                If ((.Item(i).IsUserDefine) Or _
                   .Item(i).Name = "creater" Or _
                   .Item(i).Name = "status" Or _
                   .Item(i).Name = "name" Or _
                   .Item(i).Name = "type") And _
                   .Item(i).ClsId = "partrevision" Then
                    lv.Columns.Add(.Item(i).Name, .Item(i).PdmAlias, 60) 'DisplayName
                End If
            Next i
        End With
        UilCommFunc.InitComboBoxView(CmbViewtype)
        CmbViewtype.Text = Trim(g_View.CurViewName)
        viewType = g_View.CurViewValue
        If g_FunctionConfig.HasView Then
            LblViewtype.Visible = True
            CmbViewtype.Visible = True
        Else
            LblViewtype.Visible = False
            CmbViewtype.Visible = False
        End If
        ' Checking an option raises its `CheckedChanged` handler, which runs a search right away
        ' with whatever the id boxes contain.
        Select Case UsedType
            Case "one"
                optOne.Checked = True
            Case "more"
                optMore.Checked = True
            Case "newone"
                optNewOne.Checked = True
            Case "newmore"
                optNewMore.Checked = True
        End Select
        ' `InitText` runs last and resets the OK caption to the select label, so after loading the
        ' button is in search mode even if a search already switched it.
        Call InitText()
    End Sub

    Private Sub InitText()
        CmdExcel.Text = ResourceComm.GetResourceInfo("C_importexcel")   'EXCEL
        ' "&O" makes Alt+O the shortcut.
        CmdExit.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        LblViewtype.Text = ResourceComm.GetResourceInfo("C_viewtype") & "："      '外观
        LblQueryInfo.Text = ResourceComm.GetResourceInfo("C_UseStatic") & "："
        optOne.Text = ResourceComm.GetResourceInfo("C_SHistory")        '显示该零件的往页应用在哪个上层零件上
        optMore.Text = ResourceComm.GetResourceInfo("C_MHistory") '显示该零件的往页应用在哪几个上层零件上
        optNewOne.Text = ResourceComm.GetResourceInfo("C_SHighVersion")   '显示该零件的往页应用在上层零件的最高版本
        optNewMore.Text = ResourceComm.GetResourceInfo("C_MHighVersion") '显示该零件的往页应用在所有上层零件的最高版本
        Label3.Text = ResourceComm.GetResourceInfo("C_QurryMode") & "："      '查询方式
        cmdOK.Text = ResourceComm.GetResourceInfo("C_select")       '选择
        Label1.Text = ResourceComm.GetResourceInfo("C_PPartID")        '顶层零件系列号
        Label2.Text = ResourceComm.GetResourceInfo("C_SPartID")          '子零件系列号
        Me.Text = ResourceComm.GetResourceInfo("T_MateriUseReport")
    End Sub

    Private Sub frmPartmasterUsed_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Exits while the designer is still building controls. `On Error Resume Next` then lets
        ' each layout step run even if an earlier one fails, such as a negative size on a very
        ' small window.
        If IsInitializing Then Exit Sub
        On Error Resume Next
        lv.Width = Me.Width - 17
        lv.Height = Me.Height - lv.Top - 67
        CmdExit.Top = lv.Top + lv.Height + 7
        CmdExit.Left = lv.Left + lv.Width - CmdExit.Width
        CmdExcel.Top = CmdExit.Top
        CmdExcel.Left = CmdExit.Left - 80
    End Sub

    Private Sub optMore_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMore.CheckedChanged
        If optMore.Checked = True Then
            UsedType = "more"
            ' Each option handler stores its mode in `UsedType` and resets the OK caption before
            ' searching. This matters because `cmdOkClick` branches on that caption and would
            ' otherwise only locate cycles.
            lv.Items.Clear()
            cmdOK.Text = ResourceComm.GetResourceInfo("C_select")
            cmdOkClick()
        End If

    End Sub

    Private Sub optNewMore_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optNewMore.CheckedChanged
        If optNewMore.Checked = True Then
            UsedType = "newmore"
            lv.Items.Clear()
            cmdOK.Text = ResourceComm.GetResourceInfo("C_select")
            cmdOkClick()
        End If
    End Sub

    Private Sub optNewOne_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optNewOne.CheckedChanged
        If optNewOne.Checked = True Then
            UsedType = "newone"
            lv.Items.Clear()
            cmdOK.Text = ResourceComm.GetResourceInfo("C_select")
            cmdOkClick()
        End If
    End Sub

    Private Sub optOne_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOne.CheckedChanged
        If optOne.Checked = True Then
            UsedType = "one"
            ' This handler does not clear the list itself, but `cmdOkClick` clears it once the
            ' inputs pass the empty check.
            cmdOK.Text = ResourceComm.GetResourceInfo("C_select")
            cmdOkClick()
        End If
    End Sub

    Private Sub cmdOkClick()
        ' The button caption is the only state that selects between a new search and stepping to
        ' the next cycle row.
        If cmdOK.Text <> ResourceComm.GetResourceInfo("C_FindCycle") Then
            txtSubID.Text = Trim(txtSubID.Text)
            txtSuperID.Text = Trim(txtSuperID.Text)
            If txtSubID.Text = "" And txtSuperID.Text = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_PIDAndSIDCantBeEmpty"))
                Exit Sub
            End If
            lv.Items.Clear()
            superObjectId = txtSuperID.Text
            If superObjectId <> "" Then
                ' The typed object ids are resolved to internal ids through `GetPropValue`.
                ' `subId` is reset to Nothing when the child box is empty, so `FormLoad` and the
                ' query see no child.
                superId = PartCommFunc.GetPropValue(superObjectId, "id", 0)
            End If
            subObjectId = txtSubID.Text
            If subObjectId <> "" Then
                subId = PartCommFunc.GetPropValue(subObjectId, "id", 0)
            Else
                subId = Nothing
            End If
            FormLoad()
        Else
            'call function to locate to next cycle part
            LocateLoopPart()
        End If
    End Sub

    Private Sub txtSubID_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSubID.Enter
        txtSubID.SelectionStart = 0
        txtSubID.SelectionLength = Microsoft.VisualBasic.Len(txtSubID.Text)
    End Sub

    Private Sub txtSubID_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSubID.Leave
        ' With no child id, only the `optNewMore` mode stays available, and checking it may start
        ' a search through its handler. Any edit also returns the button to search mode.
        If txtSubID.Text = "" Then
            optNewMore.Checked = True
            optOne.Enabled = False
            optMore.Enabled = False
            optNewOne.Enabled = False
        Else
            optOne.Enabled = True
            optMore.Enabled = True
            optNewOne.Enabled = True
        End If
        cmdOK.Text = ResourceComm.GetResourceInfo("C_select")
    End Sub

    Private Sub txtSuperID_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSuperID.Enter
        txtSuperID.SelectionStart = 0
        txtSuperID.SelectionLength = Microsoft.VisualBasic.Len(txtSuperID.Text)
        cmdOK.Text = ResourceComm.GetResourceInfo("C_select")
    End Sub

    Private Sub GetMultiHigh(ByRef bHigh As Boolean, ByRef bSingle As Boolean)
        Dim Stack As New Collection ' 堆栈结构
        Dim colTemp As New Collection '存放返回值，一个数据结构：零件编号，版本，主键串
        '***exp:下列字串的意思是：Number,Version 模式
        Dim searchModel As String = "<0><" & (arrPrtID(0))
        Dim i, level As Integer
        Dim nodeId As String '存节点号
        Dim firstKey As String '存一个主键串
        Try

            '***1.根据传入参数准备数据--.返回到 colTemp( number) 集合中
            'call function to generate a temp dataset and return reconcile collection to frmPartmasterUsed
            Dim objReturnDs As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
            ' Builds the result table for the child and the first displayed version. It also fills
            ' `colTemp` with string arrays that `IsUsedByPrd` matches against level-0 node ids.
            objReturnDs = PartCommFunc.GenerateTempTable(bHigh, bSingle, subId, CInt(arrPrtVer(0)), viewType, colTemp)

            Dim tmpNode As System.Windows.Forms.ListViewItem
            'show temp table information at listview
            i = 1

            ' Each temp-table row carries its level, node id, object id, version, number and
            ' remark, plus the property fields read by column name below.
            For IntLoop = 0 To objReturnDs.RecordCount - 1
                level = CInt(objReturnDs.CurrentDataRow.Item("o_level"))
                nodeId = objReturnDs.CurrentDataRow.Item("o_id").ToString
                firstKey = objReturnDs.CurrentDataRow.Item("EvvovoObjectId").ToString
                ' A level-0 row starts a new usage group. The group gets a blank separator row, a
                ' red numbered heading, and possibly a blue product row, before the node row
                ' itself.
                If level = 0 Then
                    lv.Items.Add("")
                    tmpNode = lv.Items.Add(ResourceComm.GetResourceInfo("M_di") & i & ResourceComm.GetResourceInfo("M_TimesBeQuote"))
                    tmpNode.ForeColor = Color.Red
                    ' `i` counts the groups, so after the loop `i` minus 1 is the number of
                    ' level-0 rows. For example, three groups leave `i` at 4, and the label
                    ' reports 3.
                    Call IsUsedByPrd(nodeId, colTemp)
                    i = i + 1
                End If
                ' One dot per level, so a level-2 row is prefixed "..". The level is also written
                ' to the layer column.
                tmpNode = lv.Items.Add(New String(".", level) & firstKey)
                ' Rows here are tagged with the object id rather than the internal id used by
                ' `InsertItem`.
                tmpNode.Tag = firstKey
                tmpNode.SubItems.Add(IIf(IsDBNull(objReturnDs.CurrentDataRow.Item("o_version").ToString), "", objReturnDs.CurrentDataRow.Item("o_version").ToString).ToString)
                tmpNode.SubItems.Add(level)
                tmpNode.SubItems.Add(IIf(IsDBNull(objReturnDs.CurrentDataRow.Item("o_number").ToString), "", objReturnDs.CurrentDataRow.Item("o_number").ToString).ToString)
                tmpNode.SubItems.Add(Trim(IIf(IsDBNull(objReturnDs.CurrentDataRow.Item("o_remark").ToString), "", objReturnDs.CurrentDataRow.Item("o_remark").ToString).ToString))
                Dim j As Integer
                ' Property cells follow the same rules as `InsertItem`, so both kinds of row line
                ' up under the same columns.
                For j = 5 To lv.Columns.Count - 1
                    If lv.Columns(j).Name = "status" Then
                        Dim strstatus As String
                        strstatus = objReturnDs.CurrentDataRow.Item("status").ToString
                        Select Case strstatus
                            Case "0"
                                tmpNode.SubItems.Add(ResourceComm.GetResourceInfo("C_HistoryVer"))
                            Case "1"
                                tmpNode.SubItems.Add(ResourceComm.GetResourceInfo("C_HighestVer"))
                            Case "2"
                                tmpNode.SubItems.Add(ResourceComm.GetResourceInfo("C_checkout"))
                            Case "16"
                                tmpNode.SubItems.Add(ResourceComm.GetResourceInfo("C_disuse"))
                            Case Else
                                tmpNode.SubItems.Add(ResourceComm.GetResourceInfo("C_NoConfirm"))
                        End Select

                    ElseIf lv.Columns(j).Name = "creater" Then
                        Dim strCreater As String
                        strCreater = Trim(If(IsDBNull(objReturnDs.CurrentDataRow.Item(lv.Columns(j).Name)), "", g_Person.GetPsnName(Trim(objReturnDs.CurrentDataRow.Item(lv.Columns(j).Name))) & "(" & Trim(objReturnDs.CurrentDataRow.Item(lv.Columns(j).Name)) & ")"))
                        tmpNode.SubItems.Add(strCreater)
                    Else
                        tmpNode.SubItems.Add(Trim(IIf(IsDBNull(objReturnDs.CurrentDataRow.Item(lv.Columns(j).Name)), "", objReturnDs.CurrentDataRow.Item(lv.Columns(j).Name))))
                    End If
                Next j
                objReturnDs.MoveNext()
            Next IntLoop
            ' `i` still equal to 1 means no level-0 row was seen, so the label reports that the
            ' part is not referenced at all.
            If i = 1 Then
                LblQueryInfo.Text = ResourceComm.GetResourceInfo("C_UseStatic") & "：" & ResourceComm.GetResourceInfo("l") & " [ " & subObjectId & " ] " & ResourceComm.GetResourceInfo("M_NoBeQuote")
            Else
                LblQueryInfo.Text = ResourceComm.GetResourceInfo("C_UseStatic") & "：" & ResourceComm.GetResourceInfo("l") & " [" & subObjectId & "] " & ResourceComm.GetResourceInfo("M_BeQuoteCount") & " [" & i - 1 & "] " & ResourceComm.GetResourceInfo("M_Times")
            End If
        Catch ex As Exception
            ' An exception stops the listing partway and shows only the message. The summary label
            ' is not updated, and `IntLoop` holds the index reached.
            MsgBox(ex.Message)
        End Try
    End Sub

    '*********************************************************
    '功能：判断该零件在产品是否有应用

    '入参：partId--零件ID

    '日期：2002-5-18
    '**********************************************************
    Private Sub IsUsedByPrd(ByRef PartID As String, ByRef colTemp As Collection)
        Dim i As Integer
        Dim item As ListViewItem
        ' A linear scan over `colTemp`, where each entry is read as a string array. Element 1 is
        ' compared with the node id and element 0 is shown after the product caption.
        For i = 1 To colTemp.Count
            '判断该零件是否在产品用到
            If PartID = (CType(colTemp.Item(i), String())(1)) Then
                item = lv.Items.Add("[" & ResourceComm.GetResourceInfo("M_product") & "]：" & CType(colTemp.Item(i), String())(0))
                item.ForeColor = Color.Blue
                Exit For
            End If
        Next
    End Sub

End Class

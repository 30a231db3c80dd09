' Shows part revisions from a SQL query in a paged ListView and runs actions on the focused or
' selected rows: checkout, copy, delete, disuse or unseal, structure view, structure compare,
' version history, linked documents and workflow comments. On load, InitLv builds the columns from
' part properties, the query is opened as a PDMObjects result set, and FillLv writes the current
' page. The paging buttons only change curPage or disbypage and then call FillLv and SetToolbar.
' Each row's Tag holds "class__id__version", which GetIdAndVer and SetToolbarEnabled split. Many
' handlers find cells by column key ("id", "version", "status", "name", "holder", "createtime",
' "EvvovoObjectId"), so those columns must exist. With IsRelate set, the form works as a picker:
' most actions are hidden, several rows can be selected, and the chosen rows leave through the
' RelatePart event.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Order
Imports Microsoft.VisualBasic.Compatibility
Public Class FrmPartList
    Inherits CustomForm
    ''' <summary>
    ''' Query text given to PDMObjects.Init. Load, every resize and a successful delete run it
    ''' again, so it must stay valid while the form is open. Query_Click replaces it with the user's
    ''' new query.
    ''' </summary>
    Public strSqlSource As String
    ''' <summary>
    ''' Result set that FillLv reads row by row with GetValue and MoveNext. Load, Query_Click,
    ''' Del_Click and every ResizeLvPart call replace it with a new instance.
    ''' </summary>
    Public clsparts As PDMObjects
    Public strRetPart As String
    Public strRetPartVer As Short
    ''' <summary>
    ''' Set to an empty string on each load.
    ''' </summary>
    Public strPartlist As String '用于返回部件数量
    ''' <summary>
    ''' Load reads this flag, so set it before the form is shown. When True, the toolbar is cut
    ''' down, multi-select is turned on, and a double-click relates the rows and closes the form.
    ''' </summary>
    Public IsRelate As Boolean
    ''' <summary>
    ''' Set to False on each load.
    ''' </summary>
    Public bRet As Boolean
    ''' <summary>
    ''' The values 1 and 2 make InitLv build a single "name" column, make FillLv leave the list
    ''' unfilled, and make Load skip the query. Any other value loads and shows the query.
    ''' Query_Click sets it to 0.
    ''' </summary>
    Public partType As Integer
    Public CallByFolder As Boolean
    Public partqueryprint As Boolean '查询结果打印
    ''' <summary>
    ''' Raised by ToolStripMenuItemRel_Click with a Collection of String arrays, one for each
    ''' selected row that is not disused.
    ''' </summary>
    Public Event RelatePart(ByVal colObj As Collection)
    ''' <summary>
    ''' Text of the cell under the last right-click, kept for the copy item on the context menu.
    ''' </summary>
    Dim strCopyLV As String
    '分页显示相关变量
    Dim disbypage As Boolean  '是否分页显示
    Dim PageSize As Integer
    ''' <summary>
    ''' curPage is 1-based and runs from 1 to totPage. SetToolbar uses both ends of that range to
    ''' enable or disable the paging buttons.
    ''' </summary>
    Dim curPointer As Integer
    Dim curPage As Integer
    Dim totPage As Integer
    ''' <summary>
    ''' Set to True only on the Load error path, so the caller can check it after showing the form.
    ''' </summary>
    Dim bFail As Boolean '加载列表是否成功
    ''' <summary>
    ''' A new instance is created on every load.
    ''' </summary>
    Dim objwf As Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace '关联流程
    ''' <summary>
    ''' SetToolbarEnabled sets this on each mouse-up and CheckOut reads it, so the checkout mode
    ''' follows the selection as it was at the last click in the list.
    ''' </summary>
    Dim bMultiSel As Boolean 'True 表示有多选

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' IsInitializing is True only while InitializeComponent runs.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    ''' <summary>
    ''' Writes one page of clsparts into lvPart and returns True. Any runtime error jumps to l0 and
    ''' returns False, and the list may then be partly filled. When partType is 1 or 2, neither the
    ''' counters nor the list change, and it still returns True.
    ''' </summary>
    Private Function FillLv() As Boolean
        On Error GoTo l0
        If partType <> 1 And partType <> 2 Then
            ' When paging, the page count and page size come from clsparts. In show-all mode there
            ' is one page holding all Count rows, so the loop below walks the whole result.
            If disbypage Then
                totPage = clsparts.PageCount
                PageSize = clsparts.PageSize
            Else
                totPage = 1
                curPage = 1
                PageSize = clsparts.Count
            End If
        End If


        If partType = 1 Or partType = 2 Then
        Else
            Dim i As Integer

            Dim lstItem As System.Windows.Forms.ListViewItem
            Dim sItemValue As String
            Dim sColName As String
            Dim lstSubItem As System.Windows.Forms.ListViewItem.ListViewSubItem
            Dim j As Integer
            With lvPart
                If disbypage Then
                    ' The label is built from resource pieces with the total count, page count,
                    ' page size and current page number.
                    lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") & CStr(clsparts.Count) & ResourceComm.GetResourceInfo("C_workspaceObject") & "," & ResourceComm.GetResourceInfo("M_devide") & CStr(totPage) & ResourceComm.GetResourceInfo("M_EveryPage") & CStr(PageSize) & ResourceComm.GetResourceInfo("M_tiao") & "," & ResourceComm.GetResourceInfo("M_di") & CStr(curPage) & ResourceComm.GetResourceInfo("M_Page")
                Else
                    lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") & CStr(clsparts.Count) & ResourceComm.GetResourceInfo("C_workspaceObject")
                End If
                .Items.Clear()

                '翻页
                clsparts.CurPage = curPage
                ' Adds at most PageSize rows and stops early at EOF. For example, with PageSize 30
                ' and 12 rows left on the last page, 12 items are added.
                For i = 0 To PageSize - 1
                    ' Column 0 holds the trimmed id. GetIdAndVer and several handlers read the id
                    ' back from the item's Text.
                    lstItem = .Items.Add(Trim(clsparts.GetValue("id").ToString()))
                    lstItem.SubItems(0).Tag = ResourceComm.GetResourceInfoReplace("C_partid")
                    ' The Tag has the form class__id__version. SetToolbarEnabled splits it from
                    ' the left, and GetIdAndVer takes the version from after the last "__".
                    lstItem.Tag = clsparts.GetValue("class").ToString() & "__" & Trim(clsparts.GetValue("id").ToString()) & "__" & Trim(clsparts.GetValue("version").ToString())
                    ' Starts at column 1 because column 0 is the id. Each column's Name is passed
                    ' to GetValue, so every column InitLv adds must be a field in the query
                    ' result.
                    For j = 1 To .Columns.Count - 1
                        sColName = .Columns(j).Name
                        If sColName = "createtime" Then
                            ' A DBNull time becomes a single space before formatting. Other values
                            ' are shown as year-month-day and 24-hour time.
                            lstSubItem = lstItem.SubItems.Add(VB6.Format(Trim(CStr(IIf(IsDBNull(clsparts.GetValue(sColName)), " ", clsparts.GetValue(sColName)))), "YYYY-MM-dd HH:mm:ss"))
                        ElseIf LCase(sColName) = "creater" Or LCase(sColName) = "holder" Then
                            ' A non-empty user code is shown as "code(name)".
                            ' ToolStripMenuItemRel_Click later cuts the holder text at "(" to get
                            ' the code back. An empty code gives an empty cell.
                            If Trim(clsparts.GetValue(sColName).ToString()) <> "" Then
                                lstSubItem = lstItem.SubItems.Add(Trim(clsparts.GetValue(sColName).ToString()) & "(" & g_Person.GetPsnName(Trim(clsparts.GetValue(sColName).ToString())) & ")")
                            Else
                                lstSubItem = lstItem.SubItems.Add("")
                            End If
                        ElseIf Trim(sColName) = "status" Then
                            ' DBNull becomes a space. The raw value is then mapped to display
                            ' text, and the checks in SetToolbarEnabled, CheckOut, Disuse_Click
                            ' and ToolStripMenuItemRel_Click compare against that display text,
                            ' not the stored code.
                            sItemValue = CStr(IIf(IsDBNull(clsparts.GetValue(sColName)), " ", Trim(clsparts.GetValue(sColName).ToString())))
                            ' Stored "1" and "0" both show the M_effect text, "2" shows
                            ' checked-out and "16" shows disused. Any other value is shown as it
                            ' is stored.
                            If sItemValue = "1" Then
                                sItemValue = ResourceComm.GetResourceInfo("M_effect")
                            ElseIf sItemValue = "0" Then
                                sItemValue = ResourceComm.GetResourceInfo("M_effect")
                            ElseIf sItemValue = "2" Then
                                sItemValue = ResourceComm.GetResourceInfo("C_checkout")
                            ElseIf sItemValue = "16" Then
                                sItemValue = ResourceComm.GetResourceInfo("C_disuse")
                            End If
                            lstSubItem = lstItem.SubItems.Add(sItemValue)
                        Else
                            lstSubItem = lstItem.SubItems.Add(CStr(IIf(IsDBNull(clsparts.GetValue(sColName)), " ", Trim(clsparts.GetValue(sColName).ToString()))))
                        End If
                        ' Storing the column header in the cell's Tag lets the right-click menu
                        ' read "copy <header>" for whichever cell was hit.
                        lstSubItem.Tag = .Columns(j).Text
                    Next
                    ' Moves to the next row after each item. The EOF check then ends the page when
                    ' the result runs out before PageSize rows.
                    clsparts.MoveNext()
                    If clsparts.EOF Then
                        Exit For
                    End If
                Next
            End With
        End If
        Return True
' Reached only through On Error.
l0:
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds all columns and returns True, or returns False on any runtime error. For partType 1
    ''' or 2 it adds one "name" column. Otherwise it adds one column for each property in
    ''' g_GetPartProp whose ClsId is "partrevision". The column is named after the property field
    ''' and labeled with PdmAlias, and its width depends on the data type.
    ''' </summary>
    Private Function InitLv() As Boolean
        On Error GoTo l0

        With lvPart
            .Columns.Clear()
            'partType 1查询部件
            If partType = 1 Or partType = 2 Then
                .Columns.Add("name", ResourceComm.GetResourceInfo("C_name"))
            Else
                Dim classProperty_Renamed As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty
                For Each classProperty_Renamed In g_GetPartProp
                    If classProperty_Renamed.ClsId = "partrevision" Then
                        Select Case classProperty_Renamed.DataType
                            Case "varchar"
                                ' A varchar column is sized at 23 twips per character with at
                                ' least 25 characters. A length of 10 is raised to 25, giving 575
                                ' twips; a length of 40 gives 920 twips. Both are converted to
                                ' pixels.
                                If classProperty_Renamed.Length < 25 Then
                                    classProperty_Renamed.Length = 25
                                End If
                                .Columns.Add(classProperty_Renamed.Name, classProperty_Renamed.PdmAlias, CInt(VB6.TwipsToPixelsX(classProperty_Renamed.Length * 23)))
                            Case "int"
                                .Columns.Add(classProperty_Renamed.Name, classProperty_Renamed.PdmAlias, CInt(VB6.TwipsToPixelsX(750)))
                            Case "float"
                                .Columns.Add(classProperty_Renamed.Name, classProperty_Renamed.PdmAlias, CInt(VB6.TwipsToPixelsX(900)))
                            Case "datetime"
                                .Columns.Add(classProperty_Renamed.Name, classProperty_Renamed.PdmAlias, CInt(VB6.TwipsToPixelsX(1100)))
                            Case Else
                                ' Types other than varchar, int, float and datetime get the
                                ' default column width.
                                .Columns.Add(classProperty_Renamed.Name, classProperty_Renamed.PdmAlias)
                        End Select
                    End If
                Next
            End If
        End With
        ' Runs after the columns exist and passes the form's Name as the key, so it works on the
        ' columns just built.
        UilCommFunc.LvGetColumnWidth(lvPart, Me.Name)
        Return True
l0:
        Return False

    End Function

    ''' <summary>
    ''' Resets the form state, shows or hides menu and toolbar items from configuration and
    ''' IsRelate, builds the columns, loads the query and fills the first page. Any failure after
    ''' the On Error line shows the "cannot get query result" message and sets bFail, but the form
    ''' is not closed.
    ''' </summary>
    Private Sub frmPartList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' InitText runs before the error handler is installed, so a failure there does not become
        ' the query-result message.
        InitText()
        On Error GoTo lerr
        bFail = False
        bRet = False
        strRetPart = ""
        strPartlist = ""
        objwf = New Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace
        disbypage = True
        ' Starting value only. It is replaced by clsparts.PageSize when paging, or by Count in
        ' show-all mode, each time FillLv runs.
        PageSize = 30 '缺省页面大小
        curPage = 1
        totPage = 1
        ' The cost-information item appears only when the technics feature is on and the form is
        ' in picker mode.
        If g_FunctionConfig.HasTechnics And IsRelate Then
            ToolStripSeparator2.Visible = True
            ToolStripMenuItemTech.Visible = True
            ToolStripSeparator2.Visible = True
        Else
            ToolStripSeparator2.Visible = False
            ToolStripMenuItemTech.Visible = False
            ToolStripSeparator2.Visible = False
        End If

        ' The code-analysis item needs both the JalnemexVer client setting and picker mode.
        If g_ClientConfig.JalnemexVer And IsRelate Then
            ToolStripMenuItemCode.Visible = True
        Else
            ToolStripMenuItemCode.Visible = False
        End If
        ' Picker mode hides the action buttons by key, and also positions 2 and 8 by index. It
        ' turns on multi-select so several parts can be related at once.
        If IsRelate Then '是否相关
            Toolbar1.Items("view").Visible = False
            Toolbar1.Items("check").Visible = False
            Toolbar1.Items("copy").Visible = False
            Toolbar1.Items("del").Visible = False
            Toolbar1.Items("use").Visible = False
            Toolbar1.Items("disuse").Visible = False
            Toolbar1.Items("compare").Visible = False
            Toolbar1.Items(2).Visible = False
            Toolbar1.Items(8).Visible = False
            Toolbar1.Items("viewmark").Visible = False
            Toolbar1.Items("versionshow").Visible = False
            ToolStripMenuItemRel.Visible = True
            ToolStripSeparator1.Visible = True
            lvPart.MultiSelect = True
            ToolStripMenuItemSysDoc.Visible = False
        Else
            ToolStripMenuItemRel.Visible = False
            ToolStripSeparator1.Visible = False
            ToolStripMenuItemSysDoc.Visible = True
        End If
        ' Without the workflow feature, the workflow-comment button is both hidden and disabled.
        If Not g_FunctionConfig.HasWorkFlow Then
            Toolbar1.Items("viewmark").Visible = False
            Toolbar1.Items("viewmark").Enabled = False
        End If
        ' The result-output button is shown only when PelravelVer is set.
        If g_ClientConfig.PelravelVer Then
            Toolbar1.Items("OutputExcel").Visible = True
        Else
            Toolbar1.Items("OutputExcel").Visible = False
        End If
        PageStatusToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        If Not InitLv() Then GoTo lerr

        '修改LIST大小
        frmPartList_Resize(eventSender, eventArgs)

        '翻页
        If partType <> 1 And partType <> 2 Then
            clsparts = New PDMObjects
            clsparts.Init(strSqlSource)
            ' The page size is the number of rows that fit in the visible list, so one page fills
            ' the list without scrolling.
            clsparts.PageSize = UilCommFunc.GetDisplayLineNum(lvPart)

            ' An empty result counts as a load failure and takes the lerr path.
            If clsparts.Count < 1 Then
                GoTo lerr
            End If
        End If
        If Not FillLv() Then GoTo lerr
        SetToolbar()
        '初始化时不能点击的
        Dim i As Integer
        ' Toolbar items 2 through 9 are enabled only when a row has focus. After a fresh fill
        ' there is usually none, so they start disabled until SetToolbarEnabled runs on a click.
        For i = 2 To 9
            If lvPart.FocusedItem Is Nothing Then
                Toolbar1.Items(i).Enabled = False
            Else
                Toolbar1.Items(i).Enabled = True
            End If
        Next
        Exit Sub
lerr:
        MsgBox(ResourceComm.GetResourceInfo("M_CantObQurResult"), MsgBoxStyle.Information)
        bFail = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Fills every caption, tooltip and image from resource keys. It runs on each load, before the
    ''' state is reset.
    ''' </summary>
    Private Sub InitText()
        'resource
        Query.Text = ResourceComm.GetResourceInfo("C_select")
        Query.ToolTipText = ResourceComm.GetResourceInfo("C_SelePart")

        View.Text = ResourceComm.GetResourceInfo("C_ProduStruc")
        Copy.Text = ResourceComm.GetResourceInfo("C_copy")
        Check.Text = ResourceComm.GetResourceInfo("C_CheckoutUpd")
        Del.Text = ResourceComm.GetResourceInfo("C_delete")
        Disuse.Text = ResourceComm.GetResourceInfo("C_WasteOrUnsealed")
        Use.Text = ResourceComm.GetResourceInfo("C_usesitu")
        AllSingle.Text = ResourceComm.GetResourceInfo("C_AllVersionSUseS")
        AllMulti.Text = ResourceComm.GetResourceInfo("C_AllVersionMUseS")
        NewSingle.Text = ResourceComm.GetResourceInfo("C_LastetVersionSUseS")
        NewMulti.Text = ResourceComm.GetResourceInfo("C_LastetVersionMUseS")
        ViewMark.Text = ResourceComm.GetResourceInfo("C_ViewComments")
        VersionShow.Text = ResourceComm.GetResourceInfo("C_versionshow")
        Compare.Text = ResourceComm.GetResourceInfo("M_strucompare")
        OutputExcel.Text = ResourceComm.GetResourceInfo("C_ResultOutPut")
        ExitWin.Text = ResourceComm.GetResourceInfo("C_exit")
        ExitWin.ToolTipText = ResourceComm.GetResourceInfo("C_ExitSystem")
        LastPageToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_Bottompage")
        NextPageToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_NextPage")
        PrePageToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_prepage")
        FirtPageToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_FirstPage")
        PageStatusToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_pagedisplay")
        ' Placeholder only; FillLv overwrites this label with the counts.
        lblobjcount.Text = ResourceComm.GetResourceInfo("l")
        ToolStripMenuItemCode.Text = ResourceComm.GetResourceInfo("C_CodeAnaly")
        ToolStripMenuItemSysDoc.Text = ResourceComm.GetResourceInfo("C_RelPackage")
        ToolStripMenuItemCopyPartId.Text = ResourceComm.GetResourceInfoReplace("C_CopyPartId")
        ToolStripMenuItemCopyToClip.Text = ResourceComm.GetResourceInfo("C_CopyToClipboard")
        ToolStripMenuItemRel.Text = ResourceComm.GetResourceInfo("C_CreatRela")
        ToolStripMenuItemTech.Text = ResourceComm.GetResourceInfo("C_CostInfor")

        'caption
        Me.Text = ResourceComm.GetResourceInfoReplace("T_PartManage")

        'image
        Query.Image = ResourceComm.GetResourceImage("ICO_Query")
        View.Image = ResourceComm.GetResourceImage("ICO_PartStructure")
        Copy.Image = ResourceComm.GetResourceImage("ICO_Copy")
        Check.Image = ResourceComm.GetResourceImage("ICO_OrganizationUpdate")
        Del.Image = ResourceComm.GetResourceImage("ICO_Delete")
        Disuse.Image = ResourceComm.GetResourceImage("ICO_Dustbin")
        Use.Image = ResourceComm.GetResourceImage("ICO_UserCase")
        ViewMark.Image = ResourceComm.GetResourceImage("ICO_Endorse")
        VersionShow.Image = ResourceComm.GetResourceImage("ICO_VersionShow")
        Compare.Image = ResourceComm.GetResourceImage("ICO_CompareOrder")
        OutputExcel.Image = ResourceComm.GetResourceImage("ICO_PageDisplay")
        ExitWin.Image = ResourceComm.GetResourceImage("ICO_Exit")
        PageStatusToolStripButton.Image = ResourceComm.GetResourceImage("ICO_PageDisplay")
        LastPageToolStripButton.Image = ResourceComm.GetResourceImage("ICO_Bottompage")
        NextPageToolStripButton.Image = ResourceComm.GetResourceImage("ICO_NextPage")
        PrePageToolStripButton.Image = ResourceComm.GetResourceImage("ICO_PrePage")
        FirtPageToolStripButton.Image = ResourceComm.GetResourceImage("ICO_FirstPage")
    End Sub
    ''' <summary>
    ''' Enables all four paging buttons, then disables first and previous on page 1 and next and
    ''' last on the final page. With curPage 1 and totPage 1 all four are off. With curPage 2 of 3
    ''' all four are on.
    ''' </summary>
    Private Sub SetToolbar()
        FirtPageToolStripButton.Enabled = True
        PrePageToolStripButton.Enabled = True
        LastPageToolStripButton.Enabled = True
        NextPageToolStripButton.Enabled = True
        If curPage = 1 Then
            FirtPageToolStripButton.Enabled = False
            PrePageToolStripButton.Enabled = False
        End If
        If curPage = totPage Then
            LastPageToolStripButton.Enabled = False
            NextPageToolStripButton.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Only in picker mode does a double-click relate the selected rows and then close the form.
    ''' Otherwise it does nothing.
    ''' </summary>
    Private Sub lvPart_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvPart.DoubleClick
        If IsRelate Then
            ToolStripMenuItemRel_Click(sender, e)
            Me.Close()
        End If
    End Sub


    Private Sub LvPart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPart.MouseUp
        ' A click outside any item leaves the toolbar state and context menu as they were.
        If lvPart.FocusedItem Is Nothing Then Exit Sub

        SetToolbarEnabled()

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim info_Renamed As System.Windows.Forms.ListViewHitTestInfo
            Dim subItem_Renamed As System.Windows.Forms.ListViewItem.ListViewSubItem
            info_Renamed = lvPart.HitTest(e.X, e.Y)
            ' SubItem is Nothing when the pointer is not over a cell, and then the copy-cell item
            ' is hidden.
            subItem_Renamed = info_Renamed.SubItem

            If Not subItem_Renamed Is Nothing Then
                ToolStripMenuItemCopyPartId.Visible = True
                ' The caption joins the copy text with the header stored in the cell's Tag. FillLv
                ' sets that Tag for every column, including column 0.
                ToolStripMenuItemCopyPartId.Text = ResourceComm.GetResourceInfo("C_copy") & CStr(subItem_Renamed.Tag)
                strCopyLV = subItem_Renamed.Text
            Else
                ToolStripMenuItemCopyPartId.Visible = False
            End If
            ' The context menu is attached on the first right-click over a row and stays attached
            ' after that.
            lvPart.ContextMenuStrip = ContextMenuStrip1
        End If


    End Sub
    ''' <summary>
    ''' Sets the enabled state of the row-action buttons from the focused row's status and, for a
    ''' single selection, the access-rights mask from g_RightClass. Any exception, such as a Tag
    ''' without "__", is shown in a message box and the buttons keep their previous state.
    ''' </summary>
    Private Sub SetToolbarEnabled()
        Dim accright_local As Integer
        Try
            Dim iWherepos As Integer
            Dim sTag As String
            Dim sWhere As String
            Dim sPartId As String
            Dim sStatus As String
            Dim sVeriNo As Integer
            sTag = lvPart.FocusedItem.Tag.ToString()

            '确定版本号
            iWherepos = InStr(sTag, "__")
            ' For a Tag such as "part__P100__3", the first split gives "part", the second gives
            ' "P100", and CInt of the rest gives 3.
            sWhere = Strings.Left(sTag, iWherepos - 1) 'part
            sTag = Mid(sTag, iWherepos + 2)
            iWherepos = InStr(sTag, "__")
            sPartId = Strings.Left(sTag, iWherepos - 1) 'partnoid
            sVeriNo = CInt(Mid(sTag, iWherepos + 2))
            '得到状态
            sStatus = lvPart.FocusedItem.SubItems(lvPart.Columns("status").Index).Text

            ' These buttons need only a focused row and are enabled without any rights check.
            Toolbar1.Items("view").Enabled = True
            Toolbar1.Items("compare").Enabled = True
            Toolbar1.Items("use").Enabled = True
            Toolbar1.Items("viewmark").Enabled = True
            Toolbar1.Items("versionshow").Enabled = True
            bMultiSel = False
            ' With more than one row selected no rights are looked up, so accright_local stays 0.
            ' Each check below then takes its multi-select branch.
            If lvPart.SelectedItems.Count > 1 Then
                bMultiSel = True
            End If
            If bMultiSel Then

            Else
                accright_local = g_RightClass.GetObjARight("partmaster", sPartId, CStr(sVeriNo))
            End If
            ' Multi-select always enables checkout, and CheckOut checks rights row by row. A
            ' single row needs bit 4 or bit 1024, the two bits CheckOut checks for version-raising
            ' and in-place checkout, and must be neither checked out nor disused.
            If (bMultiSel = True) Then
                Toolbar1.Items("check").Enabled = True
            ElseIf ((accright_local And 4) <> 4) And ((accright_local And 1024) <> 1024) Then
                Toolbar1.Items("check").Enabled = False
            Else
                If sStatus = ResourceComm.GetResourceInfo("C_checkout") Or sStatus = ResourceComm.GetResourceInfo("C_disuse") Then
                    Toolbar1.Items("check").Enabled = False
                Else
                    Toolbar1.Items("check").Enabled = True
                End If
            End If
            ' Copy needs bit 16 and a row that is not disused. It is never offered for
            ' multi-select.
            If bMultiSel Then
                Toolbar1.Items("copy").Enabled = False
            Else
                If (accright_local And 16) <> 16 Then
                    Toolbar1.Items("copy").Enabled = False
                Else
                    If sStatus = ResourceComm.GetResourceInfo("C_disuse") Then
                        Toolbar1.Items("copy").Enabled = False
                    Else
                        Toolbar1.Items("copy").Enabled = True
                    End If
                End If
            End If
            ' Delete needs bit 8 and a row that is not checked out. It is never offered for
            ' multi-select.
            If bMultiSel Then
                Toolbar1.Items("del").Enabled = False
            Else
                If (accright_local And 8) <> 8 Then
                    Toolbar1.Items("del").Enabled = False
                Else
                    If sStatus = ResourceComm.GetResourceInfo("C_checkout") Then
                        Toolbar1.Items("del").Enabled = False
                    Else
                        Toolbar1.Items("del").Enabled = True
                    End If
                End If
            End If
            ' Disuse needs bit 512 and a row that is not checked out. The early exit for
            ' multi-select skips the single-row test.
            If bMultiSel Then
                Toolbar1.Items("disuse").Enabled = False
                Exit Sub
            End If
            If (accright_local And 512) <> 512 Then
                Toolbar1.Items("disuse").Enabled = False
            Else
                If sStatus = ResourceComm.GetResourceInfo("C_checkout") Then
                    Toolbar1.Items("disuse").Enabled = False
                Else
                    Toolbar1.Items("disuse").Enabled = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks out parts in one of two modes chosen by bMultiSel. Multi-select asks once whether to
    ''' raise the version, then works through each selected row and ends with one summary.
    ''' Single-select picks the mode from the part's rights, checks out the focused row and, after a
    ''' version raise, offers to check out linked documents. An empty string from the PartCommFunc
    ''' calls means success.
    ''' </summary>
    Private Sub CheckOut()
        Dim errstr As String
        Dim strclass As String
        Dim strErrorPartList As String
        Dim idx As Integer
        Dim isAddVer As Boolean
        Dim checkVersion As Integer
        Try
            If bMultiSel Then
                ' Yes means raise the version, No means check out in place, and Cancel leaves
                ' without changing anything.
                Dim ires As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfoReplace("M_cheoupartwhecrenewver"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                If ires = MsgBoxResult.Yes Then
                    isAddVer = True
                ElseIf ires = MsgBoxResult.No Then
                    isAddVer = False
                Else
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                Dim successcount As Integer
                Dim strErrorIds As String
                Dim strRightIds As String
                Dim strAlreadyId As String
                Dim strid As String
                Dim strStatus As String
                Dim sVer As String
                For idx = 0 To lvPart.SelectedItems.Count - 1
                    strid = lvPart.SelectedItems(idx).SubItems(lvPart.Columns("id").Index).Text
                    sVer = lvPart.SelectedItems(idx).SubItems(lvPart.Columns("version").Index).Text
                    strStatus = lvPart.SelectedItems(idx).SubItems(lvPart.Columns("status").Index).Text
                    ' Rows already checked out or disused are not attempted. They are listed under
                    ' "already checked out" in the summary.
                    If strStatus = ResourceComm.GetResourceInfo("C_checkout") Or strStatus = ResourceComm.GetResourceInfo("C_disuse") Then
                        strAlreadyId = strAlreadyId & strid & vbLf
                    Else
                        If isAddVer Then '升版检出
                            ' Raising the version needs bit 4 on the row's own id and version.
                            ' Rows without it are listed under "no permission".
                            If (g_RightClass.GetObjARight("partmaster", strid, sVer) And 4) > 0 Then
                                ' strclass and checkVersion are passed to this check and then to
                                ' CheckoutPart. The row then shows checkVersion + 1, so a part at
                                ' 3 is listed as 4.
                                errstr = PartCommFunc.CheckBeforeCheckout(strid, CInt(sVer), strclass, checkVersion)
                                If errstr = "" Then
                                    errstr = PartCommFunc.CheckoutPart(strid, "", strclass, checkVersion, isAddVer)
                                    If errstr <> "" Then
                                        strErrorIds = strErrorIds & strid & vbLf
                                    Else
                                        lvPart.SelectedItems(idx).SubItems(lvPart.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_checkout")
                                        lvPart.SelectedItems(idx).SubItems(lvPart.Columns("version").Index).Text = CStr(checkVersion + 1)
                                        successcount = successcount + 1
                                    End If
                                Else
                                    strErrorIds = strErrorIds & strid & vbLf
                                End If
                            Else
                                strRightIds = strRightIds & strid & vbLf
                            End If
                        Else '原地检出
                            ' In-place checkout needs bit 1024. Only the status cell changes,
                            ' because the version stays the same.
                            If (g_RightClass.GetObjARight("partmaster", strid, sVer) And 1024) > 0 Then
                                errstr = PartCommFunc.CheckBeforeCheckout(strid, CInt(sVer), strclass, checkVersion)
                                If errstr = "" Then
                                    errstr = PartCommFunc.CheckoutPart(strid, "", strclass, checkVersion, isAddVer)
                                    If errstr <> "" Then
                                        strErrorIds = strErrorIds & strid & vbLf
                                    Else
                                        lvPart.SelectedItems(idx).SubItems(lvPart.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_checkout")
                                        successcount = successcount + 1
                                    End If
                                Else
                                    strErrorIds = strErrorIds & strid & vbLf
                                End If
                            Else
                                strRightIds = strRightIds & strid & vbLf
                            End If
                        End If
                    End If
                Next idx

                Me.Cursor = Cursors.Default
                ' The summary always starts with the success count. Each of the three id lists is
                ' added only when it has entries.
                strErrorPartList = ResourceComm.GetResourceInfoReplace("M_SuccCheckoutPart") & CStr(successcount) & ResourceComm.GetResourceInfo("M_piece") & " ；" & vbLf & vbLf
                If strAlreadyId <> "" Then strErrorPartList = strErrorPartList & ResourceComm.GetResourceInfoReplace("M_ThePartAlrCheckout") & "：" & vbLf & strAlreadyId & vbLf
                If strRightIds <> "" Then strErrorPartList = strErrorPartList & ResourceComm.GetResourceInfoReplace("M_ThePartNoPerToCheckout") & "：" & vbLf & strRightIds
                If strErrorIds <> "" Then strErrorPartList = strErrorPartList & ResourceComm.GetResourceInfoReplace("M_ThePartCheckoutErr") & "：" & vbLf & strErrorIds
                MsgBox(strErrorPartList, MsgBoxStyle.Information)
            Else
                Dim sourceId As String
                Dim sourceVer As String
                ' Single-row path. It stops quietly if no row has focus, and the pre-check error,
                ' if any, is shown before any prompt.
                If GetIdAndVer(sourceId, sourceVer) = False Then Exit Sub
                errstr = PartCommFunc.CheckBeforeCheckout(sourceId, CInt(sourceVer), strclass, checkVersion)
                If errstr = "" Then
                    Dim accessRight As Integer = g_RightClass.GetObjARight("partmaster", sourceId, sourceVer)

                    ' With both bits the user chooses the mode (Yes raises, No is in place). With
                    ' only bit 4 or only bit 1024 the user just confirms that mode. With neither,
                    ' checkout is refused.
                    If (accessRight And 1024) = 1024 And (accessRight And 4) = 4 Then
                        Dim ires As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfo("l") & " [" & sourceId & "] " & ResourceComm.GetResourceInfo("M_WheCreaNewVersion"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                        If ires = MsgBoxResult.Cancel Then
                            Exit Sub
                        ElseIf ires = MsgBoxResult.No Then
                            isAddVer = False
                        Else
                            isAddVer = True
                        End If
                    ElseIf (accessRight And 1024) <> 1024 And (accessRight And 4) = 4 Then
                        Dim ires As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfoReplace("M_WheLitVerofDetePart") & " [" & sourceId & "]?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        If ires = MsgBoxResult.No Then
                            Exit Sub
                        Else
                            isAddVer = True
                        End If
                    ElseIf (accessRight And 1024) = 1024 And (accessRight And 4) <> 4 Then
                        Dim ires As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfoReplace("M_WheNoLitVerofDetePart") & " [" & sourceId & "]?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                        If ires = MsgBoxResult.No Then
                            Exit Sub
                        Else
                            isAddVer = False
                        End If
                    Else
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_ThePartNoPerToCheckout") & " [" & sourceId & "]", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                Else
                    MsgBox(errstr)
                    Exit Sub
                End If

                errstr = PartCommFunc.CheckoutPart(sourceId, "", strclass, checkVersion, isAddVer)
                ' For example, checkVersion 3 gives 4. That value goes into the version cell and
                ' into the part-to-document link below.
                Dim newVersion As Integer = checkVersion + 1
                If errstr = "" Then
                    ' In-place checkout updates the status cell, reports and returns, so the
                    ' document prompts below follow only a version raise.
                    If Not isAddVer Then
                        lvPart.FocusedItem.SubItems(lvPart.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_checkout")
                        MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & sourceId & " ] " & ResourceComm.GetResourceInfo("M_NoLitVerofDeteCheckoutCom"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    lvPart.FocusedItem.SubItems(lvPart.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_checkout")
                    lvPart.FocusedItem.SubItems(lvPart.Columns("version").Index).Text = CStr(newVersion)
                    '升版时提示是否检出图文档

                    Dim SourcePart As Evvovo.FenmeNo.BRL.Part.PDMPart = New Evvovo.FenmeNo.BRL.Part.PDMPart
                    SourcePart.PartID = sourceId
                    SourcePart.Ver = CInt(sourceVer)
                    SourcePart.PartClass = 0
                    SourcePart.ViewType = g_View.CurViewValue
                    SourcePart.PartProperty = g_GetPartProp
                    SourcePart.GetProperty(Nothing)

                    If SourcePart.GetDoc.Count > 0 Then
                        If MsgBox(ResourceComm.GetResourceInfoReplace("M_whecheoupartrelimd"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                            Dim objDoc As New BRL.Document.PdmDocMaster
                            Dim pdmTar As BRL.Part.PDMPartDoc
                            Dim docClass As String
                            Dim docType As String
                            Dim docAttr As Integer
                            Dim DocVer As Integer
                            Dim strDocName As String
                            Dim arlRet As Integer
                            For Each pdmTar In SourcePart.GetDoc
                                docClass = pdmTar.GetValue("typename")
                                docType = g_DocType.GetTypeId(docClass)
                                docAttr = g_DocType.GetTypeAttr(docType)
                                strDocName = pdmTar.GetValue("docid")
                                DocVer = CInt(pdmTar.GetValue("docversion"))
                                ' Document types with any of the attribute bits 64, 32 or 4 set
                                ' are skipped with no prompt. Every other linked document gets its
                                ' own Yes/No question.
                                If ((docAttr And 64) = 64 Or (docAttr And 32) = 32 Or (docAttr And 4) = 4) Then
                                    '电子档，不包括二维plot，三维plot和关联三维
                                Else
                                    If MsgBox(ResourceComm.GetResourceInfo("M_whecheouimgdoc") & " [ " & strDocName & " ] ？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                                        ' A result of 1 means success, 2 gets the "already checked
                                        ' out or disused" message, and any other value is reported
                                        ' as a failure.
                                        arlRet = objDoc.CheckOut(strDocName, docType, g_PdmSystem.CurUser, CStr(DocVer), docClass)
                                        If arlRet = 1 Then
                                            '更新到相应的版本! DOCVER
                                            PartCommFunc.UpdatePartToDocVersion(sourceId, newVersion, strDocName, DocVer + 1)

                                            '检出图文档成功时---写日志

                                            BrlCommFunc.SaveToLog(strDocName, strDocName, docClass, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_cheouimgfiledoc"), True)

                                            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & strDocName & " ] " & ResourceComm.GetResourceInfo("M_checkoutcom"), MsgBoxStyle.Information)
                                        ElseIf arlRet = 2 Then
                                            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & strDocName & " ] " & ResourceComm.GetResourceInfo("M_alcheordiscantcheou"), MsgBoxStyle.Information)
                                        Else
                                            MsgBox(ResourceComm.GetResourceInfo("M_cheouimgdocu") & " [ " & strDocName & " ] " & ResourceComm.GetResourceInfo("M_exeocuchefail"), MsgBoxStyle.Information)
                                        End If
                                    End If
                                End If

                            Next
                        End If
                    End If


                Else
                    MsgBox(errstr)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stays on the last page when already there, but still refills the list.
    ''' </summary>
    Private Sub NextPageToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextPageToolStripButton.Click
        If curPage < totPage Then
            curPage = CShort(curPage + 1)
        End If
        FillLv()
        SetToolbar()
    End Sub

    ''' <summary>
    ''' Switches between paged and show-all display and always goes back to page 1. The tooltip
    ''' names the other mode, which the next click switches to.
    ''' </summary>
    Private Sub PageStatusToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageStatusToolStripButton.Click
        disbypage = Not disbypage
        If disbypage Then
            curPage = 1
            ' Paging restores the counts from clsparts. In show-all mode FillLv sets PageSize to
            ' Count itself.
            totPage = clsparts.PageCount
            PageSize = clsparts.PageSize
            PageStatusToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        Else
            curPage = 1
            totPage = 1
            PageStatusToolStripButton.ToolTipText = ResourceComm.GetResourceInfo("M_pageview")
        End If
        FillLv()
        SetToolbar()
    End Sub


    Private Sub LastPageToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastPageToolStripButton.Click
        ' Jumps to the final page and refills it.
        curPage = totPage
        FillLv()
        SetToolbar()
    End Sub

    Private Sub FirtPageToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirtPageToolStripButton.Click
        ' Goes back to page 1 and refills it.
        curPage = 1
        FillLv()
        SetToolbar()
    End Sub

    Private Sub PrePageToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrePageToolStripButton.Click
        ' Stays on page 1 when already there, but still refills the list.
        If curPage > 1 Then
            curPage = curPage - 1
        End If
        FillLv()
        SetToolbar()
    End Sub

    ''' <summary>
    ''' Asks for a new part-revision query, and an empty return ends the handler. Otherwise the new
    ''' SQL becomes strSqlSource, so later resizes and deletes run it again. partType is set to 0 so
    ''' FillLv fills the list, and the page counters are reset before filling.
    ''' </summary>
    Private Sub Query_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Query.Click
        Dim sqlQuery As String

        sqlQuery = UilCommFunc.QueryString("partrevision", ResourceComm.GetResourceInfo("l"), "")
        If sqlQuery = "" Then Exit Sub

        partType = 0
        strSqlSource = sqlQuery
        clsparts = New Evvovo.FenmeNo.BRL.Common.PDMObjects
        clsparts.Init(strSqlSource)
        clsparts.PageSize = UilCommFunc.GetDisplayLineNum(lvPart)
        curPage = 1
        totPage = 1
        FillLv()
        SetToolbar()
    End Sub
    Private Sub ExitWin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitWin.Click
        Me.Close()
    End Sub
    Private Sub Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Copy.Click
        Dim ObjId As String
        Dim ObjVer As String
        Dim ObjFolderId As String
        ObjVer = ""
        ObjId = ""
        If GetIdAndVer(ObjId, ObjVer) = False Then Exit Sub
        Dim folder As New BRL.Folder.PDMFolder
        ' The part's folder id is needed because IfHasObjRight2 checks right 1 for that folder
        ' before CopyPart is called.
        ObjFolderId = folder.GetFolderId(ObjId, "PartMaster")
        If g_RightClass.IfHasObjRight2("PartMaster", ObjId, 1, CInt(ObjFolderId), "1") Then
            UilPartCommFunc.CopyPart(ObjId, CInt(ObjVer), True, False, True, "")
        Else
            MsgBox(ResourceComm.GetResourceInfoReplace("M_CopyFailNoCreaAutho"), MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the focused part after checking right 8 and asking for confirmation. The delete and
    ''' its log entry share one transaction that runs only when DelPart returns an empty string. Any
    ''' other result cancels the transaction, and "cancel" is left without a message.
    ''' </summary>
    Private Sub Del_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Del.Click
        Dim sID As String
        Dim sVer As String
        Dim strErr As String
        Try
            If GetIdAndVer(sID, sVer) = False Then Exit Sub

            '检查权限
            If Not g_RightClass.IfHasObjRight("partmaster", sID, 8, sVer) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToDelPart"), MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If MsgBox(ResourceComm.GetResourceInfoReplace("M_DelPartDestProdStru"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor


            Evvovo.FenmeNo.DEL.Common.AccessDatabase.StartTransTasks()
            strErr = PartCommFunc.DelPart(sID, CInt(sVer))
            '删除部件时报告
            If strErr = "" Then
                ' Reads the name cell of the focused row before the list is refilled, so the log
                ' gets the deleted part's name.
                BrlCommFunc.SaveToLog(sID, lvPart.FocusedItem.SubItems(lvPart.Columns("name").Index).Text, ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_delpartallver"), True)

                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteTransTasks()
            Else
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.CancelTransTasks()
                If strErr <> "cancel" Then
                    MsgBox(strErr)
                End If
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            ' The query is run again so the deleted part drops out. An empty result clears the
            ' list and returns here.
            clsparts = New PDMObjects
            clsparts.Init(strSqlSource)
            clsparts.PageSize = CShort(UilCommFunc.GetDisplayLineNum(lvPart))
            If clsparts.Count < 1 Then
                lvPart.Items.Clear()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            FillLv()
            SetToolbar()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Fills id and ver from the focused row and returns True. id comes from the item text, and ver
    ''' from after the last "__" in the Tag, so "part__P100__3" gives "3". With no focused row it
    ''' shows a prompt to select a line and returns False. An exception returns False with no
    ''' message.
    ''' </summary>
    Private Function GetIdAndVer(ByRef id As String, ByRef ver As String) As Boolean
        Try

            If (lvPart.FocusedItem Is Nothing) Then
                GetIdAndVer = False
                MsgBox(ResourceComm.GetResourceInfo("M_PFirstSeletheLine"), MsgBoxStyle.Information)
                Exit Function
            End If
            Dim sTag As String = lvPart.FocusedItem.Tag.ToString()
            id = lvPart.FocusedItem.Text
            ver = Mid(sTag, InStrRev(sTag, "__", -1, CompareMethod.Binary) + 2)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Acts on the focused row's status text after checking right 512 against version "1". An
    ''' effective row is refused when a higher version exists and otherwise gets a fixed notice. A
    ''' disused row is unsealed and shown as effective again. Any other status gets the "not
    ''' effective" message. Runtime errors show their description.
    ''' </summary>
    Private Sub Disuse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Disuse.Click
        Dim sID As String
        Dim sVer As String
        On Error GoTo lb_err
        If GetIdAndVer(sID, sVer) = False Then Exit Sub
        Dim sStatus As String = lvPart.FocusedItem.SubItems(lvPart.Columns("status").Index).Text
        '没有权限

        If Not g_RightClass.IfHasObjRight("partmaster", sID, 512, "1") Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToDisPart"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If (sStatus = ResourceComm.GetResourceInfo("M_effect")) Then
            Dim iMaxVer As Integer
            iMaxVer = PartCommFunc.GetPartMaxVer(sID)
            If iMaxVer > CInt(sVer) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_ThePartHasHversion"), MsgBoxStyle.Information)
                Exit Sub
            End If
            MsgBox("试用版不支持此功能", MsgBoxStyle.Information)
        ElseIf sStatus = ResourceComm.GetResourceInfo("C_disuse") Then
            ' Writes status "1", which FillLv maps to the effective text, so the cell set below
            ' matches what a refill would show.
            PartCommFunc.UpdatePartStatus(sID, "1")
            MsgBox(ResourceComm.GetResourceInfo("M_UnsealedSucc"), MsgBoxStyle.Information)
            lvPart.FocusedItem.SubItems(lvPart.Columns("status").Index).Text = ResourceComm.GetResourceInfo("M_effect")
        Else
            MsgBox(ResourceComm.GetResourceInfoReplace("M_ThePartNoEffect"), MsgBoxStyle.Information)
        End If
        Exit Sub
lb_err:
        MsgBox(Err.Description)

    End Sub
    ''' <summary>
    ''' Each of these four handlers only shows the same fixed notice.
    ''' </summary>
    Private Sub AllSingle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllSingle.Click
        MsgBox("试用版不支持此功能", MsgBoxStyle.Information)
    End Sub
    Private Sub AllMulti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllMulti.Click
        MsgBox("试用版不支持此功能", MsgBoxStyle.Information)
    End Sub
    Private Sub NewSingle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NewSingle.Click
        MsgBox("试用版不支持此功能", MsgBoxStyle.Information)
    End Sub
    Private Sub NewMulti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NewMulti.Click
        MsgBox("试用版不支持此功能", MsgBoxStyle.Information)
    End Sub
    Private Sub Check_Click(ByVal eventSender As System.Object, ByVal EventArgs As System.EventArgs) Handles Check.Click
        CheckOut()
    End Sub
    ''' <summary>
    ''' Opens the version window as a modal dialog, passing only the part id and not the row's
    ''' version.
    ''' </summary>
    Private Sub VersionShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VersionShow.Click
        Dim objid As String
        Dim vershow As FrmVersionshow
        If lvPart.FocusedItem Is Nothing Then Exit Sub
        objid = lvPart.FocusedItem.Text
        vershow = New FrmVersionshow
        vershow.Id = objid
        vershow.ShowDialog()
    End Sub
    Private Sub View_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles View.Click
        Dim strid As String
        Dim strVer As String
        Dim sListTag As String
        Dim result As Boolean
        If GetIdAndVer(strid, strVer) = False Then Exit Sub
        sListTag = CStr(lvPart.FocusedItem.Tag)
        ' When the row's Tag is exactly "grp" or "fun", version 0 is used for the rights check and
        ' the view.
        If sListTag = "grp" Or sListTag = "fun" Then
            strVer = "0"
        End If

        If g_RightClass.IfHasObjRight("partmaster", strid, 2, strVer) = False Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToViewPartStru"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Needs right 2. The structure view is opened with this form's MdiParent, and a False
        ' result is reported.
        result = UilPartCommFunc.ViewPS(0, strid, CInt(strVer), True, Me.MdiParent, False)
        If result = False Then
            MsgBox(ResourceComm.GetResourceInfo("M_CantViewProStru"), MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub

    Private Sub ToolStripMenuItemCopyPartId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopyPartId.Click
        ' The clipboard is cleared first, so an empty strCopyLV leaves it empty.
        My.Computer.Clipboard.Clear()
        If strCopyLV = "" Then
            Exit Sub
        End If
        My.Computer.Clipboard.SetText(strCopyLV)
    End Sub

    ''' <summary>
    ''' Builds one String array per selected row and raises RelatePart with all of them. Disused
    ''' rows are left out and listed in a message instead. The event is raised even when every
    ''' selected row was disused and the collection is empty.
    ''' </summary>
    Private Sub ToolStripMenuItemRel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRel.Click
        Dim itmClick As System.Windows.Forms.ListViewItem
        Dim objIndex As Integer
        Dim aryOutput() As String
        Dim aryObjects As Collection
        Dim disuseStr As String

        aryObjects = New Collection

        disuseStr = ""

        For objIndex = 0 To lvPart.SelectedItems.Count - 1
            itmClick = lvPart.SelectedItems.Item(objIndex)
            If itmClick.SubItems(lvPart.Columns("status").Index).Text = ResourceComm.GetResourceInfo("C_disuse") Then
                disuseStr = disuseStr & itmClick.Text & vbLf
            Else
                ' ReDim makes a new array for each row, so the entries added to the collection do
                ' not share storage. The slots are 0 id, 1 version, 2 type caption, 3
                ' "PartMaster", 4 name, 5 create time, 6 status, 7 holder code. Slot 8 is never
                ' set.
                ReDim aryOutput(8)
                aryOutput(0) = itmClick.Text
                aryOutput(1) = itmClick.SubItems(lvPart.Columns("version").Index).Text
                aryOutput(2) = ResourceComm.GetResourceInfo("l")
                aryOutput(3) = "PartMaster"
                aryOutput(4) = itmClick.SubItems(lvPart.Columns("name").Index).Text
                aryOutput(5) = itmClick.SubItems(lvPart.Columns("createtime").Index).Text
                aryOutput(6) = itmClick.SubItems(lvPart.Columns("status").Index).Text
                aryOutput(7) = itmClick.SubItems(lvPart.Columns("holder").Index).Text
                If aryOutput(7) <> "" Then
                    ' Cuts the "code(name)" text from FillLv back to the code, so "u01(xyz)"
                    ' becomes "u01".
                    aryOutput(7) = Mid(aryOutput(7), 1, InStr(aryOutput(7), "(") - 1)
                End If
                aryObjects.Add(aryOutput)
            End If
        Next

        If disuseStr <> "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_TheObjHasbeenDisNoRel") & "：" & ControlChars.CrLf & disuseStr, MsgBoxStyle.Information)
        End If

        RaiseEvent RelatePart(aryObjects)
    End Sub
    '调整LIST
    Private Sub frmPartList_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ResizeLvPart()
    End Sub
    ''' <summary>
    ''' Public so other code can rebuild the list. It runs the query again, sets the page size to
    ''' the visible row count, and keeps curPage within the new page count; page 5 with a new
    ''' PageCount of 3 becomes 3. On Error Resume Next ignores failures, and an empty result leaves
    ''' the list as it was.
    ''' </summary>
    Public Sub ResizeLvPart()
        On Error Resume Next
        clsparts = New PDMObjects
        clsparts.Init(strSqlSource)
        If clsparts.Count > 0 Then
            clsparts.PageSize = UilCommFunc.GetDisplayLineNum(lvPart)
            If curPage > clsparts.PageCount Then curPage = clsparts.PageCount
            FillLv()
            SetToolbar()
        End If
    End Sub
    '结构比较
    Private frmPsmCompare As FrmProductStructureCompare
    Private Sub Compare_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Compare.Click
        Dim sPartId As String
        Dim sPartVer As String
        If GetIdAndVer(sPartId, sPartVer) = False Then Exit Sub
        If g_RightClass.IfHasObjRight("partmaster", sPartId, 2, sPartVer) = False Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToViewPartStru"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If g_FunctionConfig.HasView Then
            If g_RightClass.IfHasObjRight("view" & g_View.CurViewName, g_View.CurViewName, 2, "1") = False Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoPermisToView") & " [" & g_View.CurViewName & "] " & ResourceComm.GetResourceInfo("M_AuthoNoProStruCompare"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' Needs a column keyed "EvvovoObjectId" in the part properties.
        Dim sObjectId As String = lvPart.FocusedItem.SubItems(lvPart.Columns("EvvovoObjectId").Index).Text
        If frmPsmCompare Is Nothing Then
            frmPsmCompare = New FrmProductStructureCompare
            frmPsmCompare.PartId1 = sPartId
            frmPsmCompare.PartObjectId1 = sObjectId
            frmPsmCompare.PartVer1 = CShort(sPartVer)
            frmPsmCompare.MdiParent = Me.MdiParent
            frmPsmCompare.Show()
        ElseIf frmPsmCompare.IsDisposed Then
            frmPsmCompare = New FrmProductStructureCompare
            frmPsmCompare.PartId1 = sPartId
            frmPsmCompare.PartObjectId1 = sObjectId
            frmPsmCompare.PartVer1 = CShort(sPartVer)
            frmPsmCompare.MdiParent = Me.MdiParent
            frmPsmCompare.Show()
        Else
            frmPsmCompare.PartId2 = sPartId
            frmPsmCompare.PartObjectId2 = sObjectId
            frmPsmCompare.PartVer2 = CShort(sPartVer)
            frmPsmCompare.cboCompareOrder.Items.Add(sObjectId & "__" & CShort(sPartVer))
            frmPsmCompare.cboCompareOrder.Tag = sPartId '选中此项时比较窗口从 Tag 读回第二个零件
            frmPsmCompare.cboCompareOrder.Text = sObjectId & "__" & CShort(sPartVer)
            frmPsmCompare.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Opens the system documents linked to the focused part at its listed version.
    ''' </summary>
    Private Sub ToolStripMenuItemSysDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSysDoc.Click
        Dim objid As String
        Dim strVer As String
        If GetIdAndVer(objid, strVer) = False Then Exit Sub
        UilDocCommFunc.ViewObjSysDoc(objid, CInt(strVer), "PartMaster", ResourceComm.GetResourceInfo("l"))

    End Sub

    ''' <summary>
    ''' Finds the workflow instance for the focused part version and opens its view with
    ''' UilDocCommFunc.MarkDoc as the document callback. An empty workflow id gets a message
    ''' instead.
    ''' </summary>
    Private Sub ViewMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMark.Click
        Dim sId As String
        Dim sVer As String
        If GetIdAndVer(sId, sVer) = False Then Exit Sub
        Dim wfid As String
        wfid = WorkFlowCommFunc.GetWorkFlowId("PartMaster", sId, CInt(sVer))
        If wfid = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_objnorelproins"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim pProcDoc As Evvovo.FenmeNo.UIL.WorkFlow.FrmBrowser.MarkDocDelegate = New Evvovo.FenmeNo.UIL.WorkFlow.FrmBrowser.MarkDocDelegate(AddressOf UilDocCommFunc.MarkDoc)
        Evvovo.FenmeNo.UIL.WorkFlow.WorkFlowEditor.WorkFlowInstanceView(wfid, pProcDoc, "PartMaster", sId)

    End Sub


End Class

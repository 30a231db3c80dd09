' 文件说明：建立一对象浏览器，显示类型对象，用户可以浏览类型数据
'
Imports Evvovo.FenmeNo
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl.EditStyle

Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm

Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.Common.Function
Imports DevExpress.XtraTreeList
Imports Evvovo.FenmeNo.BRL.UserControl

''' <summary>
''' A form that lists the records of one class in a list view, split into pages sized to the rows
''' the list can show, and returns the selected ids or runs workflow actions on them. Init stores
''' the filter and options and fills the class drop-down. Load then builds columns from the class
''' properties (InitLvBrowser), measures the page size, loads the rows and page count (GetData) and
''' fills the current page (ShowData). Paging buttons only move m_curPage and call ShowData and
''' SetToolbar2. A class switch, a query or a resize rebuilds or reloads through the same chain. All
''' of these share m_baseDataSet, m_whereClause, m_curPage, m_PageCount and PageSize. Context menus
''' act on the focused row for workflow instances, step instances and workflow templates, and OK
''' copies the selected item texts into the caller's collection.
''' </summary>
Public Class FrmBrowser
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private Const moduleName As String = "Form.Browser"
    Private Const BorderSize As Integer = 4     '窗体边界宽度

    Public m_dblColse As Boolean	' 双击时是否关闭窗体的标记, 另, 默认的双击行为是调出视图，如要改变则写事件响应函数，置此标记为真即可
    ''' <summary>
    ''' Collection supplied by the caller; OkEvent adds the selected ids to it only when it is not
    ''' Nothing, otherwise OK just closes the form.
    ''' </summary>
    Public m_SelectedObjects As Collection	' 选择的对象
    Public m_DblClick As Boolean
    ''' <summary>
    ''' When true, choosing a class from the drop-down opens the query dialog instead of loading
    ''' every record of that class.
    ''' </summary>
    Public b_query As Boolean        '是否查询标志
    ''' <summary>
    ''' ReadOnly_Renamed opens the workflow form with IsShowPopup False; any other mode opens it
    ''' with IsShowPopup True.
    ''' </summary>
    Public m_editmode As EditModeEnum
    Private m_ClsID As String
    ''' <summary>
    ''' Filter text given to ObjectFactory; GetData drops anything before its first "where", and a
    ''' query replaces it.
    ''' </summary>
    Private m_whereClause As String
    Private m_queried As Boolean     ' m_whereClause holds the filter of a query on m_ClsID
    ''' <summary>
    ''' Set by Init only in select mode: the initial filter without its first five characters, later
    ''' joined with " and " to every query filter.
    ''' </summary>
    Private objectSelect As String
    ''' <summary>
    ''' Bit flags from OpenObjOption: OOOdblEdit hides the OK button and OOOmultipleSelect turns on
    ''' multi-select in the list.
    ''' </summary>
    Private m_options As Integer
    ''' <summary>
    ''' When false, the open-workflow menu item (and so a double click on a workflow row) acts as OK
    ''' instead of opening the designer.
    ''' </summary>
    Private m_bDbclick As Boolean
    ''' <summary>
    ''' Applied to the list by InitLvBrowser; Init sets it to Details, which is the view in which
    ''' columns are shown.
    ''' </summary>
    Private m_ViewMode As System.Windows.Forms.View
    ''' <summary>
    ''' True shows one page at a time, false shows all rows; Toolbar2_Whole toggles it.
    ''' </summary>
    Private m_ViewPage As Boolean
    Private m_PageCount As Integer
    ''' <summary>
    ''' One-based page shown by ShowData; a class switch sets it to 0 so GetData can bring it back
    ''' into range.
    ''' </summary>
    Private m_curPage As Integer
    ''' <summary>
    ''' Rows loaded by GetData and read page by page by ShowData; ResizeLvBrowser reloads only while
    ''' it exists and holds rows.
    ''' </summary>
    Private m_baseDataSet As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
    ''' <summary>
    ''' Rows per page, taken from how many lines the list can show; GetData divides the record count
    ''' by it.
    ''' </summary>
    Private PageSize As Integer

    Public SelectMod As Boolean		' 是否选择模式, True时不允许排序
    Public isSelWkfReadOnly As Boolean      ''流程模板选择时，弹出只读窗口
    Public bPopMenu As Boolean      '右键菜单有效性   2010-1-6
    Private Const keyOK As String = "OK"
    Private Const keyCancel As String = "Cancel"
    ''' <summary>
    ''' Image key given to every list item.
    ''' </summary>
    Private Const keyObject As String = "icoObject"

    Public queryString As String
    Public ModelEdit As Boolean

    '定义代理
    Public Delegate Function MarkDocDelegate(ByVal clsId As String, ByVal docId As String, ByVal docVer As String, ByVal wkfIns As String, ByVal wkfStepIns As String, ByVal bAllowModal As Boolean, ByVal isPostil As Boolean, ByVal isPart As Boolean) As Form
    ''' <summary>
    ''' Callback set by RegisterDelegateForCallback and handed to WorkFlowInstanceView when an
    ''' instance is viewed; it stays Nothing if no callback is registered.
    ''' </summary>
    Private delegateMarkDoc As MarkDocDelegate

    ''' <summary>
    ''' One designer form reused by every open; it is created again when it is Nothing or has been
    ''' disposed.
    ''' </summary>
    Private workflowForm As FrmWorkflow '流程图业务窗体

    ''' <summary>
    ''' Class whose records are listed; Load builds columns and the query from it, so it needs a
    ''' value before the form loads.
    ''' </summary>
    Property ClassId() As String
        Get
            Return m_ClsID
        End Get
        Set(ByVal ClassId1 As String)
            Me.m_ClsID = ClassId1
        End Set
    End Property

    ''' <summary>
    ''' Stores the callback that ToolStripMenuItemLook_Click passes on to the instance viewer.
    ''' </summary>
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As MarkDocDelegate)
        delegateMarkDoc = delegateInstance
    End Sub

    ''' <summary>
    ''' Called before the form is shown. Stores the filter, options and double-click flag, starts in
    ''' paged Details view, sets up the OK and Cancel buttons, and fills the class drop-down.
    ''' SelectMod has to be set before this call for objectSelect to be filled.
    ''' </summary>
    Public Sub Init(ByVal classWhereClause As String, ByVal whereClause As String, ByVal options As Integer, Optional ByVal doubleClick As Boolean = False)
        m_whereClause = whereClause
        If SelectMod Then
            ' Right keeps all but the first five characters, so "where state='x'" becomes "
            ' state='x'", ready to follow " and " in QueryClick.
            objectSelect = Microsoft.VisualBasic.Right(whereClause, Len(whereClause) - 5)
        End If
        m_options = options
        m_bDbclick = doubleClick

        m_ViewPage = True
        m_ViewMode = System.Windows.Forms.View.Details

        With Me.tbToolbar
            .Items.Item(keyOK).Visible = ((m_options And OpenObjOption.OOOdblEdit) = 0)
            ' Cancel reads "cancel" while OK is shown and "exit" when OK is hidden.
            .Items.Item(keyCancel).Text = IIf(.Items.Item(keyOK).Visible, ResourceComm.GetResourceInfo("C_cancel"), ResourceComm.GetResourceInfo("C_exit"))
            ' Both branches give index 10, so the Cancel image is the same in either case.
            .Items.Item(keyCancel).ImageIndex = IIf(.Items.Item(keyOK).Visible, 10, 10)
        End With

        '初始化查询类型
        Dim classDef4Query As New ClassDef
        ' Each class row matching classWhereClause becomes one drop-down item whose Name is the
        ' class id, which ClassSelect_DropDownItemClicked reads back as the new m_ClsID.
        classDef4Query.DbSelect(classWhereClause)
        With ClassSelect.DropDownItems
            Do While Not classDef4Query.EOF
                .Add(classDef4Query.Name).Name = classDef4Query.Id
                classDef4Query.MoveNext()
            Loop
        End With
        ' Released once the loop has copied the names and ids into the menu items.
        classDef4Query.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the rows for m_ClsID under m_whereClause, works out the page count, brings m_curPage
    ''' into range and refreshes the paging buttons; it does not touch the list itself.
    ''' </summary>
    Private Sub GetData()
        '如果是流程和节点实例浏览器就默认按时间排序
        If (m_ClsID = "wkfIns" Or m_ClsID = "stpIns") And m_whereClause = "" Then
            m_whereClause = "order by createtime desc"
        End If
        Dim wherePos As Integer
        ' Text before the first "where" is cut off: "select * from x where a=1" becomes "where
        ' a=1". A clause with no "where", such as the default sort order, is kept whole.
        wherePos = InStr(1, m_whereClause, "where")
        If wherePos > 0 Then
            m_whereClause = Mid(m_whereClause, wherePos)
        End If
        m_baseDataSet = WorkFlowCommFunc.ObjectFactory(m_ClsID, m_whereClause)

        If m_ViewPage Then
            ' The page count rounds up: 45 records at 20 per page give 3 pages, and 0 records give
            ' 0 pages.
            m_PageCount = System.Math.Ceiling(m_baseDataSet.RecordCount / PageSize)
            ' A page at or past the end moves to the last page; any other page, including 0 after
            ' a class switch, goes back to 1. So a reload while on page 2 of 3 shows page 1, but
            ' on page 3 of 3 it stays on 3.
            If m_curPage >= m_PageCount Then
                m_curPage = m_PageCount
            Else
                m_curPage = 1
            End If
        Else
            m_PageCount = 1
            m_curPage = 1
        End If
        SetToolbar2()
    End Sub

    ''' <summary>
    ''' Fills the list from m_baseDataSet, starting at the first row of m_curPage. Paged mode stops
    ''' after PageSize rows, while whole mode reads to the end. Cells are read by column Name, which
    ''' InitLvBrowser sets to the property code, so the columns must match m_ClsID before this runs.
    ''' </summary>
    Private Sub ShowData()
        Dim isOverdue As Boolean
        Dim classapplicable As String, classapplicablename As String
        Dim docTypeName As String
        Dim columnIndex As Integer
        Dim lvItem As ListViewItem
        Dim k As Integer
        Dim cellValue As Object
        Dim columnParam As String, columnValue As String
        Dim strCreator As String
        Dim indexItem As Integer
        Dim indexFor As Integer

        ' Redraw is held until EndUpdate, so the list does not repaint once per added row.
        lvBrowser.BeginUpdate()
        lvBrowser.Items.Clear()

        If m_ViewPage Then
            ' The label shows the total, the page count, the page size and the current page,
            ' joined from resource strings.
            lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") & m_baseDataSet.RecordCount & ResourceComm.GetResourceInfo("C_workspaceObject") & "," & ResourceComm.GetResourceInfo("M_devide") & m_PageCount & ResourceComm.GetResourceInfo("M_EveryPage") & PageSize & ResourceComm.GetResourceInfo("M_tiao") & "," & ResourceComm.GetResourceInfo("M_di") & m_curPage & ResourceComm.GetResourceInfo("M_Page")
        Else
            lblobjcount.Text = ResourceComm.GetResourceInfo("M_total") & m_baseDataSet.RecordCount & ResourceComm.GetResourceInfo("C_workspaceObject")
        End If

        With m_baseDataSet
            ' Row offset of the page: page 3 with 20 rows per page starts at row 40; whole mode
            ' uses page 1, so row 0.
            .MoveCurrentRow((m_curPage - 1) * PageSize)
            Do While Not .EOF
                ' The first column becomes the item text, which the OK, delete, view, pause and
                ' open actions later use as the object's id.
                lvItem = lvBrowser.Items.Add(.CurrentDataRow().Item(lvBrowser.Columns(0).Name).ToString, keyObject)
                isOverdue = False
                '计算是否超时
                If (LCase(Trim(m_ClsID)) = "wkfins") Then
                    If (.CurrentDataRow("state").ToString = "运行") Then
                        If (DateDiff(DateInterval.Minute, CDate(.CurrentDataRow("EstEndTime")), CDate(DelCommFunc.DatNow())) > 0) Then
                            isOverdue = True
                        End If
                    End If
                End If
                ' Step instances use the same test, but only while in the ready state literal.
                If (LCase(Trim(m_ClsID)) = "stpins") Then
                    If (.CurrentDataRow("state").ToString = "就绪") Then
                        If (DateDiff(DateInterval.Minute, CDate(.CurrentDataRow("EstEndTime")), CDate(DelCommFunc.DatNow())) > 0) Then
                            isOverdue = True
                        End If
                    End If
                End If

                ' Column 0 is already the item text, so sub-items start from column 1 and are
                ' added in column order.
                For columnIndex = 1 To lvBrowser.Columns.Count - 1
                    cellValue = .CurrentDataRow().Item(lvBrowser.Columns(columnIndex).Name)
                    columnValue = IIf(IsDBNull(cellValue), "", cellValue)
                    ' Any value containing the text "2000-" is shown blank, whatever the column.
                    columnValue = IIf(InStr(columnValue, "2000-") > 0, "", columnValue)
                    columnParam = LCase(lvBrowser.Columns(columnIndex).Name)
                    ' The cell holds ids each followed by "@". Each id is replaced by its document
                    ' type name, or kept as it is when GetTypeName returns empty, and the results
                    ' are joined with commas: "a@b@" gives "NameA,NameB".
                    If LCase(lvBrowser.Columns(columnIndex).Name) = "classapplicable" Then
                        classapplicablename = ""
                        Do While columnValue <> ""
                            k = InStr(1, columnValue, "@")
                            If k Then
                                classapplicable = Strings.Left(columnValue, k - 1)
                                docTypeName = GlobalDefine.Define.g_DocType.GetTypeName(classapplicable)
                                If docTypeName = "" Then
                                    classapplicablename = classapplicablename + classapplicable + ","
                                Else
                                    classapplicablename = classapplicablename + docTypeName + ","
                                End If
                                columnValue = Mid(columnValue, k + 1)
                            End If
                        Loop
                        ' Drops the comma left after the last name.
                        If classapplicablename.Length > 0 Then classapplicablename = Mid(classapplicablename, 1, classapplicablename.Length - 1)
                        columnValue = classapplicablename
                    End If
                    ' And binds tighter than Or, so this covers the prj manager column and the
                    ' actor or creator columns of tsk and wkf; such ids show as "id(name)".
                    If LCase(m_ClsID) = "prj" And columnParam = "manager" Or LCase(m_ClsID) = "tsk" And (columnParam = "actor" Or columnParam = "creator") Or LCase(m_ClsID) = "wkf" And (columnParam = "actor" Or columnParam = "creator") Then
                        If columnValue = "" Then
                            lvItem.SubItems.Add("")
                        Else
                            strCreator = columnValue
                            lvItem.SubItems.Add(strCreator & "(" & GlobalDefine.Define.g_Person.GetPsnName(strCreator) & ")")
                        End If
                    ElseIf (LCase(m_ClsID) = "wkfins" And (columnParam = "actor" Or columnParam = "creator")) Then
                        If columnValue = "" Then
                            lvItem.SubItems.Add("")
                        Else
                            strCreator = columnValue
                            indexItem = InStrRev(strCreator, "@")
                            If indexItem > 0 Then
                                strCreator = Mid(strCreator, indexItem + 1)
                            End If
                            lvItem.SubItems.Add(columnValue & "(" & GlobalDefine.Define.g_Person.GetPsnName(strCreator) & ")")
                        End If
                    Else
                        ' Other date values are rewritten as "yyyy-MM-dd HH:mm:ss"; the person
                        ' columns above are not.
                        If IsDate(columnValue) Then
                            columnValue = Format(CDate(columnValue), "yyyy-MM-dd HH:mm:ss")
                        End If
                        lvItem.SubItems.Add(columnValue)
                    End If
                Next
                If isOverdue Then
                    lvItem.ForeColor = Color.Red
                End If

                .MoveNext()
                ' Only paged mode counts rows, so whole mode runs until the data set reaches its
                ' end.
                If m_ViewPage Then
                    indexFor = indexFor + 1
                    If indexFor >= PageSize Then Exit Do
                End If
            Loop
        End With

        lvBrowser.EndUpdate()
    End Sub

    Private Sub frmBrowser_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()
        InitLvBrowser()
        ' Computed before GetData, which divides the record count by it; after the columns, as Mono measures no rows in a list without them.
        PageSize = GetDisplayLineNum(lvBrowser)
        ' GetData has to run before ShowData, which reads the data set, page and page count that
        ' GetData sets.
        GetData()
        ShowData()
    End Sub


    ''' <summary>
    ''' Sets the captions, tooltips and images from the resource strings; nothing here depends on
    ''' the class or its data.
    ''' </summary>
    Private Sub InitText()
        Me.ClassSelect.Text = ResourceComm.GetResourceInfo("C_objclass")
        Me.ClassSelect.ToolTipText = ResourceComm.GetResourceInfo("C_seleviewobjcla")
        Me.query.Text = ResourceComm.GetResourceInfo("C_select")
        Me.OK.Text = ResourceComm.GetResourceInfo("C_confirm")
        Me.Cancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Toolbar2_Bottom.ToolTipText = ResourceComm.GetResourceInfo("C_Bottompage")
        Me.Toolbar2_NextPage.ToolTipText = ResourceComm.GetResourceInfo("C_NextPage")
        Me.Toolbar2_PrePage.ToolTipText = ResourceComm.GetResourceInfo("C_prepage")
        Me.Toolbar2_Top.ToolTipText = ResourceComm.GetResourceInfo("C_FirstPage")
        Me.Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        Me.lblobjcount.Text = ResourceComm.GetResourceInfo("t")

        Me.ToolStripMenuItemSwitch.Text = ResourceComm.GetResourceInfo("C_transferred")
        Me.ToolStripMenuItemDel.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.ToolStripMenuItemLook.Text = ResourceComm.GetResourceInfo("C_lookovercont")
        Me.ToolStripMenuItemOutputPostil.Text = ResourceComm.GetResourceInfo("C_expannotation")

        Me.ToolStripMenuItemStatusChange.Text = ResourceComm.GetResourceInfo("C_statetrans")
        Me.ToolStripMenuItemPause.Text = ResourceComm.GetResourceInfo("C_pause")

        Me.ToolStripMenuItemWkfOpen.Text = ResourceComm.GetResourceInfo("C_open")
        Me.ToolStripMenuItemWkfDel.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.TsbExport.Text = ResourceComm.GetResourceInfo("C_ExportData")

        Me.ClassSelect.Image = ResourceComm.GetResourceImage("ICO_ObjClass")
        Me.query.Image = ResourceComm.GetResourceImage("ICO_Query")
        Me.OK.Image = ResourceComm.GetResourceImage("ICO_Exit")
        Me.TsbExport.Image = ResourceComm.GetResourceImage("ICO_Excel")
        Me.Cancel.Image = ResourceComm.GetResourceImage("ICO_DeleteBK")
        Me.Toolbar2_Bottom.Image = ResourceComm.GetResourceImage("ICO_Bottompage")
        Me.Toolbar2_NextPage.Image = ResourceComm.GetResourceImage("ICO_NextPage")
        Me.Toolbar2_PrePage.Image = ResourceComm.GetResourceImage("ICO_PrePage")
        Me.Toolbar2_Top.Image = ResourceComm.GetResourceImage("ICO_FirstPage")
        Me.Toolbar2_Whole.Image = ResourceComm.GetResourceImage("ICO_PageDisplay")
    End Sub

    ''' <summary>
    ''' Clears the list, including its columns, and adds one column for each class property whose
    ''' Attr has none of the bits of the mask 608 and whose code is neither "status" nor "业务中". The
    ''' column key is the property code and the header is its display name.
    ''' </summary>
    Private Sub InitLvBrowser()
        Dim allProps As ClassProps
        With Me.lvBrowser
            .Clear()
            .View = m_ViewMode
            ' Multi-select is on only when the OOOmultipleSelect bit is set in the options.
            .MultiSelect = ((m_options And OpenObjOption.OOOmultipleSelect) = OpenObjOption.OOOmultipleSelect)
        End With

        allProps = ClassDesign.ClassAllProps(m_ClsID)
        ' An error while reading the properties is raised again to the caller with the same error
        ' number.
        On Error GoTo ErrHandle
        Do While Not allProps.EOF
            If ((allProps.Attr And 608) = 0) And (LCase(Trim(allProps.Prop)) <> "status") And (LCase(Trim(allProps.Prop)) <> "业务中") Then
                lvBrowser.Columns.Add(allProps.Prop, allProps.Name)
            End If
            allProps.MoveNext()
        Loop
        Exit Sub
ErrHandle:
        Err.Raise(Err.Number)
    End Sub

    ''' <summary>
    ''' Switches the list to the clicked class and reloads it, either through a query when b_query
    ''' is set or by rebuilding the columns and loading every record.
    ''' </summary>
    Private Sub ClassSelect_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ClassSelect.DropDownItemClicked
        ' A query's filter belongs to its class, so the new class loads without it.
        If m_queried Then m_whereClause = "" : m_queried = False
        m_ClsID = e.ClickedItem.Name
        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_viewall") & e.ClickedItem.Text
        Me.ClassSelect.Text = e.ClickedItem.Text
        ' The drop-down control's Name is set to the class id.
        Me.ClassSelect.Name = m_ClsID
        ' With records present, page 0 becomes page 1 in GetData; with none, it stays 0 because 0
        ' is not below a page count of 0.
        m_curPage = 0
        If b_query Then
            ' If the query dialog returns nothing, QueryClick has already cleared the list and set
            ' the new class's columns, and it stops without loading rows.
            QueryClick()
        Else
            InitLvBrowser()
            GetData()
            ShowData()
        End If
    End Sub

    Private Sub query_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles query.Click
        QueryClick()
    End Sub

    ''' <summary>
    ''' Rebuilds the columns, asks for a filter through the query dialog for the class, and loads
    ''' and shows the matching rows. An empty answer stops after the list has been cleared. In
    ''' select mode the initial selection filter is joined to the query, and m_queried marks the
    ''' filter so that a class switch drops it.
    ''' </summary>
    Private Sub QueryClick()
        Dim clsName As String
        Dim strWhere As String
        InitLvBrowser()
        clsName = BrlCommFunc.GetClassName(m_ClsID)
        strWhere = UilCommFunc.QueryString(m_ClsID, clsName)
        If strWhere = "" Then Exit Sub
        ' Measured again before GetData divides the record count by it.
        PageSize = GetDisplayLineNum(lvBrowser)
        ' ShowData's own BeginUpdate and EndUpdate nest inside this pair, so the list repaints
        ' only at the end.
        lvBrowser.BeginUpdate()
        If SelectMod Then
            m_whereClause = strWhere & " and " & objectSelect
        Else
            m_whereClause = strWhere
        End If
        m_queried = True
        GetData()
        ShowData()
        ' The filter is kept, so GetData called later from ResizeLvBrowser loads the class with it.
        lvBrowser.EndUpdate()
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        OkEvent()
    End Sub

    ''' <summary>
    ''' Adds the text of every selected item to the caller's collection and then closes the form;
    ''' the collection's contents are the result the caller reads.
    ''' </summary>
    Private Sub OkEvent()
        Dim objctitem As ListViewItem

        If Not (m_SelectedObjects Is Nothing) Then
            For Each objctitem In lvBrowser.SelectedItems
                ' Person, group and organisation ids are wrapped by MakeOid, while other classes
                ' add the plain id. Every selected item is added.
                If m_ClsID = "psn" Or m_ClsID = "wkg" Or m_ClsID = "org" Then
                    m_SelectedObjects.Add(ClassDesign.MakeOid(m_ClsID, Trim(objctitem.Text)))
                Else
                    m_SelectedObjects.Add(Trim(objctitem.Text))
                End If
            Next
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Paging off disables all four navigation buttons. Paging on disables First and Previous on
    ''' page 1 and Last and Next on the last page, so page 1 of 1 disables all four.
    ''' </summary>
    Private Sub SetToolbar2()
        If Not m_ViewPage Then
            Toolbar2_Top.Enabled = False
            Toolbar2_PrePage.Enabled = False
            Toolbar2_Bottom.Enabled = False
            Toolbar2_NextPage.Enabled = False
            Exit Sub
        Else
            Toolbar2_Top.Enabled = True
            Toolbar2_PrePage.Enabled = True
            Toolbar2_Bottom.Enabled = True
            Toolbar2_NextPage.Enabled = True

            If m_curPage = 1 Then
                Toolbar2_Top.Enabled = False
                Toolbar2_PrePage.Enabled = False
            End If
            If m_curPage = m_PageCount Then
                Toolbar2_Bottom.Enabled = False
                Toolbar2_NextPage.Enabled = False
            End If
        End If
    End Sub

    Private Sub Toolbar2_Whole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar2_Whole.Click
        ' Both modes restart at page 1, and the tooltip names the mode the next click switches to.
        ' The data is not reloaded; ShowData only reads the rows it already has differently.
        m_ViewPage = Not m_ViewPage
        If m_ViewPage Then
            m_curPage = 1
            Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("C_showall")
        Else
            m_curPage = 1
            Toolbar2_Whole.ToolTipText = ResourceComm.GetResourceInfo("M_pageview")
        End If
        ShowData()
        SetToolbar2()
    End Sub

    Private Sub Toolbar2_NextPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar2_NextPage.Click
        ' Next stops at the last page, so on page 3 of 3 it shows page 3 again.
        If m_curPage < m_PageCount Then m_curPage = m_curPage + 1
        ShowData()
        SetToolbar2()
    End Sub

    Private Sub Toolbar2_PrePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar2_PrePage.Click
        If (m_curPage > 1) Then m_curPage = m_curPage - 1
        ShowData()
        SetToolbar2()
    End Sub

    Private Sub Toolbar2_Top_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar2_Top.Click
        m_curPage = 1
        ShowData()
        SetToolbar2()
    End Sub

    Private Sub Toolbar2_Bottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toolbar2_Bottom.Click
        ' Jumps to the page count computed by the last GetData.
        m_curPage = m_PageCount
        ShowData()
        SetToolbar2()
    End Sub

    ''' <summary>
    ''' In select mode a double click confirms the selection. Otherwise the action depends on the
    ''' window caption: the instance captions open the instance view, the workflow and template
    ''' captions open the designer, and any other caption does nothing.
    ''' </summary>
    Private Sub lvBrowser_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvBrowser.DoubleClick
        If SelectMod Then
            OkEvent()
            Exit Sub
        End If

        If (Me.Text = ResourceComm.GetResourceInfo("C_wfinssele")) Or (Me.Text = ResourceComm.GetResourceInfo("C_viewallwfins")) Then
            ToolStripMenuItemLook.PerformClick()
        Else
            If (Me.Text = ResourceComm.GetResourceInfo("C_viewallworkflow")) Or (Me.Text = ResourceComm.GetResourceInfo("C_workflowsele")) Or (Me.Text = ResourceComm.GetResourceInfo("C_wftemsele")) Or (Me.Text = ResourceComm.GetResourceInfo("C_viewallwftem")) Then
                ToolStripMenuItemWkfOpen.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right click assigns a context menu only when a row has focus and bPopMenu is set. The menu
    ''' depends on the class, and its items are adjusted to the focused row's state cell; classes
    ''' other than the three below get no menu.
    ''' </summary>
    Private Sub lvBrowser_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvBrowser.MouseUp
        If lvBrowser.FocusedItem Is Nothing Then
            Exit Sub
        End If
        If e.Button = MouseButtons.Right Then '显示菜单
            '2010-1-6 添加新需求：没有权限的用户只能浏览
            If Not bPopMenu Then
                Exit Sub
            Else
                lvBrowser.ContextMenuStrip = Nothing
                Dim State As String = lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("state").Index).Text
                If m_ClsID = "wkfIns" Then
                    ' In either of these two state literals the status-change item and its
                    ' separator are hidden.
                    If (State = "已初始化" Or State = "完成") Then
                        Me.ToolStripSeparator1.Visible = False
                        Me.ToolStripMenuItemStatusChange.Visible = False
                    Else
                        Me.ToolStripSeparator1.Visible = True
                        Me.ToolStripMenuItemStatusChange.Visible = True
                    End If
                    ' A paused instance shows the resume caption, and the pause handler passes
                    ' that caption on as the command.
                    If State = "暂停" Then
                        Me.ToolStripMenuItemPause.Text = ResourceComm.GetResourceInfo("C_recover")
                    Else
                        Me.ToolStripMenuItemPause.Text = ResourceComm.GetResourceInfo("C_pause")
                    End If
                    lvBrowser.ContextMenuStrip = ContextMenuStripWkfIns
                ElseIf m_ClsID = "stpIns" Then
                    If State = "就绪" Then
                        Me.ToolStripMenuItemSwitch.Enabled = True
                    Else
                        Me.ToolStripMenuItemSwitch.Enabled = False
                    End If
                    lvBrowser.ContextMenuStrip = ContextMenuStripStpIns
                ElseIf m_ClsID = "wkf" Then
                    lvBrowser.ContextMenuStrip = ContextMenuStripWkf
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, all selected workflow instances are deleted inside one global
    ''' transaction. The list items are removed only after the commit; on any error the transaction
    ''' is rolled back, the message is shown and the list stays as it was.
    ''' </summary>
    Private Sub ToolStripMenuItemDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDel.Click
        Dim item As ListViewItem
        Dim indexFor As Integer
        Dim currentItem As String = ""
        If MsgBox(ResourceComm.GetResourceInfo("M_delete") & ResourceComm.GetResourceInfo("M_ma") & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            '删除对象
            Me.Cursor = Cursors.WaitCursor
            AccessDatabase.StartGlobalTransaction()
            Try
                For indexFor = lvBrowser.SelectedItems.Count - 1 To 0 Step -1
                    item = lvBrowser.SelectedItems(indexFor)
                    currentItem = item.Text
                    WorkFlowCommFunc.DeleteWorkFlowInstance(currentItem)
                Next
                AccessDatabase.CommitGlobalTransaction()
                '删除对应的列表项
                For indexFor = lvBrowser.SelectedItems.Count - 1 To 0 Step -1
                    lvBrowser.Items.Remove(lvBrowser.SelectedItems(indexFor))
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
                AccessDatabase.RollbackGlobalTransaction()
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ToolStripMenuItemLook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemLook.Click
        Dim frmTemp As System.Windows.Forms.Form
        ' The focused item's text is used as the instance id; the registered callback and this
        ' form's MDI parent go along with it.
        WorkFlowEditor.WorkFlowInstanceView(lvBrowser.FocusedItem.Text, delegateMarkDoc, "", "", Me.MdiParent)
    End Sub

    '暂停
    Private Sub ToolStripMenuItemPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemPause.Click
        Dim wkfInstance As WorkFlowInstance
        Dim currentState As String
        Dim strCreator As String
        Dim indexChar As Integer

        '把状态转化为指令
        currentState = ToolStripMenuItemPause.Text
        ' The creator cell as written by ShowData, such as "a@u1(Name)", is lowercased, cut before
        ' "(" and after the last "@", leaving "u1" to compare with the lowercased current user.
        strCreator = LCase(lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("creator").Index).Text)
        indexChar = InStr(1, strCreator, "(")
        If indexChar > 0 Then
            strCreator = Mid(strCreator, 1, indexChar - 1)
        End If
        indexChar = InStrRev(strCreator, "@")
        If indexChar > 0 Then
            strCreator = Mid(strCreator, indexChar + 1)
        End If
        If LCase(Define.g_PdmSystem.CurUser) <> strCreator Then
            MsgBox(ResourceComm.GetResourceInfo("M_wfinsstatracre"), MsgBoxStyle.Information)
            Exit Sub
        End If
        '开始事务
        AccessDatabase.StartGlobalTransaction()
        Try
            '读取流程实例
            wkfInstance = New WorkFlowInstance
            ' Single quotes in the id are doubled so that it stays one SQL string literal.
            wkfInstance.DbSelect("where id ='" & Replace(lvBrowser.FocusedItem.Text, "'", "''") & "'")

            '转化流程实例状态
            wkfInstance.TransformState(currentState)

            BrlCommFunc.SaveToLog(lvBrowser.FocusedItem.Text, "", ResourceComm.GetResourceInfo("C_wfinstence"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_statustranas") & currentState, True, "")
            '提交事务
            AccessDatabase.CommitGlobalTransaction()

            ' After the commit the state cell is updated in place rather than reloaded: resume
            ' shows the run text, pause shows the pause text.
            If currentState = ResourceComm.GetResourceInfo("C_recover") Then
                lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("state").Index).Text = ResourceComm.GetResourceInfo("C_run")
            Else
                lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("state").Index).Text = ResourceComm.GetResourceInfo("C_pause")
            End If
        Catch ex As Exception
            '回退事务
            AccessDatabase.RollbackGlobalTransaction()
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub ToolStripMenuItemSwitch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSwitch.Click
        Dim sendPackagesTo As FrmSendPackTo
        Dim dlgret As DialogResult
        Dim psn As String
        Dim nodIns As StepInstance
        Dim stpidname As String
        Dim stpidid As String
        stpidname = lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("step").Index).Text
        stpidid = Mid(stpidname, 1, InStr(1, stpidname, ".") - 1)

        stpidname = lvBrowser.FocusedItem.Text
        nodIns = New StepInstance
        nodIns.DbSelect("where id ='" & Replace(stpidname, "'", "''") & "'")
        If nodIns.RecordCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_thisflowhaveerr"), MsgBoxStyle.Information)
            Exit Sub
        End If
        '担当者是组织时，不能转移
        If Mid(nodIns.Actor, 1, 5) = "@org@" Then
            MsgBox(ResourceComm.GetResourceInfo("M_fstepleaderisorg"), MsgBoxStyle.Information)

        Else
            sendPackagesTo = New FrmSendPackTo
            ' The first five characters of the actor cell are dropped, the same length as the
            ' "@org@" prefix checked above, and the rest becomes the dialog's current person.
            sendPackagesTo.currentPsn = Mid(lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("actor").Index).Text, 6)

            dlgret = sendPackagesTo.ShowDialog()
            ' Cancelling the dialog leaves the step's actor unchanged.
            If dlgret = Windows.Forms.DialogResult.Cancel Then Exit Sub
            psn = sendPackagesTo.SendPsn

            nodIns.Actor = ClassDesign.MakeOid("psn", psn)
            nodIns.Update()
            MsgBox(ResourceComm.GetResourceInfo("M_stepsucctrans") & psn, MsgBoxStyle.Information)
            lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("actor").Index).Text = ClassDesign.MakeOid("psn", psn)
        End If

    End Sub

    '删除流程模板
    Private Sub ToolStripMenuItemWkfDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemWkfDel.Click
        Dim strName As String
        Dim strCreator As String
        strName = lvBrowser.FocusedItem.Text
        '删除流程模板时，首先判断是否存在未完成的流程实例，表示这个流程模板正在使用中，不满足删除条件
        If WorkFlowCommFunc.IsExistRunningWorkFlowInstance(strName) Then
            MsgBox(ResourceComm.GetResourceInfo("M_WorkFlowTemExistUncompleteInstanceRelNoDel"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' ShowData writes wkf actors as "id(name)", so a cell beginning with the current user
        ' followed by "(" marks a template of the current user.
        strCreator = lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("actor").Index).Text
        If strCreator.StartsWith(Define.g_PdmSystem.CurUser & "(") Or (Define.g_PdmSystem.CurUser = "sa") Then
            If MsgBox(ResourceComm.GetResourceInfo("M_delete") & ResourceComm.GetResourceInfo("M_ma") & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Cursor = System.Windows.Forms.Cursors.WaitCursor
                AccessDatabase.StartGlobalTransaction()
                ' Template rows and their class rights go in one transaction. On failure it rolls
                ' back and shows the error, and the list item stays.
                Try
                    Dim wkfTemplates As New WorkFlows
                    wkfTemplates.DbSelect("where id='" & Replace(strName, "'", "''") & "'")
                    wkfTemplates.Delete()
                    Define.g_RightClass.DeleteClassRight(strName)
                    AccessDatabase.CommitGlobalTransaction()
                    lvBrowser.Items.Remove(lvBrowser.FocusedItem)
                Catch ex As System.Exception
                    AccessDatabase.RollbackGlobalTransaction()
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                Finally
                    Cursor = System.Windows.Forms.Cursors.Default
                End Try
            End If
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_OnlyAllowToDelSelfCreateTemOrSaDel"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Opens the annotation export for the focused workflow instance, but only when its state cell
    ''' equals the completed text and at least one text annotation exists for it.
    ''' </summary>
    Private Sub ToolStripMenuItemOutputPostil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOutputPostil.Click
        Dim postilOutForm As FrmPostilOut
        Dim postil As TextPostil
        Dim wkfInstanceId As String
        '没有焦点所在的行则退出
        If lvBrowser.FocusedItem Is Nothing Then
            Return
        End If
        '状态必须是"完成",才能导出
        If ((lvBrowser.FocusedItem.SubItems(lvBrowser.Columns("state").Index).Text) <> ResourceComm.GetResourceInfo("C_complete")) Then
            MsgBox(ResourceComm.GetResourceInfo("M_currwfnotcomoptai"), MsgBoxStyle.Information)
            Return
        End If
        postil = New TextPostil
        wkfInstanceId = Trim(lvBrowser.FocusedItem.Text)
        ' Annotations are matched on the wkfIns column with the trimmed item text.
        postil.DbSelect("where wkfIns = '" & Replace(wkfInstanceId, "'", "''") & "'")
        If postil.RecordCount > 0 Then
            postilOutForm = New FrmPostilOut
            postilOutForm.WkfInstance = wkfInstanceId
            postilOutForm.ObjPostil = postil
            postilOutForm.ShowDialog(Me)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_notxtannoinfor"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub FrmBrowser_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeLvBrowser()
    End Sub

    ''' <summary>
    ''' Measures the page size again and reloads and redraws the list. It does nothing until data
    ''' has been loaded and while the last load returned no rows. Any error in these steps is
    ''' skipped and the next statement runs.
    ''' </summary>
    Public Sub ResizeLvBrowser()
        On Error Resume Next
        If Not m_baseDataSet Is Nothing Then
            If m_baseDataSet.DataSetRows.Count > 0 Then
                PageSize = GetDisplayLineNum(lvBrowser)
                GetData()
                ShowData()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the focused workflow in the designer form, reusing one open designer. When
    ''' double-click opening is off it acts as OK instead, and when m_dblColse is set this form
    ''' closes afterwards.
    ''' </summary>
    Private Sub ToolStripMenuItemWkfOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemWkfOpen.Click
        If Not m_bDbclick Then
            OkEvent()
            Exit Sub
        End If
        Dim wkfid As String
        Dim bPopup As Boolean

        wkfid = lvBrowser.FocusedItem.Text

        If m_editmode = EditModeEnum.ReadOnly_Renamed Then
            bPopup = False
        Else
            bPopup = True
        End If

        ' Both branches build the same new designer as an MDI child of this form's parent,
        ' maximized, with the popup setting from the edit mode.
        If workflowForm Is Nothing Then
            workflowForm = New FrmWorkflow
            workflowForm.IsShowPopup = bPopup
            workflowForm.MdiParent = Me.MdiParent
            workflowForm.Show()
            workflowForm.WindowState = FormWindowState.Maximized
        ElseIf workflowForm.IsDisposed Then
            workflowForm = New FrmWorkflow
            workflowForm.IsShowPopup = bPopup
            workflowForm.MdiParent = Me.MdiParent
            workflowForm.Show()
            workflowForm.WindowState = FormWindowState.Maximized
        End If
        ' Brings the designer forward before the workflow is loaded into it.
        workflowForm.Select()

        workflowForm.LoadWorkflow(wkfid)
        If m_dblColse Then
            Me.Close()
        End If
    End Sub

#Region "导出当前数据"
    ''' <summary>
    ''' Exports the rows currently in the list, which in paged mode is only the visible page, to an
    ''' Excel file. It does nothing when the list is empty or no file path is chosen.
    ''' </summary>
    Private Sub TsbExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExport.Click
        If lvBrowser.Items.Count = 0 Then
            Exit Sub
        End If
        Dim filePath As String
        filePath = GetFilePath(ResourceComm.GetResourceInfo("M_savefile"), ResourceComm.GetResourceInfo("M_flowseleruslist"), ResourceComm.GetResourceInfo("M_excel"), SaveFile)

        If filePath <> "" Then
            Call InputToExcel(filePath, lvBrowser)
        End If
    End Sub
#End Region
End Class

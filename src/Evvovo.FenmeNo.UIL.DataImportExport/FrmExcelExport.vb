' A form that lets the user pick an object category from a tree, list its records, and copy chosen
' columns into a new Excel workbook. On load, LoadTree builds the category tree, with LoopDocType
' adding nested document types. Selecting a leaf rebuilds the list view columns and colProp from
' that class's properties. The query button, or a double-click, fills rows by reading each
' column's property name from the result set. Export asks FrmSelAttr for a subset of colProp
' captions and matches them to column headers, so a leaf must be selected and queried first.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Resource

Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common

Public Class FrmExcelExport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Property display names keyed by property name. It is rebuilt on each leaf selection and
    ''' offered to FrmSelAttr as the exportable columns.
    ''' </summary>
    Dim colProp As Collection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Private Sub FrmExcelExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()

        LoadTree()
    End Sub
    Private Sub InitText()
        '初始化任务栏工具条
        Me.TsbQuery.Text = ResourceComm.GetResourceInfo("C_ConditionQuery")
        Me.TsbExport.Text = ResourceComm.GetResourceInfo("C_ExportData")
        Me.TsbExit.Text = ResourceComm.GetResourceInfo("C_exit")
        Me.GbSelection.Text = ResourceComm.GetResourceInfo("C_SltExportobj")
        Me.GbInfo.Text = ResourceComm.GetResourceInfo("C_ExportData")
        ' LoadTree uses images 0 to 9, so ImageList1 must hold at least ten images or these calls
        ' and the tree icons fail.
        ImageList1.Images.SetKeyName(8, ResourceComm.GetResourceInfo("M_staff") & ".ico")
        ImageList1.Images.SetKeyName(9, ResourceComm.GetResourceInfo("M_org") & ".ico")


        Me.Text = ResourceComm.GetResourceInfo("T_ObjDExport")
        TsbQuery.Image = ResourceComm.GetResourceImage("ICO_Query")
        TsbExport.Image = ResourceComm.GetResourceImage("ICO_Excel")
        TsbExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
    ''' <summary>
    ''' Depth-first recursion over document types. Each entry from GetDocType is a string array with
    ''' the id at index 0 and the caption at index 1. The id becomes the node key and is passed back
    ''' as the parent id, so recursion stops at a type with no subtypes.
    ''' </summary>
    Private Sub LoopDocType(ByVal nodDoc As TreeNode, ByVal superdocId As String)
        Dim colsecondDocId As Collection
        Dim i As Integer
        colsecondDocId = Define.g_DocType.GetDocType(superdocId)
        For i = 1 To colsecondDocId.Count
            nodDoc.Nodes.Add(CType(colsecondDocId(i), String())(0).ToString, CType(colsecondDocId(i), String())(1).ToString, 3, 3)
            ' The collection is 1-based and Nodes is 0-based, hence i - 1. This only reaches the
            ' new node because nodDoc starts with no children.
            nodDoc.Nodes.Item(i - 1).Tag = ResourceComm.GetResourceInfo("t")
            Call LoopDocType(nodDoc.Nodes.Item(i - 1), CType(colsecondDocId(i), String())(0).ToString)
        Next i
    End Sub
    Private Sub LoadTree()
        Dim tnType, tnStys, tnCabinet, tnPrd, tnPrj As TreeNode
        Dim typeInfo(,) As String
        Dim i As Integer
        Dim prd As New PDMProduct
        TvObj.ImageList = ImageList1
        tnStys = New TreeNode(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_oidStyle"), 0, 0) '“所有类型”节点
        ' The root always has children, so selection and query ignore it.
        tnStys.Tag = "AllType"
        ' A node's Name is the class key passed to ClassAllProps and QueryString when it is a
        ' selected leaf. Its Tag carries the category caption.
        tnType = tnStys.Nodes.Add("partrevision", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("l"), 1, 1)
        tnType.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("l")
        tnCabinet = tnStys.Nodes.Add("pdmdocmaster", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_DwgClass"), 2, 2)
        tnCabinet.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("t")
        LoopDocType(tnCabinet, "")
        tnPrd = tnStys.Nodes.Add("AllPrd", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product"), 4, 4)
        tnPrd.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product")
        ' typeInfo is read as a 2-D array, with the id in row 1 and the caption in row 2, starting
        ' at column 1. For example, UBound 3 adds three product type nodes from columns 1 to 3.
        prd.GetPrdType(typeInfo)
        If Not (typeInfo Is Nothing) Then
            For i = 1 To UBound(typeInfo, 2)
                tnPrd.Nodes.Add(typeInfo(1, i).ToString, typeInfo(2, i).ToString, 5, 5)
                tnPrd.Nodes.Item(i - 1).Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product")
            Next
        End If
        ' Project and task nodes exist only when the function configuration enables projects.
        If Define.g_FunctionConfig.HasProject Then
            tnPrj = tnStys.Nodes.Add("prj", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Project"), 6, 6)
            tnPrj.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_Project")
            tnPrj = tnStys.Nodes.Add("tsk", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_task"), 7, 7)
            tnPrj.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_task")
        End If
        tnPrj = tnStys.Nodes.Add("psn", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff"), 8, 8)
        tnPrj.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_staff")
        tnPrj = tnStys.Nodes.Add("org", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_OrgStruc"), 9, 9)
        tnPrj.Tag = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_OrgStruc")
        TvObj.Nodes.Add(tnStys)
        TvObj.TopNode.Expand()
        ' Selecting the first child raises AfterSelect, so the list view already has columns when
        ' the form opens.
        TvObj.SelectedNode = TvObj.TopNode.Nodes.Item(0)
    End Sub

    Private Sub TsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExit.Click
        Me.Dispose()
    End Sub

    Private Sub TsbExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExport.Click
        Dim i, c As Integer
        Dim k As Integer
        Dim col As Collection
        Dim strFile As String = String.Empty
        ' Export needs rows from a prior query.
        If Me.LvData.Items.Count = 0 Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_PCheckExportD"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim frmSel As New FrmSelAttr
        frmSel.attrCol = Me.colProp
        frmSel.ShowDialog()
        If Not frmSel.IsOk Then
            frmSel.Dispose()
            Exit Sub
        End If
        col = New Collection
        ' The empty Collection is replaced at once. col holds the captions the user chose, in
        ' order.
        col = frmSel.attrSel
        frmSel.Dispose()
        Dim sFileName As String = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_savefile")
        ' The default name is the export text, the node caption, the data text and today's date,
        ' for example with suffix 2024-05-01.xls. An empty result means the dialog was cancelled.
        strFile = UilCommFunc.GetFilePath(sFileName, Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_Export") & Me.TvObj.SelectedNode.Text.ToString() & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_Data") & Format(Now(), "yyyy-MM-dd") & ".xls", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_excel"), SaveFile, True)
        If strFile = "" Then Exit Sub
        Dim xls As New Excel.ApplicationClass
        Dim book As Excel.Workbook = xls.Workbooks.Add
        Dim sht As Excel.Worksheet = CType(xls.ActiveSheet, Excel.Worksheet)
        sht.Name = "sheet1"
        xls.Visible = True
        ' From here, any failing Excel or cell call is silently skipped. Err is cleared just
        ' before SaveAs, so only a save error is reported.
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        xls.Cursor = Excel.XlMousePointer.xlWait
        For i = 1 To col.Count
            ' Row 1 holds the headers, and caption i goes in column i.
            CType(xls.Sheets("sheet1"), Excel.Worksheet).Cells(1, i) = col.Item(i)
        Next
        ' List row k goes to Excel row k + 2, so row 0 lands under the header. Each chosen caption
        ' is matched to the first column whose trimmed header text equals it. A caption with no
        ' match leaves that Excel column blank.
        For k = 0 To LvData.Items.Count - 1
            For i = 1 To col.Count
                For c = 0 To Me.LvData.Columns.Count - 1
                    If Me.LvData.Columns.Item(c).Text.Trim = col.Item(i).ToString.Trim Then
                        CType(xls.Sheets("sheet1"), Excel.Worksheet).Cells(k + 2, i) = Me.LvData.Items.Item(k).SubItems.Item(c).Text
                        Exit For
                    End If
                Next
            Next
        Next
        Err.Clear()
        book.SaveAs(strFile)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Information)
        End If
        ' The workbook stays open and visible in Excel. Only the references are dropped, and
        ' GC.Collect is forced to help release the COM objects.
        xls.Cursor = Excel.XlMousePointer.xlDefault
        sht = Nothing
        book = Nothing
        xls = Nothing
        GC.Collect()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TsbQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbQuery.Click
        Dim sql As String = String.Empty
        Dim lvi As ListViewItem
        Dim i, j As Integer
        Dim db As New Evvovo.FenmeNo.BRL.Common.PDMObjects
        Try
            ' Only leaf nodes run a query. An empty SQL string exits before the list is cleared.
            If Not Me.TvObj.SelectedNode.Nodes.Count > 0 Then
                sql = UilCommFunc.QueryString(Me.TvObj.SelectedNode.Name.Trim, Me.TvObj.SelectedNode.Tag.ToString, Me.TvObj.SelectedNode.Text.Trim)
                If sql = "" Then Exit Sub
                Me.LvData.Items.Clear()
                db.Init(sql)
                If db.EOF Then
                    ' With no records, the count label shows zero, because the list was just
                    ' cleared.
                    Me.LblCount.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_RDataRecords") & "：" & LvData.Items.Count & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_tiao")
                    MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                For i = 0 To db.Count - 1
                    ' Column Names are property names set in AfterSelect and are used as field
                    ' names. The first column becomes the item text and the rest become subitems,
                    ' so subitem index c equals column index c, which export relies on.
                    lvi = LvData.Items.Add(CObj(db.GetValue(LvData.Columns.Item(0).Name)).ToString.Trim)
                    For j = 1 To LvData.Columns.Count - 1
                        lvi.SubItems.Add(CObj(db.GetValue(LvData.Columns.Item(j).Name)).ToString.Trim)
                    Next
                    ' db.Count bounds the loop, and MoveNext advances once per row after all
                    ' columns are read.
                    db.MoveNext()
                Next
                Me.LblCount.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_RDataRecords") & "：" & LvData.Items.Count & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_tiao")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub TvObj_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvObj.AfterSelect
        Dim DsProp As ClassProps
        Try
            ' A parent node leaves the current columns and rows untouched.
            If Me.TvObj.SelectedNode.Nodes.Count > 0 Then Exit Sub
            Me.LvData.Items.Clear()
            Me.LvData.Columns.Clear()
            DsProp = Evvovo.FenmeNo.BRL.Common.ClassDesign.ClassAllProps(Me.TvObj.SelectedNode.Name.Trim)
            Me.colProp = New Collection
            While Not DsProp.EOF
                ' The product class property is shown under a different caption. colProp stores
                ' that caption too, so export matching still works.
                If DsProp.Name = ResourceComm.GetResourceInfo("M_ProductClsss") Then
                    DsProp.Name = ResourceComm.GetResourceInfo("C_produBclass")
                End If
                Me.LvData.Columns.Add(DsProp.Prop, DsProp.Name, 80)
                ' The key is the property name. A duplicate key throws, and the catch shows the
                ' message with the columns added so far kept.
                colProp.Add(DsProp.Name, DsProp.Prop, Nothing, Nothing)
                DsProp.MoveNext()
            End While
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub TvObj_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvObj.NodeMouseDoubleClick
        ' Double-clicking runs the same query as the toolbar button for the selected node.
        TsbQuery_Click(sender, e)
    End Sub

    Private Sub FrmExcelExport_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The split container fills the space between the tool strip and status strip, with fixed
        ' 30 and 10 pixel margins for the borders.
        SpContainer.Height = Me.Height - ToolStrip1.Height - StatusStrip1.Height - 30
        SpContainer.Top = ToolStrip1.Top + ToolStrip1.Height
        SpContainer.Width = Me.Width - 10
    End Sub
End Class

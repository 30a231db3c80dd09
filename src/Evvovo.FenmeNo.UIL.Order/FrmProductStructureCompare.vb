' Shows two product structures side by side and marks where they differ. Tv1 holds the caller's
' part version or order, and Tv2 holds the version or order picked in cboCompareOrder; IsOrder
' switches every step between part-version mode and order mode. Both trees load lazily: each node
' gets an empty placeholder child, and AfterExpand calls InitTv, which reads the node's Tag
' ("prt__…", "grp__…" or "fun__…") to fetch its children. While comparing, expanding a Tv1 node
' also loads its Tv2 partner, found by the same node Name, and ComparePsm rebuilds both child
' lists so that paired rows share a name and get colored. A separate path runs two reports into
' per-user "_compare1"/"_compare2" data, shows the returned differences in LvChange and can export
' them to Excel.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Order
Partial Public Class FrmProductStructureCompare
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "属性"
    ''' <summary>
    ''' Must be set by the caller before the form loads, together with the side-1 fields below. True
    ''' compares orders (OrderId1 with its product, status and time). False compares versions of one
    ''' part (PartId1, PartObjectId1 and PartVer1).
    ''' </summary>
    Public IsOrder As Boolean
    Public OrderId1 As String = ""
    Public ProductId1 As String
    Public OrderTime1 As String
    Public OrderStatusId1 As String
    ''' <summary>
    ''' PartId fields are used in node tags and part lookups, while PartObjectId fields are the text
    ''' shown in the trees and combo items; the same split holds for the side-2 fields.
    ''' </summary>
    Public PartId1 As String
    Public PartObjectId1 As String
    Public PartVer1 As Integer
    Public PartId2 As String
    Public PartObjectId2 As String
    Public PartVer2 As Integer
    ''' <summary>
    ''' Running key counters for nodes added to Tv1 and Tv2. InitTv receives them ByRef and advances
    ''' them, and ComparePsm resets them to 1 before it rebuilds child lists.
    ''' </summary>
    Private intKey1 As Integer
    ''' <summary>
    ''' Configuration conditions for side 1, created by InitCfg1; in part mode InitTv re-initializes
    ''' them on every expansion.
    ''' </summary>
    Private objCfg1 As ConfigurationCondition
    ''' <summary>
    ''' Mirrors ChkCfg1. When True, InitTv loads the specification stored under
    ''' "&lt;user&gt;_compare1" instead of the user's own conditions, and PrintBoms passes it to the
    ''' report.
    ''' </summary>
    Private bCfg1 As Boolean
    ''' <summary>
    ''' View value used to load side 1. It is set from CmbViewtype1 after a permission check, or
    ''' from the current view when views are switched off.
    ''' </summary>
    Private Viewtype1 As Integer
    ''' <summary>
    ''' Holds the rounded-up time from the side-1 date handler; PrintBoms overwrites it with the raw
    ''' picker text before running the report.
    ''' </summary>
    Private cfgDate1 As String
    Private intKey2 As Integer
    ''' <summary>
    ''' Unlike objCfg1, this field starts with an instance, so side 2 has an object even if InitCfg2
    ''' leaves it untouched.
    ''' </summary>
    Private objCfg2 As ConfigurationCondition = New ConfigurationCondition
    Private bCfg2 As Boolean
    Private Viewtype2 As Integer
    Private cfgDate2 As String
    Private OrderId2 As String = ""
    Private ProductId2 As String
    Private OrderStatusId2 As String
    Private OrderTime2 As String
    ''' <summary>
    ''' True between the start-compare and end-compare buttons. The expand and collapse handlers
    ''' mirror the other tree only while it is set.
    ''' </summary>
    Private bCompare As Boolean
    ''' <summary>
    ''' Compare round number, increased on each synchronized expansion and when comparing starts.
    ''' ComparePsm puts it in front of every rebuilt node name ("tt&lt;intKey&gt;&gt;&lt;n&gt;"), so
    ''' names from different rounds don't collide when Find pairs nodes across the trees.
    ''' </summary>
    Private intKey As Integer
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub

    '-------------------------事件-------------------------------
#Region "选择对比的订单-修改框的内容"
    ''' <summary>
    ''' Loads the chosen comparison target as the single root of Tv2. Tv2 is cleared first, so an
    ''' empty selection leaves the second tree blank.
    ''' </summary>
    Private Sub cboCompareOrder_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboCompareOrder.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Me.Tv2.Nodes.Clear()
        If Trim(Me.cboCompareOrder.Text) = "" Then
            Me.Cursor = Cursors.Default
            Return
        End If

        If IsOrder Then
            ' In order mode the combo text is the order id. The lines after GetOrderInfo read
            ' OrderTime2, PartId2 and PartVer2, so they depend on that call filling those fields.
            OrderId2 = Trim(Me.cboCompareOrder.Text)
            BrlOrder.GetOrderInfo(OrderId2, ProductId2, PartId2, PartVer2, OrderStatusId2, OrderTime2)
            DTPicker2.Text = OrderTime2
            ChkDate2.Checked = True
        Else
            Dim intIndex As Integer
            Dim tmpString As String
            ' Items here come from InitCbo as "objectId__version", with the part id kept in the
            ' combo's Tag. For "A100__3", intIndex = 5, PartObjectId2 = "A100" and PartVer2 = 3,
            ' because the substring is converted implicitly. Text without "__" makes intIndex 0,
            ' and Mid then fails on a negative length.
            tmpString = Trim(Me.cboCompareOrder.Text)
            intIndex = InStr(1, tmpString, "__")
            Me.PartId2 = CType(Me.cboCompareOrder.Tag, String)
            Me.PartObjectId2 = Mid(tmpString, 1, intIndex - 1)
            Me.PartVer2 = Mid(tmpString, intIndex + 2)
            ' The picker starts at the chosen version's creation time. Date filtering is switched
            ' on only for a version older than the part's highest one, so the latest version is
            ' read without a date limit.
            Me.DTPicker2.Text = PartCommFunc.GetPartCreateTime(PartId2, PartVer2)
            If PartVer2 <> PartCommFunc.GetPartMaxVer(PartId2) Then
                ChkDate2.CheckState = CheckState.Checked
            Else
                ChkDate2.CheckState = CheckState.Unchecked
            End If
        End If
        ' The root gets key "tv1" and a Tag ending in "@1" (quantity 1), matching InitRoot1, so
        ' both roots share the Name that Find uses to pair them. InitCfg2 runs first so that
        ' objCfg2 is ready before the root can be expanded.
        Me.intKey2 = 1
        InitCfg2()
        Dim node As TreeNode
        node = Me.Tv2.Nodes.Add("tv" & intKey2, Me.PartObjectId2 & "__" & Me.PartVer2, "parts", "parts")
        node.Tag = "prt__" & Me.PartId2 & "__" & Me.PartVer2 & "@1"
        Me.intKey2 = Me.intKey2 + 1
        ' Selecting the root is what ToolStripButtonCompare_Click checks before it allows a
        ' comparison.
        Me.Tv2.SelectedNode = node
        ' This empty child is only a placeholder that makes the root expandable; InitTv clears it
        ' on the first expansion.
        Me.Tv2.Nodes(node.Index).Nodes.Add("tv" & Me.intKey2, "")
        Me.Cursor = Cursors.Default
    End Sub
#End Region


#Region "选择配置"
    ''' <summary>
    ''' Checking the box opens the configuration dialog under the id "&lt;user&gt;_compare1". InitTv
    ''' later reads the specification saved under that same id with "00". The dialog result is not
    ''' checked. Unchecking only clears the flag, so the next expansion falls back to the user's own
    ''' conditions.
    ''' </summary>
    Private Sub ChkCfg1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkCfg1.CheckStateChanged
        If Me.ChkCfg1.CheckState = CheckState.Checked Then
            bCfg1 = True
            Dim frm As Evvovo.FenmeNo.UIL.Configuration.FrmCFGStatus = New Evvovo.FenmeNo.UIL.Configuration.FrmCFGStatus
            frm.CompareID = g_PdmSystem.CurUser & "_compare1"
            frm.IsCompare = True
            frm.IsView = True
            frm.ShowDialog(Me)
        Else
            bCfg1 = False
        End If
    End Sub

    ''' <summary>
    ''' Same as ChkCfg1 for side 2, using the id "&lt;user&gt;_compare2".
    ''' </summary>
    Private Sub ChkCfg2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkCfg2.CheckStateChanged
        If Me.ChkCfg2.CheckState = CheckState.Checked Then
            bCfg2 = True
            Dim frm As Evvovo.FenmeNo.UIL.Configuration.FrmCFGStatus = New Evvovo.FenmeNo.UIL.Configuration.FrmCFGStatus
            frm.CompareID = g_PdmSystem.CurUser & "_compare2"
            frm.IsCompare = True
            frm.IsView = True
            frm.ShowDialog(Me)
        Else
            bCfg2 = False
        End If
    End Sub
#End Region

#Region "选择视图"
    ''' <summary>
    ''' Accepts a view only if g_RightClass grants right 2 on "view&lt;name&gt;". Otherwise it warns
    ''' and puts back the name of the view already held in Viewtype1, so Viewtype1 changes only to a
    ''' permitted view. Empty text is ignored.
    ''' </summary>
    Private Sub CmbViewtype1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbViewtype1.SelectedIndexChanged
        Dim viewName As String

        viewName = Trim(Me.CmbViewtype1.Text)
        If viewName = "" Then
            Return
        End If

        ' ''权限判断
        If g_RightClass.IfHasObjRight("view" & viewName, viewName, 2, "1") = False Then
            MsgBox(ResourceComm.GetResourceInfo("M_NoPermisToView") & " [" & viewName & "] " & ResourceComm.GetResourceInfo("M_permission"), MsgBoxStyle.Information)
            Me.CmbViewtype1.Text = g_View.GetNameFromValue(Me.Viewtype1)
            Return
        End If

        Me.Viewtype1 = g_View.GetValueFromName(viewName)
    End Sub
    ''' <summary>
    ''' Same permission rule for side 2. On refusal the combo shows the view still held in
    ''' Viewtype2.
    ''' </summary>
    Private Sub CmbViewtype2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbViewtype2.SelectedIndexChanged
        Dim viewName As String

        viewName = Trim(Me.CmbViewtype2.Text)
        If viewName = "" Then
            Return
        End If

        ' ''权限判断
        If g_RightClass.IfHasObjRight("view" & viewName, viewName, 2, "1") = False Then
            MsgBox(ResourceComm.GetResourceInfo("M_NoPermisToView") & " [" & viewName & "] " & ResourceComm.GetResourceInfo("M_permission"), MsgBoxStyle.Information)
            Me.CmbViewtype2.Text = g_View.GetNameFromValue(Me.Viewtype2)
            Return
        End If

        Me.Viewtype2 = g_View.GetValueFromName(viewName)
    End Sub

    ''' <summary>
    ''' Re-resolves Tv2's root to the part version that was in effect at the picked time. It does
    ''' nothing until a comparison target has been loaded into Tv2.
    ''' </summary>
    Private Sub DTPicker2_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker2.EditValueChanged
        Dim intIndex As Integer
        Dim partId As String
        Dim partVer As Integer
        If Me.Tv2.Nodes.Count = 0 Then
            Return
        End If
        Dim dat As Date = CDate(Me.DTPicker2.Text)
        Dim cfgDay As String
        ' Rounds the time up to the start of the next minute. For example, 14:37:20 becomes
        ' 14:38:00. At minute 59, AddHours(1) carries into the next hour, so 14:59 gives 15:00:00,
        ' and AddHours also rolls the day at 23:59. Month, day and hour are written without zero
        ' padding.
        If dat.Minute < 59 Then
            cfgDay = CStr(dat.Year) & "-" & CStr(dat.Month) & "-" & CStr(dat.Day) & " " & CStr(dat.Hour) & ":" & CStr(dat.Minute + 1) & ":00"
        Else
            Dim nextHour As Date = dat.AddHours(1)
            cfgDay = CStr(nextHour.Year) & "-" & CStr(nextHour.Month) & "-" & CStr(nextHour.Day) & " " & CStr(nextHour.Hour) & ":00:00"
        End If
        ' The root text's first segment is the object id; the effective version is looked up by
        ' the part id.
        intIndex = InStr(1, Me.Tv2.Nodes(0).Text, "__")
        partId = Mid(Me.Tv2.Nodes(0).Text, 1, intIndex - 1)
        ' A result of 0 means the part had no version in effect by that time. The message is shown
        ' and the root keeps its old version.
        partVer = PartCommFunc.GetPartEffVer(Me.PartId2, cfgDay)
        If partVer = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("l") + " [ " + partId + " ] " + ResourceComm.GetResourceInfo("M_BeforeTimeNotFoundPResetTime"), MsgBoxStyle.Exclamation)
            Return
        End If
        ' Collapsing first means the next expansion calls InitTv again, which drops the old
        ' children and loads those of the new version. The new Tag ends in "@" with no quantity,
        ' which InitTv still parses because it only searches for the "@".
        Me.Tv2.Nodes(0).Collapse()
        Me.Tv2.Nodes(0).Text = partId & "__" & CStr(partVer)
        Me.Tv2.Nodes(0).Tag = "prt__" & Me.PartId2 & "__" & CStr(partVer) & "@"
        Me.cfgDate2 = cfgDay
    End Sub
#End Region

#Region "加载"
    Private Sub FrmProductStructureCompare_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' InitText must run before the order branch, which overrides the title and Label1 text
        ' that it sets.
        InitText()

        If IsOrder Then
            Me.Text = ResourceComm.GetResourceInfo("M_OrderStructureCompare")
            Me.Label1.Text = ResourceComm.GetResourceInfo("M_CurrentOrder") + "：" + OrderId1
        Else
            ' Part mode hides both order labels and packs each row of controls from the left,
            ' placing each control 5 or 10 pixels after the right edge of the previous one.
            Me.Label1.Visible = False
            Me.Label2.Visible = False
            Me.ChkDate1.Left = 5
            Me.DTPicker1.Left = Me.ChkDate1.Left + Me.ChkDate1.Width + 5
            Me.CmbViewtype1.Left = Me.DTPicker1.Left + Me.DTPicker1.Width + 10
            Me.ChkCfg1.Left = Me.CmbViewtype1.Left + Me.CmbViewtype1.Width + 10
            Me.cboCompareOrder.Left = 5
            Me.ChkDate2.Left = Me.cboCompareOrder.Left + Me.cboCompareOrder.Width + 10
            Me.DTPicker2.Left = Me.ChkDate2.Left + Me.ChkDate2.Width + 5
            Me.CmbViewtype2.Left = Me.DTPicker2.Left + Me.DTPicker2.Width + 10
            Me.ChkCfg2.Left = Me.CmbViewtype2.Left + Me.CmbViewtype2.Width + 10
        End If

        ' InitRoot1 builds Tv1 from the caller's fields before InitCbo fills the target list and
        ' InitLv adds the difference columns.
        InitRoot1()
        InitCbo()
        InitLv()

        intKey = 1

        ' With views enabled, both combos are filled and set to the current view name. In that
        ' case only the SelectedIndexChanged handlers assign Viewtype1 and Viewtype2, applying
        ' their permission check. Without views, both sides use the current view value directly.
        If g_FunctionConfig.HasView Then
            Me.CmbViewtype1.Visible = True
            Me.CmbViewtype2.Visible = True
            UilCommFunc.InitComboBoxView(Me.CmbViewtype1)
            UilCommFunc.InitComboBoxView(Me.CmbViewtype2)
            Me.CmbViewtype1.Text = g_View.CurViewName
            Me.CmbViewtype2.Text = g_View.CurViewName
        Else
            Me.CmbViewtype1.Visible = False
            Me.CmbViewtype2.Visible = False
            Me.Viewtype1 = g_View.CurViewValue
            Me.Viewtype2 = g_View.CurViewValue
        End If

        ' Order mode hides the configuration boxes. InitCfg1 and InitCfg2 build the configuration
        ' from the order status instead, and InitTv skips its configuration step for orders.
        If g_FunctionConfig.HasConfigure Then
            If IsOrder Then
                Me.ChkCfg1.Visible = False
                Me.ChkCfg2.Visible = False
            Else
                Me.ChkCfg1.Visible = True
                Me.ChkCfg2.Visible = True
            End If
        Else
            Me.ChkCfg1.Visible = False
            Me.ChkCfg2.Visible = False
        End If
    End Sub

#End Region

#Region "初始化Text"
    Private Sub InitText()
        ' Every caption and image comes from a resource key, so visible texts are changed there
        ' rather than in this code.
        ToolStripButtonCompare.Text = ResourceComm.GetResourceInfo("M_StartCompare")
        ToolStripButtonCompareEnd.Text = ResourceComm.GetResourceInfo("M_EndCompare")
        ToolStripButtonOutput.Text = ResourceComm.GetResourceInfo("M_ShowDifferences")
        ToolStripButtonOutputToExcel.Text = ResourceComm.GetResourceInfo("M_OutputDifferences")
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        ToolStripStatusLabel1.Text = ResourceComm.GetResourceInfo("M_RedSubPartDifferentBlueNumberDifferentGreenVersionDifferent")

        Me.ChkCfg1.Text = ResourceComm.GetResourceInfo("M_config")
        Me.Label1.Text = ResourceComm.GetResourceInfo("M_CurrentOrder") + "："
        Me.Label2.Text = ResourceComm.GetResourceInfo("M_SelectOrder") + "："
        Me.ChkCfg2.Text = ResourceComm.GetResourceInfo("M_config")
        Me.Frame1.Text = ResourceComm.GetResourceInfo("M_CompareResult")

        Me.Text = ResourceComm.GetResourceInfo("M_ProductStructureCompare")
        Me.ToolStripButtonCompare.Image = ResourceComm.GetResourceImage("IMA_kaishi")
        Me.ToolStripButtonCompareEnd.Image = ResourceComm.GetResourceImage("IMA_jieshu")
        Me.ToolStripButtonOutput.Image = ResourceComm.GetResourceImage("IMA_OutputStructure")
        Me.ToolStripButtonOutputToExcel.Image = ResourceComm.GetResourceImage("ICO_Excel")
        Me.ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
#End Region

#Region "窗体关闭"
    Private Sub FrmProductStructureCompare_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' These are the same per-user ids that PrintBoms writes both reports under and that the
        ' configuration dialogs receive as CompareID.
        Evvovo.FenmeNo.BRL.Report.ReportCommfunc.DeleteReportData(g_PdmSystem.CurUser & "_compare1")
        Evvovo.FenmeNo.BRL.Report.ReportCommfunc.DeleteReportData(g_PdmSystem.CurUser & "_compare2")
    End Sub
#End Region

    '--------------------初始化函数-----------------------
#Region "初始化函数"
#Region "初始化树"
    ''' <summary>
    ''' Builds Tv1's only root from the caller's fields. InitCfg1 runs first so that objCfg1 exists
    ''' before any expansion reaches InitTv.
    ''' </summary>
    Private Sub InitRoot1()
        Me.Tv1.Nodes.Clear()
        Me.intKey1 = 1
        InitCfg1()

        ' Order mode always filters by the order time. Part mode shows the version's creation time
        ' and turns filtering on only for a non-latest version; otherwise it leaves the check
        ' state the designer set.
        If IsOrder Then
            Me.DTPicker1.Text = OrderTime1
            Me.ChkDate1.CheckState = CheckState.Checked
        Else
            Me.DTPicker1.Text = PartCommFunc.GetPartCreateTime(PartId1, PartVer1)
            If PartVer1 <> PartCommFunc.GetPartMaxVer(PartId1) Then
                Me.ChkDate1.CheckState = CheckState.Checked
            End If
        End If

        Dim nodE1 As TreeNode
        ' The root Name "tv1" equals the Name of Tv2's root, which lets the expand and collapse
        ' handlers pair the two roots through Find. The empty "tv2" child is a placeholder that
        ' InitTv removes.
        nodE1 = Me.Tv1.Nodes.Add("tv" & intKey1, PartObjectId1 & "__" & CStr(PartVer1), "parts", "parts")
        nodE1.Tag = "prt__" & PartId1 & "__" & PartVer1 & "@1"
        Me.intKey1 = Me.intKey1 + 1
        nodE1.Nodes.Add("tv" & intKey1, "")

        Me.Tv1.SelectedNode = nodE1
    End Sub

#End Region

#Region "初始化Listview控件"
    ''' <summary>
    ''' Columns 0 to 8 are fixed, and OutputToLv fills them by position. Each part property column
    ''' added after them uses the property Name as its key, and OutputToLv reads that key back from
    ''' index 9 on.
    ''' </summary>
    Private Sub InitLv()
        Dim i As Integer

        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfoReplace("C_partid"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfoReplace("C_PartVersion"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("C_add"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("C_delete"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("M_OriginalNumber"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("M_CurrentNumber"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("C_parentpartID"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("C_FStatus"))
        Me.LvChange.Columns.Add(ResourceComm.GetResourceInfo("C_note"))

        ' Skips the id property and any property whose alias equals the part-id, version or note
        ' caption, so these don't appear again next to the fixed columns.
        For i = 1 To g_GetPartProp.Count
            If Not ((CType(g_GetPartProp.Item(i), DEL.ClassProp.ClassProperty)).Name = "id") And _
           Not ((CType(g_GetPartProp.Item(i), DEL.ClassProp.ClassProperty)).PdmAlias = ResourceComm.GetResourceInfoReplace("C_partid")) And _
           Not ((CType(g_GetPartProp.Item(i), DEL.ClassProp.ClassProperty)).PdmAlias = ResourceComm.GetResourceInfo("M_VersionId")) And _
           Not ((CType(g_GetPartProp.Item(i), DEL.ClassProp.ClassProperty)).PdmAlias = ResourceComm.GetResourceInfo("C_note")) Then
                Me.LvChange.Columns.Add((CType(g_GetPartProp.Item(i), DEL.ClassProp.ClassProperty)).Name, (CType(g_GetPartProp.Item(i), DEL.ClassProp.ClassProperty)).PdmAlias)
            End If
        Next

    End Sub
#End Region

#Region "初始化配置"
    ''' <summary>
    ''' Order mode builds the conditions from the order status and the product's inner code, and
    ''' leaves objCfg1 as it is when the status is empty. Part mode starts from an empty
    ''' specification, which InitTv replaces on each expansion.
    ''' </summary>
    Private Sub InitCfg1()
        If IsOrder Then
            If OrderStatusId1 <> "" Then
                objCfg1 = New ConfigurationCondition
                objCfg1.IsUser = False
                objCfg1.InitCfgSpecification(OrderStatusId1, New PDMProduct().GetInnerCode(ProductId1))
            End If
        Else
            objCfg1 = New ConfigurationCondition
            objCfg1.IsUser = False
            objCfg1.InitCfgSpecification("", "")
        End If
    End Sub

    ''' <summary>
    ''' Same rule for side 2. Because objCfg2 has an initial instance, an order with an empty status
    ''' keeps that instance.
    ''' </summary>
    Private Sub InitCfg2()
        If IsOrder Then
            If OrderStatusId2 <> "" Then
                objCfg2 = New ConfigurationCondition
                objCfg2.IsUser = False
                objCfg2.InitCfgSpecification(OrderStatusId2, New PDMProduct().GetInnerCode(ProductId2))
            End If
        Else
            objCfg2 = New ConfigurationCondition
            objCfg2.IsUser = False
            objCfg2.InitCfgSpecification("", "")
        End If
    End Sub
#End Region

#End Region


    '--------------------- Tv1事件，添加子结点 -----------------
#Region "Tv1事件，添加子结点 "
    Private Sub Tv1_AfterCollapse(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles Tv1.AfterCollapse

    End Sub


    ''' <summary>
    ''' In compare mode this handler drives all loading. Tv2_AfterExpand only forwards expansions
    ''' here while bCompare is set.
    ''' </summary>
    Private Sub Tv1_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles Tv1.AfterExpand
        Dim superNode As TreeNode
        superNode = eventArgs.Node
        ' Red nodes are rows that ComparePsm found on one side only. They carry an empty Tag and
        ' have no children, so they are never loaded.
        If superNode.ForeColor.Equals(Color.Red) Then Return
        Me.Cursor = Cursors.WaitCursor
        InitTv(Me.Tv1, superNode, Me.bCfg1, Me.objCfg1, "compare1", Me.ChkDate1, Me.DTPicker1.Text, _
               Me.Viewtype1, Me.OrderId1, Me.intKey1)

        ' A new round number is taken before ComparePsm names the rebuilt children. The Tv2
        ' partner is the first node anywhere in Tv2 with the same Name, and indexing the Find
        ' result throws when there is none.
        If bCompare = True Then
            Me.intKey = Me.intKey + 1
            Dim supernode2 As TreeNode
            supernode2 = Me.Tv2.Nodes.Find(superNode.Name, True)(0)
            Me.Tv2.SelectedNode = supernode2
            InitTv(Me.Tv2, supernode2, Me.bCfg2, Me.objCfg2, "compare2", Me.ChkDate2, Me.DTPicker2.Text, _
                   Me.Viewtype2, Me.OrderId2, Me.intKey2)
            ' Expanding the partner fires Tv2_AfterExpand, which finds this Tv1 node already
            ' expanded and adds nothing. ComparePsm then replaces both child lists with aligned
            ' ones.
            Tv2.SelectedNode.Expand()
            ComparePsm(superNode, supernode2)
            Me.Tv2.SelectedNode = supernode2
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces superNode's children with the sub-parts and groups that its Tag describes. intKey
    ''' is the caller's own counter passed ByRef, so the keys used here advance intKey1 or intKey2.
    ''' Each real child takes one key and its placeholder child takes the next.
    ''' </summary>
    Private Sub InitTv(ByVal Tv As TreeView, ByVal superNode As TreeNode, ByVal bCfg As Boolean, _
                      ByVal objCfg As ConfigurationCondition, ByVal cfgId As String, _
                       ByVal ChkDate As CheckBox, ByVal DTPickerText As String, _
                       ByVal viewtype As Integer, ByVal orderId As String, ByRef intKey As Integer)
        Dim vColSub As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
        ' A node whose text ends in "__0" is version 0. It gets no children, and its placeholder
        ' stays in place.
        If InStr(1, superNode.Text, "__") > 0 And Mid(superNode.Text, InStr(1, superNode.Text, "__") + 2) = "0" Then
            Return
        End If
        ' Removes the placeholder, or the children of an earlier load, so that repeated expansions
        ' don't duplicate nodes.
        If superNode.Nodes.Count > 0 Then superNode.Nodes.Clear()
        Dim nodE As TreeNode
        Dim intA As Integer
        Dim intB As Integer
        Dim n As Integer
        Dim nFun As Integer
        Dim objPrt As PDMPart
        Dim objGrp As PDMPartGroup
        Dim objSub As PDMPart

        Dim tagText As String
        tagText = superNode.Tag.ToString
        Dim tagKind As String = Strings.Left(tagText, 3)

        ' ''获得配置条件
        If Not IsOrder Then
            ' In part mode the conditions are refreshed on every expansion, so toggling the
            ' configuration box takes effect at the next expand. When checked, they load the
            ' specification saved under "<user>_<cfgId>" with "00"; when unchecked, they use the
            ' user's own conditions. objCfg is the form's object for that side.
            If bCfg Then
                objCfg.IsUser = False
                objCfg.InitCfgSpecification(g_PdmSystem.CurUser & "_" & cfgId, "00")
            Else
                objCfg.IsUser = True
                objCfg.InitConditions()
            End If
        End If

        Select Case tagKind
            Case "prt"
                objPrt = New PDMPart
                ' For Tag "prt__P001__3@2", the text after the first "__" is "P001__3@2". intA = 5
                ' gives PartID "P001"; intB = 8, so Left gives "P001__3", and Mid from position 7
                ' gives Ver "3". A root Tag ending in a bare "@" parses the same way.
                tagText = Strings.Mid(tagText, InStr(tagText, "__") + 2)

                intA = InStr(tagText, "__")
                objPrt.PartID = Strings.Left(tagText, intA - 1)
                intB = InStr(tagText, "@")
                objPrt.Ver = Mid(Strings.Left(tagText, intB - 1), intA + 2)

                objPrt.PartProperty = g_GetPartProp
                objPrt.Cfg = objCfg
                objPrt.IsCfg = bCfg
                ' The date box turns date filtering on for both parts and documents. CfgDate is
                ' the picker text even when the box is off, unlike the grp and fun branches.
                If ChkDate.CheckState = CheckState.Checked Then
                    objPrt.BDate = True
                    objPrt.BDocDate = True
                Else
                    objPrt.BDate = False
                    objPrt.BDocDate = False
                End If
                objPrt.CfgDate = DTPickerText
                objPrt.Number = 0
                objPrt.GetProperty(Nothing)
                objPrt.ViewType = viewtype
                ' Properties and the view are set on objPrt before SubPart, because SubPart reads
                ' them to choose the children.
                vColSub = objPrt.SubPart("")

                Dim supId As String
                Dim supVer As Integer
                supId = Strings.Left(superNode.Text, InStr(1, superNode.Text, "__") - 1)
                If InStr(1, superNode.Text, ResourceComm.GetResourceInfo("M_NumberIs")) > 0 Then
                    supVer = CType(Mid(superNode.Text, InStr(1, superNode.Text, "__") + 2, _
                                 InStr(1, superNode.Text, ResourceComm.GetResourceInfo("M_NumberIs")) _
                                  - InStr(1, superNode.Text, "__") - 3), Short)
                Else
                    supVer = CType(Mid(superNode.Text, InStr(1, superNode.Text, "__") + 2), Short)
                End If

                ' Orders resolve groups into plain parts. An option group (type 0) contributes its
                ' part only when exactly one remains; it warns when there are more and adds
                ' nothing when there are none. Any other group contributes all its parts.
                ' ProcessOrderPSM then applies the order's own edits to that list.
                If IsOrder Then
                    For Each objGrp In objPrt.SubGroup
                        If objGrp.GroupType = 0 Then
                            objGrp.ViewType = viewtype
                            Dim colSub As Microsoft.VisualBasic.Collection = objGrp.SubPart

                            If colSub.Count = 1 Then
                                vColSub.Add(colSub.Item(1))
                            ElseIf colSub.Count > 1 Then
                                MsgBox(ResourceComm.GetResourceInfo("C_OptionPart") + " [" + objGrp.Name + " ] " + ResourceComm.GetResourceInfo("M_OccurOneMoreSubPartPCheck"), _
                                       MsgBoxStyle.Information)
                            End If
                        Else
                            objGrp.ViewType = viewtype
                            Dim colSub As Microsoft.VisualBasic.Collection = objGrp.SubPart

                            For Each objSub In colSub
                                vColSub.Add(objSub)
                            Next objSub
                        End If
                    Next objGrp

                    ProcessOrderPSM(objPrt.PartID, objPrt.Ver, orderId, viewtype, vColSub)
                End If
                ' Each sub-part becomes a node shown as "objectId__version", with Tag
                ' "prt__partId__version@quantity". That Tag is the format this method parses on
                ' the next expansion and ComparePsm reads when it compares.
                For Each objSub In vColSub
                    If objSub.PartClass = 0 Then
                        If ConfigurationCommFunc.GetCfgListNo(objPrt.PartID, objPrt.Ver, objSub.PartID, viewtype, 0, "") > 0 Then
                            nodE = superNode.Nodes.Add("tt" & CStr(intKey), objSub.EvvovoObjectId & _
                                                    "__" & objSub.Ver, IIf(((objSub.MasterStatus = 1 Or objSub.MasterStatus = 3) And objSub.RevisionStatus = 2), _
                                                                           "parts", "parts"))
                        Else
                            nodE = superNode.Nodes.Add("tt" & CStr(intKey), objSub.EvvovoObjectId & _
                                                    "__" & objSub.Ver, IIf(((objSub.MasterStatus = 1 Or objSub.MasterStatus = 3) And _
                                                                            objSub.RevisionStatus = 2), "parts", "parts"))
                        End If
                        nodE.Tag = "prt__" & objSub.PartID & "__" & objSub.GetValue("version") & "@" & CStr(objSub.Number)
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart") + "。", MsgBoxStyle.Information)
                        Return
                    End If

                    ' The key is advanced both before and after the placeholder, so the node and
                    ' its placeholder have distinct keys.
                    intKey = intKey + 1
                    nodE.Nodes.Add("tt" & CStr(intKey), "")
                    intKey = intKey + 1
                Next objSub

                ' Part mode lists groups after the parts. Option groups (type 0) become "grp"
                ' nodes numbered 1, 2, … by n, and type 1 groups become "fun" nodes numbered
                ' separately by nFun; other types are skipped. The "cfg" image is used when
                ' GetCfgListNo returns more than zero for the group name. Example Tag:
                ' "grp__P001__3__G1@1".
                If Not IsOrder Then
                    For Each objGrp In objPrt.SubGroup
                        If objGrp.GroupType = 0 Then
                            n = n + 1
                            If ConfigurationCommFunc.GetCfgListNo(objPrt.PartID, objPrt.Ver, objGrp.Name, viewtype, 0, "") > 0 Then
                                nodE = superNode.Nodes.Add("tt" & CStr(intKey), objGrp.Name, "grpcfg", "grpcfg")
                            Else
                                nodE = superNode.Nodes.Add("tt" & CStr(intKey), objGrp.Name, "grp", "grp")
                            End If
                            nodE.Tag = "grp__" & objGrp.SuperId & "__" & CStr(objGrp.SuperVer) & "__" & objGrp.Name & "@" & _
                                        CStr(n)
                            intKey = intKey + 1
                            nodE.Nodes.Add("tt" & CStr(intKey), "")
                            intKey = intKey + 1
                        ElseIf objGrp.GroupType = 1 Then
                            nFun = nFun + 1
                            If ConfigurationCommFunc.GetCfgListNo(objPrt.PartID, objPrt.Ver, objGrp.Name, viewtype, 0, "") > 0 Then
                                nodE = superNode.Nodes.Add("tt" & CStr(intKey), objGrp.Name, "funcfg", "funcfg")
                            Else
                                nodE = superNode.Nodes.Add("tt" & CStr(intKey), objGrp.Name, "fun", "fun")
                            End If
                            nodE.Tag = "fun__" & objGrp.SuperId & "__" & CStr(objGrp.SuperVer) & "__" & objGrp.Name & "@" & _
                                            CStr(nFun)
                            intKey = intKey + 1
                            nodE.Nodes.Add("tt" & CStr(intKey), "")
                            intKey = intKey + 1
                        End If
                    Next objGrp
                End If

            ' For Tag "grp__P001__3__G1@1", the text after the first "__" is "P001__3__G1@1", so
            ' SuperId = "P001". Then "3__G1@1" gives intA = 2 and SuperVer = 3. The remainder
            ' "G1@1" has its "@" at 3, so Name = "G1".
            Case "grp"
                objGrp = New PDMPartGroup
                tagText = Strings.Mid(tagText, InStr(tagText, "__") + 2)

                intA = InStr(tagText, "__")
                objGrp.SuperId = Strings.Left(tagText, intA - 1)
                tagText = Strings.Mid(tagText, InStr(tagText, "__") + 2)
                intA = InStr(tagText, "__")
                objGrp.SuperVer = CType(Strings.Left(tagText, intA - 1), Short)

                intB = InStr(Strings.Mid(tagText, intA + 2), "@")
                objGrp.Name = Strings.Left(Strings.Mid(tagText, intA + 2), intB - 1)
                objGrp.PartProperty = g_GetPartProp
                objGrp.Cfg = objCfg
                objGrp.IsCfg = bCfg
                If ChkDate.CheckState = CheckState.Checked Then
                    objGrp.BDate = True
                Else
                    objGrp.BDate = False
                End If
                ' When the date box is off, BDate is False and CfgDate is one day after now,
                ' because OADate values count days.
                objGrp.CfgDate = IIf(ChkDate.CheckState = CheckState.Checked, DTPickerText, DateTime.FromOADate(DateAndTime.Now.ToOADate + 1))
                objGrp.Number = 0

                objGrp.ViewType = viewtype
                vColSub = objGrp.SubPart

                For Each objSub In vColSub
                    If objSub.PartClass = 0 Then
                        ' Children of groups show the part id rather than the object id. They use
                        ' the "partCheck" image when the master status is 1 or 3 and the revision
                        ' status is 2, and their keys start with "prt" instead of "tt".
                        nodE = superNode.Nodes.Add("prt" & CStr(intKey), objSub.PartID & "__" & objSub.GetValue("version"), _
                                                IIf(((objSub.MasterStatus = 1 Or objSub.MasterStatus = 3) And _
                                                           objSub.RevisionStatus = 2), "partCheck", "parts"))
                        nodE.Tag = "prt__" & objSub.PartID & "__" & objSub.GetValue("version") & "@" & CStr(objSub.Number)
                        intKey = intKey + 1
                    Else
                        ' Here a sub-part with a wrong class only raises the message, and the loop
                        ' continues with the next one.
                        MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart") + "。", MsgBoxStyle.OkOnly)
                    End If

                    If nodE IsNot Nothing Then
                        nodE.Nodes.Add("tt" & CStr(intKey), "")
                        intKey = intKey + 1
                    End If
                Next objSub

            ' Same parse and load as the grp branch, except that SuperVer is converted to Integer
            ' instead of Short. This branch also advances intKey once more per sub-part after
            ' adding the placeholder.
            Case "fun"
                objGrp = New PDMPartGroup
                tagText = Strings.Mid(tagText, InStr(tagText, "__") + 2)

                intA = InStr(tagText, "__")
                objGrp.SuperId = Strings.Left(tagText, intA - 1)
                tagText = Strings.Mid(tagText, InStr(tagText, "__") + 2)
                intA = InStr(tagText, "__")
                objGrp.SuperVer = CType(Strings.Left(tagText, intA - 1), Integer)

                intB = InStr(Strings.Mid(tagText, intA + 2), "@")
                objGrp.Name = Strings.Left(Strings.Mid(tagText, intA + 2), intB - 1)
                objGrp.PartProperty = g_GetPartProp
                objGrp.Cfg = objCfg
                objGrp.IsCfg = bCfg
                If ChkDate.CheckState = CheckState.Checked Then
                    objGrp.BDate = True
                Else
                    objGrp.BDate = False
                End If
                objGrp.CfgDate = IIf(ChkDate.CheckState = CheckState.Checked, DTPickerText, DateTime.FromOADate(DateAndTime.Now.ToOADate + 1))
                objGrp.Number = 0

                objGrp.ViewType = viewtype
                vColSub = objGrp.SubPart

                For Each objSub In vColSub
                    If objSub.PartClass = 0 Then
                        nodE = superNode.Nodes.Add("prt" & CStr(intKey), objSub.PartID & "__" & objSub.GetValue("version"), _
                                                IIf(((objSub.MasterStatus = 1 Or objSub.MasterStatus = 3) And _
                                                           objSub.RevisionStatus = 2), "partCheck", "parts"))
                        nodE.Tag = "prt__" & objSub.PartID & "__" & objSub.GetValue("version") & "@" & CStr(objSub.Number)
                        intKey = intKey + 1
                    Else
                        MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart") + "。", MsgBoxStyle.Information)
                    End If
                    If nodE IsNot Nothing Then nodE.Nodes.Add("tt" & CStr(intKey), "")

                    intKey = intKey + 1
                Next objSub
        End Select
    End Sub
#End Region

#Region "初始化combobox"
    ''2007-1-31 修改
    Private Sub InitCbo()
        ' Part mode lists every version as "objectId__version" and keeps PartId1 in the combo's
        ' Tag, which is the format cboCompareOrder_SelectedIndexChanged splits on "__". Order mode
        ' lists every order id.
        Dim i As Integer
        Dim col As Microsoft.VisualBasic.Collection

        If IsOrder Then
            col = BrlOrder.GetAllOrders()
            For i = 1 To col.Count
                Me.cboCompareOrder.Items.Add(col.Item(i))
            Next i
        Else
            col = PartCommFunc.GetPartVerCollection(PartId1)
            For i = 1 To col.Count
                Me.cboCompareOrder.Items.Add(Me.PartObjectId1 + "__" + col.Item(i).ToString)
                Me.cboCompareOrder.Tag = PartId1
            Next i
        End If
    End Sub
#End Region 'Load加载后初始化选择版本或者订单的cbo

#Region "Tv2事件，添加子结点 "

    ''' <summary>
    ''' While comparing, a collapse in Tv2 is mirrored onto the Tv1 node of the same Name, which is
    ''' then selected. Tv1_AfterCollapse is empty, so a collapse in Tv1 is not mirrored back.
    ''' </summary>
    Private Sub Tv2_AfterCollapse(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles Tv2.AfterCollapse
        Dim nodeTemp As TreeNode
        nodeTemp = eventArgs.Node
        If bCompare = True Then
            Dim nodeRoot1() As TreeNode
            nodeRoot1 = Me.Tv1.Nodes.Find(nodeTemp.Name, True)
            If nodeRoot1.Length > 0 Then
                nodeRoot1(0).Collapse()
                Me.Tv1.SelectedNode = nodeRoot1(0)
            End If
        End If
    End Sub

    '--------------------- Tv2事件，添加子结点 ------------------------
    Private Sub Tv2_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles Tv2.AfterExpand
        ' In compare mode this only expands the Tv1 partner, whose AfterExpand loads and compares
        ' both sides; a partner that is already expanded leads to no load. Indexing the Find
        ' result throws when Tv1 has no node of that name. Outside compare mode, Tv2 loads on its
        ' own with side 2's settings.
        Dim superNode As TreeNode
        superNode = eventArgs.Node
        Me.Cursor = Cursors.WaitCursor
        Dim node As TreeNode
        node = superNode
        If bCompare = True Then
            Dim superNode1 As TreeNode
            superNode1 = Me.Tv1.Nodes.Find(node.Name, True)(0)
            If Not superNode1 Is Nothing Then
                If superNode1.IsExpanded = False Then
                    superNode1.Expand()
                End If
            End If
        Else
            InitTv(Me.Tv2, superNode, Me.bCfg2, Me.objCfg2, "compare2", Me.ChkDate2, Me.DTPicker2.Text, _
               Me.Viewtype2, Me.OrderId2, Me.intKey2)

        End If
        Me.Cursor = Cursors.Default
    End Sub
#End Region

    '-------------------- 比较BOM ---------------------
#Region "BOM的比较 "
    ''' <summary>
    ''' Splits node text at the last "__", so an id may itself contain "__". When ComparePsm has
    ''' appended the quantity label, the version stops before it: for "P001__3，L 2" with label L,
    ''' intI = 5, the label is at 9, and the length is 9 − 5 − 3 = 1, giving "3". The 3 covers the
    ''' "__" and the comma. Text without "__" yields the whole text as id and version "1".
    ''' </summary>
    Private Sub GetIDAndVer(ByVal strTemp As String, ByRef id As String, ByRef ver As String)
        Dim intI As Integer
        If InStr(1, strTemp, "__") > 0 Then
            If InStr(1, strTemp, ResourceComm.GetResourceInfo("M_NumberIs")) > 0 Then
                intI = InStrRev(strTemp, "__")
                id = Mid(strTemp, 1, intI - 1)
                ver = Mid(strTemp, intI + 2, InStr(1, strTemp, ResourceComm.GetResourceInfo("M_NumberIs")) - intI - 3)
            Else
                intI = InStrRev(strTemp, "__")
                id = Mid(strTemp, 1, intI - 1)
                ver = Mid(strTemp, intI + 2)
            End If
        Else
            id = strTemp
            ver = 1
        End If
    End Sub

    ''' <summary>
    ''' Aligns the children of two paired nodes. It reads both child lists into arrays, merges them
    ''' into changeBom (every Tv1 entry in order, then the Tv2-only entries), and rebuilds both
    ''' lists from changeBom so that the k-th row on each side gets the same Name. Rows present on
    ''' one side only are written as red "(null)" rows on the other side. Then quantity differences
    ''' are colored blue and version differences lime.
    ''' </summary>
    Private Sub ComparePsm(ByRef Node1 As TreeNode, _
                           ByRef Node2 As TreeNode)
        Dim subBom1(,) As String
        Dim subBom2(,) As String
        Dim changeBom(,) As String
        Dim id1 As String
        Dim id2 As String
        Dim ver1 As String
        Dim ver2 As String
        Try
            Dim n1 As Integer, n2 As Integer
            Dim m As Integer
            Dim n3 As Integer
            Dim n4 As Integer
            Dim group1() As String
            Dim group2() As String
            Dim nodeRoot As TreeNode
            Dim nodeRoot1 As TreeNode
            Dim nodeRoot2 As TreeNode
            Dim strNodeRoot3 As String
            Dim intI As Integer

            ' Key counters restart for every comparison. Uniqueness of the rebuilt names comes
            ' from the intKey prefix instead.
            Me.intKey1 = 1 : Me.intKey2 = 1

            nodeRoot = Node1
            n1 = 1 : m = 0 : n2 = 0
            ReDim group1(m)
            ReDim group2(n2)

            ' subBom1 has rows 0 to 3 and one column per child, starting at 1; column 0 is never
            ' used. Row 0 is the tag kind plus the id taken from the text ("prtP001"). Row 1 is
            ' the quantity after "@", row 2 is the version from the text, and row 3 is the segment
            ' between the first two "__" of the tag.
            If nodeRoot.Nodes.Count > 0 Then
                ReDim Preserve subBom1(3, nodeRoot.Nodes.Count)
                For Each nodeRoot1 In nodeRoot.Nodes
                    GetIDAndVer(Trim(nodeRoot1.Text), id1, ver1)
                    subBom1(0, n1) = Strings.Left(nodeRoot1.Tag.ToString, 3) + id1
                    ' For group and function nodes, group1 records "kind+name@parentText", with
                    ' any quantity suffix cut from the parent text. The rebuild uses this entry to
                    ' write the group Tag back with its parent part and version.
                    If Trim(Strings.Left(nodeRoot1.Tag.ToString, 3)) = "grp" Or Trim(Strings.Left(nodeRoot1.Tag.ToString, 3)) = "fun" Then
                        m = m + 1
                        ReDim Preserve group1(m)
                        If InStr(nodeRoot1.Parent.Text, "，" & ResourceComm.GetResourceInfo("M_NumberIs")) > 0 Then
                            group1(m) = subBom1(0, n1) & "@" & _
                            Strings.Left(nodeRoot1.Parent.Text, InStr(nodeRoot1.Parent.Text, "，" & _
                                                                       ResourceComm.GetResourceInfo("M_NumberIs")) - 1)
                        Else
                            group1(m) = subBom1(0, n1) & "@" & nodeRoot1.Parent.Text
                        End If
                    End If
                    intI = InStr(nodeRoot1.Tag.ToString, "@")
                    subBom1(1, n1) = Strings.Right(nodeRoot1.Tag.ToString, Len(nodeRoot1.Tag) - intI)
                    subBom1(2, n1) = ver1

                    ' Replacing the first "__" with one character moves the second "__" one place
                    ' left, so the length is exactly the text between them. For "prt__P001__3@2":
                    ' the first "__" is at 4, the second in the replaced text is at 9, and 9 − 4 −
                    ' 1 = 4, giving "P001".
                    subBom1(3, n1) = Mid(nodeRoot1.Tag.ToString, InStr(nodeRoot1.Tag.ToString, "__") + 2, _
                      InStr(Replace(nodeRoot1.Tag.ToString, "__", "a", , 1), "__") - InStr(nodeRoot1.Tag.ToString, "__") - 1)
                    n1 = n1 + 1
                Next nodeRoot1
            Else
                ' With no children, a single blank column is created. Every later loop skips it
                ' because row 0 is "".
                ReDim Preserve subBom1(3, 1)
                subBom1(0, 1) = ""
                subBom1(1, 1) = ""
                subBom1(2, 1) = ""
                subBom1(3, 1) = ""
            End If

            nodeRoot2 = Node2
            n1 = 1
            If nodeRoot2.Nodes.Count > 0 Then
                ReDim Preserve subBom2(3, nodeRoot2.Nodes.Count)
                For Each nodeRoot1 In nodeRoot2.Nodes
                    GetIDAndVer(Trim(nodeRoot1.Text), id2, ver2)
                    subBom2(0, n1) = Strings.Left(nodeRoot1.Tag.ToString, 3) + id2

                    If Trim(Strings.Left(nodeRoot1.Tag.ToString, 3)) = "grp" Or Trim(Strings.Left(nodeRoot1.Tag.ToString, 3)) = "fun" Then
                        n2 = n2 + 1
                        ReDim Preserve group2(n2)
                        If InStr(nodeRoot1.Parent.Text, "，" & ResourceComm.GetResourceInfo("M_NumberIs")) > 0 Then
                            group2(n2) = subBom2(0, n1) & "@" & _
                            Strings.Left(nodeRoot1.Parent.Text, InStr(nodeRoot1.Parent.Text, "，" & _
                                                                       ResourceComm.GetResourceInfo("M_NumberIs")) - 1)
                        Else
                            group2(n2) = subBom2(0, n1) & "@" & nodeRoot1.Parent.Text
                        End If
                    End If

                    intI = InStr(nodeRoot1.Tag.ToString, "@")
                    subBom2(1, n1) = Strings.Right(nodeRoot1.Tag.ToString, Len(nodeRoot1.Tag) - intI)
                    subBom2(2, n1) = ver2

                    subBom2(3, n1) = Mid(nodeRoot1.Tag.ToString, InStr(nodeRoot1.Tag.ToString, "__") + 2, _
                      InStr(Replace(nodeRoot1.Tag.ToString, "__", "a", , 1), "__") - InStr(nodeRoot1.Tag.ToString, "__") - 1)
                    n1 = n1 + 1
                Next nodeRoot1
            Else
                ReDim Preserve subBom2(3, 1)
                subBom2(0, 1) = ""
                subBom2(1, 1) = ""
                subBom2(2, 1) = ""
                subBom2(3, 1) = ""

            End If
            ' Arrays are reference types, so until the first ReDim Preserve below, changeBom and
            ' subBom1 are the same array, and a version pair written through changeBom also
            ' appears in subBom1. n3 is the next free column for appended entries.
            changeBom = subBom1
            n3 = UBound(changeBom, 2) + 1

            ' Matches each Tv2 entry with the first Tv1 entry of the same key. For an equal
            ' version, nothing changes; for a different version, the Tv1 column's version becomes
            ' "v1@@v2". For example, Tv1 {prtA 1, prtB 2} and Tv2 {prtB 3, prtC 1} give changeBom
            ' {prtA "1", prtB "2@@3", prtC "1"}.
            For n1 = 1 To UBound(subBom2, 2)
                If subBom2(0, n1) <> "" Then
                    GetIDAndVer(subBom2(0, n1), id2, ver2)
                    For n2 = 1 To UBound(subBom1, 2)
                        If subBom1(0, n2) <> "" Then
                            GetIDAndVer(Strings.Right(subBom1(0, n2), Len(subBom1(0, n2)) - 3), id1, ver1)
                            If subBom2(0, n1) = subBom1(0, n2) And subBom2(2, n1) = subBom1(2, n2) Then
                                Exit For
                            ElseIf subBom2(0, n1) = subBom1(0, n2) And subBom2(2, n1) <> subBom1(2, n2) Then
                                changeBom(2, n2) = subBom1(2, n2) & "@@" & subBom2(2, n1)
                                Exit For
                            End If
                        End If
                    Next n2

                    ' n2 equals UBound + 1 only when the inner loop ran through without Exit For,
                    ' meaning the key is missing from Tv1. The entry is then appended as a new
                    ' column.
                    If n2 = UBound(subBom1, 2) + 1 Then
                        ReDim Preserve changeBom(3, n3)
                        changeBom(0, n3) = subBom2(0, n1)
                        changeBom(1, n3) = subBom2(1, n1)
                        changeBom(2, n3) = subBom2(2, n1)
                        changeBom(3, n3) = subBom2(3, n1)
                        n3 = n3 + 1
                    End If
                End If
            Next n1

            ' Both child lists are cleared so they can be rebuilt in changeBom order.
            If nodeRoot.Nodes.Count > 0 Then nodeRoot.Nodes.Clear()
            If nodeRoot2.Nodes.Count > 0 Then nodeRoot2.Nodes.Clear()
            Me.intKey1 = 1 : Me.intKey2 = 1
            ' Sorting is turned off so the rebuilt children stay in changeBom order, which keeps
            ' the two trees aligned row by row.
            Me.Tv1.Sorted = False
            ' Both rebuild loops walk changeBom in the same order and advance their counters by
            ' exactly 2 per non-empty entry, whether found or not. The k-th entry therefore gets
            ' the same Name on both sides: with intKey = 3, the first row is "tt3>1" with
            ' placeholder "tt3>2", and the next row is "tt3>3".
            For n1 = 1 To UBound(changeBom, 2)
                If changeBom(0, n1) <> "" Then
                    GetIDAndVer(Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3), id1, ver1)
                    For n2 = 1 To UBound(subBom1, 2)
                        If subBom1(0, n2) <> "" Then
                            GetIDAndVer(Strings.Right(subBom1(0, n2), Len(subBom1(0, n2)) - 3), id2, ver2)
                            If changeBom(0, n1) = subBom1(0, n2) Then
                                ' A version pair "v1@@v2" means the versions differ; Tv1 shows the
                                ' part of the pair left of "@@".
                                If InStr(1, changeBom(2, n1), "@@") > 0 Then
                                    If Strings.Left(changeBom(0, n1), 3) = "grp" Then
                                        nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & _
                                                                      CStr(Me.intKey1), Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) _
                                                                      & "__" & Mid(changeBom(2, n1), 1, InStr(1, changeBom(2, n1), "@@") - 1), _
                                                                      "grpcfg", "grpcfg")
                                    ElseIf Strings.Left(changeBom(0, n1), 3) = "fun" Then
                                        nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & _
                                                                         CStr(Me.intKey1), Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) _
                                                                         & "__" & Mid(changeBom(2, n1), 1, InStr(1, changeBom(2, n1), "@@") - 1), _
                                                                         "funcfg", "funcfg")
                                    Else
                                        nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & _
                                                                           CStr(Me.intKey1), Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) _
                                                                           & "__" & Mid(changeBom(2, n1), 1, InStr(1, changeBom(2, n1), "@@") - 1), _
                                                                        "parts", "parts")
                                    End If

                                    '2007-7-20
                                    If ChkCfg1.CheckState = CheckState.Checked And Strings.Left(changeBom(0, n1), 3) = "fun" Then
                                        ' With configuration on in Tv1, function-group rows are
                                        ' shown in magenta.
                                        nodeRoot.ForeColor = Color.Magenta
                                    End If

                                    ' And binds tighter than Or, so this reads: grp Or (fun And
                                    ' group1 not empty). The loop then looks up the group's parent
                                    ' entry to rebuild a "kind__parent__name@quantity" Tag.
                                    If Strings.Left(changeBom(0, n1), 3) = "grp" Or Strings.Left(changeBom(0, n1), 3) = "fun" And UBound(group1) <> 0 Then
                                        intI = 0
                                        For n4 = 1 To UBound(group1)
                                            intI = InStr(group1(n4), "@")
                                            If changeBom(0, n1) = Strings.Left(group1(n4), intI - 1) Then
                                                m = n4
                                                Exit For
                                            End If
                                        Next n4
                                        If group1(m) <> "" Then
                                            nodeRoot.Tag = Strings.Left(changeBom(0, n1), 3) & "__" & _
                                                    Strings.Right(group1(m), Len(group1(m)) - intI) & "__" & _
                                                    Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) & "@" & _
                                                    changeBom(1, n2)
                                        End If
                                    Else
                                        ' Part rows get Tag "prt__partId__version@quantity", with
                                        ' the version taken from the left of "@@", in the form
                                        ' InitTv parses.
                                        nodeRoot.Tag = Strings.Left(changeBom(0, n1), 3) & _
                                                      "__" & changeBom(3, n1) & "__" & _
                                                      Mid(changeBom(2, n1), 1, InStr(1, changeBom(2, n1), "@@") - 1) & "@" & _
                                                      subBom1(1, n2)
                                    End If
                                Else
                                    If Strings.Left(changeBom(0, n1), 3) = "grp" Then
                                        nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey1), _
                                                                   Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) & "__" & changeBom(2, n1), _
                                                                   "grpcfg", "grpcfg")
                                    ElseIf Strings.Left(changeBom(0, n1), 3) = "fun" Then
                                        nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey1), _
                                                                   Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) & "__" & changeBom(2, n1), _
                                                                   "funcfg", "funcfg")
                                    Else
                                        nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey1), _
                                                                   Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) & "__" & changeBom(2, n1), _
                                                                   "parts", "parts")
                                    End If

                                    '2007-7-20
                                    If ChkCfg1.CheckState = CheckState.Checked And Strings.Left(changeBom(0, n1), 3) = "fun" Then
                                        nodeRoot.ForeColor = Color.Magenta
                                    End If

                                    If Strings.Left(changeBom(0, n1), 3) = "grp" Or Strings.Left(changeBom(0, n1), 3) = "fun" And UBound(group1) <> 0 Then
                                        intI = 0
                                        For n4 = 1 To UBound(group1)
                                            intI = InStr(group1(n4), "@")
                                            If changeBom(0, n1) = Strings.Left(group1(n4), intI - 1) Then
                                                m = n4
                                                Exit For
                                            End If
                                        Next n4
                                        If group1(m) <> "" Then
                                            nodeRoot.Tag = Strings.Left(changeBom(0, n1), 3) & "__" & _
                                                    Strings.Right(group1(m), Len(group1(m)) - intI) & "__" & _
                                                    Strings.Right(changeBom(0, n1), Len(changeBom(0, n1)) - 3) & "@" & _
                                                    changeBom(1, n2)
                                        End If
                                    Else
                                        nodeRoot.Tag = Strings.Left(changeBom(0, n1), 3) & "__" & changeBom(3, n1) & "__" & _
                                                        changeBom(2, n1) & "@" & subBom1(1, n2)
                                    End If

                                End If
                                ' One key for the row and the next for its placeholder, matching
                                ' the step used in the Tv2 loop.
                                Me.intKey1 = Me.intKey1 + 1
                                nodeRoot.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey1), "")
                                Me.intKey1 = Me.intKey1 + 1
                                GoTo NextNode1
                            End If
                        End If
                    Next n2

                    '根据前面的循环可知，在tv1中没有出现的零部件
                    nodeRoot = Node1.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey1), "（" & _
                                                ResourceComm.GetResourceInfo("C_null") + "）", "parts", "parts")
                    nodeRoot.Tag = ""
                    nodeRoot.ForeColor = Color.Red
                    Me.intKey1 = Me.intKey1 + 1

                    nodeRoot.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey1), "")
                    Me.intKey1 = Me.intKey1 + 1

                End If
NextNode1:
            Next n1

            ' Mirror of the Tv1 rebuild for Tv2. Tv2 shows the version right of "@@" and takes
            ' quantities from subBom2.
            Me.Tv2.Sorted = False
            For n2 = 1 To UBound(changeBom, 2)
                If changeBom(0, n2) <> "" Then
                    GetIDAndVer(Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3), id1, ver1)
                    For n1 = 1 To UBound(subBom2, 2)
                        If subBom2(0, n1) <> "" Then
                            GetIDAndVer(Strings.Right(subBom2(0, n1), Len(subBom2(0, n1)) - 3), id2, ver2)
                            If changeBom(0, n2) = subBom2(0, n1) Then
                                If InStr(1, changeBom(2, n2), "@@") > 0 Then
                                    If Strings.Left(changeBom(0, n2), 3) = "grp" Then
                                        nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & _
                                         "__" & Mid(changeBom(2, n2), InStr(1, changeBom(2, n2), "@@") + 2), "grpcfg", "grpcfg")
                                    ElseIf Strings.Left(changeBom(0, n2), 3) = "fun" Then
                                        nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & _
                                         "__" & Mid(changeBom(2, n2), InStr(1, changeBom(2, n2), "@@") + 2), "funcfg", "funcfg")
                                    Else
                                        nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & _
                                         "__" & Mid(changeBom(2, n2), InStr(1, changeBom(2, n2), "@@") + 2), "parts", "parts")
                                    End If

                                    '2007-7-20
                                    If Me.ChkCfg2.CheckState = CheckState.Checked And Strings.Left(changeBom(0, n2), 3) = "fun" Then
                                        nodeRoot2.ForeColor = Color.Magenta
                                    End If

                                    If Strings.Left(changeBom(0, n2), 3) = "grp" Or Strings.Left(changeBom(0, n2), 3) = "fun" And UBound(group2) <> 0 Then
                                        intI = 0
                                        For n4 = 1 To UBound(group2)
                                            intI = InStr(group2(n4), "@")
                                            If changeBom(0, n2) = Strings.Left(group2(n4), intI - 1) Then
                                                m = n4
                                                Exit For
                                            End If
                                        Next n4
                                        If group2(m) <> "" Then
                                            nodeRoot2.Tag = Strings.Left(changeBom(0, n2), 3) & "__" & _
                                                        Strings.Right(group2(m), Len(group2(m)) - intI) & "__" & _
                                                        Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & "@" & _
                                                        subBom2(1, n1)
                                        End If
                                    Else
                                        nodeRoot2.Tag = Strings.Left(changeBom(0, n2), 3) & "__" & changeBom(3, n2) & _
                                                                            "__" & Mid(changeBom(2, n2), InStr(1, changeBom(2, n2), "@@") + 2) & "@" & _
                                                                            subBom2(1, n1)

                                    End If
                                Else
                                    If Strings.Left(changeBom(0, n2), 3) = "grp" Then
                                        nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & _
                                         "__" & changeBom(2, n2), "grpcfg", "grpcfg")
                                    ElseIf Strings.Left(changeBom(0, n2), 3) = "fun" Then
                                        nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & _
                                         "__" & changeBom(2, n2), "funcfg", "funcfg")
                                    Else
                                        nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & _
                                         "__" & changeBom(2, n2), "parts", "parts")
                                    End If

                                    '2007-7-20
                                    If Me.ChkCfg2.CheckState = CheckState.Checked And Strings.Left(changeBom(0, n2), 3) = "fun" Then
                                        nodeRoot2.ForeColor = Color.Magenta
                                    End If

                                    If Strings.Left(changeBom(0, n2), 3) = "grp" Or Strings.Left(changeBom(0, n2), 3) = "fun" And UBound(group2) <> 0 Then
                                        intI = 0
                                        For n4 = 1 To UBound(group2)
                                            intI = InStr(group2(n4), "@")
                                            If changeBom(0, n2) = Strings.Left(group2(n4), intI - 1) Then
                                                m = n4
                                                Exit For
                                            End If
                                        Next n4
                                        If group2(m) <> "" Then
                                            nodeRoot2.Tag = Strings.Left(changeBom(0, n2), 3) & "__" & _
                                                        Strings.Right(group2(m), Len(group2(m)) - intI) & "__" & _
                                                        Strings.Right(changeBom(0, n2), Len(changeBom(0, n2)) - 3) & "@" & _
                                                        subBom2(1, n1)
                                        End If
                                    Else
                                        nodeRoot2.Tag = Strings.Left(changeBom(0, n2), 3) & "__" & changeBom(3, n2) & _
                                                                               "__" & changeBom(2, n2) & "@" & subBom2(1, n1)
                                    End If

                                End If
                                Me.intKey2 = Me.intKey2 + 1
                                nodeRoot2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), "")
                                Me.intKey2 = Me.intKey2 + 1
                                GoTo NextNode2
                            End If
                        End If
                    Next n1
                    '根据前面的循环知，在tv2中没有出现的零部件
                    nodeRoot2 = Node2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), "（" & _
                                               ResourceComm.GetResourceInfo("C_null") + "）", "parts", "parts")
                    nodeRoot2.ForeColor = Color.Red
                    nodeRoot2.Tag = ""
                    Me.intKey2 = Me.intKey2 + 1

                    nodeRoot2.Nodes.Add("tt" & CStr(intKey) & ">" & CStr(Me.intKey2), "")
                    Me.intKey2 = Me.intKey2 + 1
                End If
NextNode2:
            Next n2

            '比较结果到bomchanged
            nodeRoot = Node1

            ' A "(null)" row and its partner lose their placeholder children, so neither side of
            ' an unmatched pair can be expanded. The partner on the other tree is also painted
            ' red.
            If nodeRoot.Nodes.Count > 0 Then
                For Each nodeRoot1 In nodeRoot.Nodes
                    If nodeRoot1.Text = "（" & ResourceComm.GetResourceInfo("C_null") + "）" Then
                        strNodeRoot3 = nodeRoot1.Name
                        nodeRoot1.Nodes.Clear()
                        Me.Tv2.Nodes.Find(strNodeRoot3, True)(0).Nodes.Clear()
                        Me.Tv2.Nodes.Find(strNodeRoot3, True)(0).ForeColor = Color.Red
                    End If
                Next nodeRoot1
            End If

            nodeRoot2 = Node2
            If nodeRoot2.Nodes.Count > 0 Then
                For Each nodeRoot1 In nodeRoot2.Nodes
                    If nodeRoot1.Text = "（" & ResourceComm.GetResourceInfo("C_null") + "）" Then
                        strNodeRoot3 = nodeRoot1.Name
                        nodeRoot1.Nodes.Clear()
                        Me.Tv1.Nodes.Find(strNodeRoot3, True)(0).ForeColor = Color.Red
                        Me.Tv1.Nodes.Find(strNodeRoot3, True)(0).Nodes.Clear()
                    End If
                Next nodeRoot1
            End If

            ' Compares each pair's Tag text after its last "__", which is "version@quantity". Both
            ' rows turn blue when these differ, and the quantity is appended after a comma and the
            ' label, a suffix GetIDAndVer later strips. For "3@2" against "3@5", both rows turn
            ' blue. A version-only difference also differs here, and the next pass recolors it.
            If nodeRoot.Nodes.Count > 0 Then
                For Each nodeRoot1 In nodeRoot.Nodes
                    If nodeRoot1.Tag.ToString <> "" Then
                        If Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Text <> "（" & ResourceComm.GetResourceInfo("C_null") + "）" Then

                            ''2007-6-25
                            If Strings.Right(nodeRoot1.Tag.ToString, Len(nodeRoot1.Tag) - InStrRev(nodeRoot1.Tag.ToString, "__", , CompareMethod.Text)) <> Strings.Right(Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Tag.ToString, Len(Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Tag) - InStrRev(Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Tag.ToString, "__", , CompareMethod.Text)) Then
                                nodeRoot1.ForeColor = Color.Blue

                                nodeRoot1.Text = nodeRoot1.Text + "，" & ResourceComm.GetResourceInfo("M_NumberIs") & " " & Split(nodeRoot1.Tag.ToString, "@")(1)

                                Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).ForeColor = Color.Blue

                                Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Text = Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Text & "，" & ResourceComm.GetResourceInfo("M_NumberIs") & " " & Split(Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Tag.ToString, "@")(1)
                            End If
                        End If
                    End If
                Next nodeRoot1
            End If

            ''2007-5-10 增加两端版本不一致的比较
            If nodeRoot.Nodes.Count > 0 Then
                ' Same id with different versions turns both rows lime, which overrides the blue
                ' set just before.
                For Each nodeRoot1 In nodeRoot.Nodes
                    If nodeRoot1.Tag.ToString <> "" Then
                        If Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Text <> "（" & ResourceComm.GetResourceInfo("C_null") + "）" Then
                            GetIDAndVer(nodeRoot1.Text, id1, ver1)
                            GetIDAndVer(Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).Text, id2, ver2)
                            If id1 = id2 And (ver1) <> (ver2) Then
                                Me.Tv2.Nodes.Find(nodeRoot1.Name, True)(0).ForeColor = Color.Lime
                                nodeRoot1.ForeColor = Color.Lime
                            End If
                        End If
                    End If
                Next nodeRoot1
            End If

        Catch ex As Exception
            ' Any failure is only shown. The trees stay as far as they were rebuilt.
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "输出到lv"
    ''' <summary>
    ''' change has rows 0 to 7 and columns from 1. Row 6 holds the kind of change, compared with the
    ''' add, delete and quantity-change captions, and it decides which of the fixed columns 2 to 5
    ''' receive rows 2 and 3. Rows 4, 5 and 7 fill the last three fixed columns.
    ''' </summary>
    Private Sub OutputToLv(ByVal change(,) As String)
        Dim i As Integer
        Me.LvChange.Items.Clear()

        For i = 1 To UBound(change, 2)
            Dim lvi As ListViewItem
            lvi = Me.LvChange.Items.Add(change(0, i), "parts")

            lvi.SubItems.Add(change(1, i))

            If change(6, i) = ResourceComm.GetResourceInfo("C_add") Then
                lvi.SubItems.Add(change(2, i))
            Else
                lvi.SubItems.Add("")
            End If

            If change(6, i) = ResourceComm.GetResourceInfo("C_delete") Then
                lvi.SubItems.Add(change(3, i))
            Else
                lvi.SubItems.Add("")
            End If

            If change(6, i) = ResourceComm.GetResourceInfo("M_NumberChange") Then
                lvi.SubItems.Add(change(3, i))
                lvi.SubItems.Add(change(2, i))
            Else
                lvi.SubItems.Add("")
                lvi.SubItems.Add("")
            End If

            lvi.SubItems.Add(change(4, i))
            lvi.SubItems.Add(change(5, i))
            lvi.SubItems.Add(change(7, i))

            Dim objPart As PDMPart
            objPart = New PDMPart
            Dim strTemp As String
            ' The list shows a part identifier that GetPartID turns into the part id. The version
            ' column must hold a number in Short range, or the conversion throws.
            strTemp = PartCommFunc.GetPartID(Trim(lvi.Text))
            objPart.PartID = strTemp
            objPart.Ver = CType(lvi.SubItems(1).Text, Short)
            objPart.PartProperty = g_GetPartProp
            objPart.GetProperty(Nothing)

            Dim n As Integer
            ' Property columns start at index 9, right after the nine fixed columns from InitLv,
            ' and are looked up by the key that InitLv gave them.
            For n = 9 To Me.LvChange.Columns.Count - 1
                lvi.SubItems.Add(objPart.GetValue(Me.LvChange.Columns(n).Name))
            Next n
        Next i
    End Sub

    ''' <summary>
    ''' Runs one report for each side into "&lt;user&gt;_compare1" and "&lt;user&gt;_compare2", then
    ''' returns the difference array that PsmCompareChange builds. Order mode reports by order
    ''' status and product inner code; part mode reports by part version. Each side passes its own
    ''' date box, configuration flag and view.
    ''' </summary>
    Private Function PrintBoms(ByVal layerNum As Integer, ByVal isSum As Boolean) As String(,)
        Dim objReport As Evvovo.FenmeNo.BRL.Report.BRLReport
        objReport = New Evvovo.FenmeNo.BRL.Report.BRLReport
        ' Both dates are taken straight from the pickers here, replacing the rounded times that
        ' the date handlers stored.
        Me.cfgDate1 = Me.DTPicker1.Text
        Me.cfgDate2 = Me.DTPicker2.Text
        If IsOrder Then
            objReport.ExecOrderReport(PartId1, OrderStatusId1, OrderId1, cfgDate1, _
                                                    isSum, Viewtype1, layerNum, bCfg1, Me.ChkDate1.Checked, True, _
                                                    New PDMProduct().GetInnerCode(ProductId1), False, g_PdmSystem.CurUser + "_compare1")
            objReport.ExecOrderReport(PartId2, OrderStatusId2, OrderId2, cfgDate2, _
                                                    isSum, Viewtype2, layerNum, bCfg2, Me.ChkDate2.Checked, True, _
                                                    New PDMProduct().GetInnerCode(ProductId2), False, g_PdmSystem.CurUser + "_compare2")
        Else
            objReport.ExecPartReport(PartId1, PartVer1, g_PdmSystem.CurUser + "_compare1", _
                                  "", cfgDate1, isSum, Viewtype1, layerNum, _
                                  bCfg1, Me.ChkDate1.Checked, True, "", False, "")
            objReport.ExecPartReport(PartId2, PartVer2, g_PdmSystem.CurUser + "_compare2", _
                                  "", cfgDate2, isSum, Viewtype2, layerNum, _
                                  bCfg2, Me.ChkDate2.Checked, True, "", False, "")
        End If

        ' Both versions are converted to Short, which throws for values outside that range.
        Return objReport.PsmCompareChange(PartId1, CType(PartVer1, Short), PartId2, CType(PartVer2, Short), isSum)
    End Function

#End Region

#Region "输出到Excel"
    Private Sub OutputExcel()
        Try
            ' With an empty list, the user is told that the two objects have no difference, and
            ' nothing is written.
            If Me.LvChange.Items.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("l") & " [" & Me.PartObjectId1 & "] " _
                       & ResourceComm.GetResourceInfoReplace("M_AndL") & " [" & PartObjectId2 & "] " & _
                       ResourceComm.GetResourceInfo("M_NoDifference") + "。", _
                       MsgBoxStyle.Information)
                Return
            End If
            Dim strFileName As String
            strFileName = ""
            strFileName = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_SaveDifferenceFile"), ResourceComm.GetResourceInfo("M_CompareResult") + ".xls", _
                                  ResourceComm.GetResourceInfo("M_excel"), SaveFileDialog1, True)
            ' An empty file name means the save dialog was cancelled.
            If strFileName = "" Then Exit Sub
            UilCommFunc.InputToExcel(strFileName, Me.LvChange, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

    '----------------------- Button1 事件 -------------------
#Region "Button1 事件 "
    Private Sub ChkDate1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDate1.CheckedChanged
        ' The same check state also sets date filtering in InitTv and is passed to the side-1
        ' report.
        If Me.ChkDate1.CheckState = Windows.Forms.CheckState.Checked Then
            Me.DTPicker1.Enabled = True
        Else
            Me.DTPicker1.Enabled = False
        End If
    End Sub
#End Region

#Region "Button1 事件 "
    Private Sub ChkDate2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDate2.CheckedChanged
        ' Same for side 2: the check state also drives date filtering in InitTv and in the side-2
        ' report.
        If Me.ChkDate2.CheckState = Windows.Forms.CheckState.Checked Then
            Me.DTPicker2.Enabled = True
        Else
            Me.DTPicker2.Enabled = False
        End If
    End Sub
#End Region

#Region "如果是单据，处理Order中的PSM"
    ''' <summary>
    ''' Applies the order's own structure edits to the sub-parts already collected for one part.
    ''' Each row from GetOrderPSM holds part id, version, quantity and change type in elements 0 to
    ''' 3. Edits apply in row order, a removal or quantity change for a part that isn't in the list
    ''' is ignored, and unknown types are skipped.
    ''' </summary>
    Private Sub ProcessOrderPSM(ByVal partId As String, ByVal partVer As Integer, ByVal orderId As String, ByVal viewtype As Integer, ByRef colSubParts As Microsoft.VisualBasic.Collection)
        Dim colPsm As Microsoft.VisualBasic.Collection
        Dim psm() As String
        Dim i As Integer
        Dim strPsmType As String
        Dim tmpPart As PDMPart
        Dim tmpVar As Integer

        colPsm = BrlOrderPSM.GetOrderPSM(orderId, partId, partVer, viewtype)

        For i = 1 To colPsm.Count
            psm = CType(colPsm.Item(i), String())
            strPsmType = psm(3)

            If strPsmType = "1" Then        '新增
                tmpPart = New PDMPart
                tmpPart.PartID = psm(0)
                ' Version and quantity are converted from strings and throw when not numeric; the
                ' added part gets its properties loaded so it can be shown like the others.
                tmpPart.Ver = CType(psm(1), Integer)
                tmpPart.Number = CType(psm(2), Double)
                tmpPart.PartProperty = g_GetPartProp
                tmpPart.GetProperty(Nothing)
                colSubParts.Add(tmpPart)

            ElseIf strPsmType = "2" Then '删除
                tmpVar = GetIndex(colSubParts, psm(0))
                If tmpVar <> 0 Then colSubParts.Remove(tmpVar)

            ElseIf strPsmType = "3" Then '变更数量
                tmpVar = GetIndex(colSubParts, psm(0))
                If tmpVar <> 0 Then CType(colSubParts.Item(tmpVar), PDMPart).Number = CType(psm(2), Double)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Returns the 1-based index of the last part whose id matches, ignoring case, or 0 when none
    ''' does. For the ids [A, b, B], searching "b" gives 3.
    ''' </summary>
    Private Function GetIndex(ByVal col As Microsoft.VisualBasic.Collection, ByVal item As String) As Integer
        Dim i As Integer
        Dim index As Integer
        For i = 1 To col.Count
            If LCase(CType(col.Item(i), PDMPart).PartID) = LCase(item) Then index = i
        Next
        Return index
    End Function
#End Region

#Region "Toolbar1_ButtonClick 方法描述."
    Private Sub ToolStripButtonCompare_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonCompare.Click

        ' A selected Tv2 node exists only after a comparison target has been loaded.
        If Me.Tv2.SelectedNode Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_SelectNeedCompareParts") + "。", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Both trees sort while comparing; ComparePsm turns sorting off again before it rebuilds
        ' children.
        Me.Tv1.Sorted = True
        Me.Tv2.Sorted = True

        Me.bCompare = True
        Me.intKey = Me.intKey + 1

        ' Collapsing and re-expanding Tv1's root fires Tv1_AfterExpand with bCompare set, which
        ' reloads both roots and runs the first ComparePsm.
        Me.Tv1.Nodes(0).Collapse()
        Me.Tv1.Nodes(0).Expand()

        Me.ToolStripButtonCompare.Enabled = False
        Me.ToolStripButtonCompareEnd.Enabled = True
    End Sub

    Private Sub ToolStripButtonCompareEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonCompareEnd.Click
        ' Only stops the mirroring. Existing colors, texts and rebuilt nodes stay as they are.
        Me.bCompare = False
        Me.intKey = 1
        Me.ToolStripButtonCompare.Enabled = True
        Me.ToolStripButtonCompareEnd.Enabled = False
    End Sub

    Private Sub ToolStripButtonOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOutput.Click
        Dim frm As FrmPsmCompareStyle
        frm = New FrmPsmCompareStyle
        Dim layerNum As Integer
        Dim isSum As Boolean
        ' The style dialog supplies the layer count and the summing flag for both reports. Cancel
        ' leaves the list unchanged.
        Dim res As DialogResult = frm.ShowDialog()
        If res = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        layerNum = frm.LayerNum
        isSum = frm.IsSum
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim change(,) As String
            change = PrintBoms(layerNum, isSum)
            ' A Nothing result also leaves the previous list unchanged.
            If Not change Is Nothing Then
                OutputToLv(change)
            End If
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_ShowDifferenceSituationErrorReason") & "：" & ex.Message)
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub ToolStripButtonOutputToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOutputToExcel.Click
        OutputExcel()
    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Mirror of DTPicker2_ValueChanged for Tv1. It rounds the time up to the next minute, finds
    ''' the version of PartId1 in effect then, and rewrites the root's text and Tag. The root is
    ''' collapsed so the next expansion reloads its children.
    ''' </summary>
    Private Sub DateTimePickerCtrl1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker1.EditValueChanged
        If Me.Tv1.Nodes.Count = 0 Then
            Return
        End If

        Dim dat As Date = CDate(Me.DTPicker1.Text)
        Dim cfgDay As String
        If dat.Minute < 59 Then
            cfgDay = CStr(dat.Year) & "-" & CStr(dat.Month) & "-" & CStr(dat.Day) & " " & CStr(dat.Hour) & ":" & CStr(dat.Minute + 1) & ":00"
        Else
            Dim nextHour As Date = dat.AddHours(1)
            cfgDay = CStr(nextHour.Year) & "-" & CStr(nextHour.Month) & "-" & CStr(nextHour.Day) & " " & CStr(nextHour.Hour) & ":00:00"
        End If
        Dim intIndex As Integer = InStr(1, Me.Tv1.Nodes(0).Text, "__")
        Dim partId As String = Mid(Me.Tv1.Nodes(0).Text, 1, intIndex - 1)
        Dim partVer As Integer = CType(PartCommFunc.GetPartEffVer(Me.PartId1, cfgDay), Integer)
        ' 0 means no version existed by that time, and the root keeps its old version.
        If partVer = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("l") + " [ " + partId + " ] " + ResourceComm.GetResourceInfo("M_BeforeTimeNotFoundPResetTime"), MsgBoxStyle.Exclamation)
            Return
        End If
        Me.Tv1.Nodes(0).Collapse()
        Me.Tv1.Nodes(0).Text = partId + "__" + CType(partVer, String)
        Me.Tv1.Nodes(0).Tag = "prt__" + Me.PartId1 + "__" + CType(partVer, String) + "@"
        Me.cfgDate1 = cfgDay
    End Sub

End Class

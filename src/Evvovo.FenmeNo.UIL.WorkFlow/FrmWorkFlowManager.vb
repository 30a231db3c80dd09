' Shows the current user's workflow work in a DevExpress tree list, in one of three modes chosen
' by ManagerType: workflow instances the user manages, steps waiting for the user to sign, and
' steps not yet started. Load builds the columns from the class properties of the mode's class and
' then loads one root row per instance or step. Child rows are fetched only when a root row is
' expanded: related parts and documents, and under each of them its attached documents. Root rows
' hold the workflow instance id in Tag, and child rows hold "leaf" plus the object id. The context
' menu handlers read these tags and fixed column positions to sign, return, forward, submit,
' delete or open objects. Status changes are pushed to other windows through the shared
' UilCommFunc delegates and through callbacks registered on this form.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Document.Data
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.UserControl


''' <summary>
''' Each form instance works in the single mode held by ManagerType. Load, LoadMenu and every
''' handler branch on that value, so changing it only takes effect after Init rebuilds columns and
''' rows.
''' </summary>
Public Class FrmWorkFlowManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "相关声明（常量）以及函数、属性"

    ''' <summary>
    ''' Must be set before the form loads. The code recognizes "ManagerWkf", "FutureStep" and
    ''' "ExamineWkf". An empty value makes Load show a message and close the form. Any other value
    ''' leaves the column class id unset and LvGetData adds no rows.
    ''' </summary>
    Public Property ManagerType() As String
        Get
            Return Me.m_managerType
        End Get
        Set(ByVal value As String)
            Me.m_managerType = value
        End Set
    End Property
    Private m_managerType As String

    '零件图标索引
    Private Const PartImageIndex As Integer = 29
    '文档图标索引
    Private Const DocImageIndex As Integer = 28

    ''' <summary>
    ''' Widths are saved under the form name plus the mode, the same key LvInit restores from, so
    ''' each mode keeps its own layout. Only the document and part callbacks are cleared here.
    ''' </summary>
    Private Sub FrmWorkFlowManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UilCommFunc.TreeListSaveColumnSetting(Me.TreeListWkf, Me.Name + Me.ManagerType)
        Me.delegatePart = Nothing
        Me.delegateDoc = Nothing
    End Sub

    ''' <summary>
    ''' The steps run in order: captions, mode check, columns (LvInit), then rows (LvGetData). Rows
    ''' need the columns first because LvGetData reads each field by column Name.
    ''' </summary>
    Private Sub FrmWorkFlowManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitText()

        If String.IsNullOrEmpty(Me.ManagerType) Then
            MsgBox(ResourceComm.GetResourceInfo("M_nosetcurrmaty"), MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If

        '初始化
        LvInit()

        '读取数据
        LvGetData()
    End Sub

#End Region

#Region "初始化"

    ''' <summary>
    ''' Captions come from the resource table, and the two plug-view items join two resource
    ''' strings. The caption set here for ToolStripMenuItemMark is later replaced by LoadMenu
    ''' according to the focused step.
    ''' </summary>
    Private Sub InitText()
        Me.ToolStripMenuItemView.Text = ResourceComm.GetResourceInfo("C_view")
        Me.ToolStripMenuItemPlugView.Text = ResourceComm.GetResourceInfo("C_PlugOpen") + ResourceComm.GetResourceInfo("C_view")
        Me.ToolStripMenuItemEdit.Text = ResourceComm.GetResourceInfo("C_wfinspro")
        Me.ToolStripMenuItemOpen.Text = ResourceComm.GetResourceInfo("C_approval")
        Me.ToolStripMenuItemMarked.Text = ResourceComm.GetResourceInfo("C_alrsignature")
        Me.ToolStripMenuItemBatchEdit.Text = ResourceComm.GetResourceInfo("C_bulkedit")
        Me.ToolStripMenuItemMark.Text = ResourceComm.GetResourceInfo("C_signature")
        Me.ToolStripMenuItemSend.Text = ResourceComm.GetResourceInfo("C_transferred")
        Me.ToolStripMenuItemBack.Text = ResourceComm.GetResourceInfo("C_return")
        Me.ToolStripMenuItemNext.Text = ResourceComm.GetResourceInfo("T_nextstep")
        Me.ToolStripMenuItemLookSignatureStep.Text = ResourceComm.GetResourceInfo("C_losignstep")
        Me.ToolStripMenuItemSubmit.Text = ResourceComm.GetResourceInfo("C_submit")
        Me.ToolStripMenuItemUndo.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.ToolStripMenuItemManagerOpen.Text = ResourceComm.GetResourceInfo("C_open")
        Me.ToolStripMenuItemChangeObject.Text = ResourceComm.GetResourceInfo("C_property")


        Me.ToolStripMenuItemLeafView.Text = ResourceComm.GetResourceInfo("C_view")
        Me.ToolStripMenuItemLeafStructure.Text = ResourceComm.GetResourceInfo("C_ProduStruc")
        Me.ToolStripMenuItemLeafEdit.Text = ResourceComm.GetResourceInfo("C_open")
        Me.ToolStripMenuItemLeafPlugView.Text = ResourceComm.GetResourceInfo("C_PlugOpen") + ResourceComm.GetResourceInfo("C_view")

        Me.ToolStripMenuItemLeafViewPostil.Text = ResourceComm.GetResourceInfo("C_approval")
    End Sub

    ''' <summary>
    ''' Rebuilds columns and reloads rows for the current ManagerType, the same sequence Load runs
    ''' after its mode check. It does not repeat that check.
    ''' </summary>
    Public Sub Init()
        LvInit()
        LvGetData()
    End Sub

    ''' <summary>
    ''' Maps the mode to the class whose properties become columns: "wkfIns" for ManagerWkf and
    ''' "stpIns" for both step modes. The window title also follows the mode. Errors are shown in a
    ''' message box and are not rethrown.
    ''' </summary>
    Private Sub LvInit()
        Try
            Dim treeListClsId As String
            If ManagerType = "ManagerWkf" Then
                treeListClsId = "wkfIns"
                Me.Text = ResourceComm.GetResourceInfo("C_ManagementOfApprovalProcess")
            ElseIf ManagerType = "FutureStep" Then
                treeListClsId = "stpIns"
                Me.Text = ResourceComm.GetResourceInfo("C_futuappvotask")
            ElseIf ManagerType = "ExamineWkf" Then
                treeListClsId = "stpIns"
                Me.Text = ResourceComm.GetResourceInfo("C_currappvotask")
            End If

            'listview
            InitListViewMarked(ManagerType)

            ' GetAllProps clears and rebuilds the columns, so the saved layout is restored only
            ' afterwards, onto the columns just added.
            GetAllProps(treeList:=Me.TreeListWkf, clsId:=treeListClsId)
            '恢复treelist的列宽
            UilCommFunc.TreeListGetColumnSetting(Me.TreeListWkf, Me.Name + Me.ManagerType)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Column widths are fractions of the list view's current width. For ExamineWkf the first
    ''' column gets a fifth and the rest a quarter each; for example, a 500-pixel list gives 100,
    ''' 125, 125 and 125. The other modes give four columns of a fifth each. The menu handlers fill
    ''' these four columns by position.
    ''' </summary>
    Private Sub InitListViewMarked(ByVal managerType As String)
        With Me.CustomListViewMarked
            .Clear()
            Dim nWidth As Integer = .Width
            If managerType = "ExamineWkf" Then
                .Columns.Add("setpIns", ResourceComm.GetResourceInfo("C_signaturestep"), CInt(nWidth / 5))
                .Columns.Add("sigID", ResourceComm.GetResourceInfo("C_stepleaderororg"), CInt(nWidth / 4))
                .Columns.Add("sigName", ResourceComm.GetResourceInfo("C_signperid"), CInt(nWidth / 4))
                .Columns.Add("sigDate", ResourceComm.GetResourceInfo("C_signtime"), CInt(nWidth / 4))
            Else
                .Columns.Add("setpIns", ResourceComm.GetResourceInfo("C_signaturestep"), CInt(nWidth / 5))
                .Columns.Add("sigID", ResourceComm.GetResourceInfo("C_stepleaderorgorid"), CInt(nWidth / 5))
                .Columns.Add("sigName", ResourceComm.GetResourceInfo("C_actusigntary"), CInt(nWidth / 5))
                .Columns.Add("sigState", ResourceComm.GetResourceInfo("C_signsitua"), CInt(nWidth / 5))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Walks ClassDesign.ClassAllProps(clsId) with EOF/MoveNext. Each kept property becomes a
    ''' 150-wide, sortable, non-movable column whose Name is the property name, and LvGetData uses
    ''' that Name to read the matching field from each data row.
    ''' </summary>
    Private Sub GetAllProps(ByVal treeList As TreeList, ByVal clsId As String)
        treeList.Columns.Clear()

        Dim allProps As ClassProps = ClassDesign.ClassAllProps(clsId)

        ' In ExamineWkf a hidden "Check" column is added first, so it takes column index 0.
        ' LvGetData fills it with an empty string and LvGetObjectData with "red", "blue" or empty,
        ' and CustomDrawNodeCell reads it to color rows. Because of it, every other column index
        ' is one higher in this mode than in the other two.
        If ManagerType = "ExamineWkf" Then
            With treeList.Columns.AddField("Check")
                .Name = ResourceComm.GetResourceInfo("C_annotation")
                .VisibleIndex = -1
            End With
        End If

        ' Visible positions start at 2 and rise by one for each added column.
        Dim VisibleIndex As Integer = 2
        While Not allProps.EOF

            ' Property names are compared trimmed and lower-cased. For the step class, "name"
            ' falls into the empty first branch and gets no column. For any class, the listed
            ' scheduling and routing properties are skipped; for example, "StartTime " becomes
            ' "starttime" and is dropped.
            If clsId = "stpIns" And LCase(Trim(allProps.Prop)) = "name" Then
            ElseIf (LCase(Trim(allProps.Prop)) <> "status") And (LCase(Trim(allProps.Prop)) <> "eststarttime") And (LCase(Trim(allProps.Prop)) <> "estcosttime") And _
                    (LCase(Trim(allProps.Prop)) <> "argument") And _
                    (LCase(Trim(allProps.Prop)) <> "starttime") And (LCase(Trim(allProps.Prop)) <> "costtime") And _
                    (LCase(Trim(allProps.Prop)) <> "location") And (LCase(Trim(allProps.Prop)) <> "process") And _
                    (LCase(Trim(allProps.Prop)) <> "routeronentry") And (LCase(Trim(allProps.Prop)) <> "routeronsuccess") And _
                    (LCase(Trim(allProps.Prop)) <> "routeronfailure") And _
                    (LCase(Trim(allProps.Prop)) <> "loopflag") Then
                With treeList.Columns.AddField(allProps.Prop)
                    .Caption = allProps.Name
                    .Name = allProps.Prop
                    .VisibleIndex = VisibleIndex
                    .Width = 150
                    .OptionsColumn.AllowSort = True
                    .OptionsColumn.AllowMove = False
                    VisibleIndex += 1
                End With
            End If
            allProps.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Fills the root rows for the current mode. arrObj is grown with ReDim Preserve to one slot
    ''' per column and reused for each record, so each value lines up with its column by index.
    ''' BeginUnboundLoad and EndUnboundLoad batch the inserts.
    ''' </summary>
    Private Sub LvGetData()
        Dim Obj As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
        Dim hasSetBack As Boolean
        Dim k As Integer
        Dim id, tmp, wkfIns, state, setbackId As String
        Dim arrObj(0) As String
        wkfIns = ""

        Try
            TreeListWkf.BeginUnboundLoad()
            TreeListWkf.Nodes.Clear()

            If ManagerType = "ManagerWkf" Then
                ' ManagerWkf lists the current user's workflow instances whose state is one of the
                ' four in the filter. Each field is read using the column's Name.
                Obj = WorkFlowCommFunc.ObjectFactory("wkfIns", WfMgr.GetMyWorkflowInstance(Define.g_PdmSystem.CurUser, "state IN('就绪','已初始化','运行','暂停')"))
                While Not Obj.EOF
                    wkfIns = Obj.CurrentDataRow.Item("id").ToString.Trim

                    For k = 0 To TreeListWkf.Columns.Count - 1
                        ReDim Preserve arrObj(k)
                        tmp = Obj.CurrentDataRow.Item(TreeListWkf.Columns.Item(k).Name).ToString.Trim
                        arrObj(k) = tmp '接收值
                    Next
                    ' Parent -1 makes a root node. HasChildren shows the expand button, so
                    ' TreeListWkf_BeforeExpand can load the related objects later. Tag holds the
                    ' instance id read from "id".
                    Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeListWkf.AppendNode(arrObj, -1)
                    tln.HasChildren = True
                    tln.Tag = wkfIns

                    'set image
                    state = Obj.CurrentDataRow.Item("state")
                    ' The icon follows the state: 14 for '已初始化', 15 for '暂停', and 10 otherwise.
                    ' LoadMenu relies on icon 14 to offer Submit, ChangeObject and Undo.
                    If state = "已初始化" Then
                        tln.ImageIndex = 14
                    ElseIf state = "暂停" Then
                        tln.ImageIndex = 15
                    Else
                        tln.ImageIndex = 10
                    End If

                    tln.SelectImageIndex = tln.ImageIndex
                    Obj.MoveNext()
                End While
            ElseIf ManagerType = "ExamineWkf" Then
                ' ExamineWkf lists step instances in either state of the filter. Tag holds the
                ' owning workflow instance id, not the step id, so the handlers read the step id
                ' from column 1.
                Obj = WorkFlowCommFunc.ObjectFactory("stpIns", WfMgr.GetMyWorkList(Define.g_PdmSystem.CurUser, "", "(state='就绪' or state='运行')"))
                While Not Obj.EOF
                    wkfIns = Obj.CurrentDataRow.Item("workflowinstance").ToString.Trim
                    Dim wkfInsName As String = WorkFlowCommFunc.GetWorkFlowInstanceName(wkfIns)

                    ' Column 0 is the hidden Check column, so it is left empty and the loop starts
                    ' at 1.
                    arrObj(0) = ""
                    For k = 1 To TreeListWkf.Columns.Count - 1
                        ReDim Preserve arrObj(k)
                        tmp = Obj.CurrentDataRow.Item(TreeListWkf.Columns.Item(k).Name).ToString.Trim

                        ' EstEndTime and EndTime are shown blank when their text passes the InStr
                        ' test. All other columns keep their trimmed value.
                        If TreeListWkf.Columns.Item(k).Name = "EstEndTime" Or TreeListWkf.Columns.Item(k).Name = "EndTime" Then
                            tmp = IIf(InStr(tmp, "2000-") > 0, "", tmp)
                        End If

                        '工作流实例显示
                        If TreeListWkf.Columns.Item(k).Name = "workflowInstance" Then
                            tmp = wkfInsName
                        End If
                        arrObj(k) = tmp '接收值

                        '颜色
                        If TreeListWkf.Columns.Item(k).Name = "stepback" And tmp <> "" Then
                            hasSetBack = True
                            setbackId = arrObj(k)
                        End If
                    Next
                    ' The arguments 3, 3 and 0 set the image, selected image and state image of
                    ' each step row in this mode.
                    Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeListWkf.AppendNode(arrObj, -1, 3, 3, 0)
                    tln.HasChildren = True
                    tln.Tag = wkfIns
                    Obj.MoveNext()
                End While
            ElseIf ManagerType = "FutureStep" Then
                ' FutureStep lists steps still in the '已初始化' state. This mode has no Check column,
                ' so the loop starts at column 0, and rows use icon 13.
                Obj = WorkFlowCommFunc.ObjectFactory("stpIns", WfMgr.GetMyWorkList(Define.g_PdmSystem.CurUser, "", "state='已初始化'"))
                While Not Obj.EOF
                    wkfIns = Obj.CurrentDataRow.Item("workflowinstance").ToString.Trim
                    id = wkfIns

                    For k = 0 To TreeListWkf.Columns.Count - 1
                        ReDim Preserve arrObj(k)
                        tmp = Obj.CurrentDataRow.Item(TreeListWkf.Columns.Item(k).Name).ToString.Trim

                        If TreeListWkf.Columns.Item(k).Name = "EstEndTime" Or TreeListWkf.Columns.Item(k).Name = "EndTime" Then
                            tmp = IIf(InStr(tmp, "2000-") > 0, "", tmp)
                        End If
                        arrObj(k) = tmp '接收值
                    Next
                    Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeListWkf.AppendNode(arrObj, -1, 13, 13, 0)
                    tln.HasChildren = True
                    ' Tag gets the workflow instance id here too, copied through id.
                    tln.Tag = id
                    Obj.MoveNext()
                End While
            End If

            TreeListWkf.EndUnboundLoad()
            ' When no rows were added, the context menu keeps whatever was last assigned.
            If TreeListWkf.Nodes.Count > 0 Then
                LoadMenu()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "获取T层中零件的信息"

    ''' <summary>
    ''' Adds child rows under an expanded root. node.Tag is the root's workflow instance id and is
    ''' passed as the instance for the related-object query. In each returned string array, index 0
    ''' is the object id, 1 its version, 2 a type value that g_DocType.GetTypeId maps to a class id,
    ''' and 3 is "1" for parts. Objects become children of the root, and the files attached to each
    ''' object become grandchildren.
    ''' </summary>
    Private Sub LvGetObjectData(ByVal node As TreeListNode)
        Dim hasSetBack As Boolean
        Dim clsId As String
        Dim objInfo As Collection
        Dim curBackStepId As String
        Dim tmp As String

        Dim wkfStepInstanceId As String
        wkfStepInstanceId = node.Tag
        ' Reads the root's "stepback" column. A non-empty value is the returned-to step id and
        ' enables the blue marking below.
        curBackStepId = node.Item("stepback")
        If curBackStepId <> "" Then
            hasSetBack = True
        End If
        objInfo = WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(wkfStepInstanceId, 1, 0)
        If objInfo.Count > 0 Then
            tmp = ""
            For Each row As String() In objInfo
                Dim imageIndex As Integer
                Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode
                Dim sysPartDocFileCol As Collection, row1 As String()
                ' Parts use class "PartMaster" and the part icon. Every other object is a document
                ' whose class comes from g_DocType.GetTypeId(row(2)).
                If row(3) = "1" Then
                    clsId = "PartMaster"
                    imageIndex = PartImageIndex
                Else
                    clsId = g_DocType.GetTypeId(row(2))
                    imageIndex = DocImageIndex
                End If

                '1取得对象
                If ManagerType = "ExamineWkf" Then
                    If PostilCommFunc.HasMarkup(clsId, row(7), row(1), wkfStepInstanceId, False) Then
                        tmp = "red"
                    Else
                        tmp = ""
                    End If

                    If hasSetBack AndAlso PostilCommFunc.HasMarkup(clsId, row(7), row(1), curBackStepId, True) Then
                        tmp = "blue"
                    End If

                    ' In ExamineWkf the values start after the Check column, so the version lands
                    ' in column 2 and the type value in column 3. In the other modes they land in
                    ' columns 1 and 2. The leaf handlers read these exact positions.
                    tln = TreeListWkf.AppendNode(New Object() {tmp, row(7), row(1), row(2), row(6)}, node)
                Else
                    tln = TreeListWkf.AppendNode(New Object() {row(7), row(1), row(2), row(6)}, node)
                End If

                ' The "leaf" prefix is four characters long, which is why the handlers call
                ' Substring(4) to get the id back.
                tln.Tag = "leaf" + row(0)
                tln.ImageIndex = imageIndex
                tln.SelectImageIndex = imageIndex

                '2取得相关文档
                sysPartDocFileCol = PartCommFunc.GetPartDocFile(row(0), CInt(row(1)))
                For Each row1 In sysPartDocFileCol
                    Dim tln1 As DevExpress.XtraTreeList.Nodes.TreeListNode
                    If ManagerType = "ExamineWkf" Then
                        ' Uses the same red/blue rule for attached files, with row1(4) as the
                        ' class id and row1(0) and row1(1) as the id and version.
                        If PostilCommFunc.HasMarkup(row1(4), row1(0), row1(1), wkfStepInstanceId, False) Then
                            tmp = "red"
                        Else
                            tmp = ""
                        End If

                        If hasSetBack AndAlso PostilCommFunc.HasMarkup(row1(4), row1(0), row1(1), curBackStepId, True) Then
                            tmp = "blue"
                        End If

                        ' Attached rows show the type name from row1(4) and leave the last column
                        ' empty.
                        tln1 = TreeListWkf.AppendNode(New Object() {tmp, row1(1), row1(3), g_DocType.GetTypeName(row1(4)), ""}, tln)
                    Else
                        tln1 = TreeListWkf.AppendNode(New Object() {row1(1), row1(3), g_DocType.GetTypeName(row1(4)), ""}, tln)
                    End If
                    tln1.Tag = "leaf" + row1(0)
                    tln1.ImageIndex = DocImageIndex
                    tln1.SelectImageIndex = DocImageIndex
                Next
            Next
        End If
    End Sub

#End Region

#Region "获取工作流名称"

    'no used
    Private Function GetWkfObjID(ByVal Source As String) As String
        Dim atPos As Integer

        ' Returns the text between the first character and the next "@" found from position 2; for
        ' example, "@psn@u1" finds "@" at 5 and returns "psn". If there is no such "@", atPos is
        ' 0, Mid gets a negative length and raises ArgumentException.
        atPos = InStr(2, Source, "@")
        Return Mid(Source, 2, atPos - 2)
    End Function

    ''' <summary>
    ''' Returns the longest leading part of Source that IsNumeric accepts, or "0" when Source is
    ''' empty or its first character fails. For "12a" it accepts "1", then "12", then stops at "12a"
    ''' and returns "12". On Error Resume Next keeps a failing call inside the loop from raising.
    ''' </summary>
    Private Function GetVer(ByVal Source As String) As String
        Dim i As Integer
        GetVer = "0"
        On Error Resume Next
        For i = 1 To Len(Source)
            If IsNumeric(Mid(Source, 1, i)) Then
                GetVer = Mid(Source, 1, i)
            Else
                Exit For
            End If
        Next i
    End Function

#End Region

#Region "签字"

    '签字
    Private Function Mark(ByVal wkfInsId As String, ByVal stepInsId As String) As Boolean
        ' physicalFile receives the failure text from UilCommFunc.ObjDirectCheckIn and becomes the
        ' exception message. claimed is set once the actor check passes, so the Catch releases the
        ' claim only in that case.
        Dim physicalFile As String = ""
        Dim claimed As Boolean = False

        Try
            ' Loads the step by id, with apostrophes doubled in the quoted id. Its Actor, Id and
            ' WorkFlowStep are used below.
            Dim stepInstance As New StepInstance
            stepInstance.DbSelect("WHERE id= '" + Replace(stepInsId, "'", "''") + "'")
            ' The workflow's current user acts as a claim. If it is empty, this step's actor takes
            ' it. If another actor holds it, signing is refused. It is released when the pass ends,
            ' whether it succeeds, is cancelled or fails.
            Dim curSignatureActor As String = WorkFlowCommFunc.GetWorkFlowCurrentUser(wkfInsId)
            If curSignatureActor <> "" Then
                If curSignatureActor = stepInstance.Actor Then
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_othusersignwait"), MsgBoxStyle.Information)
                    Me.Cursor = Cursors.Default
                    Return False
                End If
            Else
                WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, stepInstance.Actor)
            End If
            claimed = True


            ' With more than one following step, the user picks the route in FrmWorkFlowChooseDest
            ' (ConnectionResult 1). Tag "cancel" releases the claim and returns False without
            ' signing. With zero or one following step no dialog appears.
            Dim collStep As Collection = WorkFlowCommFunc.GetFollowStep(stepInstance.Id)
            If collStep.Count > 1 Then
                Dim frmChoose As New FrmWorkFlowChooseDest
                frmChoose.Tstepins = stepInstance
                frmChoose.ConnectionResult = 1
                '后退重置相关数据
                frmChoose.UntreadSelect = WorkFlowCommFunc.GetWorkFlowUntreadMode(wkfInsId)
                frmChoose.ShowDialog()

                If CStr(frmChoose.Tag) = "cancel" Then
                    frmChoose.Dispose()
                    WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, "")
                    Return False
                End If

                frmChoose.Dispose()
            End If

            ' Records the signature, then moves the step to '完成'. b_SuccessWkfIns is cleared
            ' first, so a value left from an earlier call is not read below.
            WorkFlowCommFunc.Signature("", wkfInsId, stepInsId, "", "")
            WfMgr.b_SuccessWkfIns = False
            Dim stateable As IStateable = stepInstance
            stateable.TransformState("完成")

            Dim appType, appName As String
            Dim workSpace As PdmWorkSpace
            Dim colObj As Microsoft.VisualBasic.Collection

            ' The related objects are read after the state change. Each row carries the id (0),
            ' version (1), type value (2), part flag (3) and the step it belongs to (4).
            colObj = WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(wkfInsId, 1, 0)

            ' When the flag is set, each related object is checked in directly. The first result
            ' of 0 or less throws with physicalFile as the message, so later objects are not
            ' checked in and the Catch makes Mark return False. Each success calls the delete and
            ' folder-status callbacks when they are registered.
            If WfMgr.b_SuccessWkfIns Then
                For Each row As String() In colObj
                    '如果是零件
                    If row(3) = "1" Then
                        appType = "PartMaster"
                    Else
                        appType = g_DocType.GetTypeId(row(2))
                    End If
                    '直接检入
                    Dim retValue As Integer = UilCommFunc.ObjDirectCheckIn(appType, row(2), row(0), row(1), physicalFile)
                    If retValue > 0 Then
                        Mark = True
                        '使不可编辑图标还原
                        If Not (UilCommFunc.delegateDeleteObject Is Nothing) Then
                            UilCommFunc.delegateDeleteObject(row(0), appType, row(1))
                        End If

                        If Not (UilCommFunc.delegateUpdateStatusInFolder Is Nothing) Then
                            UilCommFunc.delegateUpdateStatusInFolder(row(0), appType, ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                        End If
                    Else
                        Mark = False
                        Throw New Exception(physicalFile)
                    End If
                Next
            Else
                ' Otherwise, objects of the signed step go back to Unlocked, and objects of a
                ' following step found by the suffix match below become ToBeCheckIn. Parts pass
                ' the resource text "l" as their app name.
                Dim WorkFlowDoc As String '流程中的文档名
                workSpace = New PdmWorkSpace
                For Each row As String() In colObj
                    '当前步骤 签字完成 对象信息从“可操做”到“可编辑”
                    If row(4) = stepInstance.WorkFlowStep Then
                        If row(3) = "1" Then '零件
                            appType = "PartMaster"
                            appName = ResourceComm.GetResourceInfo("l")
                        Else
                            appType = g_DocType.GetTypeId(row(2))
                            appName = row(2)
                        End If

                        '可编辑
                        workSpace.UpdateStatus(row(0), appName, PDMGlobal.CheckStates.Unlocked, False, PDMGlobal.CheckStates.Unlocked Or PDMGlobal.CheckStates.Committed)
                        If Not (UilCommFunc.delegateUpdateStatus Is Nothing) Then
                            UilCommFunc.delegateUpdateStatus(row(0), appType, row(1), ResourceComm.GetResourceInfo("C_submitUnEdit"))
                        End If
                    Else
                        '后继步骤
                        WorkFlowDoc = ""
                        ' Each following step is matched by the text after its last "/". Example:
                        ' "w1/StepB" gives "StepB", and a row(4) of "w1.StepB" matches because
                        ' it ends with ".StepB" after position 0; ".StepBX" does not match.
                        For Each str As String In collStep
                            WorkFlowDoc = str.Substring(str.LastIndexOf("/") + 1)
                            If row(4).LastIndexOf("." + WorkFlowDoc) > 0 AndAlso row(4).EndsWith("." + WorkFlowDoc) Then
                                If row(3) = "1" Then '零件
                                    appName = ResourceComm.GetResourceInfo("l")
                                Else
                                    appName = row(2)
                                End If

                                '可操做
                                workSpace.UpdateStatus(row(0), appName, PDMGlobal.CheckStates.ToBeCheckIn, False, PDMGlobal.CheckStates.Unlocked Or PDMGlobal.CheckStates.Committed)
                                Exit For
                            End If
                        Next
                    End If

                Next

            End If



            ' Releases the claim and reports success once all status updates are done.
            WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, "")
            Return True
        Catch ex As Exception
            ' On any failure the claim is released only if this pass got past the actor check, and
            ' the message is shown instead of rethrown.
            Mark = False
            If claimed Then
                WorkFlowCommFunc.SetWorkFlowCurrentUser(wkfInsId, "")
            End If
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

#End Region

#Region "签字 退回 查看已签过的字 查看所有的签字步骤 转给 提交 流程实例属性 下一步骤 前文窗口"

    '签字确认
    Private Sub ToolStripMenuItemMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ToolStripMenuItemMark.Click
        Dim physicalFile As String = ""
        Dim id As String = ""
        Dim fileName As String = ""
        Dim bResult As Boolean
        Dim result As MsgBoxResult
        Dim wkfInsId, stepInsId As String
        Dim wkfStep As String = ""
        ' Tag of the focused root is the workflow instance id and column 1 is the step instance
        ' id. The handler expects a root step row to be focused, because leaf rows carry
        ' "leaf"-prefixed tags.
        wkfInsId = Me.TreeListWkf.FocusedNode.Tag.ToString
        stepInsId = Me.TreeListWkf.FocusedNode.Item(1).ToString

        ' LoadMenu sets this item's caption to the accept-task text for multi-person steps. In
        ' that case the click assigns the step to the current user as "@psn@" plus the user id and
        ' returns without signing or changing the row.
        If ToolStripMenuItemMark.Text = ResourceComm.GetResourceInfo("C_AcceptTask") Then
            WorkFlowCommFunc.UpdateStepInstanceActor(stepInsId, "@psn@" + g_PdmSystem.CurUser)
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            ' Otherwise the user must confirm, and No exits before the wait cursor is set.
            result = MsgBox(ResourceComm.GetResourceInfo("M_whesign"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If result = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.WaitCursor

        Try
            ' Mark reports its own errors and returns False, so the row is removed only after a
            ' successful signature. Finally resets the cursor in both cases.
            bResult = Mark(wkfInsId, stepInsId)
            If bResult Then
                TreeListWkf.Nodes.Remove(TreeListWkf.FocusedNode)
            End If
        Catch ex As Exception
            MsgBox(physicalFile)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    '退回
    Private Sub ToolStripMenuItemBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ToolStripMenuItemBack.Click
        Dim physicalFile As String = ""
        Dim id As String = ""
        Dim fileName As String = ""
        Dim clsId As String = ""
        Dim answer As MsgBoxResult
        Dim wkfIns, stepIns, takebackId As String
        Dim wkfStep As String
        ' Reads the focused root row: Tag is the instance, column 1 the step instance, and column
        ' 3 the step whose objects are treated as the current task below.
        wkfIns = TreeListWkf.FocusedNode.Tag.ToString
        stepIns = TreeListWkf.FocusedNode.Item(1).ToString

        'step;进入步骤
        takebackId = TreeListWkf.FocusedNode.Item(3).ToString
        Dim untreadMode As Integer
        Dim objwkfStep As String
        Try
            ' The entry step is addressed as the instance id plus "/Entry". Returning from the
            ' first step is refused.
            objwkfStep = wkfIns + "/Entry"
            If WorkFlowCommFunc.IsFirstStep(objwkfStep, stepIns) Then
                MsgBox(ResourceComm.GetResourceInfo("M_currstepaffnotretu"), MsgBoxStyle.Information)
                Exit Sub
            End If

            answer = MsgBox(ResourceComm.GetResourceInfo("M_wherollback"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If answer = MsgBoxResult.No Then
                Exit Sub
            End If

            '若是接收后全退:必须有设置退回步骤
            untreadMode = WorkFlowCommFunc.GetWorkFlowUntreadMode(wkfIns)
            ' When bit 1 of the return mode is set, GetFollowStep with "2" and "4" must return at
            ' least one step, or the return is refused. For example, mode 3 with no such step
            ' stops here, while mode 2 continues.
            Dim collStep As Collection = WorkFlowCommFunc.GetFollowStep(stepIns, "2", "4")
            If collStep.Count = 0 And (untreadMode And 1) <> 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_wapnosetsresnore"), MsgBoxStyle.Information)
                Exit Sub
            End If

            '显示提示对话框
            Dim stepInstance As New StepInstance
            ' The dialog gets ConnectionResult 2 and the return mode. Its BackStepId is the step
            ' name used in the suffix match below, and cancelling leaves everything unchanged.
            stepInstance.DbSelect("WHERE id= '" + Replace(stepIns, "'", "''") + "'")
            Dim frmChooseDestStep As New FrmWorkFlowChooseDest
            frmChooseDestStep.Tstepins = stepInstance
            frmChooseDestStep.ConnectionResult = 2
            frmChooseDestStep.UntreadSelect = untreadMode
            frmChooseDestStep.ShowDialog()
            If CStr(frmChooseDestStep.Tag) = "cancel" Then
                frmChooseDestStep.Dispose()
                Exit Sub
            Else
                wkfStep = frmChooseDestStep.BackStepId
            End If
            frmChooseDestStep.Dispose()
            '删除相关的签字数据
            WorkFlowCommFunc.DeleteSignature(physicalFile, wkfIns, stepIns, clsId, fileName)
            '退回到这个任务之前的任务 所有还没有完成的任务的对象 相当于删除
            Dim workSpace As New PdmWorkSpace
            Dim colObj As Collection
            ' Objects of the current task (row(4) equal to takebackId) become Unlocked. Objects
            ' whose step ends with "." plus the chosen step, found after position 0, become
            ' ToBeCheckIn. For example, "StepA" matches "w1.StepA" but not ".StepA", where the
            ' match is at position 0.
            colObj = WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(wkfIns, 1, 0)
            If colObj.Count > 0 Then
                For Each row As String() In colObj
                    '当前任务
                    If row(4) = takebackId Then
                        workSpace.UpdateStatus( _
                                        row(0), _
                                        IIf(row(3) = "1", ResourceComm.GetResourceInfo("l"), row(2)), _
                                        PDMGlobal.CheckStates.Unlocked, _
                                        False, _
                                        PDMGlobal.CheckStates.Unlocked Or PDMGlobal.CheckStates.Committed)
                    ElseIf row(4).LastIndexOf("." + wkfStep) > 0 AndAlso row(4).EndsWith("." + wkfStep) Then
                        workSpace.UpdateStatus( _
                                        row(0), _
                                        IIf(row(3) = "1", ResourceComm.GetResourceInfo("l"), row(2)), _
                                        PDMGlobal.CheckStates.ToBeCheckIn, _
                                        False, _
                                        PDMGlobal.CheckStates.Unlocked Or PDMGlobal.CheckStates.Committed)
                    End If

                Next
            End If

            '移除treeview中的节点
            TreeListWkf.Nodes.Remove(TreeListWkf.FocusedNode)

        Catch ex As Exception
            ' Any failure shows a fixed two-line message instead of the exception text, and the
            ' row stays in the tree.
            MsgBox(ResourceComm.GetResourceInfo("M_currwfinstemques") + vbCrLf + ResourceComm.GetResourceInfo("M_delcurrwfinsupdtem"), MsgBoxStyle.Information)
        End Try
    End Sub

    '查看已签字的字
    Private Sub ToolStripMenuItemMarked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                              Handles ToolStripMenuItemMarked.Click
        Dim clsId As String = ""
        Dim docId As String = ""
        Dim docVer As String = ""
        Dim wkfInsId As String = Me.TreeListWkf.FocusedNode.Tag
        Dim stepId As String = Me.TreeListWkf.FocusedNode.Item(1)
        Try
            Me.CustomListViewMarked.Items.Clear()
            ' The query gets empty docId and clsId together with the instance id. Each result is a
            ' Collection: item 1 fills the first column, item 2 is a person id shown raw and as a
            ' name through g_Person, and item 3 fills the last column.
            Dim colMarkup As Collection = WorkFlowCommFunc.GetWorkFlowStepMarkedInfo(docId, clsId, wkfInsId)
            If colMarkup.Count > 0 Then
                Dim lviCollection As ListViewItem
                For Each row As Collection In colMarkup
                    lviCollection = Me.CustomListViewMarked.Items.Add(row.Item(1).ToString(), "sigOver")
                    lviCollection.SubItems.Add(row.Item(2).ToString())
                    lviCollection.SubItems.Add(g_Person.GetPsnName(row.Item(2).ToString()))
                    lviCollection.SubItems.Add(row.Item(3).ToString())
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub ToolStripMenuItemLookSignatureStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                         Handles ToolStripMenuItemLookSignatureStep.Click
        Try
            Me.CustomListViewMarked.Items.Clear()
            Dim wkfInstanceId As String = TreeListWkf.FocusedNode.Tag
            ' Fills one list row per signature step of the focused instance, with the leader, the
            ' executor and the step state.
            Dim col As Collection = WorkFlowCommFunc.GetWorkFlowSignatureInfo(wkfInstanceId)
            If col.Count > 0 Then
                Dim lviCollection As ListViewItem
                Dim strTmp As String
                Dim strStepLeader As String
                Dim strStepExeId As String
                Dim strStepState As String

                For Each row As Collection In col

                    strStepState = row.Item(4).ToString
                    strStepLeader = row.Item(2).ToString
                    ' A leader starting with "@psn@" gets the person name appended. For example,
                    ' "@psn@u7" becomes "@psn@u7(" + name + ")", where Mid from position 6 drops
                    ' the five prefix characters.
                    If Mid(strStepLeader, 1, 5) = "@psn@" Then
                        strStepLeader = strStepLeader + "(" + g_Person.GetPsnName(Mid(strStepLeader, 6)) + ")"
                    End If

                    strStepExeId = row.Item(3).ToString
                    If strStepExeId <> "" Then
                        strStepExeId = "ID:" + strStepExeId + ResourceComm.GetResourceInfo("C_name") + " :" + g_Person.GetPsnName(strStepExeId)
                    End If

                    lviCollection = Me.CustomListViewMarked.Items.Add(row.Item(1).ToString())
                    lviCollection.SubItems.Add(strStepLeader)
                    lviCollection.SubItems.Add(strStepExeId)
                    lviCollection.SubItems.Add(strStepState)

                    strTmp = strStepState
                    ' The icon key is chosen by comparing the state text with resource strings.
                    ' Any state matching none of them gets "postil".
                    If strTmp = ResourceComm.GetResourceInfo("C_alreadyload") Then
                        lviCollection.ImageKey = "sigready"
                    ElseIf strTmp = ResourceComm.GetResourceInfo("C_complete") Then
                        lviCollection.ImageKey = "sigOver"
                    ElseIf strTmp = ResourceComm.GetResourceInfo("C_cancel") Then
                        lviCollection.ImageKey = "Cancle"
                    Else
                        lviCollection.ImageKey = "postil"
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '转发
    Private Sub ToolStripMenuItemSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSend.Click
        Try
            ' Forwarding is blocked while WfMgr.IsAuthorizeStatus is set, when the step id matches
            ' no record, and when the step's actor starts with "@org@".
            If WfMgr.IsAuthorizeStatus Then
                MsgBox(ResourceComm.GetResourceInfo("M_wfappauthopertoop"), MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim frmSend As FrmSendPackTo, dr As DialogResult, newPsn As String
            Dim stepInstanceId As String = Me.TreeListWkf.FocusedNode.Item(1).ToString
            Dim stepInstance As New StepInstance
            stepInstance.DbSelect("where id ='" + Replace(stepInstanceId, "'", "''") + "'")
            If stepInstance.RecordCount = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_thisflowhaveerr"), MsgBoxStyle.Information)
                Exit Sub
            End If
            If Mid(stepInstance.Actor, 1, 5) = "@org@" Then
                MsgBox(ResourceComm.GetResourceInfo("M_fstepleaderisorg"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The dialog starts with the current user. Cancel disposes it and exits. The chosen
            ' person becomes the actor through ClassDesign.MakeOid("psn", ...) and is saved with
            ' Update.
            frmSend = New FrmSendPackTo
            frmSend.currentPsn = g_PdmSystem.CurUser
            dr = frmSend.ShowDialog()
            If dr = DialogResult.Cancel Then
                frmSend.Dispose()
                Exit Sub
            End If
            newPsn = frmSend.SendPsn
            frmSend.Dispose()
            stepInstance.Actor = ClassDesign.MakeOid("psn", newPsn)
            stepInstance.Update()
            MsgBox(ResourceComm.GetResourceInfo("M_stepsucctrans") + newPsn, MsgBoxStyle.Information)

            ' The row stays only when the step was forwarded to the current user, since it still
            ' belongs in that user's list.
            If g_PdmSystem.CurUser <> newPsn Then
                TreeListWkf.Nodes.Remove(TreeListWkf.FocusedNode)
            End If


        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_transfail") + ex.Message)
        End Try
    End Sub

    Private Sub ToolStripMenuItemSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                              Handles ToolStripMenuItemSubmit.Click
        Try
            ' Column 0 is read as the instance id, which matches the ManagerWkf root layout with
            ' no Check column. The instance moves to '开始' and the list is reloaded before the
            ' entry step's followers are looked up.
            Dim wkfIns As String = TreeListWkf.FocusedNode.Item(0).ToString

            '更新工作流状态
            Dim wkfInstance As New WorkFlowInstance
            wkfInstance.DbSelect("where id= '" + Replace(wkfIns, "'", "''") + "'")
            Dim stateable As IStateable = wkfInstance
            stateable.TransformState("开始")
            '提交成功后刷新列表
            LvGetData()

            Dim colStep As Collection = WorkFlowCommFunc.GetFollowStep(wkfIns + "/Entry")

            ' When the entry step has followers, the user may sign the first one (Collection index
            ' 1) at once through Mark.
            If colStep.Count > 0 Then
                Dim msgRe As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfo("M_submitsuccfssign"), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If msgRe = MsgBoxResult.Yes Then
                    Mark(wkfIns, colStep.Item(1))
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripMenuItemNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ToolStripMenuItemNext.Click
        Dim stepInsId As String
        Dim frmFutureStepCHooseActor As FrmNextStepActor
        Try
            ' The next-step actor is chosen in FrmNextStepActor for the step id in column 1. This
            ' is blocked while authorize status is set.
            stepInsId = TreeListWkf.FocusedNode.Item(1)

            If WfMgr.IsAuthorizeStatus Then
                MsgBox(ResourceComm.GetResourceInfo("M_wfappauthopertoop"), MsgBoxStyle.Information)
                Exit Sub
            End If

            frmFutureStepCHooseActor = New FrmNextStepActor
            frmFutureStepCHooseActor.StepInsId = stepInsId
            frmFutureStepCHooseActor.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "加载右键菜单"

    ''' <summary>
    ''' Picks the context menu and which items are visible from the mode and the focused row. With
    ''' no focused row the tree gets no menu. Leaf rows are recognized by "leaf" in Tag.
    ''' </summary>
    Private Sub LoadMenu()
        Dim tln As TreeListNode = TreeListWkf.FocusedNode

        If tln Is Nothing Then
            TreeListWkf.ContextMenuStrip = Nothing
            Exit Sub
        End If

        If ManagerType = "ExamineWkf" Then
            Dim clsId As String = ""
            Dim name As String = ""

            ' Column 3 of an ExamineWkf leaf holds the type value, which is converted to a class
            ' id. Part rows show structure and open, and hide both view items.
            If CType(tln.Tag, String).Contains("leaf") Then
                name = tln.Item(3)
                clsId = BrlCommFunc.GetObjIdFromName(name)
                If tln.ImageIndex = PartImageIndex Then
                    Me.ToolStripMenuItemLeafStructure.Visible = True
                    Me.ToolStripMenuItemLeafPlugView.Visible = False
                    Me.ToolStripMenuItemLeafView.Visible = False
                    Me.ToolStripMenuItemLeafEdit.Visible = True
                Else

                    Me.ToolStripMenuItemLeafStructure.Visible = False
                    ' A document whose type attributes include bit 64, 4 or 32 hides both view
                    ' items. For example, attr 36 (32 + 4) hides them, while attr 8 shows them.
                    If (g_DocType.GetTypeAttr(clsId) And 64) = 64 Or (g_DocType.GetTypeAttr(clsId) And 4) = 4 Or (g_DocType.GetTypeAttr(clsId) And 32) = 32 Then    '图纸类型
                        Me.ToolStripMenuItemLeafView.Visible = False
                        Me.ToolStripMenuItemLeafPlugView.Visible = False
                    Else
                        Me.ToolStripMenuItemLeafView.Visible = True
                        Me.ToolStripMenuItemLeafPlugView.Visible = True
                    End If

                    ' Documents attached under a part row get no open item.
                    If tln.ParentNode.ImageIndex = PartImageIndex Then
                        Me.ToolStripMenuItemLeafEdit.Visible = False
                    Else
                        Me.ToolStripMenuItemLeafEdit.Visible = True
                    End If

                End If
                TreeListWkf.ContextMenuStrip = Me.ContextMenuStripLeaf 'rightMenu
            Else
                ' On a root step row, multi-person steps show the accept-task caption, and
                ' ToolStripMenuItemMark_Click compares against that caption to accept instead of
                ' sign.
                If WorkFlowCommFunc.WorkFlowStepIsMultiPsn(tln.Item(1)) Then
                    ToolStripMenuItemMark.Text = ResourceComm.GetResourceInfo("C_AcceptTask")
                Else
                    ToolStripMenuItemMark.Text = ResourceComm.GetResourceInfo("C_signature")
                End If
                Me.ToolStripMenuItemView.Visible = False
                Me.ToolStripMenuItemPlugView.Visible = False
                Me.ToolStripMenuItemOpen.Visible = False
                Me.ToolStripMenuItemBatchEdit.Visible = False
                TreeListWkf.ContextMenuStrip = ContextMenuStripCurrentExamineWkf 'rightMenu
            End If
        ElseIf ManagerType = "ManagerWkf" Then

            ' In ManagerWkf, leaf rows hide the instance-level items. Root rows show the
            ' signature-step list, and show Submit, ChangeObject and Undo only with icon 14, the
            ' '已初始化' icon set in LvGetData.
            If CType(tln.Tag, String).Contains("leaf") Then
                Me.ToolStripMenuItemSubmit.Visible = False
                Me.ToolStripMenuItemChangeObject.Visible = False
                Me.ToolStripMenuItemLookSignatureStep.Visible = False
                Me.ToolStripMenuItemUndo.Visible = False
            Else
                Me.ToolStripMenuItemLookSignatureStep.Visible = True
                If tln.ImageIndex = 14 Then
                    Me.ToolStripMenuItemSubmit.Visible = True
                    Me.ToolStripMenuItemChangeObject.Visible = True
                    Me.ToolStripMenuItemUndo.Visible = True
                Else
                    Me.ToolStripMenuItemSubmit.Visible = False
                    Me.ToolStripMenuItemChangeObject.Visible = False
                    Me.ToolStripMenuItemUndo.Visible = False
                End If
            End If
            Me.ToolStripMenuItemManagerOpen.Visible = False
            TreeListWkf.ContextMenuStrip = ContextMenuStripManagerWkf
        ElseIf ManagerType = "FutureStep" Then
            ' FutureStep uses the same menu as ManagerWkf. Open is shown only on leaf rows, and
            ' the submit, property and delete items stay hidden.
            If CType(tln.Tag, String).Contains("leaf") Then
                Me.ToolStripMenuItemManagerOpen.Visible = True
                Me.ToolStripMenuItemSubmit.Visible = False
                Me.ToolStripMenuItemUndo.Visible = False
                Me.ToolStripMenuItemLookSignatureStep.Visible = False
                Me.ToolStripMenuItemChangeObject.Visible = False
            Else
                Me.ToolStripMenuItemLookSignatureStep.Visible = True
                Me.ToolStripMenuItemManagerOpen.Visible = False
                Me.ToolStripMenuItemSubmit.Visible = False
                Me.ToolStripMenuItemChangeObject.Visible = False
                Me.ToolStripMenuItemUndo.Visible = False
            End If
            TreeListWkf.ContextMenuStrip = ContextMenuStripManagerWkf
        End If

    End Sub

#End Region

#Region "属性"

    '属性 2007-06-07
    Private Sub ToolStripMenuItemEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles ToolStripMenuItemEdit.Click
        Dim wkfInsId, stepInstanceId As String
        '对象的属性
        Dim attr As Integer
        Dim isAllowEdit As Boolean
        Dim isAllowDownReferenceDoc As Boolean

        wkfInsId = Me.TreeListWkf.FocusedNode.Tag.ToString
        stepInstanceId = Me.TreeListWkf.FocusedNode.Item("step").ToString
        ' Tag gives the instance, and the "step" and "attr" columns are read by name. Bit 1 of
        ' attr allows editing objects and bit 2 allows downloading reference documents; for
        ' example, attr 3 sets both and attr 2 only the second.
        attr = CType(Me.TreeListWkf.FocusedNode.Item("attr"), Integer)
        '对象的属性设置
        If (attr And 1) = 1 Then
            isAllowEdit = True
        End If

        If (attr And 2) = 2 Then
            isAllowDownReferenceDoc = True
        End If

        '文档属性的弹出
        ChangeObject(wkfInsId, stepInstanceId, isAllowEdit, isAllowDownReferenceDoc)
    End Sub

    '文档属性的弹出
    Private Sub ChangeObject(ByVal wkfInsId As String, ByVal stepInstanceId As String, ByVal isAllowEdit As Boolean, ByVal isAllowDownReferenceDoc As Boolean)
        ' Opens FrmWorkFlowInstance as a property editor for the instance. When Init returns False
        ' the dialog is not shown. After OK the tree is reloaded so the root rows show the saved
        ' values.
        Dim bSuccess As Boolean
        Dim frmObjectProp As New FrmWorkFlowInstance
        frmObjectProp.IsPropEditWindows = True
        frmObjectProp.IsEditingStepInstanceId = stepInstanceId
        '文档 是否允许编辑
        frmObjectProp.IsEditObj = isAllowEdit
        frmObjectProp.IsDownReferenceDoc = isAllowDownReferenceDoc
        '初始化属性信息
        bSuccess = frmObjectProp.Init(wkfInsId)
        If bSuccess = False Then
            Exit Sub
        End If
        '显示模态窗口
        frmObjectProp.ShowDialog()
        If frmObjectProp.DialogResult = DialogResult.OK Then
            MsgBox(ResourceComm.GetResourceInfo("M_savesucc"), MsgBoxStyle.Information)
            LvGetData()
        End If
        frmObjectProp.Dispose()
        frmObjectProp = Nothing
    End Sub

#End Region

#Region "零件结构 用于定位历史零件结构树"

    '浏览
    Private Sub ToolStripMenuItemLeafView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                Handles ToolStripMenuItemLeafView.Click
        Try
            Dim docId As String = ""
            Dim clsId As String = ""
            ' Uses the ExamineWkf leaf layout: type value in column 3, version in column 2, and
            ' Substring(4) to remove "leaf". A version that is not an integer raises and is
            ' reported.
            clsId = BrlCommFunc.GetObjIdFromName(CType(Me.TreeListWkf.FocusedNode.Item(3), String))
            docId = CType(Me.TreeListWkf.FocusedNode.Tag, String).Substring(4)
            Dim docVer As Integer = CType(Me.TreeListWkf.FocusedNode.Item(2), Integer)
            PDMView.PartViewWithPDMBrowser(clsId, docId, CStr(docVer))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '文种中打开查看只读
    Private Sub ToolStripMenuItemLeafEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                Handles ToolStripMenuItemLeafEdit.Click
        Dim clsId As String = ""
        Dim id As String = ""
        Dim operater As PDMGlobal.OpType
        ' Reads the non-Check leaf values by the ExamineWkf positions: type value in column 3,
        ' version in column 2.
        Dim clsName As String = CType(Me.TreeListWkf.FocusedNode.Item(3), String)
        id = CType(Me.TreeListWkf.FocusedNode.Tag, String).Substring(4)
        Dim ver As String = CType(Me.TreeListWkf.FocusedNode.Item(2), String)
        Dim attr As String
        If Me.TreeListWkf.FocusedNode.ImageIndex = PartImageIndex Then '是零件
            ' CheckObjEdit fills attr by reference, with the last argument telling it whether the
            ' object is a part.
            BrlCommFunc.CheckObjEdit(id, ver, "", attr, True)
        Else
            BrlCommFunc.CheckObjEdit(id, ver, "", attr, False)
        End If
        ' Bit 2 of attr chooses Edit and any other value Browse; for example, "6" opens for edit
        ' and "4" opens read-only.
        If (CInt(attr) And 2) = 2 Then
            operater = PDMGlobal.OpType.Edit
        Else
            operater = PDMGlobal.OpType.Browse
        End If

        If Me.TreeListWkf.FocusedNode.ImageIndex = PartImageIndex Then '是零件
            UilDataObjectCommFunc.OpenDataObject("PartMaster", id, ver, operater, Me, True)
        Else
            clsId = BrlCommFunc.GetObjIdFromName(clsName)
            UilDataObjectCommFunc.OpenDataObject(clsId, id, ver, operater, Me, False)
        End If

    End Sub

    '文档查看已签章笔记
    Private Sub ToolStripMenuItemLeafViewPostil_Click(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) _
                                                      Handles ToolStripMenuItemLeafViewPostil.Click
        Dim id As String = ""
        id = CType(Me.TreeListWkf.FocusedNode.Tag, String).Substring(4)

        Dim clsId As String
        Dim wkfIns, wkfStep, docVer, clsName As String
        docVer = Me.TreeListWkf.FocusedNode.Item(2)
        clsName = Me.TreeListWkf.FocusedNode.Item(3)
        wkfStep = Me.TreeListWkf.FocusedNode.Item(1)
        Dim frmDoc As Form

        ' The root row is found one level up, or two levels up when the parent is a part, which
        ' happens for files attached to a part. The root's Tag gives the instance and its column 1
        ' gives the step.
        Dim parentNode As TreeListNode = Me.TreeListWkf.FocusedNode.ParentNode
        If parentNode.ImageIndex = PartImageIndex Then parentNode = parentNode.ParentNode

        wkfIns = parentNode.Tag.ToString
        Dim rootStep As String = parentNode.Item(1).ToString

        Dim isPart As Boolean
        ' Part class ids come from GetClassID and document class ids from GetObjIdFromName, both
        ' taken from the type value in column 3.
        If Me.TreeListWkf.FocusedNode.ImageIndex = PartImageIndex Then
            clsId = BrlCommFunc.GetClassID(clsName)
            isPart = True
        Else
            clsId = BrlCommFunc.GetObjIdFromName(clsName)
            isPart = False
        End If

        ' The markup callback is invoked with modal off and postil on, so delegateMarkDoc must be
        ' registered before this menu item is used.
        frmDoc = Me.delegateMarkDoc.Invoke(clsId, id, docVer, wkfIns, rootStep, False, True, isPart)

    End Sub

#Region "供窗体创建的委托"

    ''' <summary>
    ''' The overloads store the callback in the field matching its delegate type. Callers register
    ''' them after creating the form.
    ''' </summary>
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As OpenDocDelegate)
        Me.delegateDoc = delegateInstance
    End Sub
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As OpenPartDelegate)
        Me.delegatePart = delegateInstance
    End Sub
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As MarkDocDelegate)
        Me.delegateMarkDoc = delegateInstance
    End Sub
    '注册批量编辑的委托
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As OpenPartBatchEditDelegate)
        Me.delegatePartBatchEdit = delegateInstance
    End Sub
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As PlugOpenDocDelegate)
        Me.delegatePlugOpenDoc = delegateInstance
    End Sub
#End Region

    '1.供本窗口打开文档 2.供窗体 窗口代理设置
    Private delegateDoc As OpenDocDelegate
    '供窗口代理设置
    Private delegatePart As OpenPartDelegate
    'Annotation
    Private delegateMarkDoc As MarkDocDelegate
    '批量编辑
    Private delegatePartBatchEdit As OpenPartBatchEditDelegate
    '第三方
    Private delegatePlugOpenDoc As PlugOpenDocDelegate

    ''' <summary>
    ''' Callback shape for opening a document in an external viewer, by class, id and version.
    ''' </summary>
    Public Delegate Sub PlugOpenDocDelegate(ByVal classId As String, ByVal docId As String, ByVal docVer As String)

    ''' <summary>
    ''' Callback shape for opening a document with a given operation and parent window.
    ''' </summary>
    Public Delegate Sub OpenDocDelegate(ByVal clsId As String, ByVal clsName As String, ByVal docId As String, _
                                        ByVal docVer As Integer, ByVal operater As PDMGlobal.OpType, _
                                        ByVal parentWin As Evvovo.FenmeNo.BRL.UserControl.CustomForm)
    Public Delegate Sub OpenPartBatchEditDelegate(ByVal isWorkFlow As Boolean, ByVal sysDocId As String)
    ''' <summary>
    ''' Callback for opening a part. It returns the opened form to the caller.
    ''' </summary>
    Public Delegate Function OpenPartDelegate(ByVal id As String, ByVal ver As Integer, _
                                            ByVal allowEdit As Boolean, ByVal isWorkFlowEdit As Boolean) As System.Windows.Forms.Form


    '使用委托实现窗体数据更新
    Public Delegate Function MarkDocDelegate(ByVal clsId As String, ByVal docId As String, ByVal docVer As String, ByVal wkfIns As String, _
                                             ByVal wkfStepIns As String, ByVal bAllowModal As Boolean, _
                                             ByVal isPostil As Boolean, ByVal isPart As Boolean) As System.Windows.Forms.Form

    '打开
    Private Sub ToolStripMenuItemManagerOpen_Click(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) _
                                                   Handles ToolStripMenuItemManagerOpen.Click
        Dim id As String = "", clsId As String = "", clsName As String = ""
        ' Uses the non-Check leaf layout: version in column 1, type value in column 2. Parts open
        ' read-only as PartMaster.
        id = CType(Me.TreeListWkf.FocusedNode.Tag, String).Substring(4)
        Dim verId As String = CType(Me.TreeListWkf.FocusedNode.Item(1), String)
        Cursor = Cursors.WaitCursor
        If Me.TreeListWkf.FocusedNode.ImageIndex = PartImageIndex Then '零件
            clsName = CType(Me.TreeListWkf.FocusedNode.Item(2), String)
            UilDataObjectCommFunc.OpenDataObject("PartMaster", id, verId, PDMGlobal.OpType.Browse, Me, True)
        ElseIf Not Me.delegateDoc Is Nothing Then
            clsName = CType(Me.TreeListWkf.FocusedNode.Item(2), String)
            clsId = BrlCommFunc.GetObjIdFromName(clsName)

            UilDataObjectCommFunc.OpenDataObject(clsId, id, verId, PDMGlobal.OpType.Browse, Me, False)

        End If
        Cursor = Cursors.Arrow
    End Sub

    '查看产品结构
    Private Sub ToolStripMenuItemLeafStructure_Click(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) _
                                                     Handles ToolStripMenuItemLeafStructure.Click
        Dim id As String, ver As String
        ' Passes the part id and its column 2 version, converted with CInt, to the product
        ' structure callback. Nothing happens when that callback is not registered.
        id = CType(Me.TreeListWkf.FocusedNode.Tag, String).Substring(4)
        ver = CType(Me.TreeListWkf.FocusedNode.Item(2), String)
        If Not UilCommFunc.delegateOpenPsm Is Nothing Then
            UilCommFunc.delegateOpenPsm(id, CInt(ver))
        End If
    End Sub

    '树节点展开时的异步加载 -- 零件
    Private Sub TreeListWkf_BeforeExpand(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles TreeListWkf.BeforeExpand
        ' Loads children only when the node has none yet, so each root is queried once and later
        ' expands reuse its rows. A progress window is shown around the batched load.
        If e.Node.Nodes.Count = 0 Then
            Dim task As New Common.TaskProgress
            task.title = "正在加载流程中的对象,请稍候......"
            task.BeginProgress()
            TreeListWkf.BeginUnboundLoad()
            LvGetObjectData(e.Node)
            TreeListWkf.EndUnboundLoad()
            task.EndProgress()
        End If
    End Sub

    '绘制treeList节点前景色
    Private Sub TreeListWkf_CustomDrawNodeCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles TreeListWkf.CustomDrawNodeCell
        ' The text in column 0 sets the fore color of every cell in the row. Only ExamineWkf
        ' writes "red" or "blue" there, and any other text keeps the default color.
        If e.Node.Item(0).ToString = "red" Then
            e.Appearance.ForeColor = Color.Red
        ElseIf e.Node.Item(0).ToString = "blue" Then
            e.Appearance.ForeColor = Color.Blue
        Else
            e.Appearance.ForeColor = e.Appearance.ForeColor
        End If
    End Sub

    '绘制treeList节点鼠标右击时选中相应的节点
    Private Sub TreeListWkf_MouseDown(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.MouseEventArgs) _
                               Handles TreeListWkf.MouseDown
        ' Moves focus to the row under the pointer before the menu opens, so the menu handlers act
        ' on the clicked row. A click on empty space clears focus, and LoadMenu then removes the
        ' menu.
        Dim hi As TreeListHitInfo = TreeListWkf.CalcHitInfo(e.Location)
        If hi IsNot Nothing Then
            TreeListWkf.FocusedNode = hi.Node

            If TreeListWkf.FocusedNode Is Nothing Then
                TreeListWkf.ContextMenuStrip = Nothing
            End If
            LoadMenu()
        End If
    End Sub

    '通过第三方浏览器浏览word doc(view)
    Private Sub ToolStripMenuItemLeafPlugView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemLeafPlugView.Click
        Dim clsId As String = ""
        Dim docId As String = ""
        Me.Cursor = Cursors.WaitCursor

        ' Reads the same ExamineWkf leaf positions as the browse handler: type value in column 3,
        ' version in column 2.
        Dim name As String = CType(Me.TreeListWkf.FocusedNode.Item(3), String)
        clsId = BrlCommFunc.GetObjIdFromName(name)
        docId = CType(Me.TreeListWkf.FocusedNode.Tag, String).Substring(4)
        Dim docVer As String = CType(Me.TreeListWkf.FocusedNode.Item(2), String)
        PDMView.PartAttachmentViewWithPlug(clsId, docId, docVer)
        Me.Cursor = Cursors.Arrow

    End Sub

    Private Sub ToolStripMenuItemChangeObject_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles ToolStripMenuItemChangeObject.Click
        Dim wkfInsId As String
        ' Opens the instance properties with no step id, and with editing and reference downloads
        ' turned off.
        wkfInsId = CStr(Me.TreeListWkf.FocusedNode.Tag)
        ChangeObject(wkfInsId, "", False, False)
    End Sub

#End Region

    '删除
    Private Sub ToolStripMenuItemUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemUndo.Click
        If MsgBox(ResourceComm.GetResourceInfo("M_delete") + ResourceComm.GetResourceInfo("M_ma") + "?", _
                  MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then

            ' Tag of the focused root is the instance id, and the deletion runs inside a global
            ' transaction.
            Dim id As String = CType(Me.TreeListWkf.FocusedNode.Tag, String)
            Me.Cursor = Cursors.WaitCursor

            AccessDatabase.StartGlobalTransaction()
            Try
                Dim collInfo As Collection
                ' The related objects are read before DeleteWorkFlowInstance runs, and only when
                ' the status callback that uses them is registered.
                If Not UilCommFunc.delegateUpdateStatus Is Nothing Then
                    collInfo = WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(id, 1, 0)
                End If

                WorkFlowCommFunc.DeleteWorkFlowInstance(id)

                ' After the commit, the selected rows are removed and each related object is
                ' reported with the unsubmitted status, with parts reported as "PartMaster".
                AccessDatabase.CommitGlobalTransaction()

                Me.TreeListWkf.DeleteSelectedNodes()

                If Not UilCommFunc.delegateUpdateStatus Is Nothing Then
                    Dim objAppType As String
                    For Each row As String() In collInfo
                        If row(3) = "1" Then
                            objAppType = "PartMaster"
                        Else
                            objAppType = g_DocType.GetTypeID(row(2))
                        End If

                        UilCommFunc.delegateUpdateStatus(row(0), objAppType, row(1), ResourceComm.GetResourceInfo("C_unsubmitEdit"))
                    Next
                End If

            Catch ex As Exception
                ' The error is shown before the global transaction is rolled back.
                MsgBox(ex.Message, MsgBoxStyle.Information)
                AccessDatabase.RollbackGlobalTransaction()
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
End Class

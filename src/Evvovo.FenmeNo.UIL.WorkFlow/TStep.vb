' Represents one step of a workflow diagram. It holds the step's stored attributes. While bound to
' a FrmWorkflow, it also owns the picture box, label and three router handle controls that draw
' the step. Most setters compare the trimmed or new value first and, only on a change, set
' IsDirty, which is derived from EditMode. Assigning Form builds the controls, wires the form's
' mouse handlers and lays them out from the stored Left, Top, Location and router selection.
' Assigning Nothing or disposing the step destroys them. Setting ShortId reloads the step's two
' messages keyed by id, so Workflow must be set before ShortId for the lookup to use the right id.
Imports Evvovo.FenmeNo.BRL.WorkFlow.WfMgr
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
'工作流程步骤
Public Class TStep
    Implements IDisposable

    ''' <summary>
    ''' Values are OLE colour integers that are turned into drawing colours through
    ''' ColorTranslator.FromOle. New copies EntryColor, SuccessColor and FailureColor into m_Color
    ''' slots 0, 1 and 2, one per router handle.
    ''' </summary>
    Enum StepColorEnum
        ActiveColor = 16777215
        InactiveColor = 16777215
        EntryColor = 55670
        SuccessColor = 131839
        FailureColor = 110847
    End Enum

    '---------------------------------------
    Private m_Color() As Integer
    Public Property Color(ByVal Index As Integer) As Integer
        Get
            ' Index is a router position, so only 0 to 2 are filled by New.
            Color = m_Color(Index)
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    Private m_shortId As String
    Private m_name As String
    Private m_description As String
    Private m_workflow As String
    Private m_actor As String
    Private m_process As ObjectProcessEnum
    Private m_argument As String
    Private m_attr As Integer
    Private m_loopFlag As Integer
    Private m_popedom As Boolean
    Private m_maxBranch As Integer

    Private m_location As RouterLocationEnum
    Private m_left As Integer
    Private m_top As Integer
    Private m_visible As Boolean

    ''' <summary>
    ''' Trigger mode per router position, sized in New up to rlBottom and read or written through
    ''' the default Routers property.
    ''' </summary>
    Private m_routers() As RouterTriggerModeEnum


    Private m_selected As Boolean
    Private m_tag As Integer

    Private m_editMode As EditModeEnum
    Private m_EstcostTime As Integer
    '---------------------------------------

    Public ReadOnly Property id() As String
        Get
            ' Derived from both the workflow name and the short id, so it changes when either
            ' changes; the picture box Tag and the tree node key (through Oid) follow it.
            id = WorkFlowEditor.MakeTStepId(m_workflow, m_shortId)
        End Get
    End Property

    Public ReadOnly Property Oid() As String
        Get
            ' Oid is id with the "stp" class prefix; BindToTreeView, UnBindToTreeView and the
            ' Workflow setter all use it as the tree node key.
            Oid = ClassDesign.MakeOid("stp", id)
        End Get
    End Property

    Public Property ShortId() As String
        Get
            ShortId = m_shortId
        End Get
        Set(ByVal newShortId As String)
            ' Compares against the trimmed value, so assigning "A " when the id is already "A" is
            ' no change and triggers no reload.
            If m_shortId = Trim(newShortId) Then Exit Property
            m_shortId = Trim(newShortId)

            '消息传递
            m_WorkFlowStepMsg = New Collection
            Dim msg As MessageCustom
            Dim tMsg As TMsgCustom
            For index As Integer = 0 To 1
                msg = New MessageCustom
                ' Looks up the row for msgSource '0', this step's new id and msgType 0, then 1.
                ' Apostrophes are doubled so an id such as O'K appears as O''K inside the SQL
                ' literal.
                msg.DbSelect("where msgSource = '0' and msgId = '" & Replace(Me.id, "'", "''") & "' and msgType = '" & index & "'")
                If Not msg.EOF Then
                    With msg
                        tMsg = New TMsgCustom
                        tMsg.EditMode = EditModeEnum.emModify
                        tMsg.MsgId = .MsgId
                        tMsg.MsgContent = .MsgContent
                        tMsg.MsgInceptor = .MsgInceptor
                        tMsg.MsgProcess = .MsgProcess
                        tMsg.MsgSource = .MsgSource
                        tMsg.MsgType = .MsgType
                    End With
                Else
                    ' A missing row still yields a blank placeholder, so the collection always
                    ' holds exactly two items, type 0 first. Marking it emReadFromDB makes it
                    ' count as not dirty.
                    tMsg = New TMsgCustom
                    tMsg.EditMode = EditModeEnum.emReadFromDB
                    tMsg.MsgId = ""
                    tMsg.MsgContent = ""
                    tMsg.MsgInceptor = ""
                    tMsg.MsgProcess = ""
                    tMsg.MsgSource = ""
                    tMsg.MsgType = ""
                End If
                m_WorkFlowStepMsg.Add(tMsg)
                msg = Nothing
            Next
            IsDirty = True

        End Set
    End Property
    Public Property Name() As String
        Get
            Name = m_name
        End Get
        Set(ByVal Value As String)
            If m_name = Trim(Value) Then Exit Property
            m_name = Trim(Value)
            IsDirty = True
        End Set
    End Property
    Public Property PopeDom() As Boolean
        Get
            PopeDom = m_popedom
        End Get
        Set(ByVal Value As Boolean)
            m_popedom = Value
            IsDirty = True
        End Set
    End Property
    Public Property MaxBranch() As Integer
        Get
            MaxBranch = m_maxBranch
        End Get
        Set(ByVal Value As Integer)

            ' Unlike the other persistent setters, this one neither compares nor sets IsDirty.
            m_maxBranch = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Description = m_description
        End Get
        Set(ByVal Value As String)
            If m_description = Trim(Value) Then Exit Property
            m_description = Trim(Value)
            IsDirty = True

        End Set
    End Property


    Public Property Process() As ObjectProcessEnum
        Get
            Process = m_process
        End Get
        Set(ByVal Value As ObjectProcessEnum)
            If m_process = Value Then Exit Property
            m_process = Value
            IsDirty = True
        End Set
    End Property
    '新加入参数
    Public Property Argument() As String
        Get
            Argument = m_argument
        End Get
        Set(ByVal Value As String)
            If m_argument = Trim(Value) Then Exit Property
            m_argument = Trim(Value)
            IsDirty = True
        End Set
    End Property
    Public Property EstCostTime() As Integer
        Get
            EstCostTime = m_EstcostTime
        End Get
        Set(ByVal Value As Integer)
            If m_EstcostTime = Value Then Exit Property
            m_EstcostTime = Value
            IsDirty = True
        End Set
    End Property


    Public Property Actor() As String
        Get
            Actor = m_actor
            ' Returns an empty string instead of Nothing while no actor has been assigned.
            If IsNothing(Actor) Then Actor = ""
        End Get
        Set(ByVal Value As String)
            If m_actor = Trim(Value) Then Exit Property
            m_actor = Trim(Value)
            IsDirty = True
        End Set
    End Property

    Public Property Workflow() As String
        Get
            Workflow = m_workflow
        End Get
        Set(ByVal Value As String)
            If m_workflow = Trim(Value) Then Exit Property
            Dim temp_Oid As String
            ' Oid must be read before m_workflow changes, because Oid is derived from it; the old
            ' key is needed to find the existing tree node.
            temp_Oid = Oid
            m_workflow = Trim(Value)
            IsDirty = True

            If m_Form Is Nothing Then Exit Property
            ' The picture Tag and the tree node key are moved to the new id so the form can still
            ' map them back to this step.
            Me.PictureBoxControl.Tag = id
            m_Form.tvHierarchyView.Nodes.Find(temp_Oid, True)(0).Name = Oid

        End Set
    End Property

    Public Property Location() As RouterLocationEnum
        Get
            Location = m_location
        End Get
        Set(ByVal Value As RouterLocationEnum)
            If m_location = Value Then Exit Property
            m_location = Value
            IsDirty = True
            ' Reapplies router visibility so that the handles unusable at the new location get
            ' hidden.
            OnSetLocation()
        End Set
    End Property

    Default Public Property Routers(ByVal Index As RouterLocationEnum) As RouterTriggerModeEnum
        Get
            ' Indexes outside 0 to 2 return the enum's default value without touching the array.
            If Index < 0 Then Exit Property
            If Index > 2 Then Exit Property
            Routers = m_routers(Index)
        End Get
        Set(ByVal Value As RouterTriggerModeEnum)
            If m_routers(Index) = Value Then Exit Property
            m_routers(Index) = Value
            IsDirty = True
        End Set
    End Property

    Public Property Attr() As Integer
        Get
            Attr = m_attr
        End Get
        Set(ByVal newAttr As Integer)
            If m_attr = newAttr Then Exit Property
            m_attr = newAttr
            IsDirty = True
        End Set
    End Property
    Public Property LoopFlag() As Integer
        Get
            LoopFlag = m_loopFlag
        End Get
        Set(ByVal newLoopFlag As Integer)
            If m_loopFlag = newLoopFlag Then Exit Property
            m_loopFlag = newLoopFlag
            IsDirty = True
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Selected = m_selected
        End Get
        Set(ByVal Value As Boolean)
            If m_selected = Value Then Exit Property
            m_selected = Value
            ' Only selection brings the controls forward, so the picture and label are drawn over
            ' overlapping steps; deselecting leaves the stacking order as it is.
            If Value = True Then
                PictureBoxControl.BringToFront()
                LabelControl.BringToFront()
            End If
            ' Paint uses LabelControl, so this setter needs the step to be bound to a form.
            Paint()
        End Set
    End Property

    Public Property EditMode() As EditModeEnum
        Get
            EditMode = m_editMode
        End Get
        Set(ByVal Value As EditModeEnum)
            m_editMode = Value
            If Value = EditModeEnum.emDeleted Then
                ' Running the value back through the Visible setter hides the controls, because
                ' that setter ANDs the value with "not deleted".
                Visible = m_visible
            End If
        End Set
    End Property

    Public Property IsDirty() As Boolean
        Get
            ' Any mode other than emReadFromDB counts as dirty, including the emInit that New
            ' sets.
            IsDirty = EditMode <> EditModeEnum.emReadFromDB
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                ' Setting True upgrades only the clean state, so emInit and emDeleted are not
                ' overwritten by emModify.
                If EditMode = EditModeEnum.emReadFromDB Then
                    EditMode = EditModeEnum.emModify
                End If
            Else
                ' Clearing the flag always resets to emReadFromDB, even from emDeleted.
                EditMode = EditModeEnum.emReadFromDB
            End If
        End Set
    End Property

    Public Property Tag() As Integer
        Get
            Tag = m_tag
        End Get
        Set(ByVal newTag As Integer)
            m_tag = newTag
        End Set
    End Property

    Public WriteOnly Property Form() As FrmWorkflow
        Set(ByVal frm As FrmWorkflow)
            ' Both branches unbind first, so reassigning a form always discards the old controls
            ' and builds new ones instead of sharing them.
            If frm Is Nothing Then
                UnBindToForm()
            Else
                UnBindToForm()
                BindToForm(frm)
            End If
        End Set
    End Property


    '--------------------------------------------
    Private m_Form As FrmWorkflow
    Private m_control As Integer
    Public ReadOnly Property PictureBoxControl() As Windows.Forms.PictureBox
        Get
            ' m_control indexes the form's picStepView collection; this and the other control
            ' properties are only valid while m_Form is set.
            PictureBoxControl = CType(m_Form.picStepView(m_control), Windows.Forms.PictureBox)
        End Get
    End Property

    Private m_labelCtl As Integer
    Public ReadOnly Property LabelControl() As Windows.Forms.Label
        Get
            LabelControl = CType(m_Form.lblStepId(m_labelCtl), Windows.Forms.Label)
        End Get
    End Property

    Private m_routerCtl() As Integer
    Public ReadOnly Property RouterControl(ByVal Index As Integer) As Windows.Forms.PictureBox
        Get
            ' m_routerCtl maps a router position to that handle's index in the form's
            ' picRouterView collection.
            RouterControl = CType(m_Form.picRouterView(m_routerCtl(Index)), Windows.Forms.PictureBox)
        End Get
    End Property

    '--------------------------------------------
    Public Property Left() As Integer
        Get
            Left = m_left
        End Get
        Set(ByVal newLeft As Integer)
            ' Negative values are ignored. The controls are repositioned even when the value is
            ' unchanged, which is how BindControls pushes stored coordinates onto new controls
            ' through Move.
            If newLeft < 0 Then Exit Property
            If m_left <> newLeft Then
                m_left = newLeft
                IsDirty = True
            End If
            If m_Form Is Nothing Then Exit Property
            PictureBoxControl.Left = newLeft
            LabelControl.Left = newLeft
        End Set
    End Property
    Public Property Top() As Integer
        Get
            Top = m_top
        End Get
        Set(ByVal newTop As Integer)
            If newTop < 0 Then Exit Property
            If m_top <> newTop Then
                m_top = newTop
                IsDirty = True
            End If
            If m_Form Is Nothing Then Exit Property
            PictureBoxControl.Top = newTop
            ' The label sits above the picture and overlaps it by 15 pixels; with newTop 100 and a
            ' label 20 high it is placed at 85.
            LabelControl.Top = newTop - LabelControl.Height + 15
            LabelControl.BringToFront()

        End Set
    End Property

    Public Property Width() As Integer
        Get
            ' Width and Height come from the bound picture box (46 by 46 as created), so they need
            ' a bound form.
            Width = PictureBoxControl.Width
        End Get
        Set(ByVal newWidth As Integer)
        End Set
    End Property
    Public Property Height() As Integer
        Get
            Height = PictureBoxControl.Height
        End Get
        Set(ByVal newHeight As Integer)
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Visible = m_visible
        End Get
        Set(ByVal Value As Boolean)
            ' A deleted step can never become visible, whatever value is assigned.
            m_visible = Value And Not EditMode = EditModeEnum.emDeleted
            If m_Form Is Nothing Then Exit Property
            PictureBoxControl.Visible = m_visible
            LabelControl.Visible = m_visible
        End Set
    End Property

    Private m_SelectedRouterLocation As RouterLocationEnum = RouterLocationEnum.none
    Public Property SelectedRouter() As RouterLocationEnum
        Get
            SelectedRouter = m_SelectedRouterLocation
        End Get
        Set(ByVal newRouter As RouterLocationEnum)
            If m_SelectedRouterLocation = newRouter Then Exit Property
            ' While unbound the change is dropped entirely, so a selection made before binding is
            ' not remembered.
            If m_Form Is Nothing Then Exit Property
            If m_SelectedRouterLocation <> RouterLocationEnum.none Then
                UnhighlightRouter(m_SelectedRouterLocation)
            End If
            m_SelectedRouterLocation = newRouter
            If newRouter <> RouterLocationEnum.none Then
                HighlightRouter(newRouter)
            End If
        End Set
    End Property

    Private m_WorkFlowStepMsg As Collection
    Public Property WorkFlowStepMsg() As Collection
        Get
            WorkFlowStepMsg = m_WorkFlowStepMsg
        End Get
        Set(ByVal value As Collection)
            m_WorkFlowStepMsg = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the plain ShortId setter, this also refreshes the picture Tag and label text when
    ''' bound.
    ''' </summary>
    Public Sub ChangeShortId(ByVal newShortId As String)
        If ShortId = newShortId Then Exit Sub
        ShortId = newShortId
        If Not m_Form Is Nothing Then ControlsOnShortIdChanged()
    End Sub

    Public Sub Paint()
        If Selected Then
            LabelControl.ForeColor = Drawing.Color.Red
        Else
            LabelControl.ForeColor = Drawing.Color.Black
        End If
    End Sub

    Public Sub Move(ByVal Left As Integer, ByVal Top As Integer)
        Me.Left = Left
        Me.Top = Top
    End Sub

    ''' <summary>
    ''' x and y are in the coordinate space of the picture's container. The result is onOutside, the
    ''' first visible router handle hit, or onInside.
    ''' </summary>
    Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As RouterLocationEnum
        If Not Visible Then
            HitTest = RouterLocationEnum.onOutside
        ElseIf Not InsideControl(PictureBoxControl, x, y) Then
            HitTest = RouterLocationEnum.onOutside
        Else
            Dim I As RouterLocationEnum
            ' The step must be bound here, because hidden steps return early and RouterControl
            ' reads the form.
            For I = LBound(m_routerCtl) To UBound(m_routerCtl)
                If RouterControl(I).Visible Then
                    ' Router handles are children of the picture box, so the point is shifted by
                    ' the picture's Left and Top into its client coordinates.
                    If InsideControl(RouterControl(I), x - PictureBoxControl.Left, y - PictureBoxControl.Top) Then
                        HitTest = I
                        Exit Function
                    End If
                End If
            Next I
            HitTest = RouterLocationEnum.onInside
        End If
    End Function


    Private Function InsideControl(ByVal ctl As Windows.Forms.Control, ByVal X As Integer, ByVal Y As Integer) As Boolean
        With ctl
            ' Both edges are inclusive: a 46-wide control at Left 81 accepts x from 81 to 127.
            InsideControl = X >= .Left And X <= .Left + .Width And Y >= .Top And Y <= .Top + .Height
        End With
    End Function
    '启动标题编辑
    Public Sub StartLabelEdit()
        ' Passes the label's collection index to the same form routine that handles label clicks.
        m_Form.lblStepIdClick(m_labelCtl)
    End Sub


    Public Sub ConnectionPoint(ByVal index As RouterLocationEnum, ByRef x As Integer, ByRef y As Integer)
        Select Case index
            Case RouterLocationEnum.rlTop
                ' 8 / 2 is floating division, and the sum is stored back as an integer; with Top
                ' 100 the point is y 120, level with the side handles placed at Top 17.
                x = Left : y = Top + 16 + 8 / 2
            Case RouterLocationEnum.rlRight
                x = Left + Width : y = Top + 16 + 8 / 2
            Case RouterLocationEnum.rlBottom
                ' The bottom connection is 23 pixels in, the horizontal middle of a 46-wide
                ' picture, at the picture's lower edge.
                x = Left + 23 : y = Top + Height
        End Select
    End Sub
    Public Sub HighlightRouter(ByVal Index As RouterLocationEnum)
        RouterControl(Index).BackColor = Drawing.Color.Red
    End Sub
    Public Sub UnhighlightRouter(ByVal Index As RouterLocationEnum)
        ' Restores the handle's own colour from m_Color instead of a fixed colour, undoing
        ' HighlightRouter.
        RouterControl(Index).BackColor = Drawing.ColorTranslator.FromOle(Color(Index))
    End Sub

    Public Sub BindToTreeView(ByVal tv As Windows.Forms.TreeView, ByVal nodeParent As Windows.Forms.TreeNode)
        Dim n As Windows.Forms.TreeNode
        ' The node is keyed by Oid, so calling this again for the same step adds no duplicate; its
        ' text is the short id and its Tag is "stp".
        n = nodeParent.Nodes(Oid)
        If n Is Nothing Then
            n = nodeParent.Nodes.Add(Oid, m_shortId, "ico_Step", "ico_Step")
            n.Tag = "stp"
        End If
    End Sub
    Public Sub UnBindToTreeView(ByVal tv As Windows.Forms.TreeView)
        Dim i As Integer = 0
        Do While i <= tv.Nodes.Count - 1
            If tv.Nodes(i).Text = m_workflow Then
                ' Scans only top-level nodes and removes this step's child from each node whose
                ' text equals the workflow name.
                tv.Nodes(i).Nodes(Oid).Remove()
            End If
            i += 1
        Loop
    End Sub

    Public Sub New()
        ReDim m_Color(2)
        m_Color(0) = StepColorEnum.EntryColor
        m_Color(1) = StepColorEnum.SuccessColor
        m_Color(2) = StepColorEnum.FailureColor
        ' Both arrays get one slot per router position, with rlBottom as the upper bound.
        ReDim m_routers(RouterLocationEnum.rlBottom)
        ReDim m_routerCtl(RouterLocationEnum.rlBottom)
        m_editMode = EditModeEnum.emInit
        ' Starts at -1, outside the locations compared in OnSetLocation, so no handle is hidden
        ' until Location is assigned.
        m_location = -1
        m_description = ""
    End Sub
    Private Sub BindToForm(ByVal frm As FrmWorkflow)
        Dim i As Integer
        Dim ctl As Windows.Forms.Control
        Dim lbl As Windows.Forms.Label
        Dim pic As Windows.Forms.PictureBox
        m_Form = frm
        ' Example: with two steps already bound, i is 2, so the picture and label get index 3 and
        ' the routers get 7, 8 and 9.
        i = frm.picStepView.Count
        '-----------------绑定步骤控件
        m_control = i + 1
        ctl = New Windows.Forms.PictureBox
        pic = ctl
        pic.Image = ResourceComm.GetResourceImage("IMA_WorkFlowLink")
        pic.BackColor = Drawing.Color.White
        pic.Size = New Drawing.Size(46, 46)
        pic.Location = New Drawing.Point(81, 69)
        pic.Name = "picStepView" & m_control
        pic.ContextMenuStrip = frm.ContextMenuStripStep
        frm.picStepView.Add(pic)
        ' The picture lives on the workplace, while the router handles below are added to the
        ' picture itself, so their coordinates are relative to the step.
        frm.picWorkplace.Controls.Add(ctl)

        AddHandler pic.MouseDown, AddressOf frm.picStepViewMouseDown
        AddHandler pic.MouseMove, AddressOf frm.picStepViewMouseMove

        '绑定label
        m_labelCtl = i + 1
        lbl = New Windows.Forms.Label
        lbl.Text = "lblStepId"
        lbl.AutoSize = True
        lbl.Size = New Drawing.Size(44, 34)
        lbl.Location = New Drawing.Point(64, 120)
        lbl.Name = "lblControl" & m_labelCtl
        lbl.Tag = m_labelCtl
        frm.lblStepId.Add(lbl)
        frm.picWorkplace.Controls.Add(lbl)

        AddHandler lbl.Click, AddressOf frm.lblStepIdClick

        ''-----------------绑定路径控件
        m_routerCtl(RouterLocationEnum.rlTop) = 3 * i + 1
        pic = New Windows.Forms.PictureBox
        pic.Size = New Drawing.Size(6, 6)
        pic.Left = 4
        pic.Top = 0 + 17
        pic.Tag = RouterLocationEnum.rlTop
        pic.Name = "picRouterView" & 3 * i + 1
        pic.ContextMenuStrip = frm.RouterOp
        frm.picRouterView.Add(pic)
        ctl.Controls.Add(pic)
        '注册消息处理
        AddHandler pic.MouseDown, AddressOf frm.PicRouterViewMouseDown
        AddHandler pic.MouseMove, AddressOf frm.PicRouterViewMouseMove
        AddHandler pic.MouseUp, AddressOf frm.PicRouterViewMouseUp


        m_routerCtl(RouterLocationEnum.rlRight) = 3 * i + 2
        pic = New Windows.Forms.PictureBox
        pic.Size = New Drawing.Size(6, 6)
        ' Handle positions inside the 46-pixel picture: top at (4,17), right at (36,17), bottom at
        ' (20,33).
        pic.Left = 46 - 10
        pic.Top = 0 + 17
        pic.Tag = RouterLocationEnum.rlRight
        pic.Name = "picRouterView" & 3 * i + 2
        pic.ContextMenuStrip = frm.RouterOp
        frm.picRouterView.Add(pic)
        ctl.Controls.Add(pic)
        '注册消息处理
        AddHandler pic.MouseDown, AddressOf frm.PicRouterViewMouseDown
        AddHandler pic.MouseMove, AddressOf frm.PicRouterViewMouseMove
        AddHandler pic.MouseUp, AddressOf frm.PicRouterViewMouseUp


        m_routerCtl(RouterLocationEnum.rlBottom) = 3 * i + 3
        pic = New Windows.Forms.PictureBox
        pic.Size = New Drawing.Size(6, 6)
        pic.Left = 23 - 3
        pic.Top = 46 - 13
        pic.Tag = RouterLocationEnum.rlBottom
        pic.Name = "picRouterView" & 3 * i + 3
        pic.ContextMenuStrip = frm.RouterOp
        frm.picRouterView.Add(pic)
        ctl.Controls.Add(pic)

        AddHandler pic.MouseDown, AddressOf frm.PicRouterViewMouseDown
        AddHandler pic.MouseMove, AddressOf frm.PicRouterViewMouseMove
        AddHandler pic.MouseUp, AddressOf frm.PicRouterViewMouseUp

        ' Text, colours and position are applied only after all controls exist, because
        ' BindControls reads every router control.
        BindControls()
        ' Restores a highlight selected before a rebind, since the new handles start in their
        ' normal colour.
        If SelectedRouter <> RouterLocationEnum.none Then
            HighlightRouter(SelectedRouter)
        End If
    End Sub
    Private Sub UnBindToForm()
        Dim i As RouterLocationEnum
        If m_Form Is Nothing Then Exit Sub
        For i = 0 To RouterLocationEnum.rlBottom
            ' Disposing the picture box also removes its handle children, but each is disposed
            ' explicitly first.
            RouterControl(i).Dispose()
        Next
        PictureBoxControl.Dispose()
        LabelControl.Dispose()
        m_Form = Nothing
    End Sub
    Private Sub ControlsOnShortIdChanged()
        Dim newId As String
        With PictureBoxControl
            .Tag = id
        End With
        With LabelControl
            newId = m_shortId
            .Text = newId
            ' Long ids are cut to fit twice the step's width: with Width 46, a label 150 wide and
            ' a 20-character id, 20*92\150 gives 12 characters plus "...".
            If .Width > 2 * Width Then
                .Text = Strings.Left(newId, (Len(newId) * 2 * Width) \ .Width) & "..."
            End If
        End With
    End Sub

    Private Sub BindControls()
        Dim I As Integer
        If m_Form Is Nothing Then Exit Sub
        ControlsOnShortIdChanged()
        For I = LBound(m_routerCtl) To UBound(m_routerCtl)
            With RouterControl(I)
                .BackColor = Drawing.ColorTranslator.FromOle(Color(I))
            End With
        Next I
        ' Passes the stored coordinates through the Left and Top setters so the new controls take
        ' the step's position.
        Move(m_left, m_top)
        Paint()
        OnSetLocation()
    End Sub
    Private Sub OnSetLocation()
        If m_Form Is Nothing Then Exit Sub
        ' Hides two handles per known location: rlTop leaves only the right handle, while rlBottom
        ' and rlRight leave only the top one. Nothing here makes a handle visible again; only new
        ' controls from BindToForm start visible.
        If m_location = RouterLocationEnum.rlTop Then
            RouterControl(RouterLocationEnum.rlTop).Visible = False
            RouterControl(RouterLocationEnum.rlBottom).Visible = False
        ElseIf m_location = RouterLocationEnum.rlBottom Then
            RouterControl(RouterLocationEnum.rlRight).Visible = False
            RouterControl(RouterLocationEnum.rlBottom).Visible = False
        ElseIf m_location = RouterLocationEnum.rlRight Then
            RouterControl(RouterLocationEnum.rlRight).Visible = False
            RouterControl(RouterLocationEnum.rlBottom).Visible = False
        End If
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' 检测冗余的调用

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The form controls are released once at most, and only on an explicit Dispose.
        If Not Me.disposedValue Then
            If disposing Then
                If Not m_Form Is Nothing Then
                    UnBindToForm()
                End If
            End If
        End If
        ' The flag is set even when disposing is False, so a later call never unbinds.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic 添加此代码是为了正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码放入上面的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        ' No finalizer is shown, so this call has no further effect beyond the standard pattern.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class

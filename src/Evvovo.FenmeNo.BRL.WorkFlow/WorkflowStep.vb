' Holds two datasets for workflow steps and the links between them. Steps maps each column of the
' current row of the Steps table to a typed property, implements the object, access-level and
' state interfaces, and hands validation, default values and state changes to ClassDesign.
' TStepConnection keeps an in-memory table of links between steps, identified by source step,
' result and following step, and records pending edits in its own editMode column. Add, Remove and
' OnRemoveStep drop rows added in the session outright but flag older rows Modified or Deleted.
' StepsFollowing and StepsEntry return copies of the links that leave or enter a step and are not
' flagged Deleted.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.InterFace
Imports WfMgr = Evvovo.FenmeNo.BRL.WorkFlow.WfMgr
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function.CommFunc
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.Common
Imports System.Data

''' <summary>
''' Every property below reads or writes the row at CurrentRow of the Steps table, so that row must
''' exist before any property is used; Oid, CanAutoProcess and NeedActor are computed rather than
''' stored.
''' </summary>
Public Class Steps
    Inherits BaseDataSet
    Implements IPdmObject, IManageable, IStateable

#Region "Class Const"
    '模块名
    Private Const moduleName As String = "Class.WorkflowStep"
    ''' <summary>
    ''' Combined with Id to build Oid and also returned as ClsId.
    ''' </summary>
    Private Const defClsId As String = "stp"
    Private Const defDB As String = "Steps"

#End Region

    Public Sub New()
        MyBase.New(defDB)
    End Sub

#Region "Class Property"

    ''' <summary>
    ''' Id feeds Oid and is the key used by Delete to find the links and messages that refer to this
    ''' step.
    ''' </summary>
    Public Property Id() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("id").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("id") = Value
        End Set
    End Property

    Public Property Workflow() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("workflow").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("workflow") = Value
        End Set
    End Property

    Public Property Location() As WfMgr.RouterLocationEnum
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("location"), WfMgr.RouterLocationEnum)
        End Get
        Set(ByVal Value As WfMgr.RouterLocationEnum)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("location") = Value
        End Set
    End Property

    Public Property Actor() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("Actor").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("Actor") = Value
        End Set
    End Property

    Public Property Process() As WfMgr.ObjectProcessEnum
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("process"), WfMgr.ObjectProcessEnum)
        End Get
        Set(ByVal Value As WfMgr.ObjectProcessEnum)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("process") = Value
        End Set
    End Property

    Public Property Argument() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("Argument").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("Argument") = Value
        End Set
    End Property

    Public Property EstStartTime() As DateTime
        Get
            Return FormatDate(Me.Tables(defDB).Rows(Me.CurrentRow).Item("EstStartTime"))
        End Get
        Set(ByVal Value As DateTime)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("EstStartTime") = Value
        End Set
    End Property

    Public Property EstCostTime() As Integer
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("EstCostTime"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("EstCostTime") = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("description").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("description") = Value
        End Set
    End Property

    Public Property RouterOnEntry() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("routerOnEntry"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("routerOnEntry") = value
        End Set
    End Property

    Public Property RouterOnSuccess() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("routerOnSuccess"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("routerOnSuccess") = value
        End Set
    End Property

    Public Property RouterOnFailure() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("routerOnFailure"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("routerOnFailure") = value
        End Set
    End Property

    Public Property Attr() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("attr"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("attr") = value
        End Set
    End Property

    Public Property LoopFlag() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("loopFlag"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("loopFlag") = value
        End Set
    End Property
    Public Property MaxBranch() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("MaxBranch"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("MaxBranch") = value
        End Set
    End Property
    Public Property PopeDom() As Boolean
        Get
            ' The stored flag is compared as text with "1", so 0, any other value and a null all
            ' read as False; the setter always writes 1 or 0.
            Return IIf(Me.Tables(defDB).Rows(Me.CurrentRow).Item("PopeDom").ToString() = "1", True, False)
        End Get
        Set(ByVal value As Boolean)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("PopeDom") = IIf(value, 1, 0)
        End Set
    End Property
    ''' <summary>
    ''' Not stored: the answer is worked out from Process by WfMgr on each read, and NeedActor below
    ''' works the same way.
    ''' </summary>
    Public ReadOnly Property CanAutoProcess() As Boolean
        Get
            Return WfMgr.ProcessCanAutomatic(Me.Process)
        End Get
    End Property

    Public ReadOnly Property NeedActor() As Boolean
        Get
            Return WfMgr.ProcessNeedActor(Me.Process)
        End Get
    End Property

    Public Property ShortId() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("shortId").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("shortId") = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter passes the stored value through CInt, so a fraction is rounded to a whole number,
    ''' e.g. a stored 12.6 reads back as 13, and Top behaves the same way.
    ''' </summary>
    Public Property Left() As Single
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("xLoc"))
        End Get
        Set(ByVal Value As Single)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("xLoc") = Value
        End Set
    End Property

    Public Property Top() As Single
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("yLoc"))
        End Get
        Set(ByVal Value As Single)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("yLoc") = Value
        End Set
    End Property

#End Region

#Region "IPdmObject Property"

    '------------------------------------------------------------------------
    '	ClsId	类标示 (只读属性)
    '------------------------------------------------------------------------
    Public ReadOnly Property ClsId() As String Implements IPdmObject.ClsId
        Get
            Return defClsId
        End Get
    End Property

    '------------------------------------------------------------------------
    '	CreateTime	创建时间
    '------------------------------------------------------------------------
    Public Property CreateTime() As Date Implements IPdmObject.CreateTime
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("createTime"), Date)
        End Get
        Set(ByVal value As Date)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("createTime") = value
        End Set
    End Property

    '------------------------------------------------------------------------
    '	Creator	创建者
    '------------------------------------------------------------------------
    Public Property Creator() As String Implements IPdmObject.Creator
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("Creator").ToString()
        End Get
        Set(ByVal value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("Creator") = value
        End Set
    End Property

    '------------------------------------------------------------------------
    '	Name	名称
    '------------------------------------------------------------------------
    Public Property Name() As String Implements IPdmObject.Name
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("name").ToString()
        End Get
        Set(ByVal value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("name") = value
        End Set
    End Property

    '------------------------------------------------------------------------
    '	Oid	对象标示(自动生成 只读属性)
    '	pdmObject.oid == makeOid(objtab.clsid, objtab.id)
    '	使用 makeOid 函数设置 pdmObject.oid.
    '------------------------------------------------------------------------
    Public ReadOnly Property Oid() As String Implements IPdmObject.Oid
        Get
            ' Computed on every read from the current Id, so changing Id changes Oid too.
            Return ClassDesign.MakeOid(defClsId, Me.Id)
        End Get
    End Property

    '------------------------------------------------------------------------
    '	Remark	备注
    '------------------------------------------------------------------------
    Public Property Remark() As String Implements IPdmObject.Remark
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("remark").ToString()
        End Get
        Set(ByVal value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("remark") = value
        End Set
    End Property

    '------------------------------------------------------------------------
    '	Status	状态
    '------------------------------------------------------------------------
    Public Property Status() As String Implements IPdmObject.Status
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("status").ToString()
        End Get
        Set(ByVal value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("status") = value
        End Set
    End Property

    '--------------------------------------------------------------
    '   Validate    自定义有效性检查
    '--------------------------------------------------------------
    Public Function Validate() As Boolean Implements IPdmObject.Validate
        ' Both conditions are evaluated because And does not short-circuit; the argument check is
        ' raised through HandleErrors before the common ClassDesign validation runs.
        If WfMgr.ProcessNeedArgument(Me.Process) And Me.Argument = "" Then
            HandleErrors.RaiseErr(Resources.MsgNumberEnum.NeedArgument, "Class.WorkflowStep: " & Me.Id)
        End If
        Return ClassDesign.PdmObject_Validate(Me)
    End Function

    '--------------------------------------------------------------
    '   SetDefaultValue 设置默认值
    '       Creator     Today       OID
    '       Status      State       CreateTime
    '--------------------------------------------------------------
    Public Sub SetDefaultValue() Implements IPdmObject.SetDefaultValue
        ClassDesign.PdmObject_SetDefaultValue(Me)
    End Sub

    '--------------------------------------------------------------
    '   Delete  删除本对象
    '--------------------------------------------------------------
    Public Sub Delete() Implements IPdmObject.Delete
        ' Records that refer to this step are deleted from the database first, namely links that
        ' have it as either end and custom messages whose msgId is the step id and whose msgSource
        ' is '0'; Me.Id is read while CurrentRow still points at this step, and quotes in it are
        ' doubled for the SQL text.
        Dim aStepConnection As New StepConnection
        aStepConnection.DbDelete("WHERE step='" + Replace(Me.Id, "'", "''") + "' OR stepFollowing='" + Replace(Me.Id, "'", "''") + "'")
        Dim msg As MessageCustom = New Evvovo.FenmeNo.DEL.Message.MessageCustom
        CType(msg, BaseDataSet).DbDelete("where msgId ='" & Replace(Me.Id, "'", "''") & "' and msgSource = '0'")
        Me.DeleteCurrentDataRow()
    End Sub

#End Region

#Region "IManageable Property"

    '------------------------------------------------------------------------
    '	SecurityLevel	访问权限等级
    '------------------------------------------------------------------------
    Public Property SecurityLevel() As Integer Implements IManageable.SecurityLevel
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("securityLevel"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("securityLevel") = value
        End Set
    End Property

#End Region

#Region "IStateable Property"

    Public Property EndTime() As String Implements IStateable.EndTime
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("EndTime"), String)
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("EndTime") = Value
        End Set
    End Property

    Public Property EstEndTime() As String Implements IStateable.EstEndTime
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("EstEndTime"), String)
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("EstEndTime") = Value
        End Set
    End Property

    Public Property StartTime() As Date Implements IStateable.StartTime
        Get
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("startTime"), Date)
        End Get
        Set(ByVal value As Date)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("startTime") = value
        End Set
    End Property

    Public Property State() As String Implements IStateable.State
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("state").ToString()
        End Get
        Set(ByVal value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("state") = value
        End Set
    End Property

    ''' <summary>
    ''' Both state members pass this object to ClassDesign, which does the work; otherConditions is
    ''' forwarded as given.
    ''' </summary>
    Public Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform Implements IStateable.AvailableTransform
        Return ClassDesign.Stateable_AvailableTransform(Me, otherConditions)
    End Function

    Public Function TransformState(ByVal msg As String) As Boolean Implements IStateable.TransformState
        Return ClassDesign.Stateable_TransformState(Me, msg)
    End Function

#End Region

End Class

''' <summary>
''' Unlike Steps, the table is built in code and filled by the caller; each row is one link and
''' carries its own editMode and tag values.
''' </summary>
Public Class TStepConnection
    Inherits BaseDataSet
#Region "Class Const"
    Private Const DefDB As String = "TStepConnection"
#End Region

#Region "Property Private"
    '临时步骤连接
#End Region
    Sub New()
        MyBase.New(DefDB)
        ' The properties below all address the table named DefDB by the column names defined here,
        ' so this has to run before any of them is used.
        BuildDataTables()
    End Sub

#Region "Class Property"


    Private Sub BuildDataTables()
        Dim dt As New DataTable(DefDB)
        With dt.Columns
            .Add("step", GetType(System.String))
            .Add("result", GetType(Integer))
            .Add("stepFollowing", GetType(System.String))
            .Add("loopFlag", GetType(Integer))
            .Add("editMode", GetType(Integer))
            .Add("tag", GetType(Integer))
            .Add("InWhichOrBranch", GetType(Integer))
        End With
        Me.Tables.Add(dt)
    End Sub
    Public Property WorkFlowStep() As String
        Get
            Return Me.Tables(DefDB).Rows(Me.CurrentRow).Item("step").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("step") = Value
        End Set
    End Property

    Public Property Result() As WfMgr.RouterLocationEnum
        Get
            ' A null result reads as OnEntry, so a row added without a result counts as an OnEntry
            ' link.
            If (IsDBNull(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("result"))) Then
                Return WfMgr.RouterLocationEnum.OnEntry
            Else
                Return CType(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("result"), WfMgr.RouterLocationEnum)
            End If
        End Get
        Set(ByVal Value As WfMgr.RouterLocationEnum)
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("result") = Value
        End Set
    End Property

    Public Property StepFollowing() As String
        Get
            Return Me.Tables(DefDB).Rows(Me.CurrentRow).Item("stepFollowing").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("stepFollowing") = Value
        End Set
    End Property

    Public Property LoopFlag() As Integer
        Get
            If (IsDBNull(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("LoopFlag"))) Then
                Return 0
            Else
                Return CInt(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("LoopFlag"))
            End If
        End Get
        Set(ByVal value As Integer)
            ' Writing the same value again is a no-op; a real change marks the row dirty, which
            ' turns None into Modified but leaves Insert or Deleted as they are.
            If LoopFlag = value Then Exit Property
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("loopFlag") = value
            IsDirty = True
        End Set
    End Property

    Public Property InWhichOrBranch() As Integer
        Get
            If (IsDBNull(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("InWhichOrBranch"))) Then
                Return 0
            Else
                Return CInt(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("InWhichOrBranch"))
            End If
        End Get
        Set(ByVal value As Integer)
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("InWhichOrBranch") = value
        End Set
    End Property

    '得到索引
    Public ReadOnly Property key() As String
        Get
            ' Joins the three identifying fields with @, e.g. step s1, result 2 and following step
            ' s2 give s1@2@s2.
            Return Me.WorkFlowStep & "@" & Me.Result & "@" & Me.StepFollowing
        End Get
    End Property


    Public Property Tag() As Integer
        Get
            ' A null tag reads as 0.
            Return CInt(IIf(IsDBNull(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("tag")), 0, Me.Tables(DefDB).Rows(Me.CurrentRow).Item("tag")))
        End Get
        Set(ByVal Value As Integer)
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("tag") = Value
        End Set
    End Property

    Public Property EditMode() As PDMGlobal.EditModeEnum
        Get
            If (IsDBNull(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("EditMode"))) Then
                ' A null editMode reads as the enum value 0.
                Return 0
            Else
                Return CType(Me.Tables(DefDB).Rows(Me.CurrentRow).Item("EditMode"), PDMGlobal.EditModeEnum)
            End If
        End Get
        Set(ByVal Value As PDMGlobal.EditModeEnum)
            Me.Tables(DefDB).Rows(Me.CurrentRow).Item("EditMode") = Value
        End Set
    End Property

    Public Property IsDirty() As Boolean
        Get
            ' Any mode other than None counts as dirty; setting True only promotes None to
            ' Modified so Insert and Deleted survive, while setting False resets the mode to None.
            Return Me.EditMode <> PDMGlobal.EditModeEnum.None
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                If Me.EditMode = PDMGlobal.EditModeEnum.None Then Me.EditMode = PDMGlobal.EditModeEnum.EditModeModified
            Else
                Me.EditMode = PDMGlobal.EditModeEnum.None
            End If
        End Set
    End Property
    '得到索引
    Public ReadOnly Property IndexString() As String
        Get
            ' Builds a DataTable filter from the same three fields as key, e.g. step='s1' AND
            ' result=2 AND stepFollowing='s2'; Add, Remove and duplicate checks all find rows with
            ' it.
            Return "step='" & Me.WorkFlowStep & "' AND result=" & CType(Me.Result, String) & " AND stepFollowing='" & Me.StepFollowing & "'"
        End Get
    End Property

#End Region

#Region "Method"

    ''' <summary>
    ''' Copies every field except editMode; because the LoopFlag setter can mark the row Modified,
    ''' Add sets editMode to Insert after the copy.
    ''' </summary>
    Public Sub StepCopy(ByVal stepConnection As TStepConnection)
        With stepConnection
            Me.WorkFlowStep = .WorkFlowStep
            Me.Result = .Result
            Me.StepFollowing = .StepFollowing
            Me.LoopFlag = .LoopFlag
            Me.Tag = .Tag
            Me.InWhichOrBranch = .InWhichOrBranch
        End With
    End Sub

    ''' <summary>
    ''' Adding a link that is already in the table never creates a second row.
    ''' </summary>
    Public Sub Add(ByVal stepConnection As TStepConnection)
        '检查是否重复
        Dim rows() As DataRow = Me.DataRowSelect(stepConnection.IndexString)
        If rows.Length > 0 Then
            ' A link that is already present is not added a second time. Unless it was inserted
            ' in this session, it is marked Modified, so re-adding a link flagged Deleted brings it back.
            If Not rows(0).Item("EditMode").Equals(CInt(PDMGlobal.EditModeEnum.EditModeInsert)) Then
                rows(0).Item("EditMode") = PDMGlobal.EditModeEnum.EditModeModified
            End If
        Else '不重复则
            ' A new link is appended, filled from the argument and flagged Insert; AcceptChanges
            ' then commits the dataset's own row state, so pending work is tracked only in the
            ' editMode column.
            Me.AddNew()
            Me.StepCopy(stepConnection)
            Me.EditMode = PDMGlobal.EditModeEnum.EditModeInsert
            Me.AcceptChanges()
        End If
    End Sub

    Public Sub Remove(ByVal stepConnection As TStepConnection)
        ' Only the first matching row is affected and an unknown link is ignored; the filter does
        ' not skip Deleted rows, so removing a link that is already flagged Deleted leaves it
        ' flagged Deleted.
        Dim rows() As DataRow = Me.Tables(DefDB).Select(stepConnection.IndexString)
        If rows.Length > 0 Then
            '如果是插入的行，则可以从表中移除
            If CType(rows(0).Item("editmode"), Integer) = PDMGlobal.EditModeEnum.EditModeInsert Then
                Me.Tables(DefDB).Rows.Remove(rows(0))
            Else '否则，设为删除
                rows(0).Item("editmode") = PDMGlobal.EditModeEnum.EditModeDeleted
            End If
        End If
    End Sub

    Public Sub StepClear()
        ' Removes every row, including those flagged Deleted, so edits recorded in editMode are
        ' discarded along with them.
        Me.Tables(DefDB).Clear()
    End Sub

    Public Function StepClone() As TStepConnection
        Return CType(Me.Copy(), TStepConnection)
    End Function

    '得到WorkStep后续步骤
    Public Function StepsFollowing(ByVal WorkStep As String, Optional ByVal Result As WfMgr.RouterLocationEnum = WfMgr.RouterLocationEnum.onOutside) As TStepConnection
        Dim filter As String
        ' Leaving Result at onOutside returns links of every result; otherwise a clause such as "
        ' AND result=2" is added, and rows flagged Deleted are always left out.
        filter = "step='" & WorkStep & "' AND editMode<>" & PDMGlobal.EditModeEnum.EditModeDeleted
        If Result <> WfMgr.RouterLocationEnum.onOutside Then
            filter = filter & " AND result=" & CType(Result, String)
        End If
        ' ImportRow copies each matching row into a new dataset, so edits to the returned links do
        ' not reach this table.
        Dim _parent As New TStepConnection
        For Each row As DataRow In Me.Tables(DefDB).Select(filter)
            _parent.Tables(DefDB).ImportRow(row)
        Next
        Return _parent
    End Function

    '得到WorkStep先前步骤
    Public Function StepsEntry(ByVal WorkStep As String, Optional ByVal Result As WfMgr.RouterLocationEnum = WfMgr.RouterLocationEnum.onOutside) As TStepConnection
        Dim Filter As String
        ' Mirrors StepsFollowing but matches the link's target step, giving the links that enter
        ' WorkStep.
        Filter = "stepFollowing='" & WorkStep & "' AND editMode<>" & PDMGlobal.EditModeEnum.EditModeDeleted
        If Result <> WfMgr.RouterLocationEnum.onOutside Then
            Filter = Filter & " AND result=" & CType(Result, String)
        End If
        Dim _son As New TStepConnection
        For Each row As DataRow In Me.Tables(DefDB).Select(Filter)
            _son.Tables(DefDB).ImportRow(row)
        Next
        Return _son
    End Function

    Public Sub OnRemoveStep(ByVal stepId As String)
        ' Walks the view from the end because DataView.Delete removes a row from the view and
        ' shifts later indices; links added in the session are deleted, older ones are flagged
        ' Deleted, and AcceptChanges then completes the deletions.
        Dim view As New DataView(Me.Tables(0))
        view.RowFilter = "step='" & stepId & "' OR stepFollowing='" & stepId & "'"
        Dim iRow As Integer
        If view.Count > 0 Then
            For iRow = view.Count - 1 To 0 Step -1
                If CType(view(iRow).Item("editmode"), Integer) = PDMGlobal.EditModeEnum.EditModeInsert Then
                    view.Delete(iRow)
                Else
                    view(iRow).Item("editmode") = PDMGlobal.EditModeEnum.EditModeDeleted
                End If
            Next
            view.Table.AcceptChanges()
        End If
    End Sub

    Public Sub OnStepIdChanged(ByVal oldId As String, ByVal newID As String)
        ' Renames each end separately, so a link from a step back to itself has both its step and
        ' its stepFollowing changed to newID.
        Dim rows() As DataRow = Me.Tables(DefDB).Select("step='" & oldId & "' OR stepFollowing='" & oldId & "'")
        Dim iRow As Integer
        For iRow = 0 To rows.Length - 1
            If rows(iRow).Item("step").ToString() = oldId Then
                rows(iRow).Item("step") = newID
            End If
            If rows(iRow).Item("StepFollowing").ToString() = oldId Then
                rows(iRow).Item("StepFollowing") = newID
            End If
        Next
    End Sub
#End Region

End Class

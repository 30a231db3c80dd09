' Exposes one row at a time of the StepInstances table as a workflow step instance. Every property
' reads or writes a column of the row under the inherited cursor, so the set must be selected and
' the cursor placed before any access. InstanceFrom fills that row from a template step and its
' workflow instance. AutoProcess runs the automatic step kinds through WfMgr. The string
' TransformState loads the owning workflow instance and passes this step's id and message to
' StepInsStateTransform; the StateTransform overload applies one state change to this row and
' writes the state column.
Imports System.Data.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Common

''' <summary>
''' 工作流步骤实例：表 StepInstances，类标识 "stpIns"。属性作用于 CurrentRow 所在行。
''' </summary>
Public Class StepInstance
    Inherits BaseDataSet
    Implements IPdmObject, IManageable, IStateable

#Region "Class Const"
    ''' <summary>
    ''' The class id returned by ClsId and combined with Id to build Oid.
    ''' </summary>
    Private Const defClsId As String = "stpIns"
    ''' <summary>
    ''' Names both the table given to the base constructor and the table Item indexes, so the two
    ''' always agree.
    ''' </summary>
    Private Const defDB As String = "StepInstances"
#End Region

    Public Sub New()
        MyBase.New(defDB)
    End Sub

#Region "Class Property"

    ''' <summary>
    ''' Reads and writes a column of Rows(CurrentRow) with no EOF check, so an empty set or a cursor
    ''' past the end throws.
    ''' </summary>
    Private Property Item(ByVal column As String) As Object
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item(column)
        End Get
        Set(ByVal value As Object)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item(column) = value
        End Set
    End Property

    Public Property Id() As String
        Get
            ' A DBNull column reads as an empty string, because DBNull.ToString returns
            ' String.Empty.
            Return Item("id").ToString()
        End Get
        Set(ByVal Value As String)
            Item("id") = Value
        End Set
    End Property

    Public Property WorkflowInstance() As String
        Get
            Return Item("workflowInstance").ToString()
        End Get
        Set(ByVal Value As String)
            Item("workflowInstance") = Value
        End Set
    End Property

    '模板步骤
    Public Property WorkFlowStep() As String
        Get
            Return Item("step").ToString()
        End Get
        Set(ByVal Value As String)
            Item("step") = Value
        End Set
    End Property

    Public Property Location() As WfMgr.RouterLocationEnum
        Get
            ' Casting DBNull to the enum throws, so a row with a null location cannot be read
            ' through this property.
            Return CType(Item("location"), WfMgr.RouterLocationEnum)
        End Get
        Set(ByVal Value As WfMgr.RouterLocationEnum)
            Item("location") = Value
        End Set
    End Property

    Public Property Process() As WfMgr.ObjectProcessEnum
        Get
            Return CType(Item("process"), WfMgr.ObjectProcessEnum)
        End Get
        Set(ByVal Value As WfMgr.ObjectProcessEnum)
            Item("process") = Value
        End Set
    End Property

    Public Property Argument() As String
        Get
            Return Item("argument").ToString()
        End Get
        Set(ByVal Value As String)
            Item("argument") = Value
        End Set
    End Property

    Public Property Actor() As String
        Get
            Return Item("actor").ToString()
        End Get
        Set(ByVal Value As String)
            Item("actor") = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Item("description").ToString()
        End Get
        Set(ByVal Value As String)
            Item("description") = Value
        End Set
    End Property

    Public Property EstCostTime() As Integer
        Get
            ' CInt on DBNull throws here and in the other Integer properties; only SecurityLevel
            ' maps null to 0.
            Return CInt(Item("EstCostTime"))
        End Get
        Set(ByVal Value As Integer)
            Item("EstCostTime") = Value
        End Set
    End Property

    Public Property RouterOnEntry() As Integer
        Get
            Return CInt(Item("routerOnEntry"))
        End Get
        Set(ByVal value As Integer)
            Item("routerOnEntry") = value
        End Set
    End Property

    Public Property RouterOnSuccess() As Integer
        Get
            Return CInt(Item("routerOnSuccess"))
        End Get
        Set(ByVal value As Integer)
            Item("routerOnSuccess") = value
        End Set
    End Property

    Public Property RouterOnFailure() As Integer
        Get
            Return CInt(Item("routerOnFailure"))
        End Get
        Set(ByVal value As Integer)
            Item("routerOnFailure") = value
        End Set
    End Property

    Public Property Attr() As Integer
        Get
            Return CInt(Item("attr"))
        End Get
        Set(ByVal value As Integer)
            Item("attr") = value
        End Set
    End Property

    Public Property LoopFlag() As Integer
        Get
            Return CInt(Item("loopFlag"))
        End Get
        Set(ByVal value As Integer)
            Item("loopFlag") = value
        End Set
    End Property

    Public Property MaxBranch() As Integer
        Get
            Return CInt(Item("MaxBranch"))
        End Get
        Set(ByVal value As Integer)
            Item("MaxBranch") = value
        End Set
    End Property

    Public Property PopeDom() As Boolean
        Get
            ' Stored as 1 or 0. A read is True only when the text is "1", so null or any other
            ' value reads False.
            Return Item("PopeDom").ToString() = "1"
        End Get
        Set(ByVal value As Boolean)
            Item("PopeDom") = IIf(value, 1, 0)
        End Set
    End Property

    Public ReadOnly Property CanAutoProcess() As Boolean
        Get
            ' Derived from Process, so it throws if the process column is null.
            Return WfMgr.ProcessCanAutomatic(Me.Process)
        End Get
    End Property

#End Region

#Region "Method"

    ''' <summary>
    ''' 以模板步骤填充当前行：编号为"实例编号/步骤短标识"（如 WF1/1/Entry）；name、actor、desc 为空时取模板步骤的值，
    ''' order 记入 status，overtime 为预计耗时（小时），未选中的步骤带 attrStepNotSelected。
    ''' </summary>
    Public Sub InstanceFrom(ByVal wkfIns As WorkFlowInstance, ByVal stp As Steps, ByVal name As String, ByVal actor As String, _
                            ByVal desc As String, ByVal sel As Boolean, ByVal order As Integer, ByVal overtime As Integer)
        ' This id is the key for the UPDATE in TransformState and the value Oid is built from.
        Me.Id = wkfIns.Id & "/" & stp.ShortId
        Me.WorkflowInstance = wkfIns.Id
        Me.WorkFlowStep = stp.Id
        Me.Location = stp.Location
        Me.Process = stp.Process
        Me.Argument = stp.Argument
        ' In VB, Nothing = "" is True, so an argument that is Nothing also falls back to the
        ' template value.
        Me.Actor = IIf(actor = "", stp.Actor, actor)
        Me.Description = IIf(desc = "", stp.Description, desc)
        Me.Name = IIf(name = "", stp.Name, name)
        Me.EstCostTime = overtime
        ' The step starts when its instance starts. For example, a start at 08:00 with overtime 30
        ' gives an estimated end the next day at 14:00, stored as formatted text.
        Me.StartTime = wkfIns.StartTime
        Me.EstEndTime = Format(DateAdd(DateInterval.Hour, overtime, wkfIns.StartTime), "yyyy-MM-dd HH:mm:ss")
        Me.RouterOnEntry = stp.RouterOnEntry
        Me.RouterOnSuccess = stp.RouterOnSuccess
        Me.RouterOnFailure = stp.RouterOnFailure
        ' The not-selected flag is ORed onto the template's bits, so the template's other bits
        ' survive, and a flag that is already set stays set.
        Me.Attr = IIf(sel, stp.Attr, stp.Attr Or WfMgr.StepAttrEnum.attrStepNotSelected)
        Me.LoopFlag = stp.LoopFlag
        Me.MaxBranch = stp.MaxBranch
        Me.PopeDom = stp.PopeDom
        ' Status is a String column, so order 3 is stored as "3".
        Me.Status = order
        Me.Remark = stp.Remark
        ' The security level comes from the workflow instance, not from the template step.
        Me.SecurityLevel = wkfIns.SecurityLevel
    End Sub

    ''' <summary>
    ''' 自动处理：条件步骤按处理对象判断条件，通知/消息步骤发送后返回结果，其余自动步骤直接成功。
    ''' </summary>
    Public Function AutoProcess() As Boolean
        ' Read directly from the column. A null value gives "".
        Dim obj As String = Item("objProcessing").ToString()
        ' A condition step returns the condition's result, and a message step returns the send
        ' result. A notification step and every other process fall through to True. AutoProcess
        ' does not consult CanAutoProcess itself.
        Select Case Me.Process
            Case WfMgr.ObjectProcessEnum.opCondition
                Return WfMgr.ObjectCondition(obj, Me.Argument)
            Case WfMgr.ObjectProcessEnum.opSendActorNotification
                ' The send's result is not used, so a notification step always reports success.
                WfMgr.SendActorNotification(Me.Actor, Me.Name, Me.Argument)
            Case WfMgr.ObjectProcessEnum.opSendObjectMessage
                Return WfMgr.SendObjectMessage(obj, Me.Argument)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' 执行已查到的状态转换：改状态、记历史、写库。由 WorkFlowInstance.StepInsStateTransform 调用。
    ''' </summary>
    Public Function TransformState(ByVal stateTrans As StateTransform) As Boolean
        ' The destination state is set on this row before the history call, so the row already
        ' holds the new state when that call runs.
        Me.State = stateTrans.StateDest
        ClassDesign.Stateable_TransformHistory(Me, stateTrans)
        ' Only the state column is written, keyed by Id. Other changes to this row stay in memory
        ' until the dataset's Update runs. The function returns True whenever no exception is
        ' raised.
        Dim cmd As DbCommand = AccessDatabase.GetSqlStringCommand("UPDATE StepInstances SET state=@state WHERE id=@id")
        AccessDatabase.AddInParameter(cmd, "@state", DbType.String, CObj(Me.State))
        AccessDatabase.AddInParameter(cmd, "@id", DbType.String, CObj(Me.Id))
        AccessDatabase.ExecuteNonQuery(cmd)
        Return True
    End Function

#End Region

#Region "IPdmObject"

    Public ReadOnly Property ClsId() As String Implements IPdmObject.ClsId
        Get
            Return defClsId
        End Get
    End Property

    Public Property CreateTime() As Date Implements IPdmObject.CreateTime
        Get
            ' CDate on a null createTime throws.
            Return CDate(Item("createTime"))
        End Get
        Set(ByVal value As Date)
            Item("createTime") = value
        End Set
    End Property

    Public Property Creator() As String Implements IPdmObject.Creator
        Get
            Return Item("creator").ToString()
        End Get
        Set(ByVal value As String)
            Item("creator") = value
        End Set
    End Property

    Public Property Name() As String Implements IPdmObject.Name
        Get
            Return Item("name").ToString()
        End Get
        Set(ByVal value As String)
            Item("name") = value
        End Set
    End Property

    Public ReadOnly Property Oid() As String Implements IPdmObject.Oid
        Get
            ' The Oid combines defClsId and Id, so changing Id changes Oid.
            Return ClassDesign.MakeOid(defClsId, Me.Id)
        End Get
    End Property

    Public Property Remark() As String Implements IPdmObject.Remark
        Get
            Return Item("remark").ToString()
        End Get
        Set(ByVal value As String)
            Item("remark") = value
        End Set
    End Property

    Public Property Status() As String Implements IPdmObject.Status
        Get
            Return Item("status").ToString()
        End Get
        Set(ByVal value As String)
            Item("status") = value
        End Set
    End Property

    Public Function Validate() As Boolean Implements IPdmObject.Validate
        Return ClassDesign.PdmObject_Validate(Me)
    End Function

    Public Sub SetDefaultValue() Implements IPdmObject.SetDefaultValue
        ClassDesign.PdmObject_SetDefaultValue(Me)
    End Sub

    Public Sub Delete() Implements IPdmObject.Delete
        ' Marks the row deleted in memory only. Nothing reaches the database until Update, and
        ' reading properties of the deleted row afterwards throws.
        Me.DeleteCurrentDataRow()
    End Sub

#End Region

#Region "IManageable"

    Public Property SecurityLevel() As Integer Implements IManageable.SecurityLevel
        Get
            ' The only property that tolerates DBNull; a null level reads as 0.
            Return CInt(IIf(IsDBNull(Item("securityLevel")), 0, Item("securityLevel")))
        End Get
        Set(ByVal value As Integer)
            Item("securityLevel") = value
        End Set
    End Property

#End Region

#Region "IStateable"

    Public Property StartTime() As Date Implements IStateable.StartTime
        Get
            ' InstanceFrom copies this value from the workflow instance. CDate throws if the
            ' column is null.
            Return CDate(Item("startTime"))
        End Get
        Set(ByVal value As Date)
            Item("startTime") = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as formatted text, as InstanceFrom writes it, not as a Date.
    ''' </summary>
    Public Property EstEndTime() As String Implements IStateable.EstEndTime
        Get
            Return Item("EstEndTime").ToString()
        End Get
        Set(ByVal Value As String)
            Item("EstEndTime") = Value
        End Set
    End Property

    Public Property EndTime() As String Implements IStateable.EndTime
        Get
            Return Item("EndTime").ToString()
        End Get
        Set(ByVal Value As String)
            Item("EndTime") = Value
        End Set
    End Property

    Public Property State() As String Implements IStateable.State
        Get
            ' Trimmed on read so that callers compare the bare state, while the setter stores the
            ' value unchanged.
            Return Trim(Item("state").ToString())
        End Get
        Set(ByVal value As String)
            Item("state") = value
        End Set
    End Property

    ''' <summary>
    ''' The search is delegated with this object and any extra condition text; an empty string adds
    ''' none.
    ''' </summary>
    Public Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform Implements IStateable.AvailableTransform
        Return ClassDesign.Stateable_AvailableTransform(Me, otherConditions)
    End Function

    ''' <summary>
    ''' 步骤的状态变换由所属工作流实例推动：查转换、校验、记录，再推进后续步骤或结束实例。
    ''' </summary>
    Public Function TransformState(ByVal msg As String) As Boolean Implements IStateable.TransformState
        ' A fresh WorkFlowInstance is loaded on every call, so the workflow-level transform works
        ' on current database values, not on cached ones.
        Dim wkfIns As New WorkFlowInstance
        Dim cmd As DbCommand = AccessDatabase.GetSqlStringCommand("SELECT * FROM WorkflowInstances WHERE id=@id")
        AccessDatabase.AddInParameter(cmd, "@id", DbType.String, CObj(Me.WorkflowInstance))
        AccessDatabase.LoadDataSet(cmd, wkfIns, "WorkflowInstances")
        ' The step id and message are passed on unchanged. The result is always True, so failures
        ' show only as exceptions.
        wkfIns.StepInsStateTransform(Me.Id, msg)
        Return True
    End Function

#End Region

End Class

' ProjectName：FenmeNo.BRL
' Model:工作流模板 Condition：[工作流定义]
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common.Function
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Message

''' <summary>
''' 工作流模板
''' </summary>
''' <history>
''' 	2007-6-21	Created
'''     2009-1-20   去除字段 processOriginator 代码处修改
''' </history>
Public Class WorkFlows
    Inherits BaseDataSet
    Implements IPdmObject
    Implements IManageable
    Implements IStateable

    Private Const moduleName As String = "Class.Workflow" '命名空间名称
    ''' <summary>
    ''' Class id for workflow templates; ClsId returns it and Oid passes it to MakeOid.
    ''' </summary>
    Private Const defClsid As String = "wkf"
    ''' <summary>
    ''' Table name handed to the base constructor, and the key for every column read and write here,
    ''' which all target the row at CurrentRow.
    ''' </summary>
    Private Const defDB As String = "Workflows" '默认表名

    Sub New()
        ' Binds this dataset to the Workflows table, so the property accessors index Tables(defDB)
        ' rather than a table passed in.
        MyBase.New(defDB)
    End Sub

    Public Property Id() As String
        Get
            ' ToString turns a DBNull cell into an empty string, so an unset id reads as ""
            ' instead of throwing.
            Id = Tables(defDB).Rows(CurrentRow).Item("id").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("id") = Value
        End Set
    End Property

    Public Property ClassApplicable() As String
        Get
            ClassApplicable = Tables(defDB).Rows(CurrentRow).Item("classApplicable").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("classApplicable") = Value
        End Set
    End Property

    Public Property Actor() As String
        Get
            Actor = Tables(defDB).Rows(CurrentRow).Item("Actor").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("Actor") = Value
        End Set
    End Property

    ''' <summary>
    ''' This State has no declared type, so it is Object. IStateable_State reads "state" in
    ''' lowercase; a DataTable column lookup falls back to a case-insensitive match, so both reach
    ''' the same column when only one such column exists.
    ''' </summary>
    Public Property State()
        Get
            State = Tables(defDB).Rows(CurrentRow).Item("State").ToString
        End Get
        Set(ByVal Value)
            Tables(defDB).Rows(CurrentRow).Item("State") = Value
        End Set
    End Property

    ''' <summary>
    ''' 预计耗时
    ''' </summary>
    ''' <history>
    ''' 	2008-01-08	Created
    ''' </history>
    Public Property EstCostTime() As Integer
        Get
            ' CType on a DBNull cell throws rather than giving 0, so EstCostTime must be set
            ' before it is read.
            EstCostTime = CType(Tables(defDB).Rows(CurrentRow).Item("EstCostTime"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Tables(defDB).Rows(CurrentRow).Item("EstCostTime") = Value
        End Set
    End Property
    ''' <summary>
    ''' 超时处理
    ''' </summary>
    ''' <history>
    ''' 	2008-1-8	Created
    ''' </history>
    Public Property OverTimeProcess() As String
        Get
            OverTimeProcess = Tables(defDB).Rows(CurrentRow).Item("OverTimeProcess").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("OverTimeProcess") = Value
        End Set
    End Property
#Region "接口属性实现,IPdmObject"
    Public ReadOnly Property ClsId() As String Implements IPdmObject.ClsId
        Get
            ClsId = defClsid
        End Get
    End Property

    Property CreateTime() As Date Implements IPdmObject.CreateTime
        Get
            ' The cast throws on DBNull, unlike the ToString-based getters, so createTime needs a
            ' value first; SetDefaultValue is the usual place for that.
            Return CType(Tables(defDB).Rows(CurrentRow).Item("createTime"), Date)
        End Get
        Set(ByVal Value As Date)
            Tables(defDB).Rows(CurrentRow).Item("createTime") = Value
        End Set
    End Property

    Property Creator() As String Implements IPdmObject.Creator
        Get
            Creator = Tables(defDB).Rows(CurrentRow).Item("Creator").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("Creator") = Value
        End Set
    End Property

    Public Property Name() As String Implements IPdmObject.Name
        Get
            Name = Tables(defDB).Rows(CurrentRow).Item("name").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("name") = Value
        End Set
    End Property

    Public ReadOnly Property Oid() As String Implements IPdmObject.Oid
        Get
            ' Computed on every read from the class id and the current row's Id, so changing Id
            ' changes Oid.
            Return MakeOid(defClsid, Id)
        End Get
    End Property

    Property Remark() As String Implements IPdmObject.Remark
        Get
            Return Tables(defDB).Rows(CurrentRow).Item("remark").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("remark") = Value
        End Set
    End Property

    Property Status() As String Implements IPdmObject.Status
        Get
            Return Tables(defDB).Rows(CurrentRow).Item("status").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("status") = Value
        End Set
    End Property

#End Region
    Public Function Validate() As Boolean Implements IPdmObject.Validate
        ' Validation is delegated to the shared PdmObject helper, which receives this object
        ' through IPdmObject.
        Validate = PdmObject_Validate(Me)
    End Function

    Public Sub SetDefaultValue() Implements IPdmObject.SetDefaultValue
        PdmObject_SetDefaultValue(Me)
    End Sub

    Public Sub Delete() Implements IPdmObject.Delete
        '删除步骤
        Dim tmpSteps As New WorkFlow.Steps

        ' Doubling single quotes keeps an id containing a quote inside the SQL string literal. For
        ' example, ab'c becomes 'ab''c'.
        tmpSteps.DbSelect("WHERE workflow='" & Id.Replace("'", "''") & "'", BaseDataSet.SelectType.Normal)
        ' The For bound is computed once on entry, so the loop runs exactly once per step row
        ' loaded by the select. Each pass deletes the current row and then advances.
        For i As Integer = 0 To tmpSteps.RecordCount - 1
            tmpSteps.Delete()
            tmpSteps.MoveNext()
        Next
        ' The step deletions go to the database here, before the message and workflow row are
        ' removed, so steps are handled first.
        tmpSteps.Update()

        '删除消息
        Dim msgCust As New MessageCustom
        ' Messages are matched by this workflow's id with msgSource '0', and are deleted directly
        ' in the database rather than loaded first.
        msgCust.DbDelete("where msgId = '" & Id.Replace("'", "''") & "' and msgSource = '0'")

        '删除工作流
        DeleteCurrentDataRow()
        ' Persists removal of the workflow row; without Update the deletion stays only in memory.
        Update()
    End Sub

    ''' <summary>
    ''' 安全密级     
    ''' </summary>
    ''' <history>
    ''' 	2009-04-16	Created
    ''' </history>
    Property SecurityLevel() As Integer Implements IManageable.SecurityLevel
        Get
            ' CInt throws on a DBNull securityLevel, so this property needs a stored value to be
            ' readable.
            Return CInt(Tables(defDB).Rows(CurrentRow).Item("securityLevel"))
        End Get
        Set(ByVal Value As Integer)
            Tables(defDB).Rows(CurrentRow).Item("securityLevel") = Value
        End Set
    End Property

    ''' <summary>
    ''' 结束时间
    ''' </summary>
    ''' <history>
    ''' 	2010-01-08	Created
    ''' </history>
    Property EndTime() As String Implements IStateable.EndTime
        Get
            ' CStr on DBNull throws, unlike ToString, so an empty EndTime must be stored as a
            ' string, not left null.
            Return CStr(Tables(defDB).Rows(CurrentRow).Item("EndTime"))
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("EndTime") = Value
        End Set
    End Property

    ''' <summary>
    ''' 预计结束日期
    ''' </summary>
    ''' <history>
    ''' 	2008-1-8	Created
    ''' </history>
    Property EstEndTime() As String Implements IStateable.EstEndTime
        Get
            ' Same rule as EndTime: a null EstEndTime cell makes this getter throw.
            Return CStr(Tables(defDB).Rows(CurrentRow).Item("EstEndTime"))
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("EstEndTime") = Value
        End Set
    End Property

    ''' <summary>
    ''' 开始时间
    ''' </summary>
    ''' <history>
    ''' 	2008-1-8	Created
    ''' </history>
    Property StartTime() As Date Implements IStateable.StartTime
        Get
            ' CDate throws on DBNull, so startTime must be filled before it is read through
            ' IStateable.
            Return CDate(Tables(defDB).Rows(CurrentRow).Item("startTime"))
        End Get
        Set(ByVal Value As Date)
            Tables(defDB).Rows(CurrentRow).Item("startTime") = Value
        End Set
    End Property

#Region "接口IStateable的实现"
    ''' <summary>
    ''' Private interface implementation: IStateable callers get a String-typed state, while the
    ''' public State property stays untyped.
    ''' </summary>
    Private Property IStateable_State() As String Implements IStateable.State
        Get
            Return Tables(defDB).Rows(CurrentRow).Item("state").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow).Item("state") = Value
        End Set
    End Property

    Public Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform Implements IStateable.AvailableTransform
        ' Finding the next transition is delegated to the shared helper; otherConditions is passed
        ' through unchanged and defaults to "".
        AvailableTransform = Stateable_AvailableTransform(Me, otherConditions)
    End Function

    Public Function TransformState(ByVal msg As String) As Boolean Implements IStateable.TransformState
        ' The state change and its result are delegated to the shared helper, which works on this
        ' object through IStateable.
        TransformState = Stateable_TransformState(Me, msg)
    End Function

#End Region

End Class

' Wraps the current row of the "Projects" table in a BaseDataSet so that a project can act as a
' PDM object, a manageable item and a state machine. Almost every property reads or writes one
' column of the row at CurrentRow, and most turn Null into an empty string, so a row must be
' loaded and positioned before any member is used. TransformState checks the rules for the
' requested message and looks up the allowed transition for class "prj" and the current state. It
' then sets the new state, records it through Stateable_TransformHistory, saves with Update and
' sends notices. Delete and Validate act on the project's child tasks and on the class property
' list, both held in other tables.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.SystemParameter

#Region "PDMProject"
Public Class PDMProject
    Inherits BaseDataSet

    Implements IPdmObject
    Implements IManageable
    Implements IStateable

#Region "  Class Member Declare"

    Private Const moduleName As String = "Project"
    ''' <summary>
    ''' Feeds ClsId, Oid and the class filter of the transition lookup in TransformState, so
    ''' changing it detaches existing transition rules and history keys.
    ''' </summary>
    Private Const classId As String = "prj"
    ''' <summary>
    ''' Serves both as the table name given to the base class and as the DataTable name that every
    ''' accessor indexes.
    ''' </summary>
    Private Const defDB As String = "Projects"

#End Region

    Public Sub New()
        MyBase.New(defDB)
    End Sub

#Region "  状态转换"

    ''' <summary>
    ''' Passes this object and otherConditions unchanged to ClassDesign, which computes the result;
    ''' otherConditions defaults to an empty string.
    ''' </summary>
    Public Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform Implements IStateable.AvailableTransform

        Return ClassDesign.Stateable_AvailableTransform(Me, otherConditions)

    End Function


    ''' <summary>
    ''' Appends one history row holding the project's Oid, its State at call time, the current time
    ''' and the current user. TransformState calls it after assigning the new State, so the recorded
    ''' state is the destination. The cast means any other IStateable raises an exception, and
    ''' errors are shown in a message box and not rethrown, so the caller still goes on to Update.
    ''' </summary>
    Public Sub Stateable_TransformHistory(ByVal stateable As IStateable, ByVal stateTrans As StateTransform)

        Try
            Dim sqlStr As String
            ' Single quotes in each text value are doubled so they stay inside their SQL literals;
            ' the time is sent as the text of a Date wrapped in cdate().
            sqlStr = "insert into StateableStates (stateable,state,[time],person) values ('" & _
                Replace(CType(stateable, PDMProject).Oid, "'", "''") & "','" & _
                Replace(stateable.State, "'", "''") & "',cdate('" & CType(DatNow(), Date) & "'),'" & Replace(g_PDMSystem.CurUser, "'", "''") & "')"
            ExecuteNonQuery(sqlStr)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Default indexer over any column: Null reads as "", and anything IsDate accepts comes back as
    ''' yyyy-MM-dd with the time of day dropped. The setter stores the string without conversion.
    ''' </summary>
    Default Public Property Item(ByVal fieldName As String) As String
        Get
            Dim value As String = CStr(IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)(fieldName)), "", Me.Tables(defDB).Rows(CurrentRow)(fieldName)))
            If IsDate(value) Then
                value = Format(CDate(value), "yyyy-MM-dd")
            End If
            Return value
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)(fieldName) = Value
        End Set
    End Property

    Public Property [EndTime]() As String Implements IStateable.EndTime
        Get
            ' Returns the stored text as is, with no date formatting, unlike the indexer and
            ' GetPropValue.
            Return CType(IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("EndTime")), "", Me.Tables(defDB).Rows(CurrentRow)("EndTime")), String)
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("EndTime") = Value
        End Set
    End Property

    Public Property [StartTime]() As Date Implements IStateable.StartTime
        Get
            ' A Null start time reads as the text "1900-01-01" converted to a Date, not as
            ' Nothing.
            Return CType(IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("startTime")), "1900-01-01", Me.Tables(defDB).Rows(CurrentRow)("startTime")), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow)("starttime") = Value
        End Set
    End Property

    Public Property [EstEndTime]() As String Implements IStateable.EstEndTime
        Get
            Return CType(IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("EstEndTime")), "", Me.Tables(defDB).Rows(CurrentRow)("EstEndTime")), String)
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("EstEndTime") = Value
        End Set
    End Property

    Public Property State() As String Implements IStateable.State
        Get
            ' DBNull.ToString gives "", so a Null state reads as an empty string.
            Return Me.Tables(defDB).Rows(CurrentRow)("State").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("State") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns False, with a message box and no state change, when a rule for the message fails or
    ''' no transition matches the current state. "完成" stamps EndTime. "开始" requires a manager, a
    ''' project team and both planned dates, then stamps StartTime. "提交" requires that no child task
    ''' is still open. These time stamps are written to the in-memory row before the transition
    ''' lookup, so they remain in the row even when the lookup then fails.
    ''' </summary>
    Public Function TransformState(ByVal msg As String) As Boolean Implements IStateable.TransformState
        Try
            If msg = "完成" Then
                ' EndTime is a text column, so the stamp is kept in the form yyyy/MM/dd HH:mm:ss.
                Me.EndTime = Format(CType(DatNow(), Date), "yyyy/MM/dd HH:mm:ss")
            Else
                If msg = "开始" Then
                    '如果没有指定负责人，就不能进行开始转换
                    If Me.Manager = "" Then
                        MsgBox(ResourceComm.GetResourceInfo("C_Project") & " [" & Me.Name & "] " & ResourceComm.GetResourceInfo("M_NoPersonChargeStartFailed"), MsgBoxStyle.Information)
                        Return False
                    End If

                    '如果没有指定项目组，就不能进行开始转换
                    If Me.ProOrg = "" Then
                        MsgBox(ResourceComm.GetResourceInfo("C_Project") & " [" & Me.Name & "]" & ResourceComm.GetResourceInfo("M_NoProjectTeamStartFailed"), MsgBoxStyle.Information)
                        Return False
                    End If

                    '如果没有指定计划开始时间，不能开始
                    If Me.GetPropValue("prestarttime") = "" Then
                        MsgBox(ResourceComm.GetResourceInfo("C_Project") & " [" & Me.Name & "]" & ResourceComm.GetResourceInfo("M_NoPlanStartTimeStartFailed"), MsgBoxStyle.Information)
                        Return False
                    End If

                    '如果没有指定计划完成时间，不能开始
                    If Me.GetPropValue("preendtime") = "" Then
                        MsgBox(ResourceComm.GetResourceInfo("C_Project") & " [" & Me.Name & "]" & ResourceComm.GetResourceInfo("M_NoPlanEndTimeStartFailed"), MsgBoxStyle.Information)
                        Return False
                    End If

                    ' The formatted text is converted back to a Date on assignment, which keeps
                    ' whole seconds and drops fractions.
                    Me.StartTime = Format(CType(DatNow(), Date), "yyyy/MM/dd HH:mm:ss")
                ElseIf msg = "提交" Then
                    '当项目中所有的子任务的状态都为完成时才能进行提交
                    Dim task As PDMTask = New PDMTask()
                    Try
                        ' Selects child tasks linked to this project's Id through taskBreakdown
                        ' whose state is neither "完成" nor "取消". Any such row blocks submission.
                        ' For example, three children that are done, cancelled and open give a
                        ' count of 1, and the method returns False.
                        task.DbSelect("WHERE state<>'完成' AND state<>'取消' AND id IN(SELECT taskChild FROM taskBreakdown WHERE task='" & Replace(Me.Id, "'", "''") & "')", BaseDataSet.SelectType.Normal)
                        If task.RecordCount <> 0 Then
                            MsgBox(ResourceComm.GetResourceInfo("C_Project") & " [" & Me.Name & "] " & ResourceComm.GetResourceInfo("M_HaveUnfinishSubtaskSubmitFailed"), MsgBoxStyle.Information)
                            Return False
                        End If
                    Finally
                        ' Runs on the early Return False as well, so the task set is always
                        ' disposed.
                        task.Dispose()
                    End Try
                End If
            End If
            Dim transform As StateTransform = New StateTransform()
            ' Transition rules are keyed by class, current state and message; zero rows means the
            ' message is not allowed from the current state.
            transform.DbSelect("WHERE class='" & Me.ClsId & "' AND state='" & Replace(Me.State, "'", "''") & "' AND message='" & Replace(msg, "'", "''") & "'", BaseDataSet.SelectType.Normal)
            If transform.RecordCount <= 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_StateTransitionErrorPCheck"), MsgBoxStyle.Information)
                Return False
            End If

            ' The order is: set the state, write history (its own insert), then Update to persist
            ' the row. A failure in Update therefore leaves a history row behind.
            Me.State = transform.StateDest

            Stateable_TransformHistory(Me, transform)

            Update()

            TransformState = True

            '给相关人员发送消息提醒
            If TransformState = True Then
                ' Only "开始" and "提交" send notices: the first goes to the manager, the second to
                ' the creator. "完成" and any other message send nothing.
                Select Case msg
                    Case "开始"    '项目负责人收到此消息
                        SaveAndSendMessageToServer(Me.Manager, "项目 [" & Me.Name & "] 已经启动。", "项目 [" & Me.Name & "] 已经启动，任命<" & Me.Manager & ">是负责人。")

                    Case "提交"
                        SaveAndSendMessageToServer(Me.Creator, "项目 [" & Me.Name & "] 已经完成。", "项目 [" & Me.Name & "] 已经完成。")
                End Select
            End If
        Catch ex As Exception
            ' Any exception, including one from Update or from sending, ends here and gives False
            ' even if State was already changed in memory.
            MsgBox(ex.Message)
            Return False
        End Try
    End Function


    Public ReadOnly Property [ClsId]() As String Implements IPdmObject.ClsId
        Get
            Return classId
        End Get
    End Property

#End Region

    Public Property [CreateTime]() As Date Implements IPdmObject.CreateTime
        Get
            ' CDate of a Null value throws, so a row without createTime cannot be read through
            ' this property.
            Return CDate(Me.Tables(defDB).Rows(CurrentRow)("createTime"))
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow)("createTime") = Value
        End Set
    End Property

    Public Property [Creator]() As String Implements IPdmObject.Creator
        Get
            Return Me.Tables(defDB).Rows(CurrentRow)("creator").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("creator") = Value
        End Set
    End Property

    ''' <summary>
    ''' Deletes the project's tasks, sends a notice to the manager, logs the deletion and removes
    ''' the row, all within one global transaction. The task loop calls MoveFirst after each Delete
    ''' and stops at EOF, so it ends only if each PDMTask.Delete takes its row out of the set. On
    ''' any failure the transaction is rolled back, the row is restored and the exception is
    ''' rethrown.
    ''' </summary>
    Public Sub Delete() Implements IPdmObject.Delete
        Dim task As PDMTask = New PDMTask()
        ' The row is captured before any change so the Catch block can restore it after the row
        ' has been marked Deleted.
        Dim row As System.Data.DataRow = Me.Tables(defDB).Rows(CurrentRow)
        StartGlobalTransaction()
        Try
            task.DbSelect(" WHERE project='" & Replace(Me.Id, "'", "''") & "'", BaseDataSet.SelectType.Normal)
            While Not task.EOF
                task.Delete()
                task.MoveFirst()
            End While
            '发消息给相关人员
            SaveAndSendMessageToServer(Me.Manager, "项目 [" & Me.Name & "] 已经删除。", "<" & Me.Manager & ">负责的项目 [" & Me.Name & "] 已经删除。")
            '保存删除日志
            SaveToLog(Me.Id, Me.Name, ResourceComm.GetResourceInfo("C_Project"), g_PDMSystem.CurUser, ResourceComm.GetResourceInfo("M_DeleteProject"), True, "")
            Me.Tables(defDB).Rows(CurrentRow).Delete()
            Me.Update()
            CommitGlobalTransaction()
        Catch ex As Exception
            RollbackGlobalTransaction()
            ' RejectChanges applies only when the failure came at or after the row was marked
            ' Deleted, which undoes the in-memory deletion.
            If row.RowState = System.Data.DataRowState.Deleted Then row.RejectChanges()
            Throw
        Finally
            task.Dispose()
        End Try
    End Sub

    Public Property [Name]() As String Implements IPdmObject.Name
        Get
            Return Me.Tables(defDB).Rows(CurrentRow)("name").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("name") = Value
        End Set
    End Property

    Public ReadOnly Property [Oid]() As String Implements IPdmObject.Oid
        Get
            ' The Oid combines "prj" with Id through ClassDesign.MakeOid and is the key written to
            ' StateableStates.
            Return ClassDesign.MakeOid(classId, Me.Id)
        End Get
    End Property

    Public Property [Remark]() As String Implements IPdmObject.Remark
        Get
            Return Me.Tables(defDB).Rows(CurrentRow)("remark").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("remark") = Value
        End Set
    End Property
    Public Property MsgReceiver() As String
        Get
            ' Stored and returned as text; Null reads as "".
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("msgreceiver")), "", Me.Tables(defDB).Rows(CurrentRow)("msgreceiver"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("msgreceiver") = Value
        End Set
    End Property
    Public Property BeforeDays() As String
        Get
            ' Kept as text even though the name suggests a count; Null reads as "".
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("beforedays")), "", Me.Tables(defDB).Rows(CurrentRow)("beforedays"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("beforedays") = Value
        End Set
    End Property

    Public Sub SetDefaultValue() Implements IPdmObject.SetDefaultValue
        ' All default values come from the shared ClassDesign routine for this object.
        ClassDesign.PdmObject_SetDefaultValue(Me)
    End Sub

    Public Property [Status]() As String Implements IPdmObject.Status
        Get
            Return Me.Tables(defDB).Rows(CurrentRow)("status").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("status") = Value
        End Set
    End Property

    ''' <summary>
    ''' Walks every property defined for class "prj" and skips those whose Attr shares any bit with
    ''' &amp;H110. A checked property other than taskroot and wbsdict fails when it is Null or only
    ''' whitespace, unless its class default is non-blank; the first failure shows the property's
    ''' name and returns False. taskroot and wbsdict are instead joined into tmp, and the check
    ''' passes only if at least one of them is non-blank. For example, a Null taskRoot and a wbsDict
    ''' of "" give tmp " ", which trims to empty and fails.
    ''' </summary>
    Public Function Validate() As Boolean Implements IPdmObject.Validate
        Dim props As ClassProps = ClassDesign.ClassAllProps(Me.ClsId)
        Dim tmp As String

        Do Until props.EOF

            If (props.Attr And &H110) = 0 Then

                If LCase(props.Prop) <> "taskroot" And LCase(props.Prop) <> "wbsdict" Then
                    Dim temp As Object = Me.Tables(defDB).Rows(CurrentRow)(props.Prop)
                    If (IsNothing(temp) Or IsDBNull(temp) Or (Trim(temp.ToString) = "")) And Trim(props.defaultValue) = "" Then
                        Validate = False
                        HandleErrors.MsgPrompt(Resources.MsgNumberEnum.Ms10024, MsgBoxStyle.Information, props.Name)
                        Exit Function
                    End If
                Else
                    '处理taskroot字段
                    Me.Tables(defDB).Rows(CurrentRow)(props.Prop) = IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)(props.Prop)), " ", Me.Tables(defDB).Rows(CurrentRow)(props.Prop))
                    tmp = Me.Tables(defDB).Rows(CurrentRow)(props.Prop).ToString() & tmp
                End If

            End If

            props.MoveNext()
        Loop

        ' tmp stays Nothing when neither column is checked; Trim then yields "", so that case also
        ' fails.
        If IsNothing(tmp) Or IsDBNull(tmp) Or Trim(tmp) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_WBSDictionaryAndRootTaskNotBothNull"), MsgBoxStyle.Information)
            Validate = False
        Else
            Validate = True
        End If
    End Function
    Public Overloads Property [SecurityLevel]() As Integer Implements IManageable.SecurityLevel
        Get
            ' The conversion throws on a Null securityLevel, so the column must be filled before
            ' reading.
            Return CType(Me.Tables(defDB).Rows(CurrentRow)("securityLevel"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Tables(defDB).Rows(CurrentRow)("securityLevel") = Value
        End Set
    End Property

#Region "自定义属性"
    Public Property Id() As String
        Get
            Return Me.Tables(defDB).Rows(CurrentRow)("id").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("id") = Value
        End Set
    End Property

    Public Property Product() As String
        Get
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("product")), "", Me.Tables(defDB).Rows(CurrentRow)("product"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("product") = Value
        End Set
    End Property

    Public Property WBSDict() As String
        Get
            ' Trimmed on read, so a value of spaces reads as ""; Null reads as "" through
            ' DBNull.ToString.
            Return Trim(Me.Tables(defDB).Rows(CurrentRow)("wbsDict").ToString())
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("wbsDict") = Value
        End Set
    End Property

    Public Property TaskRoot() As String
        Get
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("taskRoot")), "", Me.Tables(defDB).Rows(CurrentRow)("taskRoot"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("taskRoot") = Value
        End Set
    End Property
    Public Property Manager() As String
        Get
            ' Trimmed on both read and write, so TransformState's empty check treats a manager of
            ' only spaces as missing.
            Return Trim((IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("manager")), "", Me.Tables(defDB).Rows(CurrentRow)("manager"))).ToString())
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("manager") = Trim(Value)
        End Set
    End Property


    Public Property PreStartTime() As Date
        Get
            ' A Null planned start reads as the current time from DatNow, which hides whether the
            ' value was ever set.
            Return CDate(IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("prestarttime")), DatNow(), Me.Tables(defDB).Rows(CurrentRow)("prestarttime")))
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow)("prestarttime") = Value
        End Set
    End Property

    Public Property ProOrg() As String
        Get
            ' Trimmed the same way as Manager, and checked for empty by TransformState before
            ' "开始".
            Return Trim((IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("proorg")), "", Me.Tables(defDB).Rows(CurrentRow)("proorg"))).ToString())
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("proorg") = Trim(Value)
        End Set
    End Property

    Public Property PreEndTime() As Date
        Get
            ' Like PreStartTime, a Null planned end reads as the current time.
            Return CDate(IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("preendtime")), DatNow(), Me.Tables(defDB).Rows(CurrentRow)("preendtime")))
        End Get
        Set(ByVal Value As Date)
            Me.Tables(defDB).Rows(CurrentRow)("preendtime") = Value
        End Set
    End Property

    ''' <summary>
    ''' Null gives "". A value containing a comma is returned untouched and never treated as a date.
    ''' Otherwise a date-like value is reformatted: createTime keeps the time as yyyy-MM-dd
    ''' HH:mm:ss, and every other column gives yyyy-MM-dd only.
    ''' </summary>
    Public Function GetPropValue(ByVal prop As String) As String
        Dim value As String = (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow).Item(prop)), "", Me.Tables(defDB).Rows(CurrentRow).Item(prop))).ToString()
        If InStr(value, ",") <= 0 Then
            If IsDate(value) Then
                If prop = "createTime" Then
                    value = Format(CDate(value), "yyyy-MM-dd HH:mm:ss")
                Else
                    value = Format(CDate(value), "yyyy-MM-dd")
                End If
            End If
        End If
        Return value
    End Function

    Public Property PrjContractNo() As String
        Get
            ' Contract number, customer, branch and sales person below follow one pattern: text,
            ' with Null read as "".
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("contractno")), "", Me.Tables(defDB).Rows(CurrentRow)("contractno"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("contractno") = Value
        End Set
    End Property

    Public Property PrjCustomer() As String
        Get
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("customer")), "", Me.Tables(defDB).Rows(CurrentRow)("customer"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("customer") = Value
        End Set
    End Property

    Public Property PrjBranch() As String
        Get
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("branch")), "", Me.Tables(defDB).Rows(CurrentRow)("branch"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("branch") = Value
        End Set
    End Property
    Public Property PrjSales() As String
        Get
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("sales")), "", Me.Tables(defDB).Rows(CurrentRow)("sales"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("sales") = Value
        End Set
    End Property

    Public Property PrjContractPrice() As String
        Get
            ' The price is passed through as text; no numeric conversion or check is done here.
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("contractprice")), "", Me.Tables(defDB).Rows(CurrentRow)("contractprice"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("contractprice") = Value
        End Set
    End Property

    Public Property PrjDeliveryTime() As String
        Get
            ' The delivery time is returned as stored text, without the date formatting that the
            ' indexer and GetPropValue apply.
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("deliverytime")), "", Me.Tables(defDB).Rows(CurrentRow)("deliverytime"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("deliverytime") = Value
        End Set
    End Property

    Public Property PrjType() As String
        Get
            Return (IIf(IsDBNull(Me.Tables(defDB).Rows(CurrentRow)("prjtype")), "", Me.Tables(defDB).Rows(CurrentRow)("prjtype"))).ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(CurrentRow)("prjtype") = Value
        End Set
    End Property

#End Region

End Class
#End Region

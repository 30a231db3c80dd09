' Gives typed access to rows of the StepInstanceConnections table, where each row pairs a step
' instance with a following step instance, a result and loop and branch numbers. Every property
' reads or writes the row at CurrentRow of the base dataset's table, so rows must be loaded and
' CurrentRow positioned before any property is used. dbSelectBelongingTo loads the links of one
' workflow instance.
Imports Evvovo.FenmeNo.Common.Function.HandleErrors
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports WfMgr = Evvovo.FenmeNo.BRL.WorkFlow.WfMgr
Imports Evvovo.FenmeNo.Common.Function
Public Class StepInstanceConnection
    Inherits BaseDataSet
#Region "Class Const"
    '模块名
    Private Const moduleName As String = "Class.StepInstanceConnection"
    Private Const defDB As String = "StepInstanceConnections"
#End Region

    Public Sub New()
        MyBase.New(defDB)
    End Sub

#Region "Class Property"

    'StepInstanceID
    Public Property StepInstance() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("StepInstance").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("StepInstance") = Value
        End Set
    End Property

    Public Property Result() As WfMgr.RouterLocationEnum
        Get
            ' The column is turned into text and then converted to the enum, so it must hold a
            ' number: a stored 3 reads back as the member whose value is 3.
            Return CType(Me.Tables(defDB).Rows(Me.CurrentRow).Item("result").ToString(), WfMgr.RouterLocationEnum)
        End Get
        Set(ByVal Value As WfMgr.RouterLocationEnum)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("result") = Value
        End Set
    End Property

    Public Property StepInstanceFollowing() As String
        Get
            Return Me.Tables(defDB).Rows(Me.CurrentRow).Item("stepInstanceFollowing").ToString()
        End Get
        Set(ByVal Value As String)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("stepInstanceFollowing") = Value
        End Set
    End Property

    Public Property LoopFlag() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("LoopFlag"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("LoopFlag") = value
        End Set
    End Property
    Public Property InWhichOrBranch() As Integer
        Get
            Return CInt(Me.Tables(defDB).Rows(Me.CurrentRow).Item("InWhichOrBranch"))
        End Get
        Set(ByVal value As Integer)
            Me.Tables(defDB).Rows(Me.CurrentRow).Item("InWhichOrBranch") = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The default "dbSelectAll" means no extra filter, so id a'b gives WHERE stepInstance
    ''' IN(SELECT id FROM StepInstances WHERE workflowInstance='a''b'), with quotes doubled; any
    ''' other WhereClause must begin with WHERE itself, because " AND " and the subquery are
    ''' appended to it, e.g. "WHERE result=1" becomes "WHERE result=1 AND stepInstance IN(...)".
    ''' </summary>
    Public Sub dbSelectBelongingTo(ByVal WorkflowInstanceId As String, Optional ByVal WhereClause As String = "dbSelectAll")
        Me.DbSelect(IIf(WhereClause = "dbSelectAll", "WHERE ", WhereClause + " AND ").ToString() _
         + "stepInstance IN(SELECT id FROM StepInstances WHERE workflowInstance='" + Replace(WorkflowInstanceId, "'", "''") + "')")
    End Sub

End Class

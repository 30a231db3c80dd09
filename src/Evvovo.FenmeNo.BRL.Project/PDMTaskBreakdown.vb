' Wraps a dataset whose "TaskBreakdown" table holds parent and child task pairs, exposing the two
' columns of the row at CurrentRow as string properties. Callers position or add a row first, then
' read or assign.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

''' -----------------------------------------------------------------------------
''' <summary>
''' 任务分解ADO数据集
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class PDMTaskBreakdown
	Inherits BaseDataSet

	''' <summary>
	''' Passed to the base constructor and used as the table key by every accessor, so both must
	''' name the same table.
	''' </summary>
	Private Const defDB As String = "TaskBreakdown"

	Public Sub New()
		MyBase.New(defDB)

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 任务标识	
	''' </summary>
	''' <value></value>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Public Property Task() As String
		Get
			' The getter trims the stored text and turns DBNull into an empty string, while the
			' setter writes Value as given.
			Return Tables(defDB).Rows(CurrentRow)("task").ToString.Trim()
		End Get
		Set(ByVal Value As String)
			Tables(defDB).Rows(CurrentRow)("task") = Value
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' 任务子节点标识
	''' </summary>
	''' <value></value>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Public Property TaskChild() As String
		Get
			Return Tables(defDB).Rows(CurrentRow)("taskChild").ToString.Trim()
		End Get
		Set(ByVal Value As String)
			Tables(defDB).Rows(CurrentRow)("taskChild") = Value
		End Set
	End Property

End Class

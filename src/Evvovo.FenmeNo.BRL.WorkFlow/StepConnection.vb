' Holds workflow step connections in a BaseDataSet and exposes the columns of the current row as
' typed properties. Each property reads or writes the row at CurrentRow, so rows must be loaded,
' for example by dbSelectBelongingTo, before any property is used.
Option Strict Off
Option Explicit On
Imports System
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Common.Factory
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
	'**********************************************************************
	' Purpose:	工作流链接的实现
	' *********************************************************************
Public Class StepConnection
    Inherits Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
#Region "  定义变量  "

    Const moduleName As String = "Class.StepConnection"

#End Region

#Region "  初始化模块  "
    ''' <summary>
    ''' The table name passed to the base constructor, which every property and the select also use.
    ''' </summary>
    Private Const DefDB As String = "StepConnections"

    Public Sub New()
        MyBase.New(DefDB)
    End Sub
#End Region

#Region "  属性  "
    Public Property WorkFlowStep() As String
        Get
            Return Tables(DefDB).Rows(CurrentRow)("step").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(CurrentRow)("step") = Value
        End Set
    End Property
    Public Property Result() As WfMgr.RouterLocationEnum
        Get
            ' The column is read as text and then converted, so it must hold the enum's numeric
            ' value.
            Return CType(Tables(DefDB).Rows(CurrentRow)("result").ToString, WfMgr.RouterLocationEnum)
        End Get
        Set(ByVal Value As WfMgr.RouterLocationEnum)
            Tables(DefDB).Rows(CurrentRow)("result") = Value
        End Set
    End Property
    Public Property StepFollowing() As String
        Get
            Return Tables(DefDB).Rows(CurrentRow)("StepFollowing").ToString
        End Get
        Set(ByVal Value As String)
            Tables(DefDB).Rows(CurrentRow)("StepFollowing") = Value
        End Set
    End Property
    Public Property LoopFlag() As Integer
        Get
            ' A DBNull in this column makes the cast throw, and the same holds for
            ' InWhichOrBranch.
            Return CType(Tables(DefDB).Rows(CurrentRow)("LoopFlag"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Tables(DefDB).Rows(CurrentRow)("LoopFlag") = Value
        End Set
    End Property
    Public Property InWhichOrBranch() As Integer
        Get
            Return CType(Tables(DefDB).Rows(CurrentRow)("InWhichOrBranch"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Tables(DefDB).Rows(CurrentRow)("InWhichOrBranch") = Value
        End Set
    End Property

#End Region
    '
    ' Summary of dbSelectBelongingTo.
    '
    Public Overloads Sub dbSelectBelongingTo(ByVal WorkflowID As String, Optional ByVal WhereClause As String = "dbSelectAll")
        ' A custom WhereClause must begin with WHERE, because " AND " is appended to it. Quotes in
        ' WorkflowID are doubled, so with the default clause "a'b" gives WHERE step IN(SELECT id
        ' FROM Steps WHERE workflow='a''b').
        DbSelect((IIf((WhereClause = "dbSelectAll"), "WHERE ", (WhereClause & " AND ")).ToString + ("step IN(SELECT id FROM Steps WHERE workflow='" _
                        + (Replace(WorkflowID, "'", "''") + "')"))), BaseDataSet.SelectType.WhereClause)
    End Sub


End Class

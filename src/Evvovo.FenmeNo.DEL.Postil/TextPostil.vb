' Exposes one record of the postil data set as typed properties, each reading or writing one named
' column of the current row supplied by the base class. The constructor hands DefDB to
' BaseDataSet. Every property acts on whichever row CurrentDataRow returns when it is called, so a
' row must be current before any of them is used.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class TextPostil
    Inherits BaseDataSet
    ''' <summary>
    ''' This is the only value this class passes to the base constructor, so every instance shares
    ''' it.
    ''' </summary>
    Private Const DefDB As String = "postil"
#Region "属性定义"
#Region "ID"
    Public Property Id() As String
        Get
            ' The string getters convert the stored object with ToString, so a value of another
            ' type comes back as text rather than failing.
            Return CurrentDataRow.Item("id").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("id") = Value
        End Set
    End Property
#End Region
#Region "DocId"
    Public Property DocId() As String
        Get
            Return CurrentDataRow.Item("DocId").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("DocId") = Value
        End Set
    End Property
#End Region
#Region "Content"
    Public Property Content() As String
        Get
            Return CurrentDataRow.Item("Content").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("Content") = Value
        End Set
    End Property
#End Region
#Region "PosDate"
    Public Property PosDate() As Date
        Get
            ' Unlike the string properties, the stored object is converted to Date implicitly, so
            ' a value that cannot convert raises an exception.
            Return CurrentDataRow.Item("PosDate")
        End Get
        Set(ByVal Value As Date)
            CurrentDataRow.Item("PosDate") = Value
        End Set
    End Property
#End Region
#Region "Person"
    Public Property Person() As String
        Get
            Return CurrentDataRow.Item("Person").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("Person") = Value
        End Set
    End Property
#End Region
#Region "WkfIns"
    Public Property WkfIns() As String
        Get
            Return CurrentDataRow.Item("WkfIns").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("WkfIns") = Value
        End Set
    End Property
#End Region
#Region "WkfStepIns"
    Public Property WkfStepIns() As String
        Get
            Return CurrentDataRow.Item("WkfStepIns").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("WkfStepIns") = Value
        End Set
    End Property
#End Region
#Region "Popedom"
    Public Property Popedom() As Integer
        Get
            ' The stored object is converted to Integer implicitly, so a non-numeric value raises
            ' an exception here.
            Return CurrentDataRow.Item("Popedom")
        End Get
        Set(ByVal Value As Integer)
            CurrentDataRow.Item("Popedom") = Value
        End Set
    End Property
#End Region
#Region "LinkFile"
    Public Property LinkFile() As String
        Get
            Return CurrentDataRow.Item("LinkFile").ToString
        End Get
        Set(ByVal Value As String)
            CurrentDataRow.Item("LinkFile") = Value
        End Set
    End Property
#End Region
#End Region
    Public Sub New()
        ' Base construction with DefDB is the only setup done here.
        MyBase.New(DefDB)
    End Sub

End Class

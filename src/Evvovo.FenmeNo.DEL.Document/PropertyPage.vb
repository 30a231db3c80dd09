' Gives two typed views over single data tables, each handing its table name to the BaseDataSet
' constructor. Each maps its properties onto columns of the row selected by the inherited
' CurrentRow. CurrentRow must point at an existing row before any property is used, because the
' index goes straight into the table's Rows. Setters change only the in-memory DataRow.
Imports Evvovo.FenmeNo.DEL.Common.Data

''' <summary>
''' Wraps the FenmeNoPropertyPage table. defDB serves both as the constructor argument and as the
''' table key. Every property reads or writes the row at CurrentRow.
''' </summary>
Public Class PropertyPage
    Inherits BaseDataSet
    Const defDB As String = "FenmeNoPropertyPage"

    Public Sub New()
        MyBase.New(defDB)
    End Sub
    Public Property Id() As String
        Get
            ' A NULL Id reads as "" through DBNull.ToString.
            Return Tables(defDB).Rows(CurrentRow)("Id").ToString()
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("Id") = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("Name").ToString()
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("Name") = Value
        End Set
    End Property
    Public Property DisplayIndex() As Integer
        Get
            ' CInt throws on a NULL dispindex, unlike the string properties, which turn NULL into
            ' "".
            Return CInt(Tables(defDB).Rows(CurrentRow)("dispindex"))
        End Get
        Set(ByVal Value As Integer)
            Tables(defDB).Rows(CurrentRow)("dispindex") = Value
        End Set
    End Property
    Public Property Team() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("Team").ToString()
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("Team") = Value
        End Set
    End Property

End Class

''' <summary>
''' Wraps the FenmeNoPropertyTeam table the same way as PropertyPage, with Remark in place of
''' Team.
''' </summary>
Public Class PropertyTeam
    Inherits BaseDataSet
    Const defDB As String = "FenmeNoPropertyTeam"

    Public Sub New()
        MyBase.New(defDB)
    End Sub
    Public Property Id() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("Id").ToString()
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("Id") = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("Name").ToString()
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("Name") = Value
        End Set
    End Property
    Public Property DisplayIndex() As Integer
        Get
            ' As in PropertyPage, a NULL dispindex makes CInt throw.
            Return CInt(Tables(defDB).Rows(CurrentRow)("dispindex"))
        End Get
        Set(ByVal Value As Integer)
            Tables(defDB).Rows(CurrentRow)("dispindex") = Value
        End Set
    End Property
    Public Property Remark() As String
        Get
            ' Remark fills the place that Team holds in PropertyPage. NULL reads as "".
            Return Tables(defDB).Rows(CurrentRow)("Remark").ToString()
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("Remark") = Value
        End Set
    End Property
End Class

' OrderPSM gives typed access to one row of a dataset built on the "prdphotoPSM" source, with each
' property reading or writing a column of CurrentDataRow. A row carries a photoid, exposed as
' OrderId like in DELOrder, a SuperId and SuperVer pair, and a SubId and SubVer pair with a
' numeric SubNum quantity, along with Serial, Status and ViewType integers. String getters return
' "" for DBNull, while the numeric getters throw on DBNull because the value cannot be converted.
Imports System.Data.SqlClient

Public Class OrderPSM
    Inherits DEL.Common.Data.BaseDataSet
    Private Const DefDB As String = "prdphotoPSM"

    ''' <summary>
    ''' 图像ID
    ''' </summary>
    Public Property OrderId() As String
        Get
            ' OrderId reads the photoid column, the same column name DELOrder uses.
            OrderId = CurrentDataRow("photoid").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("photoid") = Value
        End Set
    End Property
    ''' <summary>
    ''' ID
    ''' </summary>
    Public Property SuperId() As String
        Get
            SuperId = CurrentDataRow("SuperId").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("SuperId") = Value
        End Set
    End Property
    ''' <summary>
    ''' 版本
    ''' </summary>
    Public Property SuperVer() As Integer
        Get
            ' Implicit conversion to Integer; a DBNull SuperVer throws instead of yielding 0.
            SuperVer = CurrentDataRow("SuperVer")
        End Get
        Set(Value As Integer)
            CurrentDataRow("SuperVer") = Value
        End Set
    End Property
    Public Property SubId() As String
        Get
            SubId = CurrentDataRow("SubId").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("SubId") = Value
        End Set
    End Property
    ''' <summary>
    ''' 版本
    ''' </summary>
    Public Property SubVer() As Integer
        Get
            SubVer = CurrentDataRow("SubVer")
        End Get
        Set(value As Integer)
            CurrentDataRow("SubVer") = value
        End Set
    End Property
    ''' <summary>
    ''' 数量
    ''' </summary>
    Public Property SubNum() As Double
        Get
            ' CDbl converts any numeric column type, such as decimal, to Double, so a stored 2.5
            ' reads back as 2.5; CDbl of DBNull throws.
            SubNum = CDbl(CurrentDataRow("SubNum"))
        End Get
        Set(value As Double)
            CurrentDataRow("SubNum") = value
        End Set
    End Property
    ''' <summary>
    ''' 序号
    ''' </summary>
    Public Property Serial() As Integer
        Get
            ' Integer getters like this one convert implicitly and throw when the column is
            ' DBNull.
            Serial = CurrentDataRow("Serial")
        End Get
        Set(value As Integer)
            CurrentDataRow("Serial") = value
        End Set
    End Property
    ''' <summary>
    ''' 状态
    ''' </summary>
    Public Property Status() As Integer
        Get
            Status = CurrentDataRow("Status")
        End Get
        Set(value As Integer)
            CurrentDataRow("Status") = value
        End Set
    End Property
    ''' <summary>
    ''' 查看类型
    ''' </summary>
    Public Property ViewType() As Integer
        Get
            ViewType = CurrentDataRow("ViewType")
        End Get
        Set(value As Integer)
            CurrentDataRow("ViewType") = value
        End Set
    End Property


    Public Sub New()
        ' Passes the "prdphotoPSM" source name to the base dataset.
        MyBase.New(DefDB)
    End Sub

End Class

' DELOrder gives typed access to one row of a dataset built on the "prdphoto" source, whose name
' goes to the base constructor. Each property reads or writes a column of whatever row
' CurrentDataRow holds at the time of the call, so setting a property changes that row. Some
' property names differ from their columns: OrderId uses photoid and OrderTime uses PhotoTime.
' ExtendProps exposes the numbered columns field1 to field29 as one string array, indexed by the
' column number.
Imports System.Data.SqlClient

Public Class DELOrder
    Inherits DEL.Common.Data.BaseDataSet
    Private Const DefDB As String = "prdphoto"

    ''' <summary>
    ''' Highest number N of the fieldN columns that ExtendProps reads, so the getter covers field1
    ''' through field29.
    ''' </summary>
    Private Const ExtentPropUpper As Int32 = 29

    ''' <summary>
    ''' 图像ID
    ''' </summary>
    Public Property OrderId() As String
        Get
            ' ToString turns a DBNull value into an empty string, so string properties like this
            ' one return "" for a missing value instead of throwing.
            OrderId = CurrentDataRow("photoid").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("photoid") = Value
        End Set
    End Property

    ''' <summary>
    ''' 零件ID
    ''' </summary>
    Public Property PartId() As String
        Get
            PartId = CurrentDataRow("partid").ToString
        End Get
        Set(value As String)
            CurrentDataRow("partid") = value
        End Set
    End Property

    ''' <summary>
    ''' 零件版本
    ''' </summary>
    Public Property PartVer() As Int32
        Get
            ' The Object-to-Int32 conversion here is implicit, so a DBNull in partver cannot
            ' convert and throws; the other numeric and date getters behave the same way.
            PartVer = CurrentDataRow("partver")
        End Get
        Set(value As Int32)
            CurrentDataRow("partver") = value
        End Set
    End Property

    Public Property StatusId() As String
        Get
            StatusId = CurrentDataRow("StatusId").ToString
        End Get
        Set(value As String)
            CurrentDataRow("StatusId") = value
        End Set
    End Property

    Public Property OrderTime() As DateTime
        Get
            ' OrderTime is stored in the PhotoTime column.
            OrderTime = CurrentDataRow("PhotoTime")
        End Get
        Set(value As DateTime)
            CurrentDataRow("PhotoTime") = value
        End Set
    End Property


    ''' <summary>
    ''' 创建人
    ''' </summary>
    Public Property Creater() As String
        Get
            Creater = CurrentDataRow("Creater").ToString
        End Get
        Set(value As String)
            CurrentDataRow("Creater") = value
        End Set
    End Property

    Public Property CreateTime() As DateTime
        Get
            CreateTime = CurrentDataRow("CreateTime")
        End Get
        Set(value As DateTime)
            CurrentDataRow("CreateTime") = value
        End Set
    End Property

    Public Property Content() As String
        Get
            Content = CurrentDataRow("Content").ToString
        End Get
        Set(value As String)
            CurrentDataRow("Content") = value
        End Set
    End Property

    Public Property ProductId() As String
        Get
            ProductId = CurrentDataRow("ProductId").ToString
        End Get
        Set(value As String)
            CurrentDataRow("ProductId") = value
        End Set
    End Property

    Public Property Locked() As Int32
        Get
            Locked = CurrentDataRow("Locked")
        End Get
        Set(value As Int32)
            CurrentDataRow("Locked") = value
        End Set
    End Property
    Public Property LockedTime() As DateTime
        Get
            LockedTime = CurrentDataRow("LockedTime")
        End Get
        Set(value As DateTime)
            CurrentDataRow("LockedTime") = value
        End Set
    End Property

    ''' <summary>
    ''' 扩展的一些属性
    ''' </summary>
    Public Property ExtendProps() As String()
        Get
            Dim i As Int32
            ' Declaring the upper bound as 30 gives 31 elements, indices 0 to 30, so arr(N) holds
            ' fieldN; indices 0 and 30 are never filled and stay Nothing.
            Dim arr(ExtentPropUpper + 1) As String
            Dim tmpstr As String

            For i = 1 To ExtentPropUpper
                ' IIf evaluates both branches, and DBNull columns become "", so every filled
                ' element is a string and never Nothing.
                tmpstr = IIf(IsDBNull(CurrentDataRow("field" & i)), "", CurrentDataRow("field" & i))
                arr(i) = tmpstr
            Next

            ExtendProps = arr

        End Get
        Set(value As String())
            Dim i As Int32

            ' Starting at 1 skips element 0, matching the getter's layout. An array from the
            ' getter round-trips: elements 1 to 29 are written back, and element 30 is Nothing, so
            ' the check below skips it.
            For i = 1 To value.Length - 1
                ' Nothing leaves the column unchanged, so a caller can update some fields and
                ' leave others alone; "" overwrites the column with an empty string.
                If Not value(i) Is Nothing Then
                    CurrentDataRow("field" & i) = value(i).ToString
                End If
            Next
        End Set
    End Property

    Public Sub New()
        MyBase.New(DefDB)
    End Sub

End Class

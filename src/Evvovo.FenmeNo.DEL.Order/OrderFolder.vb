Imports System.Data.SqlClient

Public Class OrderFolder
    Inherits DEL.Common.Data.BaseDataSet
    Private Const DefDB As String = "prdphotodocfolder"

    ''' <summary>
    ''' 图像ID
    ''' </summary>
    Public Property PhotoId() As String
        Get
            ' Same photoid column that DELOrder exposes as OrderId; DBNull reads back as "".
            PhotoId = CurrentDataRow("photoid").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("photoid") = Value
        End Set
    End Property
    ''' <summary>
    ''' 文档ID
    ''' </summary>
    Public Property DocOid() As String
        Get
            DocOid = CurrentDataRow("DocOid").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("DocOid") = Value
        End Set
    End Property

    ''' <summary>
    ''' 文档版本
    ''' </summary>
    Public Property DocVersion() As Integer
        Get
            ' Implicit conversion to Integer, so a DBNull DocVersion throws instead of returning
            ' 0.
            DocVersion = CurrentDataRow("DocVersion")
        End Get
        Set(Value As Integer)
            CurrentDataRow("DocVersion") = Value
        End Set
    End Property

    ''' <summary>
    ''' 文档类型
    ''' </summary>
    Public Property DocType() As String
        Get
            DocType = CurrentDataRow("DocType").ToString
        End Get
        Set(Value As String)
            CurrentDataRow("DocType") = Value
        End Set
    End Property
    ''' <summary>
    ''' b类型
    ''' </summary>
    Public Property BType() As Integer
        Get
            BType = CurrentDataRow("BType")
        End Get
        Set(value As Integer)
            CurrentDataRow("BType") = value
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

    ''' <summary>
    ''' OrderFolder gives typed access to one row of a dataset built on the "prdphotodocfolder"
    ''' source, with each property mapped to a column of CurrentDataRow. Each row relates a photoid,
    ''' the same column DELOrder exposes as OrderId, to a document given by DocOid and DocVersion,
    ''' plus integer type fields. String getters return "" for DBNull, while the integer getters
    ''' convert implicitly and throw on DBNull.
    ''' </summary>
    Public Sub New()
        ' Passes the "prdphotodocfolder" source name to the base dataset.
        MyBase.New(DefDB)
    End Sub

End Class

' Exposes the name and contents columns of the current row of the tifp_template table as string
' properties.
Imports Evvovo.FenmeNo.DEL.Common


Public Class PolicyTemplate
    Inherits Data.BaseDataSet
    '--------------------------------------------------------------------------------
    '默认数据库表
    '--------------------------------------------------------------------------------
    Private Const DefDB As String = "tifp_template"
    '--------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------
    '自动生成的函数
    '--------------------------------------------------------------------------------
    Public Sub New()
        MyBase.new(DefDB)
    End Sub
    Public Property Name() As String
        Get
            ' ToString turns a DBNull name into an empty string, so no null check is needed.
            Return CurrentDataRow().Item("name").ToString()
        End Get
        Set(ByVal Value As String)
            CurrentDataRow().Item("name") = Value
        End Set
    End Property
    Public Property Contents() As String
        Get
            ' CStr would fail on DBNull, so IIf substitutes an empty string; IIf evaluates both
            ' arguments, so the item is read twice.
            Return CStr(IIf(IsDBNull(CurrentDataRow().Item("Contents")), "", CurrentDataRow().Item("Contents")))
        End Get
        Set(ByVal Value As String)
            ' The value is written directly into the current row.
            CurrentDataRow().Item("Contents") = Value
        End Set
    End Property
    '--------------------------------------------------------------------------------

End Class

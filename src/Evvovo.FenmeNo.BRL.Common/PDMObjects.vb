' Pages through the rows of a caller-supplied SQL query. Init runs the query; CurPage then moves
' the row cursor to the first row of a page, and callers read rows with GetValue and MoveNext
' until EOF.
Imports Evvovo.FenmeNo.DEL.Common.Data
Public Class PDMObjects
    ' 文档类型数组的列: 0 类型id, 1 类型名称
    Public Enum DocType
        TypeId = 0
        TypeName = 1
    End Enum
    Private m_Rst As BaseDataSet
    Private m_CurPage As Integer
    Private m_PageSize As Integer = 30

    Public Sub New()
        m_CurPage = 1
        m_Rst = New BaseDataSet
    End Sub

    Public Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            If Value = m_PageSize Then Exit Property
            m_PageSize = Value
        End Set
    End Property

    Public ReadOnly Property PageCount() As Integer
        Get
            ' Integer division of (rows - 1) plus one; for example, 65 rows at 30 per page gives 2 + 1 = 3.
            Return ((m_Rst.RecordCount - 1) \ m_PageSize) + 1
        End Get
    End Property

    Public WriteOnly Property CurPage() As Integer
        Set(ByVal Value As Integer)
            m_CurPage = Value
            ' Page 3 at 30 rows per page moves to row 60. Changing PageSize later does not move
            ' the cursor again.
            m_Rst.MoveCurrentRow((m_CurPage - 1) * PageSize)
        End Set
    End Property

    Public ReadOnly Property EOF() As Boolean
        Get
            Return m_Rst.EOF
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Rst.RecordCount
        End Get
    End Property

    Public Sub [MoveNext]()
        m_Rst.MoveNext()
    End Sub

    Public Function GetValue(ByVal c As String) As Object
        ' Null columns come back as a single space rather than DBNull.
        Return IIf(IsDBNull(m_Rst.CurrentDataRow(c)), " ", m_Rst.CurrentDataRow(c))
    End Function

    Public Sub Init(ByVal strSql As String)
        m_Rst.DbSelectFullSql(strSql, BaseDataSet.SelectType.SelectForBrowse)
    End Sub
End Class

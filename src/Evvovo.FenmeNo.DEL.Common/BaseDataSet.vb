Imports System.Data.Common

Namespace Data
    ''' <summary>
    ''' A DataSet over one table with a recordset-style cursor. DbSelect fills the table and puts the cursor on
    ''' row 0; AddNew, the rows' setters and DeleteCurrentDataRow change it in memory, and Update writes the
    ''' changes back through AccessDatabase.GetDataAdapter and its command builder, in the transaction given to
    ''' the select or else in the global one.
    ''' </summary>
    Public Class BaseDataSet
        Inherits DataSet

        ''' <summary>
        ''' What the caller asks of a select. All values select the same way.
        ''' </summary>
        Public Enum SelectType
            Normal = 0
            Search
            Fullset
            OnlyThisTable
            All
            SelectForBrowse
            Command
            ForModify
            Compatible
            Reader
            SELECT_ALL_FROM_FULL_SQL
            SELECT_SIMPLE
            SortNull
            Top1
            WhereClause
        End Enum

        ''' <summary>
        ''' The where clause that selects no row and leaves one new row current.
        ''' </summary>
        Private Const SelectNone As String = "DbSelectNone"

        Private ReadOnly m_TableName As String
        Private m_SelectSql As String
        Private m_Transaction As DbTransaction
        Private m_CurrentRow As Integer

        Public Sub New()
            Me.New("Table")
        End Sub

        ''' <summary>
        ''' The table is made by the first select, not here.
        ''' </summary>
        Public Sub New(ByVal tableName As String)
            m_TableName = tableName
        End Sub

        Protected ReadOnly Property CurrentRow() As Integer
            Get
                Return m_CurrentRow
            End Get
        End Property

        Private ReadOnly Property Table() As DataTable
            Get
                Return Tables(m_TableName)
            End Get
        End Property

#Region "Select"
        Public Sub DbSelect()
            DbSelect("", Nothing, SelectType.Normal)
        End Sub

        Public Sub DbSelect(ByVal whereClause As String)
            DbSelect(whereClause, Nothing, SelectType.Normal)
        End Sub

        Public Sub DbSelect(ByVal whereClause As String, ByVal type As SelectType)
            DbSelect(whereClause, Nothing, type)
        End Sub

        ''' <summary>
        ''' Selects "SELECT * FROM table" followed by whereClause ("WHERE …", "ORDER BY …" or ""); a clause that
        ''' is itself a SELECT runs as it is.
        ''' </summary>
        Public Sub DbSelect(ByVal whereClause As String, ByVal transaction As DbTransaction, ByVal type As SelectType)
            If whereClause = SelectNone Then
                DbSelectFullSql("SELECT * FROM " & m_TableName & " WHERE 1=2", transaction)
                AddNew()
            ElseIf whereClause.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase) Then
                DbSelectFullSql(whereClause, transaction)
            Else
                DbSelectFullSql("SELECT * FROM " & m_TableName & " " & whereClause, transaction)
            End If
        End Sub

        Public Sub DbSelectFullSql(ByVal sql As String)
            DbSelectFullSql(sql, CType(Nothing, DbTransaction))
        End Sub

        Public Sub DbSelectFullSql(ByVal sql As String, ByVal type As SelectType)
            DbSelectFullSql(sql, CType(Nothing, DbTransaction))
        End Sub

        Public Sub DbSelectFullSql(ByVal sql As String, ByVal transaction As DbTransaction)
            m_SelectSql = sql
            m_Transaction = transaction
            If Tables.Contains(m_TableName) Then Table.Clear()
            Using adapter As DbDataAdapter = GetAdapter()
                adapter.Fill(Me, m_TableName)
            End Using
            m_CurrentRow = 0
        End Sub

        Private Function GetAdapter() As DbDataAdapter
            If m_Transaction Is Nothing Then
                Return AccessDatabase.GetDataAdapter(m_SelectSql)
            End If
            Return AccessDatabase.GetDataAdapter(m_SelectSql, m_Transaction)
        End Function
#End Region

#Region "Cursor"
        Public ReadOnly Property RecordCount() As Integer
            Get
                If Not Tables.Contains(m_TableName) Then Return 0
                Return Table.Rows.Count
            End Get
        End Property

        ''' <summary>An empty set is at its end wherever the cursor stands, as in ADO.</summary>
        Public ReadOnly Property EOF() As Boolean
            Get
                Return m_CurrentRow >= RecordCount OrElse RecordCount = 0
            End Get
        End Property

        Public ReadOnly Property CurrentDataRow() As DataRow
            Get
                Return Table.Rows(m_CurrentRow)
            End Get
        End Property

        Public Sub MoveFirst()
            m_CurrentRow = 0
        End Sub

        Public Sub MoveLast()
            m_CurrentRow = RecordCount - 1
        End Sub

        Public Sub MoveNext()
            m_CurrentRow += 1
        End Sub

        Public Sub MovePrevious()
            m_CurrentRow -= 1
        End Sub

        ''' <summary>
        ''' Puts the cursor on row index (zero-based).
        ''' </summary>
        Public Sub MoveCurrentRow(ByVal index As Integer)
            m_CurrentRow = index
        End Sub
#End Region

#Region "Edit"
        ''' <summary>
        ''' Adds an empty row and makes it current.
        ''' </summary>
        Public Sub AddNew()
            Table.Rows.Add(Table.NewRow())
            m_CurrentRow = Table.Rows.Count - 1
        End Sub

        Public Sub DeleteCurrentDataRow()
            CurrentDataRow.Delete()
        End Sub

        ''' <summary>
        ''' Writes the table's changes back with the last select's SQL and accepts them. Returns the rows written.
        ''' </summary>
        Public Function Update() As Integer
            Using adapter As DbDataAdapter = GetAdapter()
                Return adapter.Update(Me, m_TableName)
            End Using
        End Function

        ''' <summary>
        ''' Deletes in the database, not in memory: "DELETE FROM table" followed by whereClause.
        ''' </summary>
        Public Sub DbDelete(ByVal whereClause As String)
            AccessDatabase.ExecuteNonQuery("DELETE FROM " & m_TableName & " " & whereClause)
        End Sub

        ''' <summary>
        ''' Keeps in the table only the rows that match the filter expression, and puts the cursor on row 0.
        ''' </summary>
        Public Sub Filter(ByVal expression As String)
            Dim keep As New HashSet(Of DataRow)(Table.Select(expression))
            For i As Integer = Table.Rows.Count - 1 To 0 Step -1
                If Not keep.Contains(Table.Rows(i)) Then Table.Rows.RemoveAt(i)
            Next
            m_CurrentRow = 0
        End Sub

        Public Function DataRowSelect(ByVal filterExpression As String) As DataRow()
            Return Table.Select(filterExpression)
        End Function
#End Region

        Public ReadOnly Property DataSetColumns() As DataColumnCollection
            Get
                Return Table.Columns
            End Get
        End Property

        Public ReadOnly Property DataSetRows() As DataRowCollection
            Get
                Return Table.Rows
            End Get
        End Property

        Public ReadOnly Property ds() As DataSet
            Get
                Return Me
            End Get
        End Property
    End Class
End Namespace

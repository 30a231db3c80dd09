' Wraps the IDataReader returned by AccessDatabase.ExecuteDataReader and forwards reads, column
' access, Close and Dispose to it. Each constructor picks the ExecuteDataReader overload for a
' plain query, an explicit transaction or a command timeout.
Imports System.Data.Common

Namespace Data
    ''' <summary>
    ''' A forward-only reader over one query, open from construction (through AccessDatabase.ExecuteDataReader, so
    ''' inside the global transaction when one is open). The caller closes it.
    ''' </summary>
    Public Class BaseDataReader
        Implements IDisposable

        ''' <summary>
        ''' Fixed at construction. Once closed, the instance cannot run another query; a new query
        ''' needs a new instance.
        ''' </summary>
        Private ReadOnly m_Reader As IDataReader

        Public Sub New(ByVal sql As String)
            m_Reader = AccessDatabase.ExecuteDataReader(sql)
        End Sub

        Public Sub New(ByVal sql As String, ByVal transaction As DbTransaction)
            m_Reader = AccessDatabase.ExecuteDataReader(sql, transaction)
        End Sub

        Public Sub New(ByVal sql As String, ByVal commandTimeout As Integer)
            m_Reader = AccessDatabase.ExecuteDataReader(sql, commandTimeout)
        End Sub

        Public Function Read() As Boolean
            Return m_Reader.Read()
        End Function

        Public ReadOnly Property HasRows() As Boolean
            Get
                ' The cast throws if the provider's reader is not a DbDataReader.
                Return CType(m_Reader, DbDataReader).HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                ' Column values are valid only after Read has returned True.
                Return m_Reader(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return m_Reader(i)
            End Get
        End Property

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return m_Reader.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String
            Return m_Reader.GetName(i)
        End Function

        Public ReadOnly Property IsClosed() As Boolean
            Get
                Return m_Reader.IsClosed
            End Get
        End Property

        Public Sub Close()
            m_Reader.Close()
        End Sub

        ''' <summary>
        ''' Forwarded to the inner reader, so a Using block closes it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            m_Reader.Dispose()
        End Sub
    End Class
End Namespace

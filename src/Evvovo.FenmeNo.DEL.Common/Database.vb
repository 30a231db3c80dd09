' Builds a provider-neutral data access object from the configured connection string and runs text
' or typed commands through it, returning readers, scalars, affected-row counts or filled
' DataSets. DatabaseFactory reads the provider name and connection string from configuration and
' hands the matching DbProviderFactory to Database, which uses it to create connections, commands,
' adapters and parameters. Each execute and load method has a form that makes its own connection
' and a form that binds the command to a caller's transaction, which must already be open.
' Parameters are added to a command before an execute call, and output values are read back with
' GetParameterValue afterwards.
Imports System.Configuration
Imports System.Data.Common

Namespace Global.Evvovo.FenmeNo.DAL.Data

    ''' <summary>
    ''' How UpdateDataSet treats a failing row: Standard stops at the first failure.
    ''' </summary>
    Public Enum UpdateBehavior
        Standard = 0
    End Enum

    ''' <summary>
    ''' Makes the Database of the default connection string.
    ''' </summary>
    Public NotInheritable Class DatabaseFactory
        ''' <summary>
        ''' The connection string in App.config that the login rewrites to point at PDM.mdb.
        ''' </summary>
        Private Const DefaultName As String = "FenmeNoTrial"

        ''' <summary>
        ''' Private so the class is used only through its shared CreateDatabase.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function CreateDatabase() As Database
            ' With no entry of that name, settings is Nothing and reading its members on the next
            ' line throws.
            Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(DefaultName)
            ' GetFactory throws when no provider with that invariant name is registered.
            Return New Database(settings.ConnectionString, DbProviderFactories.GetFactory(settings.ProviderName))
        End Function
    End Class

    ''' <summary>
    ''' One database reached through an ADO.NET provider. A call without a transaction opens its own connection
    ''' and closes it again (a reader closes it when the reader is closed); a call with one runs on the
    ''' transaction's connection.
    ''' </summary>
    Public Class Database
        Private ReadOnly m_ConnectionString As String
        Private ReadOnly m_Factory As DbProviderFactory

        Public Sub New(ByVal connectionString As String, ByVal factory As DbProviderFactory)
            m_ConnectionString = connectionString
            m_Factory = factory
        End Sub

        ''' <summary>
        ''' The connection comes back closed; the execute methods open it, while the adapter paths
        ''' leave it closed so Fill and Update open and close it themselves.
        ''' </summary>
        Public Function CreateConnection() As DbConnection
            Dim con As DbConnection = m_Factory.CreateConnection()
            con.ConnectionString = m_ConnectionString
            Return con
        End Function

        Public Function GetSqlStringCommand(ByVal query As String) As DbCommand
            Dim cmd As DbCommand = m_Factory.CreateCommand()
            ' Text is the default; GetCommand replaces it with the caller's type right after.
            cmd.CommandType = CommandType.Text
            cmd.CommandText = query
            Return cmd
        End Function

        Private Function GetCommand(ByVal commandType As CommandType, ByVal commandText As String) As DbCommand
            Dim cmd As DbCommand = GetSqlStringCommand(commandText)
            cmd.CommandType = commandType
            Return cmd
        End Function

        Public Function GetDataAdapter() As DbDataAdapter
            Return m_Factory.CreateDataAdapter()
        End Function

        Public Function ExecuteReader(ByVal command As DbCommand) As IDataReader
            Dim con As DbConnection = CreateConnection()
            con.Open()
            Try
                command.Connection = con
                ' CloseConnection ties the connection to the reader, so the caller must close the
                ' reader to release it; the Catch closes the connection only when ExecuteReader
                ' itself fails, because then no reader exists to do it.
                Return command.ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                con.Close()
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Closes nothing: the connection belongs to the transaction and stays open after the
        ''' reader is closed.
        ''' </summary>
        Public Function ExecuteReader(ByVal command As DbCommand, ByVal transaction As DbTransaction) As IDataReader
            PrepareCommand(command, transaction)
            Return command.ExecuteReader()
        End Function

        Public Function ExecuteScalar(ByVal commandType As CommandType, ByVal commandText As String) As Object
            ' Using disposes the connection once ExecuteScalar returns; an empty result gives
            ' Nothing and a null first cell gives DBNull.Value.
            Using con As DbConnection = CreateConnection()
                con.Open()
                Dim cmd As DbCommand = GetCommand(commandType, commandText)
                cmd.Connection = con
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteScalar(ByVal transaction As DbTransaction, ByVal commandType As CommandType, ByVal commandText As String) As Object
            Dim cmd As DbCommand = GetCommand(commandType, commandText)
            PrepareCommand(cmd, transaction)
            Return cmd.ExecuteScalar()
        End Function

        ''' <summary>
        ''' After return the command still points at the disposed connection, so reusing it needs a
        ''' call that assigns a connection again, as every execute method here does.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal command As DbCommand) As Integer
            Using con As DbConnection = CreateConnection()
                con.Open()
                command.Connection = con
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteNonQuery(ByVal command As DbCommand, ByVal transaction As DbTransaction) As Integer
            PrepareCommand(command, transaction)
            Return command.ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' Delegates to the connection-owning overload, so this form never joins a transaction.
        ''' </summary>
        Public Function ExecuteNonQuery(ByVal commandType As CommandType, ByVal commandText As String) As Integer
            Return ExecuteNonQuery(GetCommand(commandType, commandText))
        End Function

        Public Function ExecuteDataSet(ByVal command As DbCommand) As DataSet
            Dim ds As New DataSet()
            ' The single result lands in a table named Table, so callers read Tables("Table") or
            ' Tables(0).
            LoadDataSet(command, ds, "Table")
            Return ds
        End Function

        Public Function ExecuteDataSet(ByVal command As DbCommand, ByVal transaction As DbTransaction) As DataSet
            Dim ds As New DataSet()
            LoadDataSet(command, ds, "Table", transaction)
            Return ds
        End Function

        Public Function ExecuteDataSet(ByVal commandType As CommandType, ByVal commandText As String) As DataSet
            Return ExecuteDataSet(GetCommand(commandType, commandText))
        End Function

        Public Sub LoadDataSet(ByVal command As DbCommand, ByVal dataSet As DataSet, ByVal tableName As String)
            Using con As DbConnection = CreateConnection()
                command.Connection = con
                Fill(command, dataSet, New String() {tableName})
            End Using
        End Sub

        Public Sub LoadDataSet(ByVal command As DbCommand, ByVal dataSet As DataSet, ByVal tableName As String, ByVal transaction As DbTransaction)
            PrepareCommand(command, transaction)
            Fill(command, dataSet, New String() {tableName})
        End Sub

        Public Sub LoadDataSet(ByVal commandType As CommandType, ByVal commandText As String, ByVal dataSet As DataSet, ByVal tableNames() As String)
            Using con As DbConnection = CreateConnection()
                Dim cmd As DbCommand = GetCommand(commandType, commandText)
                cmd.Connection = con
                Fill(cmd, dataSet, tableNames)
            End Using
        End Sub

        ''' <summary>
        ''' Fills one table per result set: the first result goes to tableNames(0), the next to tableNames(1)...
        ''' </summary>
        Private Sub Fill(ByVal command As DbCommand, ByVal dataSet As DataSet, ByVal tableNames() As String)
            Using adapter As DbDataAdapter = GetDataAdapter()
                adapter.SelectCommand = command
                For i As Integer = 0 To tableNames.Length - 1
                    ' The adapter names result sets Table, Table1, Table2 and so on, so position i
                    ' maps to tableNames(i); e.g. {"Parts","Docs"} sends Table to Parts and Table1
                    ' to Docs, and any further result keeps its default name.
                    adapter.TableMappings.Add(If(i = 0, "Table", "Table" & i), tableNames(i))
                Next
                ' Rows are added to tables that already exist under the mapped names, so without a
                ' primary key a second fill appends rather than replaces.
                adapter.Fill(dataSet)
            End Using
        End Sub

        Public Function UpdateDataSet(ByVal dataSet As DataSet, ByVal tableName As String, ByVal insertCommand As DbCommand, ByVal updateCommand As DbCommand, ByVal deleteCommand As DbCommand, ByVal updateBehavior As UpdateBehavior) As Integer
            Using con As DbConnection = CreateConnection()
                Using adapter As DbDataAdapter = GetDataAdapter()
                    ' Missing commands are left out; the adapter throws only when a row needs one,
                    ' e.g. a deleted row while deleteCommand is Nothing.
                    For Each cmd As DbCommand In New DbCommand() {insertCommand, updateCommand, deleteCommand}
                        If cmd IsNot Nothing Then cmd.Connection = con
                    Next
                    adapter.InsertCommand = insertCommand
                    adapter.UpdateCommand = updateCommand
                    adapter.DeleteCommand = deleteCommand
                    ' Update opens the closed connection for the run and returns the count of rows
                    ' changed; each succeeded row has its changes accepted, so a failing row stops
                    ' the run with earlier rows already written.
                    Return adapter.Update(dataSet, tableName)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' For adapter commands: each row supplies the value from the named column in the given
        ''' version, e.g. Original for a key in a WHERE clause and Current for new values.
        ''' </summary>
        Public Sub AddInParameter(ByVal command As DbCommand, ByVal name As String, ByVal dbType As DbType, ByVal sourceColumn As String, ByVal sourceVersion As DataRowVersion)
            Dim p As DbParameter = AddParameter(command, name, dbType, ParameterDirection.Input)
            p.SourceColumn = sourceColumn
            p.SourceVersion = sourceVersion
        End Sub

        Public Sub AddInParameter(ByVal command As DbCommand, ByVal name As String, ByVal dbType As DbType, ByVal value As Object)
            ' Nothing is turned into DBNull.Value so the provider sends SQL NULL.
            AddParameter(command, name, dbType, ParameterDirection.Input).Value = If(value, DBNull.Value)
        End Sub

        Public Sub AddOutParameter(ByVal command As DbCommand, ByVal name As String, ByVal dbType As DbType, ByVal size As Integer)
            ' Size gives variable-length outputs such as strings a buffer length; the value is
            ' read back with GetParameterValue after the command has run.
            AddParameter(command, name, dbType, ParameterDirection.Output).Size = size
        End Sub

        Public Function GetParameterValue(ByVal command As DbCommand, ByVal name As String) As Object
            Return command.Parameters(name).Value
        End Function

        Private Function AddParameter(ByVal command As DbCommand, ByVal name As String, ByVal dbType As DbType, ByVal direction As ParameterDirection) As DbParameter
            Dim p As DbParameter = command.CreateParameter()
            p.ParameterName = name
            p.DbType = dbType
            p.Direction = direction
            ' For providers that bind placeholders by position, the order of AddParameter calls
            ' must match their order in the command text.
            command.Parameters.Add(p)
            Return p
        End Function

        Private Shared Sub PrepareCommand(ByVal command As DbCommand, ByVal transaction As DbTransaction)
            ' transaction must not be Nothing and its connection must be open; commit or rollback
            ' stays with the caller.
            command.Connection = transaction.Connection
            command.Transaction = transaction
        End Sub
    End Class

End Namespace

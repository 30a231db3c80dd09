' Exercises the data-access layer against a database location chosen once for this test class. The
' fixture points the process-wide DataDirectory at a new, empty temp folder, so the tables the
' tests create do not meet rows from other runs. Each test creates its own table with
' AccessDatabase.ExecuteNonQuery and checks rows through the Count helper. The tests cover a
' protected connection string surviving a save and reload, BaseDataSet editing and navigation,
' BaseDataReader, commit, rollback and connection closing of the global transaction, and queued
' trans tasks.
Imports System.Configuration
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

''' <summary>
''' Gives every run a new PDM.mdb: FenmeNoTrial (App.config) names |DataDirectory|\PDM.mdb.
''' </summary>
Public Class DataLayerFixture
    ''' <summary>
    ''' The folder name ends in a GUID in "N" format, 32 hex digits with no hyphens, so no earlier
    ''' run used it. The |DataDirectory| token in the FenmeNoTrial connection string is filled from
    ''' this AppDomain value.
    ''' </summary>
    Public Sub New()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "pdm" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        AppDomain.CurrentDomain.SetData("DataDirectory", dir)
    End Sub
End Class

Public Class DataLayerTests
    Implements IClassFixture(Of DataLayerFixture)

    ''' <summary>
    ''' The table name is joined straight into the SQL, so callers pass a bare table name. CInt
    ''' turns whatever numeric type the provider returns into Integer, so Assert.Equal can compare
    ''' it with integer literals.
    ''' </summary>
    Private Shared Function Count(ByVal table As String) As Integer
        Return CInt(AccessDatabase.ExecuteScalar("select count(*) from " & table))
    End Function

    <Fact>
    Public Sub LoginProtectedConnectionStringIsReadOnTheNextStart()
        ' frmLogin.ValidateLogin's steps, on a copy of this App.config; a second open reads it as the next start.
        Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = IO.Path.GetTempFileName()}
        ' The test works on a temp copy of the test host's config, so protecting and saving the
        ' section never touch the real file. GetTempFileName has already created an empty file,
        ' which is why overwrite is True.
        IO.File.Copy(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, map.ExeConfigFilename, True)
        ' The "Data Source=/app" fragment is the plain text later searched for in the saved file,
        ' to show it no longer appears in clear.
        Dim jet As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=/app" & "\" & "PDM.mdb;Jet OLEDB:Database Password=<db-password>"
        Dim config As Configuration = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
        config.ConnectionStrings.ConnectionStrings("FenmeNoTrial").ConnectionString = jet
        ' With the DPAPI provider the connectionStrings section is written encrypted on save.
        ' ForceSave makes a Modified save write the section as well.
        config.ConnectionStrings.SectionInformation.ProtectSection("DataProtectionConfigurationProvider")
        config.ConnectionStrings.SectionInformation.ForceSave = True
        config.Save(ConfigurationSaveMode.Modified)
        Assert.DoesNotContain("Data Source=/app", IO.File.ReadAllText(map.ExeConfigFilename))
        ' Reopening from disk, rather than reusing the in-memory object, makes the read go through
        ' decryption, as a later start of the application would.
        config = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
        Assert.Equal(jet, config.ConnectionStrings.ConnectionStrings("FenmeNoTrial").ConnectionString)
    End Sub

    <Fact>
    Public Sub BaseDataSetInsertsSelectsUpdatesAndDeletesAndBaseDataReaderReads()
        AccessDatabase.ExecuteNonQuery("create table crud (id integer primary key, name varchar(50))")
        Dim ds As New BaseDataSet("crud")
        ' WHERE 1=2 matches no row, so the set starts empty with only the table's columns before
        ' the first AddNew.
        ds.DbSelect("WHERE 1=2")
        For Each n As String In {"a", "b"}
            ds.AddNew()
            ds.CurrentDataRow.Item("name") = n
            ' Update runs once for each added row. A return above zero is taken as rows written.
            Assert.True(ds.Update() > 0)
        Next
        ' Reselecting with ORDER BY fixes the walk order. EOF turns true once MoveNext passes the
        ' last row, so the loop builds "a" then "b".
        ds.DbSelect("ORDER BY name")
        Dim names As String = ""
        While Not ds.EOF
            names &= ds.CurrentDataRow.Item("name")
            ds.MoveNext()
        End While
        Assert.Equal("ab", names)
        ' The first row is renamed to "c" and the last ("b") is deleted, so the reader below must
        ' return "c" as its only row.
        ds.MoveFirst()
        ds.CurrentDataRow.Item("name") = "c"
        ds.Update()
        ds.MoveLast()
        ds.DeleteCurrentDataRow()
        ds.Update()
        Dim reader As New BaseDataReader("select name from crud")
        ' AndAlso skips Read when HasRows is false. Read then moves onto the first row.
        Assert.True(reader.HasRows AndAlso reader.Read())
        Assert.Equal("c", reader("name"))
        Assert.False(reader.Read())
        reader.Close()
    End Sub

    <Fact>
    Public Sub GlobalTransactionCommitsAndRollsBack()
        AccessDatabase.ExecuteNonQuery("create table tran (name varchar(50))")
        ' The insert runs inside the global transaction, so the rollback must take it away and the
        ' count is 0.
        AccessDatabase.StartGlobalTransaction()
        AccessDatabase.ExecuteNonQuery("insert into tran (name) values ('x')")
        AccessDatabase.RollbackGlobalTransaction()
        Assert.Equal(0, Count("tran"))
        AccessDatabase.StartGlobalTransaction()
        Dim ds As New BaseDataSet("tran")
        ' The test writes CurrentDataRow straight after this call without AddNew, so it expects
        ' "DbSelectNone" to leave a row ready to fill.
        ds.DbSelect("DbSelectNone")
        ds.CurrentDataRow.Item("name") = "y"
        ds.Update()
        ' The BaseDataSet update joined the open global transaction, so the commit is what makes
        ' its row count as 1.
        AccessDatabase.CommitGlobalTransaction()
        Assert.Equal(1, Count("tran"))
    End Sub

    <Fact>
    Public Sub GlobalTransactionClosesItsConnectionWhenItEnds()
        AccessDatabase.StartGlobalTransaction()
        ' The connection is captured before the transaction ends, because the test then checks
        ' that this same object was closed.
        Dim con As System.Data.Common.DbConnection = AccessDatabase.g_transaction.Connection
        AccessDatabase.CommitGlobalTransaction()
        Assert.Equal(ConnectionState.Closed, con.State)
        ' A fresh transaction gets the same check on the rollback path.
        AccessDatabase.StartGlobalTransaction()
        con = AccessDatabase.g_transaction.Connection
        AccessDatabase.RollbackGlobalTransaction()
        Assert.Equal(ConnectionState.Closed, con.State)
    End Sub

    <Fact>
    Public Sub AValueHoldingLowerIsStoredAsTyped()
        AccessDatabase.ExecuteNonQuery("create table plant (name varchar(50))")
        AccessDatabase.ExecuteNonQuery("insert into plant (name) values ('Flower')")
        ' "Flower" contains the text "lower". Getting "FLOWER" back shows that text reached the
        ' table whole, not removed or rewritten on the way in.
        Assert.Equal("FLOWER", AccessDatabase.ExecuteScalar("select upper(name) from plant"))
    End Sub

    <Fact>
    Public Sub TransTasksRunQueuedStatementsTogether()
        AccessDatabase.ExecuteNonQuery("create table task (name varchar(50))")
        ' Between StartTransTasks and ExecuteTransTasks, ExecuteNonQuery only queues statements.
        ' ExecuteTransTasks runs them together and returns "" on success and non-empty text on
        ' failure.
        AccessDatabase.StartTransTasks()
        AccessDatabase.ExecuteNonQuery("insert into task (name) values ('x')")
        AccessDatabase.ExecuteNonQuery("insert into nosuchtable (name) values ('y')")
        ' The second insert names a table that does not exist, so the batch fails and the first
        ' insert is not kept either.
        Assert.NotEqual("", AccessDatabase.ExecuteTransTasks())
        Assert.Equal(0, Count("task"))
        AccessDatabase.StartTransTasks()
        AccessDatabase.ExecuteNonQuery("insert into task (name) values ('x')")
        ' Count still reads 0 here, so the queued insert has not run before ExecuteTransTasks.
        Assert.Equal(0, Count("task"))
        Assert.Equal("", AccessDatabase.ExecuteTransTasks())
        Assert.Equal(1, Count("task"))
    End Sub
End Class

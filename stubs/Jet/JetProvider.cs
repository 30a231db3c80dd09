// Stands in for the Microsoft Jet 4.0 OLE DB provider (Provider=Microsoft.Jet.OLEDB.4.0), which can't be had here:
// a DbProviderFactory whose connection takes the Jet connection string and opens the SQLite file it names
// through Mono.Data.Sqlite, and whose commands pass their text through JetSql on the way to SQLite.
using System;
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

namespace Jet
{
    public sealed class JetProviderFactory : DbProviderFactory
    {
        public static readonly JetProviderFactory Instance = new JetProviderFactory();

        public override DbConnection CreateConnection() { return new JetConnection(); }
        public override DbCommand CreateCommand() { return new JetCommand(); }
        public override DbParameter CreateParameter() { return new SqliteParameter(); }
        public override DbDataAdapter CreateDataAdapter() { return new JetDataAdapter(); }
        public override DbCommandBuilder CreateCommandBuilder() { return new JetCommandBuilder(); }
    }

    // One SQLite connection per file (and thread) serves every JetConnection of the program, as the one Jet engine of a program
    // served all its connections: a statement may then write while a reader of another connection is still open,
    // which Jet's page locks allowed and SQLite's file lock would refuse. A transaction begun while another is
    // open becomes a savepoint inside it.
    public class JetConnection : DbConnection
    {
        // per thread: one SqliteConnection must not be used by two threads at once (the message listener's thread reads too)
        [ThreadStatic] private static System.Collections.Generic.Dictionary<string, SqliteConnection> _files;
        private static System.Collections.Generic.Dictionary<string, SqliteConnection> Files
        {
            get { return _files ?? (_files = new System.Collections.Generic.Dictionary<string, SqliteConnection>()); }
        }
        internal static readonly System.Collections.Generic.Dictionary<SqliteConnection, int> Depth =
            new System.Collections.Generic.Dictionary<SqliteConnection, int>();
        internal SqliteConnection Inner;
        private string _jetString = "";
        private bool _open;

        static JetConnection() { JetFunctions.Register(); }

        // "Provider=...;Data Source=dir\PDM.mdb;Jet OLEDB:Database Password=..." : only the file is used; SQLite has
        // no password, and a backslash in the path is read as "/".
        public override string ConnectionString
        {
            get { return _jetString; }
            set
            {
                _jetString = value ?? "";
                var jet = new DbConnectionStringBuilder { ConnectionString = _jetString };
                object source;
                jet.TryGetValue("Data Source", out source);
                string file = Convert.ToString(source).Replace('\\', '/');
                if (file.StartsWith("|DataDirectory|", StringComparison.OrdinalIgnoreCase))
                    file = (AppDomain.CurrentDomain.GetData("DataDirectory") as string ?? AppDomain.CurrentDomain.BaseDirectory).TrimEnd('/') + "/" + file.Substring(15).TrimStart('/');
                var lite = new SqliteConnectionStringBuilder { DataSource = file, Version = 3 };
                jet.TryGetValue("Extended Properties", out source);
                if (Convert.ToString(source).IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0)
                {
                    Inner = JetExcel.Load(file);
                    lock (Depth) Depth.Add(Inner, 0);
                }
                else if (!Files.TryGetValue(lite.ConnectionString, out Inner))
                {
                    Inner = new SqliteConnection(lite.ConnectionString);
                    Files.Add(lite.ConnectionString, Inner);
                    lock (Depth) Depth.Add(Inner, 0);
                }
            }
        }

        public override string Database { get { return Inner.Database; } }
        public override string DataSource { get { return Inner.DataSource; } }
        public override string ServerVersion { get { return Inner.ServerVersion; } }
        public override ConnectionState State { get { return _open ? ConnectionState.Open : ConnectionState.Closed; } }
        public override void ChangeDatabase(string databaseName) { Inner.ChangeDatabase(databaseName); }

        public override void Open()
        {
            if (Inner.State != ConnectionState.Open) Inner.Open();
            _open = true;
        }

        public override void Close() { _open = false; }
        protected override DbProviderFactory DbProviderFactory { get { return JetProviderFactory.Instance; } }

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            lock (Depth)
            {
                int depth = Depth[Inner];
                Depth[Inner] = depth + 1;
                if (depth == 0) return new JetTransaction(this, Inner.BeginTransaction(), 0);
                Run("SAVEPOINT jet" + depth);
                return new JetTransaction(this, null, depth);
            }
        }

        internal void Run(string sql)
        {
            using (var cmd = Inner.CreateCommand()) { cmd.CommandText = sql; cmd.ExecuteNonQuery(); }
        }

        protected override DbCommand CreateDbCommand() { return new JetCommand { Connection = this }; }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Close();
            base.Dispose(disposing);
        }
    }

    public sealed class JetTransaction : DbTransaction
    {
        private readonly JetConnection _connection;
        internal readonly SqliteTransaction Inner;
        private readonly int _savepoint;
        private bool _done;

        internal JetTransaction(JetConnection connection, SqliteTransaction inner, int savepoint)
        { _connection = connection; Inner = inner; _savepoint = savepoint; }

        protected override DbConnection DbConnection { get { return _connection; } }
        public override IsolationLevel IsolationLevel { get { return IsolationLevel.Serializable; } }
        public override void Commit() { End(true); }
        public override void Rollback() { End(false); }

        private void End(bool commit)
        {
            if (_done) return;
            _done = true;
            lock (JetConnection.Depth) JetConnection.Depth[_connection.Inner] = _savepoint;
            if (Inner != null) { if (commit) Inner.Commit(); else Inner.Rollback(); }
            else _connection.Run((commit ? "" : "ROLLBACK TO jet" + _savepoint + "; ") + "RELEASE jet" + _savepoint);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && !_done) Rollback();
            base.Dispose(disposing);
        }
    }

    public sealed class JetCommand : DbCommand
    {
        private readonly SqliteCommand _inner = new SqliteCommand();
        private JetConnection _connection;
        private JetTransaction _transaction;
        private string _text = "";

        // The caller reads back the text it set; SQLite gets the rewritten form.
        public override string CommandText
        {
            get { return _text; }
            set { _text = value ?? ""; _inner.CommandText = JetSql.Rewrite(_text); }
        }

        public override int CommandTimeout { get { return _inner.CommandTimeout; } set { _inner.CommandTimeout = value; } }
        public override CommandType CommandType { get { return _inner.CommandType; } set { _inner.CommandType = value; } }
        public override UpdateRowSource UpdatedRowSource { get { return _inner.UpdatedRowSource; } set { _inner.UpdatedRowSource = value; } }
        public override bool DesignTimeVisible { get; set; }

        protected override DbConnection DbConnection
        {
            get { return _connection; }
            set { _connection = (JetConnection)value; }
        }

        protected override DbTransaction DbTransaction
        {
            get { return _transaction; }
            set { _transaction = (JetTransaction)value; }
        }

        protected override DbParameterCollection DbParameterCollection { get { return _inner.Parameters; } }
        protected override DbParameter CreateDbParameter() { return _inner.CreateParameter(); }
        public override void Cancel() { _inner.Cancel(); }
        public override void Prepare() { _inner.Prepare(); }
        public override int ExecuteNonQuery()
        {
            try { return Bound().ExecuteNonQuery(); }
            catch (SqliteException e) when (e.ErrorCode == SQLiteErrorCode.Locked)
            {
                // A reader that the code left unclosed holds its statement open on the shared connection until it is
                // collected, and SQLite drops no table while one is open; Jet's connections held no such lock on each other.
                GC.Collect();
                GC.WaitForPendingFinalizers();
                return Bound().ExecuteNonQuery();
            }
        }
        public override object ExecuteScalar() { return Bound().ExecuteScalar(); }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            var reader = Bound().ExecuteReader(behavior & ~CommandBehavior.CloseConnection);
            return new JetDataReader(reader, (behavior & CommandBehavior.CloseConnection) != 0 ? _connection : null);
        }

        private SqliteCommand Bound()
        {
            _inner.Connection = _connection == null ? null : _connection.Inner;
            _inner.Transaction = _transaction == null ? null : _transaction.Inner;
            return _inner;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _inner.Dispose();
            base.Dispose(disposing);
        }
    }

    // Jet kept dates as dates: a date column holds whatever date text the code wrote (its culture's form, or '' for
    // none), which SQLite keeps as text and Mono.Data.Sqlite can read back only in ISO form. Such a cell is read the
    // way Jet read the literal when it was written: a date in the culture's form, or Null when it is empty.
    public sealed class JetDataReader : DbDataReader
    {
        private readonly SqliteDataReader _inner;
        private readonly JetConnection _closes;

        internal JetDataReader(SqliteDataReader inner, JetConnection closes) { _inner = inner; _closes = closes; }

        public override object GetValue(int ordinal)
        {
            try { return _inner.GetValue(ordinal); }
            catch (FormatException)
            {
                DateTime d;
                string text = _inner.GetString(ordinal);
                if (DateTime.TryParse(text, System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.None, out d)) return d;
                return DBNull.Value;
            }
        }

        public override int GetValues(object[] values)
        {
            int n = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < n; i++) values[i] = GetValue(i);
            return n;
        }

        public override DateTime GetDateTime(int ordinal) { return (DateTime)GetValue(ordinal); }
        public override object this[int ordinal] { get { return GetValue(ordinal); } }
        public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }
        public override bool IsDBNull(int ordinal) { return GetValue(ordinal) is DBNull; }
        public override int Depth { get { return _inner.Depth; } }
        public override int FieldCount { get { return _inner.FieldCount; } }
        public override bool HasRows { get { return _inner.HasRows; } }
        public override bool IsClosed { get { return _inner.IsClosed; } }
        public override int RecordsAffected { get { return _inner.RecordsAffected; } }
        public override bool GetBoolean(int ordinal) { return _inner.GetBoolean(ordinal); }
        public override byte GetByte(int ordinal) { return _inner.GetByte(ordinal); }
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { return _inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override char GetChar(int ordinal) { return _inner.GetChar(ordinal); }
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) { return _inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override string GetDataTypeName(int ordinal) { return _inner.GetDataTypeName(ordinal); }
        public override decimal GetDecimal(int ordinal) { return _inner.GetDecimal(ordinal); }
        public override double GetDouble(int ordinal) { return _inner.GetDouble(ordinal); }
        public override Type GetFieldType(int ordinal) { return _inner.GetFieldType(ordinal); }
        public override float GetFloat(int ordinal) { return _inner.GetFloat(ordinal); }
        public override Guid GetGuid(int ordinal) { return _inner.GetGuid(ordinal); }
        public override short GetInt16(int ordinal) { return _inner.GetInt16(ordinal); }
        public override int GetInt32(int ordinal) { return _inner.GetInt32(ordinal); }
        public override long GetInt64(int ordinal) { return _inner.GetInt64(ordinal); }
        public override string GetName(int ordinal) { return _inner.GetName(ordinal); }
        public override int GetOrdinal(string name) { return _inner.GetOrdinal(name); }
        public override string GetString(int ordinal) { return _inner.GetString(ordinal); }
        public override DataTable GetSchemaTable() { return _inner.GetSchemaTable(); }
        public override bool NextResult() { return _inner.NextResult(); }
        public override bool Read() { return _inner.Read(); }
        public override void Close() { _inner.Close(); if (_closes != null) _closes.Close(); }
        public override System.Collections.IEnumerator GetEnumerator() { return new DbEnumerator(this); }
    }

    public class JetDataAdapter : DbDataAdapter
    {
        public event EventHandler<RowUpdatingEventArgs> RowUpdating;

        protected override void OnRowUpdating(RowUpdatingEventArgs value)
        {
            var handler = RowUpdating;
            if (handler != null) handler(this, value);
        }
    }

    // Builds the insert, update and delete commands of a JetDataAdapter from its SelectCommand.
    public sealed class JetCommandBuilder : DbCommandBuilder
    {
        // Rows are found by their key: a date cell holds the text the code wrote, which no longer equals the date
        // read back, so comparing every original value (as Jet could) would find no row.
        public JetCommandBuilder() { ConflictOption = ConflictOption.OverwriteChanges; }

        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause)
        {
            parameter.DbType = (DbType)row[SchemaTableColumn.ProviderType];
        }

        protected override string GetParameterName(int parameterOrdinal) { return "@p" + parameterOrdinal; }
        protected override string GetParameterName(string parameterName) { return "@" + parameterName; }
        protected override string GetParameterPlaceholder(int parameterOrdinal) { return "@p" + parameterOrdinal; }

        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            var jet = (JetDataAdapter)adapter;
            if (adapter == DataAdapter) jet.RowUpdating -= OnRowUpdating;
            else jet.RowUpdating += OnRowUpdating;
        }

        private void OnRowUpdating(object sender, RowUpdatingEventArgs e) { RowUpdatingHandler(e); }
    }
}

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

    public sealed class JetConnection : DbConnection
    {
        internal readonly SqliteConnection Inner = new SqliteConnection();
        private string _jetString = "";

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
                var lite = new SqliteConnectionStringBuilder { DataSource = Convert.ToString(source).Replace('\\', '/'), Version = 3 };
                Inner.ConnectionString = lite.ConnectionString;
            }
        }

        public override string Database { get { return Inner.Database; } }
        public override string DataSource { get { return Inner.DataSource; } }
        public override string ServerVersion { get { return Inner.ServerVersion; } }
        public override ConnectionState State { get { return Inner.State; } }
        public override void ChangeDatabase(string databaseName) { Inner.ChangeDatabase(databaseName); }
        public override void Open() { Inner.Open(); }
        public override void Close() { Inner.Close(); }
        protected override DbProviderFactory DbProviderFactory { get { return JetProviderFactory.Instance; } }

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            return new JetTransaction(this, Inner.BeginTransaction());
        }

        protected override DbCommand CreateDbCommand() { return new JetCommand { Connection = this }; }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Inner.Dispose();
            base.Dispose(disposing);
        }
    }

    public sealed class JetTransaction : DbTransaction
    {
        private readonly JetConnection _connection;
        internal readonly SqliteTransaction Inner;

        internal JetTransaction(JetConnection connection, SqliteTransaction inner) { _connection = connection; Inner = inner; }

        protected override DbConnection DbConnection { get { return _connection; } }
        public override IsolationLevel IsolationLevel { get { return Inner.IsolationLevel; } }
        public override void Commit() { Inner.Commit(); }
        public override void Rollback() { Inner.Rollback(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Inner.Dispose();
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
            set { _connection = (JetConnection)value; _inner.Connection = _connection == null ? null : _connection.Inner; }
        }

        protected override DbTransaction DbTransaction
        {
            get { return _transaction; }
            set { _transaction = (JetTransaction)value; _inner.Transaction = _transaction == null ? null : _transaction.Inner; }
        }

        protected override DbParameterCollection DbParameterCollection { get { return _inner.Parameters; } }
        protected override DbParameter CreateDbParameter() { return _inner.CreateParameter(); }
        public override void Cancel() { _inner.Cancel(); }
        public override void Prepare() { _inner.Prepare(); }
        public override int ExecuteNonQuery() { return _inner.ExecuteNonQuery(); }
        public override object ExecuteScalar() { return _inner.ExecuteScalar(); }
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return _inner.ExecuteReader(behavior); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _inner.Dispose();
            base.Dispose(disposing);
        }
    }

    public sealed class JetDataAdapter : DbDataAdapter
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

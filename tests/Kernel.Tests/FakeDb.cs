// Test helper: an ADO.NET provider put in place of SQL Server's in the DbProviderFactories table, so
// the kernel's own code builds its connections through DbProviderFactories as it does against SQL
// Server. Each command is answered with the table queued for the first table name its SQL names.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;

namespace Kernel.Tests
{
    public sealed class FakeDbProviderFactory : DbProviderFactory
    {
        public static readonly FakeDbProviderFactory Instance = new FakeDbProviderFactory();

        public override DbConnection CreateConnection() { return new FakeConnection(); }
        public override DbConnectionStringBuilder CreateConnectionStringBuilder() { return new SqlConnectionStringBuilder(); }
        public override DbParameter CreateParameter() { return new SqlParameter(); }
    }

    public static class FakeDatabase
    {
        private static readonly Dictionary<string, DataTable> Tables = new Dictionary<string, DataTable>();
        public static readonly List<FakeCommand> Executed = new List<FakeCommand>();
        public static readonly List<FakeConnection> Connections = new List<FakeConnection>();

        /// <summary>
        /// Points the System.Data.SqlClient row of the provider table at FakeDbProviderFactory (the
        /// .config way, remove and add, is not honoured by Mono).
        /// </summary>
        public static void Install()
        {
            DbProviderFactories.GetFactoryClasses();
            var field = typeof(DbProviderFactories).GetField("_providerTable", BindingFlags.NonPublic | BindingFlags.Static);
            if (field == null) throw new InvalidOperationException("DbProviderFactories table not found");
            var table = (DataTable)field.GetValue(null);
            var row = table.Rows.Cast<DataRow>().Single(r => (string)r["InvariantName"] == "System.Data.SqlClient");
            table.Columns["AssemblyQualifiedName"].ReadOnly = false;
            row["AssemblyQualifiedName"] = typeof(FakeDbProviderFactory).AssemblyQualifiedName;
        }

        public static void Reset()
        {
            lock (Tables) { Tables.Clear(); Executed.Clear(); Connections.Clear(); }
        }

        /// <summary>The answer to commands whose SQL names the table.</summary>
        public static void Answer(string tableName, params object[][] rows)
        {
            var table = new DataTable();
            var first = rows.FirstOrDefault();
            var names = first == null ? new string[0] : first.Cast<string>().ToArray();
            foreach (var name in names) table.Columns.Add(name.Split(':')[0], Type.GetType("System." + (name.Contains(":") ? name.Split(':')[1] : "String")));
            foreach (var row in rows.Skip(1)) table.Rows.Add(row.Select(v => v ?? DBNull.Value).ToArray());
            lock (Tables) Tables[tableName] = table;
        }

        internal static DbDataReader Read(FakeCommand command)
        {
            lock (Tables)
            {
                Executed.Add(command);
                var table = Tables.Where(t => command.CommandText.Contains(t.Key)).Select(t => t.Value).FirstOrDefault();
                return (table ?? new DataTable()).CreateDataReader();
            }
        }
    }

    public sealed class FakeConnection : DbConnection
    {
        private ConnectionState _state = ConnectionState.Closed;

        public FakeConnection() { lock (FakeDatabase.Connections) FakeDatabase.Connections.Add(this); }

        public override string ConnectionString { get; set; }
        public override string Database { get { return new SqlConnectionStringBuilder(ConnectionString).InitialCatalog; } }
        public override string DataSource { get { return new SqlConnectionStringBuilder(ConnectionString).DataSource; } }
        public override string ServerVersion { get { return "fake"; } }
        public override ConnectionState State { get { return _state; } }
        public int OpenCount { get; private set; }

        public override void Open() { _state = ConnectionState.Open; OpenCount++; }
        public override void Close() { _state = ConnectionState.Closed; }
        public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) { throw new NotSupportedException(); }
        protected override DbCommand CreateDbCommand() { return new FakeCommand { Connection = this }; }
    }

    public sealed class FakeCommand : DbCommand
    {
        private readonly SqlParameterCollection _parameters = new SqlCommand().Parameters;

        public override string CommandText { get; set; }
        public override int CommandTimeout { get; set; }
        public override CommandType CommandType { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        public override bool DesignTimeVisible { get; set; }
        protected override DbConnection DbConnection { get; set; }
        protected override DbTransaction DbTransaction { get; set; }
        protected override DbParameterCollection DbParameterCollection { get { return _parameters; } }

        public object Parameter(string name)
        {
            return _parameters.Cast<SqlParameter>().Where(p => p.ParameterName.TrimStart('@') == name).Select(p => p.Value).FirstOrDefault();
        }

        public override void Cancel() { }
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() { return new SqlParameter(); }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            if (DbConnection.State != ConnectionState.Open) throw new InvalidOperationException("connection closed");
            return FakeDatabase.Read(this);
        }

        public override int ExecuteNonQuery() { using (ExecuteDbDataReader(CommandBehavior.Default)) return 1; }
        public override object ExecuteScalar()
        {
            using (var reader = ExecuteDbDataReader(CommandBehavior.Default)) return reader.Read() ? reader.GetValue(0) : null;
        }
    }
}

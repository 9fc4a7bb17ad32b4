// Test helper: an ADO.NET provider put in place of SQL Server's in the DbProviderFactories table, so
// the framework builds its connections through DbProviderFactories as it does against SQL Server.
// Each SELECT statement of a command is answered with the rows of the first queued table that it
// names; a parameter @x keeps only the rows whose column x (or Principalx) holds its value. Other
// statements report one row affected. Every command is recorded with its parameters.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;

namespace Domain.Tests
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
            lock (Tables) { Tables.Clear(); Executed.Clear(); }
        }

        /// <summary>
        /// The rows of a table: the first array names the columns ("Name" or "Name:Int32").
        /// </summary>
        public static void Answer(string tableName, object[] columns, params object[][] rows)
        {
            var table = new DataTable(tableName);
            foreach (string name in columns)
            {
                var parts = name.Split(':');
                table.Columns.Add(parts[0], Type.GetType("System." + (parts.Length > 1 ? parts[1] : "String")));
            }
            foreach (var row in rows) table.Rows.Add(row.Select(v => v ?? DBNull.Value).ToArray());
            lock (Tables) Tables[tableName] = table;
        }

        public static IEnumerable<FakeCommand> CommandsOn(string text)
        {
            lock (Tables) return Executed.Where(c => c.CommandText.Contains(text)).ToList();
        }

        internal static DbDataReader Read(FakeCommand command)
        {
            lock (Tables)
            {
                Executed.Add(command);
                var results = command.CommandText
                    .Split(';')
                    .Where(s => Regex.IsMatch(s, @"\bSELECT\b", RegexOptions.IgnoreCase))
                    .Select(s => Answer(s, command))
                    .ToArray();
                return new DataTableReader(results.Length == 0 ? new[] { new DataTable() } : results);
            }
        }

        private static DataTable Answer(string statement, FakeCommand command)
        {
            var source = Tables
                .Select(t => new { Table = t.Value, Match = Regex.Match(statement, @"\b" + Regex.Escape(t.Key) + @"\b", RegexOptions.IgnoreCase) })
                .Where(t => t.Match.Success)
                .Select(t => new { t.Table, t.Match.Index })
                .Where(t => t.Index >= 0)
                .OrderBy(t => t.Index)
                .Select(t => t.Table)
                .FirstOrDefault();
            if (source == null)
            {
                // No queued table: an empty result (Dapper needs at least one column).
                var empty = new DataTable();
                empty.Columns.Add("Unanswered");
                return empty;
            }
            var result = source.Clone();
            foreach (DataRow row in source.Rows)
            {
                if (command.Parameters.Cast<SqlParameter>().All(p => Matches(statement, source, row, p)))
                    result.ImportRow(row);
            }
            return result;
        }

        private static bool Matches(string statement, DataTable table, DataRow row, SqlParameter parameter)
        {
            var name = parameter.ParameterName.TrimStart('@');
            if (!Regex.IsMatch(statement, "@" + Regex.Escape(name) + @"\b")) return true;
            var column = table.Columns.Cast<DataColumn>().FirstOrDefault(c =>
                string.Equals(c.ColumnName, name, StringComparison.OrdinalIgnoreCase)
                || string.Equals(c.ColumnName, "Principal" + name, StringComparison.OrdinalIgnoreCase));
            return column == null || string.Equals(Convert.ToString(row[column]), Convert.ToString(parameter.Value));
        }
    }

    public sealed class FakeConnection : DbConnection
    {
        private ConnectionState _state = ConnectionState.Closed;

        public override string ConnectionString { get; set; }
        public override string Database { get { return new SqlConnectionStringBuilder(ConnectionString).InitialCatalog; } }
        public override string DataSource { get { return new SqlConnectionStringBuilder(ConnectionString).DataSource; } }
        public override string ServerVersion { get { return "fake"; } }
        public override ConnectionState State { get { return _state; } }

        public override void Open() { _state = ConnectionState.Open; }
        public override void Close() { _state = ConnectionState.Closed; }
        public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }
        public override void EnlistTransaction(System.Transactions.Transaction transaction) { }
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

        /// <summary>The value of a parameter, named with or without '@'.</summary>
        public object Parameter(string name)
        {
            return _parameters.Cast<SqlParameter>().Where(p => p.ParameterName.TrimStart('@') == name.TrimStart('@')).Select(p => p.Value).FirstOrDefault();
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

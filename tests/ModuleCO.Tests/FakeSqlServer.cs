// Test helper: an ADO.NET provider put in place of SQL Server's in the DbProviderFactories table, so
// the framework and the CO modules build their connections through DbProviderFactories as they do
// against SQL Server. Each SELECT statement is answered with the rows of the first queued table
// that it names; an equality with a parameter keeps only the rows whose column holds its value. A stored
// procedure runs the handler queued under its name, which sets the output parameters; other
// statements report one row affected. Every command is recorded with its parameters.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;

namespace ModuleCO.Tests
{
    public sealed class FakeDbProviderFactory : DbProviderFactory
    {
        public static readonly FakeDbProviderFactory Instance = new FakeDbProviderFactory();

        public override DbConnection CreateConnection() { return new FakeConnection(); }
        public override DbConnectionStringBuilder CreateConnectionStringBuilder() { return new SqlConnectionStringBuilder(); }
        public override DbParameter CreateParameter() { return new SqlParameter(); }
    }

    public static class FakeSql
    {
        private static readonly Dictionary<string, DataTable> Tables = new Dictionary<string, DataTable>();
        private static readonly Dictionary<string, Action<FakeCommand>> Procedures = new Dictionary<string, Action<FakeCommand>>();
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
            lock (Tables) { Tables.Clear(); Procedures.Clear(); Executed.Clear(); }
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

        /// <summary>The handler that plays a stored procedure (it sets the output parameters).</summary>
        public static void Procedure(string name, Action<FakeCommand> handler)
        {
            lock (Tables) Procedures[name] = handler;
        }

        public static IList<FakeCommand> CommandsOn(string text)
        {
            lock (Tables) return Executed.Where(c => c.CommandText.Contains(text)).ToList();
        }

        /// <summary>A statement with its runs of blanks made one.</summary>
        public static string Sql(FakeCommand command)
        {
            return Regex.Replace(command.CommandText, @"\s+", " ").Trim();
        }

        internal static void Run(FakeCommand command)
        {
            Action<FakeCommand> handler;
            lock (Tables)
            {
                Executed.Add(command);
                Procedures.TryGetValue(command.CommandText, out handler);
            }
            if (command.CommandType == CommandType.StoredProcedure)
            {
                if (handler == null) throw new InvalidOperationException("no stored procedure " + command.CommandText);
                handler(command);
            }
        }

        internal static DbDataReader Read(FakeCommand command)
        {
            Run(command);
            lock (Tables)
            {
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
                .OrderBy(t => t.Match.Index)
                .Select(t => t.Table)
                .FirstOrDefault();
            if (source == null)
            {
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
            // Only an equality "field = @name" filters; the column is the field, its alias
            // ("[field] AS [alias]") or the parameter's name.
            var name = parameter.ParameterName.TrimStart('@');
            var equality = Regex.Match(statement, @"\[?(\w+)\]?\s*=\s*@" + Regex.Escape(name) + @"\b");
            if (!equality.Success) return true;
            var field = equality.Groups[1].Value;
            var alias = Regex.Match(statement, @"\[" + Regex.Escape(field) + @"\]\s+AS\s+\[(\w+)\]", RegexOptions.IgnoreCase);
            var names = new[] { field, name, alias.Success ? alias.Groups[1].Value : field };
            var column = table.Columns.Cast<DataColumn>().FirstOrDefault(c => names.Any(n => string.Equals(c.ColumnName, n, StringComparison.OrdinalIgnoreCase)));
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

        /// <summary>What ExecuteNonQuery reports for a stored procedure (-1: SET NOCOUNT ON).</summary>
        public int RowsAffected = -1;

        /// <summary>A parameter, named with or without '@'.</summary>
        public SqlParameter Param(string name)
        {
            return _parameters.Cast<SqlParameter>().FirstOrDefault(p => p.ParameterName.TrimStart('@') == name.TrimStart('@'));
        }

        /// <summary>The value of a parameter, named with or without '@'.</summary>
        public object Parameter(string name)
        {
            var parameter = Param(name);
            return parameter == null ? null : parameter.Value;
        }

        public override void Cancel() { }
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() { return new SqlParameter(); }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            if (DbConnection.State != ConnectionState.Open) throw new InvalidOperationException("connection closed");
            return FakeSql.Read(this);
        }

        public override int ExecuteNonQuery()
        {
            if (CommandType == CommandType.StoredProcedure)
            {
                FakeSql.Run(this);
                return RowsAffected;
            }
            using (ExecuteDbDataReader(CommandBehavior.Default)) return 1;
        }

        public override object ExecuteScalar()
        {
            using (var reader = ExecuteDbDataReader(CommandBehavior.Default)) return reader.Read() ? reader.GetValue(0) : null;
        }
    }
}

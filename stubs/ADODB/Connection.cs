// Stand-in for ADO's Connection (and its ConnectionClass coclass) as the Jalvotro services use it
// (038, 051): an OLE DB connection string for SQL Server (Provider=SQLOLEDB;Data Source=...;User ID=...;
// Pwd=...;Initial Catalog=...) is opened through the framework's SqlClient, and Execute returns the
// rows of the query as a Recordset.
using System;
using System.Data;
using System.Data.SqlClient;
using System.Runtime.InteropServices;

namespace ADODB
{
    public enum CursorLocationEnum
    {
        adUseServer = 2,
        adUseClient = 3,
    }

    public enum ObjectStateEnum
    {
        adStateClosed = 0,
        adStateOpen = 1,
    }

    public partial class Connection
    {
        private SqlConnection _connection;

        public CursorLocationEnum CursorLocation { get; set; } = CursorLocationEnum.adUseServer;

        /// <summary>Seconds to wait for the server (15 as in ADO).</summary>
        public int ConnectionTimeout { get; set; } = 15;

        public int CommandTimeout { get; set; } = 30;

        public int State => _connection != null && _connection.State == System.Data.ConnectionState.Open
            ? (int)ObjectStateEnum.adStateOpen
            : (int)ObjectStateEnum.adStateClosed;

        public void Open()
        {
            if (_connection != null)
            {
                throw new COMException("Operation is not allowed when the object is open.", unchecked((int)0x800A0E79));
            }
            var connection = new SqlConnection(ToSqlClient(ConnectionString, ConnectionTimeout));
            connection.Open();
            _connection = connection;
        }

        public void Close()
        {
            if (_connection == null)
            {
                throw new COMException("Operation is not allowed when the object is closed.", unchecked((int)0x800A0E78));
            }
            _connection.Dispose();
            _connection = null;
        }

        /// <summary>
        /// Runs the command text; a query's rows come back as a recordset on its first record, a
        /// statement without rows as an empty recordset.
        /// </summary>
        public Recordset Execute(string CommandText)
        {
            if (_connection == null)
            {
                throw new COMException("Operation is not allowed when the object is closed.", unchecked((int)0x800A0E78));
            }
            using (var command = new SqlCommand(CommandText, _connection) { CommandTimeout = CommandTimeout })
            {
                return Run(command, out _);
            }
        }

        /// <summary>Runs a command on the open connection: its rows as a recordset, and the rows it changed.</summary>
        internal Recordset Run(SqlCommand command, out int recordsAffected)
        {
            if (_connection == null)
            {
                throw new COMException("Operation is not allowed when the object is closed.", unchecked((int)0x800A0E78));
            }
            command.Connection = _connection;
            command.CommandTimeout = CommandTimeout;
            var recordset = new Recordset();
            using (var reader = command.ExecuteReader())
            {
                for (var i = 0; i < reader.FieldCount; i++)
                {
                    recordset.Fields.Append(reader.GetName(i), TypeOf(reader.GetFieldType(i)));
                }
                while (reader.Read())
                {
                    recordset.AddNew();
                    for (var i = 0; i < reader.FieldCount; i++)
                    {
                        recordset.Fields[i].Value = reader.GetValue(i);
                    }
                }
                reader.Close();
                recordsAffected = reader.RecordsAffected;
            }
            recordset.Open();
            return recordset;
        }

        /// <summary>
        /// The keys that SqlClient knows are kept (Data Source, User ID, Pwd, Initial Catalog and their
        /// synonyms); the OLE DB ones (Provider, OLE DB Services) are left out.
        /// </summary>
        internal static string ToSqlClient(string oleDbConnectionString, int timeout)
        {
            var builder = new SqlConnectionStringBuilder();
            foreach (var part in (oleDbConnectionString ?? "").Split(';'))
            {
                var equal = part.IndexOf('=');
                if (equal <= 0)
                {
                    continue;
                }
                var key = part.Substring(0, equal).Trim();
                var value = part.Substring(equal + 1).Trim();
                try
                {
                    builder[key] = value;
                }
                catch (ArgumentException)
                {
                    // a key of OLE DB only
                }
                catch (FormatException)
                {
                }
            }
            if (timeout > 0 && !(oleDbConnectionString ?? "").ToLowerInvariant().Contains("timeout"))
            {
                builder.ConnectTimeout = timeout;
            }
            return builder.ConnectionString;
        }

        private static DataTypeEnum TypeOf(Type type)
        {
            if (type == typeof(int)) return DataTypeEnum.adInteger;
            if (type == typeof(short) || type == typeof(byte)) return DataTypeEnum.adSmallInt;
            if (type == typeof(long)) return DataTypeEnum.adBigInt;
            if (type == typeof(double) || type == typeof(float)) return DataTypeEnum.adDouble;
            if (type == typeof(decimal)) return DataTypeEnum.adDecimal;
            if (type == typeof(DateTime)) return DataTypeEnum.adDate;
            if (type == typeof(bool)) return DataTypeEnum.adBoolean;
            return DataTypeEnum.adVarWChar;
        }
    }

    /// <summary>The coclass of the interop assembly (New ADODB.ConnectionClass).</summary>
    public class ConnectionClass : Connection
    {
    }
}

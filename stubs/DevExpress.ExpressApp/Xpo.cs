// Stand-in for the DevExpress XPO data layer as XAF uses it (not served by any registry). A data store is
// the SQL Server database of the connection string the program sets up (over SqlClient); the object spaces
// made over it read its tables.
using System.Data;
using System.Data.SqlClient;
using DevExpress.ExpressApp.DC;

namespace DevExpress.Xpo.DB
{
    public static class MSSqlConnectionProvider
    {
        /// <summary>A SQL Server connection string with SQL authentication.</summary>
        public static string GetConnectionString(string server, string userId, string password, string database)
        {
            var b = new SqlConnectionStringBuilder
            {
                DataSource = server ?? "",
                UserID = userId ?? "",
                Password = password ?? "",
                InitialCatalog = database ?? "",
                PersistSecurityInfo = true
            };
            return b.ConnectionString;
        }
    }
}

namespace DevExpress.ExpressApp.Xpo
{
    public interface IXpoDataStoreProvider
    {
        string ConnectionString { get; }
    }

    public class ConnectionStringDataStoreProvider : IXpoDataStoreProvider
    {
        public ConnectionStringDataStoreProvider(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public string ConnectionString { get; }
    }

    public class XPObjectSpace : IObjectSpace
    {
        public XPObjectSpace(IXpoDataStoreProvider dataStoreProvider, ITypesInfo typesInfo)
        {
            DataStoreProvider = dataStoreProvider;
            TypesInfo = typesInfo;
        }

        public IXpoDataStoreProvider DataStoreProvider { get; }
        public ITypesInfo TypesInfo { get; }

        /// <summary>The rows of the database table of that name.</summary>
        public DataTable GetTable(string name)
        {
            var table = new DataTable(name);
            using (var connection = new SqlConnection(DataStoreProvider.ConnectionString))
            using (var adapter = new SqlDataAdapter("SELECT * FROM " + new SqlCommandBuilder().QuoteIdentifier(name), connection))
                adapter.Fill(table);
            return table;
        }
    }

    public class XPObjectSpaceProvider : IObjectSpaceProvider
    {
        private readonly IXpoDataStoreProvider _dataStoreProvider;
        private readonly ITypesInfo _typesInfo;

        public XPObjectSpaceProvider(IXpoDataStoreProvider dataStoreProvider, ITypesInfo typesInfo, object typeInfoSource)
        {
            _dataStoreProvider = dataStoreProvider;
            _typesInfo = typesInfo;
        }

        public IObjectSpace CreateObjectSpace()
        {
            return new XPObjectSpace(_dataStoreProvider, _typesInfo);
        }
    }

    public static class XpoTypesInfoHelper
    {
        private static readonly TypesInfo Info = new TypesInfo();
        private static readonly object Source = new object();

        public static ITypesInfo GetTypesInfo() => Info;

        public static object GetXpoTypeInfoSource() => Source;
    }
}

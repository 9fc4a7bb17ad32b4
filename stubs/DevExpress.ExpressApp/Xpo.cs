// Stand-in for the DevExpress XPO data layer as XAF uses it (not served by any registry). SQL Server is
// not reachable here, so a data store is an in-memory DataSet kept per connection string: what a program
// or a test writes into ConnectionStringDataStoreProvider.GetDatabase(connectionString) is what the object
// spaces made over that connection string read.
using System.Collections.Concurrent;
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
        DataSet Database { get; }
    }

    public class ConnectionStringDataStoreProvider : IXpoDataStoreProvider
    {
        private static readonly ConcurrentDictionary<string, DataSet> Databases = new ConcurrentDictionary<string, DataSet>();

        public ConnectionStringDataStoreProvider(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public string ConnectionString { get; }

        public DataSet Database => GetDatabase(ConnectionString);

        /// <summary>The tables stored under a connection string (made empty on first use).</summary>
        public static DataSet GetDatabase(string connectionString)
        {
            return Databases.GetOrAdd(connectionString, k => new DataSet());
        }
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

        /// <summary>The stored table of that name, or Nothing.</summary>
        public DataTable GetTable(string name)
        {
            var db = DataStoreProvider.Database;
            return db.Tables.Contains(name) ? db.Tables[name] : null;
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

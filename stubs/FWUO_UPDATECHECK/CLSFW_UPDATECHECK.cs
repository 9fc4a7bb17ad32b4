// Stand-in for the VB6 COM server FWUO_UPDATECHECK (ProgId FWUO_UPDATECHECK.CLSFW_UPDATECHECK), which the
// Jalvotro services (051, 052) ask at start whether the ERP is being updated. It is handed nothing: it asks
// the ERP databases of the service that creates it (the ConnectionString0, 1, ... of its settings, password
// encrypted as the services keep it) whether an upgrade is running (dbo.FNFW_INUPGRADE(), as the services
// and 125 ask it). An error (a database that can't be reached, a wrong password) reaches the caller, as the
// COM server's error does.
using System;
using System.Configuration;
using System.Linq;
using System.Runtime.InteropServices;
using SolraDex.Interceptor.BaseLibrary;

namespace FWUO_UPDATECHECK
{
    [ProgId("FWUO_UPDATECHECK.CLSFW_UPDATECHECK")]
    public class CLSFW_UPDATECHECK
    {
        public bool isUpdating()
        {
            var crypt = new ShaCrypt("CRYPT_KEY_PLACEHOLDER");
            foreach (var setting in ConfigurationManager.ConnectionStrings.Cast<ConnectionStringSettings>()
                         .Where(s => s.Name.StartsWith("ConnectionString", StringComparison.Ordinal)))
            {
                var parts = setting.ConnectionString.Split(';').Select(part =>
                {
                    var equal = part.IndexOf('=');
                    var key = equal > 0 ? part.Substring(0, equal).Trim() : "";
                    if (!key.Equals("Pwd", StringComparison.OrdinalIgnoreCase) && !key.Equals("Password", StringComparison.OrdinalIgnoreCase))
                    {
                        return part;
                    }
                    var decrypted = crypt.DecryptData(part.Substring(equal + 1));
                    return decrypted != "" ? key + "=" + decrypted : part;
                });
                var connection = new ADODB.Connection { ConnectionString = string.Join(";", parts), ConnectionTimeout = 5 };
                try
                {
                    connection.Open();
                    var rs = connection.Execute("SELECT dbo.FNFW_INUPGRADE() AS UPDATING");
                    if (!rs.EOF && rs.Fields["UPDATING"].Value is bool updating && updating)
                    {
                        return true;
                    }
                }
                finally
                {
                    if (connection.State == (int)ADODB.ObjectStateEnum.adStateOpen)
                    {
                        connection.Close();
                    }
                }
            }
            return false;
        }
    }
}

/*
 * Sits between DrameliaServiceCom and DrameliaService. Each search or profile call builds a new
 * DrameliaService, so the environment settings are read again and the TLS setting is reassigned
 * per call. Initialize only checks that three arguments are non-empty, and it reports failure
 * through a ServerResponse rather than throwing. GetCultureByCode reads an ISO 639 value for a
 * language code from the MG52_LINGUE table.
 */
using System.Data.SqlClient;
using NLog;
using System.Data.Common;
using System.Text;
using System;
using System.Net;

namespace JalneTec
{
    /// <summary>
    /// Thin layer that builds a fresh DrameliaService for every call and holds the logger.
    /// </summary>
    public class DrameliaServiceWrap : IDrameliaServiceWrap
    {

        private bool _internalInitialized = false;
        
        /// <summary>
        /// Static, so every wrapper instance writes to the same named NLog logger.
        /// </summary>
        public static Logger _logger = LogManager.GetLogger("SolraDex.Alyante.JalneTec");

        public DrameliaServiceWrap() {
            // Allows TLS 1.0 as well, but each DrameliaService constructor then narrows this to 1.1
            // and 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        }


        public AdvancedEntitySearchResult EntitySearch(string searchText, EntitySearchFilterType? entitySearchFilterType, bool? excludeCC)
        {


            // A new service per call re-reads JALNETEC_DRAMELIA_APIKEY and JALNETEC_DRAMELIA_URI,
            // so changes to them apply from the next call on.
            IDrameliaService ws = new DrameliaService();
            return ws.EntitySearch(searchText, entitySearchFilterType, excludeCC);
        }


        public EntityProfileResult EntityProfile(string subjectId)
        {

            IDrameliaService ws = new DrameliaService();
            return ws.EntityProfile(subjectId);
        }


        public ServerResponse Initialize(string codLingua, string companyCode, string connectionStringName, string permissionContext, string usr)
        {
            if (_logger.IsDebugEnabled) _logger.Debug("Start");
            ServerResponse response = new ServerResponse();
            if (_logger.IsDebugEnabled) _logger.Debug("Passo 0");
            // Values are joined by string concatenation, so a null argument shows as an empty
            // string.
            if (_logger.IsDebugEnabled) _logger.Debug("CodLingua=" + codLingua + " companyCode="+ companyCode + " connectionStringName="+connectionStringName+ " permissionContext="+permissionContext + " usr="+usr);
            try
            {
                // Checks run in the order companyCode, connectionStringName, codLingua. Because
                // the throw jumps straight to the catch, only the first empty one is reported.
                if (string.IsNullOrEmpty(companyCode))
                {
                    throw new ArgumentNullException("companyCode", "CompanyCode null");
                }
                if (string.IsNullOrEmpty(connectionStringName))
                {
                    throw new ArgumentNullException("connectionStringName", "connectionStringName null");
                }
                if (string.IsNullOrEmpty(codLingua))
                {
                    throw new ArgumentNullException("CodLingua", "CodLingua null");
                }

                if (_logger.IsDebugEnabled) _logger.Debug("Passo 1");
            }
            catch (Exception ex)
            {
                // The failure is recorded, not rethrown: Error is set and the same text is logged
                // and returned, as "4 - <message> - <stack trace>".
                response.Error = true;
                _logger.Error(string.Format("{0} - {1} - {2}", "4", ex.Message, ex.StackTrace));
                response.AddMessage(string.Format("{0} - {1} - {2}", "4", ex.Message, ex.StackTrace));
            }
            finally
            { 
            }
            if (_logger.IsDebugEnabled) _logger.Debug("End");
            return response;
        }

        /// <summary>
        /// Returns MG52_ISO639 from the first row whose MG52_CODLINGUA equals the code, or null
        /// when none matches. connectionStringName is used directly as the connection string, not
        /// looked up by name.
        /// </summary>
        private string GetCultureByCode(string CodeLingua, string connectionStringName)
        {

            using (var conn = new SqlConnection())
            {

                string result = null;
                conn.ConnectionString = connectionStringName;

                conn.Open();
                using (var command = conn.CreateCommand())
                {
                    command.CommandText = "SELECT MG52_ISO639 FROM MG52_LINGUE WHERE MG52_CODLINGUA=@codLingua";
                    // A null code is sent as an empty string, so it matches rows with an empty
                    // code instead of failing on a parameter with no value.
                    command.Parameters.AddWithValue("@codLingua", (object)CodeLingua ?? string.Empty);
                    DbDataReader reader = command.ExecuteReader();
                    try
                    {
                        while (reader.Read())
                        {
                            // Returns on the first row read; the finally block still closes the
                            // reader and the connection.
                            result = reader.GetString(0);
                            return result; //Torno il primo che trovo
                        }
                    }
                    catch (Exception ex)
                    {
                        throw (ex);
                    }
                    finally
                    {
                        reader.Close();
                        conn.Close();
                        conn.Dispose();
                    }
                    return result;
                }

            }
            
        }

        

        /// <summary>
        /// Does nothing; DrameliaServiceCom.Terminate forwards here.
        /// </summary>
        public void Terminate()
        {
        }
    }
}

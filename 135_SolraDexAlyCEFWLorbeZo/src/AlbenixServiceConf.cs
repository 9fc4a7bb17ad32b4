/*
 * Resolves, per company, what a signature-service client needs: the auth, write and read
 * endpoints, request header values, account credentials, the document owner, the signer's fiscal
 * code and pin, and the transmitter id. Each getter loads lazily: while its backing field is empty
 * it runs a private loader that queries through the ConnectionProvider built in the first
 * constructor, caches the result, logs it at debug level and returns it. Setters just overwrite
 * the cache, so a value assigned before the first read skips the query. Endpoints and headers
 * share one loader that fills every such field at once and supplies built-in defaults, and
 * credentials also get fixed fallbacks.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.Alyante.Security;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public class AlbenixServiceConf
    {
        /// <summary>
        /// Static, so one logger taken from the framework services serves every instance.
        /// </summary>
        protected static ILogManager _logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;
        private ConnectionProvider _provider;

        private string _albenixAuthApi = null;
        private string _albenixSignatureWriteApi = null;
        private string _albenixSignatureReadApi = null;

        private string _albenixHeaderAppName = null;
        private string _albenixHeaderAppVersion = null;
        private string _albenixHeaderAppUseragent = null;
        private string _albenixHeaderCorrelationId = null;

        private string _albenixUserName = null;
        private string _albenixPassword = null;
        private string _albenixTransmitterId = null;

        /// <summary>
        /// Company id interpolated into the credential, owner, signer and transmitter queries;
        /// getWsApi does not use it.
        /// </summary>
        private int _idAziendaCorrente = 0;

        private Owner _owner = null;
        private Signer _signer = null;

        /// <summary>
        /// Hands the connection string to a new ConnectionProvider; each loader later calls Wrap on
        /// it and disposes the wrapper after its single query.
        /// </summary>
        public AlbenixServiceConf(string connectionStringNET, int idAziendaCorrente)
        {
            _provider = new ConnectionProvider();
            _provider.CreateConnection(connectionStringNET);
            _idAziendaCorrente = idAziendaCorrente;
        }

        public AlbenixServiceConf(ISession session)
        {
        }

        public string Endpoint_auth
        {
            get
            {
                // Null and empty both count as not loaded, so assigning an empty string forces a
                // reload on the next read; the value is logged on every read.
                if (String.IsNullOrEmpty(_albenixAuthApi))
                    getWsApi();
                _logger.Debug("ALBENIX_AUTH_API : {0}", _albenixAuthApi);
                return _albenixAuthApi;
            }
            set
            {
                _albenixAuthApi = value;
            }
        }

        public string Endpoint_write
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixSignatureWriteApi))
                    getWsApi();
                _logger.Debug("ALBENIX_SIGNATURE_WRITE_API : {0}", _albenixSignatureWriteApi);
                return _albenixSignatureWriteApi;
            }
            set
            {
                _albenixSignatureWriteApi = value;
            }
        }
        public string Endpoint_read
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixSignatureReadApi))
                    getWsApi();
                _logger.Debug("ALBENIX_SIGNATURE_READ_API : {0}", _albenixSignatureReadApi);
                return _albenixSignatureReadApi;
            }
            set
            {
                _albenixSignatureReadApi = value;
            }
        }

        public string AppName
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixHeaderAppName))
                    getWsApi();
                _logger.Debug("ALBENIX HEADER X-App-Name : {0}", _albenixHeaderAppName);
                return _albenixHeaderAppName;
            }
            set
            {
                _albenixHeaderAppName = value;
            }
        }

        public string AppVersion
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixHeaderAppVersion))
                    getWsApi();
                _logger.Debug("ALBENIX HEADER X-App-Version : {0}", _albenixHeaderAppVersion);
                return _albenixHeaderAppVersion;
            }
            set
            {
                _albenixHeaderAppVersion = value;
            }
        }

        public string AppUseragent
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixHeaderAppUseragent))
                    getWsApi();
                _logger.Debug("ALBENIX REQUEST UserAgent : {0}", _albenixHeaderAppUseragent);
                return _albenixHeaderAppUseragent;
            }
            set
            {
                _albenixHeaderAppUseragent = value;
            }
        }

        public string CorrelationId
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixHeaderCorrelationId))
                    getWsApi();
                _logger.Debug("ALBENIX HEADER X-Correlation-ID : {0}", _albenixHeaderCorrelationId);
                return _albenixHeaderCorrelationId;
            }
            set
            {
                _albenixHeaderCorrelationId = value;
            }
        }

        public string UserName
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixUserName))
                    getCredentials();
                _logger.Debug("ALBENIX USER NAME : {0}", _albenixUserName);
                return _albenixUserName;
            }
            set
            {
                _albenixUserName = value;
            }
        }

        public string Password
        {
            get
            {
                if (String.IsNullOrEmpty(_albenixPassword))
                    getCredentials();
                // Logs only a mask, or an empty string when no password is known, never the
                // password text.
                _logger.Debug("ALBENIX PASSWORD : {0}", String.IsNullOrEmpty(_albenixPassword) ? "" : "********");
                return _albenixPassword;
            }
            set
            {
                _albenixPassword = value;
            }
        }

        public Owner DocumentOwner
        {
            get
            {
                // Checks for null only, so an Owner assigned through the setter is returned as is,
                // even if half filled.
                if (_owner == null)
                    getDocumentOwner();
                // getDocumentOwner assigns a new Owner before querying, so _owner is non-null here
                // even when no row was read.
                _logger.Debug("ALBENIX Document Owner : kind={0}, companyName={1}, fiscalCode={2}", _owner.kind, _owner.companyName, _owner.fiscalCode);
                return _owner;
            }
            set
            {
                _owner = value;
            }
        }

        public Signer DocumentSigner
        {
            get
            {
                if (_signer == null)
                    getDocumentSigner();
                // getDocumentSigner fills only fiscalCode and pin, so the firstName and lastName
                // logged here stay null unless a caller set them.
                _logger.Debug("ALBENIX Document Signer : firstName={0}, lastName={1}, fiscalCode={2}", _signer.firstName, _signer.lastName, _signer.fiscalCode);
                return _signer;
            }
            set
            {
                _signer = value;
            }
        }

        public string TransmitterId
        {
            get
            {
                // Uses IsNullOrWhiteSpace, so a blank id also reloads; since a NULL column is
                // stored as an empty string, such an id is queried again on every read.
                if (String.IsNullOrWhiteSpace(_albenixTransmitterId))
                    getTransmitterId();
                _logger.Debug("ALBENIX TransmitterId ={0}", _albenixTransmitterId);
                return _albenixTransmitterId;
            }
            set
            {
                _albenixTransmitterId = value;
            }
        }

        /// <summary>
        /// Reads every web-service row of group 20 and maps it by code: 20 to the auth endpoint, 21
        /// to write, 22 to read. Rows with a NULL URL or another code are skipped, and a later row
        /// with the same code overwrites an earlier one. Database values also replace endpoints
        /// assigned through setters, because this loader runs whenever any header getter finds its
        /// own field empty.
        /// </summary>
        private void getWsApi()
        {
            using (var conn = _provider.Wrap())
            {
                using (var cmd = conn.Connection.CreateCommand())
                {
                    cmd.CommandText = "SELECT CGW1_CODICE, CGW1_URL FROM CGW1_WEBSERVICE WHERE CGW1_CODICE_CGW0 = 20 ";
                    _logger.Trace(cmd.CommandText);
                    using (var rs = cmd.ExecuteReader())
                    {
                        // A read error is logged and swallowed, keeping whatever fields were read
                        // so far; the defaults below then fill the rest.
                        try
                        {
                            while (rs.Read())
                            {
                                if (!rs.IsDBNull(1))
                                {
                                    if (rs.GetInt32(0) == 20)
                                        _albenixAuthApi = rs.GetString(1);
                                    if (rs.GetInt32(0) == 21)
                                        _albenixSignatureWriteApi = rs.GetString(1);
                                    if (rs.GetInt32(0) == 22)
                                        _albenixSignatureReadApi = rs.GetString(1);
                                }
                            }
                        }
                        catch (Exception e)
                        {
                            _logger.Error(e.Message + " - " + e.StackTrace);
                            _logger.Error("Errore nel reperimento codici ISO della lingua");
                        }
                        finally
                        {
                            rs.Close();
                        }
                    }
                }
            }
            // These fallbacks run whatever the query found, so every endpoint and header field is
            // non-empty once getWsApi returns normally.
            if (String.IsNullOrEmpty(_albenixAuthApi))
                _albenixAuthApi = "https://auth-service-test.example/api";
            if (String.IsNullOrEmpty(_albenixSignatureWriteApi))
                _albenixSignatureWriteApi = "https://signature-write-test.example/api";
            if (String.IsNullOrEmpty(_albenixSignatureReadApi))
                _albenixSignatureReadApi = "https://signature-read-test.example/api";
            if (String.IsNullOrEmpty(_albenixHeaderAppName))
                _albenixHeaderAppName = "<ALBENIX_APP_NAME>";
            if (String.IsNullOrEmpty(_albenixHeaderAppVersion))
            {
                // Looks for a file named VERSIONESETUP in the ../EXE/ folder relative to the
                // directory of the executing assembly; a missing file is only logged.
                string mitFagileName = Path.Combine(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "../EXE/"), "VERSIONESETUP");
                Dictionary<string, string> storedInfo = new Dictionary<string, string>();
                if (File.Exists(mitFagileName))
                {
                    foreach (string line in File.ReadAllLines(mitFagileName))
                    {
                        try
                        {
                            // Keeps key=value lines and skips empty lines and lines starting with
                            // '['. The key is trimmed and lower-cased, the value is trimmed, and
                            // text after a second '=' is lost, so 'VersioneSetup = 1.2=x' stores
                            // versionesetup -> 1.2.
                            if (!String.IsNullOrEmpty(line) && !line[0].Equals('[') && line.Contains("="))
                                if (!String.IsNullOrEmpty(line.Split('=')[0]))
                                    storedInfo.Add(line.Split('=')[0].Trim().ToLower(), line.Split('=')[1].Trim());
                        }
                        catch (Exception e)
                        {
                            // A repeated key makes Dictionary.Add throw; the error is logged and
                            // that line is skipped, so the first occurrence wins.
                            _logger.Error("AlbenixSignConfiguration: ", e);
                        }
                    }
                }
                else
                    _logger.Error("AlbenixSignConfiguration: File {0} not found", mitFagileName);

                // Defaults keep the lookup below from throwing KeyNotFoundException; with neither
                // key found the header reads "00.00.00 " with a trailing space, and
                // versionesetup=1.2 with buildsetup=345 gives "1.2 345".
                if (!storedInfo.ContainsKey("versionesetup"))
                    storedInfo["versionesetup"] = "00.00.00";
                if (!storedInfo.ContainsKey("buildsetup"))
                    storedInfo["buildsetup"] = "";

                _albenixHeaderAppVersion = string.Format("{0} {1}", storedInfo["versionesetup"], storedInfo["buildsetup"]);
            }
            if (String.IsNullOrEmpty(_albenixHeaderAppUseragent))
                _albenixHeaderAppUseragent = "Alyante";
            if (String.IsNullOrEmpty(_albenixHeaderCorrelationId))
                _albenixHeaderCorrelationId = "<ALBENIX_CORRELATION_ID>";
        }

        /// <summary>
        /// Reads username and password for group 20 and the current company; if several rows match,
        /// the last one read wins. The password column is trimmed and passed through
        /// PasswordStorage.XORDecrypt before it is cached.
        /// </summary>
        private void getCredentials()
        {
            using (var conn = _provider.Wrap())
            {
                using (var cmd = conn.Connection.CreateCommand())
                {
                    cmd.CommandText = $"SELECT CGW2_USERNAME, CGW2_PASSWORD FROM CGW2_WEBACCOUNT WHERE CGW2_CODICE_CGW0 = 20 AND CGW2_DITTA_CG18 = {_idAziendaCorrente}";
                    _logger.Trace(cmd.CommandText);
                    using (var rs = cmd.ExecuteReader())
                    {
                        try
                        {
                            while (rs.Read())
                            {
                                if (!rs.IsDBNull(0))
                                    _albenixUserName = rs.GetString(0);
                                if (!rs.IsDBNull(1))
                                    _albenixPassword = new PasswordStorage().XORDecrypt((rs.GetString(1)).Trim());
                            }
                        }
                        catch (Exception e)
                        {
                            // Errors in the loop are logged and swallowed; the fallbacks below
                            // still apply.
                            _logger.Error(e.Message + " - " + e.StackTrace);
                        }
                        finally
                        {
                            rs.Close();
                        }
                    }
                }
            }
            //Temporaneamente si mette una user name statica in caso non si sia riusciti a leggerla dal database
            if (String.IsNullOrEmpty(_albenixUserName))
                _albenixUserName = "<ALBENIX_TEST_USERNAME>";
            // Username and password fall back independently, so a row with a name but a NULL
            // password yields the stored name with the fixed password fallback.
            if (String.IsNullOrEmpty(_albenixPassword))
                _albenixPassword = "<ALBENIX_TEST_PASSWORD>";
        }

        private void getDocumentOwner()
        {
            // Created with kind "company" before querying, so with no row, or a failing read, the
            // getter still returns an owner with only kind set.
            _owner = new Owner { kind = "company" };
            using (var conn = _provider.Wrap())
            {
                using (var cmd = conn.Connection.CreateCommand())
                {
                    // The LEFT JOINs keep the company row even without a matching registry row;
                    // its columns then come back NULL and the owner fields stay unset.
                    cmd.CommandText = $"SELECT CG16_RAGSOANAG, CG16_CODFISCALE FROM [CG18_ANADITTABASE] LEFT JOIN [CG16_ANAGGEN] ON CG18_CODICE_CG16 = CG16_CODICE LEFT JOIN [CG25_ANADITTAGEST] ON CG25_DITTA_CG18 = CG18_DITTA WHERE CG18_DITTA = {_idAziendaCorrente}";
                    _logger.Trace(cmd.CommandText);
                    using (var rs = cmd.ExecuteReader())
                    {
                        try
                        {
                            while (rs.Read())
                            {
                                // Blank or NULL values leave the field unset instead of storing
                                // whitespace; with several rows, the last non-blank value wins.
                                if (!rs.IsDBNull(0) && !String.IsNullOrWhiteSpace(rs.GetString(0)))
                                    _owner.companyName = rs.GetString(0);
                                if (!rs.IsDBNull(1) && !String.IsNullOrWhiteSpace(rs.GetString(1)))
                                    _owner.fiscalCode = rs.GetString(1);
                            }
                        }
                        catch (Exception e)
                        {
                            _logger.Error(e.Message + " - " + e.StackTrace);
                        }
                        finally
                        {
                            rs.Close();
                        }
                    }
                }
            }
        }

        private void getDocumentSigner()
        {
            _signer = new Signer();
            using (var conn = _provider.Wrap())
            {
                using (var cmd = conn.Connection.CreateCommand())
                {
                    // Filters by company only, so every account row of the company is read and the
                    // last one sets fiscal code and pin; RTRIM strips trailing blanks from the
                    // fiscal code.
                    cmd.CommandText = $"select RTRIM(CGW2_CODFISCFIRM), CGW2_PINFIRM from CGW2_WEBACCOUNT where CGW2_DITTA_CG18 = {_idAziendaCorrente}";
                    _logger.Trace(cmd.CommandText);
                    using (var rs = cmd.ExecuteReader())
                    {
                        try
                        {
                            while (rs.Read())
                            {
                                // NULL columns become empty strings, so both fields are non-null
                                // after any row; the pin is trimmed and decrypted the same way as
                                // the password.
                                _signer.fiscalCode = rs.IsDBNull(0) ? "" : rs.GetString(0);
                                _signer.pin = rs.IsDBNull(1) ? "" : new PasswordStorage().XORDecrypt(rs.GetString(1).Trim());
                            }
                        }
                        catch (Exception e)
                        {
                            _logger.Error(e.Message + " - " + e.StackTrace);
                        }
                        finally
                        {
                            rs.Close();
                        }
                    }
                }
            }
        }

        private void getTransmitterId()
        {
            using (var conn = _provider.Wrap())
            {
                using (var cmd = conn.Connection.CreateCommand())
                {
                    // The company's fiscal code column serves as the transmitter id; because of
                    // the inner join, a missing registry row returns nothing and the field stays
                    // as it was, so the next read queries again.
                    cmd.CommandText = $"select CG16_CODFISCALE PIVA from CG18_ANADITTABASE inner join CG16_ANAGGEN on CG16_CODICE = CG18_CODICE_CG16 where CG18_DITTA = {_idAziendaCorrente}";
                    _logger.Trace(cmd.CommandText);
                    using (var rs = cmd.ExecuteReader())
                    {
                        try
                        {
                            while (rs.Read())
                                _albenixTransmitterId = rs.IsDBNull(0) ? "" : rs.GetString(0);
                        }
                        catch (Exception e)
                        {
                            _logger.Error(e.Message + " - " + e.StackTrace);
                        }
                        finally
                        {
                            rs.Close();
                        }
                    }
                }
            }
        }
    }
}

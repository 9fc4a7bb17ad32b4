/*
 * Wraps a set of remote invoice services for COM callers. Login exchanges the username and
 * password for a security token through a ticket and digest handshake, and it keeps the token in a
 * field that every later call sends with the username. Each call builds its own channel from the
 * XML held in ConfigXML and a fixed endpoint name. The calls upload invoice files, read an
 * invoice's status, download the signed file and the SdI message files, and search invoices by
 * file name or by status change time. No public method throws: failures are written as text to the
 * ref error argument, and outputs that were not reached keep the values the caller passed in.
 */
using System;
using System.Linq;
using System.Text;
using System.IO;
using System.Security.Cryptography;
using System.Runtime.InteropServices;
using System.ServiceModel;
using System.Dynamic;
using BRALAZA.FEPA_UserAuthentication;
using BRALAZA.FEPA_ServizioFEAttiva;
using BRALAZA.FEPA_FileTransfer;

namespace BRALAZA
{
    /// <summary>
    /// With ClassInterfaceType.None, COM clients see only the members of _ICLS_FEPAWS. Results go
    /// back through ref parameters, not return values.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]    
    public class PELLATEC_FEPAWS : _ICLS_FEPAWS
    {
        #region "Members"
        private string username = "";
        private string password = "";
        private string configurationXML = "";
        /// <summary>
        /// Null until Login succeeds. Calls made before that send a null token. Nothing in this
        /// class clears it, so later calls keep using the last token issued.
        /// </summary>
        private string SecurityToken = null;
        #endregion

        #region "Properties"
        public string Username { get => username; set => username = value; }
        public string Password { get => password; set => password = value; }
        public string ConfigXML 
        { 
            get => configurationXML; 
            set 
            {
                // Setting ConfigXML first runs Terminate, which deletes BRALAZA.xml from the temp
                // folder. Endpoints built after this read the new value.
                Terminate();
                configurationXML = value;
            }
        }
        #endregion

        #region "Methods"
        /// <summary>
        /// Runs a two-step handshake on one channel: GetTicket returns a ticket and the client IP
        /// address the service sees, then DigestAuthentication checks a digest built from them. On
        /// success it fills the token and the service version. error is assigned only in the catch
        /// blocks, so after a successful call it keeps whatever value the caller passed in.
        /// </summary>
        public void Login(ref string versioneservizio, ref string token, ref string error) 
        {
            try
            {
                string endpointName = "httpEndpoint_IUserAuthentication";
                ConfigurableServiceEndpoint endpoint = new ConfigurableServiceEndpoint(typeof(IUserAuthentication), configurationXML, endpointName);
                ChannelFactory<IUserAuthentication> factory = new ChannelFactory<IUserAuthentication>(endpoint);
                IUserAuthentication client = factory.CreateChannel();

                // Only the username is sent here. The password never leaves the client and only
                // enters the digest as a hash.
                TicketOutputDC ticketOut = client.GetTicket(new FEPA_UserAuthentication.BaseUserIdentityInputDC { Username = username });

                //Caclcolo SHA1
                string passwordSha1 = CalculateSHA1(username.ToLower() + password.ToLower());
                // Both hashes are 40-character hex strings. CalculateSHA1 already emits uppercase
                // digits, so ToUpper leaves passwordSha1 as it is. The username is lowercased in
                // both hashes, so its case does not affect the digest.
                string Digest = CalculateSHA1(username.ToLower() + ticketOut.ClientIPAddress + passwordSha1.ToUpper() + ticketOut.Ticket);

                AuthenticationOutputDC autOut = client.DigestAuthentication(new DigestAuthenticationInputDC { Digest = Digest, Ticket = ticketOut.Ticket, UserName = username });

                // The same token is kept in the field for later calls and returned to the caller.
                SecurityToken = autOut.UserIdentity.SecurityToken;
                versioneservizio = autOut.ServiceInfo.ServiceVersion;
                token = autOut.UserIdentity.SecurityToken;

            }
            catch (FaultException ex)
            {
                // SubCode may be null. The ?. then yields null, which concatenates as empty text.
                error = "Code: " + ex.Code + "- SubCode: " + ex.Code.SubCode?.Name + " - Reason:" + ex.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }
        /// <summary>
        /// Reads the whole local file into memory and uploads it over the MTOM endpoint with the
        /// caller's annotation. NomeFile is the name sent as UserFileName, which is the field
        /// RecuperaDatiFileWS searches on. It is independent of the local path. On success
        /// IDFattura receives the service's invoice id.
        /// </summary>
        public void InvioFile(string PercorsoFileCompleto, string NomeFile, string Annotazioni, ref int IDFattura, ref string error)
        {
            try
            {
                string endpointName = "httpMTOMEndpoint_IFileTransfer";
                string NomeFileCompleto = PercorsoFileCompleto;
                ConfigurableServiceEndpoint endpoint = new ConfigurableServiceEndpoint(typeof(IFileTransfer), configurationXML, endpointName);
                ChannelFactory<IFileTransfer> factory = new ChannelFactory<IFileTransfer>(endpoint);
                IFileTransfer client = factory.CreateChannel();

                string fileUploadName = NomeFile;

                UploadFEOutputDC outputUploadFE = client.UploadFE(new UserIdentityInputDC
                {
                    SecurityToken = SecurityToken,
                    Username = username
                },
                new UploadFEInputDC
                {
                    File = File.ReadAllBytes(NomeFileCompleto),
                    UserAnnotation = Annotazioni,
                    UserFileName = fileUploadName
                });

                IDFattura = outputUploadFE.IdFattura;

                client = null;
            }
            catch (FaultException ex)
            {
                error = "Code: " + ex.Code + "- SubCode: " + ex.Code.SubCode?.Name + " - Reason:" + ex.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }
        /// <summary>
        /// Reads one invoice by id. Stato is always set on success. The file name and the optional
        /// signed-file download happen only once the status id reaches 4904.
        /// </summary>
        public void InfoFattura(int IDFattura, ref string Stato, ref string NomeFileWS, ref string error, int DownloadFile, ref byte[] FileFirmato)
        {
            try
            {
                string endpointName = "httpEndpoint_IServizioFEAttiva";
                ConfigurableServiceEndpoint endpoint = new ConfigurableServiceEndpoint(typeof(IServizioFEAttiva), configurationXML, endpointName);
                ChannelFactory<IServizioFEAttiva> factory = new ChannelFactory<IServizioFEAttiva>(endpoint);
                IServizioFEAttiva client = factory.CreateChannel();

                GetFEOutputDC outputGetFE = client.GetFE(new UserIdentityInputDC
                {
                    SecurityToken = SecurityToken,
                    Username = username
                },
                IDFattura);

                Stato = outputGetFE.InfoFE.StatusName;

                // Below 4904, NomeFileWS and FileFirmato keep the values the caller passed in.
                if (outputGetFE.InfoFE.IdStatus >= 4904)
                {
                    // Replace removes every ".p7m" in the name, for example "IT01_abc.xml.p7m"
                    // becomes "IT01_abc.xml".
                    NomeFileWS = outputGetFE.InfoFE.FileName.Replace(".p7m","");                    
                    // Only the value 1 triggers the download. Any other value skips it.
                    if (DownloadFile == 1)
                    {
                        //Scarico il file firmato
                        string endpointName1 = "httpMTOMEndpoint_IFileTransfer";
                        ConfigurableServiceEndpoint endpoint1 = new ConfigurableServiceEndpoint(typeof(IFileTransfer), configurationXML, endpointName1);
                        ChannelFactory<IFileTransfer> factory1 = new ChannelFactory<IFileTransfer>(endpoint1);
                        IFileTransfer client1 = factory1.CreateChannel();

                        // The second channel goes to the file-transfer endpoint. IdObject is the
                        // invoice id and IdDoc is 3.
                        DownloadFileOutputDC outputDownloadFile = client1.DownloadFile(new UserIdentityInputDC
                        {
                            SecurityToken = SecurityToken,
                            Username = username
                        },
                        new DownloadFileInputDC
                        {
                            IdObject = IDFattura,
                            IdDoc = 3
                        });
                        // A null File leaves FileFirmato with the caller's value, not with null.
                        if (outputDownloadFile.File != null)
                        {
                            FileFirmato = outputDownloadFile.File;
                        }
                        client1 = null;
                    }
                }
                client = null;
            }
            catch (FaultException ex)
            {
                error = "Code: " + ex.Code + "- SubCode: " + ex.Code.SubCode?.Name + " - Reason:" + ex.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }
        /// <summary>
        /// Finds an invoice by the exact name it was uploaded under, joined by AND with IdStatus
        /// &gt;= 0. It asks for only the first page of 10 and reports the first match.
        /// </summary>
        public void RecuperaDatiFileWS(string NomeFile, ref int IDFattura, ref string Stato, ref string NomeFileWS, ref string DataInvio, ref string error)
        {
            try
            {
                string endpointName = "httpEndpoint_IServizioFEAttiva";
                ConfigurableServiceEndpoint endpoint = new ConfigurableServiceEndpoint(typeof(IServizioFEAttiva), configurationXML, endpointName);
                ChannelFactory<IServizioFEAttiva> factory = new ChannelFactory<IServizioFEAttiva>(endpoint);
                IServizioFEAttiva client = factory.CreateChannel();

                //Definizione criteri di ricerca
                SearchClauseDC fileNameClause = new SearchClauseDC
                {
                    Op = SearchClauseOperator.Equal,
                    Args = new SearchClauseArgumentDC[2] {
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.FieldName, ArgValue="UserFileName"},
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.StringValue, ArgValue=NomeFile}
                    }
                };

                // IdStatus >= 0 is joined by AND with the file-name match in searchExpression.
                SearchClauseDC statusClause = new SearchClauseDC
                {
                    Op = SearchClauseOperator.GreaterEqual,
                    Args = new SearchClauseArgumentDC[2] {
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.FieldName, ArgValue="IdStatus"},
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.IntValue, ArgValue=0}
                    }
                };

                SearchExpressionDC searchExpression = new SearchExpressionDC
                {
                    SearchClause = new SearchClauseDC
                    {
                        Op = SearchClauseOperator.AND,
                        Args = new SearchClauseArgumentDC[2] {
                            new SearchClauseArgumentDC {ArgType = SearchClauseArgType.InnerSearchClause, ArgValue = fileNameClause},
                            new SearchClauseArgumentDC {ArgType = SearchClauseArgType.InnerSearchClause, ArgValue = statusClause}
                        }
                    }
                };

                SearchFEInputDC inputSearchFE = new SearchFEInputDC 
                {
                    SearchExpression = searchExpression,
                    PageSize=10,
                    PageNumber=1
                };

                UserIdentityInputDC inputUserIdentity = new UserIdentityInputDC 
                {
                    SecurityToken = SecurityToken, 
                    Username = username,
                    Options= new NameValueDC[] {
                            new NameValueDC() {
                                // This NameValue option is passed through to SearchFE unchanged.
                                Name="Echo",
                                Value="SearchExpression"
                            }
                        }
                };

                SearchFEOutputDC outputSearchFE= client.SearchFE(inputUserIdentity, inputSearchFE);
                // The outputs are cleared only after SearchFE returns. A failed call keeps the
                // caller's old values, while a successful search with no match returns 0 and
                // nulls.
                IDFattura = 0;
                Stato = null;
                NomeFileWS = null;
                DataInvio = null;

                // Count() is the LINQ extension. If ElencoInfoFE is null it throws
                // ArgumentNullException, which ends up in error.
                int ret = outputSearchFE.ElencoInfoFE.Count();

                if (ret > 0)
                {
                    IDFattura = outputSearchFE.ElencoInfoFE[0].IdFattura;
                    Stato = outputSearchFE.ElencoInfoFE[0].StatusName;
                    NomeFileWS = outputSearchFE.ElencoInfoFE[0].FileName;
                    // As in InfoFattura, every ".p7m" in the name is removed.
                    NomeFileWS = NomeFileWS.Replace(".p7m", "");
                    DataInvio = outputSearchFE.ElencoInfoFE[0].DataOraSpedizioneSdI.ToString();
                }

                client = null;
            }
            catch (FaultException ex)
            {
                error = "Code: " + ex.Code + "- SubCode: " + ex.Code.SubCode?.Name + " - Reason:" + ex.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }
        /// <summary>
        /// Collects the ids of all invoices whose DateChangeStatus is at or after the given time
        /// and whose IdStatus is &gt;= 0. It walks every result page.
        /// </summary>
        public void RecuperaAggiornamenti(DateTime DataUltimoAggiornamento, ref int[] ElencoFile, ref int NumFileModificati, ref string error)
        {
            try
            {
                string endpointName = "httpEndpoint_IServizioFEAttiva";
                ConfigurableServiceEndpoint endpoint = new ConfigurableServiceEndpoint(typeof(IServizioFEAttiva), configurationXML, endpointName);
                ChannelFactory<IServizioFEAttiva> factory = new ChannelFactory<IServizioFEAttiva>(endpoint);
                IServizioFEAttiva client = factory.CreateChannel();

                //Definizione criteri di ricerca
                SearchClauseDC changedSinceClause = new SearchClauseDC
                {
                    Op = SearchClauseOperator.GreaterEqual,
                    Args = new SearchClauseArgumentDC[2] {
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.FieldName, ArgValue="DateChangeStatus"},
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.DateTimeValue, ArgValue= new DateTime(DataUltimoAggiornamento.Year, DataUltimoAggiornamento.Month, DataUltimoAggiornamento.Day, DataUltimoAggiornamento.Hour, DataUltimoAggiornamento.Minute, DataUltimoAggiornamento.Second) }
                    }
                };

                // The DateChangeStatus bound in changedSinceClause is rebuilt from its parts. This drops
                // milliseconds and gives DateTimeKind.Unspecified, e.g. 10:15:30.750 is sent as
                // 10:15:30.
                SearchClauseDC statusClause = new SearchClauseDC
                {
                    Op = SearchClauseOperator.GreaterEqual,
                    Args = new SearchClauseArgumentDC[2] {
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.FieldName, ArgValue="IdStatus"},
                        new SearchClauseArgumentDC {ArgType = SearchClauseArgType.IntValue, ArgValue=0}
                    }
                };

                SearchExpressionDC searchExpression = new SearchExpressionDC
                {
                    SearchClause = new SearchClauseDC
                    {
                        Op = SearchClauseOperator.AND,
                        Args = new SearchClauseArgumentDC[2] {
                            new SearchClauseArgumentDC {ArgType = SearchClauseArgType.InnerSearchClause, ArgValue = changedSinceClause},
                            new SearchClauseArgumentDC {ArgType = SearchClauseArgType.InnerSearchClause, ArgValue = statusClause}
                        }
                    }
                };

                SearchFEInputDC inputSearchFE = new SearchFEInputDC
                {
                    SearchExpression = searchExpression,
                    PageSize = 10,
                    PageNumber = 1
                };

                UserIdentityInputDC inputUserIdentity = new UserIdentityInputDC
                {
                    SecurityToken = SecurityToken,
                    Username = username,
                    Options = new NameValueDC[] {
                            new NameValueDC() {
                                Name="Echo",
                                Value="SearchExpression"
                            }
                        }
                };

                // This first call is used only for PageCount. The loop below asks for page 1
                // again.
                SearchFEOutputDC outputSearchFE = client.SearchFE(inputUserIdentity, inputSearchFE);
                int Ncont = 0;
                // Fixed buffer of 10000 ids. A 10001st id throws IndexOutOfRangeException, which
                // ends up in error. ElencoFile and NumFileModificati then keep their old values.
                int[] ElencoFileTemp = new int[10000];
                // Pages are numbered from 1. With PageCount 0 the loop is skipped and an empty
                // array is returned.
                for (int index = 1; index <= outputSearchFE.PageCount; index++)
                {
                    SearchFEInputDC pageInputSearchFE = new SearchFEInputDC
                    {
                        SearchExpression = searchExpression,
                        PageSize = 10,
                        PageNumber = index
                    };                    
                    SearchFEOutputDC pageOutputSearchFE = client.SearchFE(inputUserIdentity, pageInputSearchFE);
                    foreach (InfoFEDC elem in pageOutputSearchFE.ElencoInfoFE)
                    {                        
                        ElencoFileTemp[Ncont] = elem.IdFattura;                        
                        Ncont++;

                    }

                }
                NumFileModificati = Ncont;
                // Trims the buffer to the ids found, for example pages of 10, 10 and 4 give Ncont
                // 24 and a 24-element array.
                Array.Resize(ref ElencoFileTemp, NumFileModificati);
                ElencoFile = ElencoFileTemp;
                client = null;
            }
            catch (FaultException ex)
            {
                error = "Code: " + ex.Code + "- SubCode: " + ex.Code.SubCode?.Name + " - Reason:" + ex.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }
        /// <summary>
        /// Reads an invoice, then downloads each of its SdI messages (IdDoc 2) and writes each one
        /// into filePath. A failure midway leaves the files already written on disk.
        /// </summary>
        public void LeggiMessaggiSDI(int IDFattura, string filePath, ref string error)
        {
            try
            {
                string endpointName = "httpEndpoint_IServizioFEAttiva";
                ConfigurableServiceEndpoint endpoint = new ConfigurableServiceEndpoint(typeof(IServizioFEAttiva), configurationXML, endpointName);
                ChannelFactory<IServizioFEAttiva> factory = new ChannelFactory<IServizioFEAttiva>(endpoint);
                IServizioFEAttiva client = factory.CreateChannel();

                GetFEOutputDC outputGetFE = client.GetFE(new UserIdentityInputDC
                        {
                            SecurityToken = SecurityToken,
                            Username = username
                        },
                        IDFattura);

                string endpointName1 = "httpMTOMEndpoint_IFileTransfer";
                ConfigurableServiceEndpoint endpoint1 = new ConfigurableServiceEndpoint(typeof(IFileTransfer), configurationXML, endpointName1);
                ChannelFactory<IFileTransfer> factory1 = new ChannelFactory<IFileTransfer>(endpoint1);
                IFileTransfer client1 = factory1.CreateChannel();

                DownloadFileOutputDC outputDownloadFile = null;
                // A null ElencoMessaggiSdI throws NullReferenceException here, which ends up in
                // error.
                if (outputGetFE.InfoFE.ElencoMessaggiSdI.Length>0)
                {
                    foreach (MessaggioSdIDC singoloelem in outputGetFE.InfoFE.ElencoMessaggiSdI)
                    {
                        outputDownloadFile = client1.DownloadFile(new UserIdentityInputDC
                        {
                            SecurityToken = SecurityToken,
                            Username = username
                        },
                        new DownloadFileInputDC
                        {
                            IdObject = singoloelem.IdObject,
                            IdDoc = 2   //2 - Flusso SDI
                        });
                        // Takes the second entry of FileList. A message with fewer than two
                        // entries throws, which ends the loop. The download above has already run
                        // by then.
                        string fileName = singoloelem.FileList[1].FileName;
                        // A blank name skips the write, so that message is downloaded but not
                        // saved.
                        if (!string.IsNullOrWhiteSpace(fileName))
                        {
                            // ResolvePathInFolder throws if the service's file name would land
                            // outside filePath.
                            File.WriteAllBytes(ResolvePathInFolder(filePath, fileName), outputDownloadFile.File);
                        }
                    }                    
                }

                client = null;
            }
            catch (FaultException ex)
            {
                error = "Code: " + ex.Code + "- SubCode: " + ex.Code.SubCode?.Name + " - Reason:" + ex.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }
        /// <summary>
        /// Deletes BRALAZA.xml from the user's temp folder and ignores every error. The read-only
        /// flag is cleared first because File.Delete fails on a read-only file. The token and
        /// configuration are left unchanged.
        /// </summary>
        public void Terminate()
        {
            try
            {
                if (File.Exists(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BRALAZA.xml")))
                {
                    System.IO.FileInfo fi = new System.IO.FileInfo(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BRALAZA.xml"));
                    fi.IsReadOnly = false;
                    File.Delete(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BRALAZA.xml"));
                }
            }
            catch { }
        }
        #endregion

        #region "Support"
        /// <summary>
        /// Turns fileName into a full path under folder, or throws InvalidDataException. An empty
        /// folder means the current directory, and a null folder throws in GetFullPath.
        /// </summary>
        private static string ResolvePathInFolder(string folder, string fileName)
        {
            string baseDir = System.IO.Path.GetFullPath(folder == "" ? "." : folder);
            // GetFullPath resolves ".." segments. If fileName is rooted, Combine returns fileName
            // itself, so the prefix check below still applies to it.
            string target = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, fileName));
            // The trailing separator stops a sibling folder from passing, so "C:\out" accepts
            // "C:\out\a.xml" but rejects "C:\outer\a.xml".
            string prefix = baseDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) ? baseDir : baseDir + System.IO.Path.DirectorySeparatorChar;
            // The comparison ignores case. For example, folder "C:\out" and name "..\x.xml" give
            // "C:\x.xml", which is rejected.
            if (!target.StartsWith(prefix, StringComparison.OrdinalIgnoreCase))
            {
                throw new InvalidDataException("File name outside of target folder: " + fileName);
            }
            return target;
        }
        /// <summary>
        /// Returns the SHA-1 of s as 40 uppercase hex digits, two per byte of the 20-byte hash.
        /// </summary>
        private static string CalculateSHA1(string s)
        {
            using(SHA1Managed sha1 = new SHA1Managed())
            {
                // ISO-8859-1 maps each character to one byte. Characters outside Latin-1 become
                // '?' before hashing.
                var hash = sha1.ComputeHash(Encoding.GetEncoding("ISO-8859-1").GetBytes(s));
                StringBuilder hex = new StringBuilder(hash.Length * 2);

                foreach (var x in hash)
                {
                    hex.Append(x.ToString("X2"));
                }
                return hex.ToString();
            }
        }
        #endregion

    }
}

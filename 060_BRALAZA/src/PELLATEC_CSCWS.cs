/*
 * Exposes a client for a remote document service through COM. The caller sets ConfigXML, Username
 * and Password, calls Login to get a security token, then calls InvioFile to upload a file and
 * StatoFile to read its status. Each call builds its own WCF channel from the configuration text
 * held in configurationXML. InvioFile and StatoFile reuse the SecurityToken field, which only a
 * successful Login fills. Results come back through ref parameters, and failures are written into
 * the error argument instead of being thrown; error is left untouched on success.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Security.Cryptography;
using System.Xml.XPath;
using System.Xml.Schema;
using System.ServiceModel.Description;
using System.Runtime.InteropServices;
using System.IO;

namespace BRALAZA
{
    /// <summary>
    /// ClassInterfaceType.None means COM clients see only the members of _ICLS_CSCWS, so a new
    /// public member is reachable from COM only if it is also added to that interface.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class PELLATEC_CSCWS : _ICLS_CSCWS
    {
        //Proprietà

        public string Username
        {
            // The value is stored exactly as given; Login lowercases it each time it builds the
            // password hash and the digest.
            [return: MarshalAs(UnmanagedType.BStr)]
            get { return username; }

            [param: MarshalAs(UnmanagedType.BStr)]
            set { username = value; }
        }

        //Proprietà

        public string Password
        {
            // Kept in plain form in the password field; Login lowercases it before hashing, so
            // passwords that differ only in letter case produce the same digest.
            [return: MarshalAs(UnmanagedType.BStr)]
            get { return password; }

            [param: MarshalAs(UnmanagedType.BStr)]
            set { password = value; }
        }

        //Proprietà

        //Campo per mantenere il valore della proprietà
        private string configurationXML = "";

        /// <summary>
        /// Every call passes this text to ConfigurableServiceEndpoint, and it starts as an empty
        /// string, so it should be set before Login, InvioFile or StatoFile is called.
        /// </summary>
        public string ConfigXML
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get { return configurationXML; }

            [param: MarshalAs(UnmanagedType.BStr)]
            set
            {
                // Terminate runs before the new text is stored, so the temp-folder file is removed
                // every time the configuration is replaced.
                Terminate();
                configurationXML = value;
            }
        }


        //Metodo

        public void Login([MarshalAs(UnmanagedType.BStr), In, Out] ref string versioneservizio,
                          [MarshalAs(UnmanagedType.BStr), In, Out] ref string token,
                          [MarshalAs(UnmanagedType.BStr), In, Out] ref string error)
        {
            // Any exception, including a NullReferenceException from a null username or password
            // at ToLower, is caught below and reported through error; in that case token,
            // versioneservizio and SecurityToken keep their previous values.
            try
            {
                //Le chiavi di configurazione restituite sono quelle presenti nella configurazione
                //di default della classe poichè non ho modo di cambiare dinamicamente le chiavi di configurazione
                //Mappo gli indirizzi degli endpoint su quelli che mi vengono forniti nella configurazione
                string strEndpointName = "httpEndpoint_IUserAuthentication";

                // The endpoint name selects which entry of the supplied configuration is used. The
                // factory and channel live only for this call, and InvioFile and StatoFile build
                // their own the same way.
                ConfigurableServiceEndpoint endpointUserAuthentication = new ConfigurableServiceEndpoint(typeof(CSC_UserAuthentication.IUserAuthentication), configurationXML, strEndpointName);
                ChannelFactory<CSC_UserAuthentication.IUserAuthentication> cfWSUserClient = new ChannelFactory<CSC_UserAuthentication.IUserAuthentication>(endpointUserAuthentication);
                CSC_UserAuthentication.IUserAuthentication wsUserClient = cfWSUserClient.CreateChannel();

                // Chiama il Web Service per ottenere il ticket
                CSC_UserAuthentication.TicketOutputDC ticketOutput = wsUserClient.GetTicket(new CSC_UserAuthentication.BaseUserIdentityInputDC() { Username = username });

                //Calcola il digest da inviare al WS per l'autenticazione utente
                string hashPassword = CalculateSHA1(username.ToLower() + password.ToLower());
                // Worked example with username "User1", password "Pwd", client IP A and ticket T:
                // hashPassword is the 40-character uppercase SHA-1 hex of "user1pwd", and the
                // digest is the SHA-1 hex of "user1" + A + hashPassword + T. Both A and T come
                // from GetTicket, so GetTicket must run before DigestAuthentication within the
                // same login.
                string digest = CalculateSHA1(username.ToLower() + ticketOutput.ClientIPAddress + hashPassword.ToUpper() + ticketOutput.Ticket);

                // Chiama il Web Service per autenticare l'utente
                CSC_UserAuthentication.AuthenticationOutputDC authenticationOutput = wsUserClient.DigestAuthentication(new CSC_UserAuthentication.DigestAuthenticationInputDC() { Digest = digest, Ticket = ticketOutput.Ticket, UserName = username });
                // Stored in the private field so that later InvioFile and StatoFile calls can send
                // it; each successful Login overwrites it.
                SecurityToken = authenticationOutput.UserIdentity.SecurityToken;
                versioneservizio = authenticationOutput.ServiceInfo.ServiceVersion;
                token = authenticationOutput.UserIdentity.SecurityToken;
            }
            catch (FaultException fe)
            {
                // A SOAP fault's code, optional subcode name and reason are joined into one
                // string; the subcode part is empty when the fault has none.
                error = "Code: " + fe.Code + "- SubCode: " + (fe.Code.SubCode != null ? fe.Code.SubCode.Name : "") + " - Reason:" + fe.Reason;
            }
            catch (Exception ex)
            {

                // Any other failure, such as a connection or configuration error, is returned as
                // the full ToString text, stack trace included.
                error = ex.ToString();
            }
        }

        //Metodo

        public void InvioFile([MarshalAs(UnmanagedType.BStr)] string PercorsoFileCompleto,
                              [MarshalAs(UnmanagedType.BStr)] string NomeFile,
                              [MarshalAs(UnmanagedType.BStr)] string EstFile,
                              [MarshalAs(UnmanagedType.Struct)] DateTime DataDoc,
                              [MarshalAs(UnmanagedType.BStr)] string SezDoc,
                              [MarshalAs(UnmanagedType.BStr)] string NumDoc,
                              [MarshalAs(UnmanagedType.I4)] int Esercizio,
                              [MarshalAs(UnmanagedType.BStr)] string Az_IdPaese,
                              [MarshalAs(UnmanagedType.BStr)] string Az_PartitaIva,
                              [MarshalAs(UnmanagedType.BStr)] string Az_CodFiscale,
                              [MarshalAs(UnmanagedType.BStr)] string Az_Denominazione,
                              [MarshalAs(UnmanagedType.BStr)] string Az_Nome,
                              [MarshalAs(UnmanagedType.BStr)] string Az_Cognome,
                              [MarshalAs(UnmanagedType.BStr)] string Prod_IdPaese,
                              [MarshalAs(UnmanagedType.BStr)] string Prod_PartitaIva,
                              [MarshalAs(UnmanagedType.BStr)] string Prod_CodFiscale,
                              [MarshalAs(UnmanagedType.BStr)] string Prod_Denominazione,
                              [MarshalAs(UnmanagedType.BStr)] string Prod_Nome,
                              [MarshalAs(UnmanagedType.BStr)] string Prod_Cognome,
                              [MarshalAs(UnmanagedType.BStr)] string Cli_IdPaese,
                              [MarshalAs(UnmanagedType.BStr)] string Cli_PartitaIva,
                              [MarshalAs(UnmanagedType.BStr)] string Cli_CodFiscale,
                              [MarshalAs(UnmanagedType.BStr)] string Cli_Denominazione,
                              [MarshalAs(UnmanagedType.BStr)] string Cli_Nome,
                              [MarshalAs(UnmanagedType.BStr)] string Cli_Cognome,
                              [MarshalAs(UnmanagedType.BStr)] string TipoFile,
                              [MarshalAs(UnmanagedType.I4), In, Out] ref int IDDocInviato,
                              [MarshalAs(UnmanagedType.BStr), In, Out] ref string error)
        {
            // Empty or null subject fields are sent as null. SoggettoOrigine and SoggettoTitolare
            // are both built from the same Az_ parameters.
            try
            {
                //Le chiavi di configurazione restituite sono quelle presenti nella configurazione
                //di default della classe poichè non ho modo di cambiare dinamicamente le chiavi di configurazione
                //Mappo gli indirizzi degli endpoint su quelli che mi vengono forniti nella configurazione
                string strEndpointName = "httpMTOMEndpoint_IFileTransfer";

                // The full path is used only to read the file; the name sent to the service comes
                // separately from NomeFile.
                string identificativoOTPConservazione = PercorsoFileCompleto;

                ConfigurableServiceEndpoint endpointFileTransfer = new ConfigurableServiceEndpoint(typeof(CSC_FileTransfer.IFileTransfer), configurationXML, strEndpointName);
                ChannelFactory<CSC_FileTransfer.IFileTransfer> cfFileTransfer = new ChannelFactory<CSC_FileTransfer.IFileTransfer>(endpointFileTransfer);
                CSC_FileTransfer.IFileTransfer wsFileClient = cfFileTransfer.CreateChannel();

                // Matching is exact and case-sensitive: "xml" and "p7m" are the only recognised
                // values, so "XML" or any other value keeps the xml default.
                CSC_FileTransfer.PdIFileType tipoFile = CSC_FileTransfer.PdIFileType.xml;
                switch (EstFile)
                {
                    case "xml":
                        tipoFile = CSC_FileTransfer.PdIFileType.xml;
                        break;
                    case "p7m":
                        tipoFile = CSC_FileTransfer.PdIFileType.xml_p7m;
                        break;
                }

                // TipoFile "M" gives 1005 and "D" gives 1001; any other value leaves 0, which is
                // sent as the document type as is.
                int idTipoDocumento = 0;
                switch (TipoFile)
                {
                    case "M":
                        idTipoDocumento = 1005;
                        break;
                    case "D":
                        idTipoDocumento = 1001;
                        break;
                }

                string actualFileName = NomeFile;

                // The whole file is read into memory at once. Its size and SHA-256 hash are both
                // taken from this same array, so they always match the bytes sent.
                byte[] content = File.ReadAllBytes(identificativoOTPConservazione);

                Dictionary<string, string> additionalParameters = new Dictionary<string, string>();
                // The association key is the first 8 + Az_CodFiscale.Length characters of
                // NomeFile; an 11-character fiscal code takes 19. A null Az_CodFiscale, or a
                // NomeFile shorter than that count, throws here and the message ends up in error.
                int lunghezzaCodiceAzienda = 8;
                lunghezzaCodiceAzienda += Az_CodFiscale.Length;


                additionalParameters.Add("ChiaveAssociazione", actualFileName.Substring(0, lunghezzaCodiceAzienda));
                // Document number and section are added only for type 1001 (TipoFile "D"); type
                // 1005 sends only the association key.
                if (idTipoDocumento == 1001)
                {
                    additionalParameters.Add("NumeroDocumento", NumDoc);
                    additionalParameters.Add("Sezionale", SezDoc);
                }

                // DataDoc is sent for every document type.
                Dictionary<string, DateTime> additionalDateTimeParameters = new Dictionary<string, DateTime>();
                additionalDateTimeParameters.Add("DataDocumento", DataDoc);

                // Chiama il Web Service per conservare un file
                CSC_FileTransfer.UploadPdIOutputDC uploadOutput = wsFileClient.UploadPdI(new CSC_FileTransfer.UserIdentityInputDC() { SecurityToken = SecurityToken, Username = username },
                    new CSC_FileTransfer.UploadPdIInputDC()
                    {
                        DatiDocumento = new CSC_FileTransfer.DatiDocumentoDC()
                        {
                            IdTipoDocumento = idTipoDocumento,
                            AdditionalStringParameters = additionalParameters,
                            AdditionalDateTimeParameters = additionalDateTimeParameters,
                            FileName = actualFileName,
                            FileType = tipoFile,
                            FileSize = content.Length,
                            FileContent = content,
                            HashType = CSC_FileTransfer.HashType.SHA256,
                            HashValue = CalculateSHA256(content),
                            Esercizio = Esercizio
                        },
                        SoggettoOrigine = new CSC_FileTransfer.SoggettoDC()
                        {
                            IdPaese = !string.IsNullOrEmpty(Az_IdPaese) ? Az_IdPaese : null,
                            PartitaIVA = !string.IsNullOrEmpty(Az_PartitaIva) ? Az_PartitaIva : null,
                            CodiceFiscale = !string.IsNullOrEmpty(Az_CodFiscale) ? Az_CodFiscale : null,
                            Denominazione = !string.IsNullOrEmpty(Az_Denominazione) ? Az_Denominazione : null,
                            Nome = !string.IsNullOrEmpty(Az_Nome) ? Az_Nome : null,
                            Cognome = !string.IsNullOrEmpty(Az_Cognome) ? Az_Cognome : null,
                        },


                        SoggettoProduttore = new CSC_FileTransfer.SoggettoDC()
                        {
                            IdPaese = !string.IsNullOrEmpty(Prod_IdPaese) ? Prod_IdPaese : null,
                            PartitaIVA = !string.IsNullOrEmpty(Prod_PartitaIva) ? Prod_PartitaIva : null,
                            CodiceFiscale = !string.IsNullOrEmpty(Prod_CodFiscale) ? Prod_CodFiscale : null,
                            Denominazione = !string.IsNullOrEmpty(Prod_Denominazione) ? Prod_Denominazione : null,
                            Nome = !string.IsNullOrEmpty(Prod_Nome) ? Prod_Nome : null,
                            Cognome = !string.IsNullOrEmpty(Prod_Cognome) ? Prod_Cognome : null,
                        },
                        SoggettoTitolare = new CSC_FileTransfer.SoggettoDC()
                        {
                            IdPaese = !string.IsNullOrEmpty(Az_IdPaese) ? Az_IdPaese : null,
                            PartitaIVA = !string.IsNullOrEmpty(Az_PartitaIva) ? Az_PartitaIva : null,
                            CodiceFiscale = !string.IsNullOrEmpty(Az_CodFiscale) ? Az_CodFiscale : null,
                            Denominazione = !string.IsNullOrEmpty(Az_Denominazione) ? Az_Denominazione : null,
                            Nome = !string.IsNullOrEmpty(Az_Nome) ? Az_Nome : null,
                            Cognome = !string.IsNullOrEmpty(Az_Cognome) ? Az_Cognome : null,
                        },
                        SoggettoDestinazione = new CSC_FileTransfer.SoggettoDC()
                        {
                            IdPaese = !string.IsNullOrEmpty(Cli_IdPaese) ? Cli_IdPaese : null,
                            PartitaIVA = !string.IsNullOrEmpty(Cli_PartitaIva) ? Cli_PartitaIva : null,
                            CodiceFiscale = !string.IsNullOrEmpty(Cli_CodFiscale) ? Cli_CodFiscale : null,
                            Denominazione = !string.IsNullOrEmpty(Cli_Denominazione) ? Cli_Denominazione : null,
                            Nome = !string.IsNullOrEmpty(Cli_Nome) ? Cli_Nome : null,
                            Cognome = !string.IsNullOrEmpty(Cli_Cognome) ? Cli_Cognome : null,
                        }
                    });

                // IDDocInviato is written only when the upload returns, with the IdPdI the service
                // assigned.
                IDDocInviato = uploadOutput.IdPdI;
            }
            catch (FaultException fe)
            {
                // Uses the same fault formatting as Login.
                error = "Code: " + fe.Code + "- SubCode: " + (fe.Code.SubCode != null ? fe.Code.SubCode.Name : "") + " - Reason:" + fe.Reason;
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }

        //Metodo
        public void StatoFile([MarshalAs(UnmanagedType.I4)] int IDFile,
                              [MarshalAs(UnmanagedType.I4), In, Out] ref int IDStato,
                              [MarshalAs(UnmanagedType.BStr), In, Out] ref string Stato,
                              [MarshalAs(UnmanagedType.Struct), In, Out] ref DateTime DataModifica,
                              [MarshalAs(UnmanagedType.BStr), In, Out] ref string error)
        {
            try
            {
                //Le chiavi di configurazione restituite sono quelle presenti nella configurazione
                //di default della classe poichè non ho modo di cambiare dinamicamente le chiavi di configurazione
                //Mappo gli indirizzi degli endpoint su quelli che mi vengono forniti nella configurazione
                string strEndpointName = "httpEndpoint_IServizioCS";

                // Sends the same SecurityToken and username as InvioFile; if no Login has
                // succeeded, SecurityToken is still null and is sent that way.
                ConfigurableServiceEndpoint endpointUserAuthentication = new ConfigurableServiceEndpoint(typeof(CSC_ServizioCS.IServizioCS), configurationXML, strEndpointName);
                ChannelFactory<CSC_ServizioCS.IServizioCS> cfWSUserClient = new ChannelFactory<CSC_ServizioCS.IServizioCS>(endpointUserAuthentication);
                CSC_ServizioCS.IServizioCS wsServizioClient = cfWSUserClient.CreateChannel();

                // Chiama il servizio Web per ottenere informazioni sullo stato di un file inviato
                CSC_ServizioCS.GetPdIOutputDC pdiOutput = wsServizioClient.GetPdI(new CSC_ServizioCS.UserIdentityInputDC() { SecurityToken = SecurityToken, Username = username }, IDFile, false);
                // The three outputs are copied only when GetPdI returns. A null InfoPdI raises an
                // exception that is reported through error.
                Stato = pdiOutput.InfoPdI.StatusName;
                IDStato = pdiOutput.InfoPdI.IdStatus;
                DataModifica = pdiOutput.InfoPdI.DateChangeStatus;
            }
            catch (FaultException fe)
            {
                error = "Code: " + fe.Code + "- SubCode: " + (fe.Code.SubCode != null ? fe.Code.SubCode.Name : "") + " - Reason:" + fe.Reason;
            }
            catch (Exception ex)
            {

                error = ex.ToString();
            }
        }

        //Metodo
        public void Terminate()
        {
            //Cancello il file di configurazione se esiste
            try
            {
                // The read-only attribute is cleared first because File.Delete refuses read-only
                // files. Any failure, such as the file being in use, is swallowed by the empty
                // catch, so Terminate never throws; this matters because the ConfigXML setter
                // calls it.
                if (System.IO.File.Exists(Path.Combine(Path.GetTempPath(), "BRALAZA.xml")))
                {
                    FileInfo fe = new FileInfo(Path.Combine(Path.GetTempPath(), "BRALAZA.xml"));
                    fe.IsReadOnly = false;
                    File.Delete(Path.Combine(Path.GetTempPath(), "BRALAZA.xml"));
                }
            }
            catch
            {

            }
        }

        //Campi privati
        private String username = "";
        /// <summary>
        /// Stored unhashed until Login combines it with the username.
        /// </summary>
        private String password = "";
        /// <summary>
        /// Starts as null and is set only by a successful Login.
        /// </summary>
        private String SecurityToken = null;

        // Calcola una stringa Hash SHA1
        private static string CalculateSHA1(string s)
        {
            // La codifica ISO-8859-1 va usata per il calcolo della password
            using (SHA1Managed sha1 = new SHA1Managed())
            {
                // ISO-8859-1 encodes each character up to U+00FF as one byte and replaces others
                // with a fallback character. Each hash byte becomes two uppercase hex digits,
                // giving a 40-character string.
                byte[] hash = sha1.ComputeHash(Encoding.GetEncoding("ISO-8859-1").GetBytes(s));
                StringBuilder sb = new StringBuilder(hash.Length * 2);

                foreach (byte b in hash)
                {
                    sb.Append(b.ToString("X2"));
                }

                return sb.ToString();
            }
        }

        /// <summary>
        /// Produces 64 lowercase hex characters, unlike the uppercase output of CalculateSHA1, and
        /// builds the string by repeated concatenation.
        /// </summary>
        private static string CalculateSHA256(byte[] bytes)
        {
            SHA256Managed crypt = new SHA256Managed();
            byte[] crypto = crypt.ComputeHash(bytes);
            string hash = String.Empty;
            foreach (byte b in crypto)
                hash += string.Format("{0:x2}", b);

            return hash;
        }

        /// <summary>
        /// Returns null for null or empty input and the value otherwise, the same test InvioFile
        /// writes inline for each subject field.
        /// </summary>
        private static string NullIfEmpty(string value)
        {
            return string.IsNullOrEmpty(value) ? null : value;
        }
    }
}

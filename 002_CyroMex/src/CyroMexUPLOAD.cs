/*
 * Exposes to COM clients a stateful session. It logs in to an authentication service and downloads
 * the company's registry categories. It then uploads to a privacy service either a list of
 * category codes or one personal record at a time with its categories. Autenticazione must succeed
 * first: it stores the token, codes, XML configuration and category list that
 * prvControllaDatiCollegamento demands before every other public method does any work. Each upload
 * builds its own WCF channel from the stored XML configuration under the endpoint name PRV_Upload.
 * Failures are reported by returning false and leaving text for GetErrorMessage, while exceptions
 * from service calls are not caught and reach the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.ServiceModel;
using System.Security.Cryptography;
using System.Text;

using CyroMex.PrivacyAPIsvc;
using CyroMex.AuthApi;


namespace CyroMex
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("0CCD27FE-AD35-4326-947B-1359041AFD49")]
    [ProgId("CyroMex.CyroMexUPLOAD")]
    public class CyroMexUPLOAD : ICyroMex
    {
        #region "Dipendence"

        /// <summary>
        /// Token returned by verifyDigest; it is sent with every PrivacyAPI request and also handed
        /// out by GetSecurityToken.
        /// </summary>
        private string m_SecurityToken = String.Empty;
        private string m_CodiceApplicativo = String.Empty;
        private string m_CodiceFiscaleAzienda = String.Empty;
        private string m_Versione = String.Empty;
        private string m_ConfigurationXML = String.Empty;
        /// <summary>
        /// Last error text. prvControllaDatiCollegamento resets it at the start of most calls, so
        /// it describes a failure only right after a public method has returned false.
        /// </summary>
        private string m_ErrorMessage = String.Empty;

        /// <summary>
        /// Category codes queued by AddCategoriaLista for UploadListaCategorie; set to null after a
        /// successful upload and recreated by the next add.
        /// </summary>
        private List<String> m_ListaCategorieDaspedire;

        /// <summary>
        /// Categories downloaded during Autenticazione. Null means no completed login, and
        /// prvControllaDatiCollegamento rejects every operation until it is set.
        /// AddCategoriaAnagrafica searches it to turn descriptions into ids.
        /// </summary>
        private XMLCategorieAnagraficaGetResponse m_ListaCategorieAziendali;

        /// <summary>
        /// Data of the single record built between AddAnagrafica and UploadAnagrafica;
        /// m_CodiceFiscale also serves as the sign that a record is open.
        /// </summary>
        private String m_Nome;
        private String m_Cognome;
        private String m_CodiceFiscale;
        private String m_CittaNascita;
        private String m_ProvinciaNascita;
        private String m_DataNascita;
        private String m_Cap;
        private String m_Indirizzo;
        private String m_Citta;
        private String m_Provincia;
        private String m_Email;
        private String m_Cellulare;

        /// <summary>
        /// Category ids for the open record, reset by AddAnagrafica and set to null after a
        /// successful UploadAnagrafica.
        /// </summary>
        private List<String> m_CategorieAnagrafica;

        #endregion

        #region "Interface ICyroMex"

        public string GetErrorMessage()
        {
            return m_ErrorMessage;
        }

        public string GetSecurityToken()
        {
            return m_SecurityToken;
        }


        /// <summary>
        /// Checks in a fixed order and stops at the first empty value, so only one message is
        /// reported; with no token and no version, only the token message is set. The last check,
        /// on the category list, is what ties every operation to a completed Autenticazione.
        /// </summary>
        private bool prvControllaDatiCollegamento()
        {
            m_ErrorMessage = String.Empty;

            if (String.IsNullOrEmpty(m_SecurityToken))
            {
                m_ErrorMessage = "Security token non specificato";
                return false;
            }

            if (String.IsNullOrEmpty(m_CodiceApplicativo))
            {
                m_ErrorMessage = "Codice applicativo non specificato";
                return false;
            }

            if (String.IsNullOrEmpty(m_CodiceFiscaleAzienda))
            {
                m_ErrorMessage = "Codice fiscale azienda non specificato";
                return false;
            }

            if (String.IsNullOrEmpty(m_Versione))
            {
                m_ErrorMessage = "Versione non specificata";
                return false;
            }

            if (String.IsNullOrEmpty(m_ConfigurationXML))
            {
                m_ErrorMessage = "File di configurazione XML non specificato";
                return false;
            }

            if (m_ListaCategorieAziendali == null)
            {
                m_ErrorMessage = "La lista delle categorie aziendali è vuota";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns the digest as lowercase hex, two characters per byte, so a SHA-256 result always
        /// gives 64 characters; a byte of 10 becomes "0a". The exact text form matters because
        /// Autenticazione hashes this string again.
        /// </summary>
        private static String prvCalculateSHA256(byte[] bytes)
        {
            SHA256Managed hasher = new SHA256Managed();
            byte[] hashBytes = hasher.ComputeHash(bytes);

            string hash = string.Empty;
            foreach (byte x in hashBytes)
            {
                hash += string.Format("{0:x2}", x);
            }
            return hash;
        }

        private static String prvGetHashSha256(String text) // Hash di una stringa
        {
            // ASCII encoding replaces any character outside the ASCII range with '?' before
            // hashing, so such characters are not told apart from each other or from a literal
            // '?'.
            return prvCalculateSHA256(Encoding.ASCII.GetBytes(text)); //ASCII
        }

        /// <summary>
        /// Runs the challenge-response login, then fetches the company categories over a second
        /// channel. It returns false when the category service reports Error or when the stored
        /// settings fail validation; a failed service call surfaces as an exception.
        /// </summary>
        public Boolean Autenticazione(String parUsername, String parPassword, String parEndPoint, String parCodiceApplicativo, String parCodiceFiscaleAzienda, String parVersione, string parXmlConfig)
        {
             // Endpoint name looked up in the XML configuration for the authentication service;
             // the variable is reused later for the upload service.
             string managerServiceNameNew = "PRV_Auth";

            m_ConfigurationXML = parXmlConfig;

            // Uso l'AuthApi per richiedere il Nonce e verificare la password cifrata (digest)

            // Create a channel
            ChannelFactory<AuthApiPortType_v1> WcfChannelFactoryAuthApi = new ChannelFactory<AuthApiPortType_v1>(new ConfigurableServiceEndpoint(typeof(AuthApiPortType_v1), m_ConfigurationXML, managerServiceNameNew));

            AuthApiPortType_v1 AuthApiChannel = WcfChannelFactoryAuthApi.CreateChannel();

            // Richiediamo il Nonce
            getNonce nreq = new getNonce();
            nreq.id = parUsername;
            // The nonce comes from the server on each request, so the digest below changes on
            // every login and can only be computed after this call.
            getNonceResponse nres = AuthApiChannel.getNonce(nreq);

            //' Calcoliamo l'hash
            string pdgst = prvGetHashSha256(prvGetHashSha256(parUsername.ToLower() + parPassword.ToLower()) + nres.nonce);

            // Verifichiamo il digest
            verifyDigest dreq = new verifyDigest();
            // The digest is the hex SHA-256 of the hex SHA-256 of lowercase username plus
            // lowercase password, followed by the nonce. Lowercasing both parts means letter case
            // in the password makes no difference to this check.
            dreq.digest = pdgst;
            dreq.id = parUsername;
            verifyDigestResponse dres = AuthApiChannel.verifyDigest(dreq);

            // Salviamo il SecurityToken
            m_SecurityToken = dres.token;
            // Token and codes must be stored before the category request, because that request
            // reads them from these fields.
            m_CodiceApplicativo = parCodiceApplicativo;
            m_CodiceFiscaleAzienda = parCodiceFiscaleAzienda;
            m_Versione = parVersione;


            // The authentication channel is not needed once the token is stored.
            WcfChannelFactoryAuthApi.Close();



            // Create a Management client
            managerServiceNameNew = "PRV_Upload";

            // Create a channel
            ChannelFactory<IPrivacyAPI> WcfChannelFactoryPrivacyAPI = new ChannelFactory<IPrivacyAPI>(new ConfigurableServiceEndpoint(typeof(IPrivacyAPI), m_ConfigurationXML, managerServiceNameNew));

            IPrivacyAPI PrivacyAPIChannel = WcfChannelFactoryPrivacyAPI.CreateChannel();

            // Richiediamo le categorie aziendali
            XMLCategorieAnagraficaGetRequest catReq = new XMLCategorieAnagraficaGetRequest();
            catReq.securityTokenField = m_SecurityToken;
            catReq.codiceApplicativoField = m_CodiceApplicativo;
            catReq.codiceFiscaleAziendaField = m_CodiceFiscaleAzienda;
            catReq.versioneField = m_Versione;


            //' Scarichiamo le categorie aziendali
            m_ListaCategorieAziendali = PrivacyAPIChannel.CategorieAnagraficaGet(catReq);

            //' Controlliamo se va in errore
            if (m_ListaCategorieAziendali.codiceEsitoField == XMLCategorieAnagraficaGetResponseCodiceEsito.Error)
            {
                //    ' Impostiamo un eventuale messaggio di errore
                m_ErrorMessage = String.Format("{0}\r\n{1}, Categorie Error", m_ListaCategorieAziendali.codiceEsitoField, m_ListaCategorieAziendali.messaggioEsitoField);
                //    ' Azzeriamo la lista delle categorie
                m_ListaCategorieAziendali = null;
                // With the list cleared the object is back in the logged-out state, so later calls
                // fail validation until Autenticazione succeeds again.
                return false;
            }

            // ' Controlliamo i dati di collegamento
            if (!prvControllaDatiCollegamento())
                return false;

            // Prepariamo la lista di spedizione
            m_ListaCategorieDaspedire = new List<String>();

            // Each successful login starts a new empty queue, discarding codes queued before.
            return true;
        }


        /// <summary>
        /// Queues the code exactly as given, with no lookup in the company categories and no
        /// duplicate check; the same code added twice is sent twice.
        /// </summary>
        public Boolean AddCategoriaLista(String parCodCategoria)
        {
            // ' Controlliamo i dati di collegamento
            if (!prvControllaDatiCollegamento())
                return false;

            if (String.IsNullOrEmpty(parCodCategoria))
            {
                m_ErrorMessage = "Categoria non specificata";
                return false;
            }

            if (m_ListaCategorieDaspedire == null)
                m_ListaCategorieDaspedire = new List<String>();

            m_ListaCategorieDaspedire.Add(parCodCategoria);

            return true;
        }

        /// <summary>
        /// Sends all queued codes in one request. A non-empty result message counts as failure and
        /// keeps the queue for a retry; on success the queue is set to null.
        /// </summary>
        public Boolean UploadListaCategorie()
        {
            // ' Controlliamo i dati di collegamento
            if (!prvControllaDatiCollegamento())
                return false;

            if ((m_ListaCategorieDaspedire == null) || (m_ListaCategorieDaspedire.Count() == 0))
            {
                m_ErrorMessage = "Lista categorie non specificata";
                return false;
            }

            // Spediamo le CATEGORIE

            // Create a Management client
            string managerServiceNameNew = "PRV_Upload";


            ChannelFactory<IPrivacyAPI> WcfChannelFactoryPrivacyAPI = new ChannelFactory<IPrivacyAPI>(new ConfigurableServiceEndpoint(typeof(IPrivacyAPI), m_ConfigurationXML, managerServiceNameNew));
            
            IPrivacyAPI PrivacyAPIChannel = WcfChannelFactoryPrivacyAPI.CreateChannel();


            XMLCategorieAnagraficaUploadRequest catReq = new XMLCategorieAnagraficaUploadRequest();
            catReq.securityTokenField = m_SecurityToken;
            catReq.codiceApplicativoField = m_CodiceApplicativo;
            catReq.codiceFiscaleAziendaField = m_CodiceFiscaleAzienda;
            catReq.versioneField = m_Versione;
            catReq.categoriaField = m_ListaCategorieDaspedire.ToArray();

            //    ' Spediamo la lista di categorie
            XMLCategorieAnagraficaUploadResponse catRes = PrivacyAPIChannel.CategorieAnagraficaUpload(catReq);

            // Success is judged only by an empty result message, not by a result code.
            if (!String.IsNullOrEmpty(catRes.messaggioEsitoField))
            {
                m_ErrorMessage = catRes.messaggioEsitoField;
                return false;
            }

            WcfChannelFactoryPrivacyAPI.Close();

            WcfChannelFactoryPrivacyAPI = null;
            m_ListaCategorieDaspedire = null;

            return true;
        }

        /// <summary>
        /// Starts a new record, replacing any unsent one together with its categories. Only the
        /// fiscal code is required; every other value is stored as given, null included.
        /// </summary>
        public Boolean AddAnagrafica(String parNome, String parCognome, String parCodiceFiscale, String parCittaNascita, String parProvinciaNascita, String parDataNascita, String parCap, String parIndirizzo, String parCitta, String parProvincia, String parEmail, String parCellulare)
        {
            // ' Controlliamo i dati di collegamento
            if (!prvControllaDatiCollegamento())
                return false;

            if (String.IsNullOrEmpty(parCodiceFiscale))
            {
                m_ErrorMessage = "Codice fiscale non specificato";
                return false;
            }

            //' Iniziamo una nuova anagrafica
            m_Nome = parNome;
            m_Cognome = parCognome;
            m_CodiceFiscale = parCodiceFiscale;
            m_CittaNascita = parCittaNascita;
            m_ProvinciaNascita = parProvinciaNascita;
			m_DataNascita = parDataNascita;
            m_Cap = parCap;
            m_Indirizzo = parIndirizzo;
            m_Citta = parCitta;
            m_Provincia = parProvincia;
            m_Email = parEmail;
            m_Cellulare = parCellulare;
            m_CategorieAnagrafica = new List<string>();

            return true;
        }

        /// <summary>
        /// Matches the argument against each category's description, not its id, and adds the id of
        /// the first match. It needs an open record from AddAnagrafica, and repeated calls with the
        /// same description add the id again.
        /// </summary>
        public Boolean AddCategoriaAnagrafica(String parCodCategoria)
        {
            // ' Controlliamo i dati di collegamento
            if (!prvControllaDatiCollegamento())
                return false;
            if (String.IsNullOrEmpty(parCodCategoria))
            {
                m_ErrorMessage = "Categoria non specificata";
                return false;
            }

            if (String.IsNullOrEmpty(m_CodiceFiscale))
            {
                m_ErrorMessage = "Codice fiscale non specificato";
                return false;
            }

            //' Troviamo la categoria corrispondente e inseriamola nella lista
            foreach (CategoriaAnagraficaType cat in m_ListaCategorieAziendali.categoriaField)
            {
                if (cat.descrizioneField == parCodCategoria)
                {
                    m_CategorieAnagrafica.Add(cat.idCategoriaField);
                    return true;
                }
            }

            // ' Non abbiamo trovato la categoria
            m_ErrorMessage = String.Format("Categoria [{0}] non presente nella lista", parCodCategoria);
            return false;
        }

        /// <summary>
        /// Sends the open record as a one-element array. At least one category must have been added
        /// through AddCategoriaAnagrafica.
        /// </summary>
        public Boolean UploadAnagrafica()
        {
            //' Controlliamo i dati di collegamento
            if (!prvControllaDatiCollegamento())
                return false;

            if (String.IsNullOrEmpty(m_CodiceFiscale))
            {
                m_ErrorMessage = "Codice fiscale non specificato";
                return false;
            }

            if ((m_CategorieAnagrafica == null) || (m_CategorieAnagrafica.Count() == 0))
            {
                m_ErrorMessage = "Lista categorie non specificata per l'anagrafica";
                return false;
            }

            // ' Spediamo l'anagrafica
            string managerServiceNameNew = "PRV_Upload";


            int nAnno = 1900;
            int nMese = 1;
            int nGiorno = 1;
            // The birth date is read as yyyyMMdd, e.g. "19851231" gives 1985, 12, 31. A
            // non-numeric part returns false with an error message. A month or day out of range
            // makes the DateTime constructor throw.
            if (m_DataNascita != null && m_DataNascita.Length == 8)
            {
                if (!int.TryParse(m_DataNascita.Substring(0, 4), out nAnno) ||
                    !int.TryParse(m_DataNascita.Substring(4, 2), out nMese) ||
                    !int.TryParse(m_DataNascita.Substring(6, 2), out nGiorno))
                {
                    m_ErrorMessage = "Data di nascita non valida";
                    return false;
                }
            }

            // The date is checked before the channel is created, so a malformed date fails without
            // contacting the service.
            ChannelFactory<IPrivacyAPI> WcfChannelFactoryPrivacyAPI = new ChannelFactory<IPrivacyAPI>(new ConfigurableServiceEndpoint(typeof(IPrivacyAPI), m_ConfigurationXML, managerServiceNameNew));

            IPrivacyAPI PrivacyAPIChannel = WcfChannelFactoryPrivacyAPI.CreateChannel();

            // Creiamo la request
            XMLAnagraficheUploadRequest uplReq = new XMLAnagraficheUploadRequest();
            uplReq.securityTokenField = m_SecurityToken;
            uplReq.codiceApplicativoField = m_CodiceApplicativo;
            uplReq.codiceFiscaleAziendaField = m_CodiceFiscaleAzienda;
            uplReq.versioneField = m_Versione;
            List<AnagraficaType> anaList = new List<AnagraficaType>();

            AnagraficaType ana = new AnagraficaType();
            ana.nomeField = m_Nome;
            ana.cognomeField = m_Cognome;
            ana.codiceFiscaleField = m_CodiceFiscale;
            ana.cittaNascitaField = m_CittaNascita;
            ana.provinciaNascitaField = m_ProvinciaNascita;
            // When the date is missing or isn't 8 characters long, dataNascitaField keeps its
            // default and the 1900-01-01 values above are never used.
            if (m_DataNascita != null && m_DataNascita.Length == 8)
                ana.dataNascitaField = new DateTime(nAnno, nMese, nGiorno);

            ana.capField = m_Cap;
            ana.indirizzoField = m_Indirizzo;
            ana.cittaField = m_Citta;
            ana.provinciaField = m_Provincia;
            ana.emailField = m_Email;
            ana.cellulareField = m_Cellulare;
            ana.idCategoriaField = m_CategorieAnagrafica.ToArray();
            // Fields this class has no input for are sent as empty strings.
            ana.nazioneNascitaField = String.Empty;
            ana.nCivicoField = String.Empty;
            ana.nazioneField = String.Empty;
            ana.noteField = String.Empty;
            anaList.Add(ana);
            uplReq.anagraficheField = anaList.ToArray();

            // Spediamo la query
            XMLAnagraficheUploadResponse uplRes = PrivacyAPIChannel.AnagraficheUpload(uplReq);

            // As with the category upload, a non-empty message means failure; the record and its
            // categories stay in place, so the upload can be retried.
            if (!String.IsNullOrEmpty(uplRes.messaggioEsitoField))
            {
                m_ErrorMessage = uplRes.messaggioEsitoField;
                return false;
            }

            // ' Svuotiamo i dati dell'anagrafica
            m_CodiceFiscale = String.Empty;
            // Clearing the fiscal code closes the record: AddCategoriaAnagrafica and
            // UploadAnagrafica fail until AddAnagrafica opens a new one. The other personal fields
            // keep their values until that call replaces them.
            m_CategorieAnagrafica = null;

            WcfChannelFactoryPrivacyAPI.Close();
            WcfChannelFactoryPrivacyAPI = null;

            return true;
        }


        #endregion
    }
}

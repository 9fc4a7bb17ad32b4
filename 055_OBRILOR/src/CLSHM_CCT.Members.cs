// The part of CLSHM_CCT that is missing here: the settings that CaricaParametri loads, the cached
// service clients and the login identity, the metadata sent with a signed document, the ErroreCCT
// event, the connection helpers, and the two entry points that the COM caller starts: Pubblica
// (publish a document in the Knos CS preservation service, signed on the signing hub or by the
// caller) and Importa (import the preserved files of documents into the default folder).
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using NLog;
using OBRILOR.FileTransfer;
using OBRILOR.UserAuthentication;

[assembly: InternalsVisibleTo("BRALAZA")]
[assembly: InternalsVisibleTo("Knos.Tests")]

namespace OBRILOR
{
    public partial class CLSHM_CCT
    {
        private static readonly Logger _logger = LogManager.GetCurrentClassLogger();

        private UserAuthenticationClient pUserAuthentication;
        private FileTransferClient pFileTransfer;
        private ServizioCS.ServizioCSClient pServizioCS;

        /// <summary>The metadata of the document being published, as SetObjectProperty records them for the signing hub.</summary>
        private Dictionary<string, string> metadataCct = new Dictionary<string, string>();

        /// <summary>Errors (code 1 login, 2 signature, 3 publication, 4/5 download, 6 import) and notices (code 0).</summary>
        public event ErroreCCTHandler ErroreCCT = delegate { };

        #region parametri

        internal string Url { get; set; }

        internal bool HttpsMode { get; set; }

        internal string UserName { get; set; }

        internal string Password { get; set; }

        internal byte ProxyInd { get; set; }

        internal string ProxyHttp { get; set; }

        internal string ProxyPort { get; set; }

        internal string ProxyUser { get; set; }

        internal string ProxyPass { get; set; }

        internal int ProduttoreId { get; set; }

        /// <summary>HM30_INDTIPOFIRMA: 0 signs on the signing hub (enTipoFirma.LorbeZoSign), 1 lets the caller sign (TsLegacy).</summary>
        internal byte TipoFirma { get; set; }

        internal UserIdentityDC UserIdentity { get; set; }

        public bool Initialized { get; private set; }

        #endregion parametri

        private void OpenConnection()
        {
            if (Gcon_Connect.State != ConnectionState.Open)
                Gcon_Connect.Open();
        }

        private void CloseConnection()
        {
            if (Gcon_Connect.State != ConnectionState.Closed)
                Gcon_Connect.Close();
        }

        /// <summary>
        /// Publishes one document. oConfigurazione is the caller's configuration of the document:
        /// Classe (the typed PdI, e.g. "PdI2014DC"), GUID (its HM38_GAMMADOCMAN row), DocId (the
        /// caller's id of the document, which the events carry) and Ditta (RagSoc, CodiceFiscale,
        /// PartitaIva). The metadata fill the typed PdI through SetObjectProperty. With no file at
        /// fPath the caller is asked to write the archived document there (GetDocumentoArchiviato).
        /// With TipoFirma 0 the document is signed on the signing hub, which sends it on to the
        /// service (the outcome comes through ErroreCCT); otherwise the caller signs the file at
        /// fPath (Firma) and it is uploaded here, its id recorded, and PubblicazioneTerminata raised.
        /// </summary>
        public bool Pubblica(object oConfigurazione, string CompanyCode, string fPath, string[] NomiMetadati, object[] ValoriMetadati, object DataIni, object DataFin, string AnnoFisc, string Titolo)
        {
            try
            {
                dynamic configurazione = oConfigurazione;
                this.CompanyCode = CompanyCode;
                string guid = "" + configurazione.GUID;
                int docId = Convert.ToInt32(configurazione.DocId);
                string classe = (string)configurazione.Classe;
                Type tipoPdI = typeof(PdIBase).Assembly.GetType(typeof(PdIBase).Namespace + "." + classe);
                if (tipoPdI == null || !tipoPdI.IsSubclassOf(typeof(PdIBase)))
                    throw new ArgumentException("Classe documento sconosciuta: " + classe);
                PdIBase pdi = (PdIBase)Activator.CreateInstance(tipoPdI);

                metadataCct = new Dictionary<string, string>();
                for (int i = 0; NomiMetadati != null && i < NomiMetadati.Length; i++)
                    SetObjectProperty(pdi, NomiMetadati[i], ValoriMetadati[i]);

                if (!String.IsNullOrEmpty(fPath) && !File.Exists(fPath))
                    GetDocumentoArchiviato?.Invoke(docId);
                if (String.IsNullOrEmpty(fPath) || !File.Exists(fPath))
                    throw new FileNotFoundException("Documento da pubblicare non trovato: " + fPath);

                BeforePubblica?.Invoke(docId);

                if ((enTipoFirma)TipoFirma == enTipoFirma.LorbeZoSign)
                {
                    SignerInfo signer = new SignerInfo();
                    if (!GetSignerInfo(CompanyCode, ref signer))
                        return false;
                    DigitalSignAndSendToCCT(configurazione, fPath, signer.FiscalCode, signer.Pin, signer.FiscalCode, signer.TransmitterId);
                    return true;
                }

                Firma?.Invoke(docId);

                byte[] content = File.ReadAllBytes(fPath);
                pdi.FileName = Path.GetFileName(fPath);
                pdi.FileContent = content;
                pdi.FileSize = content.Length;
                pdi.HashType = HashType.SHA256;
                using (SHA256 sha = SHA256.Create())
                {
                    StringBuilder hash = new StringBuilder();
                    foreach (byte b in sha.ComputeHash(content))
                        hash.Append(b.ToString("x2"));
                    pdi.HashValue = hash.ToString();
                }
                // The typed PdI that carry a file type get it from the name, e.g. "a.pdf.p7m" is pdf_p7m.
                PropertyInfo fileType = tipoPdI.GetProperty("FileType", BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                PdIFileType tipoFile;
                string estensione = Path.GetExtension(pdi.FileName).TrimStart('.');
                if (estensione.ToLower() == "p7m" || estensione.ToLower() == "m7m")
                    estensione = Path.GetExtension(Path.GetFileNameWithoutExtension(pdi.FileName)).TrimStart('.') + "_" + estensione;
                if (fileType != null && fileType.PropertyType == typeof(PdIFileType))
                    fileType.SetValue(pdi, Enum.TryParse(estensione.ToLower(), out tipoFile) ? tipoFile : PdIFileType.Altro, null);

                if (UserIdentity == null) Login();
                UploadPdIOutputDC_v2 result = FileTransfer.UploadPdI_v2(
                    new FileTransfer.UserIdentityInputDC { Username = UserName, SecurityToken = UserIdentity.SecurityToken },
                    new UploadTypedPdIInputDC { PdIBase = pdi, SoggettoTitolare = produttore });
                _logger.Info("Pubblica - IdPdI: " + result.IdPdI);

                AggiornaCCTId(result.IdPdI, guid);
                AggiornaDatiPubblicazione(result.IdPdI, guid, ToDate(DataIni), ToDate(DataFin), AnnoFisc, Titolo);
                PubblicazioneTerminata?.Invoke();
                return true;
            }
            catch (Exception ex)
            {
                _logger.Error("Pubblica - Error: " + ex.Message);
                ErroreCCT("Errore in Pubblica: " + ex.Message, 3);
                return false;
            }
        }

        /// <summary>
        /// Downloads the preserved file of each PdI into DefaultPath: a file not there yet is written
        /// and ImportazioneEseguita raised with its id, one already there is left as it is.
        /// </summary>
        public bool Importa(string[] IdPdI)
        {
            try
            {
                if (UserIdentity == null) Login();
                var UserInput = new ServizioCS.UserIdentityInputDC();
                UserInput.SecurityToken = UserIdentity.SecurityToken;
                UserInput.Username = UserName;
                for (int i = 0; i < IdPdI.Length; i++)
                {
                    ChangeFormCaption?.Invoke("Importa", "Importazione " + (i + 1) + " di " + IdPdI.Length);
                    ServizioCS.GetTypedPdIOutputDC_v2 result = ServizioCS.GetTypedPdI_v2(UserInput, IdPdI[i], true);
                    if (result.InfoTypedPdI == null)
                    {
                        ErroreCCT("Errore: File CCT " + IdPdI[i] + " non disponibile", 5);
                        continue;
                    }
                    string filePath = Path.Combine(DefaultPath, Path.GetFileName(result.InfoTypedPdI.FileInfo.FileName));
                    if (File.Exists(filePath))
                        continue;
                    File.WriteAllBytes(filePath, result.InfoTypedPdI.FileInfo.FileContent);
                    ImportazioneEseguita?.Invoke(Convert.ToInt32(IdPdI[i]));
                }
                return true;
            }
            catch (Exception ex)
            {
                _logger.Error("Importa - Error: " + ex.Message);
                ErroreCCT("Errore in Importa: " + ex.Message, 6);
                return false;
            }
        }

        /// <summary>A date from the COM caller: Empty, Null or nothing give null.</summary>
        private static DateTime? ToDate(object value)
        {
            return value == null || value is DBNull ? (DateTime?)null : Convert.ToDateTime(value);
        }
    }
}

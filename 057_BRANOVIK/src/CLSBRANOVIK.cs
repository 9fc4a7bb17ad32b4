// The COM classes of the library (missing from the code base), written from their contracts
// ICLSBRANOVIK, ICLSBRANOVIK_Events, ICLSIE_FATTURA, ICLSIE_LOTTO, ICLSIE_FILEINFO and
// _ICLSIE_COLLECTIONS: the client of the Knos FE Passiva services (incoming e-invoices). The Knos
// server and account are those of the company database's archive parameters (HM30_PARGEN), as for
// the Knos CS client (part 055).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.ServiceModel;
using BRANOVIK.FileTransfer;
using BRANOVIK.ServizioFEPassiva;
using BRANOVIK.UserAuthentication;

[assembly: InternalsVisibleTo("Knos.Tests")]

namespace BRANOVIK
{
    [ComVisible(false)]
    public delegate void ErroreFEPAHandler(string Message, int code);

    [Guid("0bf7f00e-0b59-403b-b507-615f4953c17a")]
    [ProgId("BRANOVIK.CLSBRANOVIK")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(ICLSBRANOVIK_Events))]
    [ComDefaultInterface(typeof(ICLSBRANOVIK))]
    [ComVisible(true)]
    public class CLSBRANOVIK : ICLSBRANOVIK
    {
        /// <summary>Documents per page of GetList.</summary>
        private const int PageSize = 10;

        private string connectionStringNET;
        private string securityToken;

        public event ErroreFEPAHandler ErroreFEPA;

        protected string Url { get; set; }
        protected string UserName { get; set; }
        protected string Password { get; set; }
        protected bool HttpsMode { get { return Url != null && Url.ToLower().StartsWith("https://"); } }

        public int Ditta { get; set; }

        /// <summary>Setting the connection string loads the Knos parameters from the company database.</summary>
        public string ConnectionStringNET
        {
            get { return connectionStringNET; }
            set
            {
                connectionStringNET = value;
                try
                {
                    CaricaParametri();
                }
                catch (Exception ex)
                {
                    OnErrore("Errore lettura parametri: " + ex.Message, 1);
                }
            }
        }

        /// <summary>Reads the active Knos archive parameters (address, user, password stored encrypted).</summary>
        private void CaricaParametri()
        {
            using (SqlConnection connection = new SqlConnection(connectionStringNET))
            using (SqlCommand command = new SqlCommand("SELECT HM30_URL, HM30_USRKNOS, HM30_PWDKNOS FROM HM30_PARGEN WHERE HM30_TIPOARCH = 3 AND HM30_ATTIVO = 1", connection))
            {
                connection.Open();
                using (SqlDataReader reader = command.ExecuteReader())
                {
                    if (!reader.Read())
                        throw new InvalidOperationException("Parametri Knos non trovati");
                    Url = reader.GetString(0);
                    UserName = reader.GetString(1);
                    Password = new SolraDex.Alyante.Security.PasswordStorage().XORDecrypt(reader.GetString(2).Trim());
                }
            }
        }

        private EndpointAddress Address(string service, int type)
        {
            return new EndpointAddress(Url + "/knos/wcf/FE/Passiva/" + service + ".svc/http" + (HttpsMode ? "s" : "") + (type == 0 ? "/text" : "/mtom"));
        }

        public bool Login()
        {
            try
            {
                using (UserAuthenticationClient client = new UserAuthenticationClient(new CustomHTTPBinding(HttpsMode), Address("UserAuthentication", 0)))
                {
                    AuthenticationOutputDC output = client.BasicAuthentication(new BasicAuthenticationInputDC { UserName = UserName, Password = Password });
                    securityToken = output.UserIdentity == null ? null : output.UserIdentity.SecurityToken;
                }
                if (securityToken == null)
                    throw new ArgumentException("Autenticazione fallita");
                return true;
            }
            catch (Exception ex)
            {
                OnErrore("Errore autenticazione: " + ex.Message, 1);
                return false;
            }
        }

        private ServizioFEPassiva.UserIdentityInputDC Identity()
        {
            if (securityToken == null && !Login())
                throw new InvalidOperationException("Autenticazione fallita");
            return new ServizioFEPassiva.UserIdentityInputDC { Username = UserName, SecurityToken = securityToken };
        }

        /// <summary>Downloads a document (invoice or attachment) of an object to the path (a folder keeps the service's file name).</summary>
        public bool GetFile(int IdObject, int idDoc, string DownloadedFilePath)
        {
            try
            {
                using (FileTransferClient client = new FileTransferClient(new CustomHTTPBinding(HttpsMode, 1), Address("FileTransfer", 1)))
                {
                    DownloadFileOutputDC output = client.DownloadFile(Identity(), new DownloadFileInputDC { IdObject = IdObject, IdDoc = idDoc });
                    string path = Directory.Exists(DownloadedFilePath) ? Path.Combine(DownloadedFilePath, Path.GetFileName(output.FileInfo.FileName)) : DownloadedFilePath;
                    File.WriteAllBytes(path, output.File);
                }
                return true;
            }
            catch (Exception ex)
            {
                OnErrore("Errore in GetFile: " + ex.Message, 2);
                return false;
            }
        }

        /// <summary>Sends the buyer's outcome (accept or reject) of an invoice; returns the id of the outcome, or -1.</summary>
        public int UploadEsito(string filePath, string esito, string identificativoSdI, string motivo = "")
        {
            try
            {
                using (FileTransferClient client = new FileTransferClient(new CustomHTTPBinding(HttpsMode, 1), Address("FileTransfer", 1)))
                {
                    UploadEsitoCommittenteOutputDC output = client.UploadEsitoCommittente(Identity(), new UploadEsitoCommittenteInputDC
                    {
                        IdentificativoSdI = identificativoSdI,
                        Esito = esito,
                        Descrizione = motivo,
                        FileName = Path.GetFileName(filePath),
                        File = File.ReadAllBytes(filePath)
                    });
                    return output.IdObject;
                }
            }
            catch (Exception ex)
            {
                OnErrore("Errore in UploadEsito: " + ex.Message, 3);
                return -1;
            }
        }

        public int GetPageCount(int IdStatus = 4601)
        {
            try
            {
                return Search(1, IdStatus).PageCount;
            }
            catch (Exception ex)
            {
                OnErrore("Errore in GetPageCount: " + ex.Message, 4);
                return 0;
            }
        }

        /// <summary>One page of the invoices and batches in the state: batches carry their invoices.</summary>
        public CLSIE_COLLECTIONS GetList(int PageNumber = 1, int IdStatus = 4601)
        {
            CLSIE_COLLECTIONS list = new CLSIE_COLLECTIONS();
            try
            {
                foreach (InfoPubblicazioneDC info in Search(PageNumber, IdStatus).ElencoInfo ?? new InfoPubblicazioneDC[0])
                {
                    InfoLottoDC lotto = info as InfoLottoDC;
                    if (lotto != null)
                    {
                        CLSIE_LOTTO item = Fill(new CLSIE_LOTTO(), info);
                        foreach (InfoFEDC fattura in lotto.ElencoInfoFE ?? new InfoFEDC[0])
                            item.Fatture.Add(Fattura(fattura));
                        list.Add(item);
                    }
                    else if (info is InfoFEDC)
                        list.Add(Fattura((InfoFEDC)info));
                }
            }
            catch (Exception ex)
            {
                OnErrore("Errore in GetList: " + ex.Message, 5);
            }
            return list;
        }

        private SearchFEOutputDC Search(int pageNumber, int idStatus)
        {
            using (ServizioFEPassivaClient client = new ServizioFEPassivaClient(new CustomHTTPBinding(HttpsMode), Address("ServizioFEPassiva", 0)))
            {
                return client.SearchFE(Identity(), new SearchFEInputDC
                {
                    SearchExpression = new SearchExpressionDC
                    {
                        SearchClause = new SearchClauseDC
                        {
                            Op = SearchClauseOperator.Equal,
                            Args = new[]
                            {
                                new SearchClauseArgumentDC { ArgType = SearchClauseArgType.FieldName, ArgValue = "IdStatus" },
                                new SearchClauseArgumentDC { ArgType = SearchClauseArgType.IntValue, ArgValue = idStatus }
                            }
                        }
                    },
                    PageNumber = pageNumber,
                    PageSize = PageSize
                });
            }
        }

        private static CLSIE_FATTURA Fattura(InfoFEDC info)
        {
            CLSIE_FATTURA fattura = Fill(new CLSIE_FATTURA(), info);
            fattura.Causali = info.Causali;
            fattura.DataFattura = info.DataFattura;
            fattura.Divisa = info.Divisa;
            fattura.IdLotto = info.IdLotto;
            fattura.ImportoTotaleDocumento = info.ImportoTotaleDocumento.HasValue ? info.ImportoTotaleDocumento.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) : "";
            fattura.NumeroFattura = info.NumeroFattura;
            fattura.PosizioneFattura = info.PosizioneFattura;
            fattura.TipoDocumento = info.TipoDocumento;
            foreach (ServizioFEPassiva.FileInfoDC file in info.FileList ?? new ServizioFEPassiva.FileInfoDC[0])
                fattura.FilesInfo.Add(new CLSIE_FILEINFO
                {
                    FileDescr = file.FileDescr,
                    FileMD5 = file.FileMD5,
                    FileName = file.FileName,
                    FileSize = file.FileSize,
                    FileType = (int)file.FileType,
                    IdDoc = file.IdDoc,
                    IdObject = file.IdObject
                });
            return fattura;
        }

        private static T Fill<T>(T item, InfoPubblicazioneDC info) where T : CLSIE_PUBBLICAZIONE
        {
            item.CodiceDestinatario = info.CodiceDestinatario;
            item.CodiceFiscaleCedentePrestatore = info.CodiceFiscaleCedentePrestatore;
            item.CodiceFiscaleCessionarioCommittente = info.CodiceFiscaleCessionarioCommittente;
            item.CognomeCedentePrestatore = info.CognomeCedentePrestatore;
            item.CognomeCessionarioCommittente = info.CognomeCessionarioCommittente;
            item.DateChangeStatus = info.DateChangeStatus;
            item.DateCreation = info.DateCreation;
            item.DenominazioneCedentePrestatore = info.DenominazioneCedentePrestatore;
            item.DenominazioneCessionarioCommittente = info.DenominazioneCessionarioCommittente;
            item.FileName = info.FileName;
            item.IdCodiceCedentePrestatore = info.IdCodiceCedentePrestatore;
            item.IdCodiceCessionarioCommittente = info.IdCodiceCessionarioCommittente;
            item.IdCodiceEmittenteTrasmittente = info.IdCodiceEmittenteTrasmittente;
            item.IdObject = info.IdObject;
            item.IdObjectCCT = info.IdObjectCCT ?? 0;
            item.IdPaeseCedentePrestatore = info.IdPaeseCedentePrestatore;
            item.IdPaeseCessionarioCommittente = info.IdPaeseCessionarioCommittente;
            item.IdPaeseEmittenteTrasmittente = info.IdPaeseEmittenteTrasmittente;
            item.IdStatus = info.IdStatus;
            item.IdentificativoSdI = info.IdentificativoSdI;
            item.NomeCedentePrestatore = info.NomeCedentePrestatore;
            item.NomeCessionarioCommittente = info.NomeCessionarioCommittente;
            item.ProgressivoInvio = info.ProgressivoInvio;
            item.SegnalazioniErrori = info.SegnalazioniErrori;
            item.StatusName = info.StatusName;
            item.TitoloCedentePrestatore = info.TitoloCedentePrestatore;
            item.UserFileName = info.UserFileName;
            return item;
        }

        private void OnErrore(string message, int code)
        {
            ErroreFEPAHandler handler = ErroreFEPA;
            if (handler != null)
                handler(message, code);
        }
    }

    /// <summary>The data that invoices and batches share (as InfoPubblicazioneDC on the service's side).</summary>
    [ComVisible(false)]
    public abstract class CLSIE_PUBBLICAZIONE
    {
        public string CodiceDestinatario { get; set; }
        public string CodiceFiscaleCedentePrestatore { get; set; }
        public string CodiceFiscaleCessionarioCommittente { get; set; }
        public string CognomeCedentePrestatore { get; set; }
        public string CognomeCessionarioCommittente { get; set; }
        public DateTime DateChangeStatus { get; set; }
        public DateTime DateCreation { get; set; }
        public string DenominazioneCedentePrestatore { get; set; }
        public string DenominazioneCessionarioCommittente { get; set; }
        public string FileName { get; set; }
        public string IdCodiceCedentePrestatore { get; set; }
        public string IdCodiceCessionarioCommittente { get; set; }
        public string IdCodiceEmittenteTrasmittente { get; set; }
        public int IdObject { get; set; }
        public int IdObjectCCT { get; set; }
        public string IdPaeseCedentePrestatore { get; set; }
        public string IdPaeseCessionarioCommittente { get; set; }
        public string IdPaeseEmittenteTrasmittente { get; set; }
        public int IdStatus { get; set; }
        public string IdentificativoSdI { get; set; }
        public string NomeCedentePrestatore { get; set; }
        public string NomeCessionarioCommittente { get; set; }
        public string ProgressivoInvio { get; set; }
        public string SegnalazioniErrori { get; set; }
        public string StatusName { get; set; }
        public string TitoloCedentePrestatore { get; set; }
        public string UserFileName { get; set; }
    }

    [Guid("b26a478d-a9b2-433c-a896-d330070e58d1")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class CLSIE_FATTURA : CLSIE_PUBBLICAZIONE, ICLSIE_FATTURA
    {
        public string[] Causali { get; set; }
        public DateTime DataFattura { get; set; }
        public string Divisa { get; set; }
        public int IdLotto { get; set; }
        public string ImportoTotaleDocumento { get; set; }
        public string NumeroFattura { get; set; }
        public int PosizioneFattura { get; set; }
        public string TipoDocumento { get; set; }
        public CLSIE_COLLECTIONS FilesInfo { get; set; } = new CLSIE_COLLECTIONS();
    }

    [Guid("d7511583-0e6a-4535-b718-d57c35b60b85")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class CLSIE_LOTTO : CLSIE_PUBBLICAZIONE, ICLSIE_LOTTO
    {
        public CLSIE_COLLECTIONS Fatture { get; set; } = new CLSIE_COLLECTIONS();
    }

    [Guid("e25f1f52-3c7a-4df7-877a-d03443983b19")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class CLSIE_FILEINFO : ICLSIE_FILEINFO
    {
        public string FileDescr { get; set; }
        public string FileMD5 { get; set; }
        public string FileName { get; set; }
        public int FileSize { get; set; }
        public int FileType { get; set; }
        public int IdDoc { get; set; }
        public int IdObject { get; set; }
    }

    /// <summary>A collection that VB6 walks with For Each or by index (from 0).</summary>
    [Guid("dccb03e9-50eb-42b7-abdc-f3cc13dcadc3")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class CLSIE_COLLECTIONS : _ICLSIE_COLLECTIONS, IEnumerable
    {
        private readonly List<object> items = new List<object>();

        internal void Add(object item)
        {
            items.Add(item);
        }

        public int RecordCount()
        {
            return items.Count;
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }

        public object this[int index]
        {
            get { return items[index]; }
        }
    }
}

/*
 * Exposes a bank-link hub service to COM clients. HUBClient wraps a HubClient.BankLinkClient, and
 * the HUB* classes copy the hub's Thrift results into COM-visible objects that hold dates as text
 * and collections as plain IEnumerable lists. Initialize must run first: it builds the client from
 * an XML config file, authenticates a professional by fiscal code and nonce, and keeps the
 * returned token for later hub calls and the fiscal code for the registry and download calls. The
 * public methods catch the hub's exceptions and return output objects with a success flag and a
 * message, so callers check the flag before reading any payload.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;

using HubClient;

using com.solradex.anagrafe.thrift;
using com.solradex.auth.thrift;
using com.solradex.informative;
using com.solradex.upload.thrift;
using com.solradex.xlsupload.thrift;

namespace DORBERIA
{
    /// <summary>
    /// Snapshot of the professional's hub record, filled once by the constructor. With
    /// ClassInterfaceType.None no class interface is generated, so COM clients reach the data only
    /// through IHUBProfessionista.
    /// </summary>
    [ComVisible(true)]
    [Guid("b6c77d29-96a5-4456-81a9-8521890e2a64")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBProfessionista : IHUBProfessionista
    {
        public String Ragsoc { get; set; }
        public String AggiornatoIl { get; set; }
        public Boolean AttivoSOLBERO { get; set; }
        public Boolean AttivoTS { get; set; }
        public String CodiceFiscaleOPiva { get; set; }
        public String EMail { get; set; }
        public String IdPostazione { get; set; }
        public String Rivenditore { get; set; }
        public String SubId { get; set; }
        /// <summary>
        /// Always a List&lt;HUBLicenza&gt;, empty when the hub sends none. HUBAzienda leaves its
        /// Licenze null in the same case.
        /// </summary>
        public IEnumerable Licenze { get; set; }
        public IEnumerable Aziende { get; set; }
        public short MaxLicenze { get; set; }
        public short LibereLicenze { get; set; }

        public HUBProfessionista(Professionista p)
        {
            Ragsoc = p.Ragsoc;
            // The hub gives milliseconds since the Unix epoch, and COMUtilities turns them into
            // text.
            AggiornatoIl = COMUtilities.UnixTimestampToString(p.AggiornatoIl);
            AttivoSOLBERO = p.AttivoSOLBERO;
            AttivoTS = p.AttivoTS;
            CodiceFiscaleOPiva = p.CodiceFiscaleOPiva;
            EMail = p.EMail;
            IdPostazione = p.IdPostazione;
            Rivenditore = p.Rivenditore;
            SubId = p.SubId;
            // If the hub's value lies outside -32768..32767, Convert.ToInt16 throws
            // OverflowException. LeggiProfessionista does not catch that exception, so it reaches
            // the caller.
            MaxLicenze = Convert.ToInt16(p.MaxLicenze);
            LibereLicenze = Convert.ToInt16(p.LibereLicenze);

            // licenze
            List<HUBLicenza> licenze = new List<HUBLicenza>();
            // A null licence list from the hub becomes an empty list here, so COM callers can
            // enumerate without a null check.
            if (p.Licenze != null)
            {
                foreach (Licenza l in p.Licenze)
                {
                    // Id is not assigned, so it keeps its default 0.
                    HUBLicenza l1 = new HUBLicenza();
                    l1.Pacchetto = l.Pacchetto;
                    l1.PacchettoAttivatoIl = COMUtilities.UnixTimestampToString(l.PacchettoAttivatoIl);
                    l1.PacchettoScadenzaIl = COMUtilities.UnixTimestampToString(l.PacchettoScadenzaIl); 
                    licenze.Add(l1);
                }
            }
            Licenze = licenze;

            // aziende
            List<HUBAzienda> aziende = new List<HUBAzienda>();
            if (p.Aziende != null)
            {
                // Fully qualified because com.solradex.informative, also imported, declares its
                // own Azienda type.
                foreach (com.solradex.anagrafe.thrift.Azienda a in p.Aziende)
                {
                    // The per-company conversion keeps HUBAzienda's rule, so each company's
                    // optional parts may still be null.
                    HUBAzienda hubAzienda = new HUBAzienda(a);
                    aziende.Add(hubAzienda);
                }
            }
            Aziende = aziende;
        }
    }

    /// <summary>
    /// One licence package. Both dates are stored as text made by COMUtilities.
    /// </summary>
    [ComVisible(true)]
    [Guid("f44ceb24-21cb-4fe7-bfec-4859ebc69bb0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBLicenza : IHUBLicenza
    {
        public Double Id { get; set; }
        public String Pacchetto  { get; set; }
        public String PacchettoAttivatoIl  { get; set; }
        public String PacchettoScadenzaIl { get; set; }
    }

    /// <summary>
    /// COM-visible company record as returned by the registry calls (read, create, delete, licence
    /// activation).
    /// </summary>
    [ComVisible(true)]
    [Guid("a101af6d-eed6-4ecb-81d9-c6dc7e7af8b7")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBAzienda : IHUBAzienda
    {
     
        public String AggiornatoIl { get; set; }
        public String CodiceFiscaleOPIva { get; set; }
        public IEnumerable Iban { get; set; }
        public IEnumerable Licenze { get; set; }
        public String RagioneSociale { get; set; }
        public String Sia { get; set; }
        public String TipoSia { get; set; }
        public String UltimaLettura { get; set; }
        /// <summary>
        /// Null when the hub sent no SOLBERO outcome for the company.
        /// </summary>
        public IHUBSolbero Solbero { get; set; }


        /// <summary>
        /// This public parameterless constructor lets COM clients create an empty instance, whose
        /// properties all stay null.
        /// </summary>
        public HUBAzienda()
        {}
        
            


        /// <summary>
        /// Each optional part (IBANs, SOLBERO outcome, licences) is copied only when the hub sends
        /// it. Otherwise the property stays null, and callers must not read a null as "no items".
        /// </summary>
        public HUBAzienda(com.solradex.anagrafe.thrift.Azienda a)
        {

            AggiornatoIl = COMUtilities.UnixTimestampToString(a.AggiornatoIl);
            CodiceFiscaleOPIva = a.CodiceFiscaleOPIva;
            RagioneSociale = a.RagioneSociale;
            Sia = a.Sia;
            TipoSia = a.TipoSia;
            UltimaLettura = COMUtilities.UnixTimestampToString(a.UltimaLettura);

            // iban
            if (a.Iban != null)
            {
                // The IBANs are copied into a new list, so the COM object does not hold the Thrift
                // collection itself.
                List<String> ibans = new List<String>();
                foreach (String iban in a.Iban)
                {
                    ibans.Add(iban);
                }
                Iban = ibans;
            }

            // solbero
            if (a.Solbero != null)
            {
                // Only the date and outcome text are copied. The date goes through the same
                // millisecond conversion as the other timestamps.
                Solbero = new HUBSolbero();
                Solbero.DataAggiornatoSOLBERO = COMUtilities.UnixTimestampToString(a.Solbero.DataAggiornatoSOLBERO);
                Solbero.EsitoSOLBERO = a.Solbero.EsitoSOLBERO;
            }

            // licenze
            if (a.Licenze != null)
            {
                List<HUBLicenza> licenze = new List<HUBLicenza>();
                foreach (Licenza l in a.Licenze)
                {
                    HUBLicenza l1 = new HUBLicenza();
                    l1.Pacchetto = l.Pacchetto;
                    l1.PacchettoAttivatoIl = COMUtilities.UnixTimestampToString(l.PacchettoAttivatoIl);
                    l1.PacchettoScadenzaIl = COMUtilities.UnixTimestampToString(l.PacchettoScadenzaIl);
                    licenze.Add(l1);
                }
                Licenze = licenze;
            }
            
        }
    }

    /// <summary>
    /// SOLBERO date and outcome for a company. The date is already text.
    /// </summary>
    [ComVisible(true)]
    [Guid("aa5cd1e3-7f2e-4dc1-8c64-0a4d17975f72")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBSolbero : IHUBSolbero
    {
        public String DataAggiornatoSOLBERO { get; set; }
        public String EsitoSOLBERO { get; set; }
    }

    [ComVisible(true)]
    [Guid("2ae782b6-5dc3-4717-ba7d-7397fabb83e7")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBFile : IHUBFile
    {
        public String CodiceFiscaleOPIva { get; set; }
        public String CodiceFiscaleOPIvaSia { get; set; }
        public String Sia { get; set; }
    }

    /// <summary>
    /// Parsed parts of one movement, filled in DownloadMovimenti only when the hub sends a Decoded
    /// part.
    /// </summary>
    [ComVisible(true)]
    [Guid("b68573ab-3bdc-4191-95b6-fa0905f7da0f")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBDecoded : IHUBDecoded
    {
        public String DescrizioneMovimento { get; set; }
        public String Iban { get; set; }
        public String PIVAoCF { get; set; }
        public String RagioneSociale { get; set; }
    }

    /// <summary>
    /// One movement from a download. RecordFull holds the raw record after Base64 decoding as
    /// UTF-8. Decoded stays null when the hub sent no parsed fields.
    /// </summary>
    [ComVisible(true)]
    [Guid("83fce6c2-e52e-4ce0-ba8a-5a655b63aa06")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBRecord : IHUBRecord
    {
        public String Data { get; set; }
        public IHUBDecoded Decoded { get; set; }
        public String Id { get; set; }
        public String IdContesto { get; set; }
        public String Progressivo { get; set; }
        public String Tipo { get; set; }
        public String RecordFull { get; set; }
    }

    /// <summary>
    /// Records holds HUBRecord items in the order the hub returned them. IdEstrazione is the value
    /// to pass to ComunicaElaborazione once they are processed.
    /// </summary>
    [ComVisible(true)]
    [Guid("24fcc470-632d-4f3a-bd07-e8c9f217a2c0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBEstrazione : IHUBEstrazione
    {
        public IEnumerable Records { get; set; }
        public String IdEstrazione { get; set; }
    }

    internal class COMUtilities
    {
        /// <summary>
        /// Adds the milliseconds to midnight 1970-01-01 with no time-zone conversion, so the text
        /// shows the UTC clock time. Example: 86400000 becomes 1970-01-02 00:00:00. ToString() uses
        /// the current culture, so the date order and separators depend on the host machine's
        /// settings.
        /// </summary>
        public static String UnixTimestampToString(Int64 unixTimeInMillisconds)
        {         
            return DateTime.ParseExact("1970-01-01", "yyyy-MM-dd", CultureInfo.InvariantCulture).AddMilliseconds(unixTimeInMillisconds).ToString();
        }
    }

    /// <summary>
    /// COM entry point for the hub. One instance serves one professional at a time: Initialize sets
    /// the connection, token and fiscal code that the other methods reuse.
    /// </summary>
    [ComVisible(true)]
    [Guid("6af3e38b-0fb2-4999-9e07-1b73eb45b908")]
    [ClassInterface(ClassInterfaceType.None)]
    public class HUBClient : IBankLinkClient
    {
        /// <summary>
        /// Created by Initialize. It stays null until Initialize has got past the client
        /// construction.
        /// </summary>
        private HubClient.BankLinkClient _hub;
        /// <summary>
        /// Token from authRequest, passed to every hub call.
        /// </summary>
        private SecurityToken _token;
        /// <summary>
        /// Fiscal code given to Initialize. The registry calls and the download request use it as
        /// the owner or user.
        /// </summary>
        private String _currentProfessionista;
        /// <summary>
        /// Set to true only after a successful Initialize. The registry methods check it and return
        /// a failure output instead of calling the hub.
        /// </summary>
        private Boolean _isInitialized;

        public HUBClient()
        {
            _isInitialized = false;

            // forzo il protocollo TLS a v1.0 o superiore
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
        }

        /// <summary>
        /// Builds the client, then authenticates. On any exception it returns a failure carrying
        /// the exception message and leaves _isInitialized unchanged.
        /// </summary>
        public IBaseOutput Initialize(String configPath, String cfProfessionista, String nonce)
        {
            HUBAuthOutput output;
            try
            {
                // Both a null path and an empty path fall back to DORBERIA_config.xml next to this
                // assembly, not in the working directory of the host application.
                if ("".Equals(configPath) || configPath == null)
                {
                    String dll = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                    configPath = dll + "/DORBERIA_config.xml";
                }


                // The client is built from the config first, because authRequest goes through it.
                // If construction throws, the token and fiscal code are not touched.
                _hub = new HubClient.BankLinkClient(configPath);
                _token = _hub.authRequest(cfProfessionista, nonce);
                _currentProfessionista = cfProfessionista;
            }
            catch (AuthenticationException e)
            {
                output = new HUBAuthOutput(false, e.Message);
                return output;
            }
            catch (Exception e)
            {
                // Any other error, such as a missing or unreadable config file, produces the same
                // failure output as an authentication error.
                output = new HUBAuthOutput(false, e.Message);
                return output;
            }
            output = new HUBAuthOutput(true, "Autenticazione HUB Banklink eseguita correttamente");
            // Reached only when both the construction and authRequest succeeded.
            _isInitialized = true;
            return output;
        }

        public IHUBProfessionistaOut LeggiProfessionista()
        {
            HUBProfessionista p = null;
            HUBProfessionistaOut output;
            // Without Initialize there is no token or client, so the method fails before touching
            // _hub.
            if (!_isInitialized)
            {
                output = new HUBProfessionistaOut(false, "HUBClient non inizializzato", null);
                return output;
            }

            try
            {
                // Reads the record of the professional who authenticated. Any hub exception other
                // than the two caught below reaches the caller.
                Professionista professionista = _hub.leggiProfessionista(_token, _currentProfessionista);
                p = new HUBProfessionista(professionista);
            }
            catch (com.solradex.anagrafe.thrift.GenericError e)
            {
                output = new HUBProfessionistaOut(false, "HUB GenericError: " + e.Message, null);
                return output;
            }
            catch (com.solradex.anagrafe.thrift.ValidationException e)
            {
                output = new HUBProfessionistaOut(false, "HUB ValidationException: " + e.Message, null);
                return output;
            }

            output = new HUBProfessionistaOut(true, "LeggiProfessionista eseguito correttamente", p);
            return output;
        }

        public IHUBAziendaOut LeggiAzienda(String sia)
        {
            HUBAzienda a = null;
            HUBAziendaOut output;
            if (!_isInitialized)
            {
                output = new HUBAziendaOut(false, "HUBClient non inizializzato", null);
                return output;
            }

            try
            {
                CFSia cFsia = new CFSia();
                // The company is identified by the professional's fiscal code paired with the SIA
                // code.
                cFsia.CodiceFiscaleOPIva = _currentProfessionista;
                cFsia.Sia = sia;
                com.solradex.anagrafe.thrift.Azienda azienda = _hub.leggiAzienda(_token, cFsia);
                a = new HUBAzienda(azienda);
            }
            catch (com.solradex.anagrafe.thrift.GenericError e)
            {
                output = new HUBAziendaOut(false, "HUB GenericError: " + e.Message, null);
                return output;
            }
            catch (com.solradex.anagrafe.thrift.ValidationException e)
            {
                output = new HUBAziendaOut(false, "HUB ValidationException: " + e.Message, null);
                return output;
            }

            output = new HUBAziendaOut(true, "LeggiAzienda eseguito correttamente", a);
            return output;
        }

        public IHUBAziendaOut CreaAzienda(String sia, String ragsociale, String tiposia, String codFisPIVA)
        {
            HUBAzienda hubAzienda = null;
            HUBAziendaOut output;
            if (!_isInitialized)
            {
                output = new HUBAziendaOut(false, "HUBClient non inizializzato", null);
                return output;
            }

            // Two different fiscal codes are set. The outer one is the authenticated professional
            // who owns the company, and the inner one, from codFisPIVA, is the new company's own
            // code.
            CFAzienda cfAzienda = new CFAzienda();
            cfAzienda.CodiceFiscaleOPIva = _currentProfessionista;
            CreaAzienda creaAzienda = new CreaAzienda();
            creaAzienda.CodiceFiscaleOPIva = codFisPIVA;
            creaAzienda.RagioneSociale = ragsociale;
            creaAzienda.Sia = sia;
            creaAzienda.TipoSia = tiposia;
            cfAzienda.Azienda = creaAzienda;

            try
            {
                com.solradex.anagrafe.thrift.Azienda azienda = _hub.creaAzienda(_token, cfAzienda);
                hubAzienda = new HUBAzienda(azienda);
            }
            catch (com.solradex.anagrafe.thrift.GenericError e)
            {
                output = new HUBAziendaOut(false, "HUB GenericError: " + e.Message, null);
                return output;
            }
            catch (com.solradex.anagrafe.thrift.ValidationException e)
            {
                output = new HUBAziendaOut(false, "HUB ValidationException: " + e.Message, null);
                return output;
            }

            output = new HUBAziendaOut(true, "CreaAzienda eseguito correttamente", hubAzienda);
            return output;
        }

        public IHUBAziendaOut EliminaAzienda(String sia)
        {
            HUBAzienda hubAzienda = null;
            HUBAziendaOut output;
            if (!_isInitialized)
            {
                output = new HUBAziendaOut(false, "HUBClient non inizializzato", null);
                return output;
            }

            // Deletion uses the same professional-plus-SIA key as LeggiAzienda. The company
            // returned by the hub is wrapped into the output.
            CFSia cfSia = new CFSia();
            cfSia.CodiceFiscaleOPIva = _currentProfessionista;
            cfSia.Sia = sia;

            try
            {
                com.solradex.anagrafe.thrift.Azienda azienda = _hub.eliminaAzienda(_token, cfSia);
                hubAzienda = new HUBAzienda(azienda);
            }
            catch (com.solradex.anagrafe.thrift.GenericError e)
            {
                output = new HUBAziendaOut(false, "HUB GenericError: " + e.Message, null);
                return output;
            }
            catch (com.solradex.anagrafe.thrift.ValidationException e)
            {
                output = new HUBAziendaOut(false, "HUB ValidationException: " + e.Message, null);
                return output;
            }

            output = new HUBAziendaOut(true, "EliminaAzienda eseguito correttamente", hubAzienda);
            return output;
        }

        /// <summary>
        /// Sends a CBI file without checking _isInitialized. A null client or an empty or invalid
        /// path throws inside the try, and the general catch returns that as a failure.
        /// </summary>
        public IHUBEsitoUploadOut UploadCBI(String fileCBI)
        {
            HUBEsitoUploadOut output;
            try
            {
                List<com.solradex.upload.thrift.Esito> esito = _hub.uploadCbi(_token, new FileInfo(fileCBI)); 
                // Only the first Esito of the list is reported. An empty list makes ElementAt(0)
                // throw, and that ends in the general catch as a failure with count 0.
                output = new HUBEsitoUploadOut(true, esito.ElementAt(0).Msg, esito.ElementAt(0).Count);
            }
            catch (com.solradex.upload.thrift.ValidationException e)
            {
                output = new HUBEsitoUploadOut(false, e.Message, 0);
                return output;
            }
            catch (com.solradex.upload.thrift.GenericError e)
            {
                output = new HUBEsitoUploadOut(false, e.Message, 0);
                return output;
            }
            catch (Exception e)
            {
                output = new HUBEsitoUploadOut(false, e.Message, 0);
                return output;
            }
            return output;
        }

        public IHUBEsitoUploadXlsOut UploadXls(String fileXls, String sia, String iban)
        {
            HUBEsitoUploadXlsOut output;
            try
            {
                // Sends the XLS file for the given SIA and IBAN and copies the hub's outcome
                // fields into the output: count, default-causal flag, date range and message.
                com.solradex.xlsupload.thrift.Esito esito = _hub.uploadXls(_token, new FileInfo(fileXls), sia, iban);
                output = new HUBEsitoUploadXlsOut(true, "Upload file XLS eseguito correttamente.",  esito.Count, esito.CausaliDefault, esito.DataInizio, esito.DataFine, esito.Msg);
            }
            catch (com.solradex.xlsupload.thrift.ValidationException e)
            {
                // On failure the count is 0, the flag is false and the three text fields are empty
                // strings, never null.
                output = new HUBEsitoUploadXlsOut(false, e.Message, 0, false, "", "", "");
                return output;
            }
            catch (com.solradex.xlsupload.thrift.GenericError e)
            {
                output = new HUBEsitoUploadXlsOut(false, e.Message, 0, false, "", "", "");
                return output;
            }
            catch (Exception e)
            {
                output = new HUBEsitoUploadXlsOut(false, e.Message, 0, false, "", "", "");
                return output;
            }
            return output;
        }

        /// <summary>
        /// Asks for the movements of one company and one IBAN over a date range, and returns them
        /// with the extraction id to acknowledge later.
        /// </summary>
        public IHUBDownloadMovimentidOut DownloadMovimenti(String sia, String iban, String dataDa, String dataA, Int32 tipoDownload)
        {
            HUBDownloadMovimentiOut output;
            HUBEstrazione hubEstrazione = new HUBEstrazione();
            List<HUBRecord> hubRecords = new List<HUBRecord>();

            DownloadRequest req = new DownloadRequest();
            // The integer is cast straight to the TipoDownload enum. A value that matches no
            // member passes through unchecked, and the hub alone decides how to handle it.
            req.TipoDownload = (TipoDownload)tipoDownload;
            Aziende aziende = new Aziende();
            com.solradex.informative.Azienda az = new com.solradex.informative.Azienda();
            az.Sia = sia;
            az.Conti = new Conti();
            // The request always holds exactly one company with exactly one IBAN.
            az.Conti.Iban = new List<String>();
            az.Conti.Iban.Add(iban);
            aziende.Azienda = new List<com.solradex.informative.Azienda>();
            aziende.Azienda.Add(az);
            req.Aziende = aziende;
            Intervallo interv = new Intervallo();
            // The dates are passed on as given, with no parsing or format check here.
            interv.DataDa = dataDa;
            interv.DataA = dataA;
            req.Intervallo = interv;
            req.Utente = new Utente();
            req.Utente.Id = _currentProfessionista;
            // The support type is always CBI, which is why only the Cbi part of the response is
            // read below.
            req.TipoSupporto = TipoSupporto.CBI;

            try
            {
                DownloadResponse r = _hub.download(_token, req);
                // Only the first extraction is used. No extraction, or a first one with no Cbi
                // part, counts as success with no movements.
                if (r.Estrazioni.Estrazione.Count > 0 && r.Estrazioni.Estrazione.ElementAt(0).Cbi != null)
                {              
                    foreach (Record rec in r.Estrazioni.Estrazione.ElementAt(0).Cbi.Records.Record)
                    {
                        HUBRecord hr = new HUBRecord();
                        hr.Id = rec.Id;
                        hr.IdContesto = rec.IdContesto;
                        hr.Progressivo = rec.Progressivo;
                        hr.Tipo = rec.Tipo;
                        hr.Data = rec.Data;
                        // Invalid Base64 throws FormatException, which the general catch turns
                        // into a failure of the whole download, with no partial records.
                        hr.RecordFull = Encoding.UTF8.GetString(Convert.FromBase64String(rec.Record_));
      
                        if (rec.Decoded != null)
                        {
                            // estraggo i singoli campi del movimento
                            HUBDecoded hd = new HUBDecoded();
                            hd.RagioneSociale = rec.Decoded.RagioneSociale;
                            hd.PIVAoCF = rec.Decoded.PIVAoCF;
                            hd.Iban = rec.Decoded.Iban;
                            hd.DescrizioneMovimento = rec.Decoded.DescrizioneMovimento;
                            hr.Decoded = hd;
                        }
                        hubRecords.Add(hr);
                    }
                    // The id is stored so the caller can pass it to ComunicaElaborazione after
                    // processing the records.
                    hubEstrazione.IdEstrazione = r.IdEstrazione;
                    hubEstrazione.Records = hubRecords;

                    // The message counts the hub's records. Example: three records give "Download
                    // di 3 movimenti eseguito con successo.".
                    output = new HUBDownloadMovimentiOut(true, String.Format("Download di {0} movimenti eseguito con successo.", r.Estrazioni.Estrazione.ElementAt(0).Cbi.Records.Record.Count()), hubEstrazione);
                    return output;
                }
                else
                {
                    // Success with a null extraction, so callers must check for null even when the
                    // flag is true.
                    output = new HUBDownloadMovimentiOut(true, "Nessun movimento presente.", null);
                    return output;
                }
            
            }
            catch (com.solradex.informative.GenericError e)
            {
                output = new HUBDownloadMovimentiOut(false, e.Message, null);
                return output;
            }
            catch (Exception e)
            {
                // Any other exception, including a null part of the response, becomes a failure
                // with the exception message.
                output = new HUBDownloadMovimentiOut(false, e.Message, null);
                return output;
            }
        }

        /// <summary>
        /// Acknowledges an extraction id returned by DownloadMovimenti. The output reports success
        /// whenever the hub call does not throw.
        /// </summary>
        public IBaseOutput ComunicaElaborazione(String idEstrazione)
        {
            HUBAuthOutput output;
            AckRequest req = new AckRequest();
            req.IdEstrazione = idEstrazione;
            try
            {
                // The AckResponse is not inspected, so the result depends only on whether an
                // exception occurs. Exceptions other than the two caught below reach the caller.
                AckResponse a = _hub.comunicaElaborazione(_token, req);
            }
            catch (AuthenticationException e)
            {
                output = new HUBAuthOutput(false, "ComunicaElaborazione: " + e.Message);
                return output;
            }
            catch (com.solradex.upload.thrift.GenericError e)
            {
                output = new HUBAuthOutput(false, "ComunicaElaborazione: " + e.Message);
                return output;
            }

            output = new HUBAuthOutput(true, String.Format("ComunicaElaborazione per estrazione {0} eseguita correttamente", idEstrazione));
            return output;
        }
        
        /// <summary>
        /// Activates a licence for the company with this SIA code and returns the company as the
        /// hub sends it back, with its updated licence list.
        /// </summary>
        public IHUBAziendaOut AttivaLicenza(String sia)
        {
            HUBAzienda a = null;
            HUBAziendaOut output;
            if (!_isInitialized)
            {
                output = new HUBAziendaOut(false, "HUBClient non inizializzato", null);
                return output;
            }

            try
            {
                CFSia cFsia = new CFSia();
                cFsia.CodiceFiscaleOPIva = _currentProfessionista;
                cFsia.Sia = sia;
                com.solradex.anagrafe.thrift.Azienda azienda = _hub.attivaLicenza(_token, cFsia);
                a = new HUBAzienda(azienda);
            }
            catch (com.solradex.anagrafe.thrift.GenericError e)
            {
                output = new HUBAziendaOut(false, "HUB GenericError: " + e.Message, null);
                return output;
            }
            catch (com.solradex.anagrafe.thrift.ValidationException e)
            {
                output = new HUBAziendaOut(false, "HUB ValidationException: " + e.Message, null);
                return output;
            }

            output = new HUBAziendaOut(true, "AttivaLicenza eseguito correttamente", a);
            return output;
        }

        /// <summary>
        /// Mirror of AttivaLicenza: same key and error handling, but it calls disattivaLicenza and
        /// returns the resulting company.
        /// </summary>
        public IHUBAziendaOut DisattivaLicenza(String sia)
        {
            HUBAzienda a = null;
            HUBAziendaOut output;
            if (!_isInitialized)
            {
                output = new HUBAziendaOut(false, "HUBClient non inizializzato", null);
                return output;
            }

            try
            {
                CFSia cFsia = new CFSia();
                cFsia.CodiceFiscaleOPIva = _currentProfessionista;
                cFsia.Sia = sia;
                com.solradex.anagrafe.thrift.Azienda azienda = _hub.disattivaLicenza(_token, cFsia);
                a = new HUBAzienda(azienda);
            }
            catch (com.solradex.anagrafe.thrift.GenericError e)
            {
                output = new HUBAziendaOut(false, "HUB GenericError: " + e.Message, null);
                return output;
            }
            catch (com.solradex.anagrafe.thrift.ValidationException e)
            {
                output = new HUBAziendaOut(false, "HUB ValidationException: " + e.Message, null);
                return output;
            }

            output = new HUBAziendaOut(true, "DisattivaLicenza eseguito correttamente", a);
            return output;
        }


    }
}

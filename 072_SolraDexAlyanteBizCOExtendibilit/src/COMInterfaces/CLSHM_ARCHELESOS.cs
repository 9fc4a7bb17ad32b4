/*
 * Declares the managed face of a COM archiving component and connects its outgoing COM events to
 * .NET events. CLSHM_ARCHELESOS lists the members callers use and inherits IDisposable plus the
 * seven events of CLSHM_ARCHELESOS_Events. When the COM object fires an event through the dispatch
 * interface UCOMICLSHM_ARCHELESOSEvents, CLSHM_ARCHELESOSEventSink receives the call and wraps the
 * arguments in an event-args object. It then raises the matching .NET event with the sender held
 * by its base class and copies any by-reference values back, so the COM side sees what handlers
 * changed. The three event types use one interface id string, which is what pairs them.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using SolraDex.Alyante.Biz;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.Interop;
namespace SolraDex.Alyante.Biz.CO_Extendibility.COMInterfaces
{
    /// <summary>
    /// Interface for CLSHM_ARCHELESOS
    /// </summary>
    internal interface CLSHM_ARCHELESOS : IDisposable, CLSHM_ARCHELESOS_Events
    {
        #region Interface
        #region clsHM_ARCHELESOS

        /// <summary>
        /// Read-write collection of model parameters, kept beside the key-based
        /// SetParametroModello/GetParametroModello pair below.
        /// </summary>
        System.Collections.ICollection ParametriModello
        {
            get;set;
        }

        
        /// <summary>
        /// Argument order is value first, key second, the reverse of how GetParametroModello takes
        /// only the key.
        /// </summary>
        void SetParametroModello(object v, global::System.String key);
        
        object GetParametroModello(string key);

        /// <summary>
        /// Set-only: callers can switch batch mode on or off but cannot read the current setting
        /// back through this interface.
        /// </summary>
        bool BatchMode
        {
            set;
        }

        bool isPrepubblicazione
        {
            get;
            set;
        }
        
        
        bool HasUO
        {
            get;
            set;
        }
        
        
        bool HasKnos
        {
            get;
        }
        
        
        bool HasArchivia
        {
            get;
        }
        
        
        bool HasCCT
        {
            get;
        }
        
        
        bool ModeCCT
        {
            get;
            set;
        }

        bool HM40Enabled
        {
            get;
            set;
        }

        short ModalitaProtocollo
        {
            get;
            set;
        }

        bool WithProtocollo
        {
            get;
            set;
        }

        /// <summary>
        /// Read-only int, unlike the settable short ModalitaProtocollo above, so the two cannot be
        /// assigned interchangeably.
        /// </summary>
        int ModalitaProtocolloPrimaNota
        {
            get;
        }
        
        
        bool IsProtocolloPrimaNota
        {
            get;
        }
        
        
        bool IsPubblicato
        {
            get;
        }

        bool ArchiviazioneAbilitata
        {
            get;
        }

        /// <summary>
        /// These four DocLink members are separate read-write values from IdKnos, DbArchivia,
        /// SerialArchivia and RecordArchivia further down, though they have the same types.
        /// </summary>
        int IdKnosDocLink { get; set; }

        string DBArchiviaDocLink { get; set; }

        string SerialArchiviaDocLink { get; set; }

        int RecordArchiviaDocLink { get; set; }


        bool ForzaPubblicazione { get; set; }
        
        
        /// <summary>
        /// Returned by a method call, whereas RstInfoArchiviazione below is a read-only property of
        /// the same IRecordset type.
        /// </summary>
        SolraDex.AlyCE.Interop.IRecordset RecordSetEstesoInfoArchiviazione();

        IRecordset RstInfoArchiviazione
        {
            get;
        }
        
        
        bool AnnullateModifiche
        {
            get;
        }
        
        
        /// <summary>
        /// Typed as object, so callers must cast or use late binding to reach its members;
        /// ClasseGlobale below is the same.
        /// </summary>
        object ActiveInterface
        {
            get;
            set;
        }
        
        
        bool IsConnectedToKnos
        {
            get;
        }
        
        
        string GUID
        {
            get;
            set;
        }
        
        
        int IdKnos
        {
            get;
            set;
        }
        
        
        int IdCCT
        {
            get;
            set;
        }
        
        
        string DbArchivia
        {
            get;
            set;
        }
        
        
        string SerialArchivia
        {
            get;
            set;
        }
        
        
        int RecordArchivia
        {
            get;
            set;
        }
        
        
        string Protocollo
        {
            get;
            set;
        }

        bool IsNewGuid
        {
            get;
            set;
        }
        
        
        int Entita
        {
            get;
            set;
        }
        
        
        object ClasseGlobale
        {
            get;
            set;
        }
        
        
        string RagSoc
        {
            get;
            set;
        }
        
        
        int IDUtente
        {
            get;
            set;
        }
        
        
        string DescUtente
        {
            get;
            set;
        }
        
        
        string Username
        {
            get;
            set;
        }
        
        
        int CodDitta
        {
            get;
            set;
        }
        
        
        SolraDex.AlyCE.Interop.IConnection Connection
        {
            get;
            set;
        }
        
        
        /// <summary>
        /// bDebug defaults to false; C# compiles default values into each call site, so changing
        /// the default here does not affect callers already built.
        /// </summary>
        bool ConnectToKnos(bool bDebug = false);
        
        
        bool InitArchivia();
        
        
        object GetDocumentiDaRegistrare(short tipologia);
        
        
        bool AssociaDocumento(string Protocollo, string GUID);
        
        
        bool HasDocumento(string GUID);
        
        object GetDocumento(string GUID);
        
        
        void Terminate();

        bool ConfermaArchiviazione(bool provienzaBO, bool Update);

        void SvuotaArchiviazione();

        bool ConfermaModifiche();

        bool AnnullaModifiche();

        bool IsRegistered
        {
            get;
        }

        bool GetDocumentoAttuale();

        bool GetDocumentoAttualeODefault();

        void ResetInfoDocumento();

        bool GestioneDisabilitata
        {
            get;
        }

        string CodiceDocumento { get; set; }

        string SezDoc { get; set; }

        string AnnoDoc { get; set; }

        string CodicePrimaNota { get; set; }

        void OpenFormArchiviazioni();

        void ShowViewer();

        void ShowViewerPNota();

        string GetNewGUID();

        /// <summary>
        /// All four parameters are optional, defaulting to interattiva true, forza false, an empty
        /// filePath and generaProtocollo false.
        /// </summary>
        void SincronizzaArchivio(bool interattiva = true, bool forza = false, string filePath = "", bool generaProtocollo = false);

        string GetDocumentoPrimaNota();

        object SetEntitaByCampoGuid(string CampoGuid);

        void setWithProtocolloEnabled();

        void OpenFile(object AInterface, string key);

        void OpenFileByProtocollo(object AInterface, string Protocollo);

        void ArchiviaImportaXml(SolraDex.AlyCE.Interop.IConnection Connection);

        /// <summary>
        /// Cancel is passed by value, so no cancellation set inside the method can reach the caller
        /// through it.
        /// </summary>
        void StartLookup(bool Cancel, string str_SQL, object Arr_Fields, string Str_Caption, string Str_Connect);

        bool ProtocolloCorretto();

        /// <summary>
        /// idDettaglio is optional and defaults to 0; the result comes back as an untyped object.
        /// </summary>
        object setMassMode(short mode, short idDettaglio = 0);

        void SearchWebPubblication();

        bool IsDocumentoPrimaNotaRegistered();

        /// <summary>
        /// SubIdVoce defaults to 0 here and in the other IdVoce-based members that follow, and
        /// sGuid defaults to an empty string.
        /// </summary>
        void PubblicaByIDVoceTS(string filePath, string Stampa, short IdVoce, short SubIdVoce = 0, string sGuid = "");

        void VisualizzaStorico(short IdVoce, short SubIdVoce = 0);

        short CheckModalitaStampa(short IdVoce, short SubIdVoce = 0);

        bool RimuoviAssociazione();

        int NumeroPubblicazioniEffettuate(short IdVoce, short SubIdVoce = 0);

        /// <summary>
        /// error is a by-value string, so nothing written to it comes back to the caller;
        /// IdDocFileFattPA and IDDocInviato are long, while Esercizio and IdAzienda are int.
        /// </summary>
        void PubblicaFatturaPA(string PercorsoFileCompleto, 
        string NomeFile, 
        string EstFile, 
        DateTime DataDoc, 
        string SezDoc, 
        string NumDoc, 
        int Esercizio, 
        int IdAzienda, 
        string Az_IdPaese, 
        string Az_PartitaIva, 
        string Az_CodFiscale, 
        string Az_Denominazione, 
        string Az_Nome, 
        string Az_Cognome, 
        string Cli_IdPaese, 
        string Cli_PartitaIva, 
        string Cli_CodFiscale, 
        string Cli_Denominazione, 
        string Cli_Nome, 
        string Cli_Cognome, 
        string TipoFile, 
        string CodDestIPA, 
        long IdDocFileFattPA, 
        long IDDocInviato, 
        string error);

        void ViewLastByIdVoceTs(short IdVoce, short SubIdVoce = 0);

        string GetLogSincronizzazione();

#endregion

        #endregion

    }

    /// <summary>
    /// Links this event interface to CLSHM_ARCHELESOSEventSink under the same interface id that
    /// UCOMICLSHM_ARCHELESOSEvents declares and that the sink exposes as InterfaceID.
    /// </summary>
    [ComEvents(typeof(CLSHM_ARCHELESOSEventSink), "CA7F56B4-03EF-49B5-B1C5-24442C747A30")]
    internal interface CLSHM_ARCHELESOS_Events
    {
        /// <summary>
        /// Loading and the four other data-carrying events use the custom delegates from Events.cs,
        /// while IsNewGuidChanged and KnosRegistered use plain EventHandler.
        /// </summary>
        event LoadingEventHandler Loading;
        event EventHandler IsNewGuidChanged;
        event EventHandler KnosRegistered;
        event PubblicazioneEffettuataEventHandler PubblicazioneEffettuata;
        event ShowArcErrorEventHandler ShowArcError;
        event ProtocolloChangedEventHandler ProtocolloChanged;
        event RequestLookupArchiviaEventHandler RequestLookupArchivia;
    }


    /// <summary>
    /// ClassInterfaceType.None stops an automatic class interface being generated, so COM reaches
    /// the sink only through the interfaces it implements.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    internal sealed class CLSHM_ARCHELESOSEventSink : SolraDex.AlyCE.Interop.ComEventSink, UCOMICLSHM_ARCHELESOSEvents
    {
        /// <summary>
        /// Static keys, one per event, passed to RaiseEvent to choose which event fires; they are
        /// shared by every sink instance and compared by reference.
        /// </summary>
        private static readonly object LoadingEvent = new object();
        private static readonly object IsNewGuidChangedEvent = new object();
        private static readonly object KnosRegisteredEvent = new object();
        private static readonly object PubblicazioneEffettuataEvent = new object();
        private static readonly object ShowArcErrorEvent = new object();
        private static readonly object ProtocolloChangedEvent = new object();
        private static readonly object RequestLookupArchiviaEvent = new object();
        /// <summary>
        /// Must stay equal to the Guid on UCOMICLSHM_ARCHELESOSEvents and the id in the ComEvents
        /// attribute, or the pairing between them breaks.
        /// </summary>
        internal const string InterfaceID = "CA7F56B4-03EF-49B5-B1C5-24442C747A30";

        /// <summary>
        /// The incoming Start seeds the args, and whatever e.Start holds after handlers run goes
        /// back to COM. For example, Start true in and a handler setting e.Start = false makes the
        /// COM caller see false.
        /// </summary>
        public void Loading(ref bool Start)
        {
            LoadingEventArgs e = new LoadingEventArgs(Start);
            base.RaiseEvent(LoadingEvent, new object[] { base.Sender, e });
            Start = e.Start;
        }

        /// <summary>
        /// No data flows either way here, so a fresh EventArgs is enough and nothing is copied
        /// back; KnosRegistered below works the same way.
        /// </summary>
        public void IsNewGuidChanged()
        {
            EventArgs e = new EventArgs();
            base.RaiseEvent(IsNewGuidChangedEvent, new object[] { base.Sender, e });
        }

        public void KnosRegistered()
        {
            EventArgs e = new EventArgs();
            base.RaiseEvent(KnosRegisteredEvent, new object[] { base.Sender, e });
        }

        /// <summary>
        /// Same write-back pattern with a long: a handler may replace e.IdKnos, and the COM caller
        /// receives that value.
        /// </summary>
        public void PubblicazioneEffettuata(ref long IdKnos)
        {
            PubblicazioneEffettuataEventArgs e = new PubblicazioneEffettuataEventArgs(IdKnos);
            base.RaiseEvent(PubblicazioneEffettuataEvent, new object[] { base.Sender, e });
            IdKnos = e.IdKnos;
        }

        /// <summary>
        /// desc is a long number, not text, and is copied back to the caller after handlers run.
        /// </summary>
        public void ShowArcError(ref long desc)
        {
            ShowArcErrorEventArgs e = new ShowArcErrorEventArgs(desc);
            base.RaiseEvent(ShowArcErrorEvent, new object[] { base.Sender, e });
            desc = e.desc;
        }

        /// <summary>
        /// prot is passed through unchanged, null included, unless a handler replaces e.prot before
        /// the write-back.
        /// </summary>
        public void ProtocolloChanged(ref string prot)
        {
            ProtocolloChangedEventArgs e = new ProtocolloChangedEventArgs(prot);
            base.RaiseEvent(ProtocolloChangedEvent, new object[] { base.Sender, e });
            prot = e.prot;
        }

        /// <summary>
        /// Both values are copied back after handlers run, so a handler may change either one or
        /// both.
        /// </summary>
        public void RequestLookupArchivia(ref int IndNum, ref int EtichettaArchivia)
        {
            RequestLookupArchiviaEventArgs e = new RequestLookupArchiviaEventArgs(IndNum, EtichettaArchivia);
            base.RaiseEvent(RequestLookupArchiviaEvent, new object[] { base.Sender, e });
            IndNum = e.IndNum;
            EtichettaArchivia = e.EtichettaArchivia;
        }
    }

    /// <summary>
    /// ComImport with this Guid identifies the COM source interface; IDispatch means the source
    /// calls into the sink by dispatch id rather than through a vtable.
    /// </summary>
    [global::System.Runtime.InteropServices.Guid("CA7F56B4-03EF-49B5-B1C5-24442C747A30")]
    [global::System.Runtime.InteropServices.ComImport]
    [global::System.Runtime.InteropServices.InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibType(TypeLibTypeFlags.FDispatchable)]
    internal interface UCOMICLSHM_ARCHELESOSEvents
    {
        /// <summary>
        /// Dispatch ids 1 to 7 identify each callback to the COM source, so renumbering them would
        /// route calls to the wrong sink method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void Loading(ref bool Start);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void IsNewGuidChanged();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void KnosRegistered();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void PubblicazioneEffettuata(ref long IdKnos);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void ShowArcError(ref long desc);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void ProtocolloChanged(ref string prot);

        /// <summary>
        /// Attribute order differs from the members above but has no effect; the dispatch id is
        /// what matters.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void RequestLookupArchivia(ref int IndNum, ref int EtichettaArchivia);
    }
}

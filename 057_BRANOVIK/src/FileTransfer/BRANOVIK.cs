using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.ServiceModel;
using System.Threading;
using BRANOVIK.FileTransfer;
using BRANOVIK.ServizioFEPassiva;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

namespace BRANOVIK.FileTransfer
{
    [Serializable]
    [DebuggerStepThrough]
    [GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [DataContract(Name = "FileInfoDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class FileInfoDC : IExtensibleDataObject, INotifyPropertyChanged
    {
        [NonSerialized]
        private ExtensionDataObject extensionDataField;
        [OptionalField]
        private string FileDescrField;
        [OptionalField]
        private string FileMD5Field;
        [OptionalField]
        private string FileNameField;
        [OptionalField]
        private int FileSizeField;
        [OptionalField]
        private FEFileType FileTypeField;
        [OptionalField]
        private int IdDocField;
        [OptionalField]
        private int IdObjectField;

        [Browsable(false)]
        public ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }

        [DataMember]
        internal string FileDescr
        {
            get
            {
                return this.FileDescrField;
            }
            set
            {
                if (!object.ReferenceEquals(this.FileDescrField, value))
                {
                    this.FileDescrField = value;
                    this.RaisePropertyChanged("FileDescr");
                }
            }
        }

        [DataMember]
        internal string FileMD5
        {
            get
            {
                return this.FileMD5Field;
            }
            set
            {
                if (!object.ReferenceEquals(this.FileMD5Field, value))
                {
                    this.FileMD5Field = value;
                    this.RaisePropertyChanged("FileMD5");
                }
            }
        }

        [DataMember]
        internal string FileName
        {
            get
            {
                return this.FileNameField;
            }
            set
            {
                if (!object.ReferenceEquals(this.FileNameField, value))
                {
                    this.FileNameField = value;
                    this.RaisePropertyChanged("FileName");
                }
            }
        }

        [DataMember]
        internal int FileSize
        {
            get
            {
                return this.FileSizeField;
            }
            set
            {
                if (!this.FileSizeField.Equals(value))
                {
                    this.FileSizeField = value;
                    this.RaisePropertyChanged("FileSize");
                }
            }
        }

        [DataMember]
        internal FEFileType FileType
        {
            get
            {
                return this.FileTypeField;
            }
            set
            {
                if (!this.FileTypeField.Equals((object) value))
                {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }

        [DataMember]
        internal int IdDoc
        {
            get
            {
                return this.IdDocField;
            }
            set
            {
                if (!this.IdDocField.Equals(value))
                {
                    this.IdDocField = value;
                    this.RaisePropertyChanged("IdDoc");
                }
            }
        }

        [DataMember]
        internal int IdObject
        {
            get
            {
                return this.IdObjectField;
            }
            set
            {
                if (!this.IdObjectField.Equals(value))
                {
                    this.IdObjectField = value;
                    this.RaisePropertyChanged("IdObject");
                }
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName)
        {
            var propertyChanged = this.PropertyChanged;
            if (propertyChanged != null)
                propertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
    }

    [Serializable]
    [DebuggerStepThrough]
    [GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [DataContract(Name = "DownloadFileInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class DownloadFileInputDC : IExtensibleDataObject, INotifyPropertyChanged
    {
        [NonSerialized]
        private ExtensionDataObject extensionDataField;
        private int IdDocField;
        private int IdObjectField;

        [Browsable(false)]
        public ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }

        [DataMember(IsRequired = true)]
        internal int IdDoc
        {
            get
            {
                return this.IdDocField;
            }
            set
            {
                if (!this.IdDocField.Equals(value))
                {
                    this.IdDocField = value;
                    this.RaisePropertyChanged("IdDoc");
                }
            }
        }

        [DataMember(IsRequired = true)]
        internal int IdObject
        {
            get
            {
                return this.IdObjectField;
            }
            set
            {
                if (!this.IdObjectField.Equals(value))
                {
                    this.IdObjectField = value;
                    this.RaisePropertyChanged("IdObject");
                }
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName)
        {
            var propertyChanged = this.PropertyChanged;
            if (propertyChanged != null)
                propertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
    }

    [DebuggerStepThrough]
    [GeneratedCode("System.ServiceModel", "4.0.0.0")]
    internal class UploadEsitoCommittenteCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        public UploadEsitoCommittenteCompletedEventArgs(object[] results, Exception exception, bool cancelled,
            object userState) : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public UploadEsitoCommittenteOutputDC Result
        {
            get
            {
                this.RaiseExceptionIfNecessary();
                return (UploadEsitoCommittenteOutputDC) this.results[0];
            }
        }
    }

    [DebuggerStepThrough]
    [GeneratedCode("System.ServiceModel", "4.0.0.0")]
    internal class DownloadFileCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        public DownloadFileCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) :
            base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public DownloadFileOutputDC Result
        {
            get
            {
                this.RaiseExceptionIfNecessary();
                return (DownloadFileOutputDC) this.results[0];
            }
        }
    }

    [DebuggerStepThrough]
    [GeneratedCode("System.ServiceModel", "4.0.0.0")]
    internal class FileTransferClient : ClientBase<IFileTransfer>, IFileTransfer
    {
        private BeginOperationDelegate onBeginUploadEsitoCommittenteDelegate;
        private EndOperationDelegate onEndUploadEsitoCommittenteDelegate;
        private SendOrPostCallback onUploadEsitoCommittenteCompletedDelegate;
        private BeginOperationDelegate onBeginDownloadFileDelegate;
        private EndOperationDelegate onEndDownloadFileDelegate;
        private SendOrPostCallback onDownloadFileCompletedDelegate;

        public FileTransferClient()
        {
        }

        public FileTransferClient(string endpointConfigurationName) : base(endpointConfigurationName)
        {
        }

        public FileTransferClient(string endpointConfigurationName, string remoteAddress) : base(endpointConfigurationName, remoteAddress)
        {
        }

        public FileTransferClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
            base(endpointConfigurationName, remoteAddress)
        {
        }

        public FileTransferClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
            base(binding, remoteAddress)
        {
        }

        public event EventHandler<UploadEsitoCommittenteCompletedEventArgs> UploadEsitoCommittenteCompleted;

        public event EventHandler<DownloadFileCompletedEventArgs> DownloadFileCompleted;

        public UploadEsitoCommittenteOutputDC UploadEsitoCommittente(UserIdentityInputDC UserIdentity, UploadEsitoCommittenteInputDC UploadEsitoCommittente1)
        {
            return this.Channel.UploadEsitoCommittente(UserIdentity, UploadEsitoCommittente1);
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public IAsyncResult BeginUploadEsitoCommittente(UserIdentityInputDC UserIdentity,
            UploadEsitoCommittenteInputDC UploadEsitoCommittente, AsyncCallback callback, object asyncState)
        {
            return this.Channel.BeginUploadEsitoCommittente(UserIdentity, UploadEsitoCommittente, callback, asyncState);
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public UploadEsitoCommittenteOutputDC EndUploadEsitoCommittente(IAsyncResult result)
        {
            return this.Channel.EndUploadEsitoCommittente(result);
        }

        private IAsyncResult OnBeginUploadEsitoCommittente(object[] inValues, AsyncCallback callback, object asyncState)
        {
            UserIdentityInputDC userIdentity = (UserIdentityInputDC) inValues[0];
            UploadEsitoCommittenteInputDC uploadEsitoCommittente = (UploadEsitoCommittenteInputDC) inValues[1];
            return this.BeginUploadEsitoCommittente(userIdentity, uploadEsitoCommittente, callback, asyncState);
        }

        private object[] OnEndUploadEsitoCommittente(IAsyncResult result)
        {
            UploadEsitoCommittenteOutputDC retVal = this.EndUploadEsitoCommittente(result);
            return new object[1] {retVal};
        }

        private void OnUploadEsitoCommittenteCompleted(object state)
        {
            EventHandler<UploadEsitoCommittenteCompletedEventArgs> uploadEsitoCommittenteCompleted = this.UploadEsitoCommittenteCompleted;
            if (uploadEsitoCommittenteCompleted == null)
                return;
            ClientBase<IFileTransfer>.InvokeAsyncCompletedEventArgs invokeAsyncCompletedEventArgs = (ClientBase<IFileTransfer>.InvokeAsyncCompletedEventArgs) state;
            uploadEsitoCommittenteCompleted(this, new UploadEsitoCommittenteCompletedEventArgs(invokeAsyncCompletedEventArgs.Results, invokeAsyncCompletedEventArgs.Error, invokeAsyncCompletedEventArgs.Cancelled, invokeAsyncCompletedEventArgs.UserState));
        }

        public void UploadEsitoCommittenteAsync(UserIdentityInputDC UserIdentity, UploadEsitoCommittenteInputDC UploadEsitoCommittente)
        {
            this.UploadEsitoCommittenteAsync(UserIdentity, UploadEsitoCommittente, null);
        }

        public void UploadEsitoCommittenteAsync(UserIdentityInputDC UserIdentity, UploadEsitoCommittenteInputDC UploadEsitoCommittente, object userState)
        {
            if (this.onBeginUploadEsitoCommittenteDelegate == null)
                this.onBeginUploadEsitoCommittenteDelegate = new BeginOperationDelegate(this.OnBeginUploadEsitoCommittente);
            if (this.onEndUploadEsitoCommittenteDelegate == null)
                this.onEndUploadEsitoCommittenteDelegate = new EndOperationDelegate(this.OnEndUploadEsitoCommittente);
            if (this.onUploadEsitoCommittenteCompletedDelegate == null)
                this.onUploadEsitoCommittenteCompletedDelegate = new SendOrPostCallback(this.OnUploadEsitoCommittenteCompleted);
            this.InvokeAsync(this.onBeginUploadEsitoCommittenteDelegate, new object[2]
            {
                UserIdentity,
                UploadEsitoCommittente
            }, this.onEndUploadEsitoCommittenteDelegate, this.onUploadEsitoCommittenteCompletedDelegate, userState);
        }

        public DownloadFileOutputDC DownloadFile(UserIdentityInputDC UserIdentity, DownloadFileInputDC DownloadFile1)
        {
            return this.Channel.DownloadFile(UserIdentity, DownloadFile1);
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public IAsyncResult BeginDownloadFile(UserIdentityInputDC UserIdentity, DownloadFileInputDC DownloadFile,
            AsyncCallback callback, object asyncState)
        {
            return this.Channel.BeginDownloadFile(UserIdentity, DownloadFile, callback, asyncState);
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public DownloadFileOutputDC EndDownloadFile(IAsyncResult result)
        {
            return this.Channel.EndDownloadFile(result);
        }

        private IAsyncResult OnBeginDownloadFile(object[] inValues, AsyncCallback callback, object asyncState)
        {
            UserIdentityInputDC userIdentity = (UserIdentityInputDC) inValues[0];
            DownloadFileInputDC downloadFile = (DownloadFileInputDC) inValues[1];
            return this.BeginDownloadFile(userIdentity, downloadFile, callback, asyncState);
        }

        private object[] OnEndDownloadFile(IAsyncResult result)
        {
            DownloadFileOutputDC retVal = this.EndDownloadFile(result);
            return new object[1] {retVal};
        }

        private void OnDownloadFileCompleted(object state)
        {
            EventHandler<DownloadFileCompletedEventArgs> downloadFileCompleted = this.DownloadFileCompleted;
            if (downloadFileCompleted == null)
                return;
            ClientBase<IFileTransfer>.InvokeAsyncCompletedEventArgs invokeAsyncCompletedEventArgs = (ClientBase<IFileTransfer>.InvokeAsyncCompletedEventArgs) state;
            downloadFileCompleted(this, new DownloadFileCompletedEventArgs(invokeAsyncCompletedEventArgs.Results, invokeAsyncCompletedEventArgs.Error, invokeAsyncCompletedEventArgs.Cancelled, invokeAsyncCompletedEventArgs.UserState));
        }

        public void DownloadFileAsync(UserIdentityInputDC UserIdentity, DownloadFileInputDC DownloadFile)
        {
            this.DownloadFileAsync(UserIdentity, DownloadFile, null);
        }

        public void DownloadFileAsync(UserIdentityInputDC UserIdentity, DownloadFileInputDC DownloadFile, object userState)
        {
            if (this.onBeginDownloadFileDelegate == null)
                this.onBeginDownloadFileDelegate = new BeginOperationDelegate(this.OnBeginDownloadFile);
            if (this.onEndDownloadFileDelegate == null)
                this.onEndDownloadFileDelegate = new EndOperationDelegate(this.OnEndDownloadFile);
            if (this.onDownloadFileCompletedDelegate == null)
                this.onDownloadFileCompletedDelegate = new SendOrPostCallback(this.OnDownloadFileCompleted);
            this.InvokeAsync(this.onBeginDownloadFileDelegate, new object[2]
            {
                UserIdentity,
                DownloadFile
            }, this.onEndDownloadFileDelegate, this.onDownloadFileCompletedDelegate, userState);
        }
    }
}

namespace BRANOVIK
{
    [Guid("b16bf146-744d-4e51-9bba-3404f7f5fee2")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComVisible(true)]
    public interface ICLSBRANOVIK
    {
        bool Login();
        string ConnectionStringNET { get; set; }
        int Ditta { get; set; }
        bool GetFile(int IdObject, int idDoc, string DownloadedFilePath);
        int UploadEsito(string filePath, string esito, string identificativoSdI, string motivo = "");
        int GetPageCount(int IdStatus = 4601);
        CLSIE_COLLECTIONS GetList(int PageNumber = 1, int IdStatus = 4601);
    }

    [ComVisible(true)]
    [Guid("246a860e-abb6-4240-9251-b068da25c06d")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ICLSBRANOVIK_Events
    {
        void ErroreFEPA(string Message, int code);
    }

    [Guid("6fc1b135-1a5d-4f31-9d8d-787f0555a3e7")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComVisible(true)]
    public interface ICLSIE_FATTURA
    {
        string[] Causali { get; set; }
        DateTime DataFattura { get; set; }
        string Divisa { get; set; }
        int IdLotto { get; set; }
        string ImportoTotaleDocumento { get; set; }
        string NumeroFattura { get; set; }
        int PosizioneFattura { get; set; }
        string TipoDocumento { get; set; }
        string CodiceDestinatario { get; set; }
        string CodiceFiscaleCedentePrestatore { get; set; }
        string CodiceFiscaleCessionarioCommittente { get; set; }
        string CognomeCedentePrestatore { get; set; }
        string CognomeCessionarioCommittente { get; set; }
        DateTime DateChangeStatus { get; set; }
        DateTime DateCreation { get; set; }
        string DenominazioneCedentePrestatore { get; set; }
        string DenominazioneCessionarioCommittente { get; set; }
        string FileName { get; set; }
        string IdCodiceCedentePrestatore { get; set; }
        string IdCodiceCessionarioCommittente { get; set; }
        string IdCodiceEmittenteTrasmittente { get; set; }
        int IdObject { get; set; }
        int IdObjectCCT { get; set; }
        string IdPaeseCedentePrestatore { get; set; }
        string IdPaeseCessionarioCommittente { get; set; }
        string IdPaeseEmittenteTrasmittente { get; set; }
        int IdStatus { get; set; }
        string IdentificativoSdI { get; set; }
        string NomeCedentePrestatore { get; set; }
        string NomeCessionarioCommittente { get; set; }
        string ProgressivoInvio { get; set; }
        string SegnalazioniErrori { get; set; }
        string StatusName { get; set; }
        string TitoloCedentePrestatore { get; set; }
        string UserFileName { get; set; }

        CLSIE_COLLECTIONS FilesInfo { get; set; }
    }

    [Guid("5cd864d0-8bb7-45a9-b13a-049bf275d4b4")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComVisible(true)]
    public interface ICLSIE_FILEINFO
    {
        string FileDescr { get; set; }
        string FileMD5 { get; set; }
        string FileName { get; set; }
        int FileSize { get; set; }
        int FileType { get; set; }
        int IdDoc { get; set; }
        int IdObject { get; set; }
    }

    [Guid("dcb43cac-28d2-42dd-ae40-ff88ec041966")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComVisible(true)]
    public interface ICLSIE_LOTTO
    {
        CLSIE_COLLECTIONS Fatture { get; set; }
        string CodiceDestinatario { get; set; }
        string CodiceFiscaleCedentePrestatore { get; set; }
        string CodiceFiscaleCessionarioCommittente { get; set; }
        string CognomeCedentePrestatore { get; set; }
        string CognomeCessionarioCommittente { get; set; }
        DateTime DateChangeStatus { get; set; }
        DateTime DateCreation { get; set; }
        string DenominazioneCedentePrestatore { get; set; }
        string DenominazioneCessionarioCommittente { get; set; }
        string FileName { get; set; }
        string IdCodiceCedentePrestatore { get; set; }
        string IdCodiceCessionarioCommittente { get; set; }
        string IdCodiceEmittenteTrasmittente { get; set; }
        int IdObject { get; set; }
        int IdObjectCCT { get; set; }
        string IdPaeseCedentePrestatore { get; set; }
        string IdPaeseCessionarioCommittente { get; set; }
        string IdPaeseEmittenteTrasmittente { get; set; }
        int IdStatus { get; set; }
        string IdentificativoSdI { get; set; }
        string NomeCedentePrestatore { get; set; }
        string NomeCessionarioCommittente { get; set; }
        string ProgressivoInvio { get; set; }
        string SegnalazioniErrori { get; set; }
        string StatusName { get; set; }
        string TitoloCedentePrestatore { get; set; }
        string UserFileName { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLSIE_COLLECTIONS
    {
        int RecordCount();

        [DispId(-4)]
        IEnumerator GetEnumerator();

        [DispId(0)]
        [IndexerName("_Default")]
        object this[int index] { get; }
    }
}

namespace BRANOVIK.FileTransfer
{
    [GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [DataContract(Name = "FEFileType", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum FEFileType
    {
        [EnumMember] FileGenerico = 1,
        [EnumMember] FatturaPrecompilata = 2,
        [EnumMember] AllegatoFattura = 3,
        [EnumMember] FatturaNonFirmata = 4,
        [EnumMember] FatturaFirmataInviata = 5,
        [EnumMember] NotificaSdI = 6,
        [EnumMember] MailPEC = 7,
        [EnumMember] FatturaRicevuta = 8,
        [EnumMember] NotificaEsito = 9
    }

    [GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [DataContract(Name = "FEPassivaObjectType", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum FEPassivaObjectType
    {
        [EnumMember] Fattura = 0,
        [EnumMember] Lotto = 1
    }

    [GeneratedCode("System.ServiceModel", "4.0.0.0")]
    [ServiceContract(Namespace = "http://www.solradex.com/FE/Passiva/2015/03",
        ConfigurationName = "FileTransfer.IFileTransfer")]
    internal interface IFileTransfer
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/UploadEsitoCommittente",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/UploadEsitoCommittenteResponse")]
        UploadEsitoCommittenteOutputDC UploadEsitoCommittente(UserIdentityInputDC UserIdentity,
            [MessageParameter(Name = "UploadEsitoCommittente")] UploadEsitoCommittenteInputDC UploadEsitoCommittente1);

        [OperationContract(AsyncPattern = true,
            Action = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/UploadEsitoCommittente",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/UploadEsitoCommittenteResponse")]
        IAsyncResult BeginUploadEsitoCommittente(UserIdentityInputDC UserIdentity,
            UploadEsitoCommittenteInputDC UploadEsitoCommittente, AsyncCallback callback, object asyncState);

        UploadEsitoCommittenteOutputDC EndUploadEsitoCommittente(IAsyncResult result);

        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/DownloadFile",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/DownloadFileResponse")]
        DownloadFileOutputDC DownloadFile(UserIdentityInputDC UserIdentity,
            [MessageParameter(Name = "DownloadFile")] DownloadFileInputDC DownloadFile1);

        [OperationContract(AsyncPattern = true,
            Action = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/DownloadFile",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IFileTransfer/DownloadFileResponse")]
        IAsyncResult BeginDownloadFile(UserIdentityInputDC UserIdentity, DownloadFileInputDC DownloadFile,
            AsyncCallback callback, object asyncState);

        DownloadFileOutputDC EndDownloadFile(IAsyncResult result);
    }
}

namespace BRANOVIK.ServizioFEPassiva
{
    [GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [DataContract(Name = "FEFileType", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum FEFileType
    {
        [EnumMember] FileGenerico = 1,
        [EnumMember] FatturaPrecompilata = 2,
        [EnumMember] AllegatoFattura = 3,
        [EnumMember] FatturaNonFirmata = 4,
        [EnumMember] FatturaFirmataInviata = 5,
        [EnumMember] NotificaSdI = 6,
        [EnumMember] MailPEC = 7,
        [EnumMember] FatturaRicevuta = 8,
        [EnumMember] NotificaEsito = 9
    }

    [GeneratedCode("System.ServiceModel", "4.0.0.0")]
    [ServiceContract(Namespace = "http://www.solradex.com/FE/Passiva/2015/03",
        ConfigurationName = "ServizioFEPassiva.IServizioFEPassiva")]
    internal interface IServizioFEPassiva
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetFE",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetFEResponse")]
        GetFEOutputDC GetFE(UserIdentityInputDC UserIdentity, int IdFattura);

        [OperationContract(AsyncPattern = true,
            Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetFE",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetFEResponse")]
        IAsyncResult BeginGetFE(UserIdentityInputDC UserIdentity, int IdFattura, AsyncCallback callback,
            object asyncState);

        GetFEOutputDC EndGetFE(IAsyncResult result);

        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetLotto",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetLottoResponse")]
        GetLottoOutputDC GetLotto(UserIdentityInputDC UserIdentity, int IdLotto);

        [OperationContract(AsyncPattern = true,
            Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetLotto",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/GetLottoResponse")]
        IAsyncResult BeginGetLotto(UserIdentityInputDC UserIdentity, int IdLotto, AsyncCallback callback,
            object asyncState);

        GetLottoOutputDC EndGetLotto(IAsyncResult result);

        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/SearchFE",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/SearchFEResponse")]
        SearchFEOutputDC SearchFE(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "SearchFE")] SearchFEInputDC SearchFE1);

        [OperationContract(AsyncPattern = true,
            Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/SearchFE",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/SearchFEResponse")]
        IAsyncResult BeginSearchFE(UserIdentityInputDC UserIdentity, SearchFEInputDC SearchFE, AsyncCallback callback,
            object asyncState);

        SearchFEOutputDC EndSearchFE(IAsyncResult result);
    }

    [GeneratedCode("System.Runtime.Serialization", "4.0.0.0")]
    [DataContract(Name = "OrderByDirection", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum OrderByDirection
    {
        [EnumMember]
        ASC = 1,

        [EnumMember]
        DESC = 2
    }
}

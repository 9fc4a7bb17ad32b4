// The generated WCF data contracts of the Knos FE Passiva services that the proxies in this part
// use and that are missing (written from their callers, in their plainest working form: the
// members that the proxies, the COM class and the services' messages need).
using System;
using System.ComponentModel;
using System.Runtime.Serialization;

namespace BRANOVIK.UserAuthentication
{
    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.Passiva.Services.DataContracts.BaseClasses")]
    [KnownType(typeof(TicketOutputDC))]
    [KnownType(typeof(AuthenticationOutputDC))]
    internal class BaseOutputDataContract : IExtensibleDataObject, INotifyPropertyChanged
    {
        public ExtensionDataObject ExtensionData { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }

    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string Username { get; set; }
    }

    [DataContract(Name = "BasicAuthenticationInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class BasicAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string Password { get; set; }
    }

    [DataContract(Name = "DigestAuthenticationInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class DigestAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string Ticket { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string Digest { get; set; }
    }

    [DataContract(Name = "UserIdentityDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class UserIdentityDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember]
        internal string Username { get; set; }
        [DataMember]
        internal string SecurityToken { get; set; }
    }

    internal class BasicAuthenticationCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public BasicAuthenticationCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public AuthenticationOutputDC Result { get { RaiseExceptionIfNecessary(); return (AuthenticationOutputDC)results[0]; } }
    }

    internal class GetTicketCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public GetTicketCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public TicketOutputDC Result { get { RaiseExceptionIfNecessary(); return (TicketOutputDC)results[0]; } }
    }

    internal class DigestAuthenticationCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public DigestAuthenticationCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public AuthenticationOutputDC Result { get { RaiseExceptionIfNecessary(); return (AuthenticationOutputDC)results[0]; } }
    }
}

namespace BRANOVIK.ServizioFEPassiva
{
    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    [KnownType(typeof(UserIdentityInputDC))]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject, INotifyPropertyChanged
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)]
        internal string Username { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }

    [DataContract(Name = "FileInfoDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class FileInfoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string FileDescr { get; set; }
        [DataMember] internal string FileMD5 { get; set; }
        [DataMember] internal string FileName { get; set; }
        [DataMember] internal int FileSize { get; set; }
        [DataMember] internal FEFileType FileType { get; set; }
        [DataMember] internal int IdDoc { get; set; }
        [DataMember] internal int IdObject { get; set; }
    }

    [DataContract(Name = "MessaggioSdIDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class MessaggioSdIDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal int IdObject { get; set; }
        [DataMember] internal TipoMessaggioSdI TipoMessaggio { get; set; }
        [DataMember] internal DateTime DateCreation { get; set; }
        [DataMember] internal FileInfoDC[] FileList { get; set; }
    }

    [DataContract(Name = "SearchClauseArgumentDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    [KnownType(typeof(SearchClauseDC))]
    internal class SearchClauseArgumentDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchClauseArgType ArgType { get; set; }
        [DataMember] internal object ArgValue { get; set; }
    }

    [DataContract(Name = "SearchClauseDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class SearchClauseDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchClauseOperator Op { get; set; }
        [DataMember] internal SearchClauseArgumentDC[] Args { get; set; }
    }

    [DataContract(Name = "SearchExpressionDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class SearchExpressionDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchClauseDC SearchClause { get; set; }
    }

    [DataContract(Name = "SearchFEInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class SearchFEInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchExpressionDC SearchExpression { get; set; }
        [DataMember] internal string OrderBy { get; set; }
        [DataMember(EmitDefaultValue = false)] internal OrderByDirection? OrderByDirection { get; set; }
        [DataMember(IsRequired = true)] internal int PageNumber { get; set; }
        [DataMember(IsRequired = true)] internal int PageSize { get; set; }
    }
}

namespace BRANOVIK.FileTransfer
{
    using BRANOVIK.ServizioFEPassiva;

    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.Passiva.Services.DataContracts.BaseClasses")]
    [KnownType(typeof(UploadEsitoCommittenteOutputDC))]
    [KnownType(typeof(DownloadFileOutputDC))]
    internal class BaseOutputDataContract : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "UploadEsitoCommittenteInputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class UploadEsitoCommittenteInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string IdentificativoSdI { get; set; }
        [DataMember] internal string Esito { get; set; }
        [DataMember] internal string Descrizione { get; set; }
        [DataMember] internal string FileName { get; set; }
        [DataMember] internal byte[] File { get; set; }
    }

    [DataContract(Name = "UploadEsitoCommittenteOutputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class UploadEsitoCommittenteOutputDC : BaseOutputDataContract
    {
        [DataMember] internal int IdObject { get; set; }
    }

    [DataContract(Name = "DownloadFileOutputDC", Namespace = "http://www.solradex.com/FE/Passiva/2015/03")]
    internal class DownloadFileOutputDC : BaseOutputDataContract
    {
        [DataMember] internal byte[] File { get; set; }
        [DataMember] internal FileInfoDC FileInfo { get; set; }
    }
}

namespace BRANOVIK.ServizioFEPassiva
{
    /// <summary>The generated client of IServizioFEPassiva (missing): each call goes through the channel.</summary>
    internal class ServizioFEPassivaClient : System.ServiceModel.ClientBase<IServizioFEPassiva>, IServizioFEPassiva
    {
        public ServizioFEPassivaClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : base(binding, remoteAddress) { }

        public GetFEOutputDC GetFE(UserIdentityInputDC UserIdentity, int IdFattura) { return Channel.GetFE(UserIdentity, IdFattura); }
        public IAsyncResult BeginGetFE(UserIdentityInputDC UserIdentity, int IdFattura, AsyncCallback callback, object asyncState) { return Channel.BeginGetFE(UserIdentity, IdFattura, callback, asyncState); }
        public GetFEOutputDC EndGetFE(IAsyncResult result) { return Channel.EndGetFE(result); }

        public GetLottoOutputDC GetLotto(UserIdentityInputDC UserIdentity, int IdLotto) { return Channel.GetLotto(UserIdentity, IdLotto); }
        public IAsyncResult BeginGetLotto(UserIdentityInputDC UserIdentity, int IdLotto, AsyncCallback callback, object asyncState) { return Channel.BeginGetLotto(UserIdentity, IdLotto, callback, asyncState); }
        public GetLottoOutputDC EndGetLotto(IAsyncResult result) { return Channel.EndGetLotto(result); }

        public SearchFEOutputDC SearchFE(UserIdentityInputDC UserIdentity, SearchFEInputDC SearchFE1) { return Channel.SearchFE(UserIdentity, SearchFE1); }
        public IAsyncResult BeginSearchFE(UserIdentityInputDC UserIdentity, SearchFEInputDC SearchFE, AsyncCallback callback, object asyncState) { return Channel.BeginSearchFE(UserIdentity, SearchFE, callback, asyncState); }
        public SearchFEOutputDC EndSearchFE(IAsyncResult result) { return Channel.EndSearchFE(result); }
    }
}

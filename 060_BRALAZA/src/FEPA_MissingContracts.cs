// The generated WCF contracts of the Knos FE Attiva services that this part uses and that are
// missing (written from their callers, in their plainest working form). All the FE Attiva data
// contracts stand in FEPA_ServizioFEAttiva (the fullest of the three reference namespaces); the
// user-authentication and file-transfer namespaces hold only what their own files name.
using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace BRALAZA
{
    /// <summary>Shared by the FE Attiva file-transfer and service references (both name it unqualified).</summary>
    [DataContract(Name = "FileInfoDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class FileInfoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string FileDescr { get; set; }
        [DataMember] internal string FileMD5 { get; set; }
        [DataMember] internal string FileName { get; set; }
        [DataMember] internal int FileSize { get; set; }
        [DataMember] internal int IdDoc { get; set; }
        [DataMember] internal int IdObject { get; set; }
    }
}

namespace BRALAZA.FEPA_UserAuthentication
{
    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.Attiva.Services.DataContracts.Base")]
    [KnownType(typeof(TicketOutputDC))]
    [KnownType(typeof(AuthenticationOutputDC))]
    internal class BaseOutputDataContract : IExtensibleDataObject, INotifyPropertyChanged
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal BRALAZA.FEPA_ServizioFEAttiva.ServiceInfoDC ServiceInfo { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }
    }

    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
    }

    [DataContract(Name = "BasicAuthenticationInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class BasicAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Password { get; set; }
    }

    [DataContract(Name = "DigestAuthenticationInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class DigestAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Ticket { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Digest { get; set; }
    }

    [DataContract(Name = "UserIdentityDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class UserIdentityDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Username { get; set; }
        [DataMember] internal string SecurityToken { get; set; }
    }

    [ServiceContract(Namespace = "http://www.solradex.com/FE/Attiva/2015/03", ConfigurationName = "FEPA_UserAuthentication.IUserAuthentication")]
    internal interface IUserAuthentication
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IUserAuthentication/BasicAuthentication", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IUserAuthentication/BasicAuthenticationResponse")]
        AuthenticationOutputDC BasicAuthentication([MessageParameter(Name = "BasicAuthentication")] BasicAuthenticationInputDC BasicAuthentication1);

        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IUserAuthentication/GetTicket", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IUserAuthentication/GetTicketResponse")]
        TicketOutputDC GetTicket(BaseUserIdentityInputDC BaseUserIdentity);

        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IUserAuthentication/DigestAuthentication", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IUserAuthentication/DigestAuthenticationResponse")]
        AuthenticationOutputDC DigestAuthentication([MessageParameter(Name = "DigestAuthentication")] DigestAuthenticationInputDC DigestAuthentication1);
    }
}

namespace BRALAZA.FEPA_ServizioFEAttiva
{
    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    [KnownType(typeof(UserIdentityInputDC))]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject, INotifyPropertyChanged
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
        [DataMember(EmitDefaultValue = false)] internal NameValueDC[] Options { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }
    }

    [DataContract(Name = "MessaggioSdIDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class MessaggioSdIDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal int IdObject { get; set; }
        [DataMember] internal DateTime DateCreation { get; set; }
        [DataMember] internal FileInfoDC[] FileList { get; set; }
    }

    [DataContract(Name = "SearchClauseArgType", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum SearchClauseArgType
    {
        [EnumMember] FieldName = 1,
        [EnumMember] InnerSearchClause = 2,
        [EnumMember] IntValue = 3,
        [EnumMember] StringValue = 4,
        [EnumMember] BooleanValue = 5,
        [EnumMember] DoubleValue = 6,
        [EnumMember] DateTimeValue = 7,
    }

    [DataContract(Name = "SearchClauseOperator", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.KnownValues")]
    internal enum SearchClauseOperator
    {
        [EnumMember] IsNull = 1,
        [EnumMember] IsNotNull = 2,
        [EnumMember] AND = 3,
        [EnumMember] OR = 4,
        [EnumMember] NOT = 5,
        [EnumMember] LessThan = 6,
        [EnumMember] LessEqual = 7,
        [EnumMember] Equal = 8,
        [EnumMember] NotEqual = 9,
        [EnumMember] GreaterEqual = 10,
        [EnumMember] GreaterThan = 11,
        [EnumMember] StringLike = 12,
        [EnumMember] StringStartWith = 13,
        [EnumMember] StringEndWith = 14,
        [EnumMember] StringContains = 15,
    }

    [DataContract(Name = "SearchClauseArgumentDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    [KnownType(typeof(SearchClauseDC))]
    internal class SearchClauseArgumentDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchClauseArgType ArgType { get; set; }
        [DataMember] internal object ArgValue { get; set; }
    }

    [DataContract(Name = "SearchClauseDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class SearchClauseDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchClauseOperator Op { get; set; }
        [DataMember] internal SearchClauseArgumentDC[] Args { get; set; }
    }

    [DataContract(Name = "SearchExpressionDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class SearchExpressionDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchClauseDC SearchClause { get; set; }
    }

    [DataContract(Name = "SearchFEInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class SearchFEInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal SearchExpressionDC SearchExpression { get; set; }
        [DataMember(IsRequired = true)] internal int PageNumber { get; set; }
        [DataMember(IsRequired = true)] internal int PageSize { get; set; }
    }

    [ServiceContract(Namespace = "http://www.solradex.com/FE/Attiva/2015/03", ConfigurationName = "FEPA_ServizioFEAttiva.IServizioFEAttiva")]
    internal interface IServizioFEAttiva
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IServizioFEAttiva/GetFE", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IServizioFEAttiva/GetFEResponse")]
        GetFEOutputDC GetFE(UserIdentityInputDC UserIdentity, int IdFattura);

        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IServizioFEAttiva/SearchFE", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IServizioFEAttiva/SearchFEResponse")]
        SearchFEOutputDC SearchFE(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "SearchFE")] SearchFEInputDC SearchFE1);
    }
}

namespace BRALAZA.FEPA_FileTransfer
{
    using BRALAZA.FEPA_ServizioFEAttiva;

    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosFE.Attiva.Services.DataContracts.Base")]
    [KnownType(typeof(DownloadFileOutputDC))]
    [KnownType(typeof(UploadFEOutputDC))]
    internal class BaseOutputDataContract : IExtensibleDataObject, INotifyPropertyChanged
    {
        public ExtensionDataObject ExtensionData { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }
    }

    [DataContract(Name = "UploadFEInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class UploadFEInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal byte[] File { get; set; }
        [DataMember] internal string UserAnnotation { get; set; }
        [DataMember] internal string UserFileName { get; set; }
    }

    [DataContract(Name = "DownloadFileInputDC", Namespace = "http://www.solradex.com/FE/Attiva/2015/03")]
    internal class DownloadFileInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal int IdDoc { get; set; }
        [DataMember] internal int IdObject { get; set; }
    }

    [ServiceContract(Namespace = "http://www.solradex.com/FE/Attiva/2015/03", ConfigurationName = "FEPA_FileTransfer.IFileTransfer")]
    internal interface IFileTransfer
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IFileTransfer/UploadFE", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IFileTransfer/UploadFEResponse")]
        UploadFEOutputDC UploadFE(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "UploadFE")] UploadFEInputDC UploadFE1);

        [OperationContract(Action = "http://www.solradex.com/FE/Attiva/2015/03/IFileTransfer/DownloadFile", ReplyAction = "http://www.solradex.com/FE/Attiva/2015/03/IFileTransfer/DownloadFileResponse")]
        DownloadFileOutputDC DownloadFile(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "DownloadFile")] DownloadFileInputDC DownloadFile1);
    }
}

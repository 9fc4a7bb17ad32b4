// The Knos CS (preservation) service contracts that PELLATEC_CSCWS calls as CSC_* and that are
// missing here: user authentication, UploadPdI and GetPdI, with the messages they carry. They are
// the same service contracts that part 055 holds as OBRILOR.* (XML namespace
// http://www.solradex.com/CS/2015/03), written from the callers with the members they use.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace CSC_UserAuthentication
{
    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.Services.DataContracts.Base")]
    [KnownType(typeof(TicketOutputDC))]
    [KnownType(typeof(AuthenticationOutputDC))]
    internal class BaseOutputDataContract : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal ServiceInfoDC ServiceInfo { get; set; }
    }

    [DataContract(Name = "ServiceInfoDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class ServiceInfoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string ServiceVersion { get; set; }
    }

    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
    }

    [DataContract(Name = "DigestAuthenticationInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class DigestAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Ticket { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Digest { get; set; }
    }

    [DataContract(Name = "TicketOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class TicketOutputDC : BaseOutputDataContract
    {
        [DataMember] internal string ClientIPAddress { get; set; }
        [DataMember] internal string Ticket { get; set; }
    }

    [DataContract(Name = "UserIdentityDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class UserIdentityDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Username { get; set; }
        [DataMember] internal string SecurityToken { get; set; }
    }

    [DataContract(Name = "AuthenticationOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class AuthenticationOutputDC : BaseOutputDataContract
    {
        [DataMember] internal UserIdentityDC UserIdentity { get; set; }
    }

    [ServiceContract(Namespace = "http://www.solradex.com/CS/2015/03", ConfigurationName = "CSC_UserAuthentication.IUserAuthentication")]
    internal interface IUserAuthentication
    {
        [OperationContract(Action = "http://www.solradex.com/CS/2015/03/IUserAuthentication/GetTicket", ReplyAction = "http://www.solradex.com/CS/2015/03/IUserAuthentication/GetTicketResponse")]
        TicketOutputDC GetTicket(BaseUserIdentityInputDC BaseUserIdentity);

        [OperationContract(Action = "http://www.solradex.com/CS/2015/03/IUserAuthentication/DigestAuthentication", ReplyAction = "http://www.solradex.com/CS/2015/03/IUserAuthentication/DigestAuthenticationResponse")]
        AuthenticationOutputDC DigestAuthentication([MessageParameter(Name = "DigestAuthentication")] DigestAuthenticationInputDC DigestAuthentication1);
    }
}

namespace CSC_FileTransfer
{
    [DataContract(Name = "PdIFileType", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.KnownValues")]
    internal enum PdIFileType
    {
        [EnumMember] pdf = 1,
        [EnumMember] pdf_p7m = 2,
        [EnumMember] pdf_m7m = 3,
        [EnumMember] tiff = 4,
        [EnumMember] tiff_p7m = 5,
        [EnumMember] tiff_m7m = 6,
        [EnumMember] jpg = 7,
        [EnumMember] jpg_p7m = 8,
        [EnumMember] jpg_m7m = 9,
        [EnumMember] xml = 10,
        [EnumMember] xml_p7m = 11,
        [EnumMember] xml_m7m = 12,
    }

    [DataContract(Name = "HashType", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.KnownValues")]
    internal enum HashType
    {
        [EnumMember] SHA1 = 1,
        [EnumMember] SHA256 = 2,
    }

    [DataContract(Name = "UserIdentityInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class UserIdentityInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string SecurityToken { get; set; }
    }

    [DataContract(Name = "SoggettoDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class SoggettoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(EmitDefaultValue = false)] internal string IdPaese { get; set; }
        [DataMember(EmitDefaultValue = false)] internal string PartitaIVA { get; set; }
        [DataMember(EmitDefaultValue = false)] internal string CodiceFiscale { get; set; }
        [DataMember(EmitDefaultValue = false)] internal string Denominazione { get; set; }
        [DataMember(EmitDefaultValue = false)] internal string Nome { get; set; }
        [DataMember(EmitDefaultValue = false)] internal string Cognome { get; set; }
    }

    [DataContract(Name = "DatiDocumentoDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class DatiDocumentoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal int IdTipoDocumento { get; set; }
        [DataMember] internal Dictionary<string, string> AdditionalStringParameters { get; set; }
        [DataMember] internal Dictionary<string, DateTime> AdditionalDateTimeParameters { get; set; }
        [DataMember] internal string FileName { get; set; }
        [DataMember] internal PdIFileType FileType { get; set; }
        [DataMember] internal int FileSize { get; set; }
        [DataMember] internal byte[] FileContent { get; set; }
        [DataMember] internal HashType HashType { get; set; }
        [DataMember] internal string HashValue { get; set; }
        [DataMember] internal int Esercizio { get; set; }
    }

    [DataContract(Name = "UploadPdIInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class UploadPdIInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal DatiDocumentoDC DatiDocumento { get; set; }
        [DataMember] internal SoggettoDC SoggettoOrigine { get; set; }
        [DataMember] internal SoggettoDC SoggettoProduttore { get; set; }
        [DataMember] internal SoggettoDC SoggettoTitolare { get; set; }
        [DataMember] internal SoggettoDC SoggettoDestinazione { get; set; }
    }

    [DataContract(Name = "UploadPdIOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class UploadPdIOutputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal int IdPdI { get; set; }
    }

    [ServiceContract(Namespace = "http://www.solradex.com/CS/2015/03", ConfigurationName = "CSC_FileTransfer.IFileTransfer")]
    internal interface IFileTransfer
    {
        [OperationContract(Action = "http://www.solradex.com/CS/2015/03/IFileTransfer/UploadPdI", ReplyAction = "http://www.solradex.com/CS/2015/03/IFileTransfer/UploadPdIResponse")]
        UploadPdIOutputDC UploadPdI(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "UploadPdI")] UploadPdIInputDC UploadPdI1);
    }
}

namespace CSC_ServizioCS
{
    [DataContract(Name = "UserIdentityInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class UserIdentityInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string SecurityToken { get; set; }
    }

    [DataContract(Name = "InfoPdIDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class InfoPdIDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal int IdPdI { get; set; }
        [DataMember] internal int IdStatus { get; set; }
        [DataMember] internal string StatusName { get; set; }
        [DataMember] internal DateTime DateChangeStatus { get; set; }
    }

    [DataContract(Name = "GetPdIOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class GetPdIOutputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal InfoPdIDC InfoPdI { get; set; }
    }

    [ServiceContract(Namespace = "http://www.solradex.com/CS/2015/03", ConfigurationName = "CSC_ServizioCS.IServizioCS")]
    internal interface IServizioCS
    {
        [OperationContract(Action = "http://www.solradex.com/CS/2015/03/IServizioCS/GetPdI", ReplyAction = "http://www.solradex.com/CS/2015/03/IServizioCS/GetPdIResponse")]
        GetPdIOutputDC GetPdI(UserIdentityInputDC UserIdentity, int IdPdI, bool DownloadFile);
    }
}

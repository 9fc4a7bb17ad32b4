// Generated Knos CS (preservation) FileTransfer contracts that the service reference of this part
// lacks: the bases of the messages, the subjects and name/value fields of a PdI, the document types
// that PdIBase lists as known types, the messages of UploadPdI (as part 060 sends them) and
// UploadPdI_v2 (the typed PdI that CLSHM_CCT publishes), IFileTransfer and its client. Written from
// their callers, with the members they use; namespace http://www.solradex.com/CS/2015/03 etc. as
// the rest of the reference.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace OBRILOR.FileTransfer
{
    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.Services.DataContracts.Base")]
    internal class BaseOutputDataContract : IExtensibleDataObject, INotifyPropertyChanged
    {
        [Browsable(false)] public ExtensionDataObject ExtensionData { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }
    }

    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject, INotifyPropertyChanged
    {
        [Browsable(false)] public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }
    }

    [DataContract(Name = "HashType", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.KnownValues")]
    internal enum HashType
    {
        [EnumMember] SHA1 = 1,
        [EnumMember] SHA256 = 2,
    }

    [DataContract(Name = "TipoFile", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.KnownValues")]
    internal enum TipoFile
    {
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

    [DataContract(Name = "NameValueDC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class NameValueDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Name { get; set; }
        [DataMember] internal string Value { get; set; }
    }

    [DataContract(Name = "IntegerNameValueDC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class IntegerNameValueDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Name { get; set; }
        [DataMember] internal int Value { get; set; }
    }

    [DataContract(Name = "DecimalNameValueDC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class DecimalNameValueDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Name { get; set; }
        [DataMember] internal decimal Value { get; set; }
    }

    [DataContract(Name = "DateTimeNameValueDC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class DateTimeNameValueDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Name { get; set; }
        [DataMember] internal DateTime Value { get; set; }
    }

    [DataContract(Name = "FileInfoDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class FileInfoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "FileInfoDC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class FileInfoDC_v2 : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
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

    [DataContract(Name = "PdI1001DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI1001DC : PdIBase { }

    [DataContract(Name = "PdI1002DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI1002DC : PdIBase { }

    [DataContract(Name = "PdI1003DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI1003DC : PdIBase { }

    [DataContract(Name = "PdI1004DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI1004DC : PdIBase { }

    [DataContract(Name = "PdI1005DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI1005DC : PdIBase { }

    [DataContract(Name = "PdI1006DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI1006DC : PdIBase { }

    [DataContract(Name = "PdI2001DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2001DC : PdIBase { }

    [DataContract(Name = "PdI2002DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2002DC : PdIBase { }

    [DataContract(Name = "PdI2003DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2003DC : PdIBase { }

    [DataContract(Name = "PdI2004DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2004DC : PdIBase { }

    [DataContract(Name = "PdI2005DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2005DC : PdIBase { }

    [DataContract(Name = "PdI2006DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2006DC : PdIBase { }

    [DataContract(Name = "PdI2007DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2007DC : PdIBase { }

    [DataContract(Name = "PdI2008DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2008DC : PdIBase { }

    [DataContract(Name = "PdI2009DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2009DC : PdIBase { }

    [DataContract(Name = "PdI2010DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2010DC : PdIBase { }

    [DataContract(Name = "PdI2011DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2011DC : PdIBase { }

    [DataContract(Name = "PdI2012DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2012DC : PdIBase { }

    [DataContract(Name = "PdI2020DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2020DC : PdIBase { }

    [DataContract(Name = "PdI2021DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2021DC : PdIBase { }

    [DataContract(Name = "PdI2022DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2022DC : PdIBase { }

    [DataContract(Name = "PdI2023DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2023DC : PdIBase { }

    [DataContract(Name = "PdI2024DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2024DC : PdIBase { }

    [DataContract(Name = "PdI2025DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2025DC : PdIBase { }

    [DataContract(Name = "PdI2026DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2026DC : PdIBase { }

    [DataContract(Name = "PdI2027DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2027DC : PdIBase { }

    [DataContract(Name = "PdI2028DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2028DC : PdIBase { }

    [DataContract(Name = "PdI2055DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2055DC : PdIBase { }

    [DataContract(Name = "PdI2056DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2056DC : PdIBase { }

    [DataContract(Name = "PdI2057DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2057DC : PdIBase { }

    [DataContract(Name = "PdI2058DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2058DC : PdIBase { }

    [DataContract(Name = "PdI2059DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2059DC : PdIBase { }

    [DataContract(Name = "PdI2060DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2060DC : PdIBase { }

    [DataContract(Name = "PdI2061DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2061DC : PdIBase { }

    [DataContract(Name = "PdI2062DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2062DC : PdIBase { }

    [DataContract(Name = "PdI2063DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2063DC : PdIBase { }

    [DataContract(Name = "PdI2064DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2064DC : PdIBase { }

    [DataContract(Name = "PdI2085DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2085DC : PdIBase { }

    [DataContract(Name = "PdI2086DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2086DC : PdIBase { }

    [DataContract(Name = "PdI2087DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2087DC : PdIBase { }

    [DataContract(Name = "PdI2088DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2088DC : PdIBase { }

    [DataContract(Name = "PdI2091DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2091DC : PdIBase { }

    [DataContract(Name = "PdI2092DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2092DC : PdIBase { }

    [DataContract(Name = "PdI2093DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2093DC : PdIBase { }

    [DataContract(Name = "PdI2094DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2094DC : PdIBase { }

    [DataContract(Name = "PdI2095DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2095DC : PdIBase { }

    [DataContract(Name = "PdI2096DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2096DC : PdIBase { }

    [DataContract(Name = "PdI2097DC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class PdI2097DC : PdIBase { }

    [ServiceContract(Namespace = "http://www.solradex.com/CS/2015/03", ConfigurationName = "FileTransfer.IFileTransfer")]
    internal interface IFileTransfer
    {
        [OperationContract(Action = "http://www.solradex.com/CS/2015/03/IFileTransfer/UploadPdI", ReplyAction = "http://www.solradex.com/CS/2015/03/IFileTransfer/UploadPdIResponse")]
        UploadPdIOutputDC UploadPdI(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "UploadPdI")] UploadPdIInputDC UploadPdI1);

        [OperationContract(Action = "http://www.solradex.com/CS/2015/03/IFileTransfer/UploadPdI_v2", ReplyAction = "http://www.solradex.com/CS/2015/03/IFileTransfer/UploadPdI_v2Response")]
        UploadPdIOutputDC_v2 UploadPdI_v2(UserIdentityInputDC UserIdentity, [MessageParameter(Name = "UploadPdI")] UploadTypedPdIInputDC UploadPdI1);
    }

    internal class FileTransferClient : ClientBase<IFileTransfer>, IFileTransfer
    {
        public FileTransferClient(System.ServiceModel.Channels.Binding binding, EndpointAddress remoteAddress)
            : base(binding, remoteAddress)
        {
        }

        public UploadPdIOutputDC UploadPdI(UserIdentityInputDC UserIdentity, UploadPdIInputDC UploadPdI1)
        {
            return base.Channel.UploadPdI(UserIdentity, UploadPdI1);
        }

        public UploadPdIOutputDC_v2 UploadPdI_v2(UserIdentityInputDC UserIdentity, UploadTypedPdIInputDC UploadPdI1)
        {
            return base.Channel.UploadPdI_v2(UserIdentity, UploadPdI1);
        }
    }
}

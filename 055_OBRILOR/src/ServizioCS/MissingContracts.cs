// Generated Knos CS (preservation) ServizioCS contracts that the service reference of this part
// lacks: the bases of the messages, the subjects and name/value fields of a PdI, the typed PdI base
// and the document types that InfoTypedPdIDC_v2 lists as known types, and the search, attestation
// and document type messages of IServizioCS. Written from their callers, with the members they use.
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.Serialization;

namespace OBRILOR.ServizioCS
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

    [DataContract(Name = "KnosCSACCIdStatus", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.KnownValues")]
    internal enum KnosCSACCIdStatus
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

    /// <summary>The base of the typed PdI of GetTypedPdI; its known types are the InfoPdI####DC of this reference.</summary>
    [DataContract(Name = "InfoTypedPdIDC", Namespace = "http://www.solradex.com/CS/2015/11")]
    [KnownType(nameof(DerivedTypes))]
    internal class InfoTypedPdIDC : IExtensibleDataObject, INotifyPropertyChanged
    {
        [Browsable(false)] public ExtensionDataObject ExtensionData { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }

        private static Type[] DerivedTypes()
        {
            return typeof(InfoTypedPdIDC).Assembly.GetTypes().Where(t => t.IsSubclassOf(typeof(InfoTypedPdIDC))).ToArray();
        }
    }

    [DataContract(Name = "InfoPdADC", Namespace = "http://www.solradex.com/CS/2017/09")]
    internal class InfoPdADC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "InfoPdADC_v2", Namespace = "http://www.solradex.com/CS/2017/09")]
    internal class InfoPdADC_v2 : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "RichiestaACCInputDC", Namespace = "http://www.solradex.com/CS/2017/03")]
    internal class RichiestaACCInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "RichiestaACCInputDC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class RichiestaACCInputDC_v2 : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "SearchPdIInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class SearchPdIInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "SearchTipoDocumentoInputDC", Namespace = "http://www.solradex.com/CS/2017/05")]
    internal class SearchTipoDocumentoInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "StatoAttestatoOutputDC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class StatoAttestatoOutputDC_v2 : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "TipoDocumentoOutputDC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class TipoDocumentoOutputDC_v2 : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
    }

    [DataContract(Name = "SearchPdIOutputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class SearchPdIOutputDC : BaseOutputDataContract { }

    [DataContract(Name = "SearchTypedPdIOutputDC", Namespace = "http://www.solradex.com/CS/2015/11")]
    internal class SearchTypedPdIOutputDC : BaseOutputDataContract { }

    [DataContract(Name = "SearchTypedPdIOutputDC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class SearchTypedPdIOutputDC_v2 : BaseOutputDataContract { }

    [DataContract(Name = "SearchTipoDocumentoOutputDC", Namespace = "http://www.solradex.com/CS/2017/05")]
    internal class SearchTipoDocumentoOutputDC : BaseOutputDataContract { }

    [DataContract(Name = "SearchTipoDocumentoOutputDC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class SearchTipoDocumentoOutputDC_v2 : BaseOutputDataContract { }

    [DataContract(Name = "InfoPdI1001DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI1001DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI1002DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI1002DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI1003DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI1003DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI1004DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI1004DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI1005DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI1005DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI1006DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI1006DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2001DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2001DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2002DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2002DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2003DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2003DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2004DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2004DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2005DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2005DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2006DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2006DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2007DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2007DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2008DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2008DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2009DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2009DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2010DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2010DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2011DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2011DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2012DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2012DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2013DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2013DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2050DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2050DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2051DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2051DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2052DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2052DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2053DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2053DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2054DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2054DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2055DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2055DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2056DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2056DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2057DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2057DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2058DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2058DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2059DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2059DC_v2 : InfoTypedPdIDC_v2 { }

    [DataContract(Name = "InfoPdI2096DC_v2", Namespace = "Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2096DC_v2 : InfoTypedPdIDC_v2 { }
}

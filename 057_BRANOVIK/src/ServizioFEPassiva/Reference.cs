#pragma warning disable 1591

namespace BRANOVIK.ServizioFEPassiva {
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="NameValueDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class NameValueDC : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        private string NameField;
        
        private string ValueField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string Value {
            get {
                return this.ValueField;
            }
            set {
                if ((object.ReferenceEquals(this.ValueField, value) != true)) {
                    this.ValueField = value;
                    this.RaisePropertyChanged("Value");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="BaseOutputDataContract", Namespace="http://schemas.datacontract.org/2004/07/KnosFE.Passiva.Services.DataContracts.Ba" +
        "seClasses")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(GetLottoOutputDC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(SearchFEOutputDC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(GetFEOutputDC))]
    [System.SerializableAttribute()]
    internal class BaseOutputDataContract : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private ServiceInfoDC ServiceInfoField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal ServiceInfoDC ServiceInfo {
            get {
                return this.ServiceInfoField;
            }
            set {
                if ((object.ReferenceEquals(this.ServiceInfoField, value) != true)) {
                    this.ServiceInfoField = value;
                    this.RaisePropertyChanged("ServiceInfo");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ServiceInfoDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class ServiceInfoDC : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private NameValueDC[] InfoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ServiceVersionField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal NameValueDC[] Info {
            get {
                return this.InfoField;
            }
            set {
                if ((object.ReferenceEquals(this.InfoField, value) != true)) {
                    this.InfoField = value;
                    this.RaisePropertyChanged("Info");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ServiceVersion {
            get {
                return this.ServiceVersionField;
            }
            set {
                if ((object.ReferenceEquals(this.ServiceVersionField, value) != true)) {
                    this.ServiceVersionField = value;
                    this.RaisePropertyChanged("ServiceVersion");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="SearchFEOutputDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class SearchFEOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoPubblicazioneDC[] ElencoInfoField;
        
        private int PageCountField;
        
        private int PageNumberField;
        
        private int PageSizeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool PartialRecordCountField;
        
        private int RecordCountField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoPubblicazioneDC[] ElencoInfo {
            get {
                return this.ElencoInfoField;
            }
            set {
                if ((object.ReferenceEquals(this.ElencoInfoField, value) != true)) {
                    this.ElencoInfoField = value;
                    this.RaisePropertyChanged("ElencoInfo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal int PageCount {
            get {
                return this.PageCountField;
            }
            set {
                if ((this.PageCountField.Equals(value) != true)) {
                    this.PageCountField = value;
                    this.RaisePropertyChanged("PageCount");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal int PageNumber {
            get {
                return this.PageNumberField;
            }
            set {
                if ((this.PageNumberField.Equals(value) != true)) {
                    this.PageNumberField = value;
                    this.RaisePropertyChanged("PageNumber");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal int PageSize {
            get {
                return this.PageSizeField;
            }
            set {
                if ((this.PageSizeField.Equals(value) != true)) {
                    this.PageSizeField = value;
                    this.RaisePropertyChanged("PageSize");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal bool PartialRecordCount {
            get {
                return this.PartialRecordCountField;
            }
            set {
                if ((this.PartialRecordCountField.Equals(value) != true)) {
                    this.PartialRecordCountField = value;
                    this.RaisePropertyChanged("PartialRecordCount");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal int RecordCount {
            get {
                return this.RecordCountField;
            }
            set {
                if ((this.RecordCountField.Equals(value) != true)) {
                    this.RecordCountField = value;
                    this.RaisePropertyChanged("RecordCount");
                }
            }
        }
    }
    
    /// <remarks/>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPubblicazioneDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(InfoFEDC))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(InfoLottoDC))]
    [System.SerializableAttribute()]
    internal class InfoPubblicazioneDC : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DateChangeStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DateCreationField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private MessaggioSdIDC[] ElencoMessaggiSdIField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private FileInfoDC[] FileListField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FileNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdCodiceCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdCodiceCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdCodiceEmittenteTrasmittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdObjectField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> IdObjectCCTField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPaeseCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPaeseCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPaeseEmittenteTrasmittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoSdIField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProgressivoInvioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SegnalazioniErroriField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string StatusNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TitoloCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string UserFileNameField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceDestinatario {
            get {
                return this.CodiceDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceDestinatarioField, value) != true)) {
                    this.CodiceDestinatarioField = value;
                    this.RaisePropertyChanged("CodiceDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleCedentePrestatore {
            get {
                return this.CodiceFiscaleCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleCedentePrestatoreField, value) != true)) {
                    this.CodiceFiscaleCedentePrestatoreField = value;
                    this.RaisePropertyChanged("CodiceFiscaleCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleCessionarioCommittente {
            get {
                return this.CodiceFiscaleCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleCessionarioCommittenteField, value) != true)) {
                    this.CodiceFiscaleCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeCedentePrestatore {
            get {
                return this.CognomeCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeCedentePrestatoreField, value) != true)) {
                    this.CognomeCedentePrestatoreField = value;
                    this.RaisePropertyChanged("CognomeCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeCessionarioCommittente {
            get {
                return this.CognomeCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeCessionarioCommittenteField, value) != true)) {
                    this.CognomeCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("CognomeCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DateChangeStatus {
            get {
                return this.DateChangeStatusField;
            }
            set {
                if ((this.DateChangeStatusField.Equals(value) != true)) {
                    this.DateChangeStatusField = value;
                    this.RaisePropertyChanged("DateChangeStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DateCreation {
            get {
                return this.DateCreationField;
            }
            set {
                if ((this.DateCreationField.Equals(value) != true)) {
                    this.DateCreationField = value;
                    this.RaisePropertyChanged("DateCreation");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneCedentePrestatore {
            get {
                return this.DenominazioneCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneCedentePrestatoreField, value) != true)) {
                    this.DenominazioneCedentePrestatoreField = value;
                    this.RaisePropertyChanged("DenominazioneCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneCessionarioCommittente {
            get {
                return this.DenominazioneCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneCessionarioCommittenteField, value) != true)) {
                    this.DenominazioneCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("DenominazioneCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal MessaggioSdIDC[] ElencoMessaggiSdI {
            get {
                return this.ElencoMessaggiSdIField;
            }
            set {
                if ((object.ReferenceEquals(this.ElencoMessaggiSdIField, value) != true)) {
                    this.ElencoMessaggiSdIField = value;
                    this.RaisePropertyChanged("ElencoMessaggiSdI");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal FileInfoDC[] FileList {
            get {
                return this.FileListField;
            }
            set {
                if ((object.ReferenceEquals(this.FileListField, value) != true)) {
                    this.FileListField = value;
                    this.RaisePropertyChanged("FileList");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string FileName {
            get {
                return this.FileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.FileNameField, value) != true)) {
                    this.FileNameField = value;
                    this.RaisePropertyChanged("FileName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdCodiceCedentePrestatore {
            get {
                return this.IdCodiceCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.IdCodiceCedentePrestatoreField, value) != true)) {
                    this.IdCodiceCedentePrestatoreField = value;
                    this.RaisePropertyChanged("IdCodiceCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdCodiceCessionarioCommittente {
            get {
                return this.IdCodiceCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdCodiceCessionarioCommittenteField, value) != true)) {
                    this.IdCodiceCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("IdCodiceCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdCodiceEmittenteTrasmittente {
            get {
                return this.IdCodiceEmittenteTrasmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdCodiceEmittenteTrasmittenteField, value) != true)) {
                    this.IdCodiceEmittenteTrasmittenteField = value;
                    this.RaisePropertyChanged("IdCodiceEmittenteTrasmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdObject {
            get {
                return this.IdObjectField;
            }
            set {
                if ((this.IdObjectField.Equals(value) != true)) {
                    this.IdObjectField = value;
                    this.RaisePropertyChanged("IdObject");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> IdObjectCCT {
            get {
                return this.IdObjectCCTField;
            }
            set {
                if ((this.IdObjectCCTField.Equals(value) != true)) {
                    this.IdObjectCCTField = value;
                    this.RaisePropertyChanged("IdObjectCCT");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPaeseCedentePrestatore {
            get {
                return this.IdPaeseCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPaeseCedentePrestatoreField, value) != true)) {
                    this.IdPaeseCedentePrestatoreField = value;
                    this.RaisePropertyChanged("IdPaeseCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPaeseCessionarioCommittente {
            get {
                return this.IdPaeseCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPaeseCessionarioCommittenteField, value) != true)) {
                    this.IdPaeseCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("IdPaeseCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPaeseEmittenteTrasmittente {
            get {
                return this.IdPaeseEmittenteTrasmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPaeseEmittenteTrasmittenteField, value) != true)) {
                    this.IdPaeseEmittenteTrasmittenteField = value;
                    this.RaisePropertyChanged("IdPaeseEmittenteTrasmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdStatus {
            get {
                return this.IdStatusField;
            }
            set {
                if ((this.IdStatusField.Equals(value) != true)) {
                    this.IdStatusField = value;
                    this.RaisePropertyChanged("IdStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoSdI {
            get {
                return this.IdentificativoSdIField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoSdIField, value) != true)) {
                    this.IdentificativoSdIField = value;
                    this.RaisePropertyChanged("IdentificativoSdI");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeCedentePrestatore {
            get {
                return this.NomeCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeCedentePrestatoreField, value) != true)) {
                    this.NomeCedentePrestatoreField = value;
                    this.RaisePropertyChanged("NomeCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeCessionarioCommittente {
            get {
                return this.NomeCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeCessionarioCommittenteField, value) != true)) {
                    this.NomeCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("NomeCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProgressivoInvio {
            get {
                return this.ProgressivoInvioField;
            }
            set {
                if ((object.ReferenceEquals(this.ProgressivoInvioField, value) != true)) {
                    this.ProgressivoInvioField = value;
                    this.RaisePropertyChanged("ProgressivoInvio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SegnalazioniErrori {
            get {
                return this.SegnalazioniErroriField;
            }
            set {
                if ((object.ReferenceEquals(this.SegnalazioniErroriField, value) != true)) {
                    this.SegnalazioniErroriField = value;
                    this.RaisePropertyChanged("SegnalazioniErrori");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string StatusName {
            get {
                return this.StatusNameField;
            }
            set {
                if ((object.ReferenceEquals(this.StatusNameField, value) != true)) {
                    this.StatusNameField = value;
                    this.RaisePropertyChanged("StatusName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TitoloCedentePrestatore {
            get {
                return this.TitoloCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.TitoloCedentePrestatoreField, value) != true)) {
                    this.TitoloCedentePrestatoreField = value;
                    this.RaisePropertyChanged("TitoloCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string UserFileName {
            get {
                return this.UserFileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.UserFileNameField, value) != true)) {
                    this.UserFileNameField = value;
                    this.RaisePropertyChanged("UserFileName");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}

#pragma warning restore 1591

namespace CyroMex.PrivacyAPIsvc {

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="XMLConsulenteRequest", Namespace="http://schemas.datacontract.org/2004/07/")]
    [System.SerializableAttribute()]
    internal class XMLConsulenteRequest : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        private string cAPFieldField;
        
        private string cittaFieldField;
        
        private string codiceFiscaleFieldField;
        
        private string cognomeFieldField;
        
        private string indirizzoFieldField;
        
        private string nCivicoFieldField;
        
        private string nazioneFieldField;
        
        private string nomeFieldField;
        
        private string partitaIVAFieldField;
        
        private XMLConsulenteRequestPosizione posizioneFieldField;
        
        private string provinciaFieldField;
        
        private string ragioneSocialeFieldField;
        
        private XMLConsulenteRequestSkill[] skillFieldField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string cAPField {
            get {
                return this.cAPFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.cAPFieldField, value) != true)) {
                    this.cAPFieldField = value;
                    this.RaisePropertyChanged("cAPField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string cittaField {
            get {
                return this.cittaFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.cittaFieldField, value) != true)) {
                    this.cittaFieldField = value;
                    this.RaisePropertyChanged("cittaField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string codiceFiscaleField {
            get {
                return this.codiceFiscaleFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.codiceFiscaleFieldField, value) != true)) {
                    this.codiceFiscaleFieldField = value;
                    this.RaisePropertyChanged("codiceFiscaleField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string cognomeField {
            get {
                return this.cognomeFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.cognomeFieldField, value) != true)) {
                    this.cognomeFieldField = value;
                    this.RaisePropertyChanged("cognomeField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string indirizzoField {
            get {
                return this.indirizzoFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.indirizzoFieldField, value) != true)) {
                    this.indirizzoFieldField = value;
                    this.RaisePropertyChanged("indirizzoField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string nCivicoField {
            get {
                return this.nCivicoFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.nCivicoFieldField, value) != true)) {
                    this.nCivicoFieldField = value;
                    this.RaisePropertyChanged("nCivicoField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string nazioneField {
            get {
                return this.nazioneFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.nazioneFieldField, value) != true)) {
                    this.nazioneFieldField = value;
                    this.RaisePropertyChanged("nazioneField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string nomeField {
            get {
                return this.nomeFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.nomeFieldField, value) != true)) {
                    this.nomeFieldField = value;
                    this.RaisePropertyChanged("nomeField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string partitaIVAField {
            get {
                return this.partitaIVAFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.partitaIVAFieldField, value) != true)) {
                    this.partitaIVAFieldField = value;
                    this.RaisePropertyChanged("partitaIVAField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal XMLConsulenteRequestPosizione posizioneField {
            get {
                return this.posizioneFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.posizioneFieldField, value) != true)) {
                    this.posizioneFieldField = value;
                    this.RaisePropertyChanged("posizioneField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string provinciaField {
            get {
                return this.provinciaFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.provinciaFieldField, value) != true)) {
                    this.provinciaFieldField = value;
                    this.RaisePropertyChanged("provinciaField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string ragioneSocialeField {
            get {
                return this.ragioneSocialeFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.ragioneSocialeFieldField, value) != true)) {
                    this.ragioneSocialeFieldField = value;
                    this.RaisePropertyChanged("ragioneSocialeField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal XMLConsulenteRequestSkill[] skillField {
            get {
                return this.skillFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.skillFieldField, value) != true)) {
                    this.skillFieldField = value;
                    this.RaisePropertyChanged("skillField");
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

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="XMLConsulenteRequestPosizione", Namespace="http://schemas.datacontract.org/2004/07/")]
    [System.SerializableAttribute()]
    internal class XMLConsulenteRequestPosizione : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        private int distanzaMaxKmFieldField;
        
        private string indirizzoFieldField;
        
        private double latitudineFieldField;

        private bool latitudineFieldSpecifiedField;

        private double longitudineFieldField;

        private bool longitudineFieldSpecifiedField;

        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal int distanzaMaxKmField {
            get {
                return this.distanzaMaxKmFieldField;
            }
            set {
                if ((this.distanzaMaxKmFieldField.Equals(value) != true)) {
                    this.distanzaMaxKmFieldField = value;
                    this.RaisePropertyChanged("distanzaMaxKmField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal string indirizzoField {
            get {
                return this.indirizzoFieldField;
            }
            set {
                if ((object.ReferenceEquals(this.indirizzoFieldField, value) != true)) {
                    this.indirizzoFieldField = value;
                    this.RaisePropertyChanged("indirizzoField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal double latitudineField {
            get {
                return this.latitudineFieldField;
            }
            set {
                if ((this.latitudineFieldField.Equals(value) != true)) {
                    this.latitudineFieldField = value;
                    this.RaisePropertyChanged("latitudineField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal bool latitudineFieldSpecified {
            get {
                return this.latitudineFieldSpecifiedField;
            }
            set {
                if ((this.latitudineFieldSpecifiedField.Equals(value) != true)) {
                    this.latitudineFieldSpecifiedField = value;
                    this.RaisePropertyChanged("latitudineFieldSpecified");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal double longitudineField {
            get {
                return this.longitudineFieldField;
            }
            set {
                if ((this.longitudineFieldField.Equals(value) != true)) {
                    this.longitudineFieldField = value;
                    this.RaisePropertyChanged("longitudineField");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal bool longitudineFieldSpecified {
            get {
                return this.longitudineFieldSpecifiedField;
            }
            set {
                if ((this.longitudineFieldSpecifiedField.Equals(value) != true)) {
                    this.longitudineFieldSpecifiedField = value;
                    this.RaisePropertyChanged("longitudineFieldSpecified");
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

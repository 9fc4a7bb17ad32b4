namespace OBRILOR.FileTransfer
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2068DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2068DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codiceFiscaleRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cognomeNomeRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataDocumentoAntiriciclaggioField;
        
        private PdIFileType fileTypeField;
        
        private int periodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoDocumentoField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleRiferimento {
            get {
                return this.codiceFiscaleRiferimentoField;
            }
            set {
                if (!object.ReferenceEquals(this.codiceFiscaleRiferimentoField, value)) {
                    this.codiceFiscaleRiferimentoField = value;
                    RaisePropertyChanged("CodiceFiscaleRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeNomeRiferimento {
            get {
                return this.cognomeNomeRiferimentoField;
            }
            set {
                if (!object.ReferenceEquals(this.cognomeNomeRiferimentoField, value)) {
                    this.cognomeNomeRiferimentoField = value;
                    RaisePropertyChanged("CognomeNomeRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumento {
            get {
                return this.dataDocumentoField;
            }
            set {
                if (!this.dataDocumentoField.Equals(value)) {
                    this.dataDocumentoField = value;
                    RaisePropertyChanged("DataDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumentoAntiriciclaggio {
            get {
                return this.dataDocumentoAntiriciclaggioField;
            }
            set {
                if (!this.dataDocumentoAntiriciclaggioField.Equals(value)) {
                    this.dataDocumentoAntiriciclaggioField = value;
                    RaisePropertyChanged("DataDocumentoAntiriciclaggio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.fileTypeField;
            }
            set {
                if (!this.fileTypeField.Equals(value)) {
                    this.fileTypeField = value;
                    RaisePropertyChanged("FileType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int PeriodoRiferimentoAnno {
            get {
                return this.periodoRiferimentoAnnoField;
            }
            set {
                if (!this.periodoRiferimentoAnnoField.Equals(value)) {
                    this.periodoRiferimentoAnnoField = value;
                    RaisePropertyChanged("PeriodoRiferimentoAnno");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoDocumento {
            get {
                return this.tipoDocumentoField;
            }
            set {
                if (!object.ReferenceEquals(this.tipoDocumentoField, value)) {
                    this.tipoDocumentoField = value;
                    RaisePropertyChanged("TipoDocumento");
                }
            }
        }
    }
}

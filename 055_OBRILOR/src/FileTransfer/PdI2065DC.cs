namespace OBRILOR.FileTransfer
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2065DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2065DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataTrasmissioneField;
        
        private PdIFileType fileTypeField;
        
        private int periodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string protocolloEntratelFiconlineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string soggettoEsecutoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string soggettoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoComunicazioneField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissione {
            get {
                return this.dataTrasmissioneField;
            }
            set {
                if (!this.dataTrasmissioneField.Equals(value)) {
                    this.dataTrasmissioneField = value;
                    RaisePropertyChanged("DataTrasmissione");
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
        internal string ProtocolloEntratelFiconline {
            get {
                return this.protocolloEntratelFiconlineField;
            }
            set {
                if (!object.ReferenceEquals(this.protocolloEntratelFiconlineField, value)) {
                    this.protocolloEntratelFiconlineField = value;
                    RaisePropertyChanged("ProtocolloEntratelFiconline");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoEsecutore {
            get {
                return this.soggettoEsecutoreField;
            }
            set {
                if (!object.ReferenceEquals(this.soggettoEsecutoreField, value)) {
                    this.soggettoEsecutoreField = value;
                    RaisePropertyChanged("SoggettoEsecutore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoRiferimento {
            get {
                return this.soggettoRiferimentoField;
            }
            set {
                if (!object.ReferenceEquals(this.soggettoRiferimentoField, value)) {
                    this.soggettoRiferimentoField = value;
                    RaisePropertyChanged("SoggettoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoComunicazione {
            get {
                return this.tipoComunicazioneField;
            }
            set {
                if (!object.ReferenceEquals(this.tipoComunicazioneField, value)) {
                    this.tipoComunicazioneField = value;
                    RaisePropertyChanged("TipoComunicazione");
                }
            }
        }
    }
}

namespace OBRILOR.FileTransfer
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2070DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2070DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codiceDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataFineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataInizioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string denominazioneSoggettoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string descrizioneDocumentoField;
        
        private int esercizioFiscaleField;
        
        private PdIFileType fileTypeField;
        
        private string tipoLibroSocialeField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceDocumento {
            get {
                return this.codiceDocumentoField;
            }
            set {
                if (!object.ReferenceEquals(this.codiceDocumentoField, value)) {
                    this.codiceDocumentoField = value;
                    RaisePropertyChanged("CodiceDocumento");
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
        internal System.Nullable<System.DateTime> DataFine {
            get {
                return this.dataFineField;
            }
            set {
                if (!this.dataFineField.Equals(value)) {
                    this.dataFineField = value;
                    RaisePropertyChanged("DataFine");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataInizio {
            get {
                return this.dataInizioField;
            }
            set {
                if (!this.dataInizioField.Equals(value)) {
                    this.dataInizioField = value;
                    RaisePropertyChanged("DataInizio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneSoggetto {
            get {
                return this.denominazioneSoggettoField;
            }
            set {
                if (!object.ReferenceEquals(this.denominazioneSoggettoField, value)) {
                    this.denominazioneSoggettoField = value;
                    RaisePropertyChanged("DenominazioneSoggetto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DescrizioneDocumento {
            get {
                return this.descrizioneDocumentoField;
            }
            set {
                if (!object.ReferenceEquals(this.descrizioneDocumentoField, value)) {
                    this.descrizioneDocumentoField = value;
                    RaisePropertyChanged("DescrizioneDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int EsercizioFiscale {
            get {
                return this.esercizioFiscaleField;
            }
            set {
                if (!this.esercizioFiscaleField.Equals(value)) {
                    this.esercizioFiscaleField = value;
                    RaisePropertyChanged("EsercizioFiscale");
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
        internal string TipoLibroSociale {
            get {
                return this.tipoLibroSocialeField;
            }
            set {
                if (!object.ReferenceEquals(this.tipoLibroSocialeField, value)) {
                    this.tipoLibroSocialeField = value;
                    RaisePropertyChanged("TipoLibroSociale");
                }
            }
        }
    }
}

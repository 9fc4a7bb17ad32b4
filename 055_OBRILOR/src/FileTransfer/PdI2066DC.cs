namespace OBRILOR.FileTransfer
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2066DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2066DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataFineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataInizioField;
        
        private PdIFileType fileTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> paginaFinaleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> paginaInizialeField;
        
        private int periodoImpostaField;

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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PaginaFinale {
            get {
                return this.paginaFinaleField;
            }
            set {
                if (!this.paginaFinaleField.Equals(value)) {
                    this.paginaFinaleField = value;
                    RaisePropertyChanged("PaginaFinale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PaginaIniziale {
            get {
                return this.paginaInizialeField;
            }
            set {
                if (!this.paginaInizialeField.Equals(value)) {
                    this.paginaInizialeField = value;
                    RaisePropertyChanged("PaginaIniziale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int PeriodoImposta {
            get {
                return this.periodoImpostaField;
            }
            set {
                if (!this.periodoImpostaField.Equals(value)) {
                    this.periodoImpostaField = value;
                    RaisePropertyChanged("PeriodoImposta");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2061DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal partial class InfoPdI2061DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataLetteraField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string SoggettoEsportatoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string TipoLetteraIntentoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataLettera {
            get {
                return this.DataLetteraField;
            }
            set {
                if ((this.DataLetteraField.Equals(value) != true)) {
                    this.DataLetteraField = value;
                    this.RaisePropertyChanged("DataLettera");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoRiferimentoAnno {
            get {
                return this.PeriodoRiferimentoAnnoField;
            }
            set {
                if ((this.PeriodoRiferimentoAnnoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoAnnoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoAnno");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoEsportatore {
            get {
                return this.SoggettoEsportatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoEsportatoreField, value) != true)) {
                    this.SoggettoEsportatoreField = value;
                    this.RaisePropertyChanged("SoggettoEsportatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoLetteraIntento {
            get {
                return this.TipoLetteraIntentoField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoLetteraIntentoField, value) != true)) {
                    this.TipoLetteraIntentoField = value;
                    this.RaisePropertyChanged("TipoLetteraIntento");
                }
            }
        }
    }
}

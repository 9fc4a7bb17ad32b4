namespace OBRILOR.ServizioCS {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2068DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal partial class InfoPdI2068DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CognomeNomeRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDocumentoAntiriciclaggioField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string TipoDocumentoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleRiferimento {
            get {
                return this.CodiceFiscaleRiferimentoField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleRiferimentoField, value) != true)) {
                    this.CodiceFiscaleRiferimentoField = value;
                    this.RaisePropertyChanged("CodiceFiscaleRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeNomeRiferimento {
            get {
                return this.CognomeNomeRiferimentoField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeNomeRiferimentoField, value) != true)) {
                    this.CognomeNomeRiferimentoField = value;
                    this.RaisePropertyChanged("CognomeNomeRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumento {
            get {
                return this.DataDocumentoField;
            }
            set {
                if ((this.DataDocumentoField.Equals(value) != true)) {
                    this.DataDocumentoField = value;
                    this.RaisePropertyChanged("DataDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumentoAntiriciclaggio {
            get {
                return this.DataDocumentoAntiriciclaggioField;
            }
            set {
                if ((this.DataDocumentoAntiriciclaggioField.Equals(value) != true)) {
                    this.DataDocumentoAntiriciclaggioField = value;
                    this.RaisePropertyChanged("DataDocumentoAntiriciclaggio");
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
        internal string TipoDocumento {
            get {
                return this.TipoDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoDocumentoField, value) != true)) {
                    this.TipoDocumentoField = value;
                    this.RaisePropertyChanged("TipoDocumento");
                }
            }
        }
    }
}

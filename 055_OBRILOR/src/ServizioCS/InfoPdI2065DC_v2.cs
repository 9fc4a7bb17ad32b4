namespace OBRILOR.ServizioCS {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2065DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal partial class InfoPdI2065DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string ProtocolloEntratelFiconlineField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string SoggettoEsecutoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string SoggettoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string TipoComunicazioneField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissione {
            get {
                return this.DataTrasmissioneField;
            }
            set {
                if ((this.DataTrasmissioneField.Equals(value) != true)) {
                    this.DataTrasmissioneField = value;
                    this.RaisePropertyChanged("DataTrasmissione");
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
        internal string ProtocolloEntratelFiconline {
            get {
                return this.ProtocolloEntratelFiconlineField;
            }
            set {
                if ((object.ReferenceEquals(this.ProtocolloEntratelFiconlineField, value) != true)) {
                    this.ProtocolloEntratelFiconlineField = value;
                    this.RaisePropertyChanged("ProtocolloEntratelFiconline");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoEsecutore {
            get {
                return this.SoggettoEsecutoreField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoEsecutoreField, value) != true)) {
                    this.SoggettoEsecutoreField = value;
                    this.RaisePropertyChanged("SoggettoEsecutore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoRiferimento {
            get {
                return this.SoggettoRiferimentoField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoRiferimentoField, value) != true)) {
                    this.SoggettoRiferimentoField = value;
                    this.RaisePropertyChanged("SoggettoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoComunicazione {
            get {
                return this.TipoComunicazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoComunicazioneField, value) != true)) {
                    this.TipoComunicazioneField = value;
                    this.RaisePropertyChanged("TipoComunicazione");
                }
            }
        }
    }
}

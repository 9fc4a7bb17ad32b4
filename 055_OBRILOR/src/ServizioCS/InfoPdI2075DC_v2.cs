namespace OBRILOR.ServizioCS {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2075DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2075DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceContrattoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleControparteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataContrattoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneControparteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DescrizioneTipologiaContrattoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaControparteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string RiferimentoContrattoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceContratto {
            get {
                return this.CodiceContrattoField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceContrattoField, value) != true)) {
                    this.CodiceContrattoField = value;
                    this.RaisePropertyChanged("CodiceContratto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleControparte {
            get {
                return this.CodiceFiscaleControparteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleControparteField, value) != true)) {
                    this.CodiceFiscaleControparteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleControparte");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataContratto {
            get {
                return this.DataContrattoField;
            }
            set {
                if ((this.DataContrattoField.Equals(value) != true)) {
                    this.DataContrattoField = value;
                    this.RaisePropertyChanged("DataContratto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneControparte {
            get {
                return this.DenominazioneControparteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneControparteField, value) != true)) {
                    this.DenominazioneControparteField = value;
                    this.RaisePropertyChanged("DenominazioneControparte");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DescrizioneTipologiaContratto {
            get {
                return this.DescrizioneTipologiaContrattoField;
            }
            set {
                if ((object.ReferenceEquals(this.DescrizioneTipologiaContrattoField, value) != true)) {
                    this.DescrizioneTipologiaContrattoField = value;
                    this.RaisePropertyChanged("DescrizioneTipologiaContratto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaControparte {
            get {
                return this.PartitaIvaControparteField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaControparteField, value) != true)) {
                    this.PartitaIvaControparteField = value;
                    this.RaisePropertyChanged("PartitaIvaControparte");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoRiferimento {
            get {
                return this.PeriodoRiferimentoField;
            }
            set {
                if ((this.PeriodoRiferimentoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string RiferimentoContratto {
            get {
                return this.RiferimentoContrattoField;
            }
            set {
                if ((object.ReferenceEquals(this.RiferimentoContrattoField, value) != true)) {
                    this.RiferimentoContrattoField = value;
                    this.RaisePropertyChanged("RiferimentoContratto");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2074DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2074DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodicePreventivoOffertaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataPreventivoOffertaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DescrizioneTipologiaPreventivoOffertaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string RiferimentoPreventivoOffertaField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleDestinatario {
            get {
                return this.CodiceFiscaleDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleDestinatarioField, value) != true)) {
                    this.CodiceFiscaleDestinatarioField = value;
                    this.RaisePropertyChanged("CodiceFiscaleDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleFornitore {
            get {
                return this.CodiceFiscaleFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleFornitoreField, value) != true)) {
                    this.CodiceFiscaleFornitoreField = value;
                    this.RaisePropertyChanged("CodiceFiscaleFornitore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodicePreventivoOfferta {
            get {
                return this.CodicePreventivoOffertaField;
            }
            set {
                if ((object.ReferenceEquals(this.CodicePreventivoOffertaField, value) != true)) {
                    this.CodicePreventivoOffertaField = value;
                    this.RaisePropertyChanged("CodicePreventivoOfferta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataPreventivoOfferta {
            get {
                return this.DataPreventivoOffertaField;
            }
            set {
                if ((this.DataPreventivoOffertaField.Equals(value) != true)) {
                    this.DataPreventivoOffertaField = value;
                    this.RaisePropertyChanged("DataPreventivoOfferta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneDestinatario {
            get {
                return this.DenominazioneDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneDestinatarioField, value) != true)) {
                    this.DenominazioneDestinatarioField = value;
                    this.RaisePropertyChanged("DenominazioneDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneFornitore {
            get {
                return this.DenominazioneFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneFornitoreField, value) != true)) {
                    this.DenominazioneFornitoreField = value;
                    this.RaisePropertyChanged("DenominazioneFornitore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DescrizioneTipologiaPreventivoOfferta {
            get {
                return this.DescrizioneTipologiaPreventivoOffertaField;
            }
            set {
                if ((object.ReferenceEquals(this.DescrizioneTipologiaPreventivoOffertaField, value) != true)) {
                    this.DescrizioneTipologiaPreventivoOffertaField = value;
                    this.RaisePropertyChanged("DescrizioneTipologiaPreventivoOfferta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaDestinatario {
            get {
                return this.PartitaIvaDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaDestinatarioField, value) != true)) {
                    this.PartitaIvaDestinatarioField = value;
                    this.RaisePropertyChanged("PartitaIvaDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaFornitore {
            get {
                return this.PartitaIvaFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaFornitoreField, value) != true)) {
                    this.PartitaIvaFornitoreField = value;
                    this.RaisePropertyChanged("PartitaIvaFornitore");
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
        internal string RiferimentoPreventivoOfferta {
            get {
                return this.RiferimentoPreventivoOffertaField;
            }
            set {
                if ((object.ReferenceEquals(this.RiferimentoPreventivoOffertaField, value) != true)) {
                    this.RiferimentoPreventivoOffertaField = value;
                    this.RaisePropertyChanged("RiferimentoPreventivoOfferta");
                }
            }
        }
    }
}

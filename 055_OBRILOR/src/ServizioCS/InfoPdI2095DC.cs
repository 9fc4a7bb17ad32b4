namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2095DC", Namespace="http://www.solradex.com/CS/2020/01")]
    internal class InfoPdI2095DC : OBRILOR.ServizioCS.InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleUtenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeNomeUtenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdDocumentoNelSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdFascicoloNelSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoAnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleUtente {
            get {
                return this.CodiceFiscaleUtenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleUtenteField, value) != true)) {
                    this.CodiceFiscaleUtenteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleUtente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceIdentificativo {
            get {
                return this.CodiceIdentificativoField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceIdentificativoField, value) != true)) {
                    this.CodiceIdentificativoField = value;
                    this.RaisePropertyChanged("CodiceIdentificativo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeNomeUtente {
            get {
                return this.CognomeNomeUtenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeNomeUtenteField, value) != true)) {
                    this.CognomeNomeUtenteField = value;
                    this.RaisePropertyChanged("CognomeNomeUtente");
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
        internal string IdDocumentoNelSistemaAmministrazione {
            get {
                return this.IdDocumentoNelSistemaAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdDocumentoNelSistemaAmministrazioneField, value) != true)) {
                    this.IdDocumentoNelSistemaAmministrazioneField = value;
                    this.RaisePropertyChanged("IdDocumentoNelSistemaAmministrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdFascicoloNelSistemaAmministrazione {
            get {
                return this.IdFascicoloNelSistemaAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdFascicoloNelSistemaAmministrazioneField, value) != true)) {
                    this.IdFascicoloNelSistemaAmministrazioneField = value;
                    this.RaisePropertyChanged("IdFascicoloNelSistemaAmministrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoAnnoRiferimento {
            get {
                return this.PeriodoAnnoRiferimentoField;
            }
            set {
                if ((this.PeriodoAnnoRiferimentoField.Equals(value) != true)) {
                    this.PeriodoAnnoRiferimentoField = value;
                    this.RaisePropertyChanged("PeriodoAnnoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Tipo {
            get {
                return this.TipoField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoField, value) != true)) {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }
    }
}

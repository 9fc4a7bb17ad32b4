namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2014DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2014DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoRegistroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceAOOField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIPAField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoRegistroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataCreazioneRegistroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataPrimaRegistrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataUltimaRegistrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdOriginaleDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdOriginaleFascicoloField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroPrimaRegistrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroProgressivoRegistroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroUltimaRegistrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ResponsabileRegistroField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int AnnoRegistro {
            get {
                return this.AnnoRegistroField;
            }
            set {
                if ((this.AnnoRegistroField.Equals(value) != true)) {
                    this.AnnoRegistroField = value;
                    this.RaisePropertyChanged("AnnoRegistro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceAOO {
            get {
                return this.CodiceAOOField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceAOOField, value) != true)) {
                    this.CodiceAOOField = value;
                    this.RaisePropertyChanged("CodiceAOO");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceIPA {
            get {
                return this.CodiceIPAField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceIPAField, value) != true)) {
                    this.CodiceIPAField = value;
                    this.RaisePropertyChanged("CodiceIPA");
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
        internal string CodiceIdentificativoRegistro {
            get {
                return this.CodiceIdentificativoRegistroField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceIdentificativoRegistroField, value) != true)) {
                    this.CodiceIdentificativoRegistroField = value;
                    this.RaisePropertyChanged("CodiceIdentificativoRegistro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataCreazioneRegistro {
            get {
                return this.DataCreazioneRegistroField;
            }
            set {
                if ((this.DataCreazioneRegistroField.Equals(value) != true)) {
                    this.DataCreazioneRegistroField = value;
                    this.RaisePropertyChanged("DataCreazioneRegistro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataPrimaRegistrazione {
            get {
                return this.DataPrimaRegistrazioneField;
            }
            set {
                if ((this.DataPrimaRegistrazioneField.Equals(value) != true)) {
                    this.DataPrimaRegistrazioneField = value;
                    this.RaisePropertyChanged("DataPrimaRegistrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataUltimaRegistrazione {
            get {
                return this.DataUltimaRegistrazioneField;
            }
            set {
                if ((this.DataUltimaRegistrazioneField.Equals(value) != true)) {
                    this.DataUltimaRegistrazioneField = value;
                    this.RaisePropertyChanged("DataUltimaRegistrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneAmministrazione {
            get {
                return this.DenominazioneAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneAmministrazioneField, value) != true)) {
                    this.DenominazioneAmministrazioneField = value;
                    this.RaisePropertyChanged("DenominazioneAmministrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdOriginaleDocumento {
            get {
                return this.IdOriginaleDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.IdOriginaleDocumentoField, value) != true)) {
                    this.IdOriginaleDocumentoField = value;
                    this.RaisePropertyChanged("IdOriginaleDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdOriginaleFascicolo {
            get {
                return this.IdOriginaleFascicoloField;
            }
            set {
                if ((object.ReferenceEquals(this.IdOriginaleFascicoloField, value) != true)) {
                    this.IdOriginaleFascicoloField = value;
                    this.RaisePropertyChanged("IdOriginaleFascicolo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroPrimaRegistrazione {
            get {
                return this.NumeroPrimaRegistrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroPrimaRegistrazioneField, value) != true)) {
                    this.NumeroPrimaRegistrazioneField = value;
                    this.RaisePropertyChanged("NumeroPrimaRegistrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroProgressivoRegistro {
            get {
                return this.NumeroProgressivoRegistroField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroProgressivoRegistroField, value) != true)) {
                    this.NumeroProgressivoRegistroField = value;
                    this.RaisePropertyChanged("NumeroProgressivoRegistro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroUltimaRegistrazione {
            get {
                return this.NumeroUltimaRegistrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroUltimaRegistrazioneField, value) != true)) {
                    this.NumeroUltimaRegistrazioneField = value;
                    this.RaisePropertyChanged("NumeroUltimaRegistrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ResponsabileRegistro {
            get {
                return this.ResponsabileRegistroField;
            }
            set {
                if ((object.ReferenceEquals(this.ResponsabileRegistroField, value) != true)) {
                    this.ResponsabileRegistroField = value;
                    this.RaisePropertyChanged("ResponsabileRegistro");
                }
            }
        }
    }
}

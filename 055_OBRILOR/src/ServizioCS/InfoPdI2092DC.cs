namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2092DC", Namespace="http://www.solradex.com/CS/2020/01")]
    internal class InfoPdI2092DC : OBRILOR.ServizioCS.InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceCentroCosto1Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceCentroCosto2Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceCentroCosto3Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceReparto1Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceReparto2Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceReparto3Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceSedeFilialeAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeNomeLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDecorrenzaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoFiscaleAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MatricolaLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OggettoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int AnnoRiferimento {
            get {
                return this.AnnoRiferimentoField;
            }
            set {
                if ((this.AnnoRiferimentoField.Equals(value) != true)) {
                    this.AnnoRiferimentoField = value;
                    this.RaisePropertyChanged("AnnoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceAziendaDatoreLavoro {
            get {
                return this.CodiceAziendaDatoreLavoroField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceAziendaDatoreLavoroField, value) != true)) {
                    this.CodiceAziendaDatoreLavoroField = value;
                    this.RaisePropertyChanged("CodiceAziendaDatoreLavoro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceCentroCosto1 {
            get {
                return this.CodiceCentroCosto1Field;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceCentroCosto1Field, value) != true)) {
                    this.CodiceCentroCosto1Field = value;
                    this.RaisePropertyChanged("CodiceCentroCosto1");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceCentroCosto2 {
            get {
                return this.CodiceCentroCosto2Field;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceCentroCosto2Field, value) != true)) {
                    this.CodiceCentroCosto2Field = value;
                    this.RaisePropertyChanged("CodiceCentroCosto2");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceCentroCosto3 {
            get {
                return this.CodiceCentroCosto3Field;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceCentroCosto3Field, value) != true)) {
                    this.CodiceCentroCosto3Field = value;
                    this.RaisePropertyChanged("CodiceCentroCosto3");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleLavoratore {
            get {
                return this.CodiceFiscaleLavoratoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleLavoratoreField, value) != true)) {
                    this.CodiceFiscaleLavoratoreField = value;
                    this.RaisePropertyChanged("CodiceFiscaleLavoratore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceReparto1 {
            get {
                return this.CodiceReparto1Field;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceReparto1Field, value) != true)) {
                    this.CodiceReparto1Field = value;
                    this.RaisePropertyChanged("CodiceReparto1");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceReparto2 {
            get {
                return this.CodiceReparto2Field;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceReparto2Field, value) != true)) {
                    this.CodiceReparto2Field = value;
                    this.RaisePropertyChanged("CodiceReparto2");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceReparto3 {
            get {
                return this.CodiceReparto3Field;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceReparto3Field, value) != true)) {
                    this.CodiceReparto3Field = value;
                    this.RaisePropertyChanged("CodiceReparto3");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceSedeFilialeAziendaDatoreLavoro {
            get {
                return this.CodiceSedeFilialeAziendaDatoreLavoroField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceSedeFilialeAziendaDatoreLavoroField, value) != true)) {
                    this.CodiceSedeFilialeAziendaDatoreLavoroField = value;
                    this.RaisePropertyChanged("CodiceSedeFilialeAziendaDatoreLavoro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeNomeLavoratore {
            get {
                return this.CognomeNomeLavoratoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeNomeLavoratoreField, value) != true)) {
                    this.CognomeNomeLavoratoreField = value;
                    this.RaisePropertyChanged("CognomeNomeLavoratore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDecorrenza {
            get {
                return this.DataDecorrenzaField;
            }
            set {
                if ((this.DataDecorrenzaField.Equals(value) != true)) {
                    this.DataDecorrenzaField = value;
                    this.RaisePropertyChanged("DataDecorrenza");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataDocumento {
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
        internal string DenominazioneAziendaDatoreLavoro {
            get {
                return this.DenominazioneAziendaDatoreLavoroField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneAziendaDatoreLavoroField, value) != true)) {
                    this.DenominazioneAziendaDatoreLavoroField = value;
                    this.RaisePropertyChanged("DenominazioneAziendaDatoreLavoro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoFiscaleAziendaDatoreLavoro {
            get {
                return this.IdentificativoFiscaleAziendaDatoreLavoroField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleAziendaDatoreLavoroField, value) != true)) {
                    this.IdentificativoFiscaleAziendaDatoreLavoroField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleAziendaDatoreLavoro");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string MatricolaLavoratore {
            get {
                return this.MatricolaLavoratoreField;
            }
            set {
                if ((object.ReferenceEquals(this.MatricolaLavoratoreField, value) != true)) {
                    this.MatricolaLavoratoreField = value;
                    this.RaisePropertyChanged("MatricolaLavoratore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Oggetto {
            get {
                return this.OggettoField;
            }
            set {
                if ((object.ReferenceEquals(this.OggettoField, value) != true)) {
                    this.OggettoField = value;
                    this.RaisePropertyChanged("Oggetto");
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

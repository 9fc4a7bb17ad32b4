namespace OBRILOR.ServizioCS {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2069DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal partial class InfoPdI2069DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private int AnnoPeriodoPagaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CentroCostoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleLavoratoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CognomeNomeLavoratoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DatoreLavoroAziendaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string MatricolaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int MesePeriodoPagaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NoteAnnullamentiField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NumeroPaginaInailField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<int> PaginaFinaleField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<int> PaginaInizialeField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string RegistroInailField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string SedeField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int AnnoPeriodoPaga {
            get {
                return this.AnnoPeriodoPagaField;
            }
            set {
                if ((this.AnnoPeriodoPagaField.Equals(value) != true)) {
                    this.AnnoPeriodoPagaField = value;
                    this.RaisePropertyChanged("AnnoPeriodoPaga");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CentroCosto {
            get {
                return this.CentroCostoField;
            }
            set {
                if ((object.ReferenceEquals(this.CentroCostoField, value) != true)) {
                    this.CentroCostoField = value;
                    this.RaisePropertyChanged("CentroCosto");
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
        internal string DatoreLavoroAzienda {
            get {
                return this.DatoreLavoroAziendaField;
            }
            set {
                if ((object.ReferenceEquals(this.DatoreLavoroAziendaField, value) != true)) {
                    this.DatoreLavoroAziendaField = value;
                    this.RaisePropertyChanged("DatoreLavoroAzienda");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Matricola {
            get {
                return this.MatricolaField;
            }
            set {
                if ((object.ReferenceEquals(this.MatricolaField, value) != true)) {
                    this.MatricolaField = value;
                    this.RaisePropertyChanged("Matricola");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int MesePeriodoPaga {
            get {
                return this.MesePeriodoPagaField;
            }
            set {
                if ((this.MesePeriodoPagaField.Equals(value) != true)) {
                    this.MesePeriodoPagaField = value;
                    this.RaisePropertyChanged("MesePeriodoPaga");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NoteAnnullamenti {
            get {
                return this.NoteAnnullamentiField;
            }
            set {
                if ((object.ReferenceEquals(this.NoteAnnullamentiField, value) != true)) {
                    this.NoteAnnullamentiField = value;
                    this.RaisePropertyChanged("NoteAnnullamenti");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroPaginaInail {
            get {
                return this.NumeroPaginaInailField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroPaginaInailField, value) != true)) {
                    this.NumeroPaginaInailField = value;
                    this.RaisePropertyChanged("NumeroPaginaInail");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PaginaFinale {
            get {
                return this.PaginaFinaleField;
            }
            set {
                if ((this.PaginaFinaleField.Equals(value) != true)) {
                    this.PaginaFinaleField = value;
                    this.RaisePropertyChanged("PaginaFinale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PaginaIniziale {
            get {
                return this.PaginaInizialeField;
            }
            set {
                if ((this.PaginaInizialeField.Equals(value) != true)) {
                    this.PaginaInizialeField = value;
                    this.RaisePropertyChanged("PaginaIniziale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string RegistroInail {
            get {
                return this.RegistroInailField;
            }
            set {
                if ((object.ReferenceEquals(this.RegistroInailField, value) != true)) {
                    this.RegistroInailField = value;
                    this.RaisePropertyChanged("RegistroInail");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Sede {
            get {
                return this.SedeField;
            }
            set {
                if ((object.ReferenceEquals(this.SedeField, value) != true)) {
                    this.SedeField = value;
                    this.RaisePropertyChanged("Sede");
                }
            }
        }
    }
}

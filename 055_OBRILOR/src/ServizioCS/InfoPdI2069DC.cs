namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    /// <summary>
    /// This is a composed type for input default data
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2069DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class InfoPdI2069DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoPeriodoPagaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CentroCostoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeNomeLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DatoreLavoroAziendaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MatricolaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int MesePeriodoPagaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteAnnullamentiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroPaginaInailField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> PaginaFinaleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> PaginaInizialeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string RegistroInailField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SedeField;
        
        /// <summary>
        /// This is the year of the period paid
        /// </summary>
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
        
        /// <summary>
        /// This is the cost center
        /// </summary>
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
        
        /// <summary>
        /// This is the fiscal code of the worker
        /// </summary>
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
        
        /// <summary>
        /// This is surname and name of the worker
        /// </summary>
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
        
        /// <summary>
        /// This is the document date
        /// </summary>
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
        
        /// <summary>
        /// This is the employer, a private individual or a company
        /// </summary>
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
        
        /// <summary>
        /// This is the matriculation number
        /// </summary>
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
        
        /// <summary>
        /// This is the month of the period paid
        /// </summary>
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
        
        /// <summary>
        /// These are the cancellation notes
        /// </summary>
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
        
        /// <summary>
        /// This is the INAIL page number
        /// </summary>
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
        
        /// <summary>
        /// This is the final page number of the document
        /// </summary>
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
        
        /// <summary>
        /// This is the initial page number of the document
        /// </summary>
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
        
        /// <summary>
        /// This is the INAIL registry
        /// </summary>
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
        
        /// <summary>
        /// This is the place of work
        /// </summary>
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

namespace OBRILOR.FileTransfer
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2069DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2069DC : PdIBase {
        
        private int annoPeriodoPagaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string centroCostoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codiceFiscaleLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string cognomeNomeLavoratoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> dataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string datoreLavoroAziendaField;
        
        private PdIFileType fileTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string matricolaField;
        
        private int mesePeriodoPagaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string noteAnnullamentiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string numeroPaginaInailField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> paginaFinaleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> paginaInizialeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string registroInailField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string sedeField;

        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int AnnoPeriodoPaga {
            get {
                return this.annoPeriodoPagaField;
            }
            set {
                if (!this.annoPeriodoPagaField.Equals(value)) {
                    this.annoPeriodoPagaField = value;
                    RaisePropertyChanged("AnnoPeriodoPaga");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CentroCosto {
            get {
                return this.centroCostoField;
            }
            set {
                if (!object.ReferenceEquals(this.centroCostoField, value)) {
                    this.centroCostoField = value;
                    RaisePropertyChanged("CentroCosto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleLavoratore {
            get {
                return this.codiceFiscaleLavoratoreField;
            }
            set {
                if (!object.ReferenceEquals(this.codiceFiscaleLavoratoreField, value)) {
                    this.codiceFiscaleLavoratoreField = value;
                    RaisePropertyChanged("CodiceFiscaleLavoratore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeNomeLavoratore {
            get {
                return this.cognomeNomeLavoratoreField;
            }
            set {
                if (!object.ReferenceEquals(this.cognomeNomeLavoratoreField, value)) {
                    this.cognomeNomeLavoratoreField = value;
                    RaisePropertyChanged("CognomeNomeLavoratore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumento {
            get {
                return this.dataDocumentoField;
            }
            set {
                if (!this.dataDocumentoField.Equals(value)) {
                    this.dataDocumentoField = value;
                    RaisePropertyChanged("DataDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DatoreLavoroAzienda {
            get {
                return this.datoreLavoroAziendaField;
            }
            set {
                if (!object.ReferenceEquals(this.datoreLavoroAziendaField, value)) {
                    this.datoreLavoroAziendaField = value;
                    RaisePropertyChanged("DatoreLavoroAzienda");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.fileTypeField;
            }
            set {
                if (!this.fileTypeField.Equals(value)) {
                    this.fileTypeField = value;
                    RaisePropertyChanged("FileType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Matricola {
            get {
                return this.matricolaField;
            }
            set {
                if (!object.ReferenceEquals(this.matricolaField, value)) {
                    this.matricolaField = value;
                    RaisePropertyChanged("Matricola");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int MesePeriodoPaga {
            get {
                return this.mesePeriodoPagaField;
            }
            set {
                if (!this.mesePeriodoPagaField.Equals(value)) {
                    this.mesePeriodoPagaField = value;
                    RaisePropertyChanged("MesePeriodoPaga");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NoteAnnullamenti {
            get {
                return this.noteAnnullamentiField;
            }
            set {
                if (!object.ReferenceEquals(this.noteAnnullamentiField, value)) {
                    this.noteAnnullamentiField = value;
                    RaisePropertyChanged("NoteAnnullamenti");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroPaginaInail {
            get {
                return this.numeroPaginaInailField;
            }
            set {
                if (!object.ReferenceEquals(this.numeroPaginaInailField, value)) {
                    this.numeroPaginaInailField = value;
                    RaisePropertyChanged("NumeroPaginaInail");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PaginaFinale {
            get {
                return this.paginaFinaleField;
            }
            set {
                if (!this.paginaFinaleField.Equals(value)) {
                    this.paginaFinaleField = value;
                    RaisePropertyChanged("PaginaFinale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PaginaIniziale {
            get {
                return this.paginaInizialeField;
            }
            set {
                if (!this.paginaInizialeField.Equals(value)) {
                    this.paginaInizialeField = value;
                    RaisePropertyChanged("PaginaIniziale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string RegistroInail {
            get {
                return this.registroInailField;
            }
            set {
                if (!object.ReferenceEquals(this.registroInailField, value)) {
                    this.registroInailField = value;
                    RaisePropertyChanged("RegistroInail");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Sede {
            get {
                return this.sedeField;
            }
            set {
                if (!object.ReferenceEquals(this.sedeField, value)) {
                    this.sedeField = value;
                    RaisePropertyChanged("Sede");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2084DC", Namespace="http://www.solradex.com/CS/2017/05")]
    [System.SerializableAttribute()]
    internal class InfoPdI2084DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceMatricolaDipendenteTrasfertistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeMatricolaDipendenteTrasfertistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeMatricolaDipendenteTrasfertistaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIVAFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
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
        internal string CodiceMatricolaDipendenteTrasfertista {
            get {
                return this.CodiceMatricolaDipendenteTrasfertistaField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceMatricolaDipendenteTrasfertistaField, value) != true)) {
                    this.CodiceMatricolaDipendenteTrasfertistaField = value;
                    this.RaisePropertyChanged("CodiceMatricolaDipendenteTrasfertista");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeMatricolaDipendenteTrasfertista {
            get {
                return this.CognomeMatricolaDipendenteTrasfertistaField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeMatricolaDipendenteTrasfertistaField, value) != true)) {
                    this.CognomeMatricolaDipendenteTrasfertistaField = value;
                    this.RaisePropertyChanged("CognomeMatricolaDipendenteTrasfertista");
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
        internal string NomeMatricolaDipendenteTrasfertista {
            get {
                return this.NomeMatricolaDipendenteTrasfertistaField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeMatricolaDipendenteTrasfertistaField, value) != true)) {
                    this.NomeMatricolaDipendenteTrasfertistaField = value;
                    this.RaisePropertyChanged("NomeMatricolaDipendenteTrasfertista");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Note {
            get {
                return this.NoteField;
            }
            set {
                if ((object.ReferenceEquals(this.NoteField, value) != true)) {
                    this.NoteField = value;
                    this.RaisePropertyChanged("Note");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroDocumento {
            get {
                return this.NumeroDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroDocumentoField, value) != true)) {
                    this.NumeroDocumentoField = value;
                    this.RaisePropertyChanged("NumeroDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIVAFornitore {
            get {
                return this.PartitaIVAFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIVAFornitoreField, value) != true)) {
                    this.PartitaIVAFornitoreField = value;
                    this.RaisePropertyChanged("PartitaIVAFornitore");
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

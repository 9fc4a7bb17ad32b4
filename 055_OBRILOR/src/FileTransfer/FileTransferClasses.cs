namespace OBRILOR.FileTransfer {
    using System.Runtime.Serialization;
    
    
    /// <summary>
    /// Classe che rappresenta il record di tipo PdI2080 (Protocolli d'intesa – Scontrini/Ricevute per la prestazione del servizio).
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2080DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [System.SerializableAttribute()]
    internal class PdI2080DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleEmittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataEmissioneField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneDestinatarioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneEmittenteField;
        
        private PdIFileType FileTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoFiscaleDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroMatricolaRegistratoreCassaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroScontrinoRicevutaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaEmittenteField;
        
        private int PeriodoImpostaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string UbicazioneEsercizioField;
        
        /// <summary>
        /// Codice Fiscale dell'Emittente
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleEmittente {
            get {
                return this.CodiceFiscaleEmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleEmittenteField, value) != true)) {
                    this.CodiceFiscaleEmittenteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleEmittente");
                }
            }
        }
        
        /// <summary>
        /// Data emissione
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataEmissione {
            get {
                return this.DataEmissioneField;
            }
            set {
                if ((this.DataEmissioneField.Equals(value) != true)) {
                    this.DataEmissioneField = value;
                    this.RaisePropertyChanged("DataEmissione");
                }
            }
        }
        
        /// <summary>
        /// Denominazione Destinatario
        /// </summary>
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
        
        /// <summary>
        /// Denominazione Emittente
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneEmittente {
            get {
                return this.DenominazioneEmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneEmittenteField, value) != true)) {
                    this.DenominazioneEmittenteField = value;
                    this.RaisePropertyChanged("DenominazioneEmittente");
                }
            }
        }
        
        /// <summary>
        /// Tipo File
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.FileTypeField;
            }
            set {
                if ((this.FileTypeField.Equals(value) != true)) {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        /// <summary>
        /// Identificativo Fiscale Destinatario
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoFiscaleDestinatario {
            get {
                return this.IdentificativoFiscaleDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleDestinatarioField, value) != true)) {
                    this.IdentificativoFiscaleDestinatarioField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleDestinatario");
                }
            }
        }
        
        /// <summary>
        /// Eventuali note
        /// </summary>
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
        
        /// <summary>
        /// Numero di matricola del registratore di cassa
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroMatricolaRegistratoreCassa {
            get {
                return this.NumeroMatricolaRegistratoreCassaField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroMatricolaRegistratoreCassaField, value) != true)) {
                    this.NumeroMatricolaRegistratoreCassaField = value;
                    this.RaisePropertyChanged("NumeroMatricolaRegistratoreCassa");
                }
            }
        }
        
        /// <summary>
        /// Numero dello scontrino o della ricevuta
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroScontrinoRicevuta {
            get {
                return this.NumeroScontrinoRicevutaField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroScontrinoRicevutaField, value) != true)) {
                    this.NumeroScontrinoRicevutaField = value;
                    this.RaisePropertyChanged("NumeroScontrinoRicevuta");
                }
            }
        }
        
        /// <summary>
        /// Partita Iva dell'Emittente
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaEmittente {
            get {
                return this.PartitaIvaEmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaEmittenteField, value) != true)) {
                    this.PartitaIvaEmittenteField = value;
                    this.RaisePropertyChanged("PartitaIvaEmittente");
                }
            }
        }
        
        /// <summary>
        /// Period d'imposta
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int PeriodoImposta {
            get {
                return this.PeriodoImpostaField;
            }
            set {
                if ((this.PeriodoImpostaField.Equals(value) != true)) {
                    this.PeriodoImpostaField = value;
                    this.RaisePropertyChanged("PeriodoImposta");
                }
            }
        }
        
        /// <summary>
        /// Ubicazione dell'esercizio
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string UbicazioneEsercizio {
            get {
                return this.UbicazioneEsercizioField;
            }
            set {
                if ((object.ReferenceEquals(this.UbicazioneEsercizioField, value) != true)) {
                    this.UbicazioneEsercizioField = value;
                    this.RaisePropertyChanged("UbicazioneEsercizio");
                }
            }
        }
    }
    
    /// <summary>
    /// Classe che rappresenta il record di tipo PdI2081 (Protocolli d'intesa – Trasmissione lista clienti e fornitore - CO.GE).
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2081DC", Namespace="http://www.solradex.com/CS/2017/05")]
    [System.SerializableAttribute()]
    internal class PdI2081DC : PdIBase {
        
        private int AnnoRiferimentoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleIntermediarioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataRegistrazioneField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneAgenziaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneContribuenteField;
        
        private PdIFileType FileTypeField;
        
        private string IdentificativoFiscaleContribuenteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeFileTrasmessoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroDocumentoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PeriodoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<TipoFile> TipoFileField;
        
        /// <summary>
        /// Anno di riferimento
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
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
        
        /// <summary>
        /// Codice Fiscale Intermediario
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleIntermediario {
            get {
                return this.CodiceFiscaleIntermediarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleIntermediarioField, value) != true)) {
                    this.CodiceFiscaleIntermediarioField = value;
                    this.RaisePropertyChanged("CodiceFiscaleIntermediario");
                }
            }
        }
        
        /// <summary>
        /// Data Documento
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
        /// Data Registrazione
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataRegistrazione {
            get {
                return this.DataRegistrazioneField;
            }
            set {
                if ((this.DataRegistrazioneField.Equals(value) != true)) {
                    this.DataRegistrazioneField = value;
                    this.RaisePropertyChanged("DataRegistrazione");
                }
            }
        }
        
        /// <summary>
        /// Data di trasmissione all'agenzia
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissioneAgenzia {
            get {
                return this.DataTrasmissioneAgenziaField;
            }
            set {
                if ((this.DataTrasmissioneAgenziaField.Equals(value) != true)) {
                    this.DataTrasmissioneAgenziaField = value;
                    this.RaisePropertyChanged("DataTrasmissioneAgenzia");
                }
            }
        }
        
        /// <summary>
        /// Denominazione Contribuente
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneContribuente {
            get {
                return this.DenominazioneContribuenteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneContribuenteField, value) != true)) {
                    this.DenominazioneContribuenteField = value;
                    this.RaisePropertyChanged("DenominazioneContribuente");
                }
            }
        }
        
        /// <summary>
        /// Codice del tipo di documento
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.FileTypeField;
            }
            set {
                if ((this.FileTypeField.Equals(value) != true)) {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        /// <summary>
        /// Identificativo Fiscale Contribuente
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string IdentificativoFiscaleContribuente {
            get {
                return this.IdentificativoFiscaleContribuenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleContribuenteField, value) != true)) {
                    this.IdentificativoFiscaleContribuenteField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleContribuente");
                }
            }
        }
        
        /// <summary>
        /// Nome del file trasmesso all'agenzia
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeFileTrasmesso {
            get {
                return this.NomeFileTrasmessoField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeFileTrasmessoField, value) != true)) {
                    this.NomeFileTrasmessoField = value;
                    this.RaisePropertyChanged("NomeFileTrasmesso");
                }
            }
        }
        
        /// <summary>
        /// Eventuali note
        /// </summary>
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
        
        /// <summary>
        /// Numero Documento
        /// </summary>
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
        
        /// <summary>
        /// Periodo
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Periodo {
            get {
                return this.PeriodoField;
            }
            set {
                if ((object.ReferenceEquals(this.PeriodoField, value) != true)) {
                    this.PeriodoField = value;
                    this.RaisePropertyChanged("Periodo");
                }
            }
        }
        
        /// <summary>
        /// Tipo del file
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<TipoFile> TipoFile {
            get {
                return this.TipoFileField;
            }
            set {
                if ((this.TipoFileField.Equals(value) != true)) {
                    this.TipoFileField = value;
                    this.RaisePropertyChanged("TipoFile");
                }
            }
        }
    }
    
    /// <summary>
    /// Classe che rappresenta il record di tipo PdI2082 (Protocolli d'intesa – Trasmissione statistiche mensili CO.GE. – Fisco on-line).
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2082DC", Namespace="http://www.solradex.com/CS/2017/05")]
    [System.SerializableAttribute()]
    internal class PdI2082DC : PdIBase {
        
        private int AnnoImpostaField;
        
        private string CodiceFiscaleContribuenteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleIntermediarioField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneAgenziaField;
        
        private PdIFileType FileTypeField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MeseField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeFileTrasmessoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TrimestreField;
        
        /// <summary>
        /// Anno di riferimento
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int AnnoImposta {
            get {
                return this.AnnoImpostaField;
            }
            set {
                if ((this.AnnoImpostaField.Equals(value) != true)) {
                    this.AnnoImpostaField = value;
                    this.RaisePropertyChanged("AnnoImposta");
                }
            }
        }
        
        /// <summary>
        /// Codice Fiscale Contribuente
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string CodiceFiscaleContribuente {
            get {
                return this.CodiceFiscaleContribuenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleContribuenteField, value) != true)) {
                    this.CodiceFiscaleContribuenteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleContribuente");
                }
            }
        }
        
        /// <summary>
        /// Codice Fiscale Intermediario
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleIntermediario {
            get {
                return this.CodiceFiscaleIntermediarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleIntermediarioField, value) != true)) {
                    this.CodiceFiscaleIntermediarioField = value;
                    this.RaisePropertyChanged("CodiceFiscaleIntermediario");
                }
            }
        }
        
        /// <summary>
        /// Data di trasmissione all'agenzia
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissioneAgenzia {
            get {
                return this.DataTrasmissioneAgenziaField;
            }
            set {
                if ((this.DataTrasmissioneAgenziaField.Equals(value) != true)) {
                    this.DataTrasmissioneAgenziaField = value;
                    this.RaisePropertyChanged("DataTrasmissioneAgenzia");
                }
            }
        }
        
        /// <summary>
        /// Codice del tipo di documento
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.FileTypeField;
            }
            set {
                if ((this.FileTypeField.Equals(value) != true)) {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        /// <summary>
        /// Mese
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Mese {
            get {
                return this.MeseField;
            }
            set {
                if ((object.ReferenceEquals(this.MeseField, value) != true)) {
                    this.MeseField = value;
                    this.RaisePropertyChanged("Mese");
                }
            }
        }
        
        /// <summary>
        /// Nome del file trasmesso all'agenzia
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeFileTrasmesso {
            get {
                return this.NomeFileTrasmessoField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeFileTrasmessoField, value) != true)) {
                    this.NomeFileTrasmessoField = value;
                    this.RaisePropertyChanged("NomeFileTrasmesso");
                }
            }
        }
        
        /// <summary>
        /// Eventuali note
        /// </summary>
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
        
        /// <summary>
        /// Trimestre
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Trimestre {
            get {
                return this.TrimestreField;
            }
            set {
                if ((object.ReferenceEquals(this.TrimestreField, value) != true)) {
                    this.TrimestreField = value;
                    this.RaisePropertyChanged("Trimestre");
                }
            }
        }
    }
    
    /// <summary>
    /// Classe che rappresenta il record di tipo PdI2084 (Protocolli d’intesa – Trasmissione analitica spese a piè di lista dipendenti trasfertisti).
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2084DC", Namespace="http://www.solradex.com/CS/2017/05")]
    [System.SerializableAttribute()]
    internal class PdI2084DC : PdIBase {
        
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
        
        private PdIFileType FileTypeField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeMatricolaDipendenteTrasfertistaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroDocumentoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIVAFornitoreField;
        
        private int PeriodoRiferimentoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        /// <summary>
        /// Codice Fiscale
        /// </summary>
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
        
        /// <summary>
        /// Codice Matricola Dipendente Trasfertista
        /// </summary>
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
        
        /// <summary>
        /// Cognome Matricola Dipendente Trasfertista
        /// </summary>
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
        
        /// <summary>
        /// Data Documento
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
        /// Denominazione Fornitore
        /// </summary>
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
        
        /// <summary>
        /// Tipo File
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.FileTypeField;
            }
            set {
                if ((this.FileTypeField.Equals(value) != true)) {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        /// <summary>
        /// Nome Matricola Dipendente Trasfertista
        /// </summary>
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
        
        /// <summary>
        /// Note
        /// </summary>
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
        
        /// <summary>
        /// Numero Documento
        /// </summary>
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
        
        /// <summary>
        /// PartitaIVA Fornitore
        /// </summary>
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
        
        /// <summary>
        /// Periodo Riferimento
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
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
        
        /// <summary>
        /// Tipologia Spesa
        /// </summary>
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

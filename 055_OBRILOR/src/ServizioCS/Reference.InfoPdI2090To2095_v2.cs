namespace OBRILOR.ServizioCS {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2090DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2090DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private int AnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceIPAField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CustomizationIDField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.DateTime DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneDestinatarioField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneMittenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoFiscaleDestinatarioField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoFiscaleMittenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoTransazioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NomeFileOriginaleField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NumeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string ProfileIDField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string TriplettaIdentificazioneField;
        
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
        internal string CustomizationID {
            get {
                return this.CustomizationIDField;
            }
            set {
                if ((object.ReferenceEquals(this.CustomizationIDField, value) != true)) {
                    this.CustomizationIDField = value;
                    this.RaisePropertyChanged("CustomizationID");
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
        internal string DenominazioneMittente {
            get {
                return this.DenominazioneMittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneMittenteField, value) != true)) {
                    this.DenominazioneMittenteField = value;
                    this.RaisePropertyChanged("DenominazioneMittente");
                }
            }
        }
        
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoFiscaleMittente {
            get {
                return this.IdentificativoFiscaleMittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleMittenteField, value) != true)) {
                    this.IdentificativoFiscaleMittenteField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleMittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoTransazione {
            get {
                return this.IdentificativoTransazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoTransazioneField, value) != true)) {
                    this.IdentificativoTransazioneField = value;
                    this.RaisePropertyChanged("IdentificativoTransazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeFileOriginale {
            get {
                return this.NomeFileOriginaleField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeFileOriginaleField, value) != true)) {
                    this.NomeFileOriginaleField = value;
                    this.RaisePropertyChanged("NomeFileOriginale");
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
        internal string ProfileID {
            get {
                return this.ProfileIDField;
            }
            set {
                if ((object.ReferenceEquals(this.ProfileIDField, value) != true)) {
                    this.ProfileIDField = value;
                    this.RaisePropertyChanged("ProfileID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TriplettaIdentificazione {
            get {
                return this.TriplettaIdentificazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.TriplettaIdentificazioneField, value) != true)) {
                    this.TriplettaIdentificazioneField = value;
                    this.RaisePropertyChanged("TriplettaIdentificazione");
                }
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2091DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2091DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private int AnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataNotificaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoTransazioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string MessageIDField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NomeFileOriginaleField;
        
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
        internal System.Nullable<System.DateTime> DataNotifica {
            get {
                return this.DataNotificaField;
            }
            set {
                if ((this.DataNotificaField.Equals(value) != true)) {
                    this.DataNotificaField = value;
                    this.RaisePropertyChanged("DataNotifica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoTransazione {
            get {
                return this.IdentificativoTransazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoTransazioneField, value) != true)) {
                    this.IdentificativoTransazioneField = value;
                    this.RaisePropertyChanged("IdentificativoTransazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string MessageID {
            get {
                return this.MessageIDField;
            }
            set {
                if ((object.ReferenceEquals(this.MessageIDField, value) != true)) {
                    this.MessageIDField = value;
                    this.RaisePropertyChanged("MessageID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeFileOriginale {
            get {
                return this.NomeFileOriginaleField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeFileOriginaleField, value) != true)) {
                    this.NomeFileOriginaleField = value;
                    this.RaisePropertyChanged("NomeFileOriginale");
                }
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2092DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2092DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalField()]
        private int AnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceCentroCosto1Field;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceCentroCosto2Field;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceCentroCosto3Field;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleLavoratoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceReparto1Field;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceReparto2Field;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceReparto3Field;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceSedeFilialeAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CognomeNomeLavoratoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDecorrenzaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.DateTime DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoFiscaleAziendaDatoreLavoroField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string MatricolaLavoratoreField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string OggettoField;
        
        [System.Runtime.Serialization.OptionalField()]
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2093DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2093DC_v2 : InfoTypedPdIDC_v2 {

        [System.Runtime.Serialization.OptionalField()]
        private string ContribuenteField;

        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataFineField;

        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataInizioField;

        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoImpostaField;

        [System.Runtime.Serialization.OptionalField()]
        private string ProtocolloEntratelField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Contribuente {
            get {
                return this.ContribuenteField;
            }
            set {
                if ((object.ReferenceEquals(this.ContribuenteField, value) != true)) {
                    this.ContribuenteField = value;
                    this.RaisePropertyChanged("Contribuente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataFine {
            get {
                return this.DataFineField;
            }
            set {
                if ((this.DataFineField.Equals(value) != true)) {
                    this.DataFineField = value;
                    this.RaisePropertyChanged("DataFine");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataInizio {
            get {
                return this.DataInizioField;
            }
            set {
                if ((this.DataInizioField.Equals(value) != true)) {
                    this.DataInizioField = value;
                    this.RaisePropertyChanged("DataInizio");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissione {
            get {
                return this.DataTrasmissioneField;
            }
            set {
                if ((this.DataTrasmissioneField.Equals(value) != true)) {
                    this.DataTrasmissioneField = value;
                    this.RaisePropertyChanged("DataTrasmissione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProtocolloEntratel {
            get {
                return this.ProtocolloEntratelField;
            }
            set {
                if ((object.ReferenceEquals(this.ProtocolloEntratelField, value) != true)) {
                    this.ProtocolloEntratelField = value;
                    this.RaisePropertyChanged("ProtocolloEntratel");
                }
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2094DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2094DC_v2 : InfoTypedPdIDC_v2 {

        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleUtenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceIdentificativoField;

        [System.Runtime.Serialization.OptionalField()]
        private string CognomeNomeUtenteField;

        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDocumentoField;

        [System.Runtime.Serialization.OptionalField()]
        private string IdDocumentoNelSistemaAmministrazioneField;

        [System.Runtime.Serialization.OptionalField()]
        private string IdFascicoloNelSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoAnnoRiferimentoField;

        [System.Runtime.Serialization.OptionalField()]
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2095DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class InfoPdI2095DC_v2 : InfoTypedPdIDC_v2 {

        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleUtenteField;

        [System.Runtime.Serialization.OptionalField()]
        private string CodiceIdentificativoField;

        [System.Runtime.Serialization.OptionalField()]
        private string CognomeNomeUtenteField;

        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDocumentoField;

        [System.Runtime.Serialization.OptionalField()]
        private string IdDocumentoNelSistemaAmministrazioneField;

        [System.Runtime.Serialization.OptionalField()]
        private string IdFascicoloNelSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoAnnoRiferimentoField;

        [System.Runtime.Serialization.OptionalField()]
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

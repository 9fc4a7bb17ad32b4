namespace OBRILOR.ServizioCS {


    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2085DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2085DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleTitolareFirmaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeNomeTitolareFirmaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdDocumentoSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdFascicoloSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleTitolareFirma {
            get {
                return this.CodiceFiscaleTitolareFirmaField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleTitolareFirmaField, value) != true)) {
                    this.CodiceFiscaleTitolareFirmaField = value;
                    this.RaisePropertyChanged("CodiceFiscaleTitolareFirma");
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
        internal string CognomeNomeTitolareFirma {
            get {
                return this.CognomeNomeTitolareFirmaField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeNomeTitolareFirmaField, value) != true)) {
                    this.CognomeNomeTitolareFirmaField = value;
                    this.RaisePropertyChanged("CognomeNomeTitolareFirma");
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
        internal string IdDocumentoSistemaAmministrazione {
            get {
                return this.IdDocumentoSistemaAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdDocumentoSistemaAmministrazioneField, value) != true)) {
                    this.IdDocumentoSistemaAmministrazioneField = value;
                    this.RaisePropertyChanged("IdDocumentoSistemaAmministrazione");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdFascicoloSistemaAmministrazione {
            get {
                return this.IdFascicoloSistemaAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdFascicoloSistemaAmministrazioneField, value) != true)) {
                    this.IdFascicoloSistemaAmministrazioneField = value;
                    this.RaisePropertyChanged("IdFascicoloSistemaAmministrazione");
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

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2086DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2086DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleTitolareFirmaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeNomeUtenteFirmatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdDocumentoSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdFascicoloSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleTitolareFirma {
            get {
                return this.CodiceFiscaleTitolareFirmaField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleTitolareFirmaField, value) != true)) {
                    this.CodiceFiscaleTitolareFirmaField = value;
                    this.RaisePropertyChanged("CodiceFiscaleTitolareFirma");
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
        internal string CognomeNomeUtenteFirmatario {
            get {
                return this.CognomeNomeUtenteFirmatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeNomeUtenteFirmatarioField, value) != true)) {
                    this.CognomeNomeUtenteFirmatarioField = value;
                    this.RaisePropertyChanged("CognomeNomeUtenteFirmatario");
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
        internal string IdDocumentoSistemaAmministrazione {
            get {
                return this.IdDocumentoSistemaAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdDocumentoSistemaAmministrazioneField, value) != true)) {
                    this.IdDocumentoSistemaAmministrazioneField = value;
                    this.RaisePropertyChanged("IdDocumentoSistemaAmministrazione");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdFascicoloSistemaAmministrazione {
            get {
                return this.IdFascicoloSistemaAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdFascicoloSistemaAmministrazioneField, value) != true)) {
                    this.IdFascicoloSistemaAmministrazioneField = value;
                    this.RaisePropertyChanged("IdFascicoloSistemaAmministrazione");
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

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2087DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2087DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EmittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoInternoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoInternoFascicoloField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TutelaDestinatarioField;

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
        internal string Destinatario {
            get {
                return this.DestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.DestinatarioField, value) != true)) {
                    this.DestinatarioField = value;
                    this.RaisePropertyChanged("Destinatario");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Emittente {
            get {
                return this.EmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.EmittenteField, value) != true)) {
                    this.EmittenteField = value;
                    this.RaisePropertyChanged("Emittente");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoInternoDocumento {
            get {
                return this.IdentificativoInternoDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoInternoDocumentoField, value) != true)) {
                    this.IdentificativoInternoDocumentoField = value;
                    this.RaisePropertyChanged("IdentificativoInternoDocumento");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoInternoFascicolo {
            get {
                return this.IdentificativoInternoFascicoloField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoInternoFascicoloField, value) != true)) {
                    this.IdentificativoInternoFascicoloField = value;
                    this.RaisePropertyChanged("IdentificativoInternoFascicolo");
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

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TutelaDestinatario {
            get {
                return this.TutelaDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.TutelaDestinatarioField, value) != true)) {
                    this.TutelaDestinatarioField = value;
                    this.RaisePropertyChanged("TutelaDestinatario");
                }
            }
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2088DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2088DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneCognomeNomeDeleganteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IntermediarioFiscaleDelegatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroProgressivoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaDeleganteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;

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
        internal string DenominazioneCognomeNomeDelegante {
            get {
                return this.DenominazioneCognomeNomeDeleganteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneCognomeNomeDeleganteField, value) != true)) {
                    this.DenominazioneCognomeNomeDeleganteField = value;
                    this.RaisePropertyChanged("DenominazioneCognomeNomeDelegante");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IntermediarioFiscaleDelegato {
            get {
                return this.IntermediarioFiscaleDelegatoField;
            }
            set {
                if ((object.ReferenceEquals(this.IntermediarioFiscaleDelegatoField, value) != true)) {
                    this.IntermediarioFiscaleDelegatoField = value;
                    this.RaisePropertyChanged("IntermediarioFiscaleDelegato");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroProgressivo {
            get {
                return this.NumeroProgressivoField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroProgressivoField, value) != true)) {
                    this.NumeroProgressivoField = value;
                    this.RaisePropertyChanged("NumeroProgressivo");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaDelegante {
            get {
                return this.PartitaIvaDeleganteField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaDeleganteField, value) != true)) {
                    this.PartitaIvaDeleganteField = value;
                    this.RaisePropertyChanged("PartitaIvaDelegante");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoRiferimentoAnno {
            get {
                return this.PeriodoRiferimentoAnnoField;
            }
            set {
                if ((this.PeriodoRiferimentoAnnoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoAnnoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoAnno");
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

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2089DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class InfoPdI2089DC_v2 : InfoTypedPdIDC_v2 {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneCognomeNomeDeleganteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IntermediarioFiscaleDelegatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroProgressivoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaDeleganteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;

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
        internal string DenominazioneCognomeNomeDelegante {
            get {
                return this.DenominazioneCognomeNomeDeleganteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneCognomeNomeDeleganteField, value) != true)) {
                    this.DenominazioneCognomeNomeDeleganteField = value;
                    this.RaisePropertyChanged("DenominazioneCognomeNomeDelegante");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IntermediarioFiscaleDelegato {
            get {
                return this.IntermediarioFiscaleDelegatoField;
            }
            set {
                if ((object.ReferenceEquals(this.IntermediarioFiscaleDelegatoField, value) != true)) {
                    this.IntermediarioFiscaleDelegatoField = value;
                    this.RaisePropertyChanged("IntermediarioFiscaleDelegato");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroProgressivo {
            get {
                return this.NumeroProgressivoField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroProgressivoField, value) != true)) {
                    this.NumeroProgressivoField = value;
                    this.RaisePropertyChanged("NumeroProgressivo");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaDelegante {
            get {
                return this.PartitaIvaDeleganteField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaDeleganteField, value) != true)) {
                    this.PartitaIvaDeleganteField = value;
                    this.RaisePropertyChanged("PartitaIvaDelegante");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoRiferimentoAnno {
            get {
                return this.PeriodoRiferimentoAnnoField;
            }
            set {
                if ((this.PeriodoRiferimentoAnnoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoAnnoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoAnno");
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

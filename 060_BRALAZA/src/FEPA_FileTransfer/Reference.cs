namespace BRALAZA.FEPA_FileTransfer {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="DownloadFileOutputDC", Namespace="http://www.solradex.com/FE/Attiva/2015/03")]
    [System.SerializableAttribute()]
    internal class DownloadFileOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte[] FileField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private FileInfoDC FileInfoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal byte[] File {
            get {
                return this.FileField;
            }
            set {
                if ((object.ReferenceEquals(this.FileField, value) != true)) {
                    this.FileField = value;
                    this.RaisePropertyChanged("File");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal FileInfoDC FileInfo {
            get {
                return this.FileInfoField;
            }
            set {
                if ((object.ReferenceEquals(this.FileInfoField, value) != true)) {
                    this.FileInfoField = value;
                    this.RaisePropertyChanged("FileInfo");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="UploadFEOutputDC", Namespace="http://www.solradex.com/FE/Attiva/2015/03")]
    [System.SerializableAttribute()]
    internal class UploadFEOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] CausaliField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataOraConsegnaSdIField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataOraSpedizioneSdIField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DateChangeStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DateCreationField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DivisaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FileNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private short FlagManualEditField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdCodiceCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdCodiceCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdCodiceEmittenteTrasmittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdFatturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPaeseCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPaeseCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPaeseEmittenteTrasmittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdUtenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoSdIField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<decimal> ImportoTotaleDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeCessionarioCommittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProgressivoInvioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SegnalazioniErroriField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string StatusNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TitoloCedentePrestatoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string UserAnnotationField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string UserFileNameField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string[] Causali {
            get {
                return this.CausaliField;
            }
            set {
                if ((object.ReferenceEquals(this.CausaliField, value) != true)) {
                    this.CausaliField = value;
                    this.RaisePropertyChanged("Causali");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceDestinatario {
            get {
                return this.CodiceDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceDestinatarioField, value) != true)) {
                    this.CodiceDestinatarioField = value;
                    this.RaisePropertyChanged("CodiceDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleCedentePrestatore {
            get {
                return this.CodiceFiscaleCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleCedentePrestatoreField, value) != true)) {
                    this.CodiceFiscaleCedentePrestatoreField = value;
                    this.RaisePropertyChanged("CodiceFiscaleCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleCessionarioCommittente {
            get {
                return this.CodiceFiscaleCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleCessionarioCommittenteField, value) != true)) {
                    this.CodiceFiscaleCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeCedentePrestatore {
            get {
                return this.CognomeCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeCedentePrestatoreField, value) != true)) {
                    this.CognomeCedentePrestatoreField = value;
                    this.RaisePropertyChanged("CognomeCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeCessionarioCommittente {
            get {
                return this.CognomeCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeCessionarioCommittenteField, value) != true)) {
                    this.CognomeCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("CognomeCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime Data {
            get {
                return this.DataField;
            }
            set {
                if ((this.DataField.Equals(value) != true)) {
                    this.DataField = value;
                    this.RaisePropertyChanged("Data");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataOraConsegnaSdI {
            get {
                return this.DataOraConsegnaSdIField;
            }
            set {
                if ((this.DataOraConsegnaSdIField.Equals(value) != true)) {
                    this.DataOraConsegnaSdIField = value;
                    this.RaisePropertyChanged("DataOraConsegnaSdI");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataOraSpedizioneSdI {
            get {
                return this.DataOraSpedizioneSdIField;
            }
            set {
                if ((this.DataOraSpedizioneSdIField.Equals(value) != true)) {
                    this.DataOraSpedizioneSdIField = value;
                    this.RaisePropertyChanged("DataOraSpedizioneSdI");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DateChangeStatus {
            get {
                return this.DateChangeStatusField;
            }
            set {
                if ((this.DateChangeStatusField.Equals(value) != true)) {
                    this.DateChangeStatusField = value;
                    this.RaisePropertyChanged("DateChangeStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DateCreation {
            get {
                return this.DateCreationField;
            }
            set {
                if ((this.DateCreationField.Equals(value) != true)) {
                    this.DateCreationField = value;
                    this.RaisePropertyChanged("DateCreation");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneCedentePrestatore {
            get {
                return this.DenominazioneCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneCedentePrestatoreField, value) != true)) {
                    this.DenominazioneCedentePrestatoreField = value;
                    this.RaisePropertyChanged("DenominazioneCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneCessionarioCommittente {
            get {
                return this.DenominazioneCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneCessionarioCommittenteField, value) != true)) {
                    this.DenominazioneCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("DenominazioneCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Divisa {
            get {
                return this.DivisaField;
            }
            set {
                if ((object.ReferenceEquals(this.DivisaField, value) != true)) {
                    this.DivisaField = value;
                    this.RaisePropertyChanged("Divisa");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string FileName {
            get {
                return this.FileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.FileNameField, value) != true)) {
                    this.FileNameField = value;
                    this.RaisePropertyChanged("FileName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal short FlagManualEdit {
            get {
                return this.FlagManualEditField;
            }
            set {
                if ((this.FlagManualEditField.Equals(value) != true)) {
                    this.FlagManualEditField = value;
                    this.RaisePropertyChanged("FlagManualEdit");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdCodiceCedentePrestatore {
            get {
                return this.IdCodiceCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.IdCodiceCedentePrestatoreField, value) != true)) {
                    this.IdCodiceCedentePrestatoreField = value;
                    this.RaisePropertyChanged("IdCodiceCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdCodiceCessionarioCommittente {
            get {
                return this.IdCodiceCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdCodiceCessionarioCommittenteField, value) != true)) {
                    this.IdCodiceCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("IdCodiceCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdCodiceEmittenteTrasmittente {
            get {
                return this.IdCodiceEmittenteTrasmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdCodiceEmittenteTrasmittenteField, value) != true)) {
                    this.IdCodiceEmittenteTrasmittenteField = value;
                    this.RaisePropertyChanged("IdCodiceEmittenteTrasmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdFattura {
            get {
                return this.IdFatturaField;
            }
            set {
                if ((this.IdFatturaField.Equals(value) != true)) {
                    this.IdFatturaField = value;
                    this.RaisePropertyChanged("IdFattura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPaeseCedentePrestatore {
            get {
                return this.IdPaeseCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPaeseCedentePrestatoreField, value) != true)) {
                    this.IdPaeseCedentePrestatoreField = value;
                    this.RaisePropertyChanged("IdPaeseCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPaeseCessionarioCommittente {
            get {
                return this.IdPaeseCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPaeseCessionarioCommittenteField, value) != true)) {
                    this.IdPaeseCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("IdPaeseCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPaeseEmittenteTrasmittente {
            get {
                return this.IdPaeseEmittenteTrasmittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPaeseEmittenteTrasmittenteField, value) != true)) {
                    this.IdPaeseEmittenteTrasmittenteField = value;
                    this.RaisePropertyChanged("IdPaeseEmittenteTrasmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdStatus {
            get {
                return this.IdStatusField;
            }
            set {
                if ((this.IdStatusField.Equals(value) != true)) {
                    this.IdStatusField = value;
                    this.RaisePropertyChanged("IdStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdUtente {
            get {
                return this.IdUtenteField;
            }
            set {
                if ((this.IdUtenteField.Equals(value) != true)) {
                    this.IdUtenteField = value;
                    this.RaisePropertyChanged("IdUtente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoSdI {
            get {
                return this.IdentificativoSdIField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoSdIField, value) != true)) {
                    this.IdentificativoSdIField = value;
                    this.RaisePropertyChanged("IdentificativoSdI");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<decimal> ImportoTotaleDocumento {
            get {
                return this.ImportoTotaleDocumentoField;
            }
            set {
                if ((this.ImportoTotaleDocumentoField.Equals(value) != true)) {
                    this.ImportoTotaleDocumentoField = value;
                    this.RaisePropertyChanged("ImportoTotaleDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeCedentePrestatore {
            get {
                return this.NomeCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeCedentePrestatoreField, value) != true)) {
                    this.NomeCedentePrestatoreField = value;
                    this.RaisePropertyChanged("NomeCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeCessionarioCommittente {
            get {
                return this.NomeCessionarioCommittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeCessionarioCommittenteField, value) != true)) {
                    this.NomeCessionarioCommittenteField = value;
                    this.RaisePropertyChanged("NomeCessionarioCommittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Numero {
            get {
                return this.NumeroField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroField, value) != true)) {
                    this.NumeroField = value;
                    this.RaisePropertyChanged("Numero");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProgressivoInvio {
            get {
                return this.ProgressivoInvioField;
            }
            set {
                if ((object.ReferenceEquals(this.ProgressivoInvioField, value) != true)) {
                    this.ProgressivoInvioField = value;
                    this.RaisePropertyChanged("ProgressivoInvio");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SegnalazioniErrori {
            get {
                return this.SegnalazioniErroriField;
            }
            set {
                if ((object.ReferenceEquals(this.SegnalazioniErroriField, value) != true)) {
                    this.SegnalazioniErroriField = value;
                    this.RaisePropertyChanged("SegnalazioniErrori");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string StatusName {
            get {
                return this.StatusNameField;
            }
            set {
                if ((object.ReferenceEquals(this.StatusNameField, value) != true)) {
                    this.StatusNameField = value;
                    this.RaisePropertyChanged("StatusName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoDocumento {
            get {
                return this.TipoDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoDocumentoField, value) != true)) {
                    this.TipoDocumentoField = value;
                    this.RaisePropertyChanged("TipoDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TitoloCedentePrestatore {
            get {
                return this.TitoloCedentePrestatoreField;
            }
            set {
                if ((object.ReferenceEquals(this.TitoloCedentePrestatoreField, value) != true)) {
                    this.TitoloCedentePrestatoreField = value;
                    this.RaisePropertyChanged("TitoloCedentePrestatore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string UserAnnotation {
            get {
                return this.UserAnnotationField;
            }
            set {
                if ((object.ReferenceEquals(this.UserAnnotationField, value) != true)) {
                    this.UserAnnotationField = value;
                    this.RaisePropertyChanged("UserAnnotation");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string UserFileName {
            get {
                return this.UserFileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.UserFileNameField, value) != true)) {
                    this.UserFileNameField = value;
                    this.RaisePropertyChanged("UserFileName");
                }
            }
        }
    }
}

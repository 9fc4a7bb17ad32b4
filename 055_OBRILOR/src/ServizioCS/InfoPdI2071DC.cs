namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    /// <summary>
    /// This is a composed type for input default data
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2071DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class InfoPdI2071DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceIdentificativoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataProtocolloField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdDocumentoSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdFascicoloSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoAOOField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MittenteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProgressivoProtocolloField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoAttoField;
        
        /// <summary>
        /// This is the identification code
        /// </summary>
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
        
        /// <summary>
        /// This is the protocol date of the document
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataProtocollo {
            get {
                return this.DataProtocolloField;
            }
            set {
                if ((this.DataProtocolloField.Equals(value) != true)) {
                    this.DataProtocolloField = value;
                    this.RaisePropertyChanged("DataProtocollo");
                }
            }
        }
        
        /// <summary>
        /// This is the name of the recipient of the document
        /// </summary>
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
        
        /// <summary>
        /// This is the identification code of the document in the information system of the administration
        /// </summary>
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
        
        /// <summary>
        /// This is the identification code of the file in the information system of the administration
        /// </summary>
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
        
        /// <summary>
        /// This is the identification code of the AOO
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoAOO {
            get {
                return this.IdentificativoAOOField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoAOOField, value) != true)) {
                    this.IdentificativoAOOField = value;
                    this.RaisePropertyChanged("IdentificativoAOO");
                }
            }
        }
        
        /// <summary>
        /// This is the identification code of the administration
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoAmministrazione {
            get {
                return this.IdentificativoAmministrazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoAmministrazioneField, value) != true)) {
                    this.IdentificativoAmministrazioneField = value;
                    this.RaisePropertyChanged("IdentificativoAmministrazione");
                }
            }
        }
        
        /// <summary>
        /// This is the sender name of the document
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Mittente {
            get {
                return this.MittenteField;
            }
            set {
                if ((object.ReferenceEquals(this.MittenteField, value) != true)) {
                    this.MittenteField = value;
                    this.RaisePropertyChanged("Mittente");
                }
            }
        }
        
        /// <summary>
        /// This is the year of reference of the document
        /// </summary>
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
        
        /// <summary>
        /// This is the protocol progressive number of the document
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProgressivoProtocollo {
            get {
                return this.ProgressivoProtocolloField;
            }
            set {
                if ((object.ReferenceEquals(this.ProgressivoProtocolloField, value) != true)) {
                    this.ProgressivoProtocolloField = value;
                    this.RaisePropertyChanged("ProgressivoProtocollo");
                }
            }
        }
        
        /// <summary>
        /// This is the type of act of the document sent
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoAtto {
            get {
                return this.TipoAttoField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoAttoField, value) != true)) {
                    this.TipoAttoField = value;
                    this.RaisePropertyChanged("TipoAtto");
                }
            }
        }
    }
}

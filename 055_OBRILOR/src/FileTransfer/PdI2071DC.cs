namespace OBRILOR.FileTransfer
{
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2071DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class PdI2071DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string codiceIdentificativoField;
        
        private System.DateTime dataProtocolloField;
        
        private string destinatarioField;
        
        private PdIFileType fileTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string idDocumentoSistemaAmministrazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string idFascicoloSistemaAmministrazioneField;
        
        private string identificativoAOOField;
        
        private string identificativoAmministrazioneField;
        
        private string mittenteField;
        
        private int periodoRiferimentoField;
        
        private string progressivoProtocolloField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tipoAttoField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceIdentificativo {
            get {
                return this.codiceIdentificativoField;
            }
            set {
                if (!object.ReferenceEquals(this.codiceIdentificativoField, value)) {
                    this.codiceIdentificativoField = value;
                    RaisePropertyChanged("CodiceIdentificativo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal System.DateTime DataProtocollo {
            get {
                return this.dataProtocolloField;
            }
            set {
                if (!this.dataProtocolloField.Equals(value)) {
                    this.dataProtocolloField = value;
                    RaisePropertyChanged("DataProtocollo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string Destinatario {
            get {
                return this.destinatarioField;
            }
            set {
                if (!object.ReferenceEquals(this.destinatarioField, value)) {
                    this.destinatarioField = value;
                    RaisePropertyChanged("Destinatario");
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
        internal string IdDocumentoSistemaAmministrazione {
            get {
                return this.idDocumentoSistemaAmministrazioneField;
            }
            set {
                if (!object.ReferenceEquals(this.idDocumentoSistemaAmministrazioneField, value)) {
                    this.idDocumentoSistemaAmministrazioneField = value;
                    RaisePropertyChanged("IdDocumentoSistemaAmministrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdFascicoloSistemaAmministrazione {
            get {
                return this.idFascicoloSistemaAmministrazioneField;
            }
            set {
                if (!object.ReferenceEquals(this.idFascicoloSistemaAmministrazioneField, value)) {
                    this.idFascicoloSistemaAmministrazioneField = value;
                    RaisePropertyChanged("IdFascicoloSistemaAmministrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string IdentificativoAOO {
            get {
                return this.identificativoAOOField;
            }
            set {
                if (!object.ReferenceEquals(this.identificativoAOOField, value)) {
                    this.identificativoAOOField = value;
                    RaisePropertyChanged("IdentificativoAOO");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string IdentificativoAmministrazione {
            get {
                return this.identificativoAmministrazioneField;
            }
            set {
                if (!object.ReferenceEquals(this.identificativoAmministrazioneField, value)) {
                    this.identificativoAmministrazioneField = value;
                    RaisePropertyChanged("IdentificativoAmministrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string Mittente {
            get {
                return this.mittenteField;
            }
            set {
                if (!object.ReferenceEquals(this.mittenteField, value)) {
                    this.mittenteField = value;
                    RaisePropertyChanged("Mittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int PeriodoRiferimento {
            get {
                return this.periodoRiferimentoField;
            }
            set {
                if (!this.periodoRiferimentoField.Equals(value)) {
                    this.periodoRiferimentoField = value;
                    RaisePropertyChanged("PeriodoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string ProgressivoProtocollo {
            get {
                return this.progressivoProtocolloField;
            }
            set {
                if (!object.ReferenceEquals(this.progressivoProtocolloField, value)) {
                    this.progressivoProtocolloField = value;
                    RaisePropertyChanged("ProgressivoProtocollo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoAtto {
            get {
                return this.tipoAttoField;
            }
            set {
                if (!object.ReferenceEquals(this.tipoAttoField, value)) {
                    this.tipoAttoField = value;
                    RaisePropertyChanged("TipoAtto");
                }
            }
        }
    }
}

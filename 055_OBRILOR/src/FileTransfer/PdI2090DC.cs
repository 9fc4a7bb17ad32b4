namespace OBRILOR.FileTransfer
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2090DC", Namespace="http://www.vendor.example/CS/2020/01")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal class PdI2090DC : PdIBase {
        
        private int AnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceIPAField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CustomizationIDField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.DateTime DataDocumentoField;
        
        private string DenominazioneDestinatarioField;
        
        private string DenominazioneMittenteField;
        
        private PdIFileType FileTypeField;
        
        private string IdentificativoFiscaleDestinatarioField;
        
        private string IdentificativoFiscaleMittenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoTransazioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NomeFileOriginaleField;
        
        private string NumeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string ProfileIDField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string TriplettaIdentificazioneField;
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int AnnoRiferimento
        {
            get
            {
                return this.AnnoRiferimentoField;
            }
            set
            {
                if ((this.AnnoRiferimentoField.Equals(value) != true))
                {
                    this.AnnoRiferimentoField = value;
                    this.RaisePropertyChanged("AnnoRiferimento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceIPA
        {
            get
            {
                return this.CodiceIPAField;
            }
            set
            {
                if ((object.ReferenceEquals(this.CodiceIPAField, value) != true))
                {
                    this.CodiceIPAField = value;
                    this.RaisePropertyChanged("CodiceIPA");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CustomizationID
        {
            get
            {
                return this.CustomizationIDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.CustomizationIDField, value) != true))
                {
                    this.CustomizationIDField = value;
                    this.RaisePropertyChanged("CustomizationID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataDocumento
        {
            get
            {
                return this.DataDocumentoField;
            }
            set
            {
                if ((this.DataDocumentoField.Equals(value) != true))
                {
                    this.DataDocumentoField = value;
                    this.RaisePropertyChanged("DataDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string DenominazioneDestinatario
        {
            get
            {
                return this.DenominazioneDestinatarioField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DenominazioneDestinatarioField, value) != true))
                {
                    this.DenominazioneDestinatarioField = value;
                    this.RaisePropertyChanged("DenominazioneDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string DenominazioneMittente
        {
            get
            {
                return this.DenominazioneMittenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DenominazioneMittenteField, value) != true))
                {
                    this.DenominazioneMittenteField = value;
                    this.RaisePropertyChanged("DenominazioneMittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType
        {
            get
            {
                return this.FileTypeField;
            }
            set
            {
                if ((this.FileTypeField.Equals(value) != true))
                {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string IdentificativoFiscaleDestinatario
        {
            get
            {
                return this.IdentificativoFiscaleDestinatarioField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleDestinatarioField, value) != true))
                {
                    this.IdentificativoFiscaleDestinatarioField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleDestinatario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string IdentificativoFiscaleMittente
        {
            get
            {
                return this.IdentificativoFiscaleMittenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleMittenteField, value) != true))
                {
                    this.IdentificativoFiscaleMittenteField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleMittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoTransazione
        {
            get
            {
                return this.IdentificativoTransazioneField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IdentificativoTransazioneField, value) != true))
                {
                    this.IdentificativoTransazioneField = value;
                    this.RaisePropertyChanged("IdentificativoTransazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeFileOriginale
        {
            get
            {
                return this.NomeFileOriginaleField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NomeFileOriginaleField, value) != true))
                {
                    this.NomeFileOriginaleField = value;
                    this.RaisePropertyChanged("NomeFileOriginale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string NumeroDocumento
        {
            get
            {
                return this.NumeroDocumentoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NumeroDocumentoField, value) != true))
                {
                    this.NumeroDocumentoField = value;
                    this.RaisePropertyChanged("NumeroDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProfileID
        {
            get
            {
                return this.ProfileIDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.ProfileIDField, value) != true))
                {
                    this.ProfileIDField = value;
                    this.RaisePropertyChanged("ProfileID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TriplettaIdentificazione
        {
            get
            {
                return this.TriplettaIdentificazioneField;
            }
            set
            {
                if ((object.ReferenceEquals(this.TriplettaIdentificazioneField, value) != true))
                {
                    this.TriplettaIdentificazioneField = value;
                    this.RaisePropertyChanged("TriplettaIdentificazione");
                }
            }
        }
    }
}

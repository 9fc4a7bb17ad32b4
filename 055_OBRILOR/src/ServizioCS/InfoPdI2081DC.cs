namespace OBRILOR.ServizioCS
{
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2081DC", Namespace="http://www.solradex.com/CS/2014/05")]
    [System.SerializableAttribute()]
    internal class InfoPdI2081DC : InfoTypedPdIDC
    {
        
        [System.Runtime.Serialization.OptionalField()]
        private int AnnoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleIntermediarioField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataRegistrazioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataTrasmissioneAgenziaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneContribuenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoFiscaleContribuenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NomeFileTrasmessoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NoteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NumeroDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string PeriodoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<TipoFile> TipoFileField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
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
        internal string CodiceFiscaleIntermediario
        {
            get
            {
                return this.CodiceFiscaleIntermediarioField;
            }
            set
            {
                if ((object.ReferenceEquals(this.CodiceFiscaleIntermediarioField, value) != true))
                {
                    this.CodiceFiscaleIntermediarioField = value;
                    this.RaisePropertyChanged("CodiceFiscaleIntermediario");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumento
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataRegistrazione
        {
            get
            {
                return this.DataRegistrazioneField;
            }
            set
            {
                if ((this.DataRegistrazioneField.Equals(value) != true))
                {
                    this.DataRegistrazioneField = value;
                    this.RaisePropertyChanged("DataRegistrazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissioneAgenzia
        {
            get
            {
                return this.DataTrasmissioneAgenziaField;
            }
            set
            {
                if ((this.DataTrasmissioneAgenziaField.Equals(value) != true))
                {
                    this.DataTrasmissioneAgenziaField = value;
                    this.RaisePropertyChanged("DataTrasmissioneAgenzia");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneContribuente
        {
            get
            {
                return this.DenominazioneContribuenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DenominazioneContribuenteField, value) != true))
                {
                    this.DenominazioneContribuenteField = value;
                    this.RaisePropertyChanged("DenominazioneContribuente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoFiscaleContribuente
        {
            get
            {
                return this.IdentificativoFiscaleContribuenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IdentificativoFiscaleContribuenteField, value) != true))
                {
                    this.IdentificativoFiscaleContribuenteField = value;
                    this.RaisePropertyChanged("IdentificativoFiscaleContribuente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeFileTrasmesso
        {
            get
            {
                return this.NomeFileTrasmessoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NomeFileTrasmessoField, value) != true))
                {
                    this.NomeFileTrasmessoField = value;
                    this.RaisePropertyChanged("NomeFileTrasmesso");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Note
        {
            get
            {
                return this.NoteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NoteField, value) != true))
                {
                    this.NoteField = value;
                    this.RaisePropertyChanged("Note");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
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
        internal string Periodo
        {
            get
            {
                return this.PeriodoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.PeriodoField, value) != true))
                {
                    this.PeriodoField = value;
                    this.RaisePropertyChanged("Periodo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<TipoFile> TipoFile
        {
            get
            {
                return this.TipoFileField;
            }
            set
            {
                if ((this.TipoFileField.Equals(value) != true))
                {
                    this.TipoFileField = value;
                    this.RaisePropertyChanged("TipoFile");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS
{
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2080DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [System.SerializableAttribute()]
    internal class InfoPdI2080DC : InfoTypedPdIDC
    {
        
        [System.Runtime.Serialization.OptionalField()]
        private string CodiceFiscaleEmittenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private System.Nullable<System.DateTime> DataEmissioneField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneDestinatarioField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneEmittenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IdentificativoFiscaleDestinatarioField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NoteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NumeroMatricolaRegistratoreCassaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NumeroScontrinoRicevutaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string PartitaIvaEmittenteField;
        
        [System.Runtime.Serialization.OptionalField()]
        private int PeriodoImpostaField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string UbicazioneEsercizioField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleEmittente
        {
            get
            {
                return this.CodiceFiscaleEmittenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.CodiceFiscaleEmittenteField, value) != true))
                {
                    this.CodiceFiscaleEmittenteField = value;
                    this.RaisePropertyChanged("CodiceFiscaleEmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataEmissione
        {
            get
            {
                return this.DataEmissioneField;
            }
            set
            {
                if ((this.DataEmissioneField.Equals(value) != true))
                {
                    this.DataEmissioneField = value;
                    this.RaisePropertyChanged("DataEmissione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneEmittente
        {
            get
            {
                return this.DenominazioneEmittenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DenominazioneEmittenteField, value) != true))
                {
                    this.DenominazioneEmittenteField = value;
                    this.RaisePropertyChanged("DenominazioneEmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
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
        internal string NumeroMatricolaRegistratoreCassa
        {
            get
            {
                return this.NumeroMatricolaRegistratoreCassaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NumeroMatricolaRegistratoreCassaField, value) != true))
                {
                    this.NumeroMatricolaRegistratoreCassaField = value;
                    this.RaisePropertyChanged("NumeroMatricolaRegistratoreCassa");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroScontrinoRicevuta
        {
            get
            {
                return this.NumeroScontrinoRicevutaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NumeroScontrinoRicevutaField, value) != true))
                {
                    this.NumeroScontrinoRicevutaField = value;
                    this.RaisePropertyChanged("NumeroScontrinoRicevuta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaEmittente
        {
            get
            {
                return this.PartitaIvaEmittenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.PartitaIvaEmittenteField, value) != true))
                {
                    this.PartitaIvaEmittenteField = value;
                    this.RaisePropertyChanged("PartitaIvaEmittente");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoImposta
        {
            get
            {
                return this.PeriodoImpostaField;
            }
            set
            {
                if ((this.PeriodoImpostaField.Equals(value) != true))
                {
                    this.PeriodoImpostaField = value;
                    this.RaisePropertyChanged("PeriodoImposta");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string UbicazioneEsercizio
        {
            get
            {
                return this.UbicazioneEsercizioField;
            }
            set
            {
                if ((object.ReferenceEquals(this.UbicazioneEsercizioField, value) != true))
                {
                    this.UbicazioneEsercizioField = value;
                    this.RaisePropertyChanged("UbicazioneEsercizio");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    /// <summary>
    /// This is a composed type for input default data
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2074DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class InfoPdI2074DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodicePreventivoOffertaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataPreventivoOffertaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DescrizioneTipologiaPreventivoOffertaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaDestinatarioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIvaFornitoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string RiferimentoPreventivoOffertaField;
        
        /// <summary>
        /// This is the fiscal code of the subject who receives the offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleDestinatario {
            get {
                return this.CodiceFiscaleDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleDestinatarioField, value) != true)) {
                    this.CodiceFiscaleDestinatarioField = value;
                    this.RaisePropertyChanged("CodiceFiscaleDestinatario");
                }
            }
        }
        
        /// <summary>
        /// This is the fiscal code of the subject who sends the offer or the estimate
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
        /// This is the code of the offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodicePreventivoOfferta {
            get {
                return this.CodicePreventivoOffertaField;
            }
            set {
                if ((object.ReferenceEquals(this.CodicePreventivoOffertaField, value) != true)) {
                    this.CodicePreventivoOffertaField = value;
                    this.RaisePropertyChanged("CodicePreventivoOfferta");
                }
            }
        }
        
        /// <summary>
        /// This indicates the date of the offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataPreventivoOfferta {
            get {
                return this.DataPreventivoOffertaField;
            }
            set {
                if ((this.DataPreventivoOffertaField.Equals(value) != true)) {
                    this.DataPreventivoOffertaField = value;
                    this.RaisePropertyChanged("DataPreventivoOfferta");
                }
            }
        }
        
        /// <summary>
        /// This is the denomination of the subject who receives the offer or the estimate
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
        /// This is the denomination of the subject who sends the offer or the estimate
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
        /// This is the description of the type of offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DescrizioneTipologiaPreventivoOfferta {
            get {
                return this.DescrizioneTipologiaPreventivoOffertaField;
            }
            set {
                if ((object.ReferenceEquals(this.DescrizioneTipologiaPreventivoOffertaField, value) != true)) {
                    this.DescrizioneTipologiaPreventivoOffertaField = value;
                    this.RaisePropertyChanged("DescrizioneTipologiaPreventivoOfferta");
                }
            }
        }
        
        /// <summary>
        /// This is the VAT number of the subject who receives the offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaDestinatario {
            get {
                return this.PartitaIvaDestinatarioField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaDestinatarioField, value) != true)) {
                    this.PartitaIvaDestinatarioField = value;
                    this.RaisePropertyChanged("PartitaIvaDestinatario");
                }
            }
        }
        
        /// <summary>
        /// This is the VAT number of the subject who sends the offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaFornitore {
            get {
                return this.PartitaIvaFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIvaFornitoreField, value) != true)) {
                    this.PartitaIvaFornitoreField = value;
                    this.RaisePropertyChanged("PartitaIvaFornitore");
                }
            }
        }
        
        /// <summary>
        /// This is the reference year of the offer or the estimate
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
        /// This is the reference of the offer or the estimate
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string RiferimentoPreventivoOfferta {
            get {
                return this.RiferimentoPreventivoOffertaField;
            }
            set {
                if ((object.ReferenceEquals(this.RiferimentoPreventivoOffertaField, value) != true)) {
                    this.RiferimentoPreventivoOffertaField = value;
                    this.RaisePropertyChanged("RiferimentoPreventivoOfferta");
                }
            }
        }
    }
}

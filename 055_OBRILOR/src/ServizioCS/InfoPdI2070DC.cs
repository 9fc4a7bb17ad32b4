namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    /// <summary>
    /// This is a composed type for input default data
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2070DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class InfoPdI2070DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataFineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataInizioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneSoggettoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DescrizioneDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int EsercizioFiscaleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoLibroSocialeField;
        
        /// <summary>
        /// This is the document code of the company books
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceDocumento {
            get {
                return this.CodiceDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceDocumentoField, value) != true)) {
                    this.CodiceDocumentoField = value;
                    this.RaisePropertyChanged("CodiceDocumento");
                }
            }
        }
        
        /// <summary>
        /// This is the document date of the company books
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
        /// This is the final date of the company books
        /// </summary>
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
        
        /// <summary>
        /// This is the initial date of the company books
        /// </summary>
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
        
        /// <summary>
        /// This is the denomination of the subject of the company books
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneSoggetto {
            get {
                return this.DenominazioneSoggettoField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneSoggettoField, value) != true)) {
                    this.DenominazioneSoggettoField = value;
                    this.RaisePropertyChanged("DenominazioneSoggetto");
                }
            }
        }
        
        /// <summary>
        /// This is the description of the document of the company books
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DescrizioneDocumento {
            get {
                return this.DescrizioneDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.DescrizioneDocumentoField, value) != true)) {
                    this.DescrizioneDocumentoField = value;
                    this.RaisePropertyChanged("DescrizioneDocumento");
                }
            }
        }
        
        /// <summary>
        /// This is the fiscal year to which the company books refer
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int EsercizioFiscale {
            get {
                return this.EsercizioFiscaleField;
            }
            set {
                if ((this.EsercizioFiscaleField.Equals(value) != true)) {
                    this.EsercizioFiscaleField = value;
                    this.RaisePropertyChanged("EsercizioFiscale");
                }
            }
        }
        
        /// <summary>
        /// This is the company books type sent
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoLibroSociale {
            get {
                return this.TipoLibroSocialeField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoLibroSocialeField, value) != true)) {
                    this.TipoLibroSocialeField = value;
                    this.RaisePropertyChanged("TipoLibroSociale");
                }
            }
        }
    }
}

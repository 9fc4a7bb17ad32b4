namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    /// <summary>
    /// This is a composed type for input default data
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2068DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class InfoPdI2068DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeNomeRiferimentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoAntiriciclaggioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoDocumentoField;
        
        /// <summary>
        /// This is the fiscal code of the legal representative
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleRiferimento {
            get {
                return this.CodiceFiscaleRiferimentoField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceFiscaleRiferimentoField, value) != true)) {
                    this.CodiceFiscaleRiferimentoField = value;
                    this.RaisePropertyChanged("CodiceFiscaleRiferimento");
                }
            }
        }
        
        /// <summary>
        /// This is the surname and the name of the legal representative
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeNomeRiferimento {
            get {
                return this.CognomeNomeRiferimentoField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeNomeRiferimentoField, value) != true)) {
                    this.CognomeNomeRiferimentoField = value;
                    this.RaisePropertyChanged("CognomeNomeRiferimento");
                }
            }
        }
        
        /// <summary>
        /// This is the document date of the legal representative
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
        /// This is the anti-money laundering document date of the legal representative
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumentoAntiriciclaggio {
            get {
                return this.DataDocumentoAntiriciclaggioField;
            }
            set {
                if ((this.DataDocumentoAntiriciclaggioField.Equals(value) != true)) {
                    this.DataDocumentoAntiriciclaggioField = value;
                    this.RaisePropertyChanged("DataDocumentoAntiriciclaggio");
                }
            }
        }
        
        /// <summary>
        /// This is the year of the period reference
        /// </summary>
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
        
        /// <summary>
        /// This is the type of document of the legal representative
        /// </summary>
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
    }
}

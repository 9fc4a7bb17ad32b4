namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    using System;
    
    /// <summary>
    /// This is a composed type for input default data
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2073DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal class InfoPdI2073DC : InfoTypedPdIDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ClasseCespiteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceCespiteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataFineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataInizioField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DescrizioneCespiteField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoImpostaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoCespiteField;
        
        /// <summary>
        /// This is the class of the asset
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ClasseCespite {
            get {
                return this.ClasseCespiteField;
            }
            set {
                if ((object.ReferenceEquals(this.ClasseCespiteField, value) != true)) {
                    this.ClasseCespiteField = value;
                    this.RaisePropertyChanged("ClasseCespite");
                }
            }
        }
        
        /// <summary>
        /// This is the code of the asset
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceCespite {
            get {
                return this.CodiceCespiteField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceCespiteField, value) != true)) {
                    this.CodiceCespiteField = value;
                    this.RaisePropertyChanged("CodiceCespite");
                }
            }
        }
        
        /// <summary>
        /// This is the final date of the period of the sent data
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
        /// This is the initial date of the period of the sent data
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
        /// This is the description of the asset
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DescrizioneCespite {
            get {
                return this.DescrizioneCespiteField;
            }
            set {
                if ((object.ReferenceEquals(this.DescrizioneCespiteField, value) != true)) {
                    this.DescrizioneCespiteField = value;
                    this.RaisePropertyChanged("DescrizioneCespite");
                }
            }
        }
        
        /// <summary>
        /// This is the tax period to which the sent data refer
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoImposta {
            get {
                return this.PeriodoImpostaField;
            }
            set {
                if ((this.PeriodoImpostaField.Equals(value) != true)) {
                    this.PeriodoImpostaField = value;
                    this.RaisePropertyChanged("PeriodoImposta");
                }
            }
        }
        
        /// <summary>
        /// This is the type of the asset
        /// </summary>
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoCespite {
            get {
                return this.TipoCespiteField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoCespiteField, value) != true)) {
                    this.TipoCespiteField = value;
                    this.RaisePropertyChanged("TipoCespite");
                }
            }
        }
    }
}

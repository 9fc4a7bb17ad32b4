namespace OBRILOR.FileTransfer {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2073DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [System.SerializableAttribute()]
    internal class PdI2073DC : PdIBase {
        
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
        
        private OBRILOR.FileTransfer.PdIFileType FileTypeField;
        
        private int PeriodoImpostaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoCespiteField;
        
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
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal OBRILOR.FileTransfer.PdIFileType FileType {
            get {
                return this.FileTypeField;
            }
            set {
                if ((this.FileTypeField.Equals(value) != true)) {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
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

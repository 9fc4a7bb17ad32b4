namespace BRANOVIK.ServizioFEPassiva {
    
    
    #pragma warning disable 1591
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="UserIdentityInputDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class UserIdentityInputDC : BaseUserIdentityInputDC {
        
        private string SecurityTokenField;
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string SecurityToken {
            get {
                return this.SecurityTokenField;
            }
            set {
                if ((object.ReferenceEquals(this.SecurityTokenField, value) != true)) {
                    this.SecurityTokenField = value;
                    this.RaisePropertyChanged("SecurityToken");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetLottoOutputDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class GetLottoOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoLottoDC InfoLottoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoLottoDC InfoLotto {
            get {
                return this.InfoLottoField;
            }
            set {
                if ((object.ReferenceEquals(this.InfoLottoField, value) != true)) {
                    this.InfoLottoField = value;
                    this.RaisePropertyChanged("InfoLotto");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetFEOutputDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class GetFEOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoFEDC InfoFEField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoFEDC InfoFE {
            get {
                return this.InfoFEField;
            }
            set {
                if ((object.ReferenceEquals(this.InfoFEField, value) != true)) {
                    this.InfoFEField = value;
                    this.RaisePropertyChanged("InfoFE");
                }
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoFEDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class InfoFEDC : InfoPubblicazioneDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string[] CausaliField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataFatturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DivisaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdLottoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<decimal> ImportoTotaleDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroFatturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PosizioneFatturaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoDocumentoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string[] Causali {
            get {
                return this.CausaliField;
            }
            set {
                if ((object.ReferenceEquals(this.CausaliField, value) != true)) {
                    this.CausaliField = value;
                    this.RaisePropertyChanged("Causali");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataFattura {
            get {
                return this.DataFatturaField;
            }
            set {
                if ((this.DataFatturaField.Equals(value) != true)) {
                    this.DataFatturaField = value;
                    this.RaisePropertyChanged("DataFattura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Divisa {
            get {
                return this.DivisaField;
            }
            set {
                if ((object.ReferenceEquals(this.DivisaField, value) != true)) {
                    this.DivisaField = value;
                    this.RaisePropertyChanged("Divisa");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdLotto {
            get {
                return this.IdLottoField;
            }
            set {
                if ((this.IdLottoField.Equals(value) != true)) {
                    this.IdLottoField = value;
                    this.RaisePropertyChanged("IdLotto");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<decimal> ImportoTotaleDocumento {
            get {
                return this.ImportoTotaleDocumentoField;
            }
            set {
                if ((this.ImportoTotaleDocumentoField.Equals(value) != true)) {
                    this.ImportoTotaleDocumentoField = value;
                    this.RaisePropertyChanged("ImportoTotaleDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroFattura {
            get {
                return this.NumeroFatturaField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroFatturaField, value) != true)) {
                    this.NumeroFatturaField = value;
                    this.RaisePropertyChanged("NumeroFattura");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PosizioneFattura {
            get {
                return this.PosizioneFatturaField;
            }
            set {
                if ((this.PosizioneFatturaField.Equals(value) != true)) {
                    this.PosizioneFatturaField = value;
                    this.RaisePropertyChanged("PosizioneFattura");
                }
            }
        }
        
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
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoLottoDC", Namespace="http://www.solradex.com/FE/Passiva/2015/03")]
    [System.SerializableAttribute()]
    internal class InfoLottoDC : InfoPubblicazioneDC {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoFEDC[] ElencoInfoFEField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoFEDC[] ElencoInfoFE {
            get {
                return this.ElencoInfoFEField;
            }
            set {
                if ((object.ReferenceEquals(this.ElencoInfoFEField, value) != true)) {
                    this.ElencoInfoFEField = value;
                    this.RaisePropertyChanged("ElencoInfoFE");
                }
            }
        }
    }
}

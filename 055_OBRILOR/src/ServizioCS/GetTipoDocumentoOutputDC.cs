namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetTipoDocumentoOutputDC", Namespace="http://www.solradex.com/CS/2017/05")]
    [System.SerializableAttribute()]
    internal class GetTipoDocumentoOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private TipoDocumentoOutputDC TipoDocumentoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal TipoDocumentoOutputDC TipoDocumento {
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

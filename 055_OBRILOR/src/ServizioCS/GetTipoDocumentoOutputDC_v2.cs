namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetTipoDocumentoOutputDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class GetTipoDocumentoOutputDC_v2 : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private TipoDocumentoOutputDC_v2 TipoDocumentoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal TipoDocumentoOutputDC_v2 TipoDocumento {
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

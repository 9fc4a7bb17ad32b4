namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetTypedPdIOutputDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class GetTypedPdIOutputDC_v2 : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoTypedPdIDC_v2 InfoTypedPdIField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoTypedPdIDC_v2 InfoTypedPdI {
            get {
                return this.InfoTypedPdIField;
            }
            set {
                if ((object.ReferenceEquals(this.InfoTypedPdIField, value) != true)) {
                    this.InfoTypedPdIField = value;
                    this.RaisePropertyChanged("InfoTypedPdI");
                }
            }
        }
    }
}

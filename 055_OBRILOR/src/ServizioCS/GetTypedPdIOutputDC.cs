namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetTypedPdIOutputDC", Namespace="http://www.solradex.com/CS/2015/11")]
    [System.SerializableAttribute()]
    internal class GetTypedPdIOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoTypedPdIDC InfoTypedPdIField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoTypedPdIDC InfoTypedPdI {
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

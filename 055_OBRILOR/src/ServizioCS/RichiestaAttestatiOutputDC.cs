namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="RichiestaAttestatiOutputDC", Namespace="http://www.solradex.com/CS/2018/02")]
    [System.SerializableAttribute()]
    internal class RichiestaAttestatiOutputDC : BaseOutputDataContract {
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdObjectRichiestaField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdObjectRichiesta {
            get {
                return this.IdObjectRichiestaField;
            }
            set {
                if ((this.IdObjectRichiestaField.Equals(value) != true)) {
                    this.IdObjectRichiestaField = value;
                    this.RaisePropertyChanged("IdObjectRichiesta");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="RichiestaACCOutputDC", Namespace="http://www.solradex.com/CS/2017/03")]
    [System.SerializableAttribute()]
    internal class RichiestaACCOutputDC : BaseOutputDataContract {
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdObjectAttestatoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdObjectAttestato {
            get {
                return this.IdObjectAttestatoField;
            }
            set {
                if ((this.IdObjectAttestatoField.Equals(value) != true)) {
                    this.IdObjectAttestatoField = value;
                    this.RaisePropertyChanged("IdObjectAttestato");
                }
            }
        }
    }
}

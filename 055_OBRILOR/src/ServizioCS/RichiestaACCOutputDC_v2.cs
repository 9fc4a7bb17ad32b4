namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="RichiestaACCOutputDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class RichiestaACCOutputDC_v2 : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdAttestatoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdAttestato {
            get {
                return this.IdAttestatoField;
            }
            set {
                if ((object.ReferenceEquals(this.IdAttestatoField, value) != true)) {
                    this.IdAttestatoField = value;
                    this.RaisePropertyChanged("IdAttestato");
                }
            }
        }
    }
}

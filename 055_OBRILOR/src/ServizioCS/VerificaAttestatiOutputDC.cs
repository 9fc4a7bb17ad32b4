namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="VerificaAttestatiOutputDC", Namespace="http://www.solradex.com/CS/2018/02")]
    [System.SerializableAttribute()]
    internal class VerificaAttestatiOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private StatoAttestatoOutputDC[] AttestatiElaboratiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdObjectRichiestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int NumeroAttestatiElaboratiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int NumeroAttestatiTotaliField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal StatoAttestatoOutputDC[] AttestatiElaborati {
            get {
                return this.AttestatiElaboratiField;
            }
            set {
                if ((object.ReferenceEquals(this.AttestatiElaboratiField, value) != true)) {
                    this.AttestatiElaboratiField = value;
                    this.RaisePropertyChanged("AttestatiElaborati");
                }
            }
        }
        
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int NumeroAttestatiElaborati {
            get {
                return this.NumeroAttestatiElaboratiField;
            }
            set {
                if ((this.NumeroAttestatiElaboratiField.Equals(value) != true)) {
                    this.NumeroAttestatiElaboratiField = value;
                    this.RaisePropertyChanged("NumeroAttestatiElaborati");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int NumeroAttestatiTotali {
            get {
                return this.NumeroAttestatiTotaliField;
            }
            set {
                if ((this.NumeroAttestatiTotaliField.Equals(value) != true)) {
                    this.NumeroAttestatiTotaliField = value;
                    this.RaisePropertyChanged("NumeroAttestatiTotali");
                }
            }
        }
    }
}

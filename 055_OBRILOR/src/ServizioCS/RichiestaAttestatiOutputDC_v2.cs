namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="RichiestaAttestatiOutputDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class RichiestaAttestatiOutputDC_v2 : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdRichiestaField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdRichiesta {
            get {
                return this.IdRichiestaField;
            }
            set {
                if ((object.ReferenceEquals(this.IdRichiestaField, value) != true)) {
                    this.IdRichiestaField = value;
                    this.RaisePropertyChanged("IdRichiesta");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;


    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Name="VerificaAttestatiOutputDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    internal class VerificaAttestatiOutputDC_v2 : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private StatoAttestatoOutputDC_v2[] AttestatiElaboratiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdRichiestaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int NumeroAttestatiElaboratiField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int NumeroAttestatiTotaliField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal StatoAttestatoOutputDC_v2[] AttestatiElaborati {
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
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Serializable()]
    [System.Runtime.Serialization.DataContractAttribute(Name="GetPdIOutputDC", Namespace="http://www.solradex.com/CS/2015/03")]
    internal class GetPdIOutputDC : BaseOutputDataContract {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private InfoPdIDC InfoPdIField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal InfoPdIDC InfoPdI {
            get {
                return this.InfoPdIField;
            }
            set {
                if ((object.ReferenceEquals(this.InfoPdIField, value) != true)) {
                    this.InfoPdIField = value;
                    this.RaisePropertyChanged("InfoPdI");
                }
            }
        }
    }
}

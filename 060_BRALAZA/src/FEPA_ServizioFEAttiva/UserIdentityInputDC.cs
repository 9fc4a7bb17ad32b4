namespace BRALAZA.FEPA_ServizioFEAttiva {
    using System.Runtime.Serialization;
    using System;
    
    
    /// <summary>
    /// UserIdentityInputDC complex type.
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="UserIdentityInputDC", Namespace="http://www.solradex.com/FE/Attiva/2015/03")]
    [System.SerializableAttribute()]
    internal class UserIdentityInputDC : BRALAZA.FEPA_ServizioFEAttiva.BaseUserIdentityInputDC {
        
        private string SecurityTokenField;

        [global::System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string SecurityToken {
            get {
                return this.SecurityTokenField;
            }
            set {
                if ((object.ReferenceEquals(this.SecurityTokenField, value) != true)) {
                    this.SecurityTokenField = value;
                    this.RaisePropertyChanged("SecurityToken");
                }
            }
        }
    }
}

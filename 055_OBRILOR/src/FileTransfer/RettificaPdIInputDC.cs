namespace OBRILOR.FileTransfer
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="RettificaPdIInputDC", Namespace="http://www.vendor.example/CS/2019/11")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal class RettificaPdIInputDC : UploadTypedPdIInputDC {
        
        private long IdPdIDaRettificareField;
        
        private string MotivoRettificaField;
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal long IdPdIDaRettificare
        {
            get
            {
                return this.IdPdIDaRettificareField;
            }
            set
            {
                if ((this.IdPdIDaRettificareField.Equals(value) != true))
                {
                    this.IdPdIDaRettificareField = value;
                    this.RaisePropertyChanged("IdPdIDaRettificare");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string MotivoRettifica
        {
            get
            {
                return this.MotivoRettificaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.MotivoRettificaField, value) != true))
                {
                    this.MotivoRettificaField = value;
                    this.RaisePropertyChanged("MotivoRettifica");
                }
            }
        }
    }
}

namespace OBRILOR.FileTransfer
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="RettificaPdIInputDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal class RettificaPdIInputDC_v2 : UploadTypedPdIInputDC {
        
        private string IdPdIDaRettificareField;
        
        private string MotivoRettificaField;
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal string IdPdIDaRettificare
        {
            get
            {
                return this.IdPdIDaRettificareField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IdPdIDaRettificareField, value) != true))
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

namespace OBRILOR.ServizioCS
{
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2039DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal partial class InfoPdI2039DC : OBRILOR.ServizioCS.InfoTypedPdIDC
    {
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ContribuenteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataRicevutaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoImpostaField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoRicevutaField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Contribuente
        {
            get
            {
                return this.ContribuenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.ContribuenteField, value) != true))
                {
                    this.ContribuenteField = value;
                    this.RaisePropertyChanged("Contribuente");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataRicevuta
        {
            get
            {
                return this.DataRicevutaField;
            }
            set
            {
                if ((this.DataRicevutaField.Equals(value) != true))
                {
                    this.DataRicevutaField = value;
                    this.RaisePropertyChanged("DataRicevuta");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoImposta
        {
            get
            {
                return this.PeriodoImpostaField;
            }
            set
            {
                if ((this.PeriodoImpostaField.Equals(value) != true))
                {
                    this.PeriodoImpostaField = value;
                    this.RaisePropertyChanged("PeriodoImposta");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoRicevuta
        {
            get
            {
                return this.TipoRicevutaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.TipoRicevutaField, value) != true))
                {
                    this.TipoRicevutaField = value;
                    this.RaisePropertyChanged("TipoRicevuta");
                }
            }
        }
    }
}

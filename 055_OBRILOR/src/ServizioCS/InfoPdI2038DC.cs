namespace OBRILOR.ServizioCS
{
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2038DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal partial class InfoPdI2038DC : OBRILOR.ServizioCS.InfoTypedPdIDC
    {
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ContribuenteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataImpegnoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoImpegnoField;

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int Anno
        {
            get
            {
                return this.AnnoField;
            }
            set
            {
                if ((this.AnnoField.Equals(value) != true))
                {
                    this.AnnoField = value;
                    this.RaisePropertyChanged("Anno");
                }
            }
        }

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
        internal System.Nullable<System.DateTime> DataImpegno
        {
            get
            {
                return this.DataImpegnoField;
            }
            set
            {
                if ((this.DataImpegnoField.Equals(value) != true))
                {
                    this.DataImpegnoField = value;
                    this.RaisePropertyChanged("DataImpegno");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoImpegno
        {
            get
            {
                return this.TipoImpegnoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.TipoImpegnoField, value) != true))
                {
                    this.TipoImpegnoField = value;
                    this.RaisePropertyChanged("TipoImpegno");
                }
            }
        }
    }
}

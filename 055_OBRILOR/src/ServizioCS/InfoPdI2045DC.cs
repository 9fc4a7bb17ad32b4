namespace OBRILOR.ServizioCS
{
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2045DC", Namespace="http://www.solradex.com/CS/2015/11")]
    internal partial class InfoPdI2045DC : OBRILOR.ServizioCS.InfoTypedPdIDC
    {
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ContribuenteField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataVersamentoField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloEntratelFisconlineField;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SezioniF24Field;

        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;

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
        internal System.Nullable<System.DateTime> DataTrasmissione
        {
            get
            {
                return this.DataTrasmissioneField;
            }
            set
            {
                if ((this.DataTrasmissioneField.Equals(value) != true))
                {
                    this.DataTrasmissioneField = value;
                    this.RaisePropertyChanged("DataTrasmissione");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataVersamento
        {
            get
            {
                return this.DataVersamentoField;
            }
            set
            {
                if ((this.DataVersamentoField.Equals(value) != true))
                {
                    this.DataVersamentoField = value;
                    this.RaisePropertyChanged("DataVersamento");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProtocolloEntratelFisconline
        {
            get
            {
                return this.ProtocolloEntratelFisconlineField;
            }
            set
            {
                if ((object.ReferenceEquals(this.ProtocolloEntratelFisconlineField, value) != true))
                {
                    this.ProtocolloEntratelFisconlineField = value;
                    this.RaisePropertyChanged("ProtocolloEntratelFisconline");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string SezioniF24
        {
            get
            {
                return this.SezioniF24Field;
            }
            set
            {
                if ((object.ReferenceEquals(this.SezioniF24Field, value) != true))
                {
                    this.SezioniF24Field = value;
                    this.RaisePropertyChanged("SezioniF24");
                }
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Tipo
        {
            get
            {
                return this.TipoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.TipoField, value) != true))
                {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }
    }
}

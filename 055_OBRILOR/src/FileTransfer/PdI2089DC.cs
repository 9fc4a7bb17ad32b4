namespace OBRILOR.FileTransfer
{
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2089DC", Namespace="http://www.vendor.example/CS/2020/01")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal class PdI2089DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalField()]
        private System.DateTime DataDocumentoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string DenominazioneCognomeNomeDeleganteField;
        
        private PdIFileType FileTypeField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string IntermediarioFiscaleDelegatoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string NumeroProgressivoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string PartitaIvaDeleganteField;
        
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalField()]
        private string TipoField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataDocumento
        {
            get
            {
                return this.DataDocumentoField;
            }
            set
            {
                if ((this.DataDocumentoField.Equals(value) != true))
                {
                    this.DataDocumentoField = value;
                    this.RaisePropertyChanged("DataDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneCognomeNomeDelegante
        {
            get
            {
                return this.DenominazioneCognomeNomeDeleganteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DenominazioneCognomeNomeDeleganteField, value) != true))
                {
                    this.DenominazioneCognomeNomeDeleganteField = value;
                    this.RaisePropertyChanged("DenominazioneCognomeNomeDelegante");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType
        {
            get
            {
                return this.FileTypeField;
            }
            set
            {
                if ((this.FileTypeField.Equals(value) != true))
                {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IntermediarioFiscaleDelegato
        {
            get
            {
                return this.IntermediarioFiscaleDelegatoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IntermediarioFiscaleDelegatoField, value) != true))
                {
                    this.IntermediarioFiscaleDelegatoField = value;
                    this.RaisePropertyChanged("IntermediarioFiscaleDelegato");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroProgressivo
        {
            get
            {
                return this.NumeroProgressivoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NumeroProgressivoField, value) != true))
                {
                    this.NumeroProgressivoField = value;
                    this.RaisePropertyChanged("NumeroProgressivo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIvaDelegante
        {
            get
            {
                return this.PartitaIvaDeleganteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.PartitaIvaDeleganteField, value) != true))
                {
                    this.PartitaIvaDeleganteField = value;
                    this.RaisePropertyChanged("PartitaIvaDelegante");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int PeriodoRiferimentoAnno
        {
            get
            {
                return this.PeriodoRiferimentoAnnoField;
            }
            set
            {
                if ((this.PeriodoRiferimentoAnnoField.Equals(value) != true))
                {
                    this.PeriodoRiferimentoAnnoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoAnno");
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

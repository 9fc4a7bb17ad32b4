namespace OBRILOR.FileTransfer {
    using System.Runtime.Serialization;

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2048DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [System.SerializableAttribute()]
    internal class PdI2048DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        private PdIFileType FileTypeField;
        
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> PeriodoRiferimentoMeseField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PeriodoRiferimentoTrimestreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloServizioTelematicoDoganaleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoDelegatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoObbligatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoModelloField;

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissione {
            get {
                return this.DataTrasmissioneField;
            }
            set {
                if ((this.DataTrasmissioneField.Equals(value) != true)) {
                    this.DataTrasmissioneField = value;
                    this.RaisePropertyChanged("DataTrasmissione");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        internal PdIFileType FileType {
            get {
                return this.FileTypeField;
            }
            set {
                if ((this.FileTypeField.Equals(value) != true)) {
                    this.FileTypeField = value;
                    this.RaisePropertyChanged("FileType");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        internal int PeriodoRiferimentoAnno {
            get {
                return this.PeriodoRiferimentoAnnoField;
            }
            set {
                if ((this.PeriodoRiferimentoAnnoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoAnnoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoAnno");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PeriodoRiferimentoMese {
            get {
                return this.PeriodoRiferimentoMeseField;
            }
            set {
                if ((this.PeriodoRiferimentoMeseField.Equals(value) != true)) {
                    this.PeriodoRiferimentoMeseField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoMese");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string PeriodoRiferimentoTrimestre {
            get {
                return this.PeriodoRiferimentoTrimestreField;
            }
            set {
                if ((object.ReferenceEquals(this.PeriodoRiferimentoTrimestreField, value) != true)) {
                    this.PeriodoRiferimentoTrimestreField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoTrimestre");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProtocolloServizioTelematicoDoganale {
            get {
                return this.ProtocolloServizioTelematicoDoganaleField;
            }
            set {
                if ((object.ReferenceEquals(this.ProtocolloServizioTelematicoDoganaleField, value) != true)) {
                    this.ProtocolloServizioTelematicoDoganaleField = value;
                    this.RaisePropertyChanged("ProtocolloServizioTelematicoDoganale");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoDelegato {
            get {
                return this.SoggettoDelegatoField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoDelegatoField, value) != true)) {
                    this.SoggettoDelegatoField = value;
                    this.RaisePropertyChanged("SoggettoDelegato");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoObbligato {
            get {
                return this.SoggettoObbligatoField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoObbligatoField, value) != true)) {
                    this.SoggettoObbligatoField = value;
                    this.RaisePropertyChanged("SoggettoObbligato");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoModello {
            get {
                return this.TipoModelloField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoModelloField, value) != true)) {
                    this.TipoModelloField = value;
                    this.RaisePropertyChanged("TipoModello");
                }
            }
        }
    }
}

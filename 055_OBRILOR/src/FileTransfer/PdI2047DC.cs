namespace OBRILOR.FileTransfer {
    using System.Runtime.Serialization;

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="PdI2047DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [System.SerializableAttribute()]
    internal class PdI2047DC : PdIBase {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DestinatarioComunicazioneField;
        
        private PdIFileType FileTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FormatoComunicazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OrigineComunicazioneField;
        
        private int PeriodoRiferimentoAnnoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PeriodoRiferimentoMeseTrimestreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloEntratelFisconlineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipologiaComunicazioneField;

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

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string DestinatarioComunicazione {
            get {
                return this.DestinatarioComunicazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.DestinatarioComunicazioneField, value) != true)) {
                    this.DestinatarioComunicazioneField = value;
                    this.RaisePropertyChanged("DestinatarioComunicazione");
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

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string FormatoComunicazione {
            get {
                return this.FormatoComunicazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.FormatoComunicazioneField, value) != true)) {
                    this.FormatoComunicazioneField = value;
                    this.RaisePropertyChanged("FormatoComunicazione");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string OrigineComunicazione {
            get {
                return this.OrigineComunicazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.OrigineComunicazioneField, value) != true)) {
                    this.OrigineComunicazioneField = value;
                    this.RaisePropertyChanged("OrigineComunicazione");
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
        internal string PeriodoRiferimentoMeseTrimestre {
            get {
                return this.PeriodoRiferimentoMeseTrimestreField;
            }
            set {
                if ((object.ReferenceEquals(this.PeriodoRiferimentoMeseTrimestreField, value) != true)) {
                    this.PeriodoRiferimentoMeseTrimestreField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoMeseTrimestre");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProtocolloEntratelFisconline {
            get {
                return this.ProtocolloEntratelFisconlineField;
            }
            set {
                if ((object.ReferenceEquals(this.ProtocolloEntratelFisconlineField, value) != true)) {
                    this.ProtocolloEntratelFisconlineField = value;
                    this.RaisePropertyChanged("ProtocolloEntratelFisconline");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Tipo {
            get {
                return this.TipoField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoField, value) != true)) {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipologiaComunicazione {
            get {
                return this.TipologiaComunicazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.TipologiaComunicazioneField, value) != true)) {
                    this.TipologiaComunicazioneField = value;
                    this.RaisePropertyChanged("TipologiaComunicazione");
                }
            }
        }
    }
}

namespace OBRILOR.ServizioCS {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="InfoTypedPdIDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI1001DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI1002DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI1003DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI1004DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI1005DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI1006DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2001DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2002DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2003DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2004DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2005DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2006DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2007DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2008DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2009DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2010DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2011DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2012DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2013DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2014DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2015DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2016DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2017DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2018DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2019DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2020DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2021DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2022DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2023DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2024DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2025DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2026DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2027DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2028DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2029DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2030DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2031DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2032DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2033DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2034DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2035DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2036DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2037DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2038DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2039DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2040DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2041DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2042DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2043DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2044DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2045DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2046DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2047DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2048DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2049DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2050DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2051DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2052DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2053DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2054DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2055DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2056DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2057DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2058DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2059DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2060DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2061DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2062DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2063DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2064DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2065DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2066DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2067DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2068DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2069DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2070DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2071DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2072DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2073DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2074DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2075DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2076DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2077DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2078DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2079DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2080DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2081DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2082DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2083DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2084DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2085DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2086DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2087DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2088DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2089DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2090DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2091DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2092DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2093DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2094DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2095DC_v2))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(OBRILOR.ServizioCS.InfoPdI2096DC_v2))]
    internal class InfoTypedPdIDC_v2 : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CanaleField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.DateTimeNameValueDC DataOra1Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.DateTimeNameValueDC DataOra2Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.DateTimeNameValueDC DataOra3Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DateChangeStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DateCreationField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.DecimalNameValueDC Decimale1Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.DecimalNameValueDC Decimale2Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.DecimalNameValueDC Decimale3Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.FileInfoDC_v2 FileInfoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPdIField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPdIRettificaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdPdIRettificatoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdTipoDocumentoField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.IntegerNameValueDC Intero1Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.IntegerNameValueDC Intero2Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.IntegerNameValueDC Intero3Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MotivoRettificaField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int NumeroAnniConservazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.SoggettoDC SoggettoDestinazioneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.SoggettoDC SoggettoOrigineField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.SoggettoDC SoggettoProduttoreField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.SoggettoDC SoggettoTitolareField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string StatusNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.NameValueDC Testo1Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.NameValueDC Testo2Field;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.NameValueDC Testo3Field;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string Canale {
            get {
                return this.CanaleField;
            }
            set {
                if ((object.ReferenceEquals(this.CanaleField, value) != true)) {
                    this.CanaleField = value;
                    this.RaisePropertyChanged("Canale");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.DateTimeNameValueDC DataOra1 {
            get {
                return this.DataOra1Field;
            }
            set {
                if ((object.ReferenceEquals(this.DataOra1Field, value) != true)) {
                    this.DataOra1Field = value;
                    this.RaisePropertyChanged("DataOra1");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.DateTimeNameValueDC DataOra2 {
            get {
                return this.DataOra2Field;
            }
            set {
                if ((object.ReferenceEquals(this.DataOra2Field, value) != true)) {
                    this.DataOra2Field = value;
                    this.RaisePropertyChanged("DataOra2");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.DateTimeNameValueDC DataOra3 {
            get {
                return this.DataOra3Field;
            }
            set {
                if ((object.ReferenceEquals(this.DataOra3Field, value) != true)) {
                    this.DataOra3Field = value;
                    this.RaisePropertyChanged("DataOra3");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DateChangeStatus {
            get {
                return this.DateChangeStatusField;
            }
            set {
                if ((this.DateChangeStatusField.Equals(value) != true)) {
                    this.DateChangeStatusField = value;
                    this.RaisePropertyChanged("DateChangeStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DateCreation {
            get {
                return this.DateCreationField;
            }
            set {
                if ((this.DateCreationField.Equals(value) != true)) {
                    this.DateCreationField = value;
                    this.RaisePropertyChanged("DateCreation");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.DecimalNameValueDC Decimale1 {
            get {
                return this.Decimale1Field;
            }
            set {
                if ((object.ReferenceEquals(this.Decimale1Field, value) != true)) {
                    this.Decimale1Field = value;
                    this.RaisePropertyChanged("Decimale1");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.DecimalNameValueDC Decimale2 {
            get {
                return this.Decimale2Field;
            }
            set {
                if ((object.ReferenceEquals(this.Decimale2Field, value) != true)) {
                    this.Decimale2Field = value;
                    this.RaisePropertyChanged("Decimale2");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.DecimalNameValueDC Decimale3 {
            get {
                return this.Decimale3Field;
            }
            set {
                if ((object.ReferenceEquals(this.Decimale3Field, value) != true)) {
                    this.Decimale3Field = value;
                    this.RaisePropertyChanged("Decimale3");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.FileInfoDC_v2 FileInfo {
            get {
                return this.FileInfoField;
            }
            set {
                if ((object.ReferenceEquals(this.FileInfoField, value) != true)) {
                    this.FileInfoField = value;
                    this.RaisePropertyChanged("FileInfo");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPdI {
            get {
                return this.IdPdIField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPdIField, value) != true)) {
                    this.IdPdIField = value;
                    this.RaisePropertyChanged("IdPdI");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPdIRettifica {
            get {
                return this.IdPdIRettificaField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPdIRettificaField, value) != true)) {
                    this.IdPdIRettificaField = value;
                    this.RaisePropertyChanged("IdPdIRettifica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdPdIRettificato {
            get {
                return this.IdPdIRettificatoField;
            }
            set {
                if ((object.ReferenceEquals(this.IdPdIRettificatoField, value) != true)) {
                    this.IdPdIRettificatoField = value;
                    this.RaisePropertyChanged("IdPdIRettificato");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdStatus {
            get {
                return this.IdStatusField;
            }
            set {
                if ((this.IdStatusField.Equals(value) != true)) {
                    this.IdStatusField = value;
                    this.RaisePropertyChanged("IdStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdTipoDocumento {
            get {
                return this.IdTipoDocumentoField;
            }
            set {
                if ((this.IdTipoDocumentoField.Equals(value) != true)) {
                    this.IdTipoDocumentoField = value;
                    this.RaisePropertyChanged("IdTipoDocumento");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.IntegerNameValueDC Intero1 {
            get {
                return this.Intero1Field;
            }
            set {
                if ((object.ReferenceEquals(this.Intero1Field, value) != true)) {
                    this.Intero1Field = value;
                    this.RaisePropertyChanged("Intero1");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.IntegerNameValueDC Intero2 {
            get {
                return this.Intero2Field;
            }
            set {
                if ((object.ReferenceEquals(this.Intero2Field, value) != true)) {
                    this.Intero2Field = value;
                    this.RaisePropertyChanged("Intero2");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.IntegerNameValueDC Intero3 {
            get {
                return this.Intero3Field;
            }
            set {
                if ((object.ReferenceEquals(this.Intero3Field, value) != true)) {
                    this.Intero3Field = value;
                    this.RaisePropertyChanged("Intero3");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string MotivoRettifica {
            get {
                return this.MotivoRettificaField;
            }
            set {
                if ((object.ReferenceEquals(this.MotivoRettificaField, value) != true)) {
                    this.MotivoRettificaField = value;
                    this.RaisePropertyChanged("MotivoRettifica");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int NumeroAnniConservazione {
            get {
                return this.NumeroAnniConservazioneField;
            }
            set {
                if ((this.NumeroAnniConservazioneField.Equals(value) != true)) {
                    this.NumeroAnniConservazioneField = value;
                    this.RaisePropertyChanged("NumeroAnniConservazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.SoggettoDC SoggettoDestinazione {
            get {
                return this.SoggettoDestinazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoDestinazioneField, value) != true)) {
                    this.SoggettoDestinazioneField = value;
                    this.RaisePropertyChanged("SoggettoDestinazione");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.SoggettoDC SoggettoOrigine {
            get {
                return this.SoggettoOrigineField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoOrigineField, value) != true)) {
                    this.SoggettoOrigineField = value;
                    this.RaisePropertyChanged("SoggettoOrigine");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.SoggettoDC SoggettoProduttore {
            get {
                return this.SoggettoProduttoreField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoProduttoreField, value) != true)) {
                    this.SoggettoProduttoreField = value;
                    this.RaisePropertyChanged("SoggettoProduttore");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.SoggettoDC SoggettoTitolare {
            get {
                return this.SoggettoTitolareField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoTitolareField, value) != true)) {
                    this.SoggettoTitolareField = value;
                    this.RaisePropertyChanged("SoggettoTitolare");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string StatusName {
            get {
                return this.StatusNameField;
            }
            set {
                if ((object.ReferenceEquals(this.StatusNameField, value) != true)) {
                    this.StatusNameField = value;
                    this.RaisePropertyChanged("StatusName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.NameValueDC Testo1 {
            get {
                return this.Testo1Field;
            }
            set {
                if ((object.ReferenceEquals(this.Testo1Field, value) != true)) {
                    this.Testo1Field = value;
                    this.RaisePropertyChanged("Testo1");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.NameValueDC Testo2 {
            get {
                return this.Testo2Field;
            }
            set {
                if ((object.ReferenceEquals(this.Testo2Field, value) != true)) {
                    this.Testo2Field = value;
                    this.RaisePropertyChanged("Testo2");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.NameValueDC Testo3 {
            get {
                return this.Testo3Field;
            }
            set {
                if ((object.ReferenceEquals(this.Testo3Field, value) != true)) {
                    this.Testo3Field = value;
                    this.RaisePropertyChanged("Testo3");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="FileInfoDC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [System.SerializableAttribute()]
    internal class FileInfoDC_v2 : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte[] FileContentField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FileNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int FileSizeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.PdIFileType FileTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private OBRILOR.ServizioCS.HashType HashTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string HashValueField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdDocField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IdentificativoUnivocoField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal byte[] FileContent {
            get {
                return this.FileContentField;
            }
            set {
                if ((object.ReferenceEquals(this.FileContentField, value) != true)) {
                    this.FileContentField = value;
                    this.RaisePropertyChanged("FileContent");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string FileName {
            get {
                return this.FileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.FileNameField, value) != true)) {
                    this.FileNameField = value;
                    this.RaisePropertyChanged("FileName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int FileSize {
            get {
                return this.FileSizeField;
            }
            set {
                if ((this.FileSizeField.Equals(value) != true)) {
                    this.FileSizeField = value;
                    this.RaisePropertyChanged("FileSize");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.PdIFileType FileType {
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
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal OBRILOR.ServizioCS.HashType HashType {
            get {
                return this.HashTypeField;
            }
            set {
                if ((this.HashTypeField.Equals(value) != true)) {
                    this.HashTypeField = value;
                    this.RaisePropertyChanged("HashType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string HashValue {
            get {
                return this.HashValueField;
            }
            set {
                if ((object.ReferenceEquals(this.HashValueField, value) != true)) {
                    this.HashValueField = value;
                    this.RaisePropertyChanged("HashValue");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdDoc {
            get {
                return this.IdDocField;
            }
            set {
                if ((this.IdDocField.Equals(value) != true)) {
                    this.IdDocField = value;
                    this.RaisePropertyChanged("IdDoc");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        internal string IdentificativoUnivoco {
            get {
                return this.IdentificativoUnivocoField;
            }
            set {
                if ((object.ReferenceEquals(this.IdentificativoUnivocoField, value) != true)) {
                    this.IdentificativoUnivocoField = value;
                    this.RaisePropertyChanged("IdentificativoUnivoco");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}

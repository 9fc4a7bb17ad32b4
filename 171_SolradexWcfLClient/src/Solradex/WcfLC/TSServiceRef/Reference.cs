namespace Solradex.WcfLC.TSServiceRef {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="SenderInfo", Namespace="http://schemas.datacontract.org/2004/07/Solradex.WcfLSLib")]
    [System.SerializableAttribute()]
    public class SenderInfo : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string AppCurrentUserNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string AppInstanceUIdField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CustomerNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CustomerVatCodeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProductIdField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProductPwdField;

        private System.ComponentModel.PropertyChangedEventHandler propertyChanged;
        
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
        public string AppCurrentUserName {
            get {
                return this.AppCurrentUserNameField;
            }
            set {
                if ((object.ReferenceEquals(this.AppCurrentUserNameField, value) != true)) {
                    this.AppCurrentUserNameField = value;
                    this.RaisePropertyChanged("AppCurrentUserName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string AppInstanceUId {
            get {
                return this.AppInstanceUIdField;
            }
            set {
                if ((object.ReferenceEquals(this.AppInstanceUIdField, value) != true)) {
                    this.AppInstanceUIdField = value;
                    this.RaisePropertyChanged("AppInstanceUId");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string CustomerName {
            get {
                return this.CustomerNameField;
            }
            set {
                if ((object.ReferenceEquals(this.CustomerNameField, value) != true)) {
                    this.CustomerNameField = value;
                    this.RaisePropertyChanged("CustomerName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string CustomerVatCode {
            get {
                return this.CustomerVatCodeField;
            }
            set {
                if ((object.ReferenceEquals(this.CustomerVatCodeField, value) != true)) {
                    this.CustomerVatCodeField = value;
                    this.RaisePropertyChanged("CustomerVatCode");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ProductId {
            get {
                return this.ProductIdField;
            }
            set {
                if ((object.ReferenceEquals(this.ProductIdField, value) != true)) {
                    this.ProductIdField = value;
                    this.RaisePropertyChanged("ProductId");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ProductPwd {
            get {
                return this.ProductPwdField;
            }
            set {
                if ((object.ReferenceEquals(this.ProductPwdField, value) != true)) {
                    this.ProductPwdField = value;
                    this.RaisePropertyChanged("ProductPwd");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                var current = propertyChanged;
                System.ComponentModel.PropertyChangedEventHandler expected;
                do {
                    expected = current;
                    System.ComponentModel.PropertyChangedEventHandler combined = (System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Combine(expected, value);
                    current = global::System.Threading.Interlocked.CompareExchange(ref propertyChanged, combined, expected);
                } while ((object)current != expected);
            }
            remove {
                var current = propertyChanged;
                System.ComponentModel.PropertyChangedEventHandler expected;
                do {
                    expected = current;
                    System.ComponentModel.PropertyChangedEventHandler reduced = (System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Remove(expected, value);
                    current = global::System.Threading.Interlocked.CompareExchange(ref propertyChanged, reduced, expected);
                } while ((object)current != expected);
            }
        }

        protected void RaisePropertyChanged(string propertyName) {
            var propertyChanged = this.propertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

        public SenderInfo() { }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.DataContractAttribute(Name="ValidationResult", Namespace="http://schemas.datacontract.org/2004/07/Solradex.WcfLSLib")]
    [System.SerializableAttribute()]
    public class ValidationResult : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CompanyCodeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TermSignatureDescriptionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Solradex.WcfLSLib.SignatureStatus TermSignatureStatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string portalXmlInField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string xmlErrorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string xmlResponseField;

        private System.ComponentModel.PropertyChangedEventHandler propertyChanged;
        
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
        public string CompanyCode {
            get {
                return this.CompanyCodeField;
            }
            set {
                if ((object.ReferenceEquals(this.CompanyCodeField, value) != true)) {
                    this.CompanyCodeField = value;
                    this.RaisePropertyChanged("CompanyCode");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string TermSignatureDescription {
            get {
                return this.TermSignatureDescriptionField;
            }
            set {
                if ((object.ReferenceEquals(this.TermSignatureDescriptionField, value) != true)) {
                    this.TermSignatureDescriptionField = value;
                    this.RaisePropertyChanged("TermSignatureDescription");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Solradex.WcfLSLib.SignatureStatus TermSignatureStatus {
            get {
                return this.TermSignatureStatusField;
            }
            set {
                if ((this.TermSignatureStatusField.Equals(value) != true)) {
                    this.TermSignatureStatusField = value;
                    this.RaisePropertyChanged("TermSignatureStatus");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string portalXmlIn {
            get {
                return this.portalXmlInField;
            }
            set {
                if ((object.ReferenceEquals(this.portalXmlInField, value) != true)) {
                    this.portalXmlInField = value;
                    this.RaisePropertyChanged("portalXmlIn");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string xmlError {
            get {
                return this.xmlErrorField;
            }
            set {
                if ((object.ReferenceEquals(this.xmlErrorField, value) != true)) {
                    this.xmlErrorField = value;
                    this.RaisePropertyChanged("xmlError");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string xmlResponse {
            get {
                return this.xmlResponseField;
            }
            set {
                if ((object.ReferenceEquals(this.xmlResponseField, value) != true)) {
                    this.xmlResponseField = value;
                    this.RaisePropertyChanged("xmlResponse");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                var current = propertyChanged;
                System.ComponentModel.PropertyChangedEventHandler expected;
                do {
                    expected = current;
                    System.ComponentModel.PropertyChangedEventHandler combined = (System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Combine(expected, value);
                    current = global::System.Threading.Interlocked.CompareExchange(ref propertyChanged, combined, expected);
                } while ((object)current != expected);
            }
            remove {
                var current = propertyChanged;
                System.ComponentModel.PropertyChangedEventHandler expected;
                do {
                    expected = current;
                    System.ComponentModel.PropertyChangedEventHandler reduced = (System.ComponentModel.PropertyChangedEventHandler)global::System.Delegate.Remove(expected, value);
                    current = global::System.Threading.Interlocked.CompareExchange(ref propertyChanged, reduced, expected);
                } while ((object)current != expected);
            }
        }

        protected void RaisePropertyChanged(string propertyName) {
            var propertyChanged = this.propertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new global::System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

        public ValidationResult() { }
    }
}

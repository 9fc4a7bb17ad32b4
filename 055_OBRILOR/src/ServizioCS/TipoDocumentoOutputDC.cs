/*
 * Holds one document type's settings: an enabled flag, a retention frequency, a number of
 * retention years, two integer identifiers and a name. It is a data contract with the name and
 * namespace given in its attribute, so the data contract serializer reads and writes its members
 * by those names, and it is also marked for binary serialization. Elements it does not declare are
 * kept in ExtensionData, so reading and then writing an instance carries them through. Every
 * property setter compares the new value with its backing field, and only when they differ does it
 * store the value and raise PropertyChanged through RaisePropertyChanged.
 */
namespace OBRILOR.ServizioCS {
    using System.Runtime.Serialization;

    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="TipoDocumentoOutputDC", Namespace="http://www.solradex.com/CS/2017/05")]
    [global::System.SerializableAttribute()]
    internal class TipoDocumentoOutputDC : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        /// <summary>
        /// Excluded from binary serialization; it holds only the unknown members the data contract
        /// serializer captured on read, which it writes back on the next write.
        /// </summary>
        [global::System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        /// <summary>
        /// OptionalField lets binary deserialization accept a stream that lacks this field, leaving
        /// it at its default (false, 0 or null), and the same holds for the fields below.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool AbilitatoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int FrequenzaConservazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdObjectField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int IdTipoDocumentoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int NumeroAnniConservazioneField;

        /// <summary>
        /// Hidden from property grids; the serializer fills and reads it.
        /// </summary>
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }

        /// <summary>
        /// DataMember lets the serializer include this property even though it is internal, using
        /// the property name as the element name.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal bool Abilitato {
            get {
                return this.AbilitatoField;
            }
            set {
                // Setting true twice in a row raises the event only once, because the second call
                // finds the field already equal.
                if ((this.AbilitatoField.Equals(value) != true)) {
                    this.AbilitatoField = value;
                    this.RaisePropertyChanged("Abilitato");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int FrequenzaConservazione {
            get {
                return this.FrequenzaConservazioneField;
            }
            set {
                if ((this.FrequenzaConservazioneField.Equals(value) != true)) {
                    this.FrequenzaConservazioneField = value;
                    this.RaisePropertyChanged("FrequenzaConservazione");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int IdObject {
            get {
                return this.IdObjectField;
            }
            set {
                if ((this.IdObjectField.Equals(value) != true)) {
                    this.IdObjectField = value;
                    this.RaisePropertyChanged("IdObject");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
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

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Nome {
            get {
                return this.NomeField;
            }
            set {
                // The string is compared by reference, so a different instance with the same text
                // still counts as a change and raises the event, while assigning null over null
                // does not.
                if ((object.ReferenceEquals(this.NomeField, value) != true)) {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            // Copying the delegate into a local first keeps the null check and the call on the
            // same list of handlers, even if a handler is removed on another thread in between.
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}

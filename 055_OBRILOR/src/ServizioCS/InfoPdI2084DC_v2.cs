/*
 * Holds eleven values that travel as a data contract under the name and namespace set on the
 * class, adding them to whatever the InfoTypedPdIDC_v2 base contributes. Each value is kept in a
 * private field and exposed through an internal property marked DataMember, so the data contract
 * serializer reads and writes the properties while binary-style serialization, enabled by
 * Serializable, works on the fields directly. Every setter stores a new value only when it counts
 * as different, then calls the inherited RaisePropertyChanged with the property's own name. Nine
 * values are strings, one is a nullable date and one is an int.
 */
namespace OBRILOR.ServizioCS {
    /// <summary>
    /// DebuggerStepThrough makes the debugger step over these accessors instead of into them; the
    /// other attributes fix the wire name and namespace and allow field-based serialization.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2084DC_v2", Namespace="Solradex.DigitalArchive.WCF")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2084DC_v2 : OBRILOR.ServizioCS.InfoTypedPdIDC_v2 {
        /// <summary>
        /// OptionalField lets field-based deserialization accept a stream that lacks this field,
        /// leaving it at its default; the same attribute on every field keeps older payloads
        /// readable.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceFiscaleFornitoreField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CodiceMatricolaDipendenteTrasfertistaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string CognomeMatricolaDipendenteTrasfertistaField;
        
        /// <summary>
        /// Nullable so a missing document date stays null rather than turning into
        /// DateTime.MinValue.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataDocumentoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DenominazioneFornitoreField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeMatricolaDipendenteTrasfertistaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NoteField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NumeroDocumentoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PartitaIVAFornitoreField;
        
        /// <summary>
        /// A plain int, so an instance that never had this value set reports 0, not an absent
        /// value.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        /// <summary>
        /// With no Name or Order given, the element name is the property name and members are
        /// written in alphabetical order, which the declaration order here already matches.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceFiscaleFornitore {
            get {
                return this.CodiceFiscaleFornitoreField;
            }
            set {
                // The test compares string references, not contents, so assigning an equal string
                // held in a different object still stores it and calls RaisePropertyChanged;
                // assigning the same instance, or null over null, does nothing.
                if ((object.ReferenceEquals(this.CodiceFiscaleFornitoreField, value) != true)) {
                    this.CodiceFiscaleFornitoreField = value;
                    this.RaisePropertyChanged("CodiceFiscaleFornitore");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string CodiceMatricolaDipendenteTrasfertista {
            get {
                return this.CodiceMatricolaDipendenteTrasfertistaField;
            }
            set {
                if ((object.ReferenceEquals(this.CodiceMatricolaDipendenteTrasfertistaField, value) != true)) {
                    this.CodiceMatricolaDipendenteTrasfertistaField = value;
                    this.RaisePropertyChanged("CodiceMatricolaDipendenteTrasfertista");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string CognomeMatricolaDipendenteTrasfertista {
            get {
                return this.CognomeMatricolaDipendenteTrasfertistaField;
            }
            set {
                if ((object.ReferenceEquals(this.CognomeMatricolaDipendenteTrasfertistaField, value) != true)) {
                    this.CognomeMatricolaDipendenteTrasfertistaField = value;
                    this.RaisePropertyChanged("CognomeMatricolaDipendenteTrasfertista");
                }
            }
        }
        
        /// <summary>
        /// Null means the date is unknown; assigning null when the field already holds null counts
        /// as no change.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataDocumento {
            get {
                return this.DataDocumentoField;
            }
            set {
                // Nullable Equals compares values: null against null is equal, and two DateTimes
                // with the same ticks are equal even if their Kind differs, so switching only the
                // Kind is not stored.
                if ((this.DataDocumentoField.Equals(value) != true)) {
                    this.DataDocumentoField = value;
                    this.RaisePropertyChanged("DataDocumento");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string DenominazioneFornitore {
            get {
                return this.DenominazioneFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.DenominazioneFornitoreField, value) != true)) {
                    this.DenominazioneFornitoreField = value;
                    this.RaisePropertyChanged("DenominazioneFornitore");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string NomeMatricolaDipendenteTrasfertista {
            get {
                return this.NomeMatricolaDipendenteTrasfertistaField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeMatricolaDipendenteTrasfertistaField, value) != true)) {
                    this.NomeMatricolaDipendenteTrasfertistaField = value;
                    this.RaisePropertyChanged("NomeMatricolaDipendenteTrasfertista");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Note {
            get {
                return this.NoteField;
            }
            set {
                if ((object.ReferenceEquals(this.NoteField, value) != true)) {
                    this.NoteField = value;
                    this.RaisePropertyChanged("Note");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string NumeroDocumento {
            get {
                return this.NumeroDocumentoField;
            }
            set {
                if ((object.ReferenceEquals(this.NumeroDocumentoField, value) != true)) {
                    this.NumeroDocumentoField = value;
                    this.RaisePropertyChanged("NumeroDocumento");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string PartitaIVAFornitore {
            get {
                return this.PartitaIVAFornitoreField;
            }
            set {
                if ((object.ReferenceEquals(this.PartitaIVAFornitoreField, value) != true)) {
                    this.PartitaIVAFornitoreField = value;
                    this.RaisePropertyChanged("PartitaIVAFornitore");
                }
            }
        }
        
        /// <summary>
        /// Integer period value with no range check; any int, negative included, is accepted.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoRiferimento {
            get {
                return this.PeriodoRiferimentoField;
            }
            set {
                // Value comparison, so on a fresh instance setting 0 leaves the field untouched
                // and calls nothing.
                if ((this.PeriodoRiferimentoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimento");
                }
            }
        }
        
        /// <summary>
        /// Same reference-based change test as the other string properties.
        /// </summary>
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
        
        /// <summary>
        /// The constructor does nothing; when the data contract serializer rebuilds an instance it
        /// skips constructors, so any setup placed here would not run on deserialized objects.
        /// </summary>
        public InfoPdI2084DC_v2() {
        }
    }
}

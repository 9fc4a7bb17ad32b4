/*
 * Holds nine internal message classes, InfoPdI2047DC through InfoPdI2055DC, that the
 * DataContractSerializer reads and writes under fixed contract names in one shared XML namespace.
 * Each class derives from InfoTypedPdIDC and adds its own set of optional members, each backed by
 * a private field. Every property setter follows the same two steps. It compares the incoming
 * value with the stored one, and only on a difference does it store the value and then pass the
 * property's name as a string literal to the inherited RaisePropertyChanged. No member checks
 * ranges, formats or null.
 */
namespace OBRILOR.ServizioCS {
    /// <summary>
    /// Mixes strings, a nullable transmission timestamp and a non-nullable int year. The contract
    /// name is fixed in the DataContract attribute, so the class can be renamed without changing
    /// the wire name, but Name and Namespace must stay equal to what the other side of the exchange
    /// expects. DebuggerStepThrough makes the debugger step over these accessors, so breakpoints
    /// are needed to stop inside them.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2047DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2047DC : InfoTypedPdIDC {
        
        /// <summary>
        /// OptionalField only affects formatter-based serialization under the Serializable
        /// attribute, where the private field names themselves are the keys. A stream without this
        /// field leaves it null instead of failing, but renaming any *Field breaks reading of
        /// streams written with the old name.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        /// <summary>
        /// Reference-type backing field. It starts as null and stays null when the incoming data
        /// leaves it out, so readers of the property must handle null.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DestinatarioComunicazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FormatoComunicazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OrigineComunicazioneField;
        
        /// <summary>
        /// Plain int, so "not given" cannot be told apart from a real 0. An instance that was never
        /// set, or a message without this element, reads 0.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        /// <summary>
        /// Month and quarter share one string here, while InfoPdI2048DC splits them into a nullable
        /// int month and a string quarter. Code copying between the two cannot assign one to the
        /// other directly.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PeriodoRiferimentoMeseTrimestreField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloEntratelFisconlineField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipologiaComunicazioneField;
        
        /// <summary>
        /// DataMember has no Name, so the element name on the wire is the property name itself, and
        /// renaming the property renames the element. With no Order, members go out in alphabetical
        /// order after the base class's members, and the declarations here already follow that
        /// order.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissione {
            get {
                return this.DataTrasmissioneField;
            }
            set {
                // Nullable<DateTime>.Equals treats two nulls as equal and otherwise compares
                // through DateTime.Equals, which looks only at ticks. Assigning null over null, or
                // a value with the same ticks but another DateTimeKind, therefore neither stores
                // nor notifies.
                if ((this.DataTrasmissioneField.Equals(value) != true)) {
                    this.DataTrasmissioneField = value;
                    // The field is assigned before the notification, so any handler that reads
                    // DataTrasmissione back through the getter already sees the new value.
                    this.RaisePropertyChanged("DataTrasmissione");
                }
            }
        }
        
        /// <summary>
        /// The member is optional on the wire because IsRequired defaults to false. With
        /// EmitDefaultValue left at true, a null value is still written as an empty nil element
        /// instead of being omitted.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string DestinatarioComunicazione {
            get {
                return this.DestinatarioComunicazioneField;
            }
            set {
                // String setters compare references, not contents. Assigning "AB" over a different
                // string instance that also holds "AB" counts as a change, replaces the field and
                // notifies again. Assigning null over null does nothing.
                if ((object.ReferenceEquals(this.DestinatarioComunicazioneField, value) != true)) {
                    this.DestinatarioComunicazioneField = value;
                    this.RaisePropertyChanged("DestinatarioComunicazione");
                }
            }
        }
        
        /// <summary>
        /// Same reference-comparing setter as the other strings. Callers that rely on "no
        /// notification means no change" should not expect equal-content strings to be filtered
        /// out.
        /// </summary>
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
        
        /// <summary>
        /// Nothing trims, validates or normalises the value. Whatever string the caller or the
        /// serializer supplies is stored as given.
        /// </summary>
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
        
        /// <summary>
        /// An int property, so the setter compares with Int32.Equals. Going from 0 to 5,
        /// 0.Equals(5) is false, so 5 is stored and "PeriodoRiferimentoAnno" is raised. Setting 5
        /// again stops at the comparison.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int PeriodoRiferimentoAnno {
            get {
                return this.PeriodoRiferimentoAnnoField;
            }
            set {
                // The negated Equals is the only guard. There is no range check, so negative or
                // out-of-calendar years are stored just as readily.
                if ((this.PeriodoRiferimentoAnnoField.Equals(value) != true)) {
                    this.PeriodoRiferimentoAnnoField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoAnno");
                }
            }
        }
        
        /// <summary>
        /// Held as a string, so a month or quarter given as text passes through unchanged. Any
        /// parsing into numbers belongs to the code that reads this member.
        /// </summary>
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
        
        /// <summary>
        /// Serialized under its exact property name. The same property name appears in
        /// InfoPdI2049DC, InfoPdI2050DC and InfoPdI2051DC, each declared separately.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string ProtocolloEntratelFisconline {
            get {
                return this.ProtocolloEntratelFisconlineField;
            }
            set {
                // Reference comparison as in the other string setters. Setting the value to a
                // freshly built copy of the same text still raises the notification once.
                if ((object.ReferenceEquals(this.ProtocolloEntratelFisconlineField, value) != true)) {
                    this.ProtocolloEntratelFisconlineField = value;
                    this.RaisePropertyChanged("ProtocolloEntratelFisconline");
                }
            }
        }
        
        /// <summary>
        /// A short name that InfoPdI2052DC, InfoPdI2053DC and InfoPdI2054DC also declare as a
        /// string. Each class has its own independent field.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Tipo {
            get {
                return this.TipoField;
            }
            set {
                // On any reference difference, including null over a non-null value, the field is
                // replaced and "Tipo" is raised with that literal spelling, which must match the
                // property name for listeners that match on it.
                if ((object.ReferenceEquals(this.TipoField, value) != true)) {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }
        
        /// <summary>
        /// Last member in alphabetical order for this class, so it is also written last among this
        /// class's own members.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipologiaComunicazione {
            get {
                return this.TipologiaComunicazioneField;
            }
            set {
                // Null to "X": ReferenceEquals(null, "X") is false, so "X" is stored and
                // "TipologiaComunicazione" is raised. Null to null is true, so nothing happens.
                if ((object.ReferenceEquals(this.TipologiaComunicazioneField, value) != true)) {
                    this.TipologiaComunicazioneField = value;
                    this.RaisePropertyChanged("TipologiaComunicazione");
                }
            }
        }
    }
    
    /// <summary>
    /// Shares DataTrasmissione and PeriodoRiferimentoAnno with InfoPdI2047DC but splits the
    /// reference period into a nullable int month and a string quarter. It also carries two subject
    /// strings, a protocol string and a model type string. Like its siblings it has its own
    /// contract name under the shared namespace, so a receiver tells the classes apart by that
    /// name, not by the shape of the members.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2048DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2048DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Null until set or read from data. As a Nullable, it is the only way in this class to say
        /// a transmission time is absent.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        /// <summary>
        /// Nullable int, so a missing month reads null rather than 0. This lets "no month" coexist
        /// with a quarter being given in PeriodoRiferimentoTrimestreField.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> PeriodoRiferimentoMeseField;
        
        /// <summary>
        /// Kept as a string although the month beside it is numeric. Both may be set at once, since
        /// no code here makes them exclusive.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string PeriodoRiferimentoTrimestreField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloServizioTelematicoDoganaleField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoDelegatoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoObbligatoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoModelloField;
        
        /// <summary>
        /// Same nullable-timestamp contract as in the other classes. Null stays a valid value on
        /// both read and write.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataTrasmissione {
            get {
                return this.DataTrasmissioneField;
            }
            set {
                // A Nullable's boxed value is compared by DateTime ticks. Setting an equal instant
                // in another Kind leaves the stored Kind unchanged and raises nothing.
                if ((this.DataTrasmissioneField.Equals(value) != true)) {
                    this.DataTrasmissioneField = value;
                    this.RaisePropertyChanged("DataTrasmissione");
                }
            }
        }
        
        /// <summary>
        /// Non-nullable year: a message without this element leaves it at 0 after deserialization,
        /// because DataContractSerializer does not run constructors or field initialisers.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        /// <summary>
        /// Nullable int property. Setting 3 over null stores and notifies, setting null over 3 also
        /// stores and notifies, and null over null or 3 over 3 does neither.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> PeriodoRiferimentoMese {
            get {
                return this.PeriodoRiferimentoMeseField;
            }
            set {
                // Nullable<int>.Equals returns true only when both are null or both hold the same
                // number. Every other case goes through to assignment and notification.
                if ((this.PeriodoRiferimentoMeseField.Equals(value) != true)) {
                    this.PeriodoRiferimentoMeseField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoMese");
                }
            }
        }
        
        /// <summary>
        /// String quarter value, stored verbatim. Its setter compares references like every other
        /// string member in this file.
        /// </summary>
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
        
        /// <summary>
        /// Optional string that is serialized under its full property name, including its length.
        /// Shortening the name changes the wire element.
        /// </summary>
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
        
        /// <summary>
        /// One of two subject strings in this class. Each is independent, and the setters do not
        /// relate or compare them.
        /// </summary>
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
        
        /// <summary>
        /// Alphabetically follows SoggettoDelegato, which is also its place in the serialized
        /// sequence, not just in the source.
        /// </summary>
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
        
        /// <summary>
        /// Last member in this class's alphabetical order. A new member added without an Order
        /// would be placed by its name, not after this one.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoModello {
            get {
                return this.TipoModelloField;
            }
            set {
                // Replacing the value with a different string instance always notifies, even if
                // the text is the same.
                if ((object.ReferenceEquals(this.TipoModelloField, value) != true)) {
                    this.TipoModelloField = value;
                    this.RaisePropertyChanged("TipoModello");
                }
            }
        }
    }
    
    /// <summary>
    /// Adds authorisation details, a year of issue kept as a nullable int and a reference string,
    /// to a year, a transmission timestamp and a reference date. Unlike most classes here, its
    /// period date is a non-nullable DateTime, so it always carries some value. It also carries a
    /// protocol string and two declaration strings.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2049DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2049DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Nullable, so an authorisation year can be missing without reading as 0, unlike the
        /// non-nullable PeriodoRiferimentoAnnoField below.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> AnnoRilascioAutorizzazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string EstremiAutorizzazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        /// <summary>
        /// Non-nullable DateTime: absent data or an untouched instance leaves DateTime.MinValue,
        /// which will be serialized like any other date. Callers must treat MinValue as "not set"
        /// themselves if they need that.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime PeriodoRiferimentoDataField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloEntratelFisconlineField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoDichiarazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoDichiarazioneField;
        
        /// <summary>
        /// Equality and notification follow the Nullable&lt;int&gt; rules. A change from 4 to null
        /// is a real change and raises "AnnoRilascioAutorizzazione".
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> AnnoRilascioAutorizzazione {
            get {
                return this.AnnoRilascioAutorizzazioneField;
            }
            set {
                // No range checks, so 0 or negative years are stored when passed in.
                if ((this.AnnoRilascioAutorizzazioneField.Equals(value) != true)) {
                    this.AnnoRilascioAutorizzazioneField = value;
                    this.RaisePropertyChanged("AnnoRilascioAutorizzazione");
                }
            }
        }
        
        /// <summary>
        /// Independent of PeriodoRiferimentoData. Nothing orders or compares the two dates.
        /// </summary>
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
        
        /// <summary>
        /// Free-form string, stored verbatim. An empty string and null are different values here
        /// and each passes the reference check against the other.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string EstremiAutorizzazione {
            get {
                return this.EstremiAutorizzazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.EstremiAutorizzazioneField, value) != true)) {
                    this.EstremiAutorizzazioneField = value;
                    this.RaisePropertyChanged("EstremiAutorizzazione");
                }
            }
        }
        
        /// <summary>
        /// Year as a plain int beside a full reference date in PeriodoRiferimentoData. The setters
        /// do not keep the two consistent, so they may disagree.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        /// <summary>
        /// DateTime property without nullability, so there is no way to clear it to "no value"
        /// through this setter.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime PeriodoRiferimentoData {
            get {
                return this.PeriodoRiferimentoDataField;
            }
            set {
                // DateTime.Equals compares ticks only, so changing just the Kind of an otherwise
                // identical value is ignored, and the stored Kind stays what it was.
                if ((this.PeriodoRiferimentoDataField.Equals(value) != true)) {
                    this.PeriodoRiferimentoDataField = value;
                    this.RaisePropertyChanged("PeriodoRiferimentoData");
                }
            }
        }
        
        /// <summary>
        /// Same member name and string handling as in InfoPdI2047DC, but declared again here with
        /// its own backing field.
        /// </summary>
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
        
        /// <summary>
        /// Subject string, stored as given.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoDichiarazione {
            get {
                return this.SoggettoDichiarazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoDichiarazioneField, value) != true)) {
                    this.SoggettoDichiarazioneField = value;
                    this.RaisePropertyChanged("SoggettoDichiarazione");
                }
            }
        }
        
        /// <summary>
        /// Alphabetically the last member, so it is written last of this class's own elements.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoDichiarazione {
            get {
                return this.TipoDichiarazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoDichiarazioneField, value) != true)) {
                    this.TipoDichiarazioneField = value;
                    this.RaisePropertyChanged("TipoDichiarazione");
                }
            }
        }
    }
    
    /// <summary>
    /// The smallest shape in the file apart from InfoPdI2051DC. It holds an int request year, a
    /// nullable transmission timestamp, a protocol string, a tax subject string and a request-type
    /// string. The year comes first because its name sorts first, not because of any meaning given
    /// to it.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2050DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2050DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Non-nullable int. An unset or absent year reads 0, which a consumer cannot tell apart
        /// from an explicit 0.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoRichiestaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloEntratelFisconlineField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoImpostaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoRichiestaField;
        
        /// <summary>
        /// Int32 comparison: setting the same number twice raises "AnnoRichiesta" only the first
        /// time.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int AnnoRichiesta {
            get {
                return this.AnnoRichiestaField;
            }
            set {
                if ((this.AnnoRichiestaField.Equals(value) != true)) {
                    this.AnnoRichiestaField = value;
                    this.RaisePropertyChanged("AnnoRichiesta");
                }
            }
        }
        
        /// <summary>
        /// Nullable timestamp. Clearing it to null is allowed and notifies when it held a value.
        /// </summary>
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
        
        /// <summary>
        /// String member with the reference-comparing setter shared by every string here.
        /// </summary>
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
        
        /// <summary>
        /// Holds the tax subject as a plain string, unvalidated.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoImposta {
            get {
                return this.SoggettoImpostaField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoImpostaField, value) != true)) {
                    this.SoggettoImpostaField = value;
                    this.RaisePropertyChanged("SoggettoImposta");
                }
            }
        }
        
        /// <summary>
        /// The one member that differs from InfoPdI2051DC, which has TipoDichiarazione in this
        /// position instead.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoRichiesta {
            get {
                return this.TipoRichiestaField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoRichiestaField, value) != true)) {
                    this.TipoRichiestaField = value;
                    this.RaisePropertyChanged("TipoRichiesta");
                }
            }
        }
    }
    
    /// <summary>
    /// Same members as InfoPdI2050DC except that TipoDichiarazione replaces TipoRichiesta. The
    /// contract names differ, so a message of one class will not deserialize as the other even
    /// where the members line up. Each declares its fields separately, and nothing here converts
    /// between them.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2051DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2051DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Int year, read as 0 when absent, exactly as in InfoPdI2050DC.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoRichiestaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProtocolloEntratelFisconlineField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SoggettoImpostaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoDichiarazioneField;
        
        /// <summary>
        /// Wire name AnnoRichiesta, identical to InfoPdI2050DC's. Only the contract name tells the
        /// two messages apart.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int AnnoRichiesta {
            get {
                return this.AnnoRichiestaField;
            }
            set {
                if ((this.AnnoRichiestaField.Equals(value) != true)) {
                    this.AnnoRichiestaField = value;
                    this.RaisePropertyChanged("AnnoRichiesta");
                }
            }
        }
        
        /// <summary>
        /// Null-to-null and same-tick assignments are no-ops. Every other assignment stores the
        /// value and notifies.
        /// </summary>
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
        
        /// <summary>
        /// Protocol string, unvalidated and stored verbatim.
        /// </summary>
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
        
        /// <summary>
        /// Subject string, compared by reference in the setter.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string SoggettoImposta {
            get {
                return this.SoggettoImpostaField;
            }
            set {
                if ((object.ReferenceEquals(this.SoggettoImpostaField, value) != true)) {
                    this.SoggettoImpostaField = value;
                    this.RaisePropertyChanged("SoggettoImposta");
                }
            }
        }
        
        /// <summary>
        /// Replaces TipoRichiesta from InfoPdI2050DC and is serialized under this name.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoDichiarazione {
            get {
                return this.TipoDichiarazioneField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoDichiarazioneField, value) != true)) {
                    this.TipoDichiarazioneField = value;
                    this.RaisePropertyChanged("TipoDichiarazione");
                }
            }
        }
    }
    
    /// <summary>
    /// Pairs a nullable signing date with the transmission timestamp, two strings for the
    /// declarant, an int year and a type string. InfoPdI2053DC and InfoPdI2054DC follow the same
    /// shape with other prefixes and date names, so a change to one usually needs a matching
    /// decision for the other two.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2052DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2052DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Nullable, so a missing signing date reads null rather than DateTime.MinValue.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataSottoscrizioneDSUField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        /// <summary>
        /// The underscore is part of the member name, so the wire element is named with the
        /// underscore as well.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string Dichiarante_CodiceFiscaleField;
        
        /// <summary>
        /// Holds surname and name in one string. Nothing here splits or formats it.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string Dichiarante_CognomeNomeField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        /// <summary>
        /// Equality ignores Kind and compares ticks, as for every DateTime member in the file.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataSottoscrizioneDSU {
            get {
                return this.DataSottoscrizioneDSUField;
            }
            set {
                if ((this.DataSottoscrizioneDSUField.Equals(value) != true)) {
                    this.DataSottoscrizioneDSUField = value;
                    this.RaisePropertyChanged("DataSottoscrizioneDSU");
                }
            }
        }
        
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
        
        /// <summary>
        /// Stored verbatim, with no length or character checks.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Dichiarante_CodiceFiscale {
            get {
                return this.Dichiarante_CodiceFiscaleField;
            }
            set {
                if ((object.ReferenceEquals(this.Dichiarante_CodiceFiscaleField, value) != true)) {
                    this.Dichiarante_CodiceFiscaleField = value;
                    this.RaisePropertyChanged("Dichiarante_CodiceFiscale");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Dichiarante_CognomeNome {
            get {
                return this.Dichiarante_CognomeNomeField;
            }
            set {
                if ((object.ReferenceEquals(this.Dichiarante_CognomeNomeField, value) != true)) {
                    this.Dichiarante_CognomeNomeField = value;
                    this.RaisePropertyChanged("Dichiarante_CognomeNome");
                }
            }
        }
        
        /// <summary>
        /// Int year, 0 when unset.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        /// <summary>
        /// Type string compared by reference, like Tipo in InfoPdI2047DC.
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
    }
    
    /// <summary>
    /// Same shape as InfoPdI2052DC, but the two person strings use the Pensionato_ prefix and the
    /// signing date is named DataSottoscrizioneModelloRED. Element names and the contract name are
    /// what distinguish it on the wire.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2053DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2053DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Nullable signing date, null when absent.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataSottoscrizioneModelloREDField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string Pensionato_CodiceFiscaleField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string Pensionato_CognomeNomeField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        /// <summary>
        /// Setting the same instant again, in any Kind, raises nothing.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataSottoscrizioneModelloRED {
            get {
                return this.DataSottoscrizioneModelloREDField;
            }
            set {
                if ((this.DataSottoscrizioneModelloREDField.Equals(value) != true)) {
                    this.DataSottoscrizioneModelloREDField = value;
                    this.RaisePropertyChanged("DataSottoscrizioneModelloRED");
                }
            }
        }
        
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
        
        /// <summary>
        /// Underscore name carried as-is onto the wire element.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Pensionato_CodiceFiscale {
            get {
                return this.Pensionato_CodiceFiscaleField;
            }
            set {
                if ((object.ReferenceEquals(this.Pensionato_CodiceFiscaleField, value) != true)) {
                    this.Pensionato_CodiceFiscaleField = value;
                    this.RaisePropertyChanged("Pensionato_CodiceFiscale");
                }
            }
        }
        
        /// <summary>
        /// Combined surname-and-name string, stored as given.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Pensionato_CognomeNome {
            get {
                return this.Pensionato_CognomeNomeField;
            }
            set {
                if ((object.ReferenceEquals(this.Pensionato_CognomeNomeField, value) != true)) {
                    this.Pensionato_CognomeNomeField = value;
                    this.RaisePropertyChanged("Pensionato_CognomeNome");
                }
            }
        }
        
        /// <summary>
        /// Int year with no range check, 0 when unset.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        /// <summary>
        /// Reference-comparing setter. Assigning an equal but separate string raises "Tipo" again.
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
    }
    
    /// <summary>
    /// Same shape as InfoPdI2052DC and InfoPdI2053DC, with Titolare_ person strings and a
    /// DataSottoscrizioneModello date. Because of alphabetical ordering, Tipo precedes the
    /// Titolare_ members here, whereas in the other two it comes last.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2054DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2054DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Nullable signing date, null when absent.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataSottoscrizioneModelloField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> DataTrasmissioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int PeriodoRiferimentoAnnoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string Titolare_CodiceFiscaleField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string Titolare_CognomeNomeField;
        
        /// <summary>
        /// Nullable-equality setter. A change between null and a value in either direction
        /// notifies.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> DataSottoscrizioneModello {
            get {
                return this.DataSottoscrizioneModelloField;
            }
            set {
                if ((this.DataSottoscrizioneModelloField.Equals(value) != true)) {
                    this.DataSottoscrizioneModelloField = value;
                    this.RaisePropertyChanged("DataSottoscrizioneModello");
                }
            }
        }
        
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
        
        /// <summary>
        /// Int year read as 0 when never set.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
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
        
        /// <summary>
        /// Sorts before Titolare_CodiceFiscale, since "Tipo" is a prefix of "Titolare" only up to
        /// "Ti" and 'p' precedes 't'.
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
        /// Underscore name kept on the wire, stored unvalidated.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Titolare_CodiceFiscale {
            get {
                return this.Titolare_CodiceFiscaleField;
            }
            set {
                if ((object.ReferenceEquals(this.Titolare_CodiceFiscaleField, value) != true)) {
                    this.Titolare_CodiceFiscaleField = value;
                    this.RaisePropertyChanged("Titolare_CodiceFiscale");
                }
            }
        }
        
        /// <summary>
        /// Last in this class's alphabetical order.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string Titolare_CognomeNome {
            get {
                return this.Titolare_CognomeNomeField;
            }
            set {
                if ((object.ReferenceEquals(this.Titolare_CognomeNomeField, value) != true)) {
                    this.Titolare_CognomeNomeField = value;
                    this.RaisePropertyChanged("Titolare_CognomeNome");
                }
            }
        }
    }
    
    /// <summary>
    /// Differs from the other eight classes: it has no DataTrasmissione. It holds an int year, a
    /// non-nullable closing date, an optional start and end of a reference period, a nullable int
    /// identifier and a type string. The start and end dates are independent nullable values, and
    /// nothing here checks that the start precedes the end.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [global::System.Runtime.Serialization.DataContractAttribute(Name="InfoPdI2055DC", Namespace="http://www.solradex.com/CS/2015/11")]
    [global::System.SerializableAttribute()]
    internal class InfoPdI2055DC : InfoTypedPdIDC {
        
        /// <summary>
        /// Int year, 0 when unset or absent.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int AnnoDelLogField;
        
        /// <summary>
        /// Non-nullable DateTime, so it defaults to DateTime.MinValue and is always written, even
        /// if never assigned.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataChiusuraField;
        
        /// <summary>
        /// Nullable end of the period, so one bound may be given without the other.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> FinePeriodoRiferimentoField;
        
        /// <summary>
        /// Nullable int identifier. Null means none was given, while 0 is a distinct, storable
        /// value.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<int> IdFileLogField;
        
        /// <summary>
        /// Nullable start of the period, paired with FinePeriodoRiferimentoField but not checked
        /// against it.
        /// </summary>
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Nullable<System.DateTime> InizioPeriodoRiferimentoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TipoLogField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal int AnnoDelLog {
            get {
                return this.AnnoDelLogField;
            }
            set {
                if ((this.AnnoDelLogField.Equals(value) != true)) {
                    this.AnnoDelLogField = value;
                    this.RaisePropertyChanged("AnnoDelLog");
                }
            }
        }
        
        /// <summary>
        /// Setting DataChiusura to a value with the same ticks as the stored one is ignored, even
        /// if only the Kind differs.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.DateTime DataChiusura {
            get {
                return this.DataChiusuraField;
            }
            set {
                if ((this.DataChiusuraField.Equals(value) != true)) {
                    this.DataChiusuraField = value;
                    this.RaisePropertyChanged("DataChiusura");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> FinePeriodoRiferimento {
            get {
                return this.FinePeriodoRiferimentoField;
            }
            set {
                if ((this.FinePeriodoRiferimentoField.Equals(value) != true)) {
                    this.FinePeriodoRiferimentoField = value;
                    this.RaisePropertyChanged("FinePeriodoRiferimento");
                }
            }
        }
        
        /// <summary>
        /// Nullable&lt;int&gt; comparison: 7 over null stores and notifies, and 7 over 7 does
        /// nothing.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<int> IdFileLog {
            get {
                return this.IdFileLogField;
            }
            set {
                if ((this.IdFileLogField.Equals(value) != true)) {
                    this.IdFileLogField = value;
                    this.RaisePropertyChanged("IdFileLog");
                }
            }
        }
        
        /// <summary>
        /// Its name places it after IdFileLog in serialized order, not next to
        /// FinePeriodoRiferimento.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal System.Nullable<System.DateTime> InizioPeriodoRiferimento {
            get {
                return this.InizioPeriodoRiferimentoField;
            }
            set {
                if ((this.InizioPeriodoRiferimentoField.Equals(value) != true)) {
                    this.InizioPeriodoRiferimentoField = value;
                    this.RaisePropertyChanged("InizioPeriodoRiferimento");
                }
            }
        }
        
        /// <summary>
        /// Type string, compared by reference, serialized last among this class's own members.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        internal string TipoLog {
            get {
                return this.TipoLogField;
            }
            set {
                if ((object.ReferenceEquals(this.TipoLogField, value) != true)) {
                    this.TipoLogField = value;
                    this.RaisePropertyChanged("TipoLog");
                }
            }
        }
    }
}

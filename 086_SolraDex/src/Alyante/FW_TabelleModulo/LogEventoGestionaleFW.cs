/*
 * Represents one row of the table named in DatabaseInformations.TableName as a change-notifying
 * entity holding dates, byte flags, nullable indicator bytes and text fields, plus two references:
 * AttivazioneEventoGestionale, which is mandatory, and Utente, which is optional. Each setter
 * compares the old and new values with object.Equals and raises OnPropertyChanging and
 * OnPropertyChanged only on a real change. The two reference setters copy the referenced entity's
 * Id into the private-set AttregFw8h and IdFw07, so those columns follow the references. Equality,
 * hashing and the nested key all rest on Id, and the closing constants list column and property
 * names under matching member names.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.FW_TabelleModulo {
	using System;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.DomainModel;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel.Validations;
	using System.Runtime.Serialization;
	
	
	/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(LogEventoGestionaleFW_Validations))]
	public partial class LogEventoGestionaleFW : BaseEntity, IEntityWithTypedKey<LogEventoGestionaleFW.LogEventoGestionaleFWKey> {
		
		/// <summary>
		/// Holds the Id copied from AttivazioneEventoGestionale, or 0 once that reference is
		/// cleared.
		/// </summary>
		private int _attregFw8h;
		
		private Nullable<System.DateTime> _dataelab;
		
		private Nullable<System.DateTime> _dataelabriep;
		
		/// <summary>
		/// This field is neither nullable nor optional, so the constructor seeds it and a fresh
		/// instance does not start at DateTime.MinValue.
		/// </summary>
		private System.DateTime _datains;
		
		private byte _flgElaborata;
		
		private byte _flgElabriep;
		
		private byte _flgErrelab;
		
		private byte _flgErrriep;
		
		private string _gruppoFw06;
		
		private int _id;
		
		/// <summary>
		/// This field is nullable because Utente is optional, and it is null whenever Utente has
		/// been set to null.
		/// </summary>
		private Nullable<int> _idFw07;
		
		private Nullable<byte> _indApp;
		
		private Nullable<byte> _indValida;
		
		private string _ip;
		
		private Nullable<byte> _isadmin;
		
		private string _nomepc;
		
		private string _params;
		
		private string _utenteFw07;
		
		private string _versione;
		
		private string _windomain;
		
		private string _winuser;
		
		private AttivazioneEventoGestionaleFW _attivazioneEventoGestionale;
		
		private UtenteFW _utente;
		
		static LogEventoGestionaleFW() {
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(LogEventoGestionaleFW), typeof(LogEventoGestionaleFW_Validations)), typeof(LogEventoGestionaleFW));
		}
		
		/// <summary>
		/// Hook for another part of the partial class, called at the end of the constructor; it
		/// does nothing if no part implements it.
		/// </summary>
		partial void OnInitialization();
		
		/// <summary>Initializes a new instance of LogEventoGestionaleFW</summary>
		public LogEventoGestionaleFW() : 
				base() {
			// The default is 1753-01-01 00:00 with Kind Unspecified, whatever the machine's time
			// zone. The field is written directly, so no change notification fires during construction.
			this._datains = new System.DateTime(1753, 1, 1);
			// This runs after _datains is seeded, so an implementation can replace that default.
			this.OnInitialization();
		}
		
		[WellFormedNumberAttribute(10, 0)]
		[MandatoryAttribute()]
		[DataMember()]
		internal int AttregFw8h {
			get {
				return this._attregFw8h;
			}
			// Outside this class the value changes only by assigning AttivazioneEventoGestionale.
			private set {
				if ((object.Equals(value, this._attregFw8h) != true)) {
					this.OnPropertyChanging("AttregFw8h");
					this._attregFw8h = value;
					this.OnPropertyChanged("AttregFw8h");
				}
			}
		}
		
		[DataMember()]
		public Nullable<System.DateTime> Dataelab {
			get {
				return this._dataelab;
			}
			set {
				// object.Equals treats two null Nullable<DateTime> values as equal, so clearing an
				// already empty Dataelab raises nothing; two dates compare by ticks.
				if ((object.Equals(value, this._dataelab) != true)) {
					this.OnPropertyChanging("Dataelab");
					this._dataelab = value;
					this.OnPropertyChanged("Dataelab");
				}
			}
		}
		
		[DataMember()]
		public Nullable<System.DateTime> Dataelabriep {
			get {
				return this._dataelabriep;
			}
			set {
				if ((object.Equals(value, this._dataelabriep) != true)) {
					this.OnPropertyChanging("Dataelabriep");
					this._dataelabriep = value;
					this.OnPropertyChanged("Dataelabriep");
				}
			}
		}
		
		[DataMember()]
		[MandatoryAttribute()]
		public System.DateTime Datains {
			get {
				return this._datains;
			}
			set {
				// DateTime equality compares ticks and ignores Kind, so assigning the same instant
				// with a different Kind raises nothing and keeps the old Kind.
				if ((object.Equals(value, this._datains) != true)) {
					this.OnPropertyChanging("Datains");
					this._datains = value;
					this.OnPropertyChanged("Datains");
				}
			}
		}
		
		[DataMember()]
		[MandatoryAttribute()]
		[FlagAttribute()]
		public byte FlgElaborata {
			get {
				return this._flgElaborata;
			}
			set {
				// Boxed bytes compare by value: assigning 1 over 1 raises nothing, while 1 over 0
				// raises both notifications. The other flag setters use the same check, and each
				// flag notifies on its own.
				if ((object.Equals(value, this._flgElaborata) != true)) {
					this.OnPropertyChanging("FlgElaborata");
					this._flgElaborata = value;
					this.OnPropertyChanged("FlgElaborata");
				}
			}
		}
		
		[MandatoryAttribute()]
		[DataMember()]
		[FlagAttribute()]
		public byte FlgElabriep {
			get {
				return this._flgElabriep;
			}
			set {
				if ((object.Equals(value, this._flgElabriep) != true)) {
					this.OnPropertyChanging("FlgElabriep");
					this._flgElabriep = value;
					this.OnPropertyChanged("FlgElabriep");
				}
			}
		}
		
		[DataMember()]
		[MandatoryAttribute()]
		[FlagAttribute()]
		public byte FlgErrelab {
			get {
				return this._flgErrelab;
			}
			set {
				if ((object.Equals(value, this._flgErrelab) != true)) {
					this.OnPropertyChanging("FlgErrelab");
					this._flgErrelab = value;
					this.OnPropertyChanged("FlgErrelab");
				}
			}
		}
		
		[DataMember()]
		[MandatoryAttribute()]
		[FlagAttribute()]
		public byte FlgErrriep {
			get {
				return this._flgErrriep;
			}
			set {
				if ((object.Equals(value, this._flgErrriep) != true)) {
					this.OnPropertyChanging("FlgErrriep");
					this._flgErrriep = value;
					this.OnPropertyChanged("FlgErrriep");
				}
			}
		}
		
		[DataMember()]
		[MaxTextLengthAttribute(10)]
		public string GruppoFw06 {
			get {
				return this._gruppoFw06;
			}
			set {
				if ((object.Equals(value, this._gruppoFw06) != true)) {
					this.OnPropertyChanging("GruppoFw06");
					this._gruppoFw06 = value;
					this.OnPropertyChanged("GruppoFw06");
				}
			}
		}
		
		[DataMember()]
		[MandatoryAttribute()]
		[WellFormedNumberAttribute(10, 0)]
		public int Id {
			get {
				return this._id;
			}
			set {
				// CurrentKey, any bound LogEventoGestionaleFWKey, Equals and GetHashCode all read
				// this value, so changing it changes the entity's identity.
				if ((object.Equals(value, this._id) != true)) {
					this.OnPropertyChanging("Id");
					this._id = value;
					this.OnPropertyChanged("Id");
				}
			}
		}
		
		[WellFormedNumberAttribute(10, 0)]
		[DataMember()]
		internal Nullable<int> IdFw07 {
			get {
				return this._idFw07;
			}
			// Outside this class the value changes only by assigning Utente.
			private set {
				if ((object.Equals(value, this._idFw07) != true)) {
					this.OnPropertyChanging("IdFw07");
					this._idFw07 = value;
					this.OnPropertyChanged("IdFw07");
				}
			}
		}
		
		[DataMember()]
		public Nullable<byte> IndApp {
			get {
				return this._indApp;
			}
			set {
				// Setting 0 over null does notify, because a boxed 0 and null are not equal;
				// setting null over null does not.
				if ((object.Equals(value, this._indApp) != true)) {
					this.OnPropertyChanging("IndApp");
					this._indApp = value;
					this.OnPropertyChanged("IndApp");
				}
			}
		}
		
		[DataMember()]
		public Nullable<byte> IndValida {
			get {
				return this._indValida;
			}
			set {
				if ((object.Equals(value, this._indValida) != true)) {
					this.OnPropertyChanging("IndValida");
					this._indValida = value;
					this.OnPropertyChanged("IndValida");
				}
			}
		}
		
		[DataMember()]
		[MaxTextLengthAttribute(24)]
		public string Ip {
			get {
				return this._ip;
			}
			set {
				if ((object.Equals(value, this._ip) != true)) {
					this.OnPropertyChanging("Ip");
					this._ip = value;
					this.OnPropertyChanged("Ip");
				}
			}
		}
		
		[DataMember()]
		public Nullable<byte> Isadmin {
			get {
				return this._isadmin;
			}
			set {
				if ((object.Equals(value, this._isadmin) != true)) {
					this.OnPropertyChanging("Isadmin");
					this._isadmin = value;
					this.OnPropertyChanged("Isadmin");
				}
			}
		}
		
		[MaxTextLengthAttribute(30)]
		[DataMember()]
		public string Nomepc {
			get {
				return this._nomepc;
			}
			set {
				if ((object.Equals(value, this._nomepc) != true)) {
					this.OnPropertyChanging("Nomepc");
					this._nomepc = value;
					this.OnPropertyChanged("Nomepc");
				}
			}
		}
		
		[DataMember()]
		[MandatoryAttribute()]
		[MaxTextLengthAttribute(-1)]
		public string Params {
			get {
				return this._params;
			}
			set {
				if ((object.Equals(value, this._params) != true)) {
					this.OnPropertyChanging("Params");
					this._params = value;
					this.OnPropertyChanged("Params");
				}
			}
		}
		
		[DataMember()]
		[MaxTextLengthAttribute(50)]
		public string UtenteFw07 {
			get {
				return this._utenteFw07;
			}
			set {
				// The Utente setter does not touch this text, which changes only when assigned
				// directly.
				if ((object.Equals(value, this._utenteFw07) != true)) {
					this.OnPropertyChanging("UtenteFw07");
					this._utenteFw07 = value;
					this.OnPropertyChanged("UtenteFw07");
				}
			}
		}
		
		[MaxTextLengthAttribute(8)]
		[DataMember()]
		public string Versione {
			get {
				return this._versione;
			}
			set {
				if ((object.Equals(value, this._versione) != true)) {
					this.OnPropertyChanging("Versione");
					this._versione = value;
					this.OnPropertyChanged("Versione");
				}
			}
		}
		
		[DataMember()]
		[MaxTextLengthAttribute(30)]
		public string Windomain {
			get {
				return this._windomain;
			}
			set {
				if ((object.Equals(value, this._windomain) != true)) {
					this.OnPropertyChanging("Windomain");
					this._windomain = value;
					this.OnPropertyChanged("Windomain");
				}
			}
		}
		
		[MaxTextLengthAttribute(100)]
		[DataMember()]
		public string Winuser {
			get {
				return this._winuser;
			}
			set {
				if ((object.Equals(value, this._winuser) != true)) {
					this.OnPropertyChanging("Winuser");
					this._winuser = value;
					this.OnPropertyChanged("Winuser");
				}
			}
		}
		
		public LogEventoGestionaleFWKey CurrentKey {
			get {
				// The cast holds as long as the key comes from the CreateKey overrides below, both
				// of which build a LogEventoGestionaleFWKey.
				return ((LogEventoGestionaleFWKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		[MandatoryAttribute()]
		[DataMember()]
		[ExternalRelation()]
		public AttivazioneEventoGestionaleFW AttivazioneEventoGestionale {
			get {
				return this._attivazioneEventoGestionale;
			}
			set {
				if ((object.Equals(value, this._attivazioneEventoGestionale) != true)) {
					this.OnPropertyChanging("AttivazioneEventoGestionale");
					this._attivazioneEventoGestionale = value;
					if ((value != null)) {
						// If GetPropertyValue hands back a boxed value, the (int) cast needs
						// exactly a boxed int. The AttregFw8h notifications fire inside the
						// Changing and Changed pair for AttivazioneEventoGestionale.
						this.AttregFw8h = ((int)(this.AttivazioneEventoGestionale.GetPropertyValue("Id")));
					}
					else {
						// AttregFw8h is a plain int, so clearing the mandatory reference stores 0,
						// not null.
						this.AttregFw8h = 0;
					}
					this.OnPropertyChanged("AttivazioneEventoGestionale");
				}
			}
		}
		
		[DataMember()]
		[ExternalRelation()]
		public UtenteFW Utente {
			get {
				return this._utente;
			}
			set {
				if ((object.Equals(value, this._utente) != true)) {
					this.OnPropertyChanging("Utente");
					this._utente = value;
					if ((value != null)) {
						// This follows the same unboxing rule, with the int then converted to
						// Nullable<int>.
						this.IdFw07 = ((int)(this.Utente.GetPropertyValue("Id")));
					}
					else {
						// Unlike AttregFw8h, clearing Utente leaves IdFw07 null rather than 0, so
						// having no user stays distinct from a user whose Id is 0.
						this.IdFw07 = default(Nullable<int>);
					}
					this.OnPropertyChanged("Utente");
				}
			}
		}
		
		public void SetExternal_AttivazioneEventoGestionale_FromKey(AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey externalKey) {
			// The literal must match the property name, the same text as
			// Informations.AttivazioneEventoGestionale.
			this.LoadExternal("AttivazioneEventoGestionale", externalKey);
		}
		
		public void SetExternal_Utente_FromKey(UtenteFW.UtenteFWKey externalKey) {
			// The literal must match the property name, the same text as Informations.Utente.
			this.LoadExternal("Utente", externalKey);
		}
		
		public override bool Equals(object obj) {
			// The cast below relies on base.Equals having rejected any obj that is not a
			// LogEventoGestionaleFW.
			if ((base.Equals(obj) != true)) {
				return false;
			}
			LogEventoGestionaleFW x = ((LogEventoGestionaleFW)(obj));
			// Entities that pass the base check must share Id, then pass the added-item check, and
			// finally, if this instance implements ICanExtendEntityEquals, pass ExtendEquals.
			if ((object.Equals(this.Id, x.Id) != true)) {
				return false;
			}
			if ((base.CustomEqualityEvaluationForAddedItems(x) != true)) {
				return false;
			}
			ICanExtendEntityEquals<LogEventoGestionaleFW> extended = (this as ICanExtendEntityEquals<LogEventoGestionaleFW>);
			if ((extended == null)) {
				return true;
			}
			return extended.ExtendEquals(x);
		}
		
		public override int GetHashCode() {
			// Id 7 hashes to 7, and with an extension hash of 3 the result is 7 ^ 3 = 4. Equal
			// entities share Id, so they hash alike when the extension agrees too.
			int result = this.Id.GetHashCode();
			ICanExtendEntityEquals<LogEventoGestionaleFW> extended = (this as ICanExtendEntityEquals<LogEventoGestionaleFW>);
			if ((extended == null)) {
				return result;
			}
			return (result ^ extended.ExtendGetHashCode());
		}
		
		public static bool operator ==(LogEventoGestionaleFW obj, LogEventoGestionaleFW other) {
			// Casting to object compares references without recursing into this operator: two
			// nulls are equal, null against non-null is not, and otherwise Equals decides.
			if ((( object )(obj) != null)) {
				return obj.Equals(other);
			}
			return (( object )(other) == null);
		}
		
		public static bool operator !=(LogEventoGestionaleFW obj, LogEventoGestionaleFW other) {
			// This negates ==, so it keeps the same null rules.
			return (obj == other) != true;
		}
		
		public override IEntityKey CreateKey() {
			// This builds an unbound key, which keeps Id in its own field while EntityOwner is
			// null.
			return new LogEventoGestionaleFWKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity) {
			// This binds the key to the entity, and the cast throws InvalidCastException if
			// currentEntity is not a LogEventoGestionaleFW.
			return new LogEventoGestionaleFWKey(((LogEventoGestionaleFW)(currentEntity)));
		}
		
		/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
		[DataContract(IsReference=true)]
		public class LogEventoGestionaleFWKey : BaseKey {
			
			private int _id;
			
			public LogEventoGestionaleFWKey() : 
					base() {
			}
			
			public LogEventoGestionaleFWKey(LogEventoGestionaleFW currentEntity) : 
					base(currentEntity) {
			}
			
			[DataMember()]
			public int Id {
				get {
					// A bound key reads the owner's live Id, so later changes to the entity show
					// here; an unbound key returns its field.
					if ((this.EntityOwner != null)) {
						return ((LogEventoGestionaleFW)(this.EntityOwner)).Id;
					}
					return this._id;
				}
				set {
					// The field is always stored, and when bound the value is also written to the
					// owner, whose Id setter notifies only if the value differs.
					this._id = value;
					if ((this.EntityOwner != null)) {
						((LogEventoGestionaleFW)(this.EntityOwner)).Id = value;
					}
				}
			}
		}
	}
}

#region " Metadata "


namespace SolraDex.Alyante.FW_TabelleModulo {
	
	
	/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
	public partial class LogEventoGestionaleFW {
		
		/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
		public static partial class DatabaseInformations {
			
			/// <summary>FW8I_MONLOGATT</summary>
			public const string TableName = "FW8I_MONLOGATT";
			
			/// <summary>FW8I_ATTREG_FW8H</summary>
			public const string AttregFw8h = "FW8I_ATTREG_FW8H";
			
			/// <summary>FW8I_DATAELAB</summary>
			public const string Dataelab = "FW8I_DATAELAB";
			
			/// <summary>FW8I_DATAELABRIEP</summary>
			public const string Dataelabriep = "FW8I_DATAELABRIEP";
			
			/// <summary>FW8I_DATAINS</summary>
			public const string Datains = "FW8I_DATAINS";
			
			/// <summary>FW8I_FLGELABORATA</summary>
			public const string FlgElaborata = "FW8I_FLGELABORATA";
			
			/// <summary>FW8I_FLGELABRIEP</summary>
			public const string FlgElabriep = "FW8I_FLGELABRIEP";
			
			/// <summary>FW8I_FLGERRELAB</summary>
			public const string FlgErrelab = "FW8I_FLGERRELAB";
			
			/// <summary>FW8I_FLGERRRIEP</summary>
			public const string FlgErrriep = "FW8I_FLGERRRIEP";
			
			/// <summary>FW8I_GRUPPO_FW06</summary>
			public const string GruppoFw06 = "FW8I_GRUPPO_FW06";
			
			/// <summary>FW8I_ID</summary>
			public const string Id = "FW8I_ID";
			
			/// <summary>FW8I_ID_FW07</summary>
			public const string IdFw07 = "FW8I_ID_FW07";
			
			/// <summary>FW8I_INDAPP</summary>
			public const string IndApp = "FW8I_INDAPP";
			
			/// <summary>FW8I_INDVALIDA</summary>
			public const string IndValida = "FW8I_INDVALIDA";
			
			/// <summary>FW8I_IP</summary>
			public const string Ip = "FW8I_IP";
			
			/// <summary>FW8I_ISADMIN</summary>
			public const string Isadmin = "FW8I_ISADMIN";
			
			/// <summary>FW8I_NOMEPC</summary>
			public const string Nomepc = "FW8I_NOMEPC";
			
			/// <summary>FW8I_PARAMS</summary>
			public const string Params = "FW8I_PARAMS";
			
			/// <summary>FW8I_UTENTE_FW07</summary>
			public const string UtenteFw07 = "FW8I_UTENTE_FW07";
			
			/// <summary>FW8I_VERSIONE</summary>
			public const string Versione = "FW8I_VERSIONE";
			
			/// <summary>FW8I_WINDOMAIN</summary>
			public const string Windomain = "FW8I_WINDOMAIN";
			
			/// <summary>FW8I_WINUSER</summary>
			public const string Winuser = "FW8I_WINUSER";
		}
		
		/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
		public static partial class Informations {
			
			/// <summary>LogEventoGestionaleFW</summary>
			public const string EntityName = "LogEventoGestionaleFW";
			
			/// <summary>LogEventoGestionaleFWSet</summary>
			public const string EntitySetName = "LogEventoGestionaleFWSet";
			
			/// <summary>AttregFw8h</summary>
			public const string AttregFw8h = "AttregFw8h";
			
			/// <summary>Dataelab</summary>
			public const string Dataelab = "Dataelab";
			
			/// <summary>Dataelabriep</summary>
			public const string Dataelabriep = "Dataelabriep";
			
			/// <summary>Datains</summary>
			public const string Datains = "Datains";
			
			/// <summary>FlgElaborata</summary>
			public const string FlgElaborata = "FlgElaborata";
			
			/// <summary>FlgElabriep</summary>
			public const string FlgElabriep = "FlgElabriep";
			
			/// <summary>FlgErrelab</summary>
			public const string FlgErrelab = "FlgErrelab";
			
			/// <summary>FlgErrriep</summary>
			public const string FlgErrriep = "FlgErrriep";
			
			/// <summary>GruppoFw06</summary>
			public const string GruppoFw06 = "GruppoFw06";
			
			/// <summary>Id</summary>
			public const string Id = "Id";
			
			/// <summary>IdFw07</summary>
			public const string IdFw07 = "IdFw07";
			
			/// <summary>IndApp</summary>
			public const string IndApp = "IndApp";
			
			/// <summary>IndValida</summary>
			public const string IndValida = "IndValida";
			
			/// <summary>Ip</summary>
			public const string Ip = "Ip";
			
			/// <summary>Isadmin</summary>
			public const string Isadmin = "Isadmin";
			
			/// <summary>Nomepc</summary>
			public const string Nomepc = "Nomepc";
			
			/// <summary>Params</summary>
			public const string Params = "Params";
			
			/// <summary>UtenteFw07</summary>
			public const string UtenteFw07 = "UtenteFw07";
			
			/// <summary>Versione</summary>
			public const string Versione = "Versione";
			
			/// <summary>Windomain</summary>
			public const string Windomain = "Windomain";
			
			/// <summary>Winuser</summary>
			public const string Winuser = "Winuser";
			
			/// <summary>AttivazioneEventoGestionale</summary>
			public const string AttivazioneEventoGestionale = "AttivazioneEventoGestionale";
			
			/// <summary>Utente</summary>
			public const string Utente = "Utente";
		}
	}
}

#endregion
#pragma warning restore 1591

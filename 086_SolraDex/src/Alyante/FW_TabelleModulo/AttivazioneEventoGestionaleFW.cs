/* DEFINIZIONE OGGETTI ENTITA' */

namespace SolraDex.Alyante.FW_TabelleModulo {
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	
	
	/// <summary>
	/// Entity keyed by an int Id that holds scalar fields, three external relations whose setters
	/// copy foreign-key values into internal properties, and a child collection of conditions
	/// created for this instance.
	/// </summary>
	[DataContractAttribute(IsReference=true)]
	[MetadataTypeAttribute(typeof(AttivazioneEventoGestionaleFW_Validations))]
	public class AttivazioneEventoGestionaleFW : BaseEntity, IEntityWithTypedKey<AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey> {
		
		private string _condizione;

		private System.DateTime _data;

		private string _descrizione;

		private System.Nullable<decimal> _dittaCg18;

		private byte _flgEnabled;

		private byte _flgLogisactive;

		private byte _flgMsgusr;

		private byte _flgPrivacy;

		private int _id;

		private short _idattmonFw8e;

		private System.Nullable<int> _idFw06;

		private System.Nullable<int> _idFw07;

		private string _msgcappello;

		private string _msgpers;

		private string _oggettoprs;

		/// <summary>
		/// Set by the constructor or the internal setter, and recreated by the property getter
		/// whenever it is still null.
		/// </summary>
		private CondizioneAttivazioneEventoGestionaleFWSet _condizioniAttivazioneEventoGestionale;

		private EventoGestionaleFW _eventoGestionale;

		private GruppoFW _gruppo;

		private UtenteFW _utente;

		
		static AttivazioneEventoGestionaleFW() {
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttivazioneEventoGestionaleFW), typeof(AttivazioneEventoGestionaleFW_Validations)), typeof(AttivazioneEventoGestionaleFW));
		}
		
		public AttivazioneEventoGestionaleFW() {
			// The default is 1753-01-01 00:00 with Kind Unspecified, the same on every machine
			// whatever its time zone.
			this._data = new System.DateTime(1753, 1, 1);
			// Goes through the internal setter, not the field, so the new set is also registered
			// with AddChildrenCollection; the field is still null here, so the change check always
			// passes.
			this.CondizioniAttivazioneEventoGestionale = new CondizioneAttivazioneEventoGestionaleFWSet(this);
		}

		[DataMemberAttribute()]
		[MaxTextLengthAttribute(2000)]
		public string Condizione {
			get {
				return this._condizione;
			}
			// As with every scalar property here, notifications fire only when object.Equals
			// reports a different value.
			set {
				if ((object.Equals(value, this._condizione) != true)) {
					this.OnPropertyChanging("Condizione");
					this._condizione = value;
					this.OnPropertyChanged("Condizione");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MandatoryAttribute()]
		public System.DateTime Data {
			get {
				return this._data;
			}
			set {
				if ((object.Equals(value, this._data) != true)) {
					this.OnPropertyChanging("Data");
					this._data = value;
					this.OnPropertyChanged("Data");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MaxTextLengthAttribute(200)]
		public string Descrizione {
			get {
				return this._descrizione;
			}
			set {
				if ((object.Equals(value, this._descrizione) != true)) {
					this.OnPropertyChanging("Descrizione");
					this._descrizione = value;
					this.OnPropertyChanged("Descrizione");
				}
			}
		}
		
		[DataMemberAttribute()]
		[WellFormedNumberAttribute(5, 0)]
		public System.Nullable<decimal> DittaCg18 {
			get {
				return this._dittaCg18;
			}
			set {
				if ((object.Equals(value, this._dittaCg18) != true)) {
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}
		
		[DataMemberAttribute()]
		[FlagAttribute()]
		[MandatoryAttribute()]
		public byte FlgEnabled {
			get {
				return this._flgEnabled;
			}
			set {
				if ((object.Equals(value, this._flgEnabled) != true)) {
					this.OnPropertyChanging("FlgEnabled");
					this._flgEnabled = value;
					this.OnPropertyChanged("FlgEnabled");
				}
			}
		}
		
		[DataMemberAttribute()]
		[FlagAttribute()]
		[MandatoryAttribute()]
		public byte FlgLogisactive {
			get {
				return this._flgLogisactive;
			}
			set {
				if ((object.Equals(value, this._flgLogisactive) != true)) {
					this.OnPropertyChanging("FlgLogisactive");
					this._flgLogisactive = value;
					this.OnPropertyChanged("FlgLogisactive");
				}
			}
		}
		
		[DataMemberAttribute()]
		[FlagAttribute()]
		[MandatoryAttribute()]
		public byte FlgMsgusr {
			get {
				return this._flgMsgusr;
			}
			set {
				if ((object.Equals(value, this._flgMsgusr) != true)) {
					this.OnPropertyChanging("FlgMsgusr");
					this._flgMsgusr = value;
					this.OnPropertyChanged("FlgMsgusr");
				}
			}
		}
		
		[DataMemberAttribute()]
		[FlagAttribute()]
		[MandatoryAttribute()]
		public byte FlgPrivacy {
			get {
				return this._flgPrivacy;
			}
			set {
				if ((object.Equals(value, this._flgPrivacy) != true)) {
					this.OnPropertyChanging("FlgPrivacy");
					this._flgPrivacy = value;
					this.OnPropertyChanged("FlgPrivacy");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MandatoryAttribute()]
		[WellFormedNumberAttribute(10, 0)]
		public int Id {
			get {
				return this._id;
			}
			set {
				if ((object.Equals(value, this._id) != true)) {
					this.OnPropertyChanging("Id");
					this._id = value;
					this.OnPropertyChanged("Id");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MandatoryAttribute()]
		internal short IdattmonFw8e {
			get {
				return this._idattmonFw8e;
			}
			private set {
				if ((object.Equals(value, this._idattmonFw8e) != true)) {
					this.OnPropertyChanging("IdattmonFw8e");
					this._idattmonFw8e = value;
					this.OnPropertyChanged("IdattmonFw8e");
				}
			}
		}
		
		[DataMemberAttribute()]
		[WellFormedNumberAttribute(10, 0)]
		internal System.Nullable<int> IdFw06 {
			get {
				return this._idFw06;
			}
			private set {
				if ((object.Equals(value, this._idFw06) != true)) {
					this.OnPropertyChanging("IdFw06");
					this._idFw06 = value;
					this.OnPropertyChanged("IdFw06");
				}
			}
		}
		
		[DataMemberAttribute()]
		[WellFormedNumberAttribute(10, 0)]
		internal System.Nullable<int> IdFw07 {
			get {
				return this._idFw07;
			}
			private set {
				if ((object.Equals(value, this._idFw07) != true)) {
					this.OnPropertyChanging("IdFw07");
					this._idFw07 = value;
					this.OnPropertyChanged("IdFw07");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MaxTextLengthAttribute(400)]
		public string Msgcappello {
			get {
				return this._msgcappello;
			}
			set {
				if ((object.Equals(value, this._msgcappello) != true)) {
					this.OnPropertyChanging("Msgcappello");
					this._msgcappello = value;
					this.OnPropertyChanged("Msgcappello");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MaxTextLengthAttribute(2000)]
		public string Msgpers {
			get {
				return this._msgpers;
			}
			set {
				if ((object.Equals(value, this._msgpers) != true)) {
					this.OnPropertyChanging("Msgpers");
					this._msgpers = value;
					this.OnPropertyChanged("Msgpers");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MaxTextLengthAttribute(200)]
		public string Oggettoprs {
			get {
				return this._oggettoprs;
			}
			set {
				if ((object.Equals(value, this._oggettoprs) != true)) {
					this.OnPropertyChanging("Oggettoprs");
					this._oggettoprs = value;
					this.OnPropertyChanged("Oggettoprs");
				}
			}
		}
		
		public AttivazioneEventoGestionaleFWKey CurrentKey {
			get {
				return ((AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		[DataMemberAttribute()]
		[InternalMultipleRelationAttribute()]
		public CondizioneAttivazioneEventoGestionaleFWSet CondizioniAttivazioneEventoGestionale {
			get {
				// Creates and registers an empty set when the field is null, for example on an
				// instance built without running this constructor, so callers never get null back.
				if ((this._condizioniAttivazioneEventoGestionale == null)) {
					this._condizioniAttivazioneEventoGestionale = new CondizioneAttivazioneEventoGestionaleFWSet(this);
					this.AddChildrenCollection(this._condizioniAttivazioneEventoGestionale);
				}
				return this._condizioniAttivazioneEventoGestionale;
			}
			// Internal, so outside code cannot swap the collection; the old set is unregistered
			// before the field changes and the new one registered after it, so only the current
			// set stays registered.
			internal set {
				if ((object.Equals(value, this._condizioniAttivazioneEventoGestionale) != true)) {
					this.OnPropertyChanging("CondizioniAttivazioneEventoGestionale");
					if ((this._condizioniAttivazioneEventoGestionale != null)) {
						this.RemoveChildrenCollection(this._condizioniAttivazioneEventoGestionale);
					}
					this._condizioniAttivazioneEventoGestionale = value;
					this.AddChildrenCollection(this._condizioniAttivazioneEventoGestionale);
					this.OnPropertyChanged("CondizioniAttivazioneEventoGestionale");
				}
			}
		}
		
		[DataMemberAttribute()]
		[ExternalRelationAttribute()]
		[MandatoryAttribute()]
		public EventoGestionaleFW EventoGestionale {
			get {
				return this._eventoGestionale;
			}
			// Assigns the field first so the cast below reads the new event, then copies its
			// "Idattmon" property into IdattmonFw8e, whose own notifications fire nested inside
			// this property's pair.
			set {
				if ((object.Equals(value, this._eventoGestionale) != true)) {
					this.OnPropertyChanging("EventoGestionale");
					this._eventoGestionale = value;
					if ((value != null)) {
						this.IdattmonFw8e = ((System.Int16)(((EventoGestionaleFW)(this.EventoGestionale)).GetPropertyValue("Idattmon")));
					}
					else {
						// IdattmonFw8e is a non-nullable short, so clearing the relation sets it
						// to 0 rather than null.
						this.IdattmonFw8e = 0;
					}
					this.OnPropertyChanged("EventoGestionale");
				}
			}
		}
		
		[DataMemberAttribute()]
		[ExternalRelationAttribute()]
		public GruppoFW Gruppo {
			get {
				return this._gruppo;
			}
			set {
				if ((object.Equals(value, this._gruppo) != true)) {
					this.OnPropertyChanging("Gruppo");
					this._gruppo = value;
					if ((value != null)) {
						// Copies the group's "Id" property into IdFw06; the field was assigned
						// first, so this reads the new group.
						this.IdFw06 = ((System.Nullable<int>)(((GruppoFW)(this.Gruppo)).GetPropertyValue("Id")));
					}
					else {
						// Unlike IdattmonFw8e, this key is nullable, so no group means null.
						this.IdFw06 = null;
					}
					this.OnPropertyChanged("Gruppo");
				}
			}
		}
		
		[DataMemberAttribute()]
		[ExternalRelationAttribute()]
		public UtenteFW Utente {
			get {
				return this._utente;
			}
			set {
				if ((object.Equals(value, this._utente) != true)) {
					this.OnPropertyChanging("Utente");
					this._utente = value;
					if ((value != null)) {
						// Copies the user's "Id" property into IdFw07 after the field assignment
						// above; no user gives null.
						this.IdFw07 = ((System.Nullable<int>)(((UtenteFW)(this.Utente)).GetPropertyValue("Id")));
					}
					else {
						this.IdFw07 = null;
					}
					this.OnPropertyChanged("Utente");
				}
			}
		}
		
		/// <summary>
		/// Passes LoadExternal the relation name, the same string as the EventoGestionale property
		/// and Informations.EventoGestionale, together with the key; this method itself never
		/// writes IdattmonFw8e.
		/// </summary>
		public void SetExternal_EventoGestionale_FromKey(EventoGestionaleFW.EventoGestionaleFWKey externalKey) {
			this.LoadExternal("EventoGestionale", externalKey);
		}
		
		/// <summary>
		/// Same as above for Gruppo, the property whose setter fills IdFw06.
		/// </summary>
		public void SetExternal_Gruppo_FromKey(GruppoFW.GruppoFWKey externalKey) {
			this.LoadExternal("Gruppo", externalKey);
		}
		
		/// <summary>
		/// Same as above for Utente, the property whose setter fills IdFw07.
		/// </summary>
		public void SetExternal_Utente_FromKey(UtenteFW.UtenteFWKey externalKey) {
			this.LoadExternal("Utente", externalKey);
		}
		
		/// <summary>
		/// After base.Equals, identity is Id alone plus the added-items check and optional
		/// ExtendEquals; two instances with the same Id but different Descrizione, flags or
		/// relations compare equal.
		/// </summary>
		public override bool Equals(object obj) {
			if ((base.Equals(obj) != true)) {
				return false;
			}
			AttivazioneEventoGestionaleFW other = ((AttivazioneEventoGestionaleFW)(obj));
			if ((object.Equals(this.Id, other.Id) != true)) {
				return false;
			}
			if ((this.CustomEqualityEvaluationForAddedItems(other) != true)) {
				return false;
			}
			ICanExtendEntityEquals<AttivazioneEventoGestionaleFW> me = (this as ICanExtendEntityEquals<AttivazioneEventoGestionaleFW>);
			if ((me == null)) {
				return true;
			}
			return me.ExtendEquals(other);
		}
		
		/// <summary>
		/// An int's hash is the int itself, so Id 42 gives 42 when no extension is present and 42
		/// XOR ExtendGetHashCode() otherwise.
		/// </summary>
		public override int GetHashCode() {
			int hash1 = this.Id.GetHashCode();
			ICanExtendEntityEquals<AttivazioneEventoGestionaleFW> me = (this as ICanExtendEntityEquals<AttivazioneEventoGestionaleFW>);
			if ((me == null)) {
				return hash1;
			}
			return (hash1 ^ me.ExtendGetHashCode());
		}
		
		/// <summary>
		/// Casting to object keeps the null checks from calling this operator again; both null
		/// gives true, and obj null alone gives false.
		/// </summary>
		public static bool operator ==(AttivazioneEventoGestionaleFW obj, AttivazioneEventoGestionaleFW other) {
			if ((((object)(obj)) != null)) {
				return obj.Equals(other);
			}
			return (((object)(other)) == null);
		}
		
		public static bool operator !=(AttivazioneEventoGestionaleFW obj, AttivazioneEventoGestionaleFW other) {
			return (obj == other) == false;
		}
		
		public override IEntityKey CreateKey() {
			return new AttivazioneEventoGestionaleFWKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new AttivazioneEventoGestionaleFWKey(((SolraDex.Alyante.FW_TabelleModulo.AttivazioneEventoGestionaleFW)(currentEntity)));
		}
		
		[DataContractAttribute(IsReference=true)]
		public class AttivazioneEventoGestionaleFWKey : BaseKey {

			private int _id;
		
			public AttivazioneEventoGestionaleFWKey() {
			}
			
			public AttivazioneEventoGestionaleFWKey(SolraDex.Alyante.FW_TabelleModulo.AttivazioneEventoGestionaleFW currentEntity) : 
					base(currentEntity) {
			}

			[DataMemberAttribute()]
			public int Id {
				// An attached key reads Id live from the owning entity; a detached key returns its
				// own field, which is 0 until set.
				get {
					if ((this.EntityOwner != null)) {
						return ((SolraDex.Alyante.FW_TabelleModulo.AttivazioneEventoGestionaleFW)(((BaseEntity)(this.EntityOwner)))).Id;
					}
					return this._id;
				}
				// Stores the value locally and, when attached, also sets the entity's Id, which
				// raises its notifications and changes the value that Equals and GetHashCode use.
				set {
					this._id = value;
					if ((this.EntityOwner != null)) {
						((SolraDex.Alyante.FW_TabelleModulo.AttivazioneEventoGestionaleFW)(((BaseEntity)(this.EntityOwner)))).Id = value;
					}
				}
			}
		}
		
		/// <summary>
		/// Names of every property, including the relation and collection properties, as passed to
		/// change notifications; the relation names also match the strings given to LoadExternal.
		/// </summary>
		public static class Informations {
			
			public const string EntityName = "AttivazioneEventoGestionaleFW";
			
			public const string EntitySetName = "AttivazioneEventoGestionaleFWSet";
			
			public const string Condizione = "Condizione";
			
			public const string Data = "Data";
			
			public const string Descrizione = "Descrizione";
			
			public const string DittaCg18 = "DittaCg18";
			
			public const string FlgEnabled = "FlgEnabled";
			
			public const string FlgLogisactive = "FlgLogisactive";
			
			public const string FlgMsgusr = "FlgMsgusr";
			
			public const string FlgPrivacy = "FlgPrivacy";
			
			public const string Id = "Id";
			
			public const string IdattmonFw8e = "IdattmonFw8e";
			
			public const string IdFw06 = "IdFw06";
			
			public const string IdFw07 = "IdFw07";
			
			public const string Msgcappello = "Msgcappello";
			
			public const string Msgpers = "Msgpers";
			
			public const string Oggettoprs = "Oggettoprs";
			
			public const string CondizioniAttivazioneEventoGestionale = "CondizioniAttivazioneEventoGestionale";
			
			public const string EventoGestionale = "EventoGestionale";
			
			public const string Gruppo = "Gruppo";
			
			public const string Utente = "Utente";
		}
		
		/// <summary>
		/// Table and column names for the scalar properties only: the three relations appear only
		/// through the IdattmonFw8e, IdFw06 and IdFw07 columns, and the condition set has no column
		/// here.
		/// </summary>
		public static class DatabaseInformations {
			
			public const string TableName = "FW8H_MONREGISTRAZ";
			
			public const string Condizione = "FW8H_CONDIZIONE";
			
			public const string Data = "FW8H_DATA";
			
			public const string Descrizione = "FW8H_DESCRIZIONE";
			
			public const string DittaCg18 = "FW8H_DITTA_CG18";
			
			public const string FlgEnabled = "FW8H_FLGENABLED";
			
			public const string FlgLogisactive = "FW8H_FLGLOGISACTIVE";
			
			public const string FlgMsgusr = "FW8H_FLGMSGUSR";
			
			public const string FlgPrivacy = "FW8H_FLGPRIVACY";
			
			public const string Id = "FW8H_ID";
			
			public const string IdattmonFw8e = "FW8H_IDATTMON_FW8E";
			
			public const string IdFw06 = "FW8H_ID_FW06";
			
			public const string IdFw07 = "FW8H_ID_FW07";
			
			public const string Msgcappello = "FW8H_MSGCAPPELLO";
			
			public const string Msgpers = "FW8H_MSGPERS";
			
			public const string Oggettoprs = "FW8H_OGGETTOPRS";
		}
	}
}

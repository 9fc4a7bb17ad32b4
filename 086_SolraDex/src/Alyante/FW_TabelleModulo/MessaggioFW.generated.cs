#pragma warning disable 1591

namespace SolraDex.Alyante.FW_TabelleModulo {
	
	
	/// <summary>
	/// There are no comments for MessaggioFW in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	[global::System.ComponentModel.DataAnnotations.MetadataTypeAttribute(typeof(MessaggioFW.MessaggioFW_Validations))]
	public class MessaggioFW : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<MessaggioFW.MessaggioFWKey> {
		
		private System.DateTime _data;
		
		private System.Nullable<System.DateTime> _datascad;
		
		private byte _flgEliminmitt;
		
		private byte _flgEseguita;
		
		private byte _flgImportante;
		
		private string _grpmittFw06;
		
		private long _id;
		
		private System.Nullable<int> _idcartellaFw8a;
		
		private System.Nullable<int> _idFw07;
		
		private System.Nullable<long> _idmasterFw8b;
		
		private byte _indTipo;
		
		private string _messaggio;
		
		private string _oggetto;
		
		private System.Nullable<long> _previdFw8c;
		
		private string _tpErrmsg;
		
		private System.Nullable<long> _tpIdmsg;
		
		private System.Nullable<int> _tpStatus;
		
		private string _usrmittFw07;
		
		private DestinatarioMessaggioFWSet _destinatariMessaggio;
		
		private CartellaMessaggioFW _cartellaMessaggio;
		
		private UtenteFW _utente;
		
		#region Initialization
		static MessaggioFW() {
				// Registers the nested validations class as metadata with TypeDescriptor so that
				// lookups through TypeDescriptor see it. It runs once, before the type is first
				// used.
				global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(MessaggioFW), typeof(global::SolraDex.Alyante.FW_TabelleModulo.MessaggioFW.MessaggioFW_Validations)), typeof(MessaggioFW));
		}
		#endregion 
		
		/// <summary>
		/// There are no comments for MessaggioFW in the schema.
		/// </summary>
		public MessaggioFW() {
			// The default is 1753-01-01 00:00 with Kind Unspecified, the same on every machine
			// whatever its time zone. The field is written
			// directly, so this default raises no change notification.
			this._data = new System.DateTime(1753, 1, 1, 0, 0, 0);
			// Going through the internal setter means the constructor raises DestinatariMessaggio
			// change notifications and registers the set as a child collection.
			this.DestinatariMessaggio = new DestinatarioMessaggioFWSet(this);
		}
		
		/// <summary>
		/// There are no comments for Data in the schema.
		/// </summary>
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.DateTime Data {
			get {
				return this._data;
			}
			set {
				// DateTime equality compares ticks and ignores Kind. Assigning the same instant
				// with a different Kind counts as unchanged, and the old Kind stays.
				if ((object.Equals(value, this._data) == false)) {
					this.OnPropertyChanging("Data");
					this._data = value;
					this.OnPropertyChanged("Data");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Datascad in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datascad {
			get {
				return this._datascad;
			}
			set {
				// Datascad may stay null. Data, by contrast, is mandatory and non-nullable and
				// gets a fixed default in the constructor.
				if ((object.Equals(value, this._datascad) == false)) {
					this.OnPropertyChanging("Datascad");
					this._datascad = value;
					this.OnPropertyChanged("Datascad");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for FlgEliminmitt in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		public byte FlgEliminmitt {
			get {
				return this._flgEliminmitt;
			}
			set {
				if ((object.Equals(value, this._flgEliminmitt) == false)) {
					this.OnPropertyChanging("FlgEliminmitt");
					this._flgEliminmitt = value;
					this.OnPropertyChanged("FlgEliminmitt");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for FlgEseguita in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public byte FlgEseguita {
			get {
				return this._flgEseguita;
			}
			set {
				if ((object.Equals(value, this._flgEseguita) == false)) {
					this.OnPropertyChanging("FlgEseguita");
					this._flgEseguita = value;
					this.OnPropertyChanged("FlgEseguita");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for FlgImportante in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public byte FlgImportante {
			get {
				return this._flgImportante;
			}
			set {
				if ((object.Equals(value, this._flgImportante) == false)) {
					this.OnPropertyChanging("FlgImportante");
					this._flgImportante = value;
					this.OnPropertyChanged("FlgImportante");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for GrpmittFw06 in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(10)]
		public string GrpmittFw06 {
			get {
				return this._grpmittFw06;
			}
			set {
				if ((object.Equals(value, this._grpmittFw06) == false)) {
					this.OnPropertyChanging("GrpmittFw06");
					this._grpmittFw06 = value;
					this.OnPropertyChanged("GrpmittFw06");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Id in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public long Id {
			get {
				return this._id;
			}
			set {
				if ((object.Equals(value, this._id) == false)) {
					this.OnPropertyChanging("Id");
					this._id = value;
					this.OnPropertyChanged("Id");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for IdcartellaFw8a in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		internal System.Nullable<int> IdcartellaFw8a {
			get {
				return this._idcartellaFw8a;
			}
			// The setter is private, so the folder id changes only through CartellaMessaggio and
			// stays in step with it.
			private set {
				if ((object.Equals(value, this._idcartellaFw8a) == false)) {
					this.OnPropertyChanging("IdcartellaFw8a");
					this._idcartellaFw8a = value;
					this.OnPropertyChanged("IdcartellaFw8a");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for IdFw07 in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		internal System.Nullable<int> IdFw07 {
			get {
				return this._idFw07;
			}
			// The setter is private, so the sender id changes only through Utente. UsrmittFw07 and
			// GrpmittFw06 are plain values that this sync never touches.
			private set {
				if ((object.Equals(value, this._idFw07) == false)) {
					this.OnPropertyChanging("IdFw07");
					this._idFw07 = value;
					this.OnPropertyChanged("IdFw07");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for IdmasterFw8b in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<long> IdmasterFw8b {
			get {
				return this._idmasterFw8b;
			}
			set {
				if ((object.Equals(value, this._idmasterFw8b) == false)) {
					this.OnPropertyChanging("IdmasterFw8b");
					this._idmasterFw8b = value;
					this.OnPropertyChanged("IdmasterFw8b");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for IndTipo in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public byte IndTipo {
			get {
				return this._indTipo;
			}
			set {
				if ((object.Equals(value, this._indTipo) == false)) {
					this.OnPropertyChanging("IndTipo");
					this._indTipo = value;
					this.OnPropertyChanged("IndTipo");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Messaggio in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(-1)]
		public string Messaggio {
			get {
				return this._messaggio;
			}
			set {
				// String equality here is ordinal and case-sensitive, so changing only letter case
				// counts as a change and raises notifications.
				if ((object.Equals(value, this._messaggio) == false)) {
					this.OnPropertyChanging("Messaggio");
					this._messaggio = value;
					this.OnPropertyChanged("Messaggio");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Oggetto in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(200)]
		public string Oggetto {
			get {
				return this._oggetto;
			}
			set {
				if ((object.Equals(value, this._oggetto) == false)) {
					this.OnPropertyChanging("Oggetto");
					this._oggetto = value;
					this.OnPropertyChanged("Oggetto");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for PrevidFw8c in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<long> PrevidFw8c {
			get {
				return this._previdFw8c;
			}
			set {
				if ((object.Equals(value, this._previdFw8c) == false)) {
					this.OnPropertyChanging("PrevidFw8c");
					this._previdFw8c = value;
					this.OnPropertyChanged("PrevidFw8c");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for TpErrmsg in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(1024)]
		public string TpErrmsg {
			get {
				return this._tpErrmsg;
			}
			set {
				if ((object.Equals(value, this._tpErrmsg) == false)) {
					this.OnPropertyChanging("TpErrmsg");
					this._tpErrmsg = value;
					this.OnPropertyChanged("TpErrmsg");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for TpIdmsg in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<long> TpIdmsg {
			get {
				return this._tpIdmsg;
			}
			set {
				if ((object.Equals(value, this._tpIdmsg) == false)) {
					this.OnPropertyChanging("TpIdmsg");
					this._tpIdmsg = value;
					this.OnPropertyChanged("TpIdmsg");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for TpStatus in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		public System.Nullable<int> TpStatus {
			get {
				return this._tpStatus;
			}
			set {
				if ((object.Equals(value, this._tpStatus) == false)) {
					this.OnPropertyChanging("TpStatus");
					this._tpStatus = value;
					this.OnPropertyChanged("TpStatus");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for UsrmittFw07 in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(50)]
		public string UsrmittFw07 {
			get {
				return this._usrmittFw07;
			}
			set {
				if ((object.Equals(value, this._usrmittFw07) == false)) {
					this.OnPropertyChanging("UsrmittFw07");
					this._usrmittFw07 = value;
					this.OnPropertyChanged("UsrmittFw07");
				}
			}
		}
		
		public MessaggioFWKey CurrentKey {
			get {
				// The cast throws InvalidCastException if the key held by the base entity is not a
				// MessaggioFWKey.
				return ((MessaggioFWKey)(((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		/// <summary>
		/// There are no comments for DestinatariMessaggio in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.InternalMultipleRelationAttribute()]
		public DestinatarioMessaggioFWSet DestinatariMessaggio {
			get {
				// This lazy branch covers instances whose constructor did not run, such as those
				// created by DataContractSerializer. Reading the property then has a side effect:
				// it creates a new set and registers it as a child collection.
				if ((this._destinatariMessaggio == null)) {
					this._destinatariMessaggio = new DestinatarioMessaggioFWSet(this);
					this.AddChildrenCollection(this._destinatariMessaggio);
				}
				return this._destinatariMessaggio;
			}
			internal set {
				if ((object.Equals(value, this._destinatariMessaggio) == false)) {
					this.OnPropertyChanging("DestinatariMessaggio");
					// The old set is unregistered before the new one is registered, so only one
					// recipient set is tracked as a child at a time.
					if ((this._destinatariMessaggio != null)) {
						this.RemoveChildrenCollection(this._destinatariMessaggio);
					}
					this._destinatariMessaggio = value;
					this.AddChildrenCollection(this._destinatariMessaggio);
					this.OnPropertyChanged("DestinatariMessaggio");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for CartellaMessaggio in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
		public CartellaMessaggioFW CartellaMessaggio {
			get {
				return this._cartellaMessaggio;
			}
			set {
				if ((object.Equals(value, this._cartellaMessaggio) == false)) {
					this.OnPropertyChanging("CartellaMessaggio");
					this._cartellaMessaggio = value;
					if ((value != null)) {
						// The cast needs a boxed int from GetPropertyValue. Clearing this relation
						// sets the id to null, since IdcartellaFw8a is nullable. This differs from
						// MessaggioEventoGestionaleFW, where a cleared relation gives 0.
						this.IdcartellaFw8a = ((int)(this.CartellaMessaggio.GetPropertyValue("Idcartella")));
					}
					else {
						this.IdcartellaFw8a = null;
					}
					this.OnPropertyChanged("CartellaMessaggio");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Utente in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
		public UtenteFW Utente {
			get {
				return this._utente;
			}
			set {
				if ((object.Equals(value, this._utente) == false)) {
					this.OnPropertyChanging("Utente");
					this._utente = value;
					if ((value != null)) {
						// The user id is unboxed as int, while this message's own Id is long. A
						// boxed long here throws InvalidCastException. Clearing Utente sets IdFw07
						// to null.
						this.IdFw07 = ((int)(this.Utente.GetPropertyValue("Id")));
					}
					else {
						this.IdFw07 = null;
					}
					this.OnPropertyChanged("Utente");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for SetExternal_CartellaMessaggio_FromKey in the schema.
		/// </summary>
		public void SetExternal_CartellaMessaggio_FromKey(CartellaMessaggioFW.CartellaMessaggioFWKey externalKey) {
			// The name passed is the relation property name, as in Informations.CartellaMessaggio,
			// and must be renamed together with it.
			this.LoadExternal("CartellaMessaggio", externalKey);
		}
		
		/// <summary>
		/// There are no comments for SetExternal_Utente_FromKey in the schema.
		/// </summary>
		public void SetExternal_Utente_FromKey(UtenteFW.UtenteFWKey externalKey) {
			// The name passed is the relation property name, as in Informations.Utente, and must
			// be renamed together with it.
			this.LoadExternal("Utente", externalKey);
		}
		
		/// <summary>
		/// There are no comments for Equals in the schema.
		/// </summary>
		public override bool Equals(object obj) {
			if ((base.Equals(obj) == false)) {
				return false;
			}
			// The cast assumes that a true result from base.Equals means obj is a MessaggioFW. Any
			// other type throws InvalidCastException here.
			MessaggioFW cur = ((MessaggioFW)(obj));
			// Identity is the Id key only. Text, dates, flags, folder, sender and recipients do
			// not take part.
			if ((object.Equals(this.Id, cur.Id) == false)) {
				return false;
			}
			if ((this.CustomEqualityEvaluationForAddedItems(cur) == false)) {
				return false;
			}
			// A partial class can add its own equality rule by implementing
			// ICanExtendEntityEquals. When none is implemented, an equal Id is enough.
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioFW> extendable = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioFW>);
			if ((extendable == null)) {
				return true;
			}
			return extendable.ExtendEquals(cur);
		}
		
		/// <summary>
		/// There are no comments for GetHashCode in the schema.
		/// </summary>
		public override int GetHashCode() {
			// long.GetHashCode XORs the high and low 32 bits. Id 4294967297 (high 1, low 1)
			// therefore hashes to 0, the same as Id 0. Id has a public setter, so changing it
			// while the entity is in a hash set or is a dictionary key loses the entry.
			int retValue = this.Id.GetHashCode();
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioFW> extendable = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioFW>);
			if ((extendable == null)) {
				return retValue;
			}
			// ExtendGetHashCode must agree with ExtendEquals, or equal messages can hash
			// differently.
			return (retValue ^ extendable.ExtendGetHashCode());
		}
		
		/// <summary>
		/// There are no comments for op_Equality in the schema.
		/// </summary>
		public static bool operator == (MessaggioFW obj, MessaggioFW other) {
			// The casts to object keep this operator from calling itself. null == null gives true,
			// and null on one side only gives false.
			if (((object)(obj) != null)) {
				return obj.Equals(other);
			}
			return ((object)(other) == null);
		}
		
		/// <summary>
		/// There are no comments for op_Inequality in the schema.
		/// </summary>
		public static bool operator != (MessaggioFW obj, MessaggioFW other) {
			return (obj == other) == false;
		}
		
		/// <summary>
		/// There are no comments for CreateKey in the schema.
		/// </summary>
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey() {
			return new MessaggioFWKey();
		}
		
		/// <summary>
		/// There are no comments for CreateKey in the schema.
		/// </summary>
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity) {
			// The cast throws InvalidCastException if currentEntity is not a MessaggioFW.
			return new MessaggioFWKey(((MessaggioFW)(currentEntity)));
		}
		
		#region Metadata
		
		/// <summary>
		/// There are no comments for MessaggioFW_Validations in the schema.
		/// </summary>
		public class MessaggioFW_Validations {
		}
		#endregion
		
		/// <summary>
		/// There are no comments for MessaggioFWKey in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		public class MessaggioFWKey : global::SolraDex.AlyCE.DomainModel.BaseKey {
			
			private long _id;
			
			/// <summary>
			/// There are no comments for MessaggioFWKey in the schema.
			/// </summary>
			public MessaggioFWKey() {
			}
			
			/// <summary>
			/// There are no comments for MessaggioFWKey in the schema.
			/// </summary>
			public MessaggioFWKey(MessaggioFW currentEntity) : 
					base(currentEntity) {
			}
			
			/// <summary>
			/// There are no comments for Id in the schema.
			/// </summary>
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public long Id {
				get {
					// While an owner is set, the key reads the entity's live Id and ignores its
					// own backing field.
					if ((base.EntityOwner != null)) {
						return ((MessaggioFW)(base.EntityOwner)).Id;
					}
					return this._id;
				}
				set {
					// Writes go to both the backing field and the owner. A detached key keeps the
					// last value set through it, not later changes made on the entity.
					this._id = value;
					if ((base.EntityOwner != null)) {
						((MessaggioFW)(base.EntityOwner)).Id = value;
					}
				}
			}
		}
		
		/// <summary>
		/// Database table and column names.
		/// </summary>
		public static class DatabaseInformations {
			
			/// <summary>
			/// There are no comments for TableName in the schema.
			/// </summary>
			public const string TableName = "FW8B_MESSAGGI";
			
			/// <summary>
			/// There are no comments for Property Data in the schema.
			/// </summary>
			public const string Data = "FW8B_DATA";
			
			/// <summary>
			/// There are no comments for Property Datascad in the schema.
			/// </summary>
			public const string Datascad = "FW8B_DATASCAD";
			
			/// <summary>
			/// There are no comments for Property FlgEliminmitt in the schema.
			/// </summary>
			public const string FlgEliminmitt = "FW8B_FLGELIMINMITT";
			
			/// <summary>
			/// There are no comments for Property FlgEseguita in the schema.
			/// </summary>
			public const string FlgEseguita = "FW8B_FLGESEGUITA";
			
			/// <summary>
			/// There are no comments for Property FlgImportante in the schema.
			/// </summary>
			public const string FlgImportante = "FW8B_FLGIMPORTANTE";
			
			/// <summary>
			/// There are no comments for Property GrpmittFw06 in the schema.
			/// </summary>
			public const string GrpmittFw06 = "FW8B_GRPMITT_FW06";
			
			/// <summary>
			/// There are no comments for Property Id in the schema.
			/// </summary>
			public const string Id = "FW8B_ID";
			
			/// <summary>
			/// There are no comments for Property IdcartellaFw8a in the schema.
			/// </summary>
			public const string IdcartellaFw8a = "FW8B_IDCARTELLA_FW8A";
			
			/// <summary>
			/// There are no comments for Property IdFw07 in the schema.
			/// </summary>
			public const string IdFw07 = "FW8B_ID_FW07";
			
			/// <summary>
			/// There are no comments for Property IdmasterFw8b in the schema.
			/// </summary>
			public const string IdmasterFw8b = "FW8B_IDMASTER_FW8B";
			
			/// <summary>
			/// There are no comments for Property IndTipo in the schema.
			/// </summary>
			public const string IndTipo = "FW8B_INDTIPO";
			
			/// <summary>
			/// There are no comments for Property Messaggio in the schema.
			/// </summary>
			public const string Messaggio = "FW8B_MESSAGGIO";
			
			/// <summary>
			/// There are no comments for Property Oggetto in the schema.
			/// </summary>
			public const string Oggetto = "FW8B_OGGETTO";
			
			/// <summary>
			/// There are no comments for Property PrevidFw8c in the schema.
			/// </summary>
			public const string PrevidFw8c = "FW8B_PREVID_FW8C";
			
			/// <summary>
			/// There are no comments for Property TpErrmsg in the schema.
			/// </summary>
			public const string TpErrmsg = "FW8B_TP_ERRMSG";
			
			/// <summary>
			/// There are no comments for Property TpIdmsg in the schema.
			/// </summary>
			public const string TpIdmsg = "FW8B_TP_IDMSG";
			
			/// <summary>
			/// There are no comments for Property TpStatus in the schema.
			/// </summary>
			public const string TpStatus = "FW8B_TP_STATUS";
			
			/// <summary>
			/// There are no comments for Property UsrmittFw07 in the schema.
			/// </summary>
			public const string UsrmittFw07 = "FW8B_USRMITT_FW07";
		}
		
		/// <summary>
		/// Entity and property names.
		/// </summary>
		public static class Informations {
						
			/// <summary>
			/// There are no comments for EntityName in the schema.
			/// </summary>
			public const string EntityName = "MessaggioFW";
			
			/// <summary>
			/// There are no comments for EntitySetName in the schema.
			/// </summary>
			public const string EntitySetName = "MessaggioFWSet";
			
			/// <summary>
			/// There are no comments for Property Data in the schema.
			/// </summary>
			public const string Data = "Data";
			
			/// <summary>
			/// There are no comments for Property Datascad in the schema.
			/// </summary>
			public const string Datascad = "Datascad";
			
			/// <summary>
			/// There are no comments for Property FlgEliminmitt in the schema.
			/// </summary>
			public const string FlgEliminmitt = "FlgEliminmitt";
			
			/// <summary>
			/// There are no comments for Property FlgEseguita in the schema.
			/// </summary>
			public const string FlgEseguita = "FlgEseguita";
			
			/// <summary>
			/// There are no comments for Property FlgImportante in the schema.
			/// </summary>
			public const string FlgImportante = "FlgImportante";
			
			/// <summary>
			/// There are no comments for Property GrpmittFw06 in the schema.
			/// </summary>
			public const string GrpmittFw06 = "GrpmittFw06";
			
			/// <summary>
			/// There are no comments for Property Id in the schema.
			/// </summary>
			public const string Id = "Id";
			
			/// <summary>
			/// There are no comments for Property IdcartellaFw8a in the schema.
			/// </summary>
			public const string IdcartellaFw8a = "IdcartellaFw8a";
			
			/// <summary>
			/// There are no comments for Property IdFw07 in the schema.
			/// </summary>
			public const string IdFw07 = "IdFw07";
			
			/// <summary>
			/// There are no comments for Property IdmasterFw8b in the schema.
			/// </summary>
			public const string IdmasterFw8b = "IdmasterFw8b";
			
			/// <summary>
			/// There are no comments for Property IndTipo in the schema.
			/// </summary>
			public const string IndTipo = "IndTipo";
			
			/// <summary>
			/// There are no comments for Property Messaggio in the schema.
			/// </summary>
			public const string Messaggio = "Messaggio";
			
			/// <summary>
			/// There are no comments for Property Oggetto in the schema.
			/// </summary>
			public const string Oggetto = "Oggetto";
			
			/// <summary>
			/// There are no comments for Property PrevidFw8c in the schema.
			/// </summary>
			public const string PrevidFw8c = "PrevidFw8c";
			
			/// <summary>
			/// There are no comments for Property TpErrmsg in the schema.
			/// </summary>
			public const string TpErrmsg = "TpErrmsg";
			
			/// <summary>
			/// There are no comments for Property TpIdmsg in the schema.
			/// </summary>
			public const string TpIdmsg = "TpIdmsg";
			
			/// <summary>
			/// There are no comments for Property TpStatus in the schema.
			/// </summary>
			public const string TpStatus = "TpStatus";
			
			/// <summary>
			/// There are no comments for Property UsrmittFw07 in the schema.
			/// </summary>
			public const string UsrmittFw07 = "UsrmittFw07";
			
			/// <summary>
			/// There are no comments for Property DestinatariMessaggio in the schema.
			/// </summary>
			public const string DestinatariMessaggio = "DestinatariMessaggio";
			
			/// <summary>
			/// There are no comments for Property CartellaMessaggio in the schema.
			/// </summary>
			public const string CartellaMessaggio = "CartellaMessaggio";
			
			/// <summary>
			/// There are no comments for Property Utente in the schema.
			/// </summary>
			public const string Utente = "Utente";
		}
	}
}
#pragma warning restore 1591

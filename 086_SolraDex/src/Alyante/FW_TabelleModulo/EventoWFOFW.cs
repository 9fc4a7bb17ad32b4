/*
 * Represents one row of the table named in DatabaseInformations.TableName as a change-notifying
 * entity with scalar fields, a child set CondizioniWFO and a mandatory reference EventoGestionale.
 * Every setter raises OnPropertyChanging and OnPropertyChanged only when object.Equals sees a
 * different value. Setting EventoGestionale copies that entity's Idattmon value into the
 * private-set IdFw8e, or 0 when cleared, so the column follows the reference. Equality, hashing
 * and the nested key class all rest on Id.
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
	[MetadataType(typeof(EventoWFOFW_Validations))]
	public partial class EventoWFOFW : BaseEntity, IEntityWithTypedKey<EventoWFOFW.EventoWFOFWKey> {
		
		private string _descr;
		
		private string _entita;
		
		private int _id;
		
		private short _idFw8e;
		
		private string _nomewfo;
		
		private CondizioneWFOFWSet _condizioniWFO;
		
		private EventoGestionaleFW _eventoGestionale;
		
		static EventoWFOFW() {
			// Runs once before first use and attaches EventoWFOFW_Validations as a metadata
			// source, so TypeDescriptor lookups such as DataAnnotations validation also see the
			// attributes declared there.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(EventoWFOFW), typeof(EventoWFOFW_Validations)), typeof(EventoWFOFW));
		}
		
		/// <summary>
		/// Hook for another part of the partial class; it runs last in the constructor, after
		/// CondizioniWFO exists, and does nothing if not implemented.
		/// </summary>
		partial void OnInitialization();
		
		/// <summary>Initializes a new instance of EventoWFOFW</summary>
		public EventoWFOFW() : 
				base() {
			// Assigned through the setter, not the field: the field is still null, so the setter
			// registers the set with AddChildrenCollection and raises the notifications.
			this.CondizioniWFO = new CondizioneWFOFWSet(this);
			this.OnInitialization();
		}
		
		[MandatoryAttribute()]
		[MaxTextLengthAttribute(300)]
		[DataMember()]
		public string Descr {
			get {
				return this._descr;
			}
			set {
				// object.Equals compares strings by value, so assigning equal text, or null over
				// null, raises no notification.
				if ((object.Equals(value, this._descr) != true)) {
					this.OnPropertyChanging("Descr");
					this._descr = value;
					this.OnPropertyChanged("Descr");
				}
			}
		}
		[MandatoryAttribute()]
		[MaxTextLengthAttribute(100)]
		[DataMember()]
		public string Entita {
			get {
				return this._entita;
			}
			set {
				if ((object.Equals(value, this._entita) != true)) {
					this.OnPropertyChanging("Entita");
					this._entita = value;
					this.OnPropertyChanged("Entita");
				}
			}
		}
		
		[DataMember()]
		[WellFormedNumberAttribute(10, 0)]
		[MandatoryAttribute()]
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
		
		[DataMember()]
		[MandatoryAttribute()]
		internal short IdFw8e {
			get {
				return this._idFw8e;
			}
			// Outside this class the value changes only by assigning EventoGestionale.
			private set {
				if ((object.Equals(value, this._idFw8e) != true)) {
					this.OnPropertyChanging("IdFw8e");
					this._idFw8e = value;
					this.OnPropertyChanged("IdFw8e");
				}
			}
		}
		
		[DataMember()]
		[MaxTextLengthAttribute(200)]
		[MandatoryAttribute()]
		public string Nomewfo {
			get {
				return this._nomewfo;
			}
			set {
				if ((object.Equals(value, this._nomewfo) != true)) {
					this.OnPropertyChanging("Nomewfo");
					this._nomewfo = value;
					this.OnPropertyChanged("Nomewfo");
				}
			}
		}
		
		public EventoWFOFWKey CurrentKey {
			get {
				// The cast holds as long as the key comes from the CreateKey overrides below, both
				// of which build an EventoWFOFWKey.
				return ((EventoWFOFWKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		[DataMember()]
		[InternalMultipleRelation()]
		public CondizioneWFOFWSet CondizioniWFO {
			get {
				// If the object was built without the constructor, the field is null, and the
				// getter creates and registers the set the way the constructor does.
				if ((this._condizioniWFO == null)) {
					this._condizioniWFO = new CondizioneWFOFWSet(this);
					this.AddChildrenCollection(this._condizioniWFO);
				}
				return this._condizioniWFO;
			}
			internal set {
				if ((object.Equals(value, this._condizioniWFO) != true)) {
					this.OnPropertyChanging("CondizioniWFO");
					// The old set is unregistered before the swap, so only the current one stays
					// registered.
					if ((this._condizioniWFO != null)) {
						this.RemoveChildrenCollection(this._condizioniWFO);
					}
					this._condizioniWFO = value;
					this.AddChildrenCollection(this._condizioniWFO);
					this.OnPropertyChanged("CondizioniWFO");
				}
			}
		}
		
		[DataMember()]
		[ExternalRelation()]
		[MandatoryAttribute()]
		public EventoGestionaleFW EventoGestionale {
			get {
				return this._eventoGestionale;
			}
			set {
				if ((object.Equals(value, this._eventoGestionale) != true)) {
					this.OnPropertyChanging("EventoGestionale");
					this._eventoGestionale = value;
					if ((value != null)) {
						// If GetPropertyValue hands back a boxed value, the (short) cast needs
						// exactly a boxed short. These IdFw8e notifications fire between the
						// Changing and Changed notifications for EventoGestionale, and a null
						// reference stores 0 instead.
						this.IdFw8e = ((short)(this.EventoGestionale.GetPropertyValue("Idattmon")));
					}
					else {
						this.IdFw8e = 0;
					}
					this.OnPropertyChanged("EventoGestionale");
				}
			}
		}
		
		public void SetExternal_EventoGestionale_FromKey(EventoGestionaleFW.EventoGestionaleFWKey externalKey) {
			// The literal must match the property name, the same text as
			// Informations.EventoGestionale.
			this.LoadExternal("EventoGestionale", externalKey);
		}
		
		public override bool Equals(object obj) {
			// The cast below relies on base.Equals having rejected any obj that is not an
			// EventoWFOFW.
			if ((base.Equals(obj) != true)) {
				return false;
			}
			EventoWFOFW x = ((EventoWFOFW)(obj));
			if ((object.Equals(this.Id, x.Id) != true)) {
				return false;
			}
			if ((base.CustomEqualityEvaluationForAddedItems(x) != true)) {
				return false;
			}
			ICanExtendEntityEquals<EventoWFOFW> extended = (this as ICanExtendEntityEquals<EventoWFOFW>);
			if ((extended == null)) {
				return true;
			}
			return extended.ExtendEquals(x);
		}
		
		public override int GetHashCode() {
			// Id 42 hashes to 42, and with an extension hash of 5 the result is 42 ^ 5 = 47.
			// Changing Id changes the hash of an entity already stored in a hash-based collection.
			int result = this.Id.GetHashCode();
			ICanExtendEntityEquals<EventoWFOFW> extended = (this as ICanExtendEntityEquals<EventoWFOFW>);
			if ((extended == null)) {
				return result;
			}
			return (result ^ extended.ExtendGetHashCode());
		}
		
		public static bool operator ==(EventoWFOFW obj, EventoWFOFW other) {
			// Casting to object compares references without recursing into this operator: two
			// nulls are equal, null against non-null is not, and otherwise Equals decides.
			if ((( object )(obj) != null)) {
				return obj.Equals(other);
			}
			return (( object )(other) == null);
		}
		
		public static bool operator !=(EventoWFOFW obj, EventoWFOFW other) {
			return (obj == other) != true;
		}
		
		public override IEntityKey CreateKey() {
			return new EventoWFOFWKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity) {
			return new EventoWFOFWKey(((EventoWFOFW)(currentEntity)));
		}
		
		/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
		[DataContract(IsReference=true)]
		public class EventoWFOFWKey : BaseKey {
			
			private int _id;
			
			public EventoWFOFWKey() : 
					base() {
			}
			
			public EventoWFOFWKey(EventoWFOFW currentEntity) : 
					base(currentEntity) {
			}
			
			[DataMember()]
			public int Id {
				get {
					// A bound key reads the owner's live Id, while an unbound one returns its own
					// field.
					if ((this.EntityOwner != null)) {
						return ((EventoWFOFW)(this.EntityOwner)).Id;
					}
					return this._id;
				}
				set {
					// When bound, the value is also written to the owner, which raises its Id
					// notifications if the value differs.
					this._id = value;
					if ((this.EntityOwner != null)) {
						((EventoWFOFW)(this.EntityOwner)).Id = value;
					}
				}
			}
		}
	}
}

#region " "


namespace SolraDex.Alyante.FW_TabelleModulo {
	
	
	/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
	public partial class EventoWFOFW {
		
		/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
		public static partial class DatabaseInformations {
			
			/// <summary>FW8W_EVENTIWFO</summary>
			public const string TableName = "FW8W_EVENTIWFO";
			
			/// <summary>FW8W_DESCR</summary>
			public const string Descr = "FW8W_DESCR";
			
			/// <summary>FW8W_ENTITA</summary>
			public const string Entita = "FW8W_ENTITA";
			
			/// <summary>FW8W_ID</summary>
			public const string Id = "FW8W_ID";
			
			/// <summary>FW8W_ID_FW8E</summary>
			public const string IdFw8e = "FW8W_ID_FW8E";
			
			/// <summary>FW8W_NOMEWFO</summary>
			public const string Nomewfo = "FW8W_NOMEWFO";
		}
		
		/// <summary>Non modificare questa classe! Se si desiderano modifiche... vanno fatte nella controparte "Partial".</summary>
		public static partial class Informations {
			
			/// <summary>EventoWFOFW</summary>
			public const string EntityName = "EventoWFOFW";
			
			/// <summary>EventoWFOFWSet</summary>
			public const string EntitySetName = "EventoWFOFWSet";
			
			/// <summary>Descr</summary>
			public const string Descr = "Descr";
			
			/// <summary>Entita</summary>
			public const string Entita = "Entita";
			
			/// <summary>Id</summary>
			public const string Id = "Id";
			
			/// <summary>IdFw8e</summary>
			public const string IdFw8e = "IdFw8e";
			
			/// <summary>Nomewfo</summary>
			public const string Nomewfo = "Nomewfo";
			
			/// <summary>CondizioniWFO</summary>
			public const string CondizioniWFO = "CondizioniWFO";
			
			/// <summary>EventoGestionale</summary>
			public const string EventoGestionale = "EventoGestionale";
		}
	}
}

#endregion
#pragma warning restore 1591

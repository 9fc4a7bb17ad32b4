#pragma warning disable 1591

namespace SolraDex.Alyante.FW_TabelleModulo {
	
	
	/// <summary>
	/// There are no comments for MessaggioEventoGestionaleFW in the schema.
	/// </summary>
	[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	[global::System.ComponentModel.DataAnnotations.MetadataTypeAttribute(typeof(MessaggioEventoGestionaleFW.MessaggioEventoGestionaleFW_Validations))]
	public class MessaggioEventoGestionaleFW : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<MessaggioEventoGestionaleFW.MessaggioEventoGestionaleFWKey> {
		
		private System.Nullable<decimal> _dittaCg18;
		
		private byte _flgStdprs;
		
		private short _idattmonFw8e;
		
		private long _idmess;
		
		private byte _indRiep;
		
		private string _params;
		
		private int _prog;
		
		private EventoGestionaleFW _eventoGestionale;
		
		private MessaggioFW _messaggio;
		
		#region Initialization
		static MessaggioEventoGestionaleFW() {
				// Registers the nested validations class as metadata with TypeDescriptor. Without
				// this provider, lookups through TypeDescriptor do not see MetadataTypeAttribute.
				// It runs once, before the type is first used.
				global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(MessaggioEventoGestionaleFW), typeof(global::SolraDex.Alyante.FW_TabelleModulo.MessaggioEventoGestionaleFW.MessaggioEventoGestionaleFW_Validations)), typeof(MessaggioEventoGestionaleFW));
		}
		#endregion 
		
		/// <summary>
		/// There are no comments for MessaggioEventoGestionaleFW in the schema.
		/// </summary>
		public MessaggioEventoGestionaleFW() {
		}
		
		/// <summary>
		/// There are no comments for DittaCg18 in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(5, 0)]
		public System.Nullable<decimal> DittaCg18 {
			get {
				return this._dittaCg18;
			}
			set {
				// object.Equals compares the boxed values. When the value is unchanged, nothing is
				// stored and no notification fires. For decimal this treats 1.0 and 1.00 as equal,
				// so assigning 1.00 over 1.0 keeps the old scale.
				if ((object.Equals(value, this._dittaCg18) == false)) {
					// Changing is raised before the field is written and Changed after it, so
					// handlers read the old value and then the new one. Every setter here keeps
					// this order.
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for FlgStdprs in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.FlagAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public byte FlgStdprs {
			get {
				return this._flgStdprs;
			}
			set {
				if ((object.Equals(value, this._flgStdprs) == false)) {
					this.OnPropertyChanging("FlgStdprs");
					this._flgStdprs = value;
					this.OnPropertyChanged("FlgStdprs");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for IdattmonFw8e in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		internal short IdattmonFw8e {
			get {
				return this._idattmonFw8e;
			}
			// The setter is private, so the value is written only from the EventoGestionale setter
			// and always follows the related object.
			private set {
				if ((object.Equals(value, this._idattmonFw8e) == false)) {
					this.OnPropertyChanging("IdattmonFw8e");
					this._idattmonFw8e = value;
					this.OnPropertyChanged("IdattmonFw8e");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Idmess in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public long Idmess {
			get {
				return this._idmess;
			}
			set {
				if ((object.Equals(value, this._idmess) == false)) {
					this.OnPropertyChanging("Idmess");
					this._idmess = value;
					this.OnPropertyChanged("Idmess");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for IndRiep in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		public byte IndRiep {
			get {
				return this._indRiep;
			}
			set {
				if ((object.Equals(value, this._indRiep) == false)) {
					this.OnPropertyChanging("IndRiep");
					this._indRiep = value;
					this.OnPropertyChanged("IndRiep");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Params in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MaxTextLengthAttribute(500)]
		public string Params {
			get {
				return this._params;
			}
			set {
				if ((object.Equals(value, this._params) == false)) {
					this.OnPropertyChanging("Params");
					this._params = value;
					this.OnPropertyChanged("Params");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Prog in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute(10, 0)]
		public int Prog {
			get {
				return this._prog;
			}
			set {
				if ((object.Equals(value, this._prog) == false)) {
					this.OnPropertyChanging("Prog");
					this._prog = value;
					this.OnPropertyChanged("Prog");
				}
			}
		}
		
		public MessaggioEventoGestionaleFWKey CurrentKey {
			get {
				return ((MessaggioEventoGestionaleFWKey)(((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		/// <summary>
		/// There are no comments for EventoGestionale in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
		public EventoGestionaleFW EventoGestionale {
			get {
				return this._eventoGestionale;
			}
			set {
				if ((object.Equals(value, this._eventoGestionale) == false)) {
					this.OnPropertyChanging("EventoGestionale");
					this._eventoGestionale = value;
					// The field already holds the new event at this point. Handlers of the
					// IdattmonFw8e notifications therefore see the new EventoGestionale, but
					// PropertyChanged for EventoGestionale fires only after the id has been
					// synced.
					if ((value != null)) {
						// The unboxing cast needs GetPropertyValue to return a boxed short. A
						// boxed int or long holding the same number throws InvalidCastException.
						this.IdattmonFw8e = ((short)(this.EventoGestionale.GetPropertyValue("Idattmon")));
					}
					else {
						// Clearing the event resets the id to 0, not null, because IdattmonFw8e is
						// a non-nullable short.
						this.IdattmonFw8e = 0;
					}
					this.OnPropertyChanged("EventoGestionale");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for Messaggio in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataMemberAttribute()]
		[global::SolraDex.AlyCE.DomainModel.Validations.MandatoryAttribute()]
		[global::SolraDex.AlyCE.DomainModel.ExternalRelationAttribute()]
		public MessaggioFW Messaggio {
			get {
				return this._messaggio;
			}
			set {
				if ((object.Equals(value, this._messaggio) == false)) {
					this.OnPropertyChanging("Messaggio");
					this._messaggio = value;
					if ((value != null)) {
						// The cast needs a boxed long from GetPropertyValue. Assigning Messaggio
						// overwrites any Idmess set directly, and Idmess is half of the key, so
						// the key moves too. Setting Idmess by itself never updates Messaggio.
						this.Idmess = ((long)(this.Messaggio.GetPropertyValue("Id")));
					}
					else {
						// Removing the message resets the key part Idmess to 0.
						this.Idmess = 0;
					}
					this.OnPropertyChanged("Messaggio");
				}
			}
		}
		
		/// <summary>
		/// There are no comments for SetExternal_EventoGestionale_FromKey in the schema.
		/// </summary>
		public void SetExternal_EventoGestionale_FromKey(EventoGestionaleFW.EventoGestionaleFWKey externalKey) {
			// The name passed is the relation property name, as in Informations.EventoGestionale.
			// Renaming the property means changing this string as well.
			this.LoadExternal("EventoGestionale", externalKey);
		}
		
		/// <summary>
		/// There are no comments for SetExternal_Messaggio_FromKey in the schema.
		/// </summary>
		public void SetExternal_Messaggio_FromKey(MessaggioFW.MessaggioFWKey externalKey) {
			// The name passed is the relation property name, as in Informations.Messaggio, and
			// must be renamed together with it.
			this.LoadExternal("Messaggio", externalKey);
		}
		
		/// <summary>
		/// There are no comments for Equals in the schema.
		/// </summary>
		public override bool Equals(object obj) {
			if ((base.Equals(obj) == false)) {
				return false;
			}
			// The cast assumes that a true result from base.Equals means obj is of this type. Any
			// other type throws InvalidCastException here.
			MessaggioEventoGestionaleFW cur = ((MessaggioEventoGestionaleFW)(obj));
			// Identity rests only on the key fields Idmess and Prog. All other columns are
			// ignored.
			if (((object.Equals(this.Idmess, cur.Idmess) == false) || (object.Equals(this.Prog, cur.Prog) == false))) {
				return false;
			}
			if ((this.CustomEqualityEvaluationForAddedItems(cur) == false)) {
				return false;
			}
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioEventoGestionaleFW> extendable = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioEventoGestionaleFW>);
			if ((extendable == null)) {
				return true;
			}
			return extendable.ExtendEquals(cur);
		}
		
		/// <summary>
		/// There are no comments for GetHashCode in the schema.
		/// </summary>
		public override int GetHashCode() {
			// XOR of the two key parts collides easily. Idmess 1 with Prog 2 and Idmess 2 with
			// Prog 1 both hash to 3, and equal values such as 5 and 5 hash to 0. The hash follows
			// mutable key fields, so changing Idmess, Prog or Messaggio loses an entity that sits
			// in a hash set or is used as a dictionary key.
			int retValue = ((this.Idmess.GetHashCode() ^ this.Prog.GetHashCode()));
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioEventoGestionaleFW> extendable = (this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<MessaggioEventoGestionaleFW>);
			if ((extendable == null)) {
				return retValue;
			}
			// ExtendGetHashCode must agree with ExtendEquals, or equal entities can hash
			// differently.
			return (retValue ^ extendable.ExtendGetHashCode());
		}
		
		/// <summary>
		/// There are no comments for op_Equality in the schema.
		/// </summary>
		public static bool operator == (MessaggioEventoGestionaleFW obj, MessaggioEventoGestionaleFW other) {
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
		public static bool operator != (MessaggioEventoGestionaleFW obj, MessaggioEventoGestionaleFW other) {
			return (obj == other) == false;
		}
		
		/// <summary>
		/// There are no comments for CreateKey in the schema.
		/// </summary>
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey() {
			return new MessaggioEventoGestionaleFWKey();
		}
		
		/// <summary>
		/// There are no comments for CreateKey in the schema.
		/// </summary>
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity) {
			// The cast throws InvalidCastException if currentEntity is a different entity type.
			return new MessaggioEventoGestionaleFWKey(((MessaggioEventoGestionaleFW)(currentEntity)));
		}
		
		#region Metadata
		
		/// <summary>
		/// There are no comments for MessaggioEventoGestionaleFW_Validations in the schema.
		/// </summary>
		public class MessaggioEventoGestionaleFW_Validations {
		}
		#endregion
		
		/// <summary>
		/// There are no comments for MessaggioEventoGestionaleFWKey in the schema.
		/// </summary>
		[global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		public class MessaggioEventoGestionaleFWKey : global::SolraDex.AlyCE.DomainModel.BaseKey {
			
			private long _idmess;
			
			private int _prog;
			
			/// <summary>
			/// There are no comments for MessaggioEventoGestionaleFWKey in the schema.
			/// </summary>
			public MessaggioEventoGestionaleFWKey() {
			}
			
			/// <summary>
			/// There are no comments for MessaggioEventoGestionaleFWKey in the schema.
			/// </summary>
			public MessaggioEventoGestionaleFWKey(MessaggioEventoGestionaleFW currentEntity) : 
					base(currentEntity) {
			}
			
			/// <summary>
			/// There are no comments for Idmess in the schema.
			/// </summary>
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public long Idmess {
				get {
					// While an owner is set, the key reads the live entity value and ignores its
					// own backing field.
					if ((base.EntityOwner != null)) {
						return ((MessaggioEventoGestionaleFW)(base.EntityOwner)).Idmess;
					}
					return this._idmess;
				}
				set {
					// Writes go to both the backing field and the owner. A key therefore keeps the
					// last value set through it, not values set later on the entity.
					this._idmess = value;
					if ((base.EntityOwner != null)) {
						((MessaggioEventoGestionaleFW)(base.EntityOwner)).Idmess = value;
					}
				}
			}
			
			/// <summary>
			/// There are no comments for Prog in the schema.
			/// </summary>
			[global::System.Runtime.Serialization.DataMemberAttribute()]
			public int Prog {
				get {
					if ((base.EntityOwner != null)) {
						return ((MessaggioEventoGestionaleFW)(base.EntityOwner)).Prog;
					}
					return this._prog;
				}
				set {
					this._prog = value;
					if ((base.EntityOwner != null)) {
						((MessaggioEventoGestionaleFW)(base.EntityOwner)).Prog = value;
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
			public const string TableName = "FW8Q_MESSPRG";
			
			/// <summary>
			/// There are no comments for Property DittaCg18 in the schema.
			/// </summary>
			public const string DittaCg18 = "FW8Q_DITTA_CG18";
			
			/// <summary>
			/// There are no comments for Property FlgStdprs in the schema.
			/// </summary>
			public const string FlgStdprs = "FW8Q_FLGSTDPRS";
			
			/// <summary>
			/// There are no comments for Property IdattmonFw8e in the schema.
			/// </summary>
			public const string IdattmonFw8e = "FW8Q_IDATTMON_FW8E";
			
			/// <summary>
			/// There are no comments for Property Idmess in the schema.
			/// </summary>
			public const string Idmess = "FW8Q_IDMESS";
			
			/// <summary>
			/// There are no comments for Property IndRiep in the schema.
			/// </summary>
			public const string IndRiep = "FW8Q_INDRIEP";
			
			/// <summary>
			/// There are no comments for Property Params in the schema.
			/// </summary>
			public const string Params = "FW8Q_PARAMS";
			
			/// <summary>
			/// There are no comments for Property Prog in the schema.
			/// </summary>
			public const string Prog = "FW8Q_PROG";
		}
		
		/// <summary>
		/// Entity and property names.
		/// </summary>
		public static class Informations {
						
			/// <summary>
			/// There are no comments for EntityName in the schema.
			/// </summary>
			public const string EntityName = "MessaggioEventoGestionaleFW";
			
			/// <summary>
			/// There are no comments for EntitySetName in the schema.
			/// </summary>
			public const string EntitySetName = "MessaggioEventoGestionaleFWSet";
			
			/// <summary>
			/// There are no comments for Property DittaCg18 in the schema.
			/// </summary>
			public const string DittaCg18 = "DittaCg18";
			
			/// <summary>
			/// There are no comments for Property FlgStdprs in the schema.
			/// </summary>
			public const string FlgStdprs = "FlgStdprs";
			
			/// <summary>
			/// There are no comments for Property IdattmonFw8e in the schema.
			/// </summary>
			public const string IdattmonFw8e = "IdattmonFw8e";
			
			/// <summary>
			/// There are no comments for Property Idmess in the schema.
			/// </summary>
			public const string Idmess = "Idmess";
			
			/// <summary>
			/// There are no comments for Property IndRiep in the schema.
			/// </summary>
			public const string IndRiep = "IndRiep";
			
			/// <summary>
			/// There are no comments for Property Params in the schema.
			/// </summary>
			public const string Params = "Params";
			
			/// <summary>
			/// There are no comments for Property Prog in the schema.
			/// </summary>
			public const string Prog = "Prog";
			
			/// <summary>
			/// There are no comments for Property EventoGestionale in the schema.
			/// </summary>
			public const string EventoGestionale = "EventoGestionale";
			
			/// <summary>
			/// There are no comments for Property Messaggio in the schema.
			/// </summary>
			public const string Messaggio = "Messaggio";
		}
	}
}
#pragma warning restore 1591

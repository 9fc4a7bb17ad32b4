/*
 * Defines two persistable entity classes on the domain model's BaseEntity, each holding
 * column-backed properties whose setters do nothing for an equal value and otherwise call
 * OnPropertyChanging before the write and OnPropertyChanged after it. Each class hangs under a
 * parent entity through an internal Parent setter, which copies the parent's Id into a foreign-key
 * property; while the parent stays attached, that property's getter keeps reading the parent's Id
 * live. The second class also holds two optional references whose setters keep matching nullable
 * key properties in step. Equality, hashing and the nested typed key all turn on Id, and nested
 * constant classes map property names to table column names.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// IsReference=true makes the data contract serializer keep object identity, so this entity and
	/// its Parent can point at each other without being written out twice or looping forever.
	/// </summary>
	[MetadataType(typeof(CondizioneWFOFW_Validations))]
	[DataContract(IsReference=true)]
	public class CondizioneWFOFW : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<CondizioneWFOFW.CondizioneWFOFWKey>
	{
		private System.String _argconfr;
		private System.String _argomento;
		private System.Int32 _id;
		/// <summary>
		/// Holds the parent key only while no Parent is attached; once one is, IdFw8w reads the
		/// parent's Id instead of this field.
		/// </summary>
		private System.Int32 _idFw8w;
		private System.Nullable<System.Byte> _indAndor;
		private System.Byte _indOperatore;
		private System.Byte _indTipoconfr;
		private System.Byte _prog;
		private System.String _valconfr;
		/// <summary>
		/// A static constructor runs once, before the type is first used, so TypeDescriptor-based
		/// attribute lookups see the annotations declared on CondizioneWFOFW_Validations as if they
		/// sat on this class.
		/// </summary>
		static CondizioneWFOFW()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CondizioneWFOFW),typeof(CondizioneWFOFW_Validations)), typeof(CondizioneWFOFW));
		}
		
		public CondizioneWFOFW() : base()
		{
		}
		
		[MaxTextLength(15)]
		[DataMember]
		public System.String Argconfr
		{
			get
			{
				return this._argconfr;
			}
			set
			{
				// object.Equals boxes both values and compares them by value (ordinal for strings,
				// null equal to null), so reassigning the current value raises no change events.
				if (!object.Equals(value, this._argconfr))
				{
					OnPropertyChanging("Argconfr");
					this._argconfr = value;
					OnPropertyChanged("Argconfr");
				}
			}
		}
		
		[Mandatory()]
		[MaxTextLength(15)]
		[DataMember]
		public System.String Argomento
		{
			get
			{
				return this._argomento;
			}
			set
			{
				if (!object.Equals(value, this._argomento))
				{
					OnPropertyChanging("Argomento");
					this._argomento = value;
					OnPropertyChanged("Argomento");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(10,0)]
		[Mandatory()]
		public System.Int32 Id
		{
			get
			{
				return this._id;
			}
			set
			{
				if (!object.Equals(value, this._id))
				{
					OnPropertyChanging("Id");
					this._id = value;
					OnPropertyChanged("Id");
				}
			}
		}
		
		[WellFormedNumber(10,0)]
		[Mandatory()]
		[DataMember]
		public System.Int32 IdFw8w
		{
			get
			{
				// With a Parent attached the value comes from the parent's Id on every read, so
				// changing the parent's Id is seen here at once; the unboxing cast needs that Id
				// boxed as exactly Int32, or it throws.
				if (Parent != null)
				{
				object tmpValue = Parent.GetPropertyValue("Id");
				return (System.Int32)tmpValue;
				}
				else
					return _idFw8w;
			}
			set
			{
				// Notifications fire only for a real change made while no Parent is attached; with
				// a Parent the field is still overwritten, but silently, and the getter keeps
				// returning the parent's Id anyway.
				if (!object.Equals(value, this._idFw8w) && Parent == null)
				{
					OnPropertyChanging("IdFw8w");
					this._idFw8w = value;
					OnPropertyChanged("IdFw8w");
				}
				else this._idFw8w = value;
			}
		}
		
		[DataMember]
		public System.Nullable<System.Byte> IndAndor
		{
			get
			{
				return this._indAndor;
			}
			set
			{
				if (!object.Equals(value, this._indAndor))
				{
					OnPropertyChanging("IndAndor");
					this._indAndor = value;
					OnPropertyChanged("IndAndor");
				}
			}
		}
		
		[Mandatory()]
		[DataMember]
		public System.Byte IndOperatore
		{
			get
			{
				return this._indOperatore;
			}
			set
			{
				if (!object.Equals(value, this._indOperatore))
				{
					OnPropertyChanging("IndOperatore");
					this._indOperatore = value;
					OnPropertyChanged("IndOperatore");
				}
			}
		}
		
		[Mandatory()]
		[DataMember]
		public System.Byte IndTipoconfr
		{
			get
			{
				return this._indTipoconfr;
			}
			set
			{
				if (!object.Equals(value, this._indTipoconfr))
				{
					OnPropertyChanging("IndTipoconfr");
					this._indTipoconfr = value;
					OnPropertyChanged("IndTipoconfr");
				}
			}
		}
		
		[Mandatory()]
		[DataMember]
		public System.Byte Prog
		{
			get
			{
				return this._prog;
			}
			set
			{
				if (!object.Equals(value, this._prog))
				{
					OnPropertyChanging("Prog");
					this._prog = value;
					OnPropertyChanged("Prog");
				}
			}
		}
		
		[MaxTextLength(50)]
		[DataMember]
		public System.String Valconfr
		{
			get
			{
				return this._valconfr;
			}
			set
			{
				if (!object.Equals(value, this._valconfr))
				{
					OnPropertyChanging("Valconfr");
					this._valconfr = value;
					OnPropertyChanged("Valconfr");
				}
			}
		}
		
		public CondizioneWFOFW.CondizioneWFOFWKey CurrentKey
		{
			get
			{
				// The cast throws InvalidCastException if the base key is of any other type; a
				// null key passes through as null.
				return (CondizioneWFOFW.CondizioneWFOFWKey)((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey;
			}
		}
		
		[DataMember]
		public EventoWFOFW Parent
		{
			get
			{
				return ((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity as EventoWFOFW;
			}
			internal set
			{
				// The comparison goes through object.Equals, so reassigning the same parent, or
				// one whose Equals says it is equal, raises nothing and leaves IdFw8w alone.
				if (!global::System.Object.Equals(value, ((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity = value;
					// On detach (null) nothing is copied, so IdFw8w goes back to its stored field,
					// which still holds the Id copied at the last attach. For example, attach to a
					// parent with Id 12, then detach: IdFw8w reads 12.
					if (value != null)
					{
						// The copy runs after ParentEntity is set, so the IdFw8w setter sees a
						// non-null Parent and writes the field without raising IdFw8w events of
						// its own.
						IdFw8w = (System.Int32)Parent.GetPropertyValue("Id");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
		
		public override bool Equals(Object obj)
		{
			// The base check runs first and must reject objects of other types, because the cast
			// on the next line would throw for them.
			if(!base.Equals(obj))
				return false;
			CondizioneWFOFW other = (CondizioneWFOFW)obj;
			if(!System.Object.Equals(this.Id, other.Id))
				return false;
			// Equal Ids are not enough: the base class gets a further say on the pair before any
			// extension is asked.
			if(!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			
			// A subclass or partial part that implements ICanExtendEntityEquals can add its own
			// comparison; without it, base checks plus equal Id decide.
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<CondizioneWFOFW> extensible = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<CondizioneWFOFW>;
			if (extensible == null)
				return true;
			return extensible.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// Id alone gives the hash, and Int32.GetHashCode returns the value itself: Id 5 gives
			// 5, and with an ExtendGetHashCode of 3 the result is 5 ^ 3 = 6.
			int hash = this.Id.GetHashCode();

			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<CondizioneWFOFW> extensible = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<CondizioneWFOFW>;
			if (extensible == null)
				return hash;
			return hash ^ extensible.ExtendGetHashCode();
		}
		
		public static bool operator ==(CondizioneWFOFW obj, CondizioneWFOFW other)
		{
			// Casting to object avoids calling this operator again. null == null is true, null ==
			// x is false, and x == y defers to x.Equals(y).
			if ((object)obj != null)
				return obj.Equals(other);
			return (object)other == null;
		}

		public static bool operator !=(CondizioneWFOFW obj, CondizioneWFOFW other)
		{
			return !(obj == other);
		}
		
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			// Builds an unbound key whose Id lives only in its own field.
			return new CondizioneWFOFWKey();
		}

		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Builds a key bound to the given entity; the cast throws if that entity is not a
			// CondizioneWFOFW.
			return new CondizioneWFOFWKey((CondizioneWFOFW)currentEntity);
		}

		/// <summary>
		/// Typed key whose only part is Id; when bound to an owner it reads and writes straight
		/// through to that entity.
		/// </summary>
		[DataContract(IsReference=true)]
		public class CondizioneWFOFWKey : global::SolraDex.AlyCE.DomainModel.BaseKey
		{
			private System.Int32 _id;

			public CondizioneWFOFWKey() : base() { }
			public CondizioneWFOFWKey(CondizioneWFOFW currentEntity) : base(currentEntity) { }

			[DataMember]
			public System.Int32 Id
			{
				get
				{
					// A bound key always reports the owner's current Id, so later changes to the
					// entity show up in the key.
					if (this.EntityOwner != null)
					{
						return ((CondizioneWFOFW)this.EntityOwner).Id;
					}
					return this._id;
				}
				set
				{
					// The value is stored locally and also pushed into the owner, whose Id setter
					// then raises its change events. For example, a key bound to an entity with Id
					// 7, set to 9, leaves both _id and the entity's Id at 9.
					_id = value;
					if (this.EntityOwner != null)
					{
						((CondizioneWFOFW)this.EntityOwner).Id = value;
					}
				}
			}

		}
	
		/// <summary>
		/// Maps the table name and each property to its column name, as compile-time constants.
		/// </summary>
		public static class DatabaseInformations
		{
			public const System.String TableName = "FW8X_CONDIZIONEWFO";
			public const System.String Argconfr = "FW8X_ARGCONFR";
			public const System.String Argomento = "FW8X_ARGOMENTO";
			public const System.String Id = "FW8X_ID";
			public const System.String IdFw8w = "FW8X_ID_FW8W";
			public const System.String IndAndor = "FW8X_INDANDOR";
			public const System.String IndOperatore = "FW8X_INDOPERATORE";
			public const System.String IndTipoconfr = "FW8X_INDTIPOCONFR";
			public const System.String Prog = "FW8X_PROG";
			public const System.String Valconfr = "FW8X_VALCONFR";
		}



		/// <summary>
		/// Property and entity-set names as constants, matching the strings passed to
		/// OnPropertyChanging and OnPropertyChanged above.
		/// </summary>
		public static class Informations
		{
			public const System.String EntityName = "CondizioneWFOFW";
			public const System.String EntitySetName = "CondizioneWFOFWSet";
			public const System.String Argconfr = "Argconfr";
			public const System.String Argomento = "Argomento";
			public const System.String Id = "Id";
			public const System.String IdFw8w = "IdFw8w";
			public const System.String IndAndor = "IndAndor";
			public const System.String IndOperatore = "IndOperatore";
			public const System.String IndTipoconfr = "IndTipoconfr";
			public const System.String Prog = "Prog";
			public const System.String Valconfr = "Valconfr";
			public const System.String Parent = "Parent";
		}



	}

	/// <summary>
	/// Same pattern as CondizioneWFOFW, but with an Int64 Id, a MessaggioFW parent and two optional
	/// external references that each carry their own nullable key property.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(DestinatarioMessaggioFW_Validations))]
	public class DestinatarioMessaggioFW : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<DestinatarioMessaggioFW.DestinatarioMessaggioFWKey>
	{
		private System.Nullable<System.DateTime> _datachiusura;
		private System.String _descr;
		private System.Byte _flgCestino;
		private System.Byte _flgEliminato;
		private System.Byte _flgEseguita;
		private System.Byte _flgLetto;
		private System.String _grpdestFw06;
		private System.Int64 _id;
		/// <summary>
		/// Changed only through the CartellaMessaggio setter, since the setter here is private;
		/// null means no reference.
		/// </summary>
		private System.Nullable<System.Int32> _idcartellaFw8a;
		/// <summary>
		/// Changed only through the Utente setter in the same way.
		/// </summary>
		private System.Nullable<System.Int32> _idFw07;
		private System.Int64 _idmessFw8b;
		private System.Byte _indRicevuta;
		private System.Nullable<System.Byte> _percentuale;
		private System.Nullable<System.Byte> _progR;
		private System.String _usrdestFw07;
		private CartellaMessaggioFW _cartellaMessaggio;
		private UtenteFW _utente;
		static DestinatarioMessaggioFW()
		{
			// Registers DestinatarioMessaggioFW_Validations as the metadata source, as
			// CondizioneWFOFW's static constructor does.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DestinatarioMessaggioFW),typeof(DestinatarioMessaggioFW_Validations)), typeof(DestinatarioMessaggioFW));
		}
		
		public DestinatarioMessaggioFW() : base()
		{
		}
		
		[DataMember]
		public System.Nullable<System.DateTime> Datachiusura
		{
			get
			{
				return this._datachiusura;
			}
			set
			{
				if (!object.Equals(value, this._datachiusura))
				{
					OnPropertyChanging("Datachiusura");
					this._datachiusura = value;
					OnPropertyChanged("Datachiusura");
				}
			}
		}
		
		[MaxTextLength(200)]
		[DataMember]
		public System.String Descr
		{
			get
			{
				return this._descr;
			}
			set
			{
				if (!object.Equals(value, this._descr))
				{
					OnPropertyChanging("Descr");
					this._descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}
		
		[Mandatory()]
		[Flag()]
		[DataMember]
		public System.Byte FlgCestino
		{
			get
			{
				return this._flgCestino;
			}
			set
			{
				if (!object.Equals(value, this._flgCestino))
				{
					OnPropertyChanging("FlgCestino");
					this._flgCestino = value;
					OnPropertyChanged("FlgCestino");
				}
			}
		}
		
		[Mandatory()]
		[DataMember]
		[Flag()]
		public System.Byte FlgEliminato
		{
			get
			{
				return this._flgEliminato;
			}
			set
			{
				if (!object.Equals(value, this._flgEliminato))
				{
					OnPropertyChanging("FlgEliminato");
					this._flgEliminato = value;
					OnPropertyChanged("FlgEliminato");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[Flag()]
		public System.Byte FlgEseguita
		{
			get
			{
				return this._flgEseguita;
			}
			set
			{
				if (!object.Equals(value, this._flgEseguita))
				{
					OnPropertyChanging("FlgEseguita");
					this._flgEseguita = value;
					OnPropertyChanged("FlgEseguita");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[Flag()]
		public System.Byte FlgLetto
		{
			get
			{
				return this._flgLetto;
			}
			set
			{
				if (!object.Equals(value, this._flgLetto))
				{
					OnPropertyChanging("FlgLetto");
					this._flgLetto = value;
					OnPropertyChanged("FlgLetto");
				}
			}
		}
		
		[MaxTextLength(10)]
		[DataMember]
		public System.String GrpdestFw06
		{
			get
			{
				return this._grpdestFw06;
			}
			set
			{
				if (!object.Equals(value, this._grpdestFw06))
				{
					OnPropertyChanging("GrpdestFw06");
					this._grpdestFw06 = value;
					OnPropertyChanged("GrpdestFw06");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		public System.Int64 Id
		{
			get
			{
				return this._id;
			}
			set
			{
				if (!object.Equals(value, this._id))
				{
					OnPropertyChanging("Id");
					this._id = value;
					OnPropertyChanged("Id");
				}
			}
		}
		
		[WellFormedNumber(10,0)]
		[DataMember]
		internal System.Nullable<System.Int32> IdcartellaFw8a
		{
			get
			{
				return this._idcartellaFw8a;
			}
			private set
			{
				if (!object.Equals(value, this._idcartellaFw8a))
				{
					OnPropertyChanging("IdcartellaFw8a");
					this._idcartellaFw8a = value;
					OnPropertyChanged("IdcartellaFw8a");
				}
			}
		}
		
		[WellFormedNumber(10,0)]
		[DataMember]
		internal System.Nullable<System.Int32> IdFw07
		{
			get
			{
				return this._idFw07;
			}
			private set
			{
				if (!object.Equals(value, this._idFw07))
				{
					OnPropertyChanging("IdFw07");
					this._idFw07 = value;
					OnPropertyChanged("IdFw07");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		public System.Int64 IdmessFw8b
		{
			get
			{
				// Reads the parent's Id live while a Parent is attached; the unboxing cast needs
				// that Id boxed as exactly Int64, since an Int32 would make it throw.
				if (Parent != null)
				{
				object tmpValue = Parent.GetPropertyValue("Id");
				return (System.Int64)tmpValue;
				}
				else
					return _idmessFw8b;
			}
			set
			{
				// As with IdFw8w, a value written while a Parent is attached goes into the field
				// with no events, and reads ignore it until the parent is detached.
				if (!object.Equals(value, this._idmessFw8b) && Parent == null)
				{
					OnPropertyChanging("IdmessFw8b");
					this._idmessFw8b = value;
					OnPropertyChanged("IdmessFw8b");
				}
				else this._idmessFw8b = value;
			}
		}
		
		[Mandatory()]
		[DataMember]
		public System.Byte IndRicevuta
		{
			get
			{
				return this._indRicevuta;
			}
			set
			{
				if (!object.Equals(value, this._indRicevuta))
				{
					OnPropertyChanging("IndRicevuta");
					this._indRicevuta = value;
					OnPropertyChanged("IndRicevuta");
				}
			}
		}
		
		[DataMember]
		public System.Nullable<System.Byte> Percentuale
		{
			get
			{
				return this._percentuale;
			}
			set
			{
				if (!object.Equals(value, this._percentuale))
				{
					OnPropertyChanging("Percentuale");
					this._percentuale = value;
					OnPropertyChanged("Percentuale");
				}
			}
		}
		
		[DataMember]
		public System.Nullable<System.Byte> ProgR
		{
			get
			{
				return this._progR;
			}
			set
			{
				if (!object.Equals(value, this._progR))
				{
					OnPropertyChanging("ProgR");
					this._progR = value;
					OnPropertyChanged("ProgR");
				}
			}
		}
		
		[MaxTextLength(50)]
		[DataMember]
		public System.String UsrdestFw07
		{
			get
			{
				return this._usrdestFw07;
			}
			set
			{
				if (!object.Equals(value, this._usrdestFw07))
				{
					OnPropertyChanging("UsrdestFw07");
					this._usrdestFw07 = value;
					OnPropertyChanged("UsrdestFw07");
				}
			}
		}
		
		public DestinatarioMessaggioFW.DestinatarioMessaggioFWKey CurrentKey
		{
			get
			{
				return (DestinatarioMessaggioFW.DestinatarioMessaggioFWKey)((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey;
			}
		}
		
		[DataMemberAttribute()]
		public MessaggioFW Parent
		{
			get
			{
				return ((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity as MessaggioFW;
			}
			internal set
			{
				// Attaching copies the parent's Id into IdmessFw8b before
				// OnPropertyChanged("Parent") fires, so anyone handling that event already sees
				// the new key.
				if (!global::System.Object.Equals(value, ((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((global::SolraDex.AlyCE.DomainModel.IEntity)this).ParentEntity = value;
					// Detaching leaves IdmessFw8b holding the last copied parent Id.
					if (value != null)
					{
						IdmessFw8b = (System.Int64)Parent.GetPropertyValue("Id");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
		
		/// <summary>
		/// The reference object and its key (IdcartellaFw8a) are set together here; IdcartellaFw8a
		/// is taken from the referenced entity's "Idcartella" property, not from one named "Id".
		/// </summary>
		[ExternalRelation()]
		[DataMember]
		public CartellaMessaggioFW CartellaMessaggio
		{
			get
			{
				return _cartellaMessaggio;
			}
			set
			{
				if (!object.Equals(value, this._cartellaMessaggio))
				{
					OnPropertyChanging("CartellaMessaggio");
					this._cartellaMessaggio = value;
					if (value != null)
					{
						// The unboxing cast needs "Idcartella" boxed as Int32; it throws on any
						// other type and on null.
						IdcartellaFw8a = (System.Int32)CartellaMessaggio.GetPropertyValue("Idcartella");
					}
					else
					{
						// Clearing the reference also clears the key, so no stale key outlives its
						// reference.
						IdcartellaFw8a = null;
					}
					OnPropertyChanged("CartellaMessaggio");
				}
			}
		}
		
		[ExternalRelation()]
		[DataMember]
		public UtenteFW Utente
		{
			get
			{
				return _utente;
			}
			set
			{
				// The same pattern as CartellaMessaggio: assigning sets IdFw07 from the user's Id,
				// and assigning null clears it.
				if (!object.Equals(value, this._utente))
				{
					OnPropertyChanging("Utente");
					this._utente = value;
					if (value != null)
					{
						// The key is read through GetPropertyValue("Id") with an unboxing cast, so
						// the referenced Id must be boxed as Int32.
						IdFw07 = (System.Int32)Utente.GetPropertyValue("Id");
					}
					else
					{
						IdFw07 = null;
					}
					OnPropertyChanged("Utente");
				}
			}
		}
		
		public void SetExternal_CartellaMessaggio_FromKey(CartellaMessaggioFW.CartellaMessaggioFWKey externalKey)
		{
			// The string passed to LoadExternal is the property name, so renaming
			// CartellaMessaggio means changing this literal too.
			LoadExternal("CartellaMessaggio", externalKey);
		}
				
		public void SetExternal_Utente_FromKey(UtenteFW.UtenteFWKey externalKey)
		{
			// The same name-matching rule holds for the "Utente" literal.
			LoadExternal("Utente", externalKey);
		}
				
		public override bool Equals(Object obj)
		{
			if(!base.Equals(obj))
				return false;
			// The cast depends on base.Equals having rejected objects of other types first.
			DestinatarioMessaggioFW other = (DestinatarioMessaggioFW)obj;
			// Object.Equals on two Int64 values boxes them and compares by value.
			if(!System.Object.Equals(this.Id, other.Id))
				return false;
			if(!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			
			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMessaggioFW> extensible = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMessaggioFW>;
			if (extensible == null)
				return true;
			return extensible.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// Int64.GetHashCode folds the high 32 bits into the low ones with XOR: Id 4294967297
			// (2^32 + 1) hashes to 1 ^ 1 = 0, so large Ids can share a hash.
			int hash = this.Id.GetHashCode();

			global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMessaggioFW> extensible = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<DestinatarioMessaggioFW>;
			if (extensible == null)
				return hash;
			return hash ^ extensible.ExtendGetHashCode();
		}
		
		public static bool operator ==(DestinatarioMessaggioFW obj, DestinatarioMessaggioFW other)
		{
			// Works like the CondizioneWFOFW operator: null == null is true, and otherwise the
			// left operand's Equals decides.
			if ((object)obj != null)
				return obj.Equals(other);
			return (object)other == null;
		}

		public static bool operator !=(DestinatarioMessaggioFW obj, DestinatarioMessaggioFW other)
		{
			return !(obj == other);
		}
		
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			return new DestinatarioMessaggioFWKey();
		}

		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// The cast throws if the entity passed in is not a DestinatarioMessaggioFW.
			return new DestinatarioMessaggioFWKey((DestinatarioMessaggioFW)currentEntity);
		}

		/// <summary>
		/// Typed key with an Int64 Id that reads from and writes through to its owner whenever it
		/// is bound to one.
		/// </summary>
		[DataContract(IsReference=true)]
		public class DestinatarioMessaggioFWKey : global::SolraDex.AlyCE.DomainModel.BaseKey
		{
			private System.Int64 _id;

			public DestinatarioMessaggioFWKey() : base() { }
			public DestinatarioMessaggioFWKey(DestinatarioMessaggioFW currentEntity) : base(currentEntity) { }

			[DataMember]
			public System.Int64 Id
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((DestinatarioMessaggioFW)this.EntityOwner).Id;
					}
					return this._id;
				}
				set
				{
					// The local field is updated even when an owner exists, so it still holds the
					// last value set if the key is later read unbound.
					_id = value;
					if (this.EntityOwner != null)
					{
						((DestinatarioMessaggioFW)this.EntityOwner).Id = value;
					}
				}
			}

		}
	
		/// <summary>
		/// Column names share one table prefix; the two external key columns here back
		/// IdcartellaFw8a and IdFw07.
		/// </summary>
		public static class DatabaseInformations
		{
			public const System.String TableName = "FW8C_MSGDEST";
			public const System.String Datachiusura = "FW8C_DATACHIUSURA";
			public const System.String Descr = "FW8C_DESCR";
			public const System.String FlgCestino = "FW8C_FLGCESTINO";
			public const System.String FlgEliminato = "FW8C_FLGELIMINATO";
			public const System.String FlgEseguita = "FW8C_FLGESEGUITA";
			public const System.String FlgLetto = "FW8C_FLGLETTO";
			public const System.String GrpdestFw06 = "FW8C_GRPDEST_FW06";
			public const System.String Id = "FW8C_ID";
			public const System.String IdcartellaFw8a = "FW8C_IDCARTELLA_FW8A";
			public const System.String IdFw07 = "FW8C_ID_FW07";
			public const System.String IdmessFw8b = "FW8C_IDMESS_FW8B";
			public const System.String IndRicevuta = "FW8C_INDRICEVUTA";
			public const System.String Percentuale = "FW8C_PERCENTUALE";
			public const System.String ProgR = "FW8C_PROGR";
			public const System.String UsrdestFw07 = "FW8C_USRDEST_FW07";
		}



		/// <summary>
		/// Also names the Parent, CartellaMessaggio and Utente relations, whose literals match the
		/// strings used in the change events and in the LoadExternal calls.
		/// </summary>
		public static class Informations
		{
			public const System.String EntityName = "DestinatarioMessaggioFW";
			public const System.String EntitySetName = "DestinatarioMessaggioFWSet";
			public const System.String Datachiusura = "Datachiusura";
			public const System.String Descr = "Descr";
			public const System.String FlgCestino = "FlgCestino";
			public const System.String FlgEliminato = "FlgEliminato";
			public const System.String FlgEseguita = "FlgEseguita";
			public const System.String FlgLetto = "FlgLetto";
			public const System.String GrpdestFw06 = "GrpdestFw06";
			public const System.String Id = "Id";
			public const System.String IdcartellaFw8a = "IdcartellaFw8a";
			public const System.String IdFw07 = "IdFw07";
			public const System.String IdmessFw8b = "IdmessFw8b";
			public const System.String IndRicevuta = "IndRicevuta";
			public const System.String Percentuale = "Percentuale";
			public const System.String ProgR = "ProgR";
			public const System.String UsrdestFw07 = "UsrdestFw07";
			public const System.String Parent = "Parent";
			public const System.String CartellaMessaggio = "CartellaMessaggio";
			public const System.String Utente = "Utente";
		}



	}
}

/*
 * Represents one stored link between an AttivazioneEventoGestionaleFW and an EventoWFOFW, with a
 * company value DittaCg18 and an integer Id. Each relation setter copies the related entity's "Id"
 * into a foreign key with a private setter (IdFw8h or IdFw8w), so those keys follow the relations
 * and can't drift on their own. Equality and hashing rest on Id, optionally widened through
 * ICanExtendEntityEquals. The nested key reads and writes Id through its owning entity when it has
 * one, else through its own field.
 */
#region

using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Filtering;
using SolraDex.AlyCE.DomainModel.Validations;



#endregion

namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region Classe di dominio





    [MetadataType(typeof(AttivazioneEventoWFOFW_Validations))]
    [DataContract(IsReference = true)]


	public class AttivazioneEventoWFOFW : BaseEntity, IEntityWithTypedKey<AttivazioneEventoWFOFW.AttivazioneEventoWFOFWKey>
	{

		/// <summary>
		/// Table and column names; each column constant has a same-named counterpart in
		/// Informations.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "FW8Y_ATTIVAZIONIWFO";
			public const string DittaCg18 = "FW8Y_DITTA_CG18";
			public const string Id = "FW8Y_ID";
			public const string IdFw8h = "FW8Y_ID_FW8H";
			public const string IdFw8w = "FW8Y_ID_FW8W";
		}
		public static class Informations
		{
			public const string EntityName = "AttivazioneEventoWFOFW";
			public const string EntitySetName = "AttivazioneEventoWFOFWSet";
			public const string DittaCg18 = "DittaCg18";
			public const string Id = "Id";
			public const string IdFw8h = "IdFw8h";
			public const string IdFw8w = "IdFw8w";
			public const string AttivazioneEventoGestionale = "AttivazioneEventoGestionale";
			public const string EventoWFO = "EventoWFO";
		}

		/// <summary>
		/// Registers the validations type as extra metadata for this type with TypeDescriptor; as a
		/// static constructor it runs once, before the type is first used, so component-model
		/// attribute lookups already see it.
		/// </summary>
		static AttivazioneEventoWFOFW()
		{	

            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttivazioneEventoWFOFW), typeof(AttivazioneEventoWFOFW_Validations)), typeof(AttivazioneEventoWFOFW));

        }



		public AttivazioneEventoWFOFW()
		{
            
		}





		private decimal _dittaCg18;

        [DataMember]
        [Mandatory]
		[WellFormedNumber(5,0)]
		public decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				// Only a real change raises notifications: OnPropertyChanging fires before the
				// field is written and OnPropertyChanged after, and reassigning the same value
				// raises neither.
				if (!object.Equals(value, this._dittaCg18))
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}



		private int _id;

        [DataMember]
        [Mandatory]
		[WellFormedNumber(10,0)]
		public int Id
		{
			get
			{
				return this._id;
			}
			set
			{
				if (!object.Equals(value, this._id))
				{
					this.OnPropertyChanging("Id");
					this._id = value;
					this.OnPropertyChanged("Id");
				}
			}
		}

		private int _idFw8h;
        
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10,0)]
		internal int IdFw8h
		{
			get
			{
				return this._idFw8h;
			}
			private set
			{
				if (!object.Equals(value, this._idFw8h))
				{
					this.OnPropertyChanging("IdFw8h");
					this._idFw8h = value;
					this.OnPropertyChanged("IdFw8h");
				}
			}
		}

		private int _idFw8w;
        
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10,0)]
		internal int IdFw8w
		{
			get
			{
				return this._idFw8w;
			}
			private set
			{
				if (!object.Equals(value, this._idFw8w))
				{
					this.OnPropertyChanging("IdFw8w");
					this._idFw8w = value;
					this.OnPropertyChanged("IdFw8w");
				}
			}
		}

		public AttivazioneEventoWFOFWKey CurrentKey
		{
			get
			{
				// The downcast throws InvalidCastException if the base returns a key of any other
				// type.
				return (AttivazioneEventoWFOFWKey)((IEntityWithKey)this).CurrentKey;
			}
		}


		private AttivazioneEventoGestionaleFW _attivazioneEventoGestionale;
        
		[DataMember]
		[ExternalRelation]
		[Mandatory]
		public AttivazioneEventoGestionaleFW AttivazioneEventoGestionale
		{
			get
			{
				return this._attivazioneEventoGestionale;
			}
			set
			{
				if (!object.Equals(value, this._attivazioneEventoGestionale))
				{
					this.OnPropertyChanging("AttivazioneEventoGestionale");
					this._attivazioneEventoGestionale = value;
					// The related Id is read by name and unboxed to int, so a value that isn't a
					// boxed int throws here; clearing the relation writes 0 instead of keeping the
					// old id, and the relation's own notification fires only after the key is
					// updated.
					if (value != null)
					{
						IdFw8h = (int)AttivazioneEventoGestionale.GetPropertyValue("Id");
					}
					else
					{
						IdFw8h = 0;
					}
					this.OnPropertyChanged("AttivazioneEventoGestionale");
				}
			}
		}

		private EventoWFOFW _eventoWFO;
        
		[DataMember]
		[ExternalRelation]
		[Mandatory]
		public EventoWFOFW EventoWFO
		{
			get
			{
				return this._eventoWFO;
			}
			set
			{
				if (!object.Equals(value, this._eventoWFO))
				{
					this.OnPropertyChanging("EventoWFO");
					this._eventoWFO = value;
					if (value != null)
					{
						IdFw8w = (int)EventoWFO.GetPropertyValue("Id");
					}
					else
					{
						IdFw8w = 0;
					}
					this.OnPropertyChanged("EventoWFO");
				}
			}
		}

		public void SetExternal_AttivazioneEventoGestionale_FromKey(AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey externalKey)
		{
			base.LoadExternal("AttivazioneEventoGestionale", externalKey);
		}

		public void SetExternal_EventoWFO_FromKey(EventoWFOFW.EventoWFOFWKey externalKey)
		{
			base.LoadExternal("EventoWFO", externalKey);
		}

		/// <summary>
		/// Returns false at the first mismatch, checked in order: base.Equals, Id,
		/// CustomEqualityEvaluationForAddedItems, then ExtendEquals only when this type implements
		/// ICanExtendEntityEquals.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			AttivazioneEventoWFOFW other = (AttivazioneEventoWFOFW)obj;
			if (!object.Equals(this.Id, other.Id))
			{
				return false;
			}
			if (!base.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}
			var explicitEquals = this as ICanExtendEntityEquals<AttivazioneEventoWFOFW>;
			if (explicitEquals == null)
			{
				return true;
			}
			else
			{
				return explicitEquals.ExtendEquals(other);
			}
			
		}

		public override int GetHashCode()
		{
			// With no extension the hash is Id's own: an Id of 42 hashes to 42, since
			// int.GetHashCode returns the value; otherwise ExtendGetHashCode is XORed in.
			int hashCode = this.Id.GetHashCode();
			var explicitEquals = this as ICanExtendEntityEquals<AttivazioneEventoWFOFW>;
			if (explicitEquals == null)
			{
				return hashCode;
			}
			else
			{
				return hashCode ^ explicitEquals.ExtendGetHashCode();
			}

		}

		public static bool operator ==(AttivazioneEventoWFOFW obj, AttivazioneEventoWFOFW other)
		{
			// Casting to object compares references without re-entering this operator; a null left
			// side equals only a null right side.
			if (((object)obj == null))
			{
				return ((object)other == null);
			}
			return obj.Equals(other);
		}

		public static bool operator !=(AttivazioneEventoWFOFW obj, AttivazioneEventoWFOFW other)
		{
			return !(obj == other);
		}


		public override IEntityKey CreateKey()
		{
			// The parameterless key is unbound and keeps Id in its own field; the other overload
			// hands the entity to BaseKey, and its cast throws for an entity of another type.
			return new AttivazioneEventoWFOFWKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttivazioneEventoWFOFWKey((AttivazioneEventoWFOFW)currentEntity);
		}

		#region Chiave di accesso
        [DataContract(IsReference = true)]
        public class AttivazioneEventoWFOFWKey : BaseKey
		{
			public AttivazioneEventoWFOFWKey()
			{
			}

			public AttivazioneEventoWFOFWKey(AttivazioneEventoWFOFW currentEntity)
				:
				base(currentEntity)
			{
			}

            private int _id;
			[DataMember]
			public int Id
			{
				get
				{
					// A key with an EntityOwner reports the entity's current Id, so its own field
					// may hold an older value.
					if (EntityOwner != null)
					{
						return ((AttivazioneEventoWFOFW)EntityOwner).Id;
					}
					return this._id;
				}
				set
				{
					// Writing a bound key updates both places: key.Id = 7 sets the field and the
					// entity's Id to 7, raising the entity's change notifications if it differed.
					this._id = value;
					if (EntityOwner != null)
					{
						((AttivazioneEventoWFOFW)EntityOwner).Id = value;
					}
				}
			}

		}
		#endregion
	}
	#endregion
}

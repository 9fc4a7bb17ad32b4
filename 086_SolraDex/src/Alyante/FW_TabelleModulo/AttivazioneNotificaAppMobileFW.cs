/*
 * Represents one stored link between an AttivazioneEventoGestionaleFW and a NotificaAppMobileFW,
 * identified by an integer Id and carrying a company value DittaCg18. Assigning either relation
 * also sets the matching internal foreign key, IdFw8h or IdFw7b, to the related entity's "Id", or
 * to 0 when the relation is cleared. Equals and GetHashCode depend on Id plus an optional
 * ICanExtendEntityEquals extension, and the == operator routes through Equals. The nested key
 * mirrors Id into the owning entity whenever it is bound to one.
 */
#region

using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Crypting;
using SolraDex.AlyCE.DomainModel.Filtering;
using SolraDex.AlyCE.DomainModel.Lists;
using SolraDex.AlyCE.DomainModel.Mapping;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.DomainModel.Views;

#endregion

namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region Classe di dominio




    [DataContract(IsReference = true)]
    [MetadataType(typeof(AttivazioneNotificaAppMobileFW_Validations))]

	public class AttivazioneNotificaAppMobileFW : BaseEntity, IEntityWithTypedKey<AttivazioneNotificaAppMobileFW.AttivazioneNotificaAppMobileFWKey>
	{

		/// <summary>
		/// Column names for the table; the constants other than TableName pair with the like-named
		/// entries in Informations.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "FW7D_NOTIFYACTIVATION";
			public const string DittaCg18 = "FW7D_DITTA_CG18";
			public const string Id = "FW7D_ID";
			public const string IdFw7b = "FW7D_ID_FW7B";
			public const string IdFw8h = "FW7D_ID_FW8H";
		}
		public static class Informations
		{
			public const string EntityName = "AttivazioneNotificaAppMobileFW";
			public const string EntitySetName = "AttivazioneNotificaAppMobileFWSet";
			public const string DittaCg18 = "DittaCg18";
			public const string Id = "Id";
			public const string IdFw7b = "IdFw7b";
			public const string IdFw8h = "IdFw8h";
			public const string AttivazioneEventoGestionale = "AttivazioneEventoGestionale";
			public const string NotificaAppMobile = "NotificaAppMobile";
		}

		/// <summary>
		/// Attaches the validations class to this type through TypeDescriptor; the static
		/// constructor guarantees this happens once before any instance or static member is used.
		/// </summary>
		static AttivazioneNotificaAppMobileFW()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AttivazioneNotificaAppMobileFW), typeof(AttivazioneNotificaAppMobileFW_Validations)), typeof(AttivazioneNotificaAppMobileFW));
        }



		public AttivazioneNotificaAppMobileFW()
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
				// Assigning an equal value is a no-op with no events; otherwise the changing event
				// precedes the write and the changed event follows it.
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

		private int _idFw7b;
        
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10,0)]
		internal int IdFw7b
		{
			get
			{
				return this._idFw7b;
			}
			private set
			{
				if (!object.Equals(value, this._idFw7b))
				{
					this.OnPropertyChanging("IdFw7b");
					this._idFw7b = value;
					this.OnPropertyChanged("IdFw7b");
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

		public AttivazioneNotificaAppMobileFWKey CurrentKey
		{
			get
			{
				// Converts the key held by the base into the nested key type; any other key type
				// makes the cast throw.
				return (AttivazioneNotificaAppMobileFWKey)((IEntityWithKey)this).CurrentKey;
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
					// A related entity supplies its Id by name, unboxed to int, so a non-int value
					// throws; null resets the key to 0. The key is written before the relation's
					// changed event, so listeners see both already updated.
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

		private NotificaAppMobileFW _notificaAppMobile;
        
		[DataMember]
		[ExternalRelation]
		[Mandatory]
		public NotificaAppMobileFW NotificaAppMobile
		{
			get
			{
				return this._notificaAppMobile;
			}
			set
			{
				if (!object.Equals(value, this._notificaAppMobile))
				{
					this.OnPropertyChanging("NotificaAppMobile");
					this._notificaAppMobile = value;
					// Same pattern for the notification relation: a related Id of 15 sets IdFw7b
					// to 15, and assigning null sets it back to 0.
					if (value != null)
					{
						IdFw7b = (int)NotificaAppMobile.GetPropertyValue("Id");
					}
					else
					{
						IdFw7b = 0;
					}
					this.OnPropertyChanged("NotificaAppMobile");
				}
			}
		}

		/// <summary>
		/// Passes the relation name and key to LoadExternal on the base; the name equals
		/// Informations.AttivazioneEventoGestionale.
		/// </summary>
		public void SetExternal_AttivazioneEventoGestionale_FromKey(AttivazioneEventoGestionaleFW.AttivazioneEventoGestionaleFWKey externalKey)
		{
			base.LoadExternal("AttivazioneEventoGestionale", externalKey);
		}

		public void SetExternal_NotificaAppMobile_FromKey(NotificaAppMobileFW.NotificaAppMobileFWKey externalKey)
		{
			base.LoadExternal("NotificaAppMobile", externalKey);
		}

		/// <summary>
		/// All four conditions must hold, stopping at the first that fails: base.Equals, equal Id,
		/// CustomEqualityEvaluationForAddedItems, and ExtendEquals when the extension interface is
		/// implemented.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			AttivazioneNotificaAppMobileFW other = (AttivazioneNotificaAppMobileFW)obj;
			if (!object.Equals(this.Id, other.Id))
			{
				return false;
			}
			if (!base.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}
			var explicitEquals = this as ICanExtendEntityEquals<AttivazioneNotificaAppMobileFW>;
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
			// Uses Id's hash, which for an int is the number itself, XORed with ExtendGetHashCode
			// only when this type implements the extension interface.
			int hashCode = this.Id.GetHashCode();
			var explicitEquals = this as ICanExtendEntityEquals<AttivazioneNotificaAppMobileFW>;
			if (explicitEquals == null)
			{
				return hashCode;
			}
			else
			{
				return hashCode ^ explicitEquals.ExtendGetHashCode();
			}

		}

		public static bool operator ==(AttivazioneNotificaAppMobileFW obj, AttivazioneNotificaAppMobileFW other)
		{
			// The object casts make these reference checks, so null operands don't recurse into
			// this operator.
			if (((object)obj == null))
			{
				return ((object)other == null);
			}
			return obj.Equals(other);
		}

		public static bool operator !=(AttivazioneNotificaAppMobileFW obj, AttivazioneNotificaAppMobileFW other)
		{
			return !(obj == other);
		}


		public override IEntityKey CreateKey()
		{
			return new AttivazioneNotificaAppMobileFWKey();
		}

		/// <summary>
		/// Builds a key bound to the given entity via BaseKey; the cast fails if the entity is not
		/// this type.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new AttivazioneNotificaAppMobileFWKey((AttivazioneNotificaAppMobileFW)currentEntity);
		}

		#region Chiave di accesso
        [DataContract(IsReference = true)]
        public class AttivazioneNotificaAppMobileFWKey : BaseKey
		{
			public AttivazioneNotificaAppMobileFWKey()
			{
			}

			public AttivazioneNotificaAppMobileFWKey(AttivazioneNotificaAppMobileFW currentEntity)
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
					// When bound, the getter ignores the private field and returns the owner's Id.
					if (EntityOwner != null)
					{
						return ((AttivazioneNotificaAppMobileFW)EntityOwner).Id;
					}
					return this._id;
				}
				set
				{
					// The field is written even when bound, and the owner's Id is then set too,
					// which raises its change notifications if the value differs.
					this._id = value;
					if (EntityOwner != null)
					{
						((AttivazioneNotificaAppMobileFW)EntityOwner).Id = value;
					}
				}
			}

		}
		#endregion
	}
	#endregion
}

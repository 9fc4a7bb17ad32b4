/*
 * Defines the entity for one row of CG1H_CONFIGSTORICO, identified by CG1HNOMECAMPO. Each property
 * setter raises a changing and a changed notification around the write, but only when the new
 * value differs. The nested key class reads and writes through to its owning entity while one is
 * attached, so the key follows the entity's current CG1HNOMECAMPO. Equals and GetHashCode both
 * start from that same property, so entities that compare equal also hash alike.
 */
using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Dynamic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	[DataContract(IsReference = true)]
	[MetadataType(typeof(ConfigStoricoCO_Validations))]
	public class ConfigStoricoCO : BaseEntity, IEntityWithTypedKey<ConfigStoricoCO.ConfigStoricoCOKey>
	{
		/// <summary>
		/// Backing fields for the properties below; writing them directly would skip the change
		/// notifications the setters raise.
		/// </summary>
		private String _cG1HDESCRIZIONE;
		private Nullable<Int32> _cG1HFLGATTIVO;
		private Nullable<Int32> _cG1HINDMODALITA;
		private String _cG1HNOMECAMPO;
	
		static ConfigStoricoCO()
		{
			// Runs once per type before first use. It attaches the attributes declared on
			// ConfigStoricoCO_Validations to this type's TypeDescriptor, so code that reads
			// metadata through TypeDescriptor sees them as if they were declared here.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ConfigStoricoCO), typeof(ConfigStoricoCO_Validations)), typeof(ConfigStoricoCO));
		}
	
		#region Factory
	
		/// <summary>
		/// Create a new ConfigStoricoCO object.
		/// </summary>
		public ConfigStoricoCO()
		{
	
		}
	
		#endregion
		#region Primitive/Complex properties

		[DataMemberAttribute()]
		[MaxTextLength(128)]
		public String CG1HDESCRIZIONE
		{
			get
			{
				return _cG1HDESCRIZIONE;
			}
			set
			{
				// Object.Equals handles null on either side, so assigning null over null, or the
				// same text again, raises no notifications.
				if (!Object.Equals(value, _cG1HDESCRIZIONE))
				{
					// Changing is raised before the field is written and Changed after it, so
					// listeners see the old value first and the new one second; every setter in
					// these files keeps this order.
					OnPropertyChanging("CG1HDESCRIZIONE");
					_cG1HDESCRIZIONE = value;
					OnPropertyChanged("CG1HDESCRIZIONE");
				}
			}
		}

		[DataMemberAttribute()]
		[WellFormedNumber(9, 0)]
		public Nullable<Int32> CG1HFLGATTIVO
		{
			get
			{
				return _cG1HFLGATTIVO;
			}
			set
			{
				if (!Object.Equals(value, _cG1HFLGATTIVO))
				{
					OnPropertyChanging("CG1HFLGATTIVO");
					_cG1HFLGATTIVO = value;
					OnPropertyChanged("CG1HFLGATTIVO");
				}
			}
		}

		[DataMemberAttribute()]
		[WellFormedNumber(9, 0)]
		public Nullable<Int32> CG1HINDMODALITA
		{
			get
			{
				return _cG1HINDMODALITA;
			}
			set
			{
				if (!Object.Equals(value, _cG1HINDMODALITA))
				{
					OnPropertyChanging("CG1HINDMODALITA");
					_cG1HINDMODALITA = value;
					OnPropertyChanged("CG1HINDMODALITA");
				}
			}
		}

		/// <summary>
		/// The only property marked Mandatory, and the one the key, Equals and GetHashCode are
		/// built on, so changing it changes the entity's identity and hash.
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(128)]
		public String CG1HNOMECAMPO
		{
			get
			{
				return _cG1HNOMECAMPO;
			}
			set
			{
				if (!Object.Equals(value, _cG1HNOMECAMPO))
				{
					OnPropertyChanging("CG1HNOMECAMPO");
					_cG1HNOMECAMPO = value;
					OnPropertyChanged("CG1HNOMECAMPO");
				}
			}
		}

		#endregion
	
		#region Custom informations
		/// <summary>
		/// Support informations, constants wich identify Entity properties and Entity relations
		/// </summary>
		public static class Informations
		{
			public const String EntityName = "ConfigStoricoCO";
			public const String EntitySetName = "ConfigStoricoCOSet";
			
			public const String CG1HDESCRIZIONE = "CG1HDESCRIZIONE";
			public const String CG1HFLGATTIVO = "CG1HFLGATTIVO";
			public const String CG1HINDMODALITA = "CG1HINDMODALITA";
			public const String CG1HNOMECAMPO = "CG1HNOMECAMPO";
		}
		
		/// <summary>
		/// Support informations, constants wich identify Entity database informations
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Physical table and column names; each constant shares its name with the matching
			/// property, e.g. CG1HNOMECAMPO maps to column CG1H_NOMECAMPO.
			/// </summary>
			public const String TableName = "CG1H_CONFIGSTORICO";

			public const String CG1HDESCRIZIONE = "CG1H_DESCRIZIONE";
			public const String CG1HFLGATTIVO = "CG1H_FLGATTIVO";
			public const String CG1HINDMODALITA = "CG1H_INDMODALITA";
			public const String CG1HNOMECAMPO = "CG1H_NOMECAMPO";
		}
		#endregion
	
		#region Entity key
		public ConfigStoricoCOKey CurrentKey
		{
			get
			{
				// Casts the untyped key exposed through IEntityWithKey to this entity's own key
				// type.
				return (ConfigStoricoCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}
	
		[DataContract(IsReference = true)]
		public class ConfigStoricoCOKey : BaseKey
		{
			private String _cG1HNOMECAMPO;
	
			public ConfigStoricoCOKey()
			{ }
	
			public ConfigStoricoCOKey(ConfigStoricoCO currentEntity) : base(currentEntity)
			{ }
	
			[DataMemberAttribute()]
			public String CG1HNOMECAMPO
			{
				get
				{
					// While attached, the entity's property is returned instead of the local
					// field, so the key never reports a stale value.
					if (EntityOwner != null)
					{
						return ((ConfigStoricoCO)EntityOwner).CG1HNOMECAMPO;
					}
					else
						return _cG1HNOMECAMPO;
				}
				set
				{
					// Writes both the local copy and, when attached, the entity itself, so reads
					// through either one agree.
					_cG1HNOMECAMPO = value;
					if (EntityOwner != null)
					{
						((ConfigStoricoCO)EntityOwner).CG1HNOMECAMPO = value;
					}
				}
			}
		}
	
		#endregion
	
		#region Custom equality overrides and operators

		/// <summary>
		/// Determines whether the specified object is equal to the current object.
		/// </summary>
		/// <param name="obj">The object to compare with the current object.</param>
		/// <returns><c>true</c> if the specified object  is equal to the current object; otherwise, <c>false</c>.</returns>
		public override bool Equals( object obj )
		{
			// base.Equals must pass first; after that, only CG1HNOMECAMPO decides identity,
			// followed by the added-items check and any ICanExtendEntityEquals extension.
			if (!base.Equals(obj)) return false;
			ConfigStoricoCO compare = (ConfigStoricoCO)obj;
			if (!Object.Equals(this.CG1HNOMECAMPO, compare.CG1HNOMECAMPO)) return false; // unique key
			if (!CustomEqualityEvaluationForAddedItems(compare)) return false;
		
			// Other properties comparison, if implements ICanExtendEntityEquals<ConfigStoricoCO> interface
			ICanExtendEntityEquals<ConfigStoricoCO> extension = this as ICanExtendEntityEquals<ConfigStoricoCO>;
			if (extension == null)
				return true;
			else
				return extension.ExtendEquals(compare);
		}
		
		/// <summary>
		/// Serves as a hash function for a particular type. 
		/// </summary>
		/// <returns>A hash code for the current object.</returns>
		public override int GetHashCode()
		{
			// Hashes only the key, matching Equals, so two entities equal on CG1HNOMECAMPO get the
			// same hash; a null key hashes to 0.
			int hash = this.CG1HNOMECAMPO != null ? this.CG1HNOMECAMPO.GetHashCode() : 0; // Get hash code for mandatory properties
		
			// Other properties gethashcode, if implements ICanExtendEntityEquals<ConfigStoricoCO> interface
			ICanExtendEntityEquals<ConfigStoricoCO> extension = this as ICanExtendEntityEquals<ConfigStoricoCO>;
			if (extension == null)
				return hash;
			else
				return hash ^ extension.ExtendGetHashCode();
		}

		public static bool operator ==(ConfigStoricoCO obj, ConfigStoricoCO other)
		{
		    // A null left operand is handled here, since calling Equals on a null reference would
		    // throw; two nulls count as equal.
		    if (obj is null)
		        return other is null;
		    return obj.Equals(other);
		}

		public static bool operator !=(ConfigStoricoCO obj, ConfigStoricoCO other)
		{
			// Defined through == so the two operators always give opposite answers.
			return !(obj == other);
		}
		#endregion

		public override IEntityKey CreateKey()
		{
			// Builds a key without an entity; unlike the overload below, it passes none to the
			// base constructor.
			return new ConfigStoricoCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Passes the entity to the base constructor; the cast throws if currentEntity is of
			// another type.
			return new ConfigStoricoCOKey((ConfigStoricoCO)currentEntity);
		}
	}
}

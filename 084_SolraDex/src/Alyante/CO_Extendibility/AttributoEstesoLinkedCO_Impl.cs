/*
 * A serializable linked entity, built on BaseLinkedEntity, that carries an untyped Value and three
 * nullable decimal flags. Equality, hashing and the typed key all rest on Value, so two instances
 * with equal Value are equal whatever their flags hold. Setters raise OnPropertyChanging and
 * OnPropertyChanged only on an actual change. The nested key reads and writes Value through its
 * owner entity when it has one.
 */
#region Usings
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
#endregion

namespace SolraDex.Alyante.CO_Extendibility
{
	#region AttributoEstesoLinkedCO
	#region Implementation

	[global::System.Runtime.Serialization.DataContract(IsReference = true)]
	[global::System.ComponentModel.DataAnnotations.MetadataType(typeof(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO_Validations))]
	public partial class AttributoEstesoLinkedCO : global::SolraDex.AlyCE.DomainModel.BaseLinkedEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<AttributoEstesoLinkedCO.AttributoEstesoLinkedCOKey>
	{
		/// <summary>
		/// Registers the validations class with TypeDescriptor as this type's metadata source; it
		/// runs once, before the type is first used.
		/// </summary>
		static AttributoEstesoLinkedCO()
		{
			global::System.ComponentModel.TypeDescriptor.AddProviderTransparent(new global::System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO), typeof(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO_Validations)), typeof(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO));
		}

		public AttributoEstesoLinkedCO()
		{
		}
	
		/// <summary>
		/// Nullable, so null, 0 and 1 are three distinct states, and the setter treats a move from
		/// null to 0 as a change.
		/// </summary>
		private decimal? _canDelete = default(decimal?);
		[global::System.Runtime.Serialization.DataMember]
		[Flag()]
		public decimal? CanDelete
		{
			get { return _canDelete; }
			set
			{
				if (!object.Equals(value, _canDelete))
				{
					this.OnPropertyChanging(Informations.CanDelete);
					_canDelete = value;
					this.OnPropertyChanged(Informations.CanDelete);
				}
			}
		}
	
		/// <summary>
		/// Same nullable flag pattern as CanDelete.
		/// </summary>
		private decimal? _canGestioneCollegata = default(decimal?);
		[global::System.Runtime.Serialization.DataMember]
		[Flag()]
		public decimal? CanGestioneCollegata
		{
			get { return _canGestioneCollegata; }
			set
			{
				if (!object.Equals(value, _canGestioneCollegata))
				{
					this.OnPropertyChanging(Informations.CanGestioneCollegata);
					_canGestioneCollegata = value;
					this.OnPropertyChanged(Informations.CanGestioneCollegata);
				}
			}
		}
	
		/// <summary>
		/// Same nullable flag pattern; none of the three flags takes part in equality or hashing.
		/// </summary>
		private decimal? _canLookup = default(decimal?);
		[global::System.Runtime.Serialization.DataMember]
		[Flag()]
		public decimal? CanLookup
		{
			get { return _canLookup; }
			set
			{
				if (!object.Equals(value, _canLookup))
				{
					this.OnPropertyChanging(Informations.CanLookup);
					_canLookup = value;
					this.OnPropertyChanged(Informations.CanLookup);
				}
			}
		}
	
		/// <summary>
		/// Declared as object, so any type can be stored; MaxTextLength(4000) is the only
		/// constraint declared on it.
		/// </summary>
		private object _value = default(object);
		[global::System.Runtime.Serialization.DataMember]
		[MaxTextLength(4000)]
		public object Value
		{
			get { return _value; }
			set
			{
				// object.Equals uses the runtime type's Equals: a boxed int 5 and a boxed long 5
				// are unequal, so replacing one with the other raises change events.
				if (!object.Equals(value, _value))
				{
					this.OnPropertyChanging(Informations.Value);
					_value = value;
					this.OnPropertyChanged(Informations.Value);
				}
			}
		}
	
		/// <summary>
		/// Typed view of the base entity's key, expected to come from CreateKey below.
		/// </summary>
		public SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO.AttributoEstesoLinkedCOKey CurrentKey
		{
			[global::System.Diagnostics.DebuggerStepThrough]
			get { return (SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO.AttributoEstesoLinkedCOKey)((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey; }
		}

		#region Object members

		#region Equals

		public override bool Equals(object obj)
		{
			// The cast below assumes base.Equals only lets through objects of this entity type.
			if (!base.Equals(obj)) return false;

			var entity = (AttributoEstesoLinkedCO)obj;
			// The comparison is type-sensitive here too: Value 5 as int against 5 as long makes
			// the entities unequal.
			if (!object.Equals(this.Value, entity.Value)) return false;
			if (!base.CustomEqualityEvaluationForAddedItems(entity)) return false;

			// Another part of this partial class may add comparisons through
			// ICanExtendEntityEquals; without it, equality ends here.
			var customLogic = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO>;
			if (customLogic == null) return true;

			return customLogic.ExtendEquals(entity);
		}

		#endregion
		#region GetHashCode

		public override int GetHashCode()
		{
			// A null Value hashes to 0, and a boxed int 5 hashes to 5, before any extension hash
			// is XORed in.
			int baseHashCode = this.Value != null ? this.Value.GetHashCode() : 0;
			var customLogic = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO>;
			if (customLogic == null) return baseHashCode;

			return baseHashCode ^ customLogic.ExtendGetHashCode();
		}

		#endregion
		#region ==

		public static bool operator ==(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO obj, SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO other)
		{
			// Two nulls are equal, one null is unequal, and otherwise Equals decides.
			return ReferenceEquals(obj, null) ? ReferenceEquals(other, null) : obj.Equals(other);
		}
		

		#endregion
		#region !=

		public static bool operator !=(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO obj, SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO other)
		{
			return !(obj == other);
		}

		#endregion

		#endregion

		#region IEntityKey Members

		[global::System.Diagnostics.DebuggerStepThrough]
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			// Key with no owner, which keeps Value in its own field.
			return new AttributoEstesoLinkedCOKey();
		}

		[global::System.Diagnostics.DebuggerStepThrough]
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Key bound to currentEntity, which must be an AttributoEstesoLinkedCO or the cast
			// throws.
			return new AttributoEstesoLinkedCOKey((AttributoEstesoLinkedCO)currentEntity);
		}

		#endregion

	}
	#endregion
	#region Key
	partial class AttributoEstesoLinkedCO
	{
		[global::System.Runtime.Serialization.DataContract(IsReference = true)]
		public partial class AttributoEstesoLinkedCOKey : global::SolraDex.AlyCE.DomainModel.BaseKey
		{
			public AttributoEstesoLinkedCOKey()
			{
			}

			public AttributoEstesoLinkedCOKey(SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO currentEntity)
			: base(currentEntity)
			{
			}

			/// <summary>
			/// Read only while the key has no EntityOwner.
			/// </summary>
			private object _value = default(object);
			[global::System.Runtime.Serialization.DataMember]
			public object Value
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO)EntityOwner).Value;
					}
					return this._value;
				}
				set
				{
					// Stored locally before the owner is updated, so the key still has the value
					// when EntityOwner is null.
					this._value = value;
					if (this.EntityOwner != null)
					{
						((SolraDex.Alyante.CO_Extendibility.AttributoEstesoLinkedCO)EntityOwner).Value = value;
					}
				}
			}
		}
	}
	#endregion
	#region Informations
	partial class AttributoEstesoLinkedCO 
	{
		/// <summary>
		/// Here the column names equal the property names, and no table name is declared.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string CanDelete = "CanDelete";
			public const string CanGestioneCollegata = "CanGestioneCollegata";
			public const string CanLookup = "CanLookup";
			public const string Value = "Value";
		}

		/// <summary>
		/// Names passed to the change notifications; each must match its property's name.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "AttributoEstesoLinkedCO";
			public const string EntitySetName = "AttributoEstesoLinkedCOSet";
			public const string CanDelete = "CanDelete";
			public const string CanGestioneCollegata = "CanGestioneCollegata";
			public const string CanLookup = "CanLookup";
			public const string Value = "Value";
		}
	}
	#endregion
	#endregion
}

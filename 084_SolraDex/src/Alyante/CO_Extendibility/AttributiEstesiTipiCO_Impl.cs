/*
 * Represents one row of the table named in DatabaseInformations.TableName as a serializable entity
 * identified by the short Idtipo. That id, plus any extension logic, alone drives equality,
 * hashing and the typed key. Descr, Nometabella and three byte fields are plain change-notifying
 * properties: each setter skips equal values and otherwise places the write between
 * OnPropertyChanging and OnPropertyChanged. No property here reads its value from another entity,
 * and the nested key mirrors Idtipo through its owning entity when it has one.
 */
#region Usings
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
#endregion

namespace SolraDex.Alyante.CO_Extendibility
{
	#region AttributiEstesiTipiCO
	#region Implementation

	[global::System.Runtime.Serialization.DataContract(IsReference = true)]
	[global::System.ComponentModel.DataAnnotations.MetadataType(typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO_Validations))]
	public partial class AttributiEstesiTipiCO : global::SolraDex.AlyCE.DomainModel.BaseEntity, global::SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<AttributiEstesiTipiCO.AttributiEstesiTipiCOKey>
	{
		/// <summary>
		/// Makes TypeDescriptor report the attributes declared on the validations class as this
		/// type's own. It runs once per application domain, before first use.
		/// </summary>
		static AttributiEstesiTipiCO()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO), typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO_Validations)), typeof(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO));
		}

		public AttributiEstesiTipiCO()
		{
		}
	
		/// <summary>
		/// Limited to 25 characters by MaxTextLength.
		/// </summary>
		private string _descr = default(string);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		[MaxTextLength(25)]
		public string Descr
		{
			get { return this._descr; }
			set
			{
				if (!object.Equals(value, this._descr))
				{
					this.OnPropertyChanging(Informations.Descr);
					this._descr = value;
					this.OnPropertyChanged(Informations.Descr);
				}
			}
		}
	
		/// <summary>
		/// Identity value; it is 0 until assigned, so new unsaved instances with no id all compare
		/// on 0.
		/// </summary>
		private short _idtipo = default(short);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		public short Idtipo
		{
			get { return this._idtipo; }
			set
			{
				// object.Equals boxes both shorts and compares their values, so writing 3 over 3
				// raises no events.
				if (!object.Equals(value, this._idtipo))
				{
					this.OnPropertyChanging(Informations.Idtipo);
					this._idtipo = value;
					this.OnPropertyChanged(Informations.Idtipo);
				}
			}
		}
	
		/// <summary>
		/// Limited to 30 characters by MaxTextLength.
		/// </summary>
		private string _nometabella = default(string);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		[MaxTextLength(30)]
		public string Nometabella
		{
			get { return this._nometabella; }
			set
			{
				if (!object.Equals(value, this._nometabella))
				{
					this.OnPropertyChanging(Informations.Nometabella);
					this._nometabella = value;
					this.OnPropertyChanged(Informations.Nometabella);
				}
			}
		}
	
		/// <summary>
		/// A byte holds 0 to 255, and larger ints need an explicit cast, which wraps in an
		/// unchecked context: (byte)256 becomes 0.
		/// </summary>
		private byte _ordinamento = default(byte);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		public byte Ordinamento
		{
			get { return this._ordinamento; }
			set
			{
				if (!object.Equals(value, this._ordinamento))
				{
					this.OnPropertyChanging(Informations.Ordinamento);
					this._ordinamento = value;
					this.OnPropertyChanged(Informations.Ordinamento);
				}
			}
		}
	
		/// <summary>
		/// Follows the same byte pattern as Ordinamento; this code enforces no range beyond 0 to
		/// 255.
		/// </summary>
		private byte _perditta = default(byte);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		public byte Perditta
		{
			get { return this._perditta; }
			set
			{
				if (!object.Equals(value, this._perditta))
				{
					this.OnPropertyChanging(Informations.Perditta);
					this._perditta = value;
					this.OnPropertyChanged(Informations.Perditta);
				}
			}
		}
	
		/// <summary>
		/// Also a byte, with no limit here beyond the type's range; Mandatory is the only rule
		/// declared on it.
		/// </summary>
		private byte _visibile = default(byte);
		[global::System.Runtime.Serialization.DataMember]
		[Mandatory()]
		public byte Visibile
		{
			get { return this._visibile; }
			set
			{
				if (!object.Equals(value, this._visibile))
				{
					this.OnPropertyChanging(Informations.Visibile);
					this._visibile = value;
					this.OnPropertyChanged(Informations.Visibile);
				}
			}
		}
	
		/// <summary>
		/// Typed view of the base entity's key, expected to come from CreateKey below.
		/// </summary>
		public SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO.AttributiEstesiTipiCOKey CurrentKey
		{
			[global::System.Diagnostics.DebuggerStepThrough]
			get { return (SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO.AttributiEstesiTipiCOKey)((global::SolraDex.AlyCE.DomainModel.IEntityWithKey)this).CurrentKey; }
		}

		#region Object members
		
		#region Equals

		public override bool Equals(object obj)
		{
			// The cast that follows assumes base.Equals only lets through objects of this entity
			// type.
			if (!base.Equals(obj)) return false;

			var entity = (AttributiEstesiTipiCO)obj;
			// Idtipo 3 against 3 continues to the remaining checks whatever Descr or Ordinamento
			// hold; 3 against 4 returns false immediately.
			if (!object.Equals(this.Idtipo, entity.Idtipo)) return false;
			if (!base.CustomEqualityEvaluationForAddedItems(entity)) return false;
				
			// Without an ICanExtendEntityEquals implementation in another part of this partial
			// class, equality stops here and returns true.
			var customLogic = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO>;
			if (customLogic == null) return true;

			return customLogic.ExtendEquals(entity);
		}

		#endregion
		#region GetHashCode

		public override int GetHashCode()
		{
			// Only Idtipo feeds the base hash, so entities that differ only in non-key fields hash
			// alike, consistent with Equals ignoring those fields too.
			int baseHashCode = this.Idtipo.GetHashCode();
			var customLogic = this as global::SolraDex.AlyCE.DomainModel.ICanExtendEntityEquals<SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO>;
			if (customLogic == null) return baseHashCode;

			return baseHashCode ^ customLogic.ExtendGetHashCode();
		}

		#endregion
		#region ==
		
		public static bool operator ==(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO obj, SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO other)
		{
		    // Two nulls are equal, a single null is unequal, and otherwise the overridden Equals
		    // decides.
		    return ReferenceEquals(obj, null) ? ReferenceEquals(other, null) : obj.Equals(other);
		}
		

		#endregion
		#region !=

		public static bool operator !=(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO obj, SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO other)
		{
		    return !(obj == other);
		}

		#endregion
		
		#endregion
		
		#region IEntityKey Members

		[global::System.Diagnostics.DebuggerStepThrough]
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			// Unattached key that keeps Idtipo in its own field.
			return new AttributiEstesiTipiCOKey();
		}

		[global::System.Diagnostics.DebuggerStepThrough]
		public override global::SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(global::SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			// Bound key; currentEntity must be an AttributiEstesiTipiCO or the cast throws.
			return new AttributiEstesiTipiCOKey((AttributiEstesiTipiCO)currentEntity);
		}

		#endregion

	}
	#endregion
	#region Key
	partial class AttributiEstesiTipiCO
	{
		[global::System.Runtime.Serialization.DataContract(IsReference = true)]
		public partial class AttributiEstesiTipiCOKey : global::SolraDex.AlyCE.DomainModel.BaseKey
		{
			public AttributiEstesiTipiCOKey()
			{
			}

			public AttributiEstesiTipiCOKey(SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO currentEntity)
			: base(currentEntity)
			{
			}

			/// <summary>
			/// Used only while EntityOwner is null.
			/// </summary>
			private short _idtipo = default(short);
			[global::System.Runtime.Serialization.DataMember]
			public short Idtipo
			{
				get
				{
					if (this.EntityOwner != null)
					{
						return ((SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO)EntityOwner).Idtipo;
					}
					return this._idtipo;
				}
				set
				{
					// Written before the owner is updated, so the key keeps the last value even
					// when it has no owner.
					this._idtipo = value;
					if (this.EntityOwner != null)
					{
						((SolraDex.Alyante.CO_Extendibility.AttributiEstesiTipiCO)EntityOwner).Idtipo = value;
					}
				}
			}
		}
	}
	#endregion
	#region Informations
	partial class AttributiEstesiTipiCO 
	{
		/// <summary>
		/// Database table and column names matching each property.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "CO5A_TIPIATTRIBUTI";
			public const string Descr = "CO5A_DESCR";
			public const string Idtipo = "CO5A_IDTIPO";
			public const string Nometabella = "CO5A_NOMETABELLA";
			public const string Ordinamento = "CO5A_ORDINAMENTO";
			public const string Perditta = "CO5A_PERDITTA";
			public const string Visibile = "CO5A_VISIBILE";
		}
	    
		/// <summary>
		/// Names used in change notifications; each must match its property's name.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "AttributiEstesiTipiCO";
			public const string EntitySetName = "AttributiEstesiTipiCOSet";
			public const string Descr = "Descr";
			public const string Idtipo = "Idtipo";
			public const string Nometabella = "Nometabella";
			public const string Ordinamento = "Ordinamento";
			public const string Perditta = "Perditta";
			public const string Visibile = "Visibile";
		}
	}
	#endregion
	#endregion
}

namespace SolraDex.Alyante.CI_TabelleModulo
{
	using System;
	using System.Linq;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using System.Diagnostics.CodeAnalysis;
	using System.ComponentModel;
	using System.CodeDom.Compiler;

	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// Entity: DescrizioneLinguaCI.
	/// Description: No description available in the data dictionary.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(DescrizioneLinguaCI_Validations))]
	public partial class DescrizioneLinguaCI : BaseEntity, IEntityWithTypedKey<DescrizioneLinguaCI.DescrizioneLinguaCIKey>
	{
		#region Static constructor

		[SuppressMessage("Microsoft.Performance", "CA1810:InitializeReferenceTypeStaticFieldsInline")]
		static DescrizioneLinguaCI()
		{
			// Registers DescrizioneLinguaCI_Validations as the metadata source with
			// TypeDescriptor, so validation that reads attributes through TypeDescriptor sees the
			// rules declared there. MetadataTypeAttribute alone is not enough for that.
			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DescrizioneLinguaCI), typeof(DescrizioneLinguaCI_Validations)), typeof(DescrizioneLinguaCI));
		}

		#endregion

		#region Constructor

		/// <summary>
		/// Initialize a new instance of <see cref="DescrizioneLinguaCI" /> class.
		/// </summary>
		public DescrizioneLinguaCI() : 
				base()
		{
		}

		#endregion

		#region Public properties

		/// <summary>
		/// The property 'CodLinguaMg52' returns or sets the CodLinguaMg52.
		/// The value is mandatory and contains at most 4 characters.
		/// </summary>
		[DataMember()]
		[MaxTextLength(4)]
		[Mandatory()]
		internal string CodLinguaMg52
		{
			get
			{
				return this._codLinguaMg52;
			}
			private set
			{
				if (!object.Equals(value, this._codLinguaMg52))
				{
					// Changing is raised before the field is written and Changed after it.
					// Assigning an equal value raises neither.
					this.OnPropertyChanging("CodLinguaMg52");
					this._codLinguaMg52 = value;
					this.OnPropertyChanged("CodLinguaMg52");
				}
			}
		}
		private string _codLinguaMg52;

		/// <summary>
		/// The property 'Descrizione' returns or sets the Descrizione.
		/// The value can be null and contains at most 1024 characters.
		/// </summary>
		[DataMember()]
		[MaxTextLength(1024)]
		public string Descrizione
		{
			get
			{
				return this._descrizione;
			}
			set
			{
				if (!object.Equals(value, this._descrizione))
				{
					this.OnPropertyChanging("Descrizione");
					this._descrizione = value;
					this.OnPropertyChanged("Descrizione");
				}
			}
		}
		private string _descrizione;

		/// <summary>
		/// The property 'Iddeslin' returns or sets the Iddeslin.
		/// The value has 18 digits of precision and 0 decimal digits. The value is between -999999999999999999 and 999999999999999999.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(18, 0)]
		public decimal Iddeslin
		{
			get
			{
				return this._iddeslin;
			}
			set
			{
				if (!object.Equals(value, this._iddeslin))
				{
					this.OnPropertyChanging("Iddeslin");
					this._iddeslin = value;
					this.OnPropertyChanged("Iddeslin");
				}
			}
		}
		private decimal _iddeslin;

		/// <summary>
		/// The property 'Idprov' returns or sets the Idprov.
		/// The value has 18 digits of precision and 0 decimal digits. The value is between -999999999999999999 and 999999999999999999.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(18, 0)]
		public decimal Idprov
		{
			get
			{
				return this._idprov;
			}
			set
			{
				if (!object.Equals(value, this._idprov))
				{
					this.OnPropertyChanging("Idprov");
					this._idprov = value;
					this.OnPropertyChanged("Idprov");
				}
			}
		}
		private decimal _idprov;

		/// <summary>
		/// The property 'ProvidFw4a' returns or sets the ProvidFw4a.
		/// The value has 4 digits of precision and 0 decimal digits. The value is between -9999 and 9999.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[WellFormedNumber(4, 0)]
		public decimal ProvidFw4a
		{
			get
			{
				return this._providFw4a;
			}
			set
			{
				if (!object.Equals(value, this._providFw4a))
				{
					this.OnPropertyChanging("ProvidFw4a");
					this._providFw4a = value;
					this.OnPropertyChanged("ProvidFw4a");
				}
			}
		}
		private decimal _providFw4a;
		#endregion
	
		#region Entity key

		/// <summary>
		/// The property 'CurrentKey' is an helper for the EntityKey that identifies the entity.
		/// </summary>
		public DescrizioneLinguaCIKey CurrentKey
		{
			get
			{
				return (DescrizioneLinguaCIKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		/// <summary>
		/// Entity <see cref="DescrizioneLinguaCI" /> key
		/// </summary>
		[SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")]
		[DataContract(IsReference=true)]
		public class DescrizioneLinguaCIKey : BaseKey
		{
			/// <summary>
			/// Initialize a new instance of <see cref="DescrizioneLinguaCIKey" /> class.
			/// </summary>
			public DescrizioneLinguaCIKey()
			{
			}

			/// <summary>
			/// Initialize a new instance of <see cref="DescrizioneLinguaCIKey" /> class.
			/// </summary>
			/// <param name="currentEntity">The current entity</param>
			public DescrizioneLinguaCIKey(DescrizioneLinguaCI currentEntity) :
					base(currentEntity)
			{
			}

			/// <summary>
			/// The property 'Idprov'.
			/// </summary>
			[DataMember()]
			public decimal Idprov
			{
				get
				{
					// While attached to an entity, the key reads the entity's live values. The
					// private field is used only when the key has no owner.
					if (this.EntityOwner != null)
						return ((DescrizioneLinguaCI)this.EntityOwner).Idprov;
					return this._idprov;
				}
				set
				{
					// The setter writes both the field and the owner. A value later set directly
					// on the entity does not reach the field, so a detached key holds the last
					// value set through the key.
					this._idprov = value;
					if (this.EntityOwner != null)
					{
						((DescrizioneLinguaCI)this.EntityOwner).Idprov = value;
					}
				}
			}
			private decimal _idprov;


			/// <summary>
			/// The property 'ProvidFw4a'.
			/// </summary>
			[DataMember()]
			public decimal ProvidFw4a
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DescrizioneLinguaCI)this.EntityOwner).ProvidFw4a;
					return this._providFw4a;
				}
				set
				{
					this._providFw4a = value;
					if (this.EntityOwner != null)
					{
						((DescrizioneLinguaCI)this.EntityOwner).ProvidFw4a = value;
					}
				}
			}
			private decimal _providFw4a;
		}

		
		#endregion

		#region External entities

		/// <summary>
		/// Returns or sets the value of the relation 'CI99_FK_COMPLANG_DESLIN'.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[ExternalRelation()]
		public SolraDex.Alyante.CO_TabelleModulo.LinguaCO LinguaCO
		{
			get
			{
				return this._linguaCO;
			}
			set
			{
				if (!object.Equals(value, this._linguaCO))
				{
					this.OnPropertyChanging("LinguaCO");
					this._linguaCO = value;
					if (value != null)
					{
						// CodLinguaMg52 has a private setter, so it changes only here. It always
						// mirrors the linked language's CodLingua. Clearing the relation sets it
						// to null, which breaks its Mandatory rule.
						this.CodLinguaMg52 = (string)value.GetPropertyValue("CodLingua");
					}
					else
					{
						this.CodLinguaMg52 = null;
					}
					this.OnPropertyChanged("LinguaCO");
				}
			}
		}
		private SolraDex.Alyante.CO_TabelleModulo.LinguaCO  _linguaCO;

		/// <summary>
		/// Loads "LinguaCO" from its key.
		/// </summary>
		/// <param name="externalKey">The reference of key associated to entity.</param>
		public void SetExternal_LinguaCO_FromKey(SolraDex.Alyante.CO_TabelleModulo.LinguaCO.LinguaCOKey externalKey)
		{
			this.LoadExternal("LinguaCO", externalKey);
		}

		#endregion

		#region Private methods

		/// <summary>
		/// Evaluates equality based on typed keys.
		/// </summary>
		public override bool Equals(object obj)
		{
			// The cast below relies on base.Equals having already rejected obj.
			if (!base.Equals(obj))
			{
				return false;
			}
			DescrizioneLinguaCI other = (DescrizioneLinguaCI)obj;
			// Identity is Idprov plus ProvidFw4a only. Two entities that differ only in Iddeslin
			// or Descrizione still pass this check.
			if (!object.Equals(this.Idprov, other.Idprov) 
				|| !object.Equals(this.ProvidFw4a, other.ProvidFw4a))
			{
				return false;
			}
			if (!this.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}
			// A partial class can implement ICanExtendEntityEquals to add conditions. GetHashCode
			// must mix in the same extender so that equal entities keep equal hashes.
			ICanExtendEntityEquals<DescrizioneLinguaCI> extender = this as ICanExtendEntityEquals<DescrizioneLinguaCI>;
			if (extender == null)
				return true;
			return extender.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// XOR is symmetric, so Idprov 1 with ProvidFw4a 2 hashes the same as Idprov 2 with
			// ProvidFw4a 1. Equality still tells them apart.
			int hashCode = this.Idprov.GetHashCode() ^ this.ProvidFw4a.GetHashCode();
			ICanExtendEntityEquals<DescrizioneLinguaCI> extender = this as ICanExtendEntityEquals<DescrizioneLinguaCI>;
			if (extender == null)
				return hashCode;
			return hashCode ^ extender.ExtendGetHashCode();	
		}

		public static bool operator ==(DescrizioneLinguaCI obj, DescrizioneLinguaCI other)
		{
			// The casts to object avoid calling this operator recursively. Two nulls compare
			// equal, and a null compared with an instance compares unequal.
			if ((object)obj != null)
				return obj.Equals(other);
			return (object)other == null;
		}

		public static bool operator !=(DescrizioneLinguaCI obj, DescrizioneLinguaCI other)
		{
			return !(obj == other);
		}
		
		/// <summary>
		/// Creates the entity key.
		/// </summary>
		/// <returns>The key of entity.</returns>
		public override IEntityKey CreateKey()
		{
			// A key created without an owner keeps its values only in its own fields.
			return new DescrizioneLinguaCIKey();
		}

		/// <summary>
		/// Creates the entity key associated with current entity.
		/// </summary>
		/// <param name="currentEntity">The instance of current entity.</param>
		/// <returns>The key of entity.</returns>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// This throws InvalidCastException when currentEntity is not a DescrizioneLinguaCI.
			return new DescrizioneLinguaCIKey((DescrizioneLinguaCI)currentEntity);
		}
		#endregion
	}
}

/*
 * Defines an entity whose identity is the triple DittaCg18, Macrocat and Tipocf, with validation
 * attributes on its scalar properties and two child sets, Categorie and DescrizioniLingua. Each
 * scalar setter raises OnPropertyChanging and OnPropertyChanged only when the value actually
 * differs. Setting Descrmacrocat also passes the text to
 * DescrizioniLinguaMGHelper.InsertOrUpdateDescription, together with the current Idprov and
 * IdEntityWithDescriptions. Equals and GetHashCode use the same three key fields, and a partial
 * extension can refine both. The nested key class reads and writes through to its owning entity
 * when it has one.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region MacroCategoriaMG

	[MetadataType(typeof(MacroCategoriaMG_Validations))]
	[DataContract(IsReference = true)]
	public partial class MacroCategoriaMG : SolraDex.AlyCE.DomainModel.BaseEntity, IEntityWithTypedKey<MacroCategoriaMG.MacroCategoriaMGKey>
	{
		private string _descrmacrocat;
		private decimal _dittaCg18;
		private Nullable<int> _idEntityWithDescriptions;
		private Nullable<decimal> _idmediaCg99;
		private int _idprov;
		private string _macrocat;
		private decimal _tipocf;
		private CategoriaMGSet _categorie;
		private DescrizioneLinguaMGSet _descrizioniLingua;

		/// <summary>
		/// Runs from the Descrmacrocat setter after the new text is stored. The helper receives
		/// whatever Idprov and IdEntityWithDescriptions hold at that moment.
		/// </summary>
		private void PostSet_Descrmacrocat(string value)
		{
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, true);
		}
		static MacroCategoriaMG()
		{
			// Registers MacroCategoriaMG_Validations as an extra metadata source, so lookups
			// through TypeDescriptor also see the attributes declared on that class.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(MacroCategoriaMG), typeof(MacroCategoriaMG_Validations)), typeof(MacroCategoriaMG));
		}

		public MacroCategoriaMG()
		{
			// Writes the field directly, bypassing the private setter, so this assignment raises
			// no change notification.
			_idEntityWithDescriptions = 1013;
			// Goes through the internal setter, so the new set is registered with
			// AddChildrenCollection. The field is still null here, so nothing is removed first.
			Categorie = new CategoriaMGSet(this);
			DescrizioniLingua = new DescrizioneLinguaMGSet(this);
			// Runs last, after the child sets exist, so partial code can rely on them.
			InitializePartial();
		}
		partial void InitializePartial();

		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(30)]
		public string Descrmacrocat
		{
			get
			{
				return this._descrmacrocat;
			}
			set
			{
				// Object.Equals compares by value and treats two nulls as equal. Reassigning the
				// current value therefore does nothing and raises no events.
				if (!Object.Equals(value, this._descrmacrocat))
				{
					OnPropertyChanging("Descrmacrocat");
					this._descrmacrocat = value;
					// The description helper runs between the field update and OnPropertyChanged,
					// so listeners are notified only after the language descriptions are updated.
					PostSet_Descrmacrocat(value);
					OnPropertyChanged("Descrmacrocat");
				}
			}
		}

		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
		public decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				if (!Object.Equals(value, this._dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember()]
		public Nullable<int> IdEntityWithDescriptions
		{
			get
			{
				return this._idEntityWithDescriptions;
			}
			private set
			{
				if (!Object.Equals(value, this._idEntityWithDescriptions))
				{
					OnPropertyChanging("IdEntityWithDescriptions");
					this._idEntityWithDescriptions = value;
					OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}

		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(12, 0)]
		public Nullable<decimal> IdmediaCg99
		{
			get
			{
				return this._idmediaCg99;
			}
			set
			{
				if (!Object.Equals(value, this._idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
		public int Idprov
		{
			get
			{
				return this._idprov;
			}
			set
			{
				if (!Object.Equals(value, this._idprov))
				{
					OnPropertyChanging("Idprov");
					this._idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}

		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(3)]
		public string Macrocat
		{
			get
			{
				return this._macrocat;
			}
			set
			{
				if (!Object.Equals(value, this._macrocat))
				{
					OnPropertyChanging("Macrocat");
					this._macrocat = value;
					OnPropertyChanged("Macrocat");
				}
			}
		}

		[DataMember()]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
		public decimal Tipocf
		{
			get
			{
				return this._tipocf;
			}
			set
			{
				if (!Object.Equals(value, this._tipocf))
				{
					OnPropertyChanging("Tipocf");
					this._tipocf = value;
					OnPropertyChanged("Tipocf");
				}
			}
		}
		#region CurrentKey

		/// <summary>
		/// The CreateKey overrides below build MacroCategoriaMGKey instances, which this cast
		/// expects.
		/// </summary>
		public MacroCategoriaMGKey CurrentKey
		{
			get
			{
				return (MacroCategoriaMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		#endregion

		#region Collections

		[DataMember()]
		[InternalMultipleRelationAttribute()]
		public CategoriaMGSet Categorie
		{
			get
			{
				// Lazily rebuilds a missing set and registers it, so this getter never returns
				// null.
				if (this._categorie == null)
				{
					this._categorie = new CategoriaMGSet(this);
					AddChildrenCollection(this._categorie);
				}
				return this._categorie;
			}
			internal set
			{
				if (!Object.Equals(value, this._categorie))
				{
					OnPropertyChanging("Categorie");
					// Unregisters the old set before swapping, so the entity stops tracking it as
					// a child collection.
					if (this._categorie != null)
						RemoveChildrenCollection(this._categorie);
					this._categorie = value;
					AddChildrenCollection(this._categorie);
					OnPropertyChanged("Categorie");
				}
			}
		}

		[DataMember()]
		[InternalMultipleRelationAttribute()]
		public DescrizioneLinguaMGSet DescrizioniLingua
		{
			get
			{
				// Same lazy creation as Categorie: a missing set is created and registered on
				// first read.
				if (this._descrizioniLingua == null)
				{
					this._descrizioniLingua = new DescrizioneLinguaMGSet(this);
					AddChildrenCollection(this._descrizioniLingua);
				}
				return this._descrizioniLingua;
			}
			internal set
			{
				if (!Object.Equals(value, this._descrizioniLingua))
				{
					OnPropertyChanging("DescrizioniLingua");
					if (this._descrizioniLingua != null)
						RemoveChildrenCollection(this._descrizioniLingua);
					this._descrizioniLingua = value;
					AddChildrenCollection(this._descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		#endregion

		/// <summary>
		/// Equality depends first on base.Equals, then on the key fields, then on
		/// CustomEqualityEvaluationForAddedItems, and finally on an optional ICanExtendEntityEquals
		/// implementation.
		/// </summary>
		public override bool Equals(Object obj)
		{
			if (!base.Equals(obj))
				return false;
			// This direct cast throws InvalidCastException if an object of another type ever gets
			// past base.Equals.
			MacroCategoriaMG other = (MacroCategoriaMG)obj;
			// Only the key fields are compared. For example, two entities with DittaCg18 1,
			// Macrocat "A01" and Tipocf 0 pass this step even when their Descrmacrocat values
			// differ.
			if (!Object.Equals(this.DittaCg18, other.DittaCg18) || !Object.Equals(this.Macrocat, other.Macrocat) || !Object.Equals(this.Tipocf, other.Tipocf))
				return false;
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			ICanExtendEntityEquals<MacroCategoriaMG> thisExtension = this as ICanExtendEntityEquals<MacroCategoriaMG>;
			if (thisExtension == null)
				return true;
			return thisExtension.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// XOR of the three key hashes, with a null Macrocat contributing 0. Fields that
			// compare equal give equal hashes, which keeps this consistent with Equals; for
			// instance, decimal 1 and 1.0 hash alike.
			int hashCode = (DittaCg18.GetHashCode() ^ (Macrocat != null ? Macrocat.GetHashCode() : 0) ^ Tipocf.GetHashCode());
			ICanExtendEntityEquals<MacroCategoriaMG> thisExtension = this as ICanExtendEntityEquals<MacroCategoriaMG>;
			if (thisExtension == null)
				return hashCode;
			return (hashCode ^ thisExtension.ExtendGetHashCode());
		}

		public static Boolean operator ==(MacroCategoriaMG obj, MacroCategoriaMG other)
		{
			// The Object casts keep this from calling the operator recursively. Two nulls compare
			// equal, while null against non-null is false.
			if ((Object)obj == null)
				return (Object)other == null;
			return obj.Equals(other);
		}

		public static Boolean operator !=(MacroCategoriaMG obj, MacroCategoriaMG other)
		{
			return !(obj == other);
		}


		#region Key

		[DataContract(IsReference = true)]
		public partial class MacroCategoriaMGKey : BaseKey
		{
			/// <summary>
			/// These backing fields are used only while the key has no EntityOwner.
			/// </summary>
			private decimal _dittaCg18;
			private string _macrocat;
			private decimal _tipocf;

			public MacroCategoriaMGKey() : base()
			{ }
			public MacroCategoriaMGKey(MacroCategoriaMG currentEntity) : base(currentEntity)
			{ }
			[DataMember()]
			public decimal DittaCg18
			{
				get
				{
					// With an owner, the value is read live from the entity, so the key follows
					// later edits to it.
					if (EntityOwner != null)
						return ((MacroCategoriaMG)EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					// The value is stored locally and also pushed to the owner, so the owner
					// raises its usual change notifications.
					_dittaCg18 = value;
					if (EntityOwner != null)
						((MacroCategoriaMG)EntityOwner).DittaCg18 = value;
				}
			}
			[DataMember()]
			public string Macrocat
			{
				get
				{
					if (EntityOwner != null)
						return ((MacroCategoriaMG)EntityOwner).Macrocat;
					return _macrocat;
				}
				set
				{
					_macrocat = value;
					if (EntityOwner != null)
						((MacroCategoriaMG)EntityOwner).Macrocat = value;
				}
			}
			[DataMember()]
			public decimal Tipocf
			{
				get
				{
					if (EntityOwner != null)
						return ((MacroCategoriaMG)EntityOwner).Tipocf;
					return _tipocf;
				}
				set
				{
					_tipocf = value;
					if (EntityOwner != null)
						((MacroCategoriaMG)EntityOwner).Tipocf = value;
				}
			}
		}

		public override IEntityKey CreateKey()
		{
			// Returns a key with no owner, which holds its values in its own fields.
			return new MacroCategoriaMGKey();
		}
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Returns a key bound to the given entity. The cast throws if that entity is not a
			// MacroCategoriaMG.
			return new MacroCategoriaMGKey((MacroCategoriaMG)currentEntity);
		}

		#endregion

	}
	#endregion
}

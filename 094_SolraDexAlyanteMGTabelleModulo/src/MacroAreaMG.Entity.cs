namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A macro area of customers or suppliers (TipoCf), parent of the areas.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(MacroAreaMG_Validations))]
	public class MacroAreaMG : BaseEntity, IEntityWithTypedKey<MacroAreaMG.MacroAreaMGKey>
	{
		static MacroAreaMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(MacroAreaMG), typeof(MacroAreaMG_Validations)), typeof(MacroAreaMG));
		}

		public MacroAreaMG()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				if(!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public System.Decimal Tipocf
		{
			get { return _tipocf; }
			set
			{
				if(!object.Equals(value, _tipocf))
				{
					OnPropertyChanging("Tipocf");
					_tipocf = value;
					OnPropertyChanged("Tipocf");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public System.String CodiceMacroarea
		{
			get { return _codiceMacroarea; }
			set
			{
				if(!object.Equals(value, _codiceMacroarea))
				{
					OnPropertyChanging("CodiceMacroarea");
					_codiceMacroarea = value;
					OnPropertyChanged("CodiceMacroarea");
				}
			}
		}

		[DataMember]
		public System.String Descrmacroar
		{
			get { return _descrmacroar; }
			set
			{
				if(!object.Equals(value, _descrmacroar))
				{
					OnPropertyChanging("Descrmacroar");
					_descrmacroar = value;
					OnPropertyChanged("Descrmacroar");
				}
			}
		}

		private System.Decimal _dittaCg18;
		private System.Decimal _tipocf;
		private System.String _codiceMacroarea;
		private System.String _descrmacroar;

		public new MacroAreaMG.MacroAreaMGKey CurrentKey
		{
			get { return (MacroAreaMG.MacroAreaMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Relations
		[DataMember]
		[InternalMultipleRelation]
		public AreaMGSet Aree
		{
			get
			{
				if (_aree == null)
				{
					_aree = new AreaMGSet(this);
					AddChildrenCollection(_aree);
				}
				return _aree;
			}
			set
			{
				if (!object.Equals(value, _aree))
				{
					OnPropertyChanging("Aree");
					if (_aree != null)
						RemoveChildrenCollection(_aree);
					_aree = value;
					AddChildrenCollection(_aree);
					OnPropertyChanged("Aree");
				}
			}
		}
		private AreaMGSet _aree;

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (MacroAreaMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Tipocf, other.Tipocf)) return false;
			if (!object.Equals(this.CodiceMacroarea, other.CodiceMacroarea)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<MacroAreaMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ this.Tipocf.GetHashCode() ^ (this.CodiceMacroarea == null ? 0 : this.CodiceMacroarea.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<MacroAreaMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(MacroAreaMG obj, MacroAreaMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(MacroAreaMG obj, MacroAreaMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new MacroAreaMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new MacroAreaMGKey((MacroAreaMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "MacroAreaMG";
			public const string EntitySetName = "MacroAreaMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Tipocf = "Tipocf";
			public const string CodiceMacroarea = "CodiceMacroarea";
			public const string Descrmacroar = "Descrmacroar";
			public const string Aree = "Aree";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class MacroAreaMGKey : BaseKey
		{
			public MacroAreaMGKey() : base()
			{
			}

			public MacroAreaMGKey(MacroAreaMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((MacroAreaMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((MacroAreaMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.Decimal Tipocf
			{
				get
				{
					if (this.EntityOwner != null)
						return ((MacroAreaMG)this.EntityOwner).Tipocf;
					return _tipocf;
				}
				set
				{
					this._tipocf = value;
					if (this.EntityOwner != null)
						((MacroAreaMG)this.EntityOwner).Tipocf = value;
				}
			}
			private System.Decimal _tipocf;

			[DataMember]
			public System.String CodiceMacroarea
			{
				get
				{
					if (this.EntityOwner != null)
						return ((MacroAreaMG)this.EntityOwner).CodiceMacroarea;
					return _codiceMacroarea;
				}
				set
				{
					this._codiceMacroarea = value;
					if (this.EntityOwner != null)
						((MacroAreaMG)this.EntityOwner).CodiceMacroarea = value;
				}
			}
			private System.String _codiceMacroarea;
		}
	}
}

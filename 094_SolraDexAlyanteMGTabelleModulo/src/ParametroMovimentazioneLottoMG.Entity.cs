namespace SolraDex.Alyante.MG_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A lot movement parameter of a company (movement type and its lot rules).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ParametroMovimentazioneLottoMG_Validations))]
	public class ParametroMovimentazioneLottoMG : BaseEntity, IEntityWithTypedKey<ParametroMovimentazioneLottoMG.ParametroMovimentazioneLottoMGKey>
	{
		static ParametroMovimentazioneLottoMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ParametroMovimentazioneLottoMG), typeof(ParametroMovimentazioneLottoMG_Validations)), typeof(ParametroMovimentazioneLottoMG));
		}

		public ParametroMovimentazioneLottoMG()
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
		public System.Decimal Prog
		{
			get { return _prog; }
			set
			{
				if(!object.Equals(value, _prog))
				{
					OnPropertyChanging("Prog");
					_prog = value;
					OnPropertyChanged("Prog");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgAggprogval
		{
			get { return _flgAggprogval; }
			set
			{
				if(!object.Equals(value, _flgAggprogval))
				{
					OnPropertyChanging("FlgAggprogval");
					_flgAggprogval = value;
					OnPropertyChanged("FlgAggprogval");
				}
			}
		}

		[DataMember]
		public System.Decimal FlgNote
		{
			get { return _flgNote; }
			set
			{
				if(!object.Equals(value, _flgNote))
				{
					OnPropertyChanging("FlgNote");
					_flgNote = value;
					OnPropertyChanged("FlgNote");
				}
			}
		}

		[DataMember]
		public System.Decimal IndGiacsca
		{
			get { return _indGiacsca; }
			set
			{
				if(!object.Equals(value, _indGiacsca))
				{
					OnPropertyChanging("IndGiacsca");
					_indGiacsca = value;
					OnPropertyChanged("IndGiacsca");
				}
			}
		}

		[DataMember]
		public System.String Tipomov
		{
			get { return _tipomov; }
			set
			{
				if(!object.Equals(value, _tipomov))
				{
					OnPropertyChanging("Tipomov");
					_tipomov = value;
					OnPropertyChanged("Tipomov");
				}
			}
		}

		private System.Decimal _dittaCg18;
		private System.Decimal _prog;
		private System.Decimal _flgAggprogval;
		private System.Decimal _flgNote;
		private System.Decimal _indGiacsca;
		private System.String _tipomov;

		public new ParametroMovimentazioneLottoMG.ParametroMovimentazioneLottoMGKey CurrentKey
		{
			get { return (ParametroMovimentazioneLottoMG.ParametroMovimentazioneLottoMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (ParametroMovimentazioneLottoMG)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Prog, other.Prog)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<ParametroMovimentazioneLottoMG>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ this.Prog.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<ParametroMovimentazioneLottoMG>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(ParametroMovimentazioneLottoMG obj, ParametroMovimentazioneLottoMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(ParametroMovimentazioneLottoMG obj, ParametroMovimentazioneLottoMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new ParametroMovimentazioneLottoMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ParametroMovimentazioneLottoMGKey((ParametroMovimentazioneLottoMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "ParametroMovimentazioneLottoMG";
			public const string EntitySetName = "ParametroMovimentazioneLottoMGSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Prog = "Prog";
			public const string FlgAggprogval = "FlgAggprogval";
			public const string FlgNote = "FlgNote";
			public const string IndGiacsca = "IndGiacsca";
			public const string Tipomov = "Tipomov";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class ParametroMovimentazioneLottoMGKey : BaseKey
		{
			public ParametroMovimentazioneLottoMGKey() : base()
			{
			}

			public ParametroMovimentazioneLottoMGKey(ParametroMovimentazioneLottoMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ParametroMovimentazioneLottoMG)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((ParametroMovimentazioneLottoMG)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.Decimal Prog
			{
				get
				{
					if (this.EntityOwner != null)
						return ((ParametroMovimentazioneLottoMG)this.EntityOwner).Prog;
					return _prog;
				}
				set
				{
					this._prog = value;
					if (this.EntityOwner != null)
						((ParametroMovimentazioneLottoMG)this.EntityOwner).Prog = value;
				}
			}
			private System.Decimal _prog;
		}
	}
}

namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A sub-project of a project (PD69_SOTTOPROGETTI), keyed by company, project and sub-project code
	/// as the warehouse synchronisation (WMSSynch) reads it.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(RigaSottoProgettoPD_Validations))]
	public class RigaSottoProgettoPD : BaseEntity, IEntityWithTypedKey<RigaSottoProgettoPD.RigaSottoProgettoPDKey>
	{
		static RigaSottoProgettoPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(RigaSottoProgettoPD), typeof(RigaSottoProgettoPD_Validations)), typeof(RigaSottoProgettoPD));
		}

		public RigaSottoProgettoPD()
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
		[MaxTextLength(25)]
		public System.String CodProgPd68
		{
			get { return _codProgPd68; }
			set
			{
				if(!object.Equals(value, _codProgPd68))
				{
					OnPropertyChanging("CodProgPd68");
					_codProgPd68 = value;
					OnPropertyChanged("CodProgPd68");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(4)]
		public System.String Sotprog
		{
			get { return _sotprog; }
			set
			{
				if(!object.Equals(value, _sotprog))
				{
					OnPropertyChanging("Sotprog");
					_sotprog = value;
					OnPropertyChanged("Sotprog");
				}
			}
		}

		[DataMember]
		[MaxTextLength(72)]
		public System.String Descrsotprog
		{
			get { return _descrsotprog; }
			set
			{
				if(!object.Equals(value, _descrsotprog))
				{
					OnPropertyChanging("Descrsotprog");
					_descrsotprog = value;
					OnPropertyChanged("Descrsotprog");
				}
			}
		}

		private System.Decimal _dittaCg18;
		private System.String _codProgPd68;
		private System.String _sotprog;
		private System.String _descrsotprog;

		public new RigaSottoProgettoPD.RigaSottoProgettoPDKey CurrentKey
		{
			get { return (RigaSottoProgettoPD.RigaSottoProgettoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (RigaSottoProgettoPD)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.CodProgPd68, other.CodProgPd68)) return false;
			if (!object.Equals(this.Sotprog, other.Sotprog)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<RigaSottoProgettoPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ (this.CodProgPd68 == null ? 0 : this.CodProgPd68.GetHashCode()) ^ (this.Sotprog == null ? 0 : this.Sotprog.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<RigaSottoProgettoPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(RigaSottoProgettoPD obj, RigaSottoProgettoPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(RigaSottoProgettoPD obj, RigaSottoProgettoPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new RigaSottoProgettoPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new RigaSottoProgettoPDKey((RigaSottoProgettoPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "RigaSottoProgettoPD";
			public const string EntitySetName = "RigaSottoProgettoPDSet";

			public const string DittaCg18 = "DittaCg18";
			public const string CodProgPd68 = "CodProgPd68";
			public const string Sotprog = "Sotprog";
			public const string Descrsotprog = "Descrsotprog";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD69_SOTTOPROGETTI";

			public const string DittaCg18 = "PD69_DITTA_CG18";
			public const string CodProgPd68 = "PD69_CODPROG_PD68";
			public const string Sotprog = "PD69_SOTPROG";
			public const string Descrsotprog = "PD69_DESCRSOTPROG";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class RigaSottoProgettoPDKey : BaseKey
		{
			public RigaSottoProgettoPDKey() : base()
			{
			}

			public RigaSottoProgettoPDKey(RigaSottoProgettoPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((RigaSottoProgettoPD)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((RigaSottoProgettoPD)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.String CodProgPd68
			{
				get
				{
					if (this.EntityOwner != null)
						return ((RigaSottoProgettoPD)this.EntityOwner).CodProgPd68;
					return _codProgPd68;
				}
				set
				{
					this._codProgPd68 = value;
					if (this.EntityOwner != null)
						((RigaSottoProgettoPD)this.EntityOwner).CodProgPd68 = value;
				}
			}
			private System.String _codProgPd68;

			[DataMember]
			public System.String Sotprog
			{
				get
				{
					if (this.EntityOwner != null)
						return ((RigaSottoProgettoPD)this.EntityOwner).Sotprog;
					return _sotprog;
				}
				set
				{
					this._sotprog = value;
					if (this.EntityOwner != null)
						((RigaSottoProgettoPD)this.EntityOwner).Sotprog = value;
				}
			}
			private System.String _sotprog;
		}
	}
}

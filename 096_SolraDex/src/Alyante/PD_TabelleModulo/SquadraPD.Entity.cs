namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A team of employees (PD10), which DipendentePD names by its number (CodSqadPd10).
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(SquadraPD_Validations))]
	public class SquadraPD : BaseEntity, IEntityWithTypedKey<SquadraPD.SquadraPDKey>
	{
		static SquadraPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SquadraPD), typeof(SquadraPD_Validations)), typeof(SquadraPD));
		}

		public SquadraPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public System.Decimal CodSqad
		{
			get { return _codSqad; }
			set
			{
				if(!object.Equals(value, _codSqad))
				{
					OnPropertyChanging("CodSqad");
					_codSqad = value;
					OnPropertyChanged("CodSqad");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public System.String Descr
		{
			get { return _descr; }
			set
			{
				if(!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}

		private System.Decimal _codSqad;
		private System.String _descr;

		public new SquadraPD.SquadraPDKey CurrentKey
		{
			get { return (SquadraPD.SquadraPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (SquadraPD)obj;
			if (!object.Equals(this.CodSqad, other.CodSqad)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<SquadraPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.CodSqad.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<SquadraPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(SquadraPD obj, SquadraPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(SquadraPD obj, SquadraPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new SquadraPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new SquadraPDKey((SquadraPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "SquadraPD";
			public const string EntitySetName = "SquadraPDSet";

			public const string CodSqad = "CodSqad";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD10_SQUADRE";

			public const string CodSqad = "PD10_CODSQAD";
			public const string Descr = "PD10_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class SquadraPDKey : BaseKey
		{
			public SquadraPDKey() : base()
			{
			}

			public SquadraPDKey(SquadraPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal CodSqad
			{
				get
				{
					if (this.EntityOwner != null)
						return ((SquadraPD)this.EntityOwner).CodSqad;
					return _codSqad;
				}
				set
				{
					this._codSqad = value;
					if (this.EntityOwner != null)
						((SquadraPD)this.EntityOwner).CodSqad = value;
				}
			}
			private System.Decimal _codSqad;
		}
	}
}

namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A unit-of-measure symbol shared by the companies, identified by the symbol alone.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(SiglaUnitaMisuraCO_Validations))]
	public class SiglaUnitaMisuraCO : BaseEntity, IEntityWithTypedKey<SiglaUnitaMisuraCO.SiglaUnitaMisuraCOKey>
	{
		static SiglaUnitaMisuraCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(SiglaUnitaMisuraCO), typeof(SiglaUnitaMisuraCO_Validations)), typeof(SiglaUnitaMisuraCO));
		}

		public SiglaUnitaMisuraCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(3)]
		[UpperCase()]
		public System.String Umsigla
		{
			get { return _umsigla; }
			set
			{
				if(!object.Equals(value, _umsigla))
				{
					OnPropertyChanging("Umsigla");
					_umsigla = value;
					OnPropertyChanged("Umsigla");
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

		private System.String _umsigla;
		private System.String _descr;

		public new SiglaUnitaMisuraCO.SiglaUnitaMisuraCOKey CurrentKey
		{
			get { return (SiglaUnitaMisuraCO.SiglaUnitaMisuraCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (SiglaUnitaMisuraCO)obj;
			if (!object.Equals(this.Umsigla, other.Umsigla)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<SiglaUnitaMisuraCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Umsigla == null ? 0 : this.Umsigla.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<SiglaUnitaMisuraCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(SiglaUnitaMisuraCO obj, SiglaUnitaMisuraCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(SiglaUnitaMisuraCO obj, SiglaUnitaMisuraCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new SiglaUnitaMisuraCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new SiglaUnitaMisuraCOKey((SiglaUnitaMisuraCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "SiglaUnitaMisuraCO";
			public const string EntitySetName = "SiglaUnitaMisuraCOSet";

			public const string Umsigla = "Umsigla";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG0D_SIGLEUM";

			public const string Umsigla = "CG0D_UMSIGLA";
			public const string Descr = "CG0D_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class SiglaUnitaMisuraCOKey : BaseKey
		{
			public SiglaUnitaMisuraCOKey() : base()
			{
			}

			public SiglaUnitaMisuraCOKey(SiglaUnitaMisuraCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Umsigla
			{
				get
				{
					if (this.EntityOwner != null)
						return ((SiglaUnitaMisuraCO)this.EntityOwner).Umsigla;
					return _umsigla;
				}
				set
				{
					this._umsigla = value;
					if (this.EntityOwner != null)
						((SiglaUnitaMisuraCO)this.EntityOwner).Umsigla = value;
				}
			}
			private System.String _umsigla;

		}
	}
}

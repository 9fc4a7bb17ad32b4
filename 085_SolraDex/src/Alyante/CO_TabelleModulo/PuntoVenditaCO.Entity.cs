namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A point of sale of a company, identified by company and code.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(PuntoVenditaCO_Validations))]
	public class PuntoVenditaCO : BaseEntity, IEntityWithTypedKey<PuntoVenditaCO.PuntoVenditaCOKey>
	{
		static PuntoVenditaCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(PuntoVenditaCO), typeof(PuntoVenditaCO_Validations)), typeof(PuntoVenditaCO));
		}

		public PuntoVenditaCO()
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
		[WellFormedNumber(4, 0)]
		public System.Decimal Codice
		{
			get { return _codice; }
			set
			{
				if(!object.Equals(value, _codice))
				{
					OnPropertyChanging("Codice");
					_codice = value;
					OnPropertyChanged("Codice");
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

		private System.Decimal _dittaCg18;
		private System.Decimal _codice;
		private System.String _descr;

		public new PuntoVenditaCO.PuntoVenditaCOKey CurrentKey
		{
			get { return (PuntoVenditaCO.PuntoVenditaCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (PuntoVenditaCO)obj;
			if (!object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<PuntoVenditaCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.DittaCg18.GetHashCode() ^ this.Codice.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<PuntoVenditaCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(PuntoVenditaCO obj, PuntoVenditaCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(PuntoVenditaCO obj, PuntoVenditaCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new PuntoVenditaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new PuntoVenditaCOKey((PuntoVenditaCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "PuntoVenditaCO";
			public const string EntitySetName = "PuntoVenditaCOSet";

			public const string DittaCg18 = "DittaCg18";
			public const string Codice = "Codice";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG32_PUNTIVENDITA";

			public const string DittaCg18 = "CG32_DITTA_CG18";
			public const string Codice = "CG32_CODICE";
			public const string Descr = "CG32_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class PuntoVenditaCOKey : BaseKey
		{
			public PuntoVenditaCOKey() : base()
			{
			}

			public PuntoVenditaCOKey(PuntoVenditaCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((PuntoVenditaCO)this.EntityOwner).DittaCg18;
					return _dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null)
						((PuntoVenditaCO)this.EntityOwner).DittaCg18 = value;
				}
			}
			private System.Decimal _dittaCg18;

			[DataMember]
			public System.Decimal Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((PuntoVenditaCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((PuntoVenditaCO)this.EntityOwner).Codice = value;
				}
			}
			private System.Decimal _codice;

		}
	}
}

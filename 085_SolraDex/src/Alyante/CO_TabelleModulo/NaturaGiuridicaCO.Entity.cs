namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A legal form (natura giuridica, CG17), identified by its number; the company points at it through
	/// CodiceCg17.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(NaturaGiuridicaCO_Validations))]
	public class NaturaGiuridicaCO : BaseEntity, IEntityWithTypedKey<NaturaGiuridicaCO.NaturaGiuridicaCOKey>
	{
		static NaturaGiuridicaCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(NaturaGiuridicaCO), typeof(NaturaGiuridicaCO_Validations)), typeof(NaturaGiuridicaCO));
		}

		public NaturaGiuridicaCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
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
		[MaxTextLength(80)]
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

		private System.Decimal _codice;
		private System.String _descr;

		public new NaturaGiuridicaCO.NaturaGiuridicaCOKey CurrentKey
		{
			get { return (NaturaGiuridicaCO.NaturaGiuridicaCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (NaturaGiuridicaCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<NaturaGiuridicaCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Codice.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<NaturaGiuridicaCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(NaturaGiuridicaCO obj, NaturaGiuridicaCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(NaturaGiuridicaCO obj, NaturaGiuridicaCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new NaturaGiuridicaCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new NaturaGiuridicaCOKey((NaturaGiuridicaCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "NaturaGiuridicaCO";
			public const string EntitySetName = "NaturaGiuridicaCOSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG17_NATGIURIDICA";

			public const string Codice = "CG17_CODICE";
			public const string Descr = "CG17_DESCR";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class NaturaGiuridicaCOKey : BaseKey
		{
			public NaturaGiuridicaCOKey() : base()
			{
			}

			public NaturaGiuridicaCOKey(NaturaGiuridicaCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((NaturaGiuridicaCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((NaturaGiuridicaCO)this.EntityOwner).Codice = value;
				}
			}
			private System.Decimal _codice;

		}
	}
}

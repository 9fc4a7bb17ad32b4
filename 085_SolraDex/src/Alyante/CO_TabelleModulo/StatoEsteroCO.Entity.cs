namespace SolraDex.Alyante.CO_TabelleModulo
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A country of the country table CG07_TABSTATIEST, with its ISO code; registries and addresses point
	/// at it through its Codice.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(StatoEsteroCO_Validations))]
	public class StatoEsteroCO : BaseEntity, IEntityWithTypedKey<StatoEsteroCO.StatoEsteroCOKey>
	{
		static StatoEsteroCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(StatoEsteroCO), typeof(StatoEsteroCO_Validations)), typeof(StatoEsteroCO));
		}

		public StatoEsteroCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(3, 0)]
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

		[DataMember]
		[MaxTextLength(2)]
		[UpperCase()]
		public System.String CodIso
		{
			get { return _codIso; }
			set
			{
				if(!object.Equals(value, _codIso))
				{
					OnPropertyChanging("CodIso");
					_codIso = value;
					OnPropertyChanged("CodIso");
				}
			}
		}

		private System.Decimal _codice;
		private System.String _descr;
		private System.String _codIso;

		public new StatoEsteroCO.StatoEsteroCOKey CurrentKey
		{
			get { return (StatoEsteroCO.StatoEsteroCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (StatoEsteroCO)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<StatoEsteroCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Codice.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<StatoEsteroCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(StatoEsteroCO obj, StatoEsteroCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(StatoEsteroCO obj, StatoEsteroCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new StatoEsteroCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new StatoEsteroCOKey((StatoEsteroCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "StatoEsteroCO";
			public const string EntitySetName = "StatoEsteroCOSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string CodIso = "CodIso";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "CG07_TABSTATIEST";

			public const string Codice = "CG07_CODICE";
			public const string Descr = "CG07_DESCR";
			public const string CodIso = "CG07_CODISO";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class StatoEsteroCOKey : BaseKey
		{
			public StatoEsteroCOKey() : base()
			{
			}

			public StatoEsteroCOKey(StatoEsteroCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Decimal Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((StatoEsteroCO)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((StatoEsteroCO)this.EntityOwner).Codice = value;
				}
			}
			private System.Decimal _codice;

		}
	}
}

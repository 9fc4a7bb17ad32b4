namespace SolraDex.Alyante.PD_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A project type (PD1D), which the project nodes name by its code (NodoPD.TipoPd1d) and the
	/// projects carry as TipoPd; its fields are those of TipoProgettoPDDTO.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(TipoProgettoPD_Validations))]
	public class TipoProgettoPD : BaseEntity, IEntityWithTypedKey<TipoProgettoPD.TipoProgettoPDKey>
	{
		static TipoProgettoPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(TipoProgettoPD), typeof(TipoProgettoPD_Validations)), typeof(TipoProgettoPD));
		}

		public TipoProgettoPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(10)]
		public System.String Codice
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
		[MaxTextLength(72)]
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
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgCespite
		{
			get { return _flgCespite; }
			set
			{
				if(!object.Equals(value, _flgCespite))
				{
					OnPropertyChanging("FlgCespite");
					_flgCespite = value;
					OnPropertyChanged("FlgCespite");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public System.Byte FlgModello
		{
			get { return _flgModello; }
			set
			{
				if(!object.Equals(value, _flgModello))
				{
					OnPropertyChanging("FlgModello");
					_flgModello = value;
					OnPropertyChanged("FlgModello");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10, 0)]
		public System.Int32 Idprov
		{
			get { return _idprov; }
			set
			{
				if(!object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public System.Decimal IndTipo
		{
			get { return _indTipo; }
			set
			{
				if(!object.Equals(value, _indTipo))
				{
					OnPropertyChanging("IndTipo");
					_indTipo = value;
					OnPropertyChanged("IndTipo");
				}
			}
		}

		private System.String _codice;
		private System.String _descr;
		private System.Decimal _flgCespite;
		private System.Byte _flgModello;
		private System.Int32 _idprov;
		private System.Decimal _indTipo;

		public new TipoProgettoPD.TipoProgettoPDKey CurrentKey
		{
			get { return (TipoProgettoPD.TipoProgettoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (TipoProgettoPD)obj;
			if (!object.Equals(this.Codice, other.Codice)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<TipoProgettoPD>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = (this.Codice == null ? 0 : this.Codice.GetHashCode());
			var comparable = this as ICanExtendEntityEquals<TipoProgettoPD>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(TipoProgettoPD obj, TipoProgettoPD other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(TipoProgettoPD obj, TipoProgettoPD other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new TipoProgettoPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new TipoProgettoPDKey((TipoProgettoPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "TipoProgettoPD";
			public const string EntitySetName = "TipoProgettoPDSet";

			public const string Codice = "Codice";
			public const string Descr = "Descr";
			public const string FlgCespite = "FlgCespite";
			public const string FlgModello = "FlgModello";
			public const string Idprov = "Idprov";
			public const string IndTipo = "IndTipo";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PD1D_TIPIPROGETTO";

			public const string Codice = "PD1D_CODICE";
			public const string Descr = "PD1D_DESCR";
			public const string FlgCespite = "PD1D_FLGCESPITE";
			public const string FlgModello = "PD1D_FLGMODELLO";
			public const string Idprov = "PD1D_IDPROV";
			public const string IndTipo = "PD1D_INDTIPO";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class TipoProgettoPDKey : BaseKey
		{
			public TipoProgettoPDKey() : base()
			{
			}

			public TipoProgettoPDKey(TipoProgettoPD currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.String Codice
			{
				get
				{
					if (this.EntityOwner != null)
						return ((TipoProgettoPD)this.EntityOwner).Codice;
					return _codice;
				}
				set
				{
					this._codice = value;
					if (this.EntityOwner != null)
						((TipoProgettoPD)this.EntityOwner).Codice = value;
				}
			}
			private System.String _codice;
		}
	}
}

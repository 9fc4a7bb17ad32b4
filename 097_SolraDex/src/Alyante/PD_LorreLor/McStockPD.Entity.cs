namespace SolraDex.Alyante.PD_LorreLor
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The stock of an item variant in a warehouse, read from the MES view PLVW_GIACENZE: the same
	/// layout as McStockLotPD without the lot. The view has no key.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(McStockPD_Validations))]
	public class McStockPD : BaseEntity, IEntityWithTypedKey<McStockPD.McStockPDKey>
	{
		static McStockPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McStockPD), typeof(McStockPD_Validations)), typeof(McStockPD));
		}

		public McStockPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[MaxTextLength(25)]
		public string Articolo
		{
			get { return _articolo; }
			set
			{
				if(!object.Equals(value, _articolo))
				{
					OnPropertyChanging("Articolo");
					_articolo = value;
					OnPropertyChanged("Articolo");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal Azienda
		{
			get { return _azienda; }
			set
			{
				if(!object.Equals(value, _azienda))
				{
					OnPropertyChanging("Azienda");
					_azienda = value;
					OnPropertyChanged("Azienda");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(38, 3)]
		public Nullable<decimal> Giacenza
		{
			get { return _giacenza; }
			set
			{
				if(!object.Equals(value, _giacenza))
				{
					OnPropertyChanging("Giacenza");
					_giacenza = value;
					OnPropertyChanged("Giacenza");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(2)]
		public string Magazzino
		{
			get { return _magazzino; }
			set
			{
				if(!object.Equals(value, _magazzino))
				{
					OnPropertyChanging("Magazzino");
					_magazzino = value;
					OnPropertyChanged("Magazzino");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(20)]
		public string Variante
		{
			get { return _variante; }
			set
			{
				if(!object.Equals(value, _variante))
				{
					OnPropertyChanging("Variante");
					_variante = value;
					OnPropertyChanged("Variante");
				}
			}
		}

		private string _articolo;
		private decimal _azienda;
		private Nullable<decimal> _giacenza;
		private string _magazzino;
		private string _variante;

		public new McStockPD.McStockPDKey CurrentKey
		{
			get { return (McStockPD.McStockPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new McStockPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new McStockPDKey((McStockPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "McStockPD";
			public const string EntitySetName = "McStockPDSet";

			public const string Articolo = "Articolo";
			public const string Azienda = "Azienda";
			public const string Giacenza = "Giacenza";
			public const string Magazzino = "Magazzino";
			public const string Variante = "Variante";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PLVW_GIACENZE";

			public const string Articolo = "Codice_articolo";
			public const string Azienda = "Azienda";
			public const string Giacenza = "Giacenza";
			public const string Magazzino = "Codice_magazzino";
			public const string Variante = "Codice_variante";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class McStockPDKey : BaseKey
		{
			public McStockPDKey() : base()
			{
			}

			public McStockPDKey(McStockPD currentEntity) : base(currentEntity)
			{
			}
		}
	}

	/// <summary>
	/// The collection of McStockPD entities.
	/// </summary>
	[DataContract]
	public class McStockPDSet : EntityCollection<McStockPD>
	{
		public McStockPDSet() : base()
		{
		}

		public McStockPDSet(List<McStockPD> list) : base(list)
		{
		}

		public McStockPDSet(BaseEntity entity) : base(entity)
		{
		}
	}

	/// <summary>
	/// Metadata class of McStockPD: attributes on its members apply to the properties of the same name.
	/// </summary>
	public class McStockPD_Validations
	{
	}
}

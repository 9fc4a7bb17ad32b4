namespace SolraDex.Alyante.PD_LorreLor
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// The stock of an item variant per serial number, read from the MES view PLVW_GIACENZE_SN: the
	/// same layout as McStockLotSerNumPD without the lot. The view has no key.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(McStockSerNumPD_Validations))]
	public class McStockSerNumPD : BaseEntity, IEntityWithTypedKey<McStockSerNumPD.McStockSerNumPDKey>
	{
		static McStockSerNumPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McStockSerNumPD), typeof(McStockSerNumPD_Validations)), typeof(McStockSerNumPD));
		}

		public McStockSerNumPD()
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
		[MaxTextLength(25)]
		public string Serialnumber
		{
			get { return _serialnumber; }
			set
			{
				if(!object.Equals(value, _serialnumber))
				{
					OnPropertyChanging("Serialnumber");
					_serialnumber = value;
					OnPropertyChanged("Serialnumber");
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
		private string _serialnumber;
		private string _variante;

		public new McStockSerNumPD.McStockSerNumPDKey CurrentKey
		{
			get { return (McStockSerNumPD.McStockSerNumPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new McStockSerNumPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new McStockSerNumPDKey((McStockSerNumPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "McStockSerNumPD";
			public const string EntitySetName = "McStockSerNumPDSet";

			public const string Articolo = "Articolo";
			public const string Azienda = "Azienda";
			public const string Giacenza = "Giacenza";
			public const string Magazzino = "Magazzino";
			public const string Serialnumber = "Serialnumber";
			public const string Variante = "Variante";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PLVW_GIACENZE_SN";

			public const string Articolo = "Codice_articolo";
			public const string Azienda = "Azienda";
			public const string Giacenza = "Giacenza";
			public const string Magazzino = "Codice_magazzino";
			public const string Serialnumber = "SerialNumber";
			public const string Variante = "Codice_variante";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class McStockSerNumPDKey : BaseKey
		{
			public McStockSerNumPDKey() : base()
			{
			}

			public McStockSerNumPDKey(McStockSerNumPD currentEntity) : base(currentEntity)
			{
			}
		}
	}

	/// <summary>
	/// The collection of McStockSerNumPD entities.
	/// </summary>
	[DataContract]
	public class McStockSerNumPDSet : EntityCollection<McStockSerNumPD>
	{
		public McStockSerNumPDSet() : base()
		{
		}

		public McStockSerNumPDSet(List<McStockSerNumPD> list) : base(list)
		{
		}

		public McStockSerNumPDSet(BaseEntity entity) : base(entity)
		{
		}
	}

	/// <summary>
	/// Metadata class of McStockSerNumPD: attributes on its members apply to the properties of the same name.
	/// </summary>
	public class McStockSerNumPD_Validations
	{
	}
}

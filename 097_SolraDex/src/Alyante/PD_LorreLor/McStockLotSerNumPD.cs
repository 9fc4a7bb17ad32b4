/*
 * Entity holding seven values for one row of the database object named in
 * DatabaseInformations.TableName: the same six as McStockLotPD plus Serialnumber. Each setter
 * compares the incoming value with the field and, only on a difference, raises OnPropertyChanging,
 * assigns, then raises OnPropertyChanged. Validation is declared as attributes on the properties,
 * and the static constructor registers McStockLotSerNumPD_Validations as extra metadata through
 * TypeDescriptor. CreateKey produces McStockLotSerNumPDKey objects, which CurrentKey returns with
 * the cast already done. DatabaseInformations and Informations keep the column names and property
 * names apart.
 */
namespace SolraDex.Alyante.PD_LorreLor
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Utilities;
	using SolraDex.Alyante.PD_LorreLor;
	
	
	[System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	[MetadataType(typeof(McStockLotSerNumPD_Validations))]
	public class McStockLotSerNumPD : BaseEntity, IEntityWithTypedKey<McStockLotSerNumPD.McStockLotSerNumPDKey>
	{
		
		private string _articolo;
		
		private decimal _azienda;
		
		private Nullable<decimal> _giacenza;
		
		private string _lotto;
		
		private string _magazzino;
		
		private string _serialnumber;
		
		private string _variante;
		
		static McStockLotSerNumPD()
		{
			// Static constructors run once before the type is first used, so this registration
			// happens exactly once; AddProviderTransparent keeps the default provider and adds the
			// metadata-class attributes on top.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(McStockLotSerNumPD), typeof(McStockLotSerNumPD_Validations)), typeof(McStockLotSerNumPD));
		}
		
		public McStockLotSerNumPD()
		{
		}
		
		[DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(25)]
		public string Articolo
		{
			get
			{
				return this._articolo;
			}
			set
			{
				// Equality through object.Equals means null-to-null or same-value assignments are
				// silent; listeners receive OnPropertyChanging while the old value is still in
				// place.
				if ((object.Equals(value, this._articolo) == false))
				{
					this.OnPropertyChanging("Articolo");
					this._articolo = value;
					this.OnPropertyChanged("Articolo");
				}
			}
		}
		
		[DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal Azienda
		{
			get
			{
				return this._azienda;
			}
			set
			{
				if ((object.Equals(value, this._azienda) == false))
				{
					this.OnPropertyChanging("Azienda");
					this._azienda = value;
					this.OnPropertyChanged("Azienda");
				}
			}
		}
		
		[DataMemberAttribute()]
		[WellFormedNumber(38, 3)]
		public Nullable<decimal> Giacenza
		{
			get
			{
				return this._giacenza;
			}
			set
			{
				if ((object.Equals(value, this._giacenza) == false))
				{
					this.OnPropertyChanging("Giacenza");
					this._giacenza = value;
					this.OnPropertyChanged("Giacenza");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string Lotto
		{
			get
			{
				return this._lotto;
			}
			set
			{
				if ((object.Equals(value, this._lotto) == false))
				{
					this.OnPropertyChanging("Lotto");
					this._lotto = value;
					this.OnPropertyChanged("Lotto");
				}
			}
		}
		
		[DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(2)]
		public string Magazzino
		{
			get
			{
				return this._magazzino;
			}
			set
			{
				if ((object.Equals(value, this._magazzino) == false))
				{
					this.OnPropertyChanging("Magazzino");
					this._magazzino = value;
					this.OnPropertyChanged("Magazzino");
				}
			}
		}
		
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string Serialnumber
		{
			get
			{
				return this._serialnumber;
			}
			set
			{
				if ((object.Equals(value, this._serialnumber) == false))
				{
					this.OnPropertyChanging("Serialnumber");
					this._serialnumber = value;
					this.OnPropertyChanged("Serialnumber");
				}
			}
		}
		
		[DataMemberAttribute()]
		[Mandatory()]
		[MaxTextLength(20)]
		public string Variante
		{
			get
			{
				return this._variante;
			}
			set
			{
				if ((object.Equals(value, this._variante) == false))
				{
					this.OnPropertyChanging("Variante");
					this._variante = value;
					this.OnPropertyChanged("Variante");
				}
			}
		}
		
		public McStockLotSerNumPD.McStockLotSerNumPDKey CurrentKey
		{
			get
			{
				// A null key comes back as null, while a key of another type makes this cast throw
				// InvalidCastException.
				return ((McStockLotSerNumPD.McStockLotSerNumPDKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		public override IEntityKey CreateKey()
		{
			return new McStockLotSerNumPDKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Any IEntity that is not a McStockLotSerNumPD makes this cast throw; the BaseKey
			// constructor decides how the key is built from the entity.
			return new McStockLotSerNumPDKey(((McStockLotSerNumPD)(currentEntity)));
		}
		
		[DataContractAttribute(IsReference=true)]
		public class McStockLotSerNumPDKey : BaseKey
		{
			
			public McStockLotSerNumPDKey()
			{
			}
			
			public McStockLotSerNumPDKey(McStockLotSerNumPD currentEntity) : 
					base(currentEntity)
			{
			}
		}
		
		/// <summary>
		/// Column names differ from property names for Articolo, Magazzino and Variante through a
		/// Codice_ prefix, and for Serialnumber only in letter case.
		/// </summary>
		public static class DatabaseInformations
		{
			
			public const string TableName = "PLVW_GIACENZE_LOTSN";
			
			public const string Articolo = "Codice_articolo";
			
			public const string Azienda = "Azienda";
			
			public const string Giacenza = "Giacenza";
			
			public const string Lotto = "Lotto";
			
			public const string Magazzino = "Codice_magazzino";
			
			public const string Serialnumber = "SerialNumber";
			
			public const string Variante = "Codice_variante";
		}
		
		public static class Informations
		{
			
			/// <summary>
			/// EntitySetName matches the McStockLotSerNumPDSet collection class, and each remaining
			/// constant equals the string its property passes to the change events.
			/// </summary>
			public const string EntityName = "McStockLotSerNumPD";
			
			public const string EntitySetName = "McStockLotSerNumPDSet";
			
			public const string Articolo = "Articolo";
			
			public const string Azienda = "Azienda";
			
			public const string Giacenza = "Giacenza";
			
			public const string Lotto = "Lotto";
			
			public const string Magazzino = "Magazzino";
			
			public const string Serialnumber = "Serialnumber";
			
			public const string Variante = "Variante";
		}
	}
}

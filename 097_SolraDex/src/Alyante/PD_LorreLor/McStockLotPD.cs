/*
 * Entity holding six values for one row of the database object named in
 * DatabaseInformations.TableName, with the matching column names in DatabaseInformations and
 * property-name strings in Informations. Every property setter compares the new value with the
 * stored one and, only when they differ, raises OnPropertyChanging, stores the value, then raises
 * OnPropertyChanged. Rules sit as attributes on the properties, and the static constructor also
 * exposes McStockLotPD_Validations as metadata. CreateKey builds McStockLotPDKey instances, and
 * CurrentKey reads the base-held key back as that type.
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
	[MetadataType(typeof(McStockLotPD_Validations))]
	public class McStockLotPD : BaseEntity, IEntityWithTypedKey<McStockLotPD.McStockLotPDKey>
	{
		
		private string _articolo;
		
		private decimal _azienda;
		
		private Nullable<decimal> _giacenza;
		
		private string _lotto;
		
		private string _magazzino;
		
		private string _variante;
		
		static McStockLotPD()
		{
			// Runs once per type before first use; AddProviderTransparent layers the
			// associated-metadata provider over the default one, so TypeDescriptor lookups on
			// McStockLotPD also see attributes declared on McStockLotPD_Validations.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(McStockLotPD), typeof(McStockLotPD_Validations)), typeof(McStockLotPD));
		}
		
		public McStockLotPD()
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
				// object.Equals copes with null on either side, so assigning null over null or an
				// equal string raises no events; the Changing, store, Changed order lets listeners
				// see the old value first.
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
		
		public McStockLotPD.McStockLotPDKey CurrentKey
		{
			get
			{
				// The explicit cast throws InvalidCastException if the key is some other type,
				// while a null key passes through as null.
				return ((McStockLotPD.McStockLotPDKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		public override IEntityKey CreateKey()
		{
			return new McStockLotPDKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Casting the argument means any IEntity that is not a McStockLotPD throws
			// InvalidCastException here; filling the key from the entity is left to the BaseKey
			// constructor.
			return new McStockLotPDKey(((McStockLotPD)(currentEntity)));
		}
		
		[DataContractAttribute(IsReference=true)]
		public class McStockLotPDKey : BaseKey
		{
			
			public McStockLotPDKey()
			{
			}
			
			public McStockLotPDKey(McStockLotPD currentEntity) : 
					base(currentEntity)
			{
			}
		}
		
		/// <summary>
		/// Articolo, Magazzino and Variante map to columns with a Codice_ prefix, so queries must
		/// use these constants rather than the property names.
		/// </summary>
		public static class DatabaseInformations
		{
			
			public const string TableName = "PLVW_GIACENZE_LOTTI";
			
			public const string Articolo = "Codice_articolo";
			
			public const string Azienda = "Azienda";
			
			public const string Giacenza = "Giacenza";
			
			public const string Lotto = "Lotto";
			
			public const string Magazzino = "Codice_magazzino";
			
			public const string Variante = "Codice_variante";
		}
		
		public static class Informations
		{
			
			public const string EntityName = "McStockLotPD";
			
			public const string EntitySetName = "McStockLotPDSet";
			
			public const string Articolo = "Articolo";
			
			public const string Azienda = "Azienda";
			
			public const string Giacenza = "Giacenza";
			
			public const string Lotto = "Lotto";
			
			public const string Magazzino = "Magazzino";
			
			public const string Variante = "Variante";
		}
	}
}

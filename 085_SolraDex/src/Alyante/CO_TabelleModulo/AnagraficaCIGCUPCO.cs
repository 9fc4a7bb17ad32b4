/*
 * Defines a serializable domain entity for a CIG/CUP record, keyed by a single integer Id. It also
 * carries string constants that name its properties and the table and columns behind them. Each
 * property setter compares the new value with the stored one and raises the base entity's changing
 * and changed notifications around the store only when they differ. The nested key class holds its
 * own Id, or, once bound to an owning entity, reads and writes that entity's Id, so key and entity
 * stay in step. Equality adds an Id comparison to the base entity's checks, and hashing uses Id
 * alone unless a derived type extends both.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
 namespace SolraDex.Alyante.CO_TabelleModulo {

	[MetadataType(typeof(AnagraficaCIGCUPCO_Validations))]
	[DataContract(IsReference = true)]
	public class AnagraficaCIGCUPCO: BaseEntity,IEntityWithTypedKey<global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaCIGCUPCO.AnagraficaCIGCUPCOKey> {
		/*========================================================================
		 * Costanti per la serializzazione e per l'utilizzo in DataSource
		 * ========================================================================*/
		public static class Informations
		{
			 public const string EntityName = "AnagraficaCIGCUPCO";
			 public const string EntitySetName = "AnagraficaCIGCUPCOSet";
			 public const string Cig = "Cig";
			 public const string Cup = "Cup";
			 public const string Descrizione = "Descrizione";
			 public const string DocrifData = "DocrifData";
			 public const string DocrifId = "DocrifId";
			 public const string FlgAttivo = "FlgAttivo";
			 public const string Id = "Id";
			 public const string IndTipocontr = "IndTipocontr";
			 public const string IndTipodocrif = "IndTipodocrif";
		}
		/// <summary>
		/// Informazioni di mapping su tabelle e campi sul db aziendale
		/// </summary>
		public static class DatabaseInformations
		{
			 /// <summary>
			 /// Each constant pairs with the same-named entry in Informations and gives the column
			 /// that backs that property.
			 /// </summary>
			 public const string TableName = "CO1H_CIGCUP";
			 public const string Cig = "CO1H_CIG";
			 public const string Cup = "CO1H_CUP";
			 public const string Descrizione = "CO1H_DESCRIZIONE";
			 public const string DocrifData = "CO1H_DOCRIF_DATA";
			 public const string DocrifId = "CO1H_DOCRIF_ID";
			 public const string FlgAttivo = "CO1H_FLGATTIVO";
			 public const string Id = "CO1H_ID";
			 public const string IndTipocontr = "CO1H_INDTIPOCONTR";
			 public const string IndTipodocrif = "CO1H_INDTIPODOCRIF";
		}
		/// <summary>
		/// Key object for this entity, carrying the one part, Id, that the entity's Equals compares
		/// and GetHashCode hashes.
		/// </summary>
		[DataContract(IsReference = true)]
		public class AnagraficaCIGCUPCOKey : BaseKey
		{
			public AnagraficaCIGCUPCOKey():base()
			{
			}

			public AnagraficaCIGCUPCOKey(AnagraficaCIGCUPCO currentEntity):base(currentEntity)
			{
			}

			#region Chiavi
			private int _id;
			[ DataMember]
			public int Id { 
			get {
					// With an owner, the entity's current Id is the source of truth, so a key
					// obtained earlier reflects later changes to the entity's Id.
					if (EntityOwner != null) {
						return ((AnagraficaCIGCUPCO)EntityOwner).Id;
					} else {
						// Without an owner, the value last assigned to the key is returned; a key
						// built with the parameterless constructor and given Id = 5 reports 5.
						return _id;
					}
				}
				set {
					// The key keeps the value in its own field and also pushes it to the owner,
					// whose setter raises change notifications only if the Id actually differs.
					_id = value;
					if (EntityOwner != null) {
						((AnagraficaCIGCUPCO)EntityOwner).Id = value;
					}
				}
			}
			#endregion
		}
		/// <summary>
		/// Registers the validations metadata class with TypeDescriptor, so attribute lookups for
		/// this type through TypeDescriptor also see the attributes declared on
		/// AnagraficaCIGCUPCO_Validations; a static constructor runs once, before the type is first
		/// used.
		/// </summary>
		static AnagraficaCIGCUPCO()
		{
			TypeDescriptor.AddProviderTransparent(
			  new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaCIGCUPCO), typeof(AnagraficaCIGCUPCO_Validations)),
			  typeof(AnagraficaCIGCUPCO));
		}
		
		/// <summary>
		/// Costruttore della classe AnagraficaCIGCUPCO.
		/// </summary>
		public AnagraficaCIGCUPCO():base()
		{
			 // These calls go through the setters, but the fields already hold 0, so Object.Equals
			 // finds no change and no notifications are raised during construction.
			 FlgAttivo = 0 ;
			 IndTipocontr = 0 ;
		}
		/*========================================================================
		 * Elementi di stato
		 * ========================================================================*/
		private string _cig;
		private string _cup;
		private string _descrizione;
		private System.Nullable<DateTime> _docrifData;
		private string _docrifId;
		private Decimal _flgAttivo;
		private int _id;
		private Byte _indTipocontr;
		private Byte _indTipodocrif;
		/*========================================================================
		 * Proprietà di entità
		 * ========================================================================*/
		[DataMember]
		[MaxTextLength(10)]
		[Mandatory()]
		public string Cig
		{
			get { return _cig;}
			set
			{
				// Object.Equals handles null on either side, so assigning null to a null Cig, or
				// the same string again, is a no-op; a real change raises changing before the
				// store and changed after it.
				if(!Object.Equals(value, _cig))
				{
					OnPropertyChanging("Cig");
					_cig = value;
					OnPropertyChanged("Cig");
				}
			}
		}

		[DataMember]
		[MaxTextLength(15)]
		public string Cup
		{
			get { return _cup;}
			set
			{
				if(!Object.Equals(value, _cup))
				{
					OnPropertyChanging("Cup");
					_cup = value;
					OnPropertyChanged("Cup");
				}
			}
		}

		[DataMember]
		[MaxTextLength(250)]
		public string Descrizione
		{
			get { return _descrizione;}
			set
			{
				if(!Object.Equals(value, _descrizione))
				{
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}

		[DataMember]
		
		public System.Nullable<DateTime> DocrifData
		{
			get { return _docrifData;}
			set
			{
				if(!Object.Equals(value, _docrifData))
				{
					OnPropertyChanging("DocrifData");
					_docrifData = value;
					OnPropertyChanged("DocrifData");
				}
			}
		}

		[DataMember]
		[MaxTextLength(20)]
		public string DocrifId
		{
			get { return _docrifId;}
			set
			{
				if(!Object.Equals(value, _docrifId))
				{
					OnPropertyChanging("DocrifId");
					_docrifId = value;
					OnPropertyChanged("DocrifId");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1,0)]
		[RangeOfValues(RangeName = "FlagSiNoCO")]
		[Mandatory()]
		public Decimal FlgAttivo
		{
			get { return _flgAttivo;}
			set
			{
				// The comparison uses decimal value equality, so replacing 1m with 1.0m counts as
				// no change and raises no events.
				if(!Object.Equals(value, _flgAttivo))
				{
					OnPropertyChanging("FlgAttivo");
					_flgAttivo = value;
					OnPropertyChanged("FlgAttivo");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10,0)]
		[Mandatory()]
		public int Id
		{
			get { return _id;}
			set
			{
				if(!Object.Equals(value, _id))
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}

		[DataMember]
		[RangeOfValues(RangeName = "TipoContrattoCO")]
		[Mandatory()]
		public Byte IndTipocontr
		{
			get { return _indTipocontr;}
			set
			{
				if(!Object.Equals(value, _indTipocontr))
				{
					OnPropertyChanging("IndTipocontr");
					_indTipocontr = value;
					OnPropertyChanged("IndTipocontr");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		public Byte IndTipodocrif
		{
			get { return _indTipodocrif;}
			set
			{
				if(!Object.Equals(value, _indTipodocrif))
				{
					OnPropertyChanging("IndTipodocrif");
					_indTipodocrif = value;
					OnPropertyChanged("IndTipodocrif");
				}
			}
		}
		public new AnagraficaCIGCUPCOKey CurrentKey
		{
			get
			{
				// Casts the key returned through IEntityWithKey to the typed key; if that key is
				// of another type, the cast throws InvalidCastException.
				return (AnagraficaCIGCUPCOKey)(((IEntityWithKey)this).CurrentKey);
			}
		}

		public override Boolean Equals(object obj)
		{
			// The base entity's checks run first, and a false result ends the comparison before Id
			// is looked at.
			if(!base.Equals(obj))
				return false;

			AnagraficaCIGCUPCO other = obj as AnagraficaCIGCUPCO;
			if(!Object.Equals(this.Id, other.Id)) return false;
			// Even with matching Ids, the base class's evaluation for added items can still reject
			// the match.
			if(!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			// Only a derived type that implements ICanExtendEntityEquals adds its own comparison;
			// otherwise matching Id plus the base checks means equal.
			var customizable = this as ICanExtendEntityEquals<AnagraficaCIGCUPCO>;
			if(customizable == null)
				return true;
			return customizable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// Id alone keeps the hash consistent with the Id comparison in Equals; for example, Id
			// 42 hashes to 42, because int.GetHashCode returns the value itself.
			var hashCode = this.Id.GetHashCode();
			var customizable = this as ICanExtendEntityEquals<AnagraficaCIGCUPCO>;
			if(customizable == null)
				return hashCode;
			// XOR with the extension's hash keeps equal objects hashing alike, provided
			// ExtendGetHashCode agrees with ExtendEquals.
			return hashCode ^ customizable.ExtendGetHashCode();
		}

		public static Boolean operator ==(AnagraficaCIGCUPCO obj, AnagraficaCIGCUPCO other)
		{
			// A null left side is handled here because calling Equals on it would throw: null ==
			// null is true, and null == entity is false.
			if(Object.ReferenceEquals(obj, null))
				return Object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static Boolean operator !=(AnagraficaCIGCUPCO obj, AnagraficaCIGCUPCO other)
		{
			return !(obj == other);
		}

		public override IEntityKey CreateKey()
		{
			// The key made here has no owner, so its Id lives only in the key itself.
			return new AnagraficaCIGCUPCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the new key to the given entity; an entity of another type throws
			// InvalidCastException at this cast.
			return new AnagraficaCIGCUPCOKey((AnagraficaCIGCUPCO)currentEntity);
		}
	}
}

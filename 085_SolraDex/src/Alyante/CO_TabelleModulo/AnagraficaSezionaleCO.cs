/*
 * Defines a serializable domain entity for a sezionale record keyed by two parts, DittaCg18 and
 * Sezionale. It carries string constants naming its properties and the table and columns behind
 * them. Property setters raise the base entity's changing and changed notifications only when the
 * new value differs from the stored one. The nested key class holds both key parts, or, once bound
 * to an owning entity, reads and writes them on that entity. IdEntityWithDescriptions is set to 21
 * by the constructor and has a private setter, so outside callers can only read it. Equality adds
 * a comparison of both key parts to the base checks, and the hash combines the same two parts.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
 namespace SolraDex.Alyante.CO_TabelleModulo {

	[MetadataType(typeof(AnagraficaSezionaleCO_Validations))]
	[DataContract(IsReference = true)]
	public class AnagraficaSezionaleCO: BaseEntity,IEntityWithTypedKey<global::SolraDex.Alyante.CO_TabelleModulo.AnagraficaSezionaleCO.AnagraficaSezionaleCOKey> {
		/*========================================================================
		 * Costanti per la serializzazione e per l'utilizzo in DataSource
		 * ========================================================================*/
		public static class Informations
		{
			 public const string EntityName = "AnagraficaSezionaleCO";
			 public const string EntitySetName = "AnagraficaSezionaleCOSet";
			 public const string Caustcoll = "Caustcoll";
			 public const string Descsez = "Descsez";
			 public const string DittaCg18 = "DittaCg18";
			 public const string Idagentecoll = "Idagentecoll";
			 /// <summary>
			 /// IdEntityWithDescriptions has a name constant here but no entry in
			 /// DatabaseInformations, so nothing in this class maps it to a column.
			 /// </summary>
			 public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			 public const string Idprov = "Idprov";
			 public const string IndIntra1213 = "IndIntra1213";
			 public const string IndRegione = "IndRegione";
			 public const string IndTipologia = "IndTipologia";
			 public const string PuntovenCg7a = "PuntovenCg7a";
			 public const string Sezionale = "Sezionale";
		}
		/// <summary>
		/// Informazioni di mapping su tabelle e campi sul db aziendale
		/// </summary>
		public static class DatabaseInformations
		{
			 public const string TableName = "CG68_NUMERDESC";
			 /// <summary>
			 /// Each constant pairs with the same-named entry in Informations and gives the column
			 /// that backs that property.
			 /// </summary>
			 public const string Caustcoll = "CG68_CAUSTCOLL";
			 public const string Descsez = "CG68_DESCSEZ";
			 public const string DittaCg18 = "CG68_DITTA_CG18";
			 public const string Idagentecoll = "CG68_IDAGENTECOLL";
			 public const string Idprov = "CG68_IDPROV";
			 public const string IndIntra1213 = "CG68_INDINTRA1213";
			 public const string IndRegione = "CG68_INDREGIONE";
			 public const string IndTipologia = "CG68_INDTIPOLOGIA";
			 public const string PuntovenCg7a = "CG68_PUNTOVEN_CG7A";
			 public const string Sezionale = "CG68_SEZIONALE";
		}
		/// <summary>
		/// Key carrying the two parts, DittaCg18 and Sezionale, that the entity's Equals compares
		/// and its GetHashCode combines.
		/// </summary>
		[DataContract(IsReference = true)]
		public class AnagraficaSezionaleCOKey : BaseKey
		{
			public AnagraficaSezionaleCOKey():base()
			{
			}

			public AnagraficaSezionaleCOKey(AnagraficaSezionaleCO currentEntity):base(currentEntity)
			{
			}

			#region Chiavi
			private decimal _dittaCg18;
			[ DataMember]
			public decimal DittaCg18 { 
			get {
					// With an owner, the entity's current value is returned, so the key follows
					// later changes to the entity.
					if (EntityOwner != null) {
						return ((AnagraficaSezionaleCO)EntityOwner).DittaCg18;
					} else {
						return _dittaCg18;
					}
				}
				set {
					// The key keeps the value in its own field and also pushes it to the owner,
					// whose setter raises notifications only on a real change.
					_dittaCg18 = value;
					if (EntityOwner != null) {
						((AnagraficaSezionaleCO)EntityOwner).DittaCg18 = value;
					}
				}
			}
			private string _sezionale;
			[ DataMember]
			public string Sezionale { 
			get {
					// Same owner rule as DittaCg18; a null Sezionale on the owner comes back as
					// null.
					if (EntityOwner != null) {
						return ((AnagraficaSezionaleCO)EntityOwner).Sezionale;
					} else {
						return _sezionale;
					}
				}
				set {
					_sezionale = value;
					if (EntityOwner != null) {
						((AnagraficaSezionaleCO)EntityOwner).Sezionale = value;
					}
				}
			}
			#endregion
		}
		/// <summary>
		/// Registers the validations metadata class with TypeDescriptor, so attribute lookups for
		/// this type through TypeDescriptor also see the attributes declared on
		/// AnagraficaSezionaleCO_Validations; a static constructor runs once, before the type is
		/// first used.
		/// </summary>
		static AnagraficaSezionaleCO()
		{
			TypeDescriptor.AddProviderTransparent(
			  new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaSezionaleCO), typeof(AnagraficaSezionaleCO_Validations)),
			  typeof(AnagraficaSezionaleCO));
		}
		
		/// <summary>
		/// Costruttore della classe AnagraficaSezionaleCO.
		/// </summary>
		public AnagraficaSezionaleCO():base()
		{
			 // The value is written straight to the field, bypassing the setter, so no change
			 // notifications fire for it. No member of this class calls the private setter, but
			 // because the property is a DataMember a serializer can still restore a different
			 // value.
			 _idEntityWithDescriptions = 21 ;
			 // These three go through the setters, but the fields already hold 0m, so no
			 // notifications are raised.
			 IndIntra1213 = 0 ;
			 IndRegione = 0 ;
			 IndTipologia = 0 ;
		}
		/*========================================================================
		 * Elementi di stato
		 * ========================================================================*/
		private string _caustcoll;
		private string _descsez;
		private Decimal _dittaCg18;
		private System.Nullable<int> _idagentecoll;
		private System.Nullable<int> _idEntityWithDescriptions;
		private Decimal _idprov;
		private Decimal _indIntra1213;
		private Decimal _indRegione;
		private Decimal _indTipologia;
		private System.Nullable<Decimal> _puntovenCg7a;
		private string _sezionale;
		/*========================================================================
		 * Proprietà di entità
		 * ========================================================================*/
		[DataMember]
		[MaxTextLength(3)]
		public string Caustcoll
		{
			get { return _caustcoll;}
			set
			{
				// Object.Equals handles null on either side: null to null, or the same string
				// again, is a no-op with no events.
				if(!Object.Equals(value, _caustcoll))
				{
					OnPropertyChanging("Caustcoll");
					_caustcoll = value;
					OnPropertyChanged("Caustcoll");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public string Descsez
		{
			get { return _descsez;}
			set
			{
				if(!Object.Equals(value, _descsez))
				{
					OnPropertyChanging("Descsez");
					_descsez = value;
					OnPropertyChanged("Descsez");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5,0)]
		[Mandatory()]
		public Decimal DittaCg18
		{
			get { return _dittaCg18;}
			set
			{
				// Decimal value equality applies, so replacing 7m with 7.00m counts as no change.
				if(!Object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(10,0)]
		
		public System.Nullable<int> Idagentecoll
		{
			get { return _idagentecoll;}
			set
			{
				// Going from null to 5 compares unequal and raises both events; null to null
				// raises nothing.
				if(!Object.Equals(value, _idagentecoll))
				{
					OnPropertyChanging("Idagentecoll");
					_idagentecoll = value;
					OnPropertyChanged("Idagentecoll");
				}
			}
		}

		[DataMember]
		
		public System.Nullable<int> IdEntityWithDescriptions
		{
			get { return _idEntityWithDescriptions;}

			 // The setter keeps the same change-notification pattern, but being private it can be
			 // called only from inside this class.
			 private set
			{
				if(!Object.Equals(value, _idEntityWithDescriptions))
				{
					OnPropertyChanging("IdEntityWithDescriptions");
					_idEntityWithDescriptions = value;
					OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(18,0)]
		[Mandatory()]
		public Decimal Idprov
		{
			get { return _idprov;}
			set
			{
				if(!Object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2,0)]
		[RangeOfValues(RangeName = "IndINTRA12o13CO")]
		[Mandatory()]
		public Decimal IndIntra1213
		{
			get { return _indIntra1213;}
			set
			{
				if(!Object.Equals(value, _indIntra1213))
				{
					OnPropertyChanging("IndIntra1213");
					_indIntra1213 = value;
					OnPropertyChanged("IndIntra1213");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2,0)]
		[RangeOfValues(RangeName = "ElencoRegioniCO")]
		[Mandatory()]
		public Decimal IndRegione
		{
			get { return _indRegione;}
			set
			{
				if(!Object.Equals(value, _indRegione))
				{
					OnPropertyChanging("IndRegione");
					_indRegione = value;
					OnPropertyChanged("IndRegione");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2,0)]
		[RangeOfValues(RangeName = "TipologiaSezionaleCO")]
		[Mandatory()]
		public Decimal IndTipologia
		{
			get { return _indTipologia;}
			set
			{
				if(!Object.Equals(value, _indTipologia))
				{
					OnPropertyChanging("IndTipologia");
					_indTipologia = value;
					OnPropertyChanged("IndTipologia");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5,0)]
		
		public System.Nullable<Decimal> PuntovenCg7a
		{
			get { return _puntovenCg7a;}
			set
			{
				// Nullable decimal: null and a value compare unequal, while two equal values of
				// different scale, such as 3m and 3.0m, do not.
				if(!Object.Equals(value, _puntovenCg7a))
				{
					OnPropertyChanging("PuntovenCg7a");
					_puntovenCg7a = value;
					OnPropertyChanged("PuntovenCg7a");
				}
			}
		}

		[DataMember]
		[MaxTextLength(2)]
		[Mandatory()]
		public string Sezionale
		{
			get { return _sezionale;}
			set
			{
				if(!Object.Equals(value, _sezionale))
				{
					OnPropertyChanging("Sezionale");
					_sezionale = value;
					OnPropertyChanged("Sezionale");
				}
			}
		}
		public new AnagraficaSezionaleCOKey CurrentKey
		{
			get
			{
				// Casts the key returned through IEntityWithKey to the typed key; a key of another
				// type throws InvalidCastException here.
				return (AnagraficaSezionaleCOKey)(((IEntityWithKey)this).CurrentKey);
			}
		}

		public override Boolean Equals(object obj)
		{
			// The base entity's checks run first, and a false result ends the comparison before
			// the key parts are looked at.
			if(!base.Equals(obj))
				return false;

			AnagraficaSezionaleCO other = obj as AnagraficaSezionaleCO;
			// Both key parts must match. DittaCg18 compares by decimal value, and Sezionale by
			// ordinal, case-sensitive string equality, so "A1" and "a1" differ.
			if(!Object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if(!Object.Equals(this.Sezionale, other.Sezionale)) return false;
			// Even with matching key parts, the base class's evaluation for added items can still
			// reject the match.
			if(!base.CustomEqualityEvaluationForAddedItems(other)) return false;
			// Only a derived type that implements ICanExtendEntityEquals adds its own comparison;
			// otherwise the key parts plus the base checks decide.
			var customizable = this as ICanExtendEntityEquals<AnagraficaSezionaleCO>;
			if(customizable == null)
				return true;
			return customizable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			// Both key parts are combined by XOR, with a null Sezionale contributing 0, so an
			// entity with no Sezionale hashes to its DittaCg18 hash alone; entities equal by key
			// therefore hash alike.
			var hashCode = this.DittaCg18.GetHashCode() ^ (Sezionale != null ? Sezionale.GetHashCode() : 0);
			var customizable = this as ICanExtendEntityEquals<AnagraficaSezionaleCO>;
			if(customizable == null)
				return hashCode;
			// XOR with the extension's hash stays consistent only if ExtendGetHashCode agrees with
			// ExtendEquals.
			return hashCode ^ customizable.ExtendGetHashCode();
		}

		public static Boolean operator ==(AnagraficaSezionaleCO obj, AnagraficaSezionaleCO other)
		{
			// A null left side is handled here because calling Equals on it would throw: null ==
			// null is true, and null == entity is false.
			if(Object.ReferenceEquals(obj, null))
				return Object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static Boolean operator !=(AnagraficaSezionaleCO obj, AnagraficaSezionaleCO other)
		{
			return !(obj == other);
		}

		public override IEntityKey CreateKey()
		{
			// The key made here has no owner, so both parts live only in the key itself.
			return new AnagraficaSezionaleCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Binds the new key to the given entity; an entity of another type throws
			// InvalidCastException at this cast.
			return new AnagraficaSezionaleCOKey((AnagraficaSezionaleCO)currentEntity);
		}
	}
}

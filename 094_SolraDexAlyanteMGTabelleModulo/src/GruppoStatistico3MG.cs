/*
 * Maps a row of table MG76_GRUSTAT3 onto an entity whose identity is the pair CodGrustat3 and
 * DittaCg18. Property setters compare the incoming value with object.Equals and raise
 * OnPropertyChanging and OnPropertyChanged only on a real change. A change to Desgrustat3 is
 * forwarded to DescrizioniLinguaMGHelper together with the DescrizioniLingua child set, Idprov and
 * IdEntityWithDescriptions. The nested key class mirrors its owner entity when attached. Equality,
 * hashing and the operators rely on the same two key columns.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
	using System;
	using System.ComponentModel;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	
	///<summary>
	///This class represents the entity: GruppoStatistico3MG
	///</summary>
	#region -- Attributi Entity --
	[DataContract(IsReference=true)]
	[System.ComponentModel.DataAnnotations.MetadataType(typeof(GruppoStatistico3MG_Validations))]
	#endregion
	public class GruppoStatistico3MG : BaseEntity, IEntityWithTypedKey<GruppoStatistico3MG.GruppoStatistico3MGKey>
	{
	
		#region -- Campi Privati --
		private string _codGrustat3;
		private string _desgrustat3;
		private decimal _dittaCg18;
		/// <summary>
		/// Set to 1025 in the constructor and exposed only for reading; the same value goes to the
		/// description helper on every Desgrustat3 change.
		/// </summary>
		private int? _idEntityWithDescriptions;
		private decimal? _idmediaCg99;
		private int _idprov;
		private DescrizioneLinguaMGSet _descrizioniLingua;
		#endregion
		
		#region -- PostSet Methods --
		/// <summary>
		/// Called between the field write and OnPropertyChanged. Idprov and
		/// IdEntityWithDescriptions are read at this moment, so an Idprov assigned afterwards is
		/// only passed on the next Desgrustat3 change.
		/// </summary>
		private void PostSet_Desgrustat3(string value) {
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
		}

		#endregion
		
		#region -- Static Const --
		/// <summary>
		/// Contiene delle informazioni tecniche, riferite alla Entity, utilizzate per la gestione dei dati nel database.
		/// </summary>
		public static class DatabaseInformations {
			/// <summary>
			/// Column constants exist only for the five stored properties; IdEntityWithDescriptions
			/// and DescrizioniLingua are named only in Informations.
			/// </summary>
			public const string TableName = "MG76_GRUSTAT3";
			public const string CodGrustat3 = "MG76_CODGRUSTAT3";
			public const string Desgrustat3 = "MG76_DESGRUSTAT3";
			public const string DittaCg18 = "MG76_DITTA_CG18";
			public const string IdmediaCg99 = "MG76_IDMEDIA_CG99";
			public const string Idprov = "MG76_IDPROV";
		}
		
		public static class Informations {
			public const string EntityName = "GruppoStatistico3MG";
			public const string EntitySetName = "GruppoStatistico3MGSet";
			public const string CodGrustat3 = "CodGrustat3";
			public const string Desgrustat3 = "Desgrustat3";
			public const string DittaCg18 = "DittaCg18";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
		#endregion
		
		#region -- Const --
		static GruppoStatistico3MG() {
			// Adds a transparent TypeDescriptor provider so attribute lookups on
			// GruppoStatistico3MG also see those declared on GruppoStatistico3MG_Validations. A
			// static constructor does this once per application domain, before first use.
			TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoStatistico3MG), typeof(GruppoStatistico3MG_Validations)),
				typeof(GruppoStatistico3MG));
		}
		public GruppoStatistico3MG() {
			// Assigned to the field directly, bypassing the private setter, so no change event
			// fires during construction.
			this._idEntityWithDescriptions = 1025;
			// Because the field is still null, the internal setter raises its events, has no old
			// set to remove, and registers this one.
			this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
		}
		#endregion

		#region -- Attributi Public --
		/// <summary>
		///This property represents the column: MG76_CODGRUSTAT3 on the table: MG76_GRUSTAT3
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		[Mandatory]
		public string CodGrustat3 {
			get {
				return this._codGrustat3;
			} set {
				// object.Equals on strings is ordinal and case-sensitive, and treats two nulls as
				// equal. For example, replacing null with null raises nothing.
				if ((object.Equals(value, this._codGrustat3) == false)) {
					this.OnPropertyChanging("CodGrustat3");
					this._codGrustat3 = value;
					this.OnPropertyChanged("CodGrustat3");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG76_DESGRUSTAT3 on the table: MG76_GRUSTAT3
		/// </summary>
		[DataMember]
		[MaxTextLength(30)]
		public string Desgrustat3 {
			get {
				return this._desgrustat3;
			} set {
				if ((object.Equals(value, this._desgrustat3) == false)) {
					this.OnPropertyChanging("Desgrustat3");
					this._desgrustat3 = value;
					// The helper runs before OnPropertyChanged, so listeners are notified only
					// after it returns.
					this.PostSet_Desgrustat3(value);
					this.OnPropertyChanged("Desgrustat3");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG76_DITTA_CG18 on the table: MG76_GRUSTAT3
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		public decimal DittaCg18 {
			get {
				return this._dittaCg18;
			} set {
				// Boxed decimals compare by value, so setting 7.00m over 7m is ignored and the
				// field keeps 7m.
				if ((object.Equals(value, this._dittaCg18) == false)) {
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		public int? IdEntityWithDescriptions {
			get {
				return this._idEntityWithDescriptions;
			} private set {
				if ((object.Equals(value, this._idEntityWithDescriptions) == false)) {
					this.OnPropertyChanging("IdEntityWithDescriptions");
					this._idEntityWithDescriptions = value;
					this.OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG76_IDMEDIA_CG99 on the table: MG76_GRUSTAT3
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 {
			get {
				return this._idmediaCg99;
			} set {
				// Null and a value are unequal, so moving from null to 0 raises both events.
				if ((object.Equals(value, this._idmediaCg99) == false)) {
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG76_IDPROV on the table: MG76_GRUSTAT3
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 0)]
		[Mandatory]
		public int Idprov {
			get {
				return this._idprov;
			} set {
				if ((object.Equals(value, this._idprov) == false)) {
					this.OnPropertyChanging("Idprov");
					this._idprov = value;
					this.OnPropertyChanged("Idprov");
				}
			}
		}
		#endregion
		
		#region -- Gestione Chiavi --
		public GruppoStatistico3MGKey CurrentKey {
			get {
				// Throws InvalidCastException if the key returned through IEntityWithKey is not a
				// GruppoStatistico3MGKey.
				return ((GruppoStatistico3MGKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
			
		/// <summary>
		/// Classe che rappresenta la chiave della entity <see cref="GruppoStatistico3MG" />.
		/// </summary>
		[DataContract(IsReference=true)]
		public class GruppoStatistico3MGKey : SolraDex.AlyCE.DomainModel.BaseKey {
			
			#region -- Campi Privati --
			private string _codGrustat3;
			private decimal _dittaCg18;
			#endregion
			
			#region -- Const --
			public GruppoStatistico3MGKey() {
			}
			/// <summary>
			/// CreateKey(IEntity) uses this overload; CreateKey() uses the parameterless one, which
			/// leaves the key without an owner.
			/// </summary>
			public GruppoStatistico3MGKey(GruppoStatistico3MG currentEntity) : 
					base(currentEntity) {
			}
			#endregion
			
			#region -- Attributi Pubblici --
			/// <summary>
			/// CodGrustat3 <para />
			/// Questa proprietà rappresenta la colonna: MG76_CODGRUSTAT3 della tabella: MG76_GRUSTAT3
			/// </summary>
			[DataMember]
			public string CodGrustat3 {
				get {
					// An attached key returns the owner's current value and ignores its own field.
					// For example, owner "X9" with field "Q1" yields "X9".
					if ((this.EntityOwner != null)) {
						return ((GruppoStatistico3MG)(this.EntityOwner)).CodGrustat3;
					}
					else {
						return this._codGrustat3;
					}
				} set {
					// Writes both the field and, when attached, the owner, so the field holds the
					// last value whenever EntityOwner is null at read time.
					this._codGrustat3 = value;
					if ((this.EntityOwner != null)) {
						((GruppoStatistico3MG)(this.EntityOwner)).CodGrustat3 = value;
					}
				}
			}
				
			/// <summary>
			/// DittaCg18 <para />
			/// Questa proprietà rappresenta la colonna: MG76_DITTA_CG18 della tabella: MG76_GRUSTAT3
			/// </summary>
			[DataMember]
			public decimal DittaCg18 {
				get {
					if ((this.EntityOwner != null)) {
						return ((GruppoStatistico3MG)(this.EntityOwner)).DittaCg18;
					}
					else {
						return this._dittaCg18;
					}
				} set {
					this._dittaCg18 = value;
					if ((this.EntityOwner != null)) {
						((GruppoStatistico3MG)(this.EntityOwner)).DittaCg18 = value;
					}
				}
			}
			#endregion
		}
		#endregion
		
		#region -- Overrides: Metodi pubblici --
		public override bool Equals(object obj) {
			if ((base.Equals(obj) == false)) {
				return false;
			}
			GruppoStatistico3MG toCompare = ((GruppoStatistico3MG)(obj));
			// Description, Idprov and IdmediaCg99 play no part; only the two key columns are
			// checked here.
			if ((object.Equals(this.CodGrustat3, toCompare.CodGrustat3) == false)) {
				return false;
			}
			if ((object.Equals(this.DittaCg18, toCompare.DittaCg18) == false)) {
				return false;
			}
			// After the key columns match, the base's CustomEqualityEvaluationForAddedItems may
			// still return false, and an ICanExtendEntityEquals implementation on this instance
			// settles the result.
			if ((base.CustomEqualityEvaluationForAddedItems(toCompare) == false)) {
				return false;
			}
			ICanExtendEntityEquals<GruppoStatistico3MG> extToCompare = (this as ICanExtendEntityEquals<GruppoStatistico3MG>);
			if ((extToCompare != null)) {
				return extToCompare.ExtendEquals(toCompare);
			}
			return true;
		}
		public override int GetHashCode() {
			// Combines the Equals columns by XOR, using 0 when the code is null; decimals equal by
			// value, like 7m and 7.00m, give the same hash. Editing either key column changes the
			// hash, so neither should change while the entity is stored in a hash-based
			// collection.
			int code = (this.CodGrustat3 != null ? this.CodGrustat3.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<GruppoStatistico3MG> extToCompare = (this as ICanExtendEntityEquals<GruppoStatistico3MG>);
			if ((extToCompare != null)) {
				return code ^ extToCompare.ExtendGetHashCode();
			}
			return code;
		}
		public static bool operator == (GruppoStatistico3MG obj, GruppoStatistico3MG other) {
			// null == null is true and null never equals an instance; any other pair goes to the
			// overridden Equals.
			if ((object)obj == null) {
				return (object)other == null;
			}
			return obj.Equals(other);
		}
		public static bool operator != (GruppoStatistico3MG obj, GruppoStatistico3MG other) {
			return (obj == other) == false;
		}
		public override IEntityKey CreateKey() {
			return new GruppoStatistico3MGKey();
		}
		public override IEntityKey CreateKey(IEntity currentEntity) {
			// Passing an entity of a different type fails the explicit cast with
			// InvalidCastException.
			return new GruppoStatistico3MGKey(((GruppoStatistico3MG)(currentEntity)));
		}
		#endregion
		
		#region -- Relazioni --
		[DataMember]
		[InternalMultipleRelation()]
		public DescrizioneLinguaMGSet DescrizioniLingua {
			get {
				// Creates and registers the set on first read if the field is still null, for
				// example on an instance DataContractSerializer built without running the
				// constructor.
				if ((this._descrizioniLingua == null)) {
					this._descrizioniLingua = new DescrizioneLinguaMGSet(this);
					base.AddChildrenCollection(this._descrizioniLingua);
				}
				return this._descrizioniLingua;
			} internal set {
				// The previous set is removed from the base's child collections before the new one
				// is added.
				if ((object.Equals(value, this._descrizioniLingua) == false)) {
					this.OnPropertyChanging("DescrizioniLingua");
					if ((this._descrizioniLingua != null)) {
						base.RemoveChildrenCollection(this._descrizioniLingua);
					}
					this._descrizioniLingua = value;
					base.AddChildrenCollection(this._descrizioniLingua);
					this.OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		#endregion
	}
}

/*
 * Models one row of table MG75_GRUSTAT2 as an entity identified by CodGrustat2 together with
 * DittaCg18. Each public setter raises OnPropertyChanging and OnPropertyChanged only when
 * object.Equals reports a real change. Assigning Desgrustat2 also hands the new text to
 * DescrizioniLinguaMGHelper, along with the DescrizioniLingua child set and the current Idprov and
 * IdEntityWithDescriptions. The nested key reads through its owning entity when it has one.
 * Equals, GetHashCode and the operators all work from the same two key columns.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
	using System;
	using System.ComponentModel;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	
	///<summary>
	///This class represents the entity: GruppoStatistico2MG
	///</summary>
	#region -- Attributi Entity --
	[DataContract(IsReference=true)]
	[System.ComponentModel.DataAnnotations.MetadataType(typeof(GruppoStatistico2MG_Validations))]
	#endregion
	public class GruppoStatistico2MG : BaseEntity, IEntityWithTypedKey<GruppoStatistico2MG.GruppoStatistico2MGKey>
	{
	
		#region -- Campi Privati --
		private string _codGrustat2;
		private string _desgrustat2;
		private decimal _dittaCg18;
		/// <summary>
		/// Seeded to 1024 by the constructor and read-only from outside; every Desgrustat2 change
		/// passes it to the description helper.
		/// </summary>
		private int? _idEntityWithDescriptions;
		private decimal? _idmediaCg99;
		private int _idprov;
		private DescrizioneLinguaMGSet _descrizioniLingua;
		#endregion
		
		#region -- PostSet Methods --
		/// <summary>
		/// Runs after the field write and before OnPropertyChanged. Idprov is read as it stands
		/// now, so a later Idprov change does not reach the helper until Desgrustat2 changes again.
		/// </summary>
		private void PostSet_Desgrustat2(string value) {
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
		}

		#endregion
		
		#region -- Static Const --
		/// <summary>
		/// Contiene delle informazioni tecniche, riferite alla Entity, utilizzate per la gestione dei dati nel database.
		/// </summary>
		public static class DatabaseInformations {
			/// <summary>
			/// Only the five stored columns are listed here; IdEntityWithDescriptions and
			/// DescrizioniLingua have names in Informations but no column.
			/// </summary>
			public const string TableName = "MG75_GRUSTAT2";
			public const string CodGrustat2 = "MG75_CODGRUSTAT2";
			public const string Desgrustat2 = "MG75_DESGRUSTAT2";
			public const string DittaCg18 = "MG75_DITTA_CG18";
			public const string IdmediaCg99 = "MG75_IDMEDIA_CG99";
			public const string Idprov = "MG75_IDPROV";
		}
		
		public static class Informations {
			public const string EntityName = "GruppoStatistico2MG";
			public const string EntitySetName = "GruppoStatistico2MGSet";
			public const string CodGrustat2 = "CodGrustat2";
			public const string Desgrustat2 = "Desgrustat2";
			public const string DittaCg18 = "DittaCg18";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
		#endregion
		
		#region -- Const --
		static GruppoStatistico2MG() {
			// Registers a TypeDescriptor provider so that metadata lookups on this type also pick
			// up the attributes of GruppoStatistico2MG_Validations; as a static constructor it
			// runs once per application domain, before the type is first used.
			TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoStatistico2MG), typeof(GruppoStatistico2MG_Validations)),
				typeof(GruppoStatistico2MG));
		}
		public GruppoStatistico2MG() {
			// Written straight to the field rather than through the private setter, so
			// construction raises no change event for it.
			this._idEntityWithDescriptions = 1024;
			// The field is still null here, so the internal setter fires its events, skips
			// RemoveChildrenCollection and registers the new set.
			this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
		}
		#endregion

		#region -- Attributi Public --
		/// <summary>
		///This property represents the column: MG75_CODGRUSTAT2 on the table: MG75_GRUSTAT2
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		[Mandatory]
		public string CodGrustat2 {
			get {
				return this._codGrustat2;
			} set {
				// String comparison is ordinal: setting "ab" over "ab" does nothing, while setting
				// "AB" over "ab" raises both events.
				if ((object.Equals(value, this._codGrustat2) == false)) {
					this.OnPropertyChanging("CodGrustat2");
					this._codGrustat2 = value;
					this.OnPropertyChanged("CodGrustat2");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG75_DESGRUSTAT2 on the table: MG75_GRUSTAT2
		/// </summary>
		[DataMember]
		[MaxTextLength(30)]
		public string Desgrustat2 {
			get {
				return this._desgrustat2;
			} set {
				if ((object.Equals(value, this._desgrustat2) == false)) {
					this.OnPropertyChanging("Desgrustat2");
					this._desgrustat2 = value;
					// Listeners get OnPropertyChanged only after the helper call has returned.
					this.PostSet_Desgrustat2(value);
					this.OnPropertyChanged("Desgrustat2");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG75_DITTA_CG18 on the table: MG75_GRUSTAT2
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		public decimal DittaCg18 {
			get {
				return this._dittaCg18;
			} set {
				// Decimal equality is by value: assigning 5.0m over 5m counts as no change, so the
				// stored 5m keeps its scale.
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
		///This property represents the column: MG75_IDMEDIA_CG99 on the table: MG75_GRUSTAT2
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 {
			get {
				return this._idmediaCg99;
			} set {
				if ((object.Equals(value, this._idmediaCg99) == false)) {
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		/// <summary>
		///This property represents the column: MG75_IDPROV on the table: MG75_GRUSTAT2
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
		public GruppoStatistico2MGKey CurrentKey {
			get {
				// The cast throws InvalidCastException if the untyped key held for this entity is
				// of another key type.
				return ((GruppoStatistico2MGKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
			
		/// <summary>
		/// Classe che rappresenta la chiave della entity <see cref="GruppoStatistico2MG" />.
		/// </summary>
		[DataContract(IsReference=true)]
		public class GruppoStatistico2MGKey : SolraDex.AlyCE.DomainModel.BaseKey {
			
			#region -- Campi Privati --
			private string _codGrustat2;
			private decimal _dittaCg18;
			#endregion
			
			#region -- Const --
			public GruppoStatistico2MGKey() {
			}
			public GruppoStatistico2MGKey(GruppoStatistico2MG currentEntity) : 
					base(currentEntity) {
			}
			#endregion
			
			#region -- Attributi Pubblici --
			/// <summary>
			/// CodGrustat2 <para />
			/// Questa proprietà rappresenta la colonna: MG75_CODGRUSTAT2 della tabella: MG75_GRUSTAT2
			/// </summary>
			[DataMember]
			public string CodGrustat2 {
				get {
					// With an owner, the entity's live value wins over the field. For example, an
					// owner code of "A1" and a field holding "B2" return "A1".
					if ((this.EntityOwner != null)) {
						return ((GruppoStatistico2MG)(this.EntityOwner)).CodGrustat2;
					}
					else {
						return this._codGrustat2;
					}
				} set {
					// The field is always written and the value is also forwarded to the owner. If
					// EntityOwner is null on a later read, the key still returns the last value
					// set through it.
					this._codGrustat2 = value;
					if ((this.EntityOwner != null)) {
						((GruppoStatistico2MG)(this.EntityOwner)).CodGrustat2 = value;
					}
				}
			}
				
			/// <summary>
			/// DittaCg18 <para />
			/// Questa proprietà rappresenta la colonna: MG75_DITTA_CG18 della tabella: MG75_GRUSTAT2
			/// </summary>
			[DataMember]
			public decimal DittaCg18 {
				get {
					if ((this.EntityOwner != null)) {
						return ((GruppoStatistico2MG)(this.EntityOwner)).DittaCg18;
					}
					else {
						return this._dittaCg18;
					}
				} set {
					this._dittaCg18 = value;
					if ((this.EntityOwner != null)) {
						((GruppoStatistico2MG)(this.EntityOwner)).DittaCg18 = value;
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
			GruppoStatistico2MG toCompare = ((GruppoStatistico2MG)(obj));
			// Only the key columns count, so two entities that differ only in Desgrustat2, Idprov
			// or IdmediaCg99 pass this stage.
			if ((object.Equals(this.CodGrustat2, toCompare.CodGrustat2) == false)) {
				return false;
			}
			if ((object.Equals(this.DittaCg18, toCompare.DittaCg18) == false)) {
				return false;
			}
			// Even when the key columns match, the base's CustomEqualityEvaluationForAddedItems
			// can still reject the pair, and an ICanExtendEntityEquals implementation on this
			// instance has the final word.
			if ((base.CustomEqualityEvaluationForAddedItems(toCompare) == false)) {
				return false;
			}
			ICanExtendEntityEquals<GruppoStatistico2MG> extToCompare = (this as ICanExtendEntityEquals<GruppoStatistico2MG>);
			if ((extToCompare != null)) {
				return extToCompare.ExtendEquals(toCompare);
			}
			return true;
		}
		public override int GetHashCode() {
			// XOR of the two columns that Equals compares, with 0 for a null code; equal decimals
			// such as 5m and 5.0m hash alike. The hash moves whenever either key column changes,
			// so neither should be edited while the entity sits in a hash-based collection.
			int code = (this.CodGrustat2 != null ? this.CodGrustat2.GetHashCode() : 0) ^ this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<GruppoStatistico2MG> extToCompare = (this as ICanExtendEntityEquals<GruppoStatistico2MG>);
			if ((extToCompare != null)) {
				return code ^ extToCompare.ExtendGetHashCode();
			}
			return code;
		}
		public static bool operator == (GruppoStatistico2MG obj, GruppoStatistico2MG other) {
			// Two nulls are equal and null never equals an instance; otherwise the overridden
			// Equals decides.
			if ((object)obj == null) {
				return (object)other == null;
			}
			return obj.Equals(other);
		}
		public static bool operator != (GruppoStatistico2MG obj, GruppoStatistico2MG other) {
			return (obj == other) == false;
		}
		public override IEntityKey CreateKey() {
			return new GruppoStatistico2MGKey();
		}
		public override IEntityKey CreateKey(IEntity currentEntity) {
			// The explicit cast throws InvalidCastException when it is given an entity of another
			// type.
			return new GruppoStatistico2MGKey(((GruppoStatistico2MG)(currentEntity)));
		}
		#endregion
		
		#region -- Relazioni --
		[DataMember]
		[InternalMultipleRelation()]
		public DescrizioneLinguaMGSet DescrizioniLingua {
			get {
				// Covers any path where the field is still null on first read, such as an instance
				// built by DataContractSerializer, which does not run constructors. The new set is
				// registered as a child collection right away.
				if ((this._descrizioniLingua == null)) {
					this._descrizioniLingua = new DescrizioneLinguaMGSet(this);
					base.AddChildrenCollection(this._descrizioniLingua);
				}
				return this._descrizioniLingua;
			} internal set {
				// The old set is unregistered before the replacement is registered, so the base
				// never tracks both sets.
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

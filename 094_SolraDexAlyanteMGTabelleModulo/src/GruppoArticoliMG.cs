/*
 * Represents a record of table MG55_GRUPPI as a change-tracked entity. Each property setter raises
 * changing and changed notifications only when the value actually differs. Identity rests on four
 * fields: family, group, subfamily and company code. These four fields drive Equals, GetHashCode
 * and the nested key class. The key reads and writes through to its owning entity when it has one,
 * so an attached key always shows the entity's current values. Assigning Descrgruppo also pushes
 * the text into the language description set, using whatever Idprov holds at that moment, so the
 * order in which Idprov and Descrgruppo are assigned decides which provider value the helper
 * receives.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using System.Runtime.Serialization;
using System.Security.Permissions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Validation attributes are also exposed through the validations class registered in the
    /// static constructor; DataContract with IsReference keeps object identity when the graph is
    /// serialized.
    /// </summary>
    [MetadataType(typeof(GruppoArticoliMG_Validations))]
	[DataContract(IsReference=true)]
	public  class GruppoArticoliMG : BaseEntity, IEntityWithTypedKey<GruppoArticoliMG.GruppoArticoliMGKey>
	{
		/// <summary>
		/// Backing fields; the setters compare the incoming value against them so that no-op
		/// assignments raise no events.
		/// </summary>
		private string _codFamMg53;
		private string _codGruppo;
		private string _codSfamMg54;
		private string _descrgruppo;
		private decimal _dittaCg18;
		/// <summary>
		/// Fixed to 1021 by the constructor and changeable only inside the class; handed to the
		/// description helper on every description update.
		/// </summary>
		private int? _idEntityWithDescriptions;
		private decimal? _idmediaCg99;
		private int _idprov;
		private DescrizioneLinguaMGSet _descrizioniLingua;
		
		/// <summary>
		/// Registers the validations class as a metadata provider for this type, so
		/// TypeDescriptor-based lookups see the attributes declared there as if they were declared
		/// here; this runs once, before the type is first used.
		/// </summary>
		static GruppoArticoliMG()
		{
			TypeDescriptor.AddProviderTransparent((new AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoArticoliMG), typeof(GruppoArticoliMG_Validations))), typeof(GruppoArticoliMG));
		}
		
		public GruppoArticoliMG()
		{
			// Written to the field directly, bypassing the private setter, so no change
			// notifications fire during construction.
			this._idEntityWithDescriptions = 1021;
			// Goes through the internal setter while the field is still null, so nothing is
			// unregistered and the new set is registered as a child collection.
			this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
		}
		
		/// <summary>
		/// codice famiglia di appartenenza
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		[Mandatory]
		public string CodFamMg53
		{
			get
			{
				return this._codFamMg53;
			}
			set
			{
				// object.Equals tolerates null on either side; assigning the same value returns
				// without any event. Every setter in this class follows this pattern.
				if (object.Equals(value, this._codFamMg53) == false)
				{
					OnPropertyChanging("CodFamMg53");
					this._codFamMg53 = value;
					OnPropertyChanged("CodFamMg53");					
				}
			}
		}

		/// <summary>
		/// codice del gruppo
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		[Mandatory]
		public string CodGruppo
		{
			get
			{
				return this._codGruppo;
			}
			set
			{
				if (object.Equals(value, this._codGruppo) == false)
				{
					OnPropertyChanging("CodGruppo");
					this._codGruppo = value;
					OnPropertyChanged("CodGruppo");					
				}
			}
		}

		/// <summary>
		/// codice sottofamiglia
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		[Mandatory]
		public string CodSfamMg54
		{
			get
			{
				return this._codSfamMg54;
			}
			set
			{
				if (object.Equals(value, this._codSfamMg54) == false)
				{
					OnPropertyChanging("CodSfamMg54");
					this._codSfamMg54 = value;
					OnPropertyChanged("CodSfamMg54");					
				}
			}
		}

		/// <summary>
		/// descrizione del gruppo
		/// </summary>
		[DataMember]
		[MaxTextLength(30)]
		[Mandatory]
		public string Descrgruppo
		{
			get
			{
				return this._descrgruppo;
			}
			set
			{
				if (object.Equals(value, this._descrgruppo) == false)
				{
					OnPropertyChanging("Descrgruppo");
					this._descrgruppo = value;
					// Runs after the field is stored but before PropertyChanged, so
					// PropertyChanged listeners already find the language description updated.
					PostSet_Descrgruppo(value);
					OnPropertyChanged("Descrgruppo");					
				}
			}
		}

		/// <summary>
		/// codice ditta
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		public decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				if (object.Equals(value, this._dittaCg18) == false)
				{
					OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					OnPropertyChanged("DittaCg18");					
				}
			}
		}

		/// <summary>
		/// Has no validation attributes and no public setter; its value comes from the constructor
		/// or from deserialization.
		/// </summary>
		[DataMember]
		public int? IdEntityWithDescriptions
		{
			get
			{
				return this._idEntityWithDescriptions;
			}
			private set
			{
				if (object.Equals(value, this._idEntityWithDescriptions) == false)
				{
					OnPropertyChanging("IdEntityWithDescriptions");
					this._idEntityWithDescriptions = value;
					OnPropertyChanged("IdEntityWithDescriptions");					
				}
			}
		}

		/// <summary>
		/// identificativo del descrittore articoli
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get
			{
				return this._idmediaCg99;
			}
			set
			{
				if (object.Equals(value, this._idmediaCg99) == false)
				{
					OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");					
				}
			}
		}

		/// <summary>
		/// progressivo di identificazione del provider
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 0)]
		[Mandatory]
		public int Idprov
		{
			get
			{
				return this._idprov;
			}
			set
			{
				if (object.Equals(value, this._idprov) == false)
				{
					OnPropertyChanging("Idprov");
					this._idprov = value;
					OnPropertyChanged("Idprov");					
				}
			}
		}

		/// <summary>
		/// Casts the key obtained through the IEntityWithKey interface to the nested key type.
		/// </summary>
		public GruppoArticoliMGKey CurrentKey
		{
			get
			{
				return (GruppoArticoliMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		
		[InternalMultipleRelation()]
		[DataMember]
		public DescrizioneLinguaMGSet DescrizioniLingua
		{
			get
			{
				// Lazily creates and registers a set whenever the field is null, so the getter
				// does not return null.
				if(this._descrizioniLingua == null)
				{
					this._descrizioniLingua = new DescrizioneLinguaMGSet(this);
					this.AddChildrenCollection(this._descrizioniLingua);
				}

				return this._descrizioniLingua;
			}
			internal set
			{
				if (object.Equals(value, this._descrizioniLingua) == false)
				{
					OnPropertyChanging("DescrizioniLingua");
					// Unregisters the old set before swapping, so the replaced collection stops
					// being tracked as a child.
					if (this._descrizioniLingua != null)
					{
						this.RemoveChildrenCollection(this._descrizioniLingua);
					}

					this._descrizioniLingua = value;
					this.AddChildrenCollection(this._descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");					
				}
			}
		}
		
		#region Equals&GetHashCode

		/// <summary>
		/// Compares base.Equals plus the four key fields only; Descrgruppo, IdmediaCg99, Idprov and
		/// the description set are ignored. For example, two instances with family A1, group G1,
		/// subfamily S1 and company 1 but different descriptions are equal, provided the base and
		/// custom checks agree.
		/// </summary>
		public override Boolean Equals(Object obj)
		{
			if (base.Equals(obj) == false) return false;
			GruppoArticoliMG other = obj as GruppoArticoliMG; 
			if (object.Equals(this.CodFamMg53, other.CodFamMg53) == false) return false;
			if (object.Equals(this.CodGruppo, other.CodGruppo) == false) return false;
			if (object.Equals(this.CodSfamMg54, other.CodSfamMg54) == false) return false;
			if (object.Equals(this.DittaCg18, other.DittaCg18) == false) return false;
			// Base-class hook for extra comparisons; a false result ends the check.
			if (CustomEqualityEvaluationForAddedItems(other) == false) return false;
			// If this instance implements ICanExtendEntityEquals, ExtendEquals gives the final
			// answer; otherwise the fields above decide.
			ICanExtendEntityEquals<GruppoArticoliMG> extendObj = this as ICanExtendEntityEquals<GruppoArticoliMG>; 
			if (extendObj == null) return true;
			return extendObj.ExtendEquals(other); 
		}

		/// <summary>
		/// XORs the hashes of the same four fields that Equals compares, with a null string
		/// counting as 0, so equal instances hash alike. When an extension is present, its hash is
		/// XORed in as well.
		/// </summary>
		public override int GetHashCode()
		{
			int baseHashCode = ( this.CodFamMg53 != null ? this.CodFamMg53.GetHashCode() : 0 ) ^ 
				( this.CodGruppo != null ? this.CodGruppo.GetHashCode() : 0 ) ^ 
				( this.CodSfamMg54 != null ? this.CodSfamMg54.GetHashCode() : 0 ) ^ 
				this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<GruppoArticoliMG> extendObj = this as ICanExtendEntityEquals<GruppoArticoliMG>; 
			if (extendObj == null) return baseHashCode;
			return baseHashCode ^ extendObj.ExtendGetHashCode(); 
		}

		/// <summary>
		/// Two nulls are equal and a null never equals a non-null; otherwise the overridden Equals
		/// decides.
		/// </summary>
		public static bool operator == (GruppoArticoliMG obj, GruppoArticoliMG other)
		{
			return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other); 
		}

		public static bool operator != (GruppoArticoliMG obj, GruppoArticoliMG other)
		{
			return !(obj == other);
		}

		#endregion

		#region CreateKey
				
		/// <summary>
		/// Creates a key with no owner entity, whose properties use the key's own fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new GruppoArticoliMGKey();
		}
		
		/// <summary>
		/// Creates a key bound to the given entity; the cast throws InvalidCastException for an
		/// entity of another type.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new GruppoArticoliMGKey((GruppoArticoliMG)currentEntity);
		}
		
		#endregion
		
		#region GruppoArticoliMGKey
		
		/// <summary>
		/// Holds the four identifying values. With an owner, each read and write goes to the
		/// owner's properties; without one, they go to the key's private fields.
		/// </summary>
		[DataContract(IsReference=true)]
		public  class GruppoArticoliMGKey : BaseKey
		{
			private string _codFamMg53;
			private string _codGruppo;
			private string _codSfamMg54;
			private decimal _dittaCg18;
			
			public GruppoArticoliMGKey()
			{
			}
			
			public GruppoArticoliMGKey(GruppoArticoliMG currentEntity):base(currentEntity)
			{
			}
			
			[DataMember]
			public string CodFamMg53
			{
				get
				{
					// Owner values take precedence, so the key reflects later edits made on the
					// entity.
					if (this.EntityOwner != null )
					{
						return ((GruppoArticoliMG)this.EntityOwner).CodFamMg53;
					}
					return this._codFamMg53;
				}
				set
				{
					// Stores the value locally even when an owner exists, then writes it to the
					// owner, whose setter raises its notifications. The other key properties
					// behave the same way.
					this._codFamMg53 = value;
					if (this.EntityOwner != null )
					{
						((GruppoArticoliMG)this.EntityOwner).CodFamMg53 = value;
					}
				}
			}

			[DataMember]
			public string CodGruppo
			{
				get
				{
					if (this.EntityOwner != null )
					{
						return ((GruppoArticoliMG)this.EntityOwner).CodGruppo;
					}
					return this._codGruppo;
				}
				set
				{
					this._codGruppo = value;
					if (this.EntityOwner != null )
					{
						((GruppoArticoliMG)this.EntityOwner).CodGruppo = value;
					}
				}
			}

			[DataMember]
			public string CodSfamMg54
			{
				get
				{
					if (this.EntityOwner != null )
					{
						return ((GruppoArticoliMG)this.EntityOwner).CodSfamMg54;
					}
					return this._codSfamMg54;
				}
				set
				{
					this._codSfamMg54 = value;
					if (this.EntityOwner != null )
					{
						((GruppoArticoliMG)this.EntityOwner).CodSfamMg54 = value;
					}
				}
			}

			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null )
					{
						return ((GruppoArticoliMG)this.EntityOwner).DittaCg18;
					}
					return this._dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null )
					{
						((GruppoArticoliMG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}
		}
		
		#endregion
		
		#region DatabaseInformations
		
		/// <summary>
		/// Table and column names used for persistence; IdEntityWithDescriptions and
		/// DescrizioniLingua have no column listed here.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "MG55_GRUPPI";
			public const string CodFamMg53 = "MG55_CODFAM_MG53";
			public const string CodGruppo = "MG55_CODGRUPPO";
			public const string CodSfamMg54 = "MG55_CODSFAM_MG54";
			public const string Descrgruppo = "MG55_DESCRGRUPPO";
			public const string DittaCg18 = "MG55_DITTA_CG18";
			public const string IdmediaCg99 = "MG55_IDMEDIA_CG99";
			public const string Idprov = "MG55_IDPROV";
		}
		
		#endregion
		
		#region Informations
		
		/// <summary>
		/// Entity, entity-set and property names as constants, for referring to members by name
		/// without repeating string literals.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "GruppoArticoliMG";
			public const string EntitySetName = "GruppoArticoliMGSet";
			public const string CodFamMg53 = "CodFamMg53";
			public const string CodGruppo = "CodGruppo";
			public const string CodSfamMg54 = "CodSfamMg54";
			public const string Descrgruppo = "Descrgruppo";
			public const string DittaCg18 = "DittaCg18";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
		
		#endregion
		
		
		/// <summary>
		/// Hands the new text, the current Idprov and IdEntityWithDescriptions to the helper, which
		/// inserts or updates the matching entry in DescrizioniLingua; reading DescrizioniLingua
		/// here also creates the set if it is missing.
		/// </summary>
		private void PostSet_Descrgruppo(String value)
		{
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
		}
	}
}

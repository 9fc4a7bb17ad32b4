/*
 * Represents a record of table MG74_GRUSTAT1 as a change-tracked entity. It is identified by two
 * fields, the statistical group code and the company code, and only these two drive Equals,
 * GetHashCode and the nested key. Setters raise changing and changed notifications only when the
 * value differs. Assigning Desgrustat1 forwards the text, the current Idprov and
 * IdEntityWithDescriptions to the description helper, which keeps the language description set in
 * step. The key class reads and writes through to its owning entity when one is attached.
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
    /// Validation attributes also come from the validations class registered in the static
    /// constructor.
    /// </summary>
    [MetadataType(typeof(GruppoStatistico1MG_Validations))]
	[DataContract(IsReference=true)]
	public  class GruppoStatistico1MG : BaseEntity, IEntityWithTypedKey<GruppoStatistico1MG.GruppoStatistico1MGKey>
	{
		private string _codGrustat1;
		private string _desgrustat1;
		private decimal _dittaCg18;
		/// <summary>
		/// Set to 1023 by the constructor and passed to the description helper with every
		/// description update; it can change only inside the class.
		/// </summary>
		private int? _idEntityWithDescriptions;
		private decimal? _idmediaCg99;
		private int _idprov;
		private DescrizioneLinguaMGSet _descrizioniLingua;
		
		static GruppoStatistico1MG()
		{
			// Makes attributes declared on the validations class visible through TypeDescriptor
			// for this type; runs once per type.
			TypeDescriptor.AddProviderTransparent((new AssociatedMetadataTypeTypeDescriptionProvider(typeof(GruppoStatistico1MG), typeof(GruppoStatistico1MG_Validations))), typeof(GruppoStatistico1MG));
		}
		
		public GruppoStatistico1MG()
		{
			// Written to the field directly, so construction raises no change notifications.
			this._idEntityWithDescriptions = 1023;
			// The field is still null here, so the internal setter only registers the new set as a
			// child collection.
			this.DescrizioniLingua = new DescrizioneLinguaMGSet(this);
		}
		
		/// <summary>
		/// Codice Gruppo Statistico1 ed eventualli altri
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		[Mandatory]
		public string CodGrustat1
		{
			get
			{
				return this._codGrustat1;
			}
			set
			{
				// object.Equals handles nulls; an unchanged value raises no events, and every
				// setter below works the same way.
				if (object.Equals(value, this._codGrustat1) == false)
				{
					OnPropertyChanging("CodGrustat1");
					this._codGrustat1 = value;
					OnPropertyChanged("CodGrustat1");					
				}
			}
		}

		/// <summary>
		/// Unlike the other text fields it carries no Mandatory attribute, so a null description
		/// passes that check and still reaches the helper.
		/// </summary>
		[DataMember]
		[MaxTextLength(30)]
		public string Desgrustat1
		{
			get
			{
				return this._desgrustat1;
			}
			set
			{
				if (object.Equals(value, this._desgrustat1) == false)
				{
					OnPropertyChanging("Desgrustat1");
					this._desgrustat1 = value;
					// Called between storing the field and PropertyChanged, so change listeners
					// see the language description already updated.
					PostSet_Desgrustat1(value);
					OnPropertyChanged("Desgrustat1");					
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
		/// Casts the key obtained through IEntityWithKey to the nested key type.
		/// </summary>
		public GruppoStatistico1MGKey CurrentKey
		{
			get
			{
				return (GruppoStatistico1MGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		
		/// <summary>
		/// The getter creates and registers a set whenever the field is null; the setter
		/// unregisters the previous set before registering the new one.
		/// </summary>
		[InternalMultipleRelation()]
		[DataMember]
		public DescrizioneLinguaMGSet DescrizioniLingua
		{
			get
			{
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
		/// Only the base check, CodGrustat1 and DittaCg18 take part; description, Idprov and
		/// IdmediaCg99 do not. For example, code S1 with company 1 equals another S1 with company 1
		/// whatever their descriptions, if the base and custom checks agree.
		/// </summary>
		public override Boolean Equals(Object obj)
		{
			if (base.Equals(obj) == false) return false;
			GruppoStatistico1MG other = obj as GruppoStatistico1MG; 
			if (object.Equals(this.CodGrustat1, other.CodGrustat1) == false) return false;
			if (object.Equals(this.DittaCg18, other.DittaCg18) == false) return false;
			// Base-class hook for extra comparisons; if it fails, the instances are unequal.
			if (CustomEqualityEvaluationForAddedItems(other) == false) return false;
			// An ICanExtendEntityEquals implementation, when present, has the final say.
			ICanExtendEntityEquals<GruppoStatistico1MG> extendObj = this as ICanExtendEntityEquals<GruppoStatistico1MG>; 
			if (extendObj == null) return true;
			return extendObj.ExtendEquals(other); 
		}

		public override int GetHashCode()
		{
			// XOR of the two compared fields, with a null code counted as 0, which keeps the hash
			// consistent with Equals.
			int baseHashCode = ( this.CodGrustat1 != null ? this.CodGrustat1.GetHashCode() : 0 ) ^ 
				this.DittaCg18.GetHashCode();
			ICanExtendEntityEquals<GruppoStatistico1MG> extendObj = this as ICanExtendEntityEquals<GruppoStatistico1MG>; 
			if (extendObj == null) return baseHashCode;
			return baseHashCode ^ extendObj.ExtendGetHashCode(); 
		}

		/// <summary>
		/// Null-safe: both null gives true, exactly one null gives false, otherwise Equals decides.
		/// </summary>
		public static bool operator == (GruppoStatistico1MG obj, GruppoStatistico1MG other)
		{
			return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other); 
		}

		public static bool operator != (GruppoStatistico1MG obj, GruppoStatistico1MG other)
		{
			return !(obj == other);
		}

		#endregion

		#region CreateKey
				
		public override IEntityKey CreateKey()
		{
			return new GruppoStatistico1MGKey();
		}
		
		/// <summary>
		/// The cast throws InvalidCastException when given an entity of another type.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new GruppoStatistico1MGKey((GruppoStatistico1MG)currentEntity);
		}
		
		#endregion
		
		#region GruppoStatistico1MGKey
		
		/// <summary>
		/// Two-field key; with an owner it delegates reads and writes to the owner's properties,
		/// otherwise it uses its own fields.
		/// </summary>
		[DataContract(IsReference=true)]
		public  class GruppoStatistico1MGKey : BaseKey
		{
			private string _codGrustat1;
			private decimal _dittaCg18;
			
			public GruppoStatistico1MGKey()
			{
			}
			
			public GruppoStatistico1MGKey(GruppoStatistico1MG currentEntity):base(currentEntity)
			{
			}
			
			[DataMember]
			public string CodGrustat1
			{
				get
				{
					if (this.EntityOwner != null )
					{
						return ((GruppoStatistico1MG)this.EntityOwner).CodGrustat1;
					}
					return this._codGrustat1;
				}
				set
				{
					// The value is kept locally and also pushed to the owner, whose setter raises
					// the change notifications.
					this._codGrustat1 = value;
					if (this.EntityOwner != null )
					{
						((GruppoStatistico1MG)this.EntityOwner).CodGrustat1 = value;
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
						return ((GruppoStatistico1MG)this.EntityOwner).DittaCg18;
					}
					return this._dittaCg18;
				}
				set
				{
					this._dittaCg18 = value;
					if (this.EntityOwner != null )
					{
						((GruppoStatistico1MG)this.EntityOwner).DittaCg18 = value;
					}
				}
			}
		}
		
		#endregion
		
		#region DatabaseInformations
		
		/// <summary>
		/// Table and column names for persistence; there is no entry for IdEntityWithDescriptions
		/// or DescrizioniLingua.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "MG74_GRUSTAT1";
			public const string CodGrustat1 = "MG74_CODGRUSTAT1";
			public const string Desgrustat1 = "MG74_DESGRUSTAT1";
			public const string DittaCg18 = "MG74_DITTA_CG18";
			public const string IdmediaCg99 = "MG74_IDMEDIA_CG99";
			public const string Idprov = "MG74_IDPROV";
		}
		
		#endregion
		
		#region Informations
		
		/// <summary>
		/// Member names as constants for name-based references.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "GruppoStatistico1MG";
			public const string EntitySetName = "GruppoStatistico1MGSet";
			public const string CodGrustat1 = "CodGrustat1";
			public const string Desgrustat1 = "Desgrustat1";
			public const string DittaCg18 = "DittaCg18";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string DescrizioniLingua = "DescrizioniLingua";
		}
		
		#endregion
		
		
		/// <summary>
		/// Passes the new text, the current Idprov and IdEntityWithDescriptions to the helper,
		/// which inserts or updates the matching entry in DescrizioniLingua.
		/// </summary>
		private void PostSet_Desgrustat1(String value)
		{
			DescrizioniLinguaMGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idprov, this.IdEntityWithDescriptions, true);
		}
	}
}

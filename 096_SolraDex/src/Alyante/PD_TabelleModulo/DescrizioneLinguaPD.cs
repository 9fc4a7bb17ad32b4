using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.PD_TabelleModulo;

namespace SolraDex.Alyante.PD_TabelleModulo
{
#if VALIDATIONS_INTERFACE
	// DescrizioneLinguaPDSetGenerated.cs declares DescrizioneLinguaPD_Validations as the
	// metadata class of the generated pattern; this interface of the same name, which repeats the
	// attributes of the entity's own properties, stays out of the build.
    /// <summary>
    /// Represent the aspect of an <see cref="EntityCollection{DescrizioneLinguaPD}"/> that can be validated. 
    /// This class is intended to be used as a metadata container for <see cref="DescrizioneLinguaPD"/> 
    /// and should not be implemented in user-domain code.
    /// </summary>
	public interface DescrizioneLinguaPD_Validations
	{
		/// <summary>
		/// Campo Alfanumerico <c>CHAR (4)</c>.
		/// </summary>
		[Mandatory]
		[MaxTextLength(4)]
		string CodLinguaMg52
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (3200)</c>.
		/// </summary>
		[MaxTextLength(3200)]
		[Mandatory]
		string Descrizione
		{
			get;
			set;
		}
		/// <summary>
		/// Valore univoco di identificazione DESLINGUA
		/// </summary>
		[Mandatory]
		long Iddeslin
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>INT (4)</c>.
		/// </summary>
		[Mandatory]
		long Idprov
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[Mandatory]
		decimal ProvidFw4a
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Relazione <see cref="LinguaCO"/> N..1 .
		/// </summary>
		[Mandatory]
		LinguaCO LinguaCO
		{
			get;
			set;
		}
	}
#endif

	/// <summary>
	/// Entità DescrizioneLinguaPD
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(DescrizioneLinguaPD_Validations))]
	public class DescrizioneLinguaPD : BaseEntity, IEntityWithTypedKey<DescrizioneLinguaPD.DescrizioneLinguaPDKey>
	{
		#region Private Fields

		private string _codLinguaMg52;
		private string _descrizione;
		private long _iddeslin;
		private long _idprov;
		private decimal _providFw4a;
		private LinguaCO _linguaCO;

		#endregion Private Fields

		#region Database Informations

		/// <summary>
		/// Define informations about Entity/Table on database. These informations can change in future release.
		/// </summary>
		public static class DatabaseInformations
		{
			#region Fields (6) 

			/// <summary>
			/// Table that store data for  <see cref="DescrizioneLinguaPD"/>.
			/// </summary>	
			public const string TableName = "PD0K_DESLINGUA";

			/// <summary>
			/// Column names of PD0K_DESLINGUA. LinguaCO has no column constant; the relation is
			/// reflected in CodLinguaMg52, which its setter fills.
			/// </summary>
			public const string CodLinguaMg52 = "PD0K_CODLINGUA_MG52";
			public const string Descrizione = "PD0K_DESCRIZIONE";
			public const string Iddeslin = "PD0K_IDDESLIN";
			public const string Idprov = "PD0K_IDPROV";
			public const string ProvidFw4a = "PD0K_PROVID_FW4A";
			#endregion Fields 
		}
		#endregion DatabaseInformations

		#region Informations

		/// <summary>
		/// Define informations about Entity/Query/Extension Point. These informations can NOT change.
		/// </summary>
		public static class Informations
		{
			#region Fields (8) 

			/// <summary>
			/// Define name of the Entity.
			/// Use for declare extension and see other "System Information"
			/// </summary>
			public const string EntityName = "DescrizioneLinguaPD";

			/// <summary>
			/// Define name of the EntitySet (work like TableName on database)
			/// </summary>
			public const string EntitySetName = "DescrizioneLinguaPDSet";
			public const string CodLinguaMg52 = "CodLinguaMg52";
			public const string Descrizione = "Descrizione";
			public const string Iddeslin = "Iddeslin";
			public const string Idprov = "Idprov";
			public const string ProvidFw4a = "ProvidFw4a";
			public const string LinguaCO = "LinguaCO";
			#endregion Fields 
		}
		#endregion Informations

		#region Constructors (1) 

		/// <summary>
		/// Costruttore standard della classe.
		/// </summary>
		/// <remarks>Il costruttore inizializza i campi della classe con il valore specificato dal valore di default per il campo nel database.</remarks>
		public DescrizioneLinguaPD()
		{
		}

		static DescrizioneLinguaPD()
		{
			// Runs once before first use. It registers the _Validations class with
			// TypeDescriptor so its attributes are seen through TypeDescriptor, though not through
			// plain reflection.
			TypeDescriptor.AddProviderTransparent(
			new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DescrizioneLinguaPD), typeof(DescrizioneLinguaPD_Validations)), typeof(DescrizioneLinguaPD));
		}

		#endregion Constructors 

		#region Properties (6) 

		/// <summary>
		/// Campo Alfanumerico <c>CHAR (4)</c>.
		/// </summary>
		[Mandatory]
		[MaxTextLength(4)]
		[DataMember]
		internal string CodLinguaMg52
		{
			get
			{
				return this._codLinguaMg52;
			}
			// The setter is private, so the code changes only through the LinguaCO setter and
			// stays in step with the related language.
			private set
			{
				if(!object.Equals(value, this._codLinguaMg52))
				{
					this.OnPropertyChanging("CodLinguaMg52");
					this._codLinguaMg52 = value;
					this.OnPropertyChanged("CodLinguaMg52");
				}
			}
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (3200)</c>.
		/// </summary>
		[MaxTextLength(3200)]
		[Mandatory]
		[DataMember]
		public string Descrizione
		{
			get
			{
				return this._descrizione;
			}
			set
			{
				if(!object.Equals(value, this._descrizione))
				{
					this.OnPropertyChanging("Descrizione");
					this._descrizione = value;
					this.OnPropertyChanged("Descrizione");
				}
			}
		}
		/// <summary>
		/// Valore univoco di identificazione DESLINGUA
		/// </summary>
		[Mandatory]
		[DataMember]
		public long Iddeslin
		{
			get
			{
				return this._iddeslin;
			}
			set
			{
				if(!object.Equals(value, this._iddeslin))
				{
					this.OnPropertyChanging("Iddeslin");
					this._iddeslin = value;
					this.OnPropertyChanged("Iddeslin");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>INT (4)</c>.
		/// </summary>
		[Mandatory]
		[DataMember]
		public long Idprov
		{
			get
			{
				return this._idprov;
			}
			set
			{
				if(!object.Equals(value, this._idprov))
				{
					this.OnPropertyChanging("Idprov");
					this._idprov = value;
					this.OnPropertyChanged("Idprov");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[Mandatory]
		[DataMember]
		public decimal ProvidFw4a
		{
			get
			{
				return this._providFw4a;
			}
			set
			{
				if(!object.Equals(value, this._providFw4a))
				{
					this.OnPropertyChanging("ProvidFw4a");
					this._providFw4a = value;
					this.OnPropertyChanged("ProvidFw4a");
				}
			}
		}
		#endregion Properties 

		#region Keys (1) 

		/// <summary>
		/// Represent the entity unique key.
		/// </summary>
		[DataContract(IsReference=true)]
		public class DescrizioneLinguaPDKey : BaseKey
		{
			private long _iddeslin;

			#region Constructors (2) 

			/// <summary>
			/// Create a new empty instance of the<see cref="DescrizioneLinguaPD.DescrizioneLinguaPDKey"/> class.
			/// </summary>
			public DescrizioneLinguaPDKey() {}

			/// <summary>
			/// Create an instance of the <see cref="DescrizioneLinguaPD.DescrizioneLinguaPDKey"/> class for a specified <see cref="DescrizioneLinguaPD"/>.
			/// </summary>
			/// <param name="currentEntity">Current entity that own this instance.</param>
			public DescrizioneLinguaPDKey(DescrizioneLinguaPD currentEntity)
				: base(currentEntity) {}
			#endregion Constructors 

			#region Properties (1) 

			/// <summary>
			/// Represent the unique ID of the entity.
			/// </summary>
			[DataMember]
			public long Iddeslin
			{
				get
				{
					// An attached key reads live from its entity. A detached key returns its own
					// copy.
					if (this.EntityOwner != null)
					{
						return ((DescrizioneLinguaPD)this.EntityOwner).Iddeslin;
					}
					return this._iddeslin;
				}
				
				set
				{
					// The local copy is kept in step. When attached, writing through the owner
					// raises its change events.
					this._iddeslin = value;
					if (this.EntityOwner != null)
					{
						((DescrizioneLinguaPD)this.EntityOwner).Iddeslin = value;
					}
				}
			}
			#endregion Properties 
		}
		/// <summary>
		/// Generate current unique key for this instance.
		/// </summary>
		/// <returns>Return a new <see cref="DescrizioneLinguaPDKey"/>.</returns>
		public override IEntityKey CreateKey()
		{
			// Returns a detached key whose Iddeslin is 0 until set.
			return new DescrizioneLinguaPDKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity)
		{	return new DescrizioneLinguaPDKey((DescrizioneLinguaPD)currentEntity);
		}
	
		/// <summary>
		/// Represent the strong typed current unique key of the instance.
		/// </summary>
		public DescrizioneLinguaPDKey CurrentKey 
		{
			get { return (DescrizioneLinguaPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion Keys

		#region Relation Properties

		/// <summary>
		/// Campo Relazione <see cref="LinguaCO"/> N..1 .
		/// </summary>
		[DataMember]
		[ExternalRelation]
		[Mandatory]
		public LinguaCO LinguaCO
		{
			get
			{
				return this._linguaCO;
			}set
			{
				// Equality here is whatever LinguaCO.Equals decides. Assigning an equal but
				// distinct instance changes nothing and keeps the old object and code.
				if(!object.Equals(value, this._linguaCO))
				{
					// Events fire in this order: LinguaCO changing, then CodLinguaMg52 changing
					// and changed, then LinguaCO changed. Handlers of the code's events already
					// see the new relation.
					this.OnPropertyChanging("LinguaCO");
					this._linguaCO = value;
					// Imposta una eventuale proprietà interna
											if (value != null)
					{
						 // The code is read by the name "CodLingua". The cast throws
						 // InvalidCastException if that value is not a string, and a null value
						 // leaves the code null.
						 CodLinguaMg52 = (string)value.GetPropertyValue("CodLingua");
					}
					else
					{
						 // Clearing the relation also clears the code, so a null relation leaves
						 // no stale code behind.
						 CodLinguaMg52 = null;
					}
					this.OnPropertyChanged("LinguaCO");
				}
			}
		}
		/// <summary>
		/// Loads the related language from its key by relation name. Renaming the LinguaCO property
		/// means changing this string too.
		/// </summary>
		public void SetExternal_LinguaCO_FromKey(LinguaCO.LinguaCOKey externalKey)
		{
			base.LoadExternal("LinguaCO", externalKey);
		}
		#endregion Relation Properties

		#region Comparison Methods
		
		/// <summary>
		/// Determines whether the specified <see cref="DescrizioneLinguaPD"/> is equal to the current instance.
		/// </summary>
		/// <param name="obj">The <see cref="DescrizioneLinguaPD"/> to compare with the current instance.</param>
		/// <returns>true if the specified <see cref="DescrizioneLinguaPD"/> is equal to the current instance; otherwise, false.</returns>
		public override bool Equals(object obj)
		{
			// The cast below relies on this returning false for null and for other types.
			// Otherwise the cast throws InvalidCastException.
			if (!base.Equals(obj))
			{
				return false;
			}

			DescrizioneLinguaPD other = (DescrizioneLinguaPD)obj;

			if (!object.Equals(this.Iddeslin, other.Iddeslin))
			{
				return false;
			}

			if(!this.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}

			ICanExtendEntityEquals<DescrizioneLinguaPD> canExtendEntityEqualsThis = this as ICanExtendEntityEquals<DescrizioneLinguaPD>;
			if (canExtendEntityEqualsThis == null) { return true; }
			return canExtendEntityEqualsThis.ExtendEquals(other);
		}

		/// <summary>
		/// Returns the hash code for this <see cref="DescrizioneLinguaPD"/>.
		/// </summary>
		/// <returns>A 32-bit signed integer that is the hash code for this <see cref="DescrizioneLinguaPD"/>.</returns>
		public override int GetHashCode()
		{
			// long.GetHashCode XORs the low and high 32 bits, so 5 hashes to 5 and 4294967296
			// hashes to 1. Equal ids always hash alike, which matches the id check in Equals.
			int result = this.Iddeslin.GetHashCode();

			ICanExtendEntityEquals<DescrizioneLinguaPD> canExtendEntityEqualsThis = this as ICanExtendEntityEquals<DescrizioneLinguaPD>;
			if (canExtendEntityEqualsThis == null) { return result; } 
			return result ^ canExtendEntityEqualsThis.ExtendGetHashCode();
		}
		
		public static bool operator ==(DescrizioneLinguaPD obj, DescrizioneLinguaPD other)
		{
			// Casting to object avoids re-entering this operator. Two nulls are equal, and a null
			// left side never reaches Equals.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(DescrizioneLinguaPD obj, DescrizioneLinguaPD other)
		{
			return !(obj == other);
		}
		#endregion Comparison Methods
	}
}

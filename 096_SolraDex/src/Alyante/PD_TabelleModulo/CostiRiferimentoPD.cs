using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.PD_TabelleModulo;

namespace SolraDex.Alyante.PD_TabelleModulo
{
#if VALIDATIONS_INTERFACE
	// CostiRiferimentoPDSetGenerated.cs declares CostiRiferimentoPD_Validations as the
	// metadata class of the generated pattern; this interface of the same name, which repeats the
	// attributes of the entity's own properties, stays out of the build.
    /// <summary>
    /// Represent the aspect of an <see cref="EntityCollection{CostiRiferimentoPD}"/> that can be validated. 
    /// This class is intended to be used as a metadata container for <see cref="CostiRiferimentoPD"/> 
    /// and should not be implemented in user-domain code.
    /// </summary>
	public interface CostiRiferimentoPD_Validations
	{
		/// <summary>
		/// Indica se il costo è riferimento a cliente, fornitore o a centro di costo
		///  1 - Cliente
		///  2 - Fornitore
		///  3 - Centro di costo
		/// </summary>
		[WellFormedNumber(IntegerDigits = 8, DecimalDigits = 0)]
		decimal? CliforCg44
		{
			get;
			set;
		}
		/// <summary>
		/// Codice del costo riferimento
		/// </summary>
		[MaxTextLength(10)]
		[Mandatory]
		string CodCost
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		decimal? Costo2
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		decimal? Costo3
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		decimal? Costo4
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		decimal? Costosimul
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Data <c>DATETIME</c>.
		/// </summary>
		[Mandatory]
		DateTime Datafinval
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Data <c>DATETIME</c>.
		/// </summary>
		[Mandatory]
		DateTime Datainival
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 5, DecimalDigits = 0)]
		[Mandatory]
		decimal DittaCg18
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,0)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 10, DecimalDigits = 0)]
		[Mandatory]
		decimal Idcosto
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>INT (4)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 12, DecimalDigits = 0)]
		decimal? IdmediaCg99
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 2, DecimalDigits = 0)]
		[Mandatory]
		decimal IndUmtempo
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (255)</c>.
		/// </summary>
		[MaxTextLength(255)]
		string Nota
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 2, DecimalDigits = 0)]
		[Mandatory]
		decimal Prov
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (4,0)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 1, DecimalDigits = 0)]
		decimal? TipocfCg44
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (10)</c>.
		/// </summary>
		[MaxTextLength(10)]
		string UmsiglaCg0c
		{
			get;
			set;
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (4)</c>.
		/// </summary>
		[MaxTextLength(4)]
		[Mandatory]
		string ValutaCg08
		{
			get;
			set;
		}
	}
#endif

	/// <summary>
	/// Entità Costo di riferimento
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(CostiRiferimentoPD_Validations))]
	public class CostiRiferimentoPD : BaseEntity, IEntityWithTypedKey<CostiRiferimentoPD.CostiRiferimentoPDKey>
	{
		#region Private Fields

		/// <summary>
		/// Writing these fields directly, as the constructor does, raises no change notification;
		/// only the property setters do.
		/// </summary>
		private decimal? _cliforCg44;
		private string _codCost;
		private decimal? _costo1;
		private decimal? _costo2;
		private decimal? _costo3;
		private decimal? _costo4;
		private decimal? _costosimul;
		private DateTime _datafinval;
		private DateTime _datainival;
		private decimal _dittaCg18;
		private decimal _idcosto;
		private decimal? _idmediaCg99;
		private decimal _indUmtempo;
		private string _nota;
		private decimal _prov;
		private decimal? _tipocfCg44;
		private string _umsiglaCg0c;
		private string _valutaCg08;

		#endregion Private Fields

		#region Database Informations

		/// <summary>
		/// Define informations about Entity/Table on database. These informations can change in future release.
		/// </summary>
		public static class DatabaseInformations
		{
			#region Fields (19) 

			/// <summary>
			/// Table that store data for  <see cref="CostiRiferimentoPD"/>.
			/// </summary>	
			public const string TableName = "PD05_COSTIRIF";

			/// <summary>
			/// Physical column names of PD05_COSTIRIF, one per property of the same name.
			/// </summary>
			public const string CliforCg44 = "PD05_CLIFOR_CG44";
			public const string CodCost = "PD05_CODCOST";
			public const string Costo1 = "PD05_COSTO1";
			public const string Costo2 = "PD05_COSTO2";
			public const string Costo3 = "PD05_COSTO3";
			public const string Costo4 = "PD05_COSTO4";
			public const string Costosimul = "PD05_COSTOSIMUL";
			public const string Datafinval = "PD05_DATAFINVAL";
			public const string Datainival = "PD05_DATAINIVAL";
			public const string DittaCg18 = "PD05_DITTA_CG18";
			public const string Idcosto = "PD05_IDCOSTO";
			public const string IdmediaCg99 = "PD05_IDMEDIA_CG99";
			public const string IndUmtempo = "PD05_INDUMTEMPO";
			public const string Nota = "PD05_NOTA";
			public const string Prov = "PD05_PROV";
			public const string TipocfCg44 = "PD05_TIPOCF_CG44";
			public const string UmsiglaCg0c = "PD05_UMSIGLA_CG0C";
			public const string ValutaCg08 = "PD05_VALUTA_CG08";
			#endregion Fields 
		}
		#endregion DatabaseInformations

		#region Informations

		/// <summary>
		/// Define informations about Entity/Query/Extension Point. These informations can NOT change.
		/// </summary>
		public static class Informations
		{
			#region Fields (20) 

			/// <summary>
			/// Define name of the Entity.
			/// Use for declare extension and see other "System Information"
			/// </summary>
			public const string EntityName = "CostiRiferimentoPD";

			/// <summary>
			/// Define name of the EntitySet (work like TableName on database)
			/// </summary>
			public const string EntitySetName = "CostiRiferimentoPDSet";
			/// <summary>
			/// These values equal the literal names the setters pass to OnPropertyChanging and
			/// OnPropertyChanged. Renaming a property means changing both the literal in its setter
			/// and the constant here.
			/// </summary>
			public const string CliforCg44 = "CliforCg44";
			public const string CodCost = "CodCost";
			public const string Costo1 = "Costo1";
			public const string Costo2 = "Costo2";
			public const string Costo3 = "Costo3";
			public const string Costo4 = "Costo4";
			public const string Costosimul = "Costosimul";
			public const string Datafinval = "Datafinval";
			public const string Datainival = "Datainival";
			public const string DittaCg18 = "DittaCg18";
			public const string Idcosto = "Idcosto";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndUmtempo = "IndUmtempo";
			public const string Nota = "Nota";
			public const string Prov = "Prov";
			public const string TipocfCg44 = "TipocfCg44";
			public const string UmsiglaCg0c = "UmsiglaCg0c";
			public const string ValutaCg08 = "ValutaCg08";
			#endregion Fields 
		}
		#endregion Informations

		#region Constructors (1) 

		/// <summary>
		/// Costruttore standard della classe.
		/// </summary>
		/// <remarks>Il costruttore inizializza i campi della classe con il valore specificato dal valore di default per il campo nel database.</remarks>
		public CostiRiferimentoPD()
		{
			// 1753-01-01 is the lowest date a SQL Server DATETIME column holds. The value has
			// Kind Unspecified, so it reads 1753-01-01 00:00 whatever the machine's time zone.
			this._datafinval = new DateTime(1753, 1, 1);
			this._datainival = new DateTime(1753, 1, 1);
		}

		/// <summary>
		/// Runs once, before the first instance or static member is used. It registers the
		/// _Validations class as the metadata type with TypeDescriptor, so code reading
		/// attributes through TypeDescriptor also sees the Mandatory, MaxTextLength and
		/// WellFormedNumber rules declared there; plain reflection on this class does not.
		/// </summary>
		static CostiRiferimentoPD()
		{
			TypeDescriptor.AddProviderTransparent(
			new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CostiRiferimentoPD), typeof(CostiRiferimentoPD_Validations)), typeof(CostiRiferimentoPD));
		}

		#endregion Constructors 

		#region Properties (18) 

		/// <summary>
		/// Indica se il costo è riferimento a cliente, fornitore o a centro di costo
		///  1 - Cliente
		///  2 - Fornitore
		///  3 - Centro di costo
		/// </summary>
		[WellFormedNumber(IntegerDigits = 8, DecimalDigits = 0)]
		[DataMember]
		public decimal? CliforCg44
		{
			get
			{
				return this._cliforCg44;
			}
			set
			{
				// object.Equals boxes both values and compares decimals numerically, so replacing
				// 1.0m with 1.00m counts as no change: no event fires and the old scale is kept.
				// Two nulls are equal as well.
				if(!object.Equals(value, this._cliforCg44))
				{
					// Changing is raised before the field is written and Changed after, so
					// handlers of the first still read the old value.
					this.OnPropertyChanging("CliforCg44");
					this._cliforCg44 = value;
					this.OnPropertyChanged("CliforCg44");
				}
			}
		}
		/// <summary>
		/// Codice del costo riferimento
		/// </summary>
		[Mandatory]
		[MaxTextLength(10)]
		[DataMember]
		public string CodCost
		{
			get
			{
				return this._codCost;
			}
			set
			{
				// String comparison here is ordinal and case-sensitive, so replacing "ab" with
				// "AB" is a change and raises both events.
				if(!object.Equals(value, this._codCost))
				{
					this.OnPropertyChanging("CodCost");
					this._codCost = value;
					this.OnPropertyChanged("CodCost");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		[DataMember]
		public decimal? Costo1
		{
			get
			{
				return this._costo1;
			}
			set
			{
				if(!object.Equals(value, this._costo1))
				{
					this.OnPropertyChanging("Costo1");
					this._costo1 = value;
					this.OnPropertyChanged("Costo1");
				}
			}
		}

		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		[DataMember]
		public decimal? Costo2
		{
			get
			{
				return this._costo2;
			}
			set
			{
				if(!object.Equals(value, this._costo2))
				{
					this.OnPropertyChanging("Costo2");
					this._costo2 = value;
					this.OnPropertyChanged("Costo2");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		[DataMember]
		public decimal? Costo3
		{
			get
			{
				return this._costo3;
			}
			set
			{
				if(!object.Equals(value, this._costo3))
				{
					this.OnPropertyChanging("Costo3");
					this._costo3 = value;
					this.OnPropertyChanged("Costo3");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		[DataMember]
		public decimal? Costo4
		{
			get
			{
				return this._costo4;
			}
			set
			{
				if(!object.Equals(value, this._costo4))
				{
					this.OnPropertyChanging("Costo4");
					this._costo4 = value;
					this.OnPropertyChanged("Costo4");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,6)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 17, DecimalDigits = 6)]
		[DataMember]
		public decimal? Costosimul
		{
			get
			{
				return this._costosimul;
			}
			set
			{
				if(!object.Equals(value, this._costosimul))
				{
					this.OnPropertyChanging("Costosimul");
					this._costosimul = value;
					this.OnPropertyChanged("Costosimul");
				}
			}
		}
		/// <summary>
		/// Campo Data <c>DATETIME</c>.
		/// </summary>
		[Mandatory]
		[DataMember]
		public DateTime Datafinval
		{
			get
			{
				return this._datafinval;
			}
			set
			{
				// DateTime equality compares ticks only and ignores Kind, so assigning the same
				// clock value with a different Kind raises no event and keeps the old Kind.
				if(!object.Equals(value, this._datafinval))
				{
					this.OnPropertyChanging("Datafinval");
					this._datafinval = value;
					this.OnPropertyChanged("Datafinval");
				}
			}
		}
		/// <summary>
		/// Campo Data <c>DATETIME</c>.
		/// </summary>
		[Mandatory]
		[DataMember]
		public DateTime Datainival
		{
			get
			{
				return this._datainival;
			}
			set
			{
				if(!object.Equals(value, this._datainival))
				{
					this.OnPropertyChanging("Datainival");
					this._datainival = value;
					this.OnPropertyChanged("Datainival");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 5, DecimalDigits = 0)]
		[Mandatory]
		[DataMember]
		public decimal DittaCg18
		{
			get
			{
				return this._dittaCg18;
			}
			set
			{
				// The setter accepts any value. The digit limits and the Mandatory rule are left
				// to the validation that reads the attributes.
				if(!object.Equals(value, this._dittaCg18))
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (19,0)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 10, DecimalDigits = 0)]
		[Mandatory]
		[DataMember]
		public decimal Idcosto
		{
			get
			{
				return this._idcosto;
			}
			set
			{
				// Idcosto feeds Equals and GetHashCode. Change it only while the entity is outside
				// hash-based collections, or they will no longer find it. An attached key reads
				// this value, so it follows the change.
				if(!object.Equals(value, this._idcosto))
				{
					this.OnPropertyChanging("Idcosto");
					this._idcosto = value;
					this.OnPropertyChanged("Idcosto");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>INT (4)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 12, DecimalDigits = 0)]
		[DataMember]
		public decimal? IdmediaCg99
		{
			get
			{
				return this._idmediaCg99;
			}
			set
			{
				if(!object.Equals(value, this._idmediaCg99))
				{
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 2, DecimalDigits = 0)]
		[Mandatory]
		[DataMember]
		public decimal IndUmtempo
		{
			get
			{
				return this._indUmtempo;
			}
			set
			{
				if(!object.Equals(value, this._indUmtempo))
				{
					this.OnPropertyChanging("IndUmtempo");
					this._indUmtempo = value;
					this.OnPropertyChanged("IndUmtempo");
				}
			}
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (255)</c>.
		/// </summary>
		[MaxTextLength(255)]
		[DataMember]
		public string Nota
		{
			get
			{
				return this._nota;
			}
			set
			{
				if(!object.Equals(value, this._nota))
				{
					this.OnPropertyChanging("Nota");
					this._nota = value;
					this.OnPropertyChanged("Nota");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>SMALLINT (2)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 2, DecimalDigits = 0)]
		[Mandatory]
		[DataMember]
		public decimal Prov
		{
			get
			{
				return this._prov;
			}
			set
			{
				if(!object.Equals(value, this._prov))
				{
					this.OnPropertyChanging("Prov");
					this._prov = value;
					this.OnPropertyChanged("Prov");
				}
			}
		}
		/// <summary>
		/// Campo Numerico <c>DECIMAL (4,0)</c>.
		/// </summary>
		[WellFormedNumber(IntegerDigits = 1, DecimalDigits = 0)]
		[DataMember]
		public decimal? TipocfCg44
		{
			get
			{
				return this._tipocfCg44;
			}
			set
			{
				if(!object.Equals(value, this._tipocfCg44))
				{
					this.OnPropertyChanging("TipocfCg44");
					this._tipocfCg44 = value;
					this.OnPropertyChanged("TipocfCg44");
				}
			}
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (10)</c>.
		/// </summary>
		[MaxTextLength(10)]
		[DataMember]
		public string UmsiglaCg0c
		{
			get
			{
				return this._umsiglaCg0c;
			}
			set
			{
				if(!object.Equals(value, this._umsiglaCg0c))
				{
					this.OnPropertyChanging("UmsiglaCg0c");
					this._umsiglaCg0c = value;
					this.OnPropertyChanged("UmsiglaCg0c");
				}
			}
		}
		/// <summary>
		/// Campo Alfanumerico <c>VARCHAR (4)</c>.
		/// </summary>
		[MaxTextLength(4)]
		[Mandatory]
		[DataMember]
		public string ValutaCg08
		{
			get
			{
				return this._valutaCg08;
			}
			set
			{
				if(!object.Equals(value, this._valutaCg08))
				{
					this.OnPropertyChanging("ValutaCg08");
					this._valutaCg08 = value;
					this.OnPropertyChanged("ValutaCg08");
				}
			}
		}
		#endregion Properties 

		#region Keys (1) 

		/// <summary>
		/// Represent the entity unique key.
		/// </summary>
		[DataContract(IsReference=true)]
		public class CostiRiferimentoPDKey : BaseKey
		{
			/// <summary>
			/// Holds the id only while the key has no owner entity. Once attached, the getter and
			/// setter go through the owner's Idcosto.
			/// </summary>
			private decimal _idcosto;

			#region Constructors (2) 

			/// <summary>
			/// Create a new empty instance of the<see cref="CostiRiferimentoPD.CostiRiferimentoPDKey"/> class.
			/// </summary>
			public CostiRiferimentoPDKey() {}

			/// <summary>
			/// Create an instance of the <see cref="CostiRiferimentoPD.CostiRiferimentoPDKey"/> class for a specified <see cref="CostiRiferimentoPD"/>.
			/// </summary>
			/// <param name="currentEntity">Current entity that own this instance.</param>
			public CostiRiferimentoPDKey(CostiRiferimentoPD currentEntity)
				: base(currentEntity) {}
			#endregion Constructors 

			#region Properties (1) 

			/// <summary>
			/// Represent the unique ID of the entity.
			/// </summary>
			[DataMember]
			public decimal Idcosto
			{
				get
				{
					// An attached key reads live from its entity, so later changes to the entity's
					// Idcosto show here without copying.
					if (this.EntityOwner != null)
					{
						return ((CostiRiferimentoPD)this.EntityOwner).Idcosto;
					}
					return this._idcosto;
				}
				
				set
				{
					// The local copy is kept in step even when attached. Writing through the owner
					// also raises the owner's change events when the value differs.
					this._idcosto = value;
					if (this.EntityOwner != null)
					{
						((CostiRiferimentoPD)this.EntityOwner).Idcosto = value;
					}
				}
			}
			#endregion Properties 
		}
		/// <summary>
		/// Generate current unique key for this instance.
		/// </summary>
		/// <returns>Return a new <see cref="CostiRiferimentoPDKey"/>.</returns>
		public override IEntityKey CreateKey()
		{
			// Returns a detached key whose Idcosto is 0 until set.
			return new CostiRiferimentoPDKey();
		}
		
		/// <summary>
		/// The cast throws InvalidCastException for an entity of another type. A null entity passes
		/// the cast and reaches the base constructor as null.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{	return new CostiRiferimentoPDKey((CostiRiferimentoPD)currentEntity);
		}
	
		/// <summary>
		/// Represent the strong typed current unique key of the instance.
		/// </summary>
		public CostiRiferimentoPDKey CurrentKey 
		{
			// A null base key comes back as null. A key of another type throws
			// InvalidCastException.
			get { return (CostiRiferimentoPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion Keys

		#region Comparison Methods
		
		/// <summary>
		/// Determines whether the specified <see cref="CostiRiferimentoPD"/> is equal to the current instance.
		/// </summary>
		/// <param name="obj">The <see cref="CostiRiferimentoPD"/> to compare with the current instance.</param>
		/// <returns>true if the specified <see cref="CostiRiferimentoPD"/> is equal to the current instance; otherwise, false.</returns>
		public override bool Equals(object obj)
		{
			// The cast below relies on this returning false for null and for objects that are not
			// CostiRiferimentoPD. Otherwise the cast throws InvalidCastException.
			if (!base.Equals(obj))
			{
				return false;
			}

			CostiRiferimentoPD other = (CostiRiferimentoPD)obj;

			// Same numeric decimal comparison as in the setters, so ids 5m and 5.0m match.
			if (!object.Equals(this.Idcosto, other.Idcosto))
			{
				return false;
			}

			if(!this.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}

			ICanExtendEntityEquals<CostiRiferimentoPD> canExtendEntityEqualsThis = this as ICanExtendEntityEquals<CostiRiferimentoPD>;
			// Without the extension interface, identity is Idcosto plus the custom check above.
			if (canExtendEntityEqualsThis == null) { return true; }
			return canExtendEntityEqualsThis.ExtendEquals(other);
		}

		/// <summary>
		/// Returns the hash code for this <see cref="CostiRiferimentoPD"/>.
		/// </summary>
		/// <returns>A 32-bit signed integer that is the hash code for this <see cref="CostiRiferimentoPD"/>.</returns>
		public override int GetHashCode()
		{
			// decimal.GetHashCode gives equal hashes for numerically equal values such as 5m and
			// 5.0m, which keeps it consistent with Equals. A type implementing
			// ICanExtendEntityEquals must keep ExtendGetHashCode in agreement with ExtendEquals.
			int result = this.Idcosto.GetHashCode();

			ICanExtendEntityEquals<CostiRiferimentoPD> canExtendEntityEqualsThis = this as ICanExtendEntityEquals<CostiRiferimentoPD>;
			if (canExtendEntityEqualsThis == null) { return result; } 
			return result ^ canExtendEntityEqualsThis.ExtendGetHashCode();
		}
		
		public static bool operator ==(CostiRiferimentoPD obj, CostiRiferimentoPD other)
		{
			// Casting to object keeps these null tests from calling this operator again. Two nulls
			// are equal, and a null left side never reaches Equals.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(CostiRiferimentoPD obj, CostiRiferimentoPD other)
		{
			return !(obj == other);
		}
		#endregion Comparison Methods
	}
}

#region Usings

using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Dal;



#endregion

namespace SolraDex.Alyante.CO_Extendibility
{
	#region class StatoAttualeCO
	/// <summary>
	/// Business entity for "StatoAttualeCO".
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(StatoAttualeCO_Validations))]
	public class StatoAttualeCO : BaseEntity, SolraDex.AlyCE.DomainModel.IStatoAttualeInfo, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<StatoAttualeCO.StatoAttualeCOKey>
	{

		#region static constructor

		/// <summary>
		/// Initializes static members of the <see cref="StatoAttualeCO"/> class.
		/// </summary>
		static StatoAttualeCO()
		{
			// The MetadataType attribute alone is not read by TypeDescriptor. Registering this
			// provider makes the attributes declared on StatoAttualeCO_Validations visible to
			// TypeDescriptor-based validation. It runs once, before the first use of the type.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(StatoAttualeCO), typeof(StatoAttualeCO_Validations)), typeof(StatoAttualeCO));
		}

		#endregion

		#region class StatoAttualeCOKey

		/// <summary>
		/// Business entity key for "StatoAttualeCO".
		/// </summary>
		[DataContract(IsReference = true)]
		public class StatoAttualeCOKey : BaseKey
		{
			#region constructors

			/// <summary>
			/// Initializes a new instance of the StatoAttualeCOKey class.
			/// </summary>
			public StatoAttualeCOKey()
				: base()
			{
			}

			/// <summary>
			/// Initializes a new instance of the StatoAttualeCOKey class.
			/// </summary>
			/// <param name="currentEntity">The owner entity object.</param>
			public StatoAttualeCOKey(StatoAttualeCO currentEntity)
				: base(currentEntity)
			{
			}

			#endregion

			#region properties

			#region Guid property

			private Guid _guid;

			/// <summary>
			/// Key part Guid.
			/// </summary>
			[DataMember()]
			public System.Guid Guid
			{
				// While a key is attached to its entity, the entity's Guid wins. The local copy is
				// read only when the key has no owner.
				get
				{
					if (base.EntityOwner != null)
					{
						return ((StatoAttualeCO)base.EntityOwner).Guid;
					}
					return _guid;
				}
				set
				{
					// The local copy is kept as well, so the key still holds this value if it is
					// later used without an owner.
					_guid = value;
					if (base.EntityOwner != null)
					{
						((StatoAttualeCO)base.EntityOwner).Guid = value;
					}
				}
			}

			#endregion

			#endregion
		}
		#endregion

		#region constructor

		/// <summary>
		/// Initializes a new instance of the StatoAttualeCO class.
		/// </summary>
		public StatoAttualeCO()
			: base()
		{
			// The starting value is 1753-01-01 00:00 with Kind Unspecified, the same on every
			// machine whatever its UTC offset.
			_datavalidita = new DateTime(1753, 1, 1);
		}

		#endregion

		#region properties

		#region ActualState property

		private RangeValueItem _actualState;

		private void PostSet_ActualState(RangeValueItem value)
		{
			if (OnActualStatePropertyChanged != null)
				OnActualStatePropertyChanged(this, new SolraDex.AlyCE.DomainModel.ActualStateEventArgs(value));
		}

		/// <summary>
		/// StatoAttualeCO ActualState.
		/// </summary>
		[DataMember()]
		public SolraDex.AlyCE.Protocol.RangeValueItem ActualState
		{
			get
			{
				return _actualState;
			}
			private set
			{
				// Setters raise changes only on a real change. The order is always: changing,
				// store, changed.
				if (!object.Equals(value, _actualState))
				{
					OnPropertyChanging("ActualState");
					_actualState = value;
					// Custom handlers run after the field is stored, so they read the new value.
					PostSet_ActualState(value);
					OnPropertyChanged("ActualState");
				}
			}
		}

		#endregion

		#region Auto property

		private byte _auto;

		/// <summary>
		/// StatoAttualeCO Auto.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		public byte Auto
		{
			get
			{
				return _auto;
			}
			set
			{
				if (!object.Equals(value, _auto))
				{
					OnPropertyChanging("Auto");
					_auto = value;
					OnPropertyChanged("Auto");
				}
			}
		}

		#endregion

		#region AvailableStates property

		private RangeValueCollection _availableStates;

		private void PostSet_AvailableStates(RangeValueCollection value)
		{
			if (OnAvailableStatesPropertyChanged != null)
				OnAvailableStatesPropertyChanged(this, new SolraDex.AlyCE.DomainModel.AvailableStatesEventArgs(value));
		}

		/// <summary>
		/// StatoAttualeCO AvailableStates.
		/// </summary>
		[DataMember()]
		public SolraDex.AlyCE.Protocol.RangeValueCollection AvailableStates
		{
			get
			{
				return _availableStates;
			}
			private set
			{
				if (!object.Equals(value, _availableStates))
				{
					OnPropertyChanging("AvailableStates");
					_availableStates = value;
					PostSet_AvailableStates(value);
					OnPropertyChanged("AvailableStates");
				}
			}
		}

		#endregion

		#region Datavalidita property

		private DateTime _datavalidita;

		/// <summary>
		/// StatoAttualeCO Datavalidita.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		public System.DateTime Datavalidita
		{
			get
			{
				return _datavalidita;
			}
			set
			{
				if (!object.Equals(value, _datavalidita))
				{
					OnPropertyChanging("Datavalidita");
					_datavalidita = value;
					OnPropertyChanged("Datavalidita");
				}
			}
		}

		#endregion

		#region Guid property

		private Guid _guid;

		/// <summary>
		/// StatoAttualeCO Guid.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		public System.Guid Guid
		{
			get
			{
				return _guid;
			}
			set
			{
				if (!object.Equals(value, _guid))
				{
					OnPropertyChanging("Guid");
					_guid = value;
					OnPropertyChanged("Guid");
				}
			}
		}

		#endregion

		#region IdflussoCo4b property

		private short _idflussoCo4b;

		/// <summary>
		/// StatoAttualeCO IdflussoCo4b.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		public short IdflussoCo4b
		{
			get
			{
				return _idflussoCo4b;
			}
			set
			{
				if (!object.Equals(value, _idflussoCo4b))
				{
					OnPropertyChanging("IdflussoCo4b");
					_idflussoCo4b = value;
					OnPropertyChanged("IdflussoCo4b");
				}
			}
		}

		#endregion

		#region IdstatoCo4c property

		private short _idstatoCo4c;

		/// <summary>
		/// StatoAttualeCO IdstatoCo4c.
		/// </summary>
		[DataMember]
		[Mandatory]
		internal short IdstatoCo4c
		{
			get
			{
				return _idstatoCo4c;
			}
			private set
			{
				if (!object.Equals(value, _idstatoCo4c))
				{
					OnPropertyChanging("IdstatoCo4c");
					_idstatoCo4c = value;
					OnPropertyChanged("IdstatoCo4c");
				}
			}
		}

		#endregion

		#region IndAuth property

		private byte _indAuth;

		/// <summary>
		/// StatoAttualeCO IndAuth.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		public byte IndAuth
		{
			get
			{
				return _indAuth;
			}
			set
			{
				if (!object.Equals(value, _indAuth))
				{
					OnPropertyChanging("IndAuth");
					_indAuth = value;
					OnPropertyChanged("IndAuth");
				}
			}
		}

		#endregion

		/// <summary>
		/// Gets the key of this Entity.
		/// </summary>
		public StatoAttualeCOKey CurrentKey
		{
			get
			{
				return (StatoAttualeCOKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		#region Anagrafica property

		private AnagraficaStatoCO _anagrafica;

		/// <summary>
		/// StatoAttualeCO Anagrafica.
		/// </summary>
		[DataMember()]
		[ExternalRelation()]
		public AnagraficaStatoCO Anagrafica
		{
			get
			{
				return _anagrafica;
			}
			set
			{
				if (!object.Equals(value, _anagrafica))
				{
					OnPropertyChanging("Anagrafica");
					_anagrafica = value;
					if (value != null)
					{
						// The unboxing cast needs "Idstato" to hold a boxed Int16. Any other type,
						// or null, throws.
						this.IdstatoCo4c = (System.Int16)Anagrafica.GetPropertyValue("Idstato");
					}
					else
					{
						// Clearing the relation resets the state id to 0.
						this.IdstatoCo4c = 0;
					}
					OnPropertyChanged("Anagrafica");
				}
			}
		}

		/// <summary>
		/// Sets the Anagrafica external State property from key
		/// </summary>
		public void SetExternal_Anagrafica_FromKey(AnagraficaStatoCO.AnagraficaStatoCOKey externalKey)
		{

			LoadExternal("Anagrafica", externalKey);
		}

		#endregion

		#endregion

		#region methods

		/// <summary>
		/// Checks if a specific object is equal to this object.
		/// </summary>
		/// <param name="obj">The object to compare with.</param>
		/// <returns>Bool to identify if the two items or same or not</returns>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;

			// This cast relies on base.Equals having returned true. Otherwise an obj of another
			// type would throw here.
			StatoAttualeCO other = (StatoAttualeCO)obj;

			if (!object.Equals(this.Guid, other.Guid))
				return false;

			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;

			ICanExtendEntityEquals<StatoAttualeCO> customClass = this as ICanExtendEntityEquals<StatoAttualeCO>;
			if (customClass == null)
				return true;
			else
				return customClass.ExtendEquals(other);
		}

		/// <summary>
		/// Check the hashcode
		/// </summary>
		public override int GetHashCode()
		{

			// The hash uses only Guid plus any extension hash. Changing Guid while the entity sits
			// in a hashed collection makes it unreachable there.
			int hash = this.Guid.GetHashCode();
			ICanExtendEntityEquals<StatoAttualeCO> customClass = this as ICanExtendEntityEquals<StatoAttualeCO>;
			if (customClass == null)
				return hash;
			else
				return hash ^ customClass.ExtendGetHashCode();
		}

		/// <summary>
		/// Equality operator for StatoAttualeCO.
		/// </summary>
		/// <param name="obj">First object instance to evaluate.</param>
		/// <param name="other">Second object instance to evaluate.</param>
		/// <returns>TRUE if the two objects are equals; otherwise, returns FALSE.</returns>
		public static bool operator ==(StatoAttualeCO obj, StatoAttualeCO other)
		{
			// The casts to object avoid calling this operator again recursively. Two nulls are
			// equal, and a null and a non-null are not.
			return (((object)obj == null) ? ((object)other == null) : obj.Equals(other));
		}

		/// <summary>
		/// Inequality operator for StatoAttualeCO.
		/// </summary>
		/// <param name="obj">First object instance to evaluate.</param>
		/// <param name="other">Second object instance to evaluate.</param>
		/// <returns>TRUE if the two objects are not equal; otherwise, returns FALSE.</returns>
		public static bool operator !=(StatoAttualeCO obj, StatoAttualeCO other)
		{
			return !(obj == other);
		}


		/// <summary>
		/// Return a new instance of StatoAttualeCOKey
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new StatoAttualeCOKey();
		}

		/// <summary>
		/// Return a new instance of StatoAttualeCOKey
		/// </summary>
		/// <param name="currentEntity">The owner entity</param>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The key is bound to its owner, so key and entity share one Guid.
			return new StatoAttualeCOKey((StatoAttualeCO)currentEntity);
		}
		#endregion

		#region events

		public event EventHandler<ActualStateEventArgs> OnActualStatePropertyChanged = null;
		public event EventHandler<AvailableStatesEventArgs> OnAvailableStatesPropertyChanged = null;

		#endregion
		/// <summary>
		/// Looks up the state by code within the current flow IdflussoCo4b. A code that is zero or
		/// negative throws. A code with no match returns false and leaves the item unchanged.
		/// </summary>
		public bool SetFlussoStato(short newCode)
		{
			if (!(newCode > 0))
				throw new ArgumentOutOfRangeException("newCode", "newCode must be positive");
			StatoManager mgr = new StatoManager();
			RangeValueItem rvi = mgr.GetActualState(this.IdflussoCo4b, newCode, null);
			if (rvi == null)
				return false;
			return SetFlussoStato(rvi);
		}

		/// <summary>
		/// Moves the item to a state from AvailableStates. Returns false when the state is not
		/// offered, and true once the state is applied or already current.
		/// </summary>
		public bool SetFlussoStato(RangeValueItem stateItem)
		{
			if (stateItem == null)
				throw new ArgumentNullException("stateItem");

			if (!this.AvailableStates.Contains(stateItem))
				return false;
			// Nothing is reassigned when the item is already in this state and the validity check
			// passes. In that case no change events are raised.
			if (object.Equals(this.ActualState, stateItem) && RangeValueState.CheckFlussoDataValidita(this.ActualState, stateItem))
				return true;

			// ActualState is assigned first, so its handlers run before IdstatoCo4c, IdflussoCo4b
			// and Datavalidita are updated.
			this.ActualState = stateItem;
			// The item must be a RangeValueState, or this cast throws InvalidCastException after
			// ActualState has already changed.
			RangeValueState rvs = (RangeValueState)stateItem;
			// Convert.ToInt16 throws OverflowException for values outside -32768..32767.
			this.IdstatoCo4c = Convert.ToInt16(stateItem.Value);
			// The flow is taken from the chosen state, so it can differ from the flow used to find
			// that state.
			this.IdflussoCo4b = rvs.IdFlusso;
			// When the state carries no date, the validity date is today at midnight in local
			// time.
			DateTime effDate = DateTime.Today;
			if (rvs.DataValidita.HasValue && rvs.DataValidita.HasValue)
				effDate = rvs.DataValidita.Value;
			this.Datavalidita = effDate;

			return true;
		}

		#region constants

		#region DatabaseInformations

		/// <summary>
		/// Collection of database informations.
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Real name of the database table.
			/// </summary>
			public const string TableName = "CO4H_STATIATTUALI";

			/// <summary>
			/// Real name of the database table column for "Auto".
			/// </summary>
			public const string Auto = "CO4H_AUTO";

			/// <summary>
			/// Real name of the database table column for "Datavalidita".
			/// </summary>
			public const string Datavalidita = "CO4H_DATAVALIDITA";

			/// <summary>
			/// Real name of the database table column for "Guid".
			/// </summary>
			public const string Guid = "CO4H_GUID";

			/// <summary>
			/// Real name of the database table column for "IdflussoCo4b".
			/// </summary>
			public const string IdflussoCo4b = "CO4H_IDFLUSSO_CO4B";

			/// <summary>
			/// Real name of the database table column for "IdstatoCo4c".
			/// </summary>
			public const string IdstatoCo4c = "CO4H_IDSTATO_CO4C";

			/// <summary>
			/// Real name of the database table column for "IndAuth".
			/// </summary>
			public const string IndAuth = "CO4H_INDAUTH";
		}

		#endregion

		#region Informations

		/// <summary>
		/// Collection of general informations.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Name of the entity.
			/// </summary>
			public const string EntityName = "StatoAttualeCO";

			/// <summary>
			/// Name of the Entity Set.
			/// </summary>
			public const string EntitySetName = "StatoAttualeCOSet";

			/// <summary>
			/// Name of the class property for "ActualState".
			/// </summary>
			public const string ActualState = "ActualState";

			/// <summary>
			/// Name of the class property for "Auto".
			/// </summary>
			public const string Auto = "Auto";

			/// <summary>
			/// Name of the class property for "AvailableStates".
			/// </summary>
			public const string AvailableStates = "AvailableStates";

			/// <summary>
			/// Name of the class property for "Datavalidita".
			/// </summary>
			public const string Datavalidita = "Datavalidita";

			/// <summary>
			/// Name of the class property for "Guid".
			/// </summary>
			public const string Guid = "Guid";

			/// <summary>
			/// Name of the class property for "IdflussoCo4b".
			/// </summary>
			public const string IdflussoCo4b = "IdflussoCo4b";

			/// <summary>
			/// Name of the class property for "IdstatoCo4c".
			/// </summary>
			public const string IdstatoCo4c = "IdstatoCo4c";

			/// <summary>
			/// Name of the class property for "IndAuth".
			/// </summary>
			public const string IndAuth = "IndAuth";

			/// <summary>
			/// Name of the class property for "Anagrafica".
			/// </summary>
			public const string Anagrafica = "Anagrafica";

		}

		#endregion


		#endregion
	}
	#endregion
}

/*
 * Defines a department-style table entity whose properties raise change notifications and carry
 * length, number and mandatory checks. Its identity is the pair CodRep plus DittaCg18. Equals,
 * GetHashCode and the nested RepartoPDKey all use that pair, and the key reads and writes through
 * to its owning entity. Setting Descr refreshes the per-language descriptions set. Attaching a
 * PubblicazioneAttualeCO child copies that child's Guid into Pd07Guid, while clearing it records
 * the old child for removal. Two nested static classes map each property to its constant property
 * name and to its database column name.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Queries;
using Queries = SolraDex.AlyCE.DomainModel.Queries;
using SolraDex.AlyCE.DomainModel.Validations;
using Validations = SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    /// <summary>
    /// IsReference makes DataContract serialization keep object identity, so the entity and the
    /// description set that points back to it are written once rather than looping; MetadataType
    /// links the validation metadata class.
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(RepartoPD_Validations))]
    public class RepartoPD : BaseEntity, IEntityWithTypedKey<RepartoPD.RepartoPDKey>, IWithPubblicazioneAttuale
    {
        #region Fields
		private string _codCausCi03;
		private string _codCostPd05;
		private string _codRep;
		private string _depositoMg58;
		private string _descr;
		private decimal _dittaCg18;
		private byte _flgListavanz;
		/// <summary>
		/// Set to 3000 by the constructor and passed to the description helper whenever Descr
		/// changes.
		/// </summary>
		private Nullable<int> _idEntityWithDescriptions;
		private Nullable<decimal> _idmediaCg99;
		private int _idprov;
		private byte _indDismess;
		private string _lineaPd01;
		/// <summary>
		/// Starts as a fresh Guid from PartialConstructor and is overwritten when a
		/// PubblicazioneAttualeCO is attached.
		/// </summary>
		private Guid _pd07Guid;
		private Nullable<decimal> _turnoPd09;
		private int _valenza;
		private DescrizioneLinguaPDSet _descrizioniLingua;
		private SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO _pubblicazioneAttualeCO;
        #endregion

		/// <summary>
		/// Runs last in the constructor and gives each new instance its own Guid through the public
		/// setter, so the change notifications fire.
		/// </summary>
		private void PartialConstructor()
        {
			Pd07Guid = Guid.NewGuid();
			}
		#region Events

		/// <summary>
		/// Supplies the value returned by IWithPubblicazioneAttuale.EntityCode; the caller passes 0
		/// by ref and receives 12.
		/// </summary>
		private void PreGet_EntityCode(ref int entityCode)
		{
			entityCode = 12;
		}

		/// <summary>
		/// Called from the Descr setter after the field is stored and before OnPropertyChanged. The
		/// helper therefore sees the new text together with the Idprov and IdEntityWithDescriptions
		/// values current at that moment; setting Idprov later does not resend the description.
		/// </summary>
		private void PostSet_Descr(String value)
		{
			DescrizioniLinguaPDHelper.InsertOrUpdateDescription(
                this.DescrizioniLingua,
                value,
                this.Idprov,
				this.IdEntityWithDescriptions,
				true);
		}

        /// <summary>
        /// Runs once before the type is first used and registers RepartoPD_Validations with
        /// TypeDescriptor, so attributes declared there are reported for RepartoPD by
        /// TypeDescriptor-based consumers.
        /// </summary>
        static RepartoPD()
        {
            System.ComponentModel.TypeDescriptor
                .AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(RepartoPD), typeof(RepartoPD_Validations)), typeof(RepartoPD));
        }
        #endregion

        /// <summary>
        /// Costruttore di default
        /// </summary>
        public RepartoPD()
            : base()
		{
			// The id is set on the field directly, so no notification fires. The description set
			// is then assigned through its setter, which registers it as a children collection.
			_idEntityWithDescriptions = 3000;
				this.DescrizioniLingua = new DescrizioneLinguaPDSet(this);
			this.PartialConstructor();
		}
        
		#region Properties

		/// <summary>
		/// The property pattern used throughout: Object.Equals treats two nulls as equal, so
		/// assigning the current value raises no OnPropertyChanging or OnPropertyChanged.
		/// </summary>
		[DataMember()]
		[Validations.MaxTextLength(4)]
		public string CodCausCi03
		{
			get
			{
				return _codCausCi03;
			}
			set
			{
				if(!Object.Equals(value, _codCausCi03))
				{
					OnPropertyChanging("CodCausCi03");
					_codCausCi03 = value;
					OnPropertyChanged("CodCausCi03");
				}
			}
		}

		/// <summary>
		/// Codice costo
		/// </summary>
		[DataMember()]
		[Validations.MaxTextLength(10)]
		public string CodCostPd05
		{
			get
			{
				return _codCostPd05;
			}
			set
			{
				if(!Object.Equals(value, _codCostPd05))
				{
					OnPropertyChanging("CodCostPd05");
					_codCostPd05 = value;
					OnPropertyChanged("CodCostPd05");
				}
			}
		}

		/// <summary>
		/// Codice reparto
		/// </summary>
		[DataMember()]
		[Validations.Mandatory()]
		[Validations.MaxTextLength(5)]
		public string CodRep
		{
			// CodRep is half of the identity. Changing it changes Equals and GetHashCode results,
			// so an instance already stored in a hash-based collection may no longer be found
			// there.
			get
			{
				return _codRep;
			}
			set
			{
				if(!Object.Equals(value, _codRep))
				{
					OnPropertyChanging("CodRep");
					_codRep = value;
					OnPropertyChanged("CodRep");
				}
			}
		}

		/// <summary>
		/// Deposito di riferimento
		/// </summary>
		[DataMember()]
		[Validations.MaxTextLength(2)]
		public string DepositoMg58
		{
			get
			{
				return _depositoMg58;
			}
			set
			{
				if(!Object.Equals(value, _depositoMg58))
				{
					OnPropertyChanging("DepositoMg58");
					_depositoMg58 = value;
					OnPropertyChanged("DepositoMg58");
				}
			}
		}

		[DataMember()]
		[Validations.MaxTextLength(40)]
		public string Descr
		{
			get
			{
				return _descr;
			}
			// The order is changing, store, sync descriptions, changed, so listeners of
			// OnPropertyChanged see the descriptions already updated.
			set
			{
				if(!Object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					this.PostSet_Descr(value);
					OnPropertyChanged("Descr");
				}
			}
		}

		/// <summary>
		/// Object.Equals on boxed decimals compares values. Assigning 5.0m when 5m is stored is
		/// therefore a no-op.
		/// </summary>
		[DataMember()]
		[Validations.Mandatory()]
		[Validations.WellFormedNumber(5, 0)]
		public decimal DittaCg18
		{
			get
			{
				return _dittaCg18;
			}
			set
			{
				if(!Object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember()]
		[Validations.Mandatory()]
		public byte FlgListavanz
		{
			get
			{
				return _flgListavanz;
			}
			set
			{
				if(!Object.Equals(value, _flgListavanz))
				{
					OnPropertyChanging("FlgListavanz");
					_flgListavanz = value;
					OnPropertyChanged("FlgListavanz");
				}
			}
		}

		[DataMember()]
		public Nullable<int> IdEntityWithDescriptions
		{
			get
			{
				return _idEntityWithDescriptions;
			}
            // A private setter means only this class can change the id through the property; the
            // constructor bypasses it by writing the field.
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

		[DataMember()]
		[Validations.WellFormedNumber(12, 0)]
		public Nullable<decimal> IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if(!Object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember()]
		[Validations.Mandatory()]
		[Validations.WellFormedNumber(10, 0)]
		public int Idprov
		{
			get
			{
				return _idprov;
			}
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

		[DataMember()]
		[Validations.Mandatory()]
		public byte IndDismess
		{
			get
			{
				return _indDismess;
			}
			set
			{
				if(!Object.Equals(value, _indDismess))
				{
					OnPropertyChanging("IndDismess");
					_indDismess = value;
					OnPropertyChanged("IndDismess");
				}
			}
		}

		[DataMember()]
		[Validations.MaxTextLength(5)]
		public string LineaPd01
		{
			get
			{
				return _lineaPd01;
			}
			set
			{
				if(!Object.Equals(value, _lineaPd01))
				{
					OnPropertyChanging("LineaPd01");
					_lineaPd01 = value;
					OnPropertyChanged("LineaPd01");
				}
			}
		}
		
				/// <summary>
				/// The setter is public, but the PubblicazioneAttualeCO setter also writes it, so
				/// an attached child's Guid replaces any value set here earlier.
				/// </summary>
				[DataMember()]
		[Validations.Mandatory()]
		public Guid Pd07Guid
		{
			get
				{
				return _pd07Guid;
			}
			set
			{
				if(!Object.Equals(value, _pd07Guid))
				{
					OnPropertyChanging("Pd07Guid");
					_pd07Guid = value;
					OnPropertyChanged("Pd07Guid");
				}
			}
		}

		[DataMember()]
		[Validations.WellFormedNumber(5, 0)]
		public Nullable<decimal> TurnoPd09
		{
			get
			{
				return _turnoPd09;
			}
			set
			{
				if(!Object.Equals(value, _turnoPd09))
				{
					OnPropertyChanging("TurnoPd09");
					_turnoPd09 = value;
					OnPropertyChanged("TurnoPd09");
				}
			}
		}

		/// <summary>
		/// Valenza della riga
		/// </summary>
		[DataMember()]
        [Validations.Mandatory()]
		[Validations.WellFormedNumber(10, 0)]
		public int Valenza
		{
			get
			{
				return _valenza;
			}
			set
			{
				if(!Object.Equals(value, _valenza))
				{
					OnPropertyChanging("Valenza");
					_valenza = value;
					OnPropertyChanged("Valenza");
				}
			}
		}

		/// <summary>
		/// Returns the Key of this entity
		/// </summary>
		public RepartoPD.RepartoPDKey CurrentKey
		{
			get
			{
				// Casts the base key; the cast throws InvalidCastException if that key is not a
				// RepartoPDKey.
				return (RepartoPD.RepartoPDKey)(this as IEntityWithKey).CurrentKey;
			}
		}

		[DataMember()]
		[InternalMultipleRelation()]
		public DescrizioneLinguaPDSet DescrizioniLingua
		{
			get
			{
				// Lazily creates and registers the set when the field is null, without raising
				// property notifications.
				if(_descrizioniLingua == null)
				{
					_descrizioniLingua = new DescrizioneLinguaPDSet(this);
					AddChildrenCollection(_descrizioniLingua);
				}
				return _descrizioniLingua;
			}
            internal set
			{
				if(!Object.Equals(value, _descrizioniLingua))
				{
					OnPropertyChanging("DescrizioniLingua");
					// The previous set is unregistered before the new one is registered, so only
					// one description set stays tracked as children.
					if(_descrizioniLingua != null)
						RemoveChildrenCollection(_descrizioniLingua);
					_descrizioniLingua = value;
					AddChildrenCollection(_descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		
		/// <summary>
		/// Holds the child that was last detached by setting the relation to null;
		/// GetRemovableEntities hands it on.
		/// </summary>
		[DataMember()]
		internal SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO{get;set;}

		[DataMember()]
		[InternalSingleRelation()]
		public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO PubblicazioneAttualeCO
		{
			get
			{
				return _pubblicazioneAttualeCO;
			}
			internal set
			{
				if(!Object.Equals(value, _pubblicazioneAttualeCO))
				{
					// The relation check runs before OnPropertyChanging and before any field is
					// touched.
					ValidateInternalRelationCondition<SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
					OnPropertyChanging("PubblicazioneAttualeCO");
					// Clearing keeps the old child as removed; attaching makes this entity the
					// child's parent.
					if(value == null)
						RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
					else
						value.ParentEntity = this;
					_pubblicazioneAttualeCO = value;
					// Copies the child's Guid into Pd07Guid through its setter, so
					// IWithPubblicazioneAttuale.Guid matches the child. The unboxing cast throws
					// if the returned value is not a Guid.
					if (value != null)
						Pd07Guid = (System.Guid) PubblicazioneAttualeCO.GetPropertyValue("Guid");
					// Subscribers receive the new value, which is null when the relation was
					// cleared.
					if (null != OnPubblicazioneAttualePropertyChanged)
						OnPubblicazioneAttualePropertyChanged(this, new PubblicazioneEventArgs(value));
					OnPropertyChanged("PubblicazioneAttualeCO");
				}
			}
		}
		#endregion
		string IWithPubblicazioneAttuale.EntityName
		{
			get { return "RepartoPD"; }
		}
		IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale
		{
			get
			{
				return PubblicazioneAttualeCO;
			}
		}

		Guid IWithPubblicazioneAttuale.Guid
		{
			get
			{
				return this.Pd07Guid;
			}
		}

		/// <summary>
		/// Starts at 0 and lets PreGet_EntityCode overwrite it, giving 12.
		/// </summary>
		int IWithPubblicazioneAttuale.EntityCode
		{
			 get
			 {
				 int entityCode = 0;
				 this.PreGet_EntityCode(ref entityCode);
				return entityCode;
			 }
		}

		/// <summary>
		/// No extra parameters are offered to IWithPubblicazioneAttuale consumers.
		/// </summary>
		object[] IWithPubblicazioneAttuale.AdditionalParams
		{
			 get
			 {
				 return null;
			 }
		}
		#region Methods

		/// <summary>
  		///  Restituisce un'istanza inizializzata del ComplexType PubblicazioneAttualeCO
   		/// </summary>
		public SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO()
		{
			// Returns an unattached child with defaults; it becomes linked only once it is
			// assigned to PubblicazioneAttualeCO.
			SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO valueToReturn = new SolraDex.Alyante.CO_Extendibility.PubblicazioneAttualeCO();
			valueToReturn.InitializeWithDefaults();
			return valueToReturn;
		}
		#endregion
		#region IEntity Members

		/// <summary>
		/// Returns the collection of removable entities.
		/// </summary>
		protected override IEnumerable<IEntity> GetRemovableEntities()
		{
			// Yields exactly one element, which is null until the relation has been cleared at
			// least once.
			yield return this.RemovedPubblicazioneAttualeCO;
		}
		#endregion
        #region Equals and GetHashCode

        public override bool Equals(object obj)
        {
            // The base comparison goes first; the key pair and the extra checks below only narrow
            // its result.
            if (base.Equals(obj)==false)
                return false;

            var other = (RepartoPD)obj;

			// Compares the identity pair. Example: ("A1", 1) against ("A1", 2) is false because
			// DittaCg18 differs.
			if (!Object.Equals(this.CodRep, other.CodRep) || !Object.Equals(this.DittaCg18, other.DittaCg18))
                return false;

            // A false result from this check ends the comparison.
            if (this.CustomEqualityEvaluationForAddedItems(other) == false)
            {
                return false;
            }

            // Only a subclass implementing ICanExtendEntityEquals can add comparison rules here;
            // otherwise the key match decides.
            var extended = this as ICanExtendEntityEquals<RepartoPD>;
            if (extended == null)
                return true;

            return extended.ExtendEquals(other);
        }

        public override int GetHashCode()
        {
            // XORs the CodRep hash (0 when null) with the DittaCg18 hash, matching Equals. For
            // instance 1m and 1.0m hash alike, just as they compare equal.
            var hashCode = (this.CodRep != null ? this.CodRep.GetHashCode() : 0) ^ (this.DittaCg18.GetHashCode());
            var extended = this as ICanExtendEntityEquals<RepartoPD>;
            
            if (extended == null)
                return hashCode;

            return hashCode ^ extended.ExtendGetHashCode();
        }

        public static bool operator ==(RepartoPD obj, RepartoPD other)
        {
            // Casting to object avoids recursing into this operator: two nulls are equal, null
            // against an instance is not, and otherwise Equals decides.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(RepartoPD obj, RepartoPD other)
        {
            return !(obj == other);
        }
        #endregion
		#region IEntityWithKey Members

		/// <summary>
		/// Creates a key with no owner, so it uses its own stored fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new RepartoPDKey();
		}

		/// <summary>
		/// Creates a key bound to the given entity, so it reads and writes that entity's values;
		/// the cast throws if the entity is of another type.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new RepartoPDKey((RepartoPD)currentEntity);
		}

		#endregion

		/// <summary>
		/// Key class for RepartoPD Entity
		/// </summary>
		[DataContract(IsReference = true)]
		public class RepartoPDKey : BaseKey
		{
			/// <summary>
			/// Used only while the key has no EntityOwner.
			/// </summary>
			private string _codRep;
			private decimal _dittaCg18;

			/// <summary>
			/// Default constructor for RepartoPDKey Key Class
			/// </summary>
			public RepartoPDKey()
				: base()
			{
			}

			/// <summary>
			/// Constructor for RepartoPDKey Key Class
			/// </summary>
			public RepartoPDKey(RepartoPD currentEntity)
				: base((IEntity)currentEntity)
			{
			}

			/// <summary>
			/// Gets and sets the CodRep
			/// </summary>
			[DataMember()]
			public string CodRep
			{
				get
				{
					// With an owner, the key always reflects the entity's current CodRep rather
					// than the stored copy.
					if (EntityOwner != null)
						return ((RepartoPD)EntityOwner).CodRep;
					return _codRep;
				}

				set
				{
					// Stores the value locally and also pushes it to the owner through the entity
					// setter, which raises that entity's notifications.
					_codRep = value;
					if (EntityOwner != null)
						{
						((RepartoPD)EntityOwner).CodRep = value;
						}
				}
			}

			/// <summary>
			/// Gets and sets the DittaCg18
			/// </summary>
			[DataMember()]
			public decimal DittaCg18
			{
				get
				{
					if (EntityOwner != null)
						return ((RepartoPD)EntityOwner).DittaCg18;
					return _dittaCg18;
				}

				set
				{
					_dittaCg18 = value;
					if (EntityOwner != null)
						{
						((RepartoPD)EntityOwner).DittaCg18 = value;
						}
				}
			}
		}


        /// <summary>
        /// Static class that provides table DB informations
        /// </summary>
        public static class DatabaseInformations
		{
			/// <summary>
			/// Database table name
			/// </summary>
			public const string TableName = "PD07_REPARTO";
			/// <summary>
			/// Column names of the table for each property; the property name matches the
			/// constant's name.
			/// </summary>
			public const string CodCausCi03 = "PD07_CODCAUS_CI03";

			/// <summary>
			/// Codice costo
			/// </summary>
			public const string CodCostPd05 = "PD07_CODCOST_PD05";

			/// <summary>
			/// Codice reparto
			/// </summary>
			public const string CodRep = "PD07_CODREP";

			/// <summary>
			/// Deposito di riferimento
			/// </summary>
			public const string DepositoMg58 = "PD07_DEPOSITO_MG58";
			public const string Descr = "PD07_DESCR";
			public const string DittaCg18 = "PD07_DITTA_CG18";
			public const string FlgListavanz = "PD07_FLGLISTAVANZ";
			public const string IdmediaCg99 = "PD07_IDMEDIA_CG99";
			public const string Idprov = "PD07_IDPROV";
			public const string IndDismess = "PD07_INDDISMESS";
			public const string LineaPd01 = "PD07_LINEA_PD01";
			public const string Pd07Guid = "PD07_GUID";
			public const string TurnoPd09 = "PD07_TURNO_PD09";

			/// <summary>
			/// Valenza della riga
			/// </summary>
			public const string Valenza = "PD07_VALENZA";
		}
        /// <summary>
        /// Static class that provides Informations about Entity's properties
        /// </summary>
        public static class Informations
		{
			/// <summary>
			/// RepartoPD EntityName informations
			/// </summary>
			public const string EntityName = "RepartoPD";

			/// <summary>
			/// RepartoPD EntitySetName informations
			/// </summary>
			public const string EntitySetName = "RepartoPDSet";
			/// <summary>
			/// Property-name constants; they match the strings passed to OnPropertyChanging and
			/// OnPropertyChanged.
			/// </summary>
			public const string CodCausCi03 = "CodCausCi03";

			/// <summary>
			/// Codice costo
			/// </summary>
			public const string CodCostPd05 = "CodCostPd05";

			/// <summary>
			/// Codice reparto
			/// </summary>
			public const string CodRep = "CodRep";

			/// <summary>
			/// Deposito di riferimento
			/// </summary>
			public const string DepositoMg58 = "DepositoMg58";
			public const string Descr = "Descr";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgListavanz = "FlgListavanz";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string IndDismess = "IndDismess";
			public const string LineaPd01 = "LineaPd01";
			public const string Pd07Guid = "Pd07Guid";
			public const string TurnoPd09 = "TurnoPd09";

			/// <summary>
			/// Valenza della riga
			/// </summary>
			public const string Valenza = "Valenza";
			/// <summary>
			/// Names the description set relation.
			/// </summary>
			public const string DescrizioniLingua = "DescrizioniLingua";
			/// <summary>
			/// Names the single child relation, whose setter also raises the event below.
			/// </summary>
			public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
		}
        #region IWithPubblicazioneAttuale

        /// <summary>
        /// Raised by the PubblicazioneAttualeCO setter after the field is updated and before
        /// OnPropertyChanged.
        /// </summary>
        public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;

        #endregion
    }
}

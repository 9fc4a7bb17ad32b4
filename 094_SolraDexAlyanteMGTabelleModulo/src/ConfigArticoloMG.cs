/*
 * An entity for one row of table MG6F_DIMEART, identified by the pair DittaCg18 and ProgR and
 * owning a child set of sub-codes, SubCodici. Each column property raises OnPropertyChanging and
 * OnPropertyChanged around a real change and carries validation attributes. The nested key class
 * either holds its two values itself or reads and writes them through the entity it is attached
 * to. The IConfigArticoloContract members expose some of the columns under contract names, and
 * also add Evaluated, PreviousValue and Value, which have no column and are not serialized.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.AlyCE.DomainModel;

using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// IsReference makes the DataContractSerializer write each shared object once and refer back to
	/// it later, so an object graph that points back to this entity can round-trip.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ConfigArticoloMG_Validations))]
	public class ConfigArticoloMG : BaseEntity, IConfigArticoloContract, ICloneable, IEntityWithTypedKey<ConfigArticoloMG.ConfigArticoloMGKey>
	{
		#region Local member
		private string _descr;
		private decimal _dittaCg18;
		private System.Nullable<decimal> _idmediaCg99;
		private decimal _indAllin;
		private decimal _indCodifica;
		private decimal _indDescrart;
		private System.Nullable<decimal> _posfindescr;
		private System.Nullable<decimal> _posinizdescr;
		private decimal _progR;
		private System.Nullable<decimal> _seqdescr;
		private decimal _size;
		private System.Nullable<decimal> _ultprog;
		private SubCodiceArticoloMGSet _subCodici;
		#endregion

		#region IConfigArticoloContract implementation
		public decimal AlignmentValue { get { return IndAllin; } }
		public string Descrizione { get { return Descr; } }
		public bool Evaluated { get; set; }
		public string PreviousValue { get; set; }
		public decimal Progressivo { get { return ProgR; } }
		/// <summary>
		/// The decimal is rounded by Convert.ToInt32 and then cast, so an IndCodifica of 2 gives
		/// (TrattamentoConfigurazione)2. The cast does not check that the number is a defined enum
		/// member.
		/// </summary>
		public TrattamentoConfigurazione Trattamento { get { return (TrattamentoConfigurazione)(Convert.ToInt32(IndCodifica)); } }
		/// <summary>
		/// Writes go through Ultprog, so setting this through the contract still raises change
		/// notifications for "Ultprog".
		/// </summary>
		public System.Nullable<decimal> UltimoProgressivo { get { return Ultprog; } set { Ultprog = value; } }
		public string Value { get; set; }
		#endregion

		/// <summary>
		/// The copy is shallow, so the clone shares the same SubCodici set instance, which was
		/// built with the original entity as its argument.
		/// </summary>
		public object Clone()
		{
			return base.MemberwiseClone();
		}

		/// <summary>
		/// TypeDescriptor does not read MetadataTypeAttribute by itself. Registering this provider
		/// makes TypeDescriptor-based consumers see the attributes declared on
		/// ConfigArticoloMG_Validations.
		/// </summary>
		static ConfigArticoloMG()
		{
			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ConfigArticoloMG), typeof(ConfigArticoloMG_Validations)),
				typeof(ConfigArticoloMG));
		}

		public ConfigArticoloMG()
			: base()
		{
			// This goes through the internal setter, so the new set is registered with
			// AddChildrenCollection. Because the field is still null here, nothing is removed
			// first.
			SubCodici = new SubCodiceArticoloMGSet(this);
		}

		#region Public Properties

		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.MaxTextLength(36)]
		public string Descr
		{
			get
			{
				return _descr;
			}
			set
			{
				// The guard skips both notifications when the value is unchanged. Changing fires
				// before the field is written and Changed fires after, so listeners can see the
				// old value and then the new one.
				if (!Object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(5, 0)]
		public decimal DittaCg18
		{
			get
			{
				return _dittaCg18;
			}
			set
			{
				// Object.Equals on decimals compares the numeric value, so replacing 1m with 1.0m
				// counts as no change and raises no notification.
				if (!Object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(12, 0)]
		public Nullable<decimal> IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				// Boxed nullables compare null to null as equal, while null against 5 is a change
				// and is notified.
				if (!Object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal IndAllin
		{
			get
			{
				return _indAllin;
			}
			set
			{
				if (!Object.Equals(value, _indAllin))
				{
					OnPropertyChanging("IndAllin");
					_indAllin = value;
					OnPropertyChanged("IndAllin");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(1, 0)]
		public decimal IndCodifica
		{
			get
			{
				return _indCodifica;
			}
			set
			{
				if (!Object.Equals(value, _indCodifica))
				{
					OnPropertyChanging("IndCodifica");
					_indCodifica = value;
					OnPropertyChanged("IndCodifica");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal IndDescrart
		{
			get
			{
				return _indDescrart;
			}
			set
			{
				if (!Object.Equals(value, _indDescrart))
				{
					OnPropertyChanging("IndDescrart");
					_indDescrart = value;
					OnPropertyChanged("IndDescrart");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(3, 0)]
		public Nullable<decimal> Posfindescr
		{
			get
			{
				return _posfindescr;
			}
			set
			{
				if (!Object.Equals(value, _posfindescr))
				{
					OnPropertyChanging("Posfindescr");
					_posfindescr = value;
					OnPropertyChanged("Posfindescr");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(3, 0)]
		public Nullable<decimal> Posinizdescr
		{
			get
			{
				return _posinizdescr;
			}
			set
			{
				if (!Object.Equals(value, _posinizdescr))
				{
					OnPropertyChanging("Posinizdescr");
					_posinizdescr = value;
					OnPropertyChanged("Posinizdescr");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal ProgR
		{
			get
			{
				return _progR;
			}
			set
			{
				if (!Object.Equals(value, _progR))
				{
					OnPropertyChanging("ProgR");
					_progR = value;
					OnPropertyChanged("ProgR");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public Nullable<decimal> Seqdescr
		{
			get
			{
				return _seqdescr;
			}
			set
			{
				if (!Object.Equals(value, _seqdescr))
				{
					OnPropertyChanging("Seqdescr");
					_seqdescr = value;
					OnPropertyChanged("Seqdescr");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.Mandatory()]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(2, 0)]
		public decimal Size
		{
			get
			{
				return _size;
			}
			set
			{
				if (!Object.Equals(value, _size))
				{
					OnPropertyChanging("Size");
					_size = value;
					OnPropertyChanged("Size");
				}
			}
		}
		[DataMember]
		[SolraDex.AlyCE.DomainModel.Validations.WellFormedNumber(10, 0)]
		public Nullable<decimal> Ultprog
		{
			get
			{
				return _ultprog;
			}
			set
			{
				if (!Object.Equals(value, _ultprog))
				{
					OnPropertyChanging("Ultprog");
					_ultprog = value;
					OnPropertyChanged("Ultprog");
				}
			}
		}

		public ConfigArticoloMGKey CurrentKey
		{
			get
			{
				// Relies on CreateKey having produced a ConfigArticoloMGKey for this entity.
				return (ConfigArticoloMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		[DataMember]
		[InternalMultipleRelation()]
		public SubCodiceArticoloMGSet SubCodici
		{
			get
			{
				// Objects created by the DataContractSerializer skip the constructor, so the set
				// is created and registered on first read instead.
				if (_subCodici == null)
				{
					_subCodici = new SubCodiceArticoloMGSet(this);
					base.AddChildrenCollection(_subCodici);
				}
				return _subCodici;
			}
			internal set
			{
				if (!Object.Equals(value, _subCodici))
				{
					OnPropertyChanging("SubCodici");
					// The old set is unregistered before the new one is added, so the base does
					// not keep tracking both.
					if (_subCodici != null)
					{
						base.RemoveChildrenCollection(_subCodici);
					}
					_subCodici = value;
					base.AddChildrenCollection(_subCodici);
					OnPropertyChanged("SubCodici");
				}
			}
		}
		#endregion

		#region Equals and GetHashCode implementation
		public override bool Equals(object obj)
		{
			// Equality means the base agrees and both key columns match, so two rows with
			// DittaCg18 1 and ProgR 3 but different Descr compare equal if the remaining checks
			// pass. Non-key columns are not compared.
			if (!base.Equals(obj))
				return false;
			var other = (ConfigArticoloMG)obj;
			if (!Object.Equals(  DittaCg18, other.DittaCg18 )) return false;
			if (!Object.Equals(  ProgR, other.ProgR )) return false;
			if (!base.CustomEqualityEvaluationForAddedItems(other as BaseEntity)) return false;
			// This is non-null only when the runtime type implements the extension interface,
			// which adds extra criteria.
			var ownerType = this as ICanExtendEntityEquals<ConfigArticoloMG>;
			if (ownerType == null) return true;
			return ownerType.ExtendEquals(other);
		}
		public override int GetHashCode()
		{
			// The XOR stays consistent with Equals, because equal decimals such as 1m and 1.0m
			// hash alike. It is symmetric, so (1, 2) and (2, 1) collide.
			var hashCode = DittaCg18.GetHashCode() ^ ProgR.GetHashCode()
;
			var ownerType = this as ICanExtendEntityEquals<ConfigArticoloMG>;
			if (ownerType == null) return hashCode;
			return hashCode ^ ownerType.ExtendGetHashCode();
		}
		public static bool operator ==(ConfigArticoloMG obj, ConfigArticoloMG other)
		{
			// Two nulls are equal, and a null compared with an instance is not.
			if (((Object)obj) == null) return (((Object)other) == null);
			return obj.Equals(other);
		}
		public static bool operator !=(ConfigArticoloMG obj, ConfigArticoloMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey implementation
		public override IEntityKey CreateKey()
		{
			// Creates an unattached key that stores its values in its own fields.
			return new ConfigArticoloMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Creates a key that is handed the entity, so its properties can read through
			// EntityOwner.
			return new ConfigArticoloMGKey((ConfigArticoloMG)currentEntity);
		}


		[DataContract(IsReference=true)]
		public class ConfigArticoloMGKey: BaseKey
		{
			private decimal _dittaCg18;
			private decimal _progR;
			#region Constructors
			public ConfigArticoloMGKey()
				: base()
			{
			}

			public ConfigArticoloMGKey(ConfigArticoloMG currentEntity)
				: base(currentEntity)
			{
			}

			#endregion

			#region Public Properties

			[DataMember]
			public decimal DittaCg18
			{
				get
				{
					// When attached, the key reads from the entity, so it follows later edits to
					// DittaCg18 rather than a stale copy.
					if (EntityOwner != null)
					{
						return ((ConfigArticoloMG)EntityOwner).DittaCg18;
					}
					return _dittaCg18;
				}
				set
				{
					// The value is stored locally and also pushed to the owner, whose setter
					// raises the entity's own change notifications.
					_dittaCg18 = value;
					if (EntityOwner != null)
					{
						((ConfigArticoloMG)EntityOwner).DittaCg18 = value;
					}
				}
			}

			[DataMember]
			public decimal ProgR
			{
				get
				{
					// Same read-through rule as DittaCg18.
					if (EntityOwner != null)
					{
						return ((ConfigArticoloMG)EntityOwner).ProgR;
					}
					return _progR;
				}
				set
				{
					// As with DittaCg18, writing the key updates the attached entity's ProgR.
					_progR = value;
					if (EntityOwner != null)
					{
						((ConfigArticoloMG)EntityOwner).ProgR = value;
					}
				}
			}

			#endregion
		}
		#endregion

	#region Additional metadata informations
		/// <summary>
		/// Database column names for each property, keyed by property name.
		/// </summary>
		public static class DatabaseInformations
		{
			public const String TableName="MG6F_DIMEART";
			public const String Descr="MG6F_DESCR";
			public const String DittaCg18="MG6F_DITTA_CG18";
			public const String IdmediaCg99="MG6F_IDMEDIA_CG99";
			public const String IndAllin="MG6F_INDALLIN";
			public const String IndCodifica="MG6F_INDCODIFICA";
			public const String IndDescrart="MG6F_INDDESCRART";
			public const String Posfindescr="MG6F_POSFINDESCR";
			public const String Posinizdescr="MG6F_POSINIZDESCR";
			public const String ProgR="MG6F_PROGR";
			public const String Seqdescr="MG6F_SEQDESCR";
			public const String Size="MG6F_SIZE";
			public const String Ultprog="MG6F_ULTPROG";
		}

		/// <summary>
		/// These strings match the names passed to OnPropertyChanging and OnPropertyChanged, so
		/// renaming a property means updating its constant as well.
		/// </summary>
		public static class Informations
		{
			public const String EntityName="ConfigArticoloMG";
			public const String EntitySetName="ConfigArticoloMGSet";
			public const String Descr="Descr";
			public const String DittaCg18="DittaCg18";
			public const String IdmediaCg99="IdmediaCg99";
			public const String IndAllin="IndAllin";
			public const String IndCodifica="IndCodifica";
			public const String IndDescrart="IndDescrart";
			public const String Posfindescr="Posfindescr";
			public const String Posinizdescr="Posinizdescr";
			public const String ProgR="ProgR";
			public const String Seqdescr="Seqdescr";
			public const String Size="Size";
			public const String Ultprog="Ultprog";
			public const String SubCodici="SubCodici";
		}
	#endregion
	}
}

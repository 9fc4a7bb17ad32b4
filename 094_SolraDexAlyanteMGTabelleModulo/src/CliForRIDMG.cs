/*
 * Maps one row of table MG29_CLIFORRID to an entity whose properties raise changing and changed
 * notifications only when a value really changes. Three properties, CliforCg44, DittaCg18 and
 * TipocfCg44, read through from a CliForClassificazioniMG parent while one is attached, and fall
 * back to local copies otherwise. Identity rests on Id alone. CliForRIDMGKey either stores its own
 * Id or forwards it to the entity it is bound to. The static constructor links the
 * CliForRIDMG_Validations metadata class so its attributes are seen through TypeDescriptor.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// IsReference = true makes DataContractSerializer write an instance reached twice in a graph
	/// only once and refer back to it. Parent and child links need this to serialize without
	/// looping.
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(CliForRIDMG_Validations))]
	public class CliForRIDMG:BaseEntity, IEntityWithTypedKey<CliForRIDMG.CliForRIDMGKey>
	{
		/// <summary>
		/// Every non-nullable value field here backs a property marked Mandatory: _cliforCg44,
		/// _codIndiv, _dittaCg18, _flgVariato, _id, _progR and _tipocfCg44. The nullable and string
		/// fields back optional values.
		/// </summary>
		private decimal? _bancaallineam;
		private decimal? _causrich;
		private decimal? _causrisp;
		private string _cfiscsottoscr;
		/// <summary>
		/// While a parent is attached, getters ignore this field and its two siblings, _dittaCg18
		/// and _tipocfCg44. Each one then only holds the copy taken when Parent was set.
		/// </summary>
		private decimal _cliforCg44;
		private string _codAutoriz;
		private string _codBicswift;
		private string _codClideb;
		private string _codClidebprec;
		private decimal _codIndiv;
		private decimal? _codIndivprec;
		private string _codRif;
		private string _contocorr;
		private string _contocorrprec;
		private DateTime? _datamandato;
		private DateTime? _dataprimascad;
		private DateTime? _datarich;
		private DateTime? _datarisp;
		private DateTime? _dataultimascad;
		private string _descrizione;
		private int? _diniego;
		private decimal _dittaCg18;
		private decimal? _flgAllineam;
		private byte? _flgDisattivato;
		private decimal _flgVariato;
		/// <summary>
		/// This is the only field read by Equals and GetHashCode.
		/// </summary>
		private int _id;
		private decimal? _idmediaCg99;
		private decimal? _impmaxrata;
		private string _indIrsottoscr;
		private decimal? _indStorno;
		private decimal? _indStornoprec;
		private byte? _indTipoinc;
		private decimal? _indTiposdd;
		private string _locsottoscr;
		private decimal? _nrrate;
		private decimal? _nuovabanca;
		private byte _progR;
		private string _ragsosottoscr;
		private decimal? _ridabi;
		private decimal? _ridabiprec;
		private decimal? _ridcab;
		private decimal? _ridcabprec;
		private string _ridiban;
		private string _ridibanprec;
		private decimal _tipocfCg44;
		private decimal? _tipologia;
		private decimal? _tipologiaprec;

		/// <summary>
		/// Runs once, before the type is first used. Registering the provider makes TypeDescriptor
		/// return the attributes declared on CliForRIDMG_Validations as if they sat on this class's
		/// properties.
		/// </summary>
		static CliForRIDMG()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForRIDMG), typeof(CliForRIDMG_Validations)), typeof(CliForRIDMG));
		}

		/// <summary>
		/// All fields keep their defaults: nullables and strings are null, and Mandatory numbers
		/// start at 0 until set.
		/// </summary>
		public CliForRIDMG()
		{
		}

		#region CliForRID MG Key Class

		/// <summary>
		/// The key carries the entity's only identity value, Id. When it is bound to an owner, it
		/// reads and writes the owner's Id, so key and entity cannot disagree.
		/// </summary>
		[DataContract(IsReference = true)]
		public class CliForRIDMGKey : BaseKey
		{
			private int _id;

			/// <summary>
			/// Creates an unbound key whose Id lives only in _id, starting at 0. CreateKey() uses
			/// it.
			/// </summary>
			public CliForRIDMGKey()
			{
			}

			/// <summary>
			/// Hands the entity to BaseKey. From then on, the Id property works on the owner
			/// whenever EntityOwner is non-null.
			/// </summary>
			public CliForRIDMGKey(CliForRIDMG currentEntity)
				: base(currentEntity)
			{
			}

			[DataMember]
			public int Id
			{
				get
				{
					// With an owner, the owner's Id wins even if _id was set to something else
					// earlier.
					if (EntityOwner != null)
					{
						return ((CliForRIDMG)EntityOwner).Id;
					}
					return _id;
				}
				set
				{
					// _id is written first and always. If the key later has no owner, the getter
					// still returns the last value set. Writing the owner's Id goes through the
					// entity's internal setter and so raises its notifications.
					_id = value;
					if (EntityOwner != null)
					{
						((CliForRIDMG)EntityOwner).Id = value;
					}
				}
			}
		}

		#endregion

		#region Properties

		/// <summary>
		/// Every plain property follows this pattern. The setter compares with object.Equals and,
		/// only on a difference, raises OnPropertyChanging, assigns, then raises OnPropertyChanged.
		/// Setting 5 when the value is already 5 raises nothing. Because decimal equality ignores
		/// scale, setting 5.0m over 5m also raises nothing and keeps 5m.
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Bancaallineam
		{
			get
			{
				return _bancaallineam;
			}
			set
			{
				if (!object.Equals(value, _bancaallineam))
				{
					OnPropertyChanging("Bancaallineam");
					_bancaallineam = value;
					OnPropertyChanged("Bancaallineam");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Causrich
		{
			get
			{
				return _causrich;
			}
			set
			{
				if (!object.Equals(value, _causrich))
				{
					OnPropertyChanging("Causrich");
					_causrich = value;
					OnPropertyChanged("Causrich");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Causrisp
		{
			get
			{
				return _causrisp;
			}
			set
			{
				if (!object.Equals(value, _causrisp))
				{
					OnPropertyChanging("Causrisp");
					_causrisp = value;
					OnPropertyChanged("Causrisp");
				}
			}
		}

		/// <summary>
		/// The setter accepts strings of any length. The 16-character limit only applies where the
		/// attribute is evaluated.
		/// </summary>
		[DataMember]
		[MaxTextLength(16)]
		public string Cfiscsottoscr
		{
			get
			{
				return _cfiscsottoscr;
			}
			set
			{
				if (!object.Equals(value, _cfiscsottoscr))
				{
					OnPropertyChanging("Cfiscsottoscr");
					_cfiscsottoscr = value;
					OnPropertyChanged("Cfiscsottoscr");
				}
			}
		}

		/// <summary>
		/// A key value shared with the parent. The setter is internal and is mainly fed by the
		/// Parent setter.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(8, 0)]
		public decimal CliforCg44
		{
			get
			{
				// With a parent, the value is whatever the parent returns for "CliforCg44",
				// unboxed to decimal. Unboxing throws InvalidCastException if that result is null
				// or a boxed non-decimal.
				return Parent != null ? (decimal)Parent.GetPropertyValue("CliforCg44") : _cliforCg44;
			}
			internal set
			{
				if (!object.Equals(value, _cliforCg44))
				{
					// Without a parent, the change is visible through the getter, so it is
					// announced. With a parent, the getter does not read the field, so it is
					// stored silently as a fallback copy.
					if (Parent == null)
					{
						OnPropertyChanging(CliForRIDMG.Informations.CliforCg44);
						_cliforCg44 = value;
						OnPropertyChanged(CliForRIDMG.Informations.CliforCg44);
					}
					else
						_cliforCg44 = value;
				}
			}
		}

		[DataMember]
		[MaxTextLength(19)]
		public string CodAutoriz
		{
			get
			{
				return _codAutoriz;
			}
			set
			{
				if (!object.Equals(value, _codAutoriz))
				{
					OnPropertyChanging("CodAutoriz");
					_codAutoriz = value;
					OnPropertyChanged("CodAutoriz");
				}
			}
		}

		[DataMember]
		[MaxTextLength(11)]
		public string CodBicswift
		{
			get
			{
				return _codBicswift;
			}
			set
			{
				if (!object.Equals(value, _codBicswift))
				{
					OnPropertyChanging("CodBicswift");
					_codBicswift = value;
					OnPropertyChanged("CodBicswift");
				}
			}
		}

		[DataMember]
		[MaxTextLength(16)]
		public string CodClideb
		{
			get
			{
				return _codClideb;
			}
			set
			{
				if (!object.Equals(value, _codClideb))
				{
					OnPropertyChanging("CodClideb");
					_codClideb = value;
					OnPropertyChanged("CodClideb");
				}
			}
		}

		[DataMember]
		[MaxTextLength(16)]
		public string CodClidebprec
		{
			get
			{
				return _codClidebprec;
			}
			set
			{
				if (!object.Equals(value, _codClidebprec))
				{
					OnPropertyChanging("CodClidebprec");
					_codClidebprec = value;
					OnPropertyChanged("CodClidebprec");
				}
			}
		}

		/// <summary>
		/// Non-nullable and Mandatory, so an entity that never sets it carries 0.
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal CodIndiv
		{
			get
			{
				return _codIndiv;
			}
			set
			{
				if (!object.Equals(value, _codIndiv))
				{
					OnPropertyChanging("CodIndiv");
					_codIndiv = value;
					OnPropertyChanged("CodIndiv");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? CodIndivprec
		{
			get
			{
				return _codIndivprec;
			}
			set
			{
				if (!object.Equals(value, _codIndivprec))
				{
					OnPropertyChanging("CodIndivprec");
					_codIndivprec = value;
					OnPropertyChanged("CodIndivprec");
				}
			}
		}

		[DataMember]
		[MaxTextLength(35)]
		public string CodRif
		{
			get
			{
				return _codRif;
			}
			set
			{
				if (!object.Equals(value, _codRif))
				{
					OnPropertyChanging("CodRif");
					_codRif = value;
					OnPropertyChanged("CodRif");
				}
			}
		}

		[DataMember]
		[MaxTextLength(16)]
		public string Contocorr
		{
			get
			{
				return _contocorr;
			}
			set
			{
				if (!object.Equals(value, _contocorr))
				{
					OnPropertyChanging("Contocorr");
					_contocorr = value;
					OnPropertyChanged("Contocorr");
				}
			}
		}

		[DataMember]
		[MaxTextLength(16)]
		public string Contocorrprec
		{
			get
			{
				return _contocorrprec;
			}
			set
			{
				if (!object.Equals(value, _contocorrprec))
				{
					OnPropertyChanging("Contocorrprec");
					_contocorrprec = value;
					OnPropertyChanged("Contocorrprec");
				}
			}
		}

		[DataMember]
		public DateTime? Datamandato
		{
			get
			{
				return _datamandato;
			}
			set
			{
				if (!object.Equals(value, _datamandato))
				{
					OnPropertyChanging("Datamandato");
					_datamandato = value;
					OnPropertyChanged("Datamandato");
				}
			}
		}

		[DataMember]
		public DateTime? Dataprimascad
		{
			get
			{
				return _dataprimascad;
			}
			set
			{
				if (!object.Equals(value, _dataprimascad))
				{
					OnPropertyChanging("Dataprimascad");
					_dataprimascad = value;
					OnPropertyChanged("Dataprimascad");
				}
			}
		}

		[DataMember]
		public DateTime? Datarich
		{
			get
			{
				return _datarich;
			}
			set
			{
				if (!object.Equals(value, _datarich))
				{
					OnPropertyChanging("Datarich");
					_datarich = value;
					OnPropertyChanged("Datarich");
				}
			}
		}

		[DataMember]
		public DateTime? Datarisp
		{
			get
			{
				return _datarisp;
			}
			set
			{
				if (!object.Equals(value, _datarisp))
				{
					OnPropertyChanging("Datarisp");
					_datarisp = value;
					OnPropertyChanged("Datarisp");
				}
			}
		}

		[DataMember]
		public DateTime? Dataultimascad
		{
			get
			{
				return _dataultimascad;
			}
			set
			{
				if (!object.Equals(value, _dataultimascad))
				{
					OnPropertyChanging("Dataultimascad");
					_dataultimascad = value;
					OnPropertyChanged("Dataultimascad");
				}
			}
		}

		[DataMember]
		[MaxTextLength(75)]
		public string Descrizione
		{
			get
			{
				return _descrizione;
			}
			set
			{
				if (!object.Equals(value, _descrizione))
				{
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}

		/// <summary>
		/// Unlike most numeric properties, this one is an int? rather than a decimal.
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 0)]
		public int? Diniego
		{
			get
			{
				return _diniego;
			}
			set
			{
				if (!object.Equals(value, _diniego))
				{
					OnPropertyChanging("Diniego");
					_diniego = value;
					OnPropertyChanged("Diniego");
				}
			}
		}

		/// <summary>
		/// Same read-through pattern as CliforCg44, taking the parent's "DittaCg18".
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public decimal DittaCg18
		{
			get
			{
				return Parent != null ? (decimal)Parent.GetPropertyValue("DittaCg18") : _dittaCg18;
			}
			internal set
			{
				if (!object.Equals(value, _dittaCg18))
				{
					if (Parent == null)
					{
						OnPropertyChanging(CliForRIDMG.Informations.DittaCg18);
						_dittaCg18 = value;
						OnPropertyChanged(CliForRIDMG.Informations.DittaCg18);
					}
					else
						_dittaCg18 = value;
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgAllineam
		{
			get
			{
				return _flgAllineam;
			}
			set
			{
				if (!object.Equals(value, _flgAllineam))
				{
					OnPropertyChanging("FlgAllineam");
					_flgAllineam = value;
					OnPropertyChanged("FlgAllineam");
				}
			}
		}

		[DataMember]
		public byte? FlgDisattivato
		{
			get
			{
				return _flgDisattivato;
			}
			set
			{
				if (!object.Equals(value, _flgDisattivato))
				{
					OnPropertyChanging("FlgDisattivato");
					_flgDisattivato = value;
					OnPropertyChanged("FlgDisattivato");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgVariato
		{
			get
			{
				return _flgVariato;
			}
			set
			{
				if (!object.Equals(value, _flgVariato))
				{
					OnPropertyChanging("FlgVariato");
					_flgVariato = value;
					OnPropertyChanged("FlgVariato");
				}
			}
		}

		/// <summary>
		/// Equality and hashing depend on Id. Changing it while the entity sits in a hash-based
		/// collection leaves it under the old hash. The internal setter is also reached through a
		/// bound CliForRIDMGKey.
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 0)]
		[Mandatory]
		public int Id
		{
			get
			{
				return _id;
			}
			internal set
			{
				if (!object.Equals(value, _id))
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if (!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(9, 0)]
		public decimal? Impmaxrata
		{
			get
			{
				return _impmaxrata;
			}
			set
			{
				if (!object.Equals(value, _impmaxrata))
				{
					OnPropertyChanging("Impmaxrata");
					_impmaxrata = value;
					OnPropertyChanged("Impmaxrata");
				}
			}
		}

		[DataMember]
		[MaxTextLength(30)]
		public string IndIrsottoscr
		{
			get
			{
				return _indIrsottoscr;
			}
			set
			{
				if (!object.Equals(value, _indIrsottoscr))
				{
					OnPropertyChanging("IndIrsottoscr");
					_indIrsottoscr = value;
					OnPropertyChanged("IndIrsottoscr");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? IndStorno
		{
			get
			{
				return _indStorno;
			}
			set
			{
				if (!object.Equals(value, _indStorno))
				{
					OnPropertyChanging("IndStorno");
					_indStorno = value;
					OnPropertyChanged("IndStorno");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? IndStornoprec
		{
			get
			{
				return _indStornoprec;
			}
			set
			{
				if (!object.Equals(value, _indStornoprec))
				{
					OnPropertyChanging("IndStornoprec");
					_indStornoprec = value;
					OnPropertyChanged("IndStornoprec");
				}
			}
		}

		[DataMember]
		public byte? IndTipoinc
		{
			get
			{
				return _indTipoinc;
			}
			set
			{
				if (!object.Equals(value, _indTipoinc))
				{
					OnPropertyChanging("IndTipoinc");
					_indTipoinc = value;
					OnPropertyChanged("IndTipoinc");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? IndTiposdd
		{
			get
			{
				return _indTiposdd;
			}
			set
			{
				if (!object.Equals(value, _indTiposdd))
				{
					OnPropertyChanging("IndTiposdd");
					_indTiposdd = value;
					OnPropertyChanged("IndTiposdd");
				}
			}
		}

		[DataMember]
		[MaxTextLength(14)]
		public string Locsottoscr
		{
			get
			{
				return _locsottoscr;
			}
			set
			{
				if (!object.Equals(value, _locsottoscr))
				{
					OnPropertyChanging("Locsottoscr");
					_locsottoscr = value;
					OnPropertyChanged("Locsottoscr");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? Nrrate
		{
			get
			{
				return _nrrate;
			}
			set
			{
				if (!object.Equals(value, _nrrate))
				{
					OnPropertyChanging("Nrrate");
					_nrrate = value;
					OnPropertyChanged("Nrrate");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Nuovabanca
		{
			get
			{
				return _nuovabanca;
			}
			set
			{
				if (!object.Equals(value, _nuovabanca))
				{
					OnPropertyChanging("Nuovabanca");
					_nuovabanca = value;
					OnPropertyChanged("Nuovabanca");
				}
			}
		}

		/// <summary>
		/// A byte, so the type itself limits the value to 0–255. There is no WellFormedNumber
		/// attribute.
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte ProgR
		{
			get
			{
				return _progR;
			}
			set
			{
				if (!object.Equals(value, _progR))
				{
					OnPropertyChanging("ProgR");
					_progR = value;
					OnPropertyChanged("ProgR");
				}
			}
		}

		[DataMember]
		[MaxTextLength(30)]
		public string Ragsosottoscr
		{
			get
			{
				return _ragsosottoscr;
			}
			set
			{
				if (!object.Equals(value, _ragsosottoscr))
				{
					OnPropertyChanging("Ragsosottoscr");
					_ragsosottoscr = value;
					OnPropertyChanged("Ragsosottoscr");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Ridabi
		{
			get
			{
				return _ridabi;
			}
			set
			{
				if (!object.Equals(value, _ridabi))
				{
					OnPropertyChanging("Ridabi");
					_ridabi = value;
					OnPropertyChanged("Ridabi");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Ridabiprec
		{
			get
			{
				return _ridabiprec;
			}
			set
			{
				if (!object.Equals(value, _ridabiprec))
				{
					OnPropertyChanging("Ridabiprec");
					_ridabiprec = value;
					OnPropertyChanged("Ridabiprec");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Ridcab
		{
			get
			{
				return _ridcab;
			}
			set
			{
				if (!object.Equals(value, _ridcab))
				{
					OnPropertyChanging("Ridcab");
					_ridcab = value;
					OnPropertyChanged("Ridcab");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(5, 0)]
		public decimal? Ridcabprec
		{
			get
			{
				return _ridcabprec;
			}
			set
			{
				if (!object.Equals(value, _ridcabprec))
				{
					OnPropertyChanging("Ridcabprec");
					_ridcabprec = value;
					OnPropertyChanged("Ridcabprec");
				}
			}
		}

		[DataMember]
		[MaxTextLength(34)]
		public string Ridiban
		{
			get
			{
				return _ridiban;
			}
			set
			{
				if (!object.Equals(value, _ridiban))
				{
					OnPropertyChanging("Ridiban");
					_ridiban = value;
					OnPropertyChanged("Ridiban");
				}
			}
		}

		[DataMember]
		[MaxTextLength(27)]
		public string Ridibanprec
		{
			get
			{
				return _ridibanprec;
			}
			set
			{
				if (!object.Equals(value, _ridibanprec))
				{
					OnPropertyChanging("Ridibanprec");
					_ridibanprec = value;
					OnPropertyChanged("Ridibanprec");
				}
			}
		}

		/// <summary>
		/// Same read-through pattern as CliforCg44, taking the parent's "TipocfCg44".
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal TipocfCg44
		{
			get
			{
				return Parent != null ? (decimal)Parent.GetPropertyValue("TipocfCg44") : _tipocfCg44;
			}
			internal set
			{
				if (!object.Equals(value, _tipocfCg44))
				{
					if (Parent == null)
					{
						OnPropertyChanging(CliForRIDMG.Informations.TipocfCg44);
						_tipocfCg44 = value;
						OnPropertyChanged(CliForRIDMG.Informations.TipocfCg44);
					}
					else
						_tipocfCg44 = value;
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Tipologia
		{
			get
			{
				return _tipologia;
			}
			set
			{
				if (!object.Equals(value, _tipologia))
				{
					OnPropertyChanging("Tipologia");
					_tipologia = value;
					OnPropertyChanged("Tipologia");
				}
			}
		}

		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Tipologiaprec
		{
			get
			{
				return _tipologiaprec;
			}
			set
			{
				if (!object.Equals(value, _tipologiaprec))
				{
					OnPropertyChanging("Tipologiaprec");
					_tipologiaprec = value;
					OnPropertyChanged("Tipologiaprec");
				}
			}
		}

		/// <summary>
		/// Hides the base member with new. It returns the key obtained through IEntityWithKey, cast
		/// to this entity's key type. The cast throws if that key is of another type.
		/// </summary>
		public new CliForRIDMGKey CurrentKey
		{
			get
			{
				return (CliForRIDMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		#endregion
		
		#region Navigation Properties

		/// <summary>
		/// The parent is stored in IEntity.ParentEntity. Because the getter uses as, a parent of
		/// any other type reads as null. The three read-through properties then fall back to their
		/// own fields.
		/// </summary>
		[DataMember]
		public CliForClassificazioniMG Parent {
			get {
				return ((IEntity)this).ParentEntity as CliForClassificazioniMG;
			}
			internal set {
				// Only a real change proceeds, so re-assigning the same parent raises nothing.
				if (!object.Equals(value, ((IEntity)this).ParentEntity)) {
					OnPropertyChanging(CliForRIDMG.Informations.Parent);
					((IEntity)this).ParentEntity = value;
					// ParentEntity is assigned before this block, so the internal setters below
					// see a non-null Parent and take their silent branch. Only the Parent change
					// is announced. The copies keep the fields current, so if Parent is later set
					// to null, the getters still return the parent's last values; clearing does
					// not reset them. Example: attach a parent whose CliforCg44 is 120, then
					// detach it, and CliforCg44 still reads 120.
					if (value != null) {
						// Reads through Parent rather than value. This works only because
						// ParentEntity was assigned just above.
						CliforCg44 = (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.CliforCg44);
						DittaCg18 = (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.DittaCg18);
						TipocfCg44 = (decimal)Parent.GetPropertyValue(CliForClassificazioniMG.Informations.TipocfCg44);
					}
					OnPropertyChanged(CliForRIDMG.Informations.Parent);
				}
			}
		}

		#endregion

		#region Equality

		/// <summary>
		/// Goes on only when base.Equals accepts obj. The cast relies on that check. Then Id must
		/// match, then the base comparison of added items must pass, and finally an optional
		/// extension gets the last word.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (base.Equals(obj))
			{
				CliForRIDMG casted = (CliForRIDMG)obj;
				// Null unless the runtime type implements ICanExtendEntityEquals<CliForRIDMG>.
				// When it is null, the equality result rests on Id and the base checks.
				ICanExtendEntityEquals<CliForRIDMG> extEquals = this as ICanExtendEntityEquals<CliForRIDMG>;
				// check normal properties
				 if (!object.Equals(this.Id, casted.Id))
				 {
					return false;
				 }

				// use additional comparison
				if (!base.CustomEqualityEvaluationForAddedItems(casted))
				{
 					return false;
 				}

				return
					extEquals == null 
					? true 
					: extEquals.ExtendEquals(casted);
			} 
			return false;
		}

		/// <summary>
		/// Hashes Id only, so entities that are equal by Id hash alike. An int hashes to itself: Id
		/// 42 gives 42. With an extension hash of 7, the result is 42 ^ 7 = 45.
		/// </summary>
		public override int GetHashCode()
		{
			int originalHash = this.Id.GetHashCode();
			ICanExtendEntityEquals<CliForRIDMG> extEquals = this as ICanExtendEntityEquals<CliForRIDMG>;
			return extEquals == null ? originalHash : originalHash ^ extEquals.ExtendGetHashCode();
		}

		/// <summary>
		/// ReferenceEquals is used so this operator does not call itself. Two nulls compare equal,
		/// and null on the left against an object is false. Otherwise the result comes from Equals,
		/// so an object on the left against null is decided by base.Equals.
		/// </summary>
		public static bool operator ==(CliForRIDMG obj, CliForRIDMG other)
		{
			if (object.ReferenceEquals(obj, null))
			{
				return object.ReferenceEquals(other, null);
			}
			return obj.Equals(other);
		}

		/// <summary>
		/// Defined as the negation of == so the two operators can never disagree.
		/// </summary>
		public static bool operator !=(CliForRIDMG obj, CliForRIDMG other)
		{
			return !(obj == other);
		}

		#endregion


		/// <summary>
		/// Returns an unbound key with Id 0 until it is set.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new CliForRIDMGKey();
		}

		/// <summary>
		/// Binds the new key to the given entity. The cast throws InvalidCastException if that
		/// entity is not a CliForRIDMG.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new CliForRIDMGKey((CliForRIDMG)currentEntity);
		}

		#region Informations

		/// <summary>
		/// Holds the table name and one column name per persisted property, each with the MG29_
		/// prefix. Adding or renaming a property means adding or renaming its column constant here
		/// too.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "MG29_CLIFORRID";
			public const string Bancaallineam = "MG29_BANCAALLINEAM";
			public const string Causrich = "MG29_CAUSRICH";
			public const string Causrisp = "MG29_CAUSRISP";
			public const string Cfiscsottoscr = "MG29_CFISCSOTTOSCR";
			public const string CliforCg44 = "MG29_CLIFOR_CG44";
			public const string CodAutoriz = "MG29_CODAUTORIZ";
			public const string CodBicswift = "MG29_CODBICSWIFT";
			public const string CodClideb = "MG29_CODCLIDEB";
			public const string CodClidebprec = "MG29_CODCLIDEBPREC";
			public const string CodIndiv = "MG29_CODINDIV";
			public const string CodIndivprec = "MG29_CODINDIVPREC";
			public const string CodRif = "MG29_CODRIF";
			public const string Contocorr = "MG29_CONTOCORR";
			public const string Contocorrprec = "MG29_CONTOCORRPREC";
			public const string Datamandato = "MG29_DATAMANDATO";
			public const string Dataprimascad = "MG29_DATAPRIMASCAD";
			public const string Datarich = "MG29_DATARICH";
			public const string Datarisp = "MG29_DATARISP";
			public const string Dataultimascad = "MG29_DATAULTIMASCAD";
			public const string Descrizione = "MG29_DESCRIZIONE";
			public const string Diniego = "MG29_DINIEGO";
			public const string DittaCg18 = "MG29_DITTA_CG18";
			public const string FlgAllineam = "MG29_FLGALLINEAM";
			public const string FlgDisattivato = "MG29_FLGDISATTIVATO";
			public const string FlgVariato = "MG29_FLGVARIATO";
			public const string Id = "MG29_ID";
			public const string IdmediaCg99 = "MG29_IDMEDIA_CG99";
			public const string Impmaxrata = "MG29_IMPMAXRATA";
			public const string IndIrsottoscr = "MG29_INDIRSOTTOSCR";
			public const string IndStorno = "MG29_INDSTORNO";
			public const string IndStornoprec = "MG29_INDSTORNOPREC";
			public const string IndTipoinc = "MG29_INDTIPOINC";
			public const string IndTiposdd = "MG29_INDTIPOSDD";
			public const string Locsottoscr = "MG29_LOCSOTTOSCR";
			public const string Nrrate = "MG29_NRRATE";
			public const string Nuovabanca = "MG29_NUOVABANCA";
			public const string ProgR = "MG29_PROGR";
			public const string Ragsosottoscr = "MG29_RAGSOSOTTOSCR";
			public const string Ridabi = "MG29_RIDABI";
			public const string Ridabiprec = "MG29_RIDABIPREC";
			public const string Ridcab = "MG29_RIDCAB";
			public const string Ridcabprec = "MG29_RIDCABPREC";
			public const string Ridiban = "MG29_RIDIBAN";
			public const string Ridibanprec = "MG29_RIDIBANPREC";
			public const string TipocfCg44 = "MG29_TIPOCF_CG44";
			public const string Tipologia = "MG29_TIPOLOGIA";
			public const string Tipologiaprec = "MG29_TIPOLOGIAPREC";
		}

		/// <summary>
		/// Holds property names as constants, plus the entity and set names. Only the three
		/// read-through properties and Parent pass these constants to the notification calls. The
		/// other setters pass string literals with the same text, so renaming a property means
		/// updating both the constant and the literal. Parent has no column in
		/// DatabaseInformations.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "CliForRIDMG";
			public const string EntitySetName = "CliForRIDMGSet";
			public const string Bancaallineam = "Bancaallineam";
			public const string Causrich = "Causrich";
			public const string Causrisp = "Causrisp";
			public const string Cfiscsottoscr = "Cfiscsottoscr";
			public const string CliforCg44 = "CliforCg44";
			public const string CodAutoriz = "CodAutoriz";
			public const string CodBicswift = "CodBicswift";
			public const string CodClideb = "CodClideb";
			public const string CodClidebprec = "CodClidebprec";
			public const string CodIndiv = "CodIndiv";
			public const string CodIndivprec = "CodIndivprec";
			public const string CodRif = "CodRif";
			public const string Contocorr = "Contocorr";
			public const string Contocorrprec = "Contocorrprec";
			public const string Datamandato = "Datamandato";
			public const string Dataprimascad = "Dataprimascad";
			public const string Datarich = "Datarich";
			public const string Datarisp = "Datarisp";
			public const string Dataultimascad = "Dataultimascad";
			public const string Descrizione = "Descrizione";
			public const string Diniego = "Diniego";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgAllineam = "FlgAllineam";
			public const string FlgDisattivato = "FlgDisattivato";
			public const string FlgVariato = "FlgVariato";
			public const string Id = "Id";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Impmaxrata = "Impmaxrata";
			public const string IndIrsottoscr = "IndIrsottoscr";
			public const string IndStorno = "IndStorno";
			public const string IndStornoprec = "IndStornoprec";
			public const string IndTipoinc = "IndTipoinc";
			public const string IndTiposdd = "IndTiposdd";
			public const string Locsottoscr = "Locsottoscr";
			public const string Nrrate = "Nrrate";
			public const string Nuovabanca = "Nuovabanca";
			public const string ProgR = "ProgR";
			public const string Ragsosottoscr = "Ragsosottoscr";
			public const string Ridabi = "Ridabi";
			public const string Ridabiprec = "Ridabiprec";
			public const string Ridcab = "Ridcab";
			public const string Ridcabprec = "Ridcabprec";
			public const string Ridiban = "Ridiban";
			public const string Ridibanprec = "Ridibanprec";
			public const string TipocfCg44 = "TipocfCg44";
			public const string Tipologia = "Tipologia";
			public const string Tipologiaprec = "Tipologiaprec";
			public const string Parent = "Parent";
		}

		#endregion

	}
}

/*
 * Holds one analytic account row for the table named in DatabaseInformations, with change
 * notification on every property setter, a child collection of per-language descriptions, a
 * required link to a GruppoContoAnaliticoCI, and a key made of CodicePc01 and Conto. Setting
 * GruppoContoAnaliticoCI copies the group's "Codice" value into CodicePc01, so the group sets the
 * first key part. Reading IdEntityWithDescriptions works that id out from the group's IndTipopdc
 * each time. Setting Descr pushes the new text into DescrizioniLingua along with the current
 * Idprov and IdEntityWithDescriptions. So the group and Idprov should be set before Descr, or the
 * description is written with a null id or a zero Idprov. Equality, hashing and the nested key
 * class all use the same two key fields.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
	using System;
	using System.Xml.Serialization;
	using System.Runtime.Serialization;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	
	/// <summary>
	/// IsReference=true makes the data contract serializer keep object identity, so shared or
	/// cyclic references such as the child collection pointing back to this entity survive a round
	/// trip. MetadataType attaches the validation attributes declared on
	/// ContoAnaliticoCI_Validations.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ContoAnaliticoCI_Validations))]
	public class ContoAnaliticoCI : BaseEntity, IContoAnaliticoContract, IEntityWithTypedKey<ContoAnaliticoCI.ContoAnaliticoCIKey>
	{
		#region Constants

		/// <summary>
		/// The property and relation names as string constants, each equal to the member name it
		/// lists, so callers can refer to members without hand-typed literals.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "ContoAnaliticoCI";
			public const string EntitySetName = "ContoAnaliticoCISet";
		
			//Properties
			public const string Cmcostdriver = "Cmcostdriver";
			public const string Cmindmodello = "Cmindmodello";
			public const string CodEheader = "CodEheader";
			public const string CodicePc01 = "CodicePc01";
			public const string Conto = "Conto";
			public const string Contof = "Contof";
			public const string ContorifPc03 = "ContorifPc03";
			public const string Costostd = "Costostd";
			public const string Descr = "Descr";
			public const string FlgGescosult = "FlgGescosult";
			public const string FlgPartinfra = "FlgPartinfra";
			public const string FlgQuadratura = "FlgQuadratura";
			public const string FlgSchedaauto = "FlgSchedaauto";
			public const string FlgVistotmas = "FlgVistotmas";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string IndFlussitesor = "IndFlussitesor";
			public const string IndFontiusi = "IndFontiusi";
			public const string IndPartecipazione = "IndPartecipazione";
			public const string IndProvcosto = "IndProvcosto";
			public const string IndSegno = "IndSegno";
			public const string IndVarcosto = "IndVarcosto";
			public const string Isanalitico = "Isanalitico";
			public const string Livello1 = "Livello1";
			public const string Livello1f = "Livello1f";
			public const string Livello2 = "Livello2";
			public const string Livello2f = "Livello2f";
			public const string Livello3 = "Livello3";
			public const string Livello3f = "Livello3f";
			public const string Livello4 = "Livello4";
			public const string Livello4f = "Livello4f";
			public const string Livello5 = "Livello5";
			public const string Livello5f = "Livello5f";
			public const string NaturaPc04 = "NaturaPc04";
			public const string Nrlivello = "Nrlivello";
			public const string Parent = "Parent";
			public const string Parentf = "Parentf";
			public const string PdcrifPc03 = "PdcrifPc03";
			public const string Tipocontoci = "Tipocontoci";
			public const string Tipocontoricl = "Tipocontoricl";
			public const string Um = "Um";
			
			//Relations
			public const string DescrizioniLingua = "DescrizioniLingua";
			public const string GruppoContoAnaliticoCI = "GruppoContoAnaliticoCI";
		}
		
		#endregion
		
		#region Fields

		/// <summary>
		/// Backing fields for the properties below. Value-type fields start at 0 until set, so
		/// required decimals such as Idprov read as 0 on a new instance.
		/// </summary>
		private String _cmcostdriver;
		private Decimal _cmindmodello;
		private String _codEheader;
		private Decimal _codicePc01;
		private String _conto;
		private String _contof;
		private String _contorifPc03;
		private Nullable<Decimal> _costostd;
		private String _descr;
		private Decimal _flgGescosult;
		private Decimal _flgPartinfra;
		private Decimal _flgQuadratura;
		private Byte _flgSchedaauto;
		private Decimal _flgVistotmas;
		private Nullable<Int32> _idEntityWithDescriptions;
		private Nullable<Decimal> _idmediaCg99;
		private Decimal _idprov;
		private Decimal _indFlussitesor;
		private Decimal _indFontiusi;
		private Byte _indPartecipazione;
		private Decimal _indProvcosto;
		private Decimal _indSegno;
		private Decimal _indVarcosto;
		private Nullable<Boolean> _isanalitico;
		private String _livello1;
		private String _livello1f;
		private String _livello2;
		private String _livello2f;
		private String _livello3;
		private String _livello3f;
		private String _livello4;
		private String _livello4f;
		private String _livello5;
		private String _livello5f;
		private Nullable<Decimal> _naturaPc04;
		private Nullable<Int16> _nrlivello;
		private String _parent;
		private String _parentf;
		private Nullable<Decimal> _pdcrifPc03;
		private Decimal _tipocontoci;
		private Decimal _tipocontoricl;
		private String _um;
		/// <summary>
		/// Created in the instance constructor and also created on demand by the DescrizioniLingua
		/// getter if it is ever null.
		/// </summary>
		private DescrizioneLinguaCISet _descrizioniLingua;
		
		#endregion
		
		#region Constructors
		
		/// <summary>
		/// Runs once, before the type is first used. It registers the validation metadata with
		/// TypeDescriptor as well, so code that reads attributes through TypeDescriptor sees the
		/// ContoAnaliticoCI_Validations attributes too, not only code that reads
		/// MetadataTypeAttribute.
		/// </summary>
		static ContoAnaliticoCI()
		{
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ContoAnaliticoCI), typeof(ContoAnaliticoCI_Validations)), typeof(ContoAnaliticoCI));
		}
		
		/// <summary>
		/// Assigns through the internal setter rather than the field, so the new collection is
		/// registered with AddChildrenCollection and the change events fire. The field is still
		/// null here, so the equality check never skips the assignment.
		/// </summary>
		public ContoAnaliticoCI()
		{
			this.DescrizioniLingua = new DescrizioneLinguaCISet(this);
		}
		
		#endregion
		
		#region Public Properties

		/// <summary>
		/// Every setter follows the same pattern: Object.Equals skips no-op writes,
		/// OnPropertyChanging runs before the field changes, and OnPropertyChanged runs after it.
		/// For decimals the check compares values, so writing 1.00m over a stored 1m is skipped and
		/// keeps the old scale.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public String Cmcostdriver
		{
			get
			{
				return _cmcostdriver;
			}
			set
			{
				if (!Object.Equals(value, _cmcostdriver))
				{
					OnPropertyChanging("Cmcostdriver");
					_cmcostdriver = value;
					OnPropertyChanged("Cmcostdriver");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public Decimal Cmindmodello
		{
			get
			{
				return _cmindmodello;
			}
			set
			{
				if (!Object.Equals(value, _cmindmodello))
				{
					OnPropertyChanging("Cmindmodello");
					_cmindmodello = value;
					OnPropertyChanged("Cmindmodello");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String CodEheader
		{
			get
			{
				return _codEheader;
			}
			set
			{
				if (!Object.Equals(value, _codEheader))
				{
					OnPropertyChanging("CodEheader");
					_codEheader = value;
					OnPropertyChanged("CodEheader");
				}
			}
		}
		
		/// <summary>
		/// First half of the key, and used by Equals and GetHashCode. The GruppoContoAnaliticoCI
		/// setter overwrites it. Setting it directly does not change or clear the group reference,
		/// so the two can disagree.
		/// </summary>
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(3, 0)]
		public Decimal CodicePc01
		{
			get
			{
				return _codicePc01;
			}
			set
			{
				if (!Object.Equals(value, _codicePc01))
				{
					OnPropertyChanging("CodicePc01");
					_codicePc01 = value;
					OnPropertyChanged("CodicePc01");
				}
			}
		}
		
		/// <summary>
		/// Second half of the key, required, at most 15 characters. Changing it changes
		/// GetHashCode, so an instance already stored in a hash-based collection can no longer be
		/// found there.
		/// </summary>
		[DataMember]
		[Mandatory()]
		[MaxTextLength(15)]
		public String Conto
		{
			get
			{
				return _conto;
			}
			set
			{
				if (!Object.Equals(value, _conto))
				{
					OnPropertyChanging("Conto");
					_conto = value;
					OnPropertyChanged("Conto");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Contof
		{
			get
			{
				return _contof;
			}
			set
			{
				if (!Object.Equals(value, _contof))
				{
					OnPropertyChanging("Contof");
					_contof = value;
					OnPropertyChanged("Contof");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String ContorifPc03
		{
			get
			{
				return _contorifPc03;
			}
			set
			{
				if (!Object.Equals(value, _contorifPc03))
				{
					OnPropertyChanging("ContorifPc03");
					_contorifPc03 = value;
					OnPropertyChanged("ContorifPc03");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(17, 6)]
		public Nullable<Decimal> Costostd
		{
			get
			{
				return _costostd;
			}
			set
			{
				if (!Object.Equals(value, _costostd))
				{
					OnPropertyChanging("Costostd");
					_costostd = value;
					OnPropertyChanged("Costostd");
				}
			}
		}
		
		/// <summary>
		/// Required description, at most 80 characters. Besides the field, the setter also updates
		/// the language description collection.
		/// </summary>
		[DataMember]
		[Mandatory()]
		[MaxTextLength(80)]
		public String Descr
		{
			get
			{
				return _descr;
			}
			// PostSet_Descr runs after the field is written but before OnPropertyChanged. Handlers
			// for the "Descr" change therefore already see DescrizioniLingua updated.
			set
			{
				if (!Object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					PostSet_Descr(value);
					OnPropertyChanged("Descr");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public Decimal FlgGescosult
		{
			get
			{
				return _flgGescosult;
			}
			set
			{
				if (!Object.Equals(value, _flgGescosult))
				{
					OnPropertyChanging("FlgGescosult");
					_flgGescosult = value;
					OnPropertyChanged("FlgGescosult");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public Decimal FlgPartinfra
		{
			get
			{
				return _flgPartinfra;
			}
			set
			{
				if (!Object.Equals(value, _flgPartinfra))
				{
					OnPropertyChanging("FlgPartinfra");
					_flgPartinfra = value;
					OnPropertyChanged("FlgPartinfra");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public Decimal FlgQuadratura
		{
			get
			{
				return _flgQuadratura;
			}
			set
			{
				if (!Object.Equals(value, _flgQuadratura))
				{
					OnPropertyChanging("FlgQuadratura");
					_flgQuadratura = value;
					OnPropertyChanged("FlgQuadratura");
				}
			}
		}
		
		/// <summary>
		/// Stored as Byte, unlike the Decimal Flg* properties, and carries no WellFormedNumber
		/// check.
		/// </summary>
		[DataMember]
		[Mandatory()]
		public Byte FlgSchedaauto
		{
			get
			{
				return _flgSchedaauto;
			}
			set
			{
				if (!Object.Equals(value, _flgSchedaauto))
				{
					OnPropertyChanging("FlgSchedaauto");
					_flgSchedaauto = value;
					OnPropertyChanged("FlgSchedaauto");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public Decimal FlgVistotmas
		{
			get
			{
				return _flgVistotmas;
			}
			set
			{
				if (!Object.Equals(value, _flgVistotmas))
				{
					OnPropertyChanging("FlgVistotmas");
					_flgVistotmas = value;
					OnPropertyChanged("FlgVistotmas");
				}
			}
		}
		
		/// <summary>
		/// Derived value: the getter recomputes the backing field from the group on every read. A
		/// change of group therefore shows up here without this setter running and without a change
		/// notification for this property.
		/// </summary>
		[DataMember]
		public Nullable<Int32> IdEntityWithDescriptions
		{
			get
			{
				// PreGet writes the field directly through ref, so the value returned always
				// reflects the current group, replacing anything stored before.
				PreGet_IdEntityWithDescriptions(ref _idEntityWithDescriptions);
				return _idEntityWithDescriptions;
			}
			// Private, so outside code cannot set it. Its value is overwritten by the getter's
			// recomputation on the next read anyway.
			private set
			{
				if (!Object.Equals(value, _idEntityWithDescriptions))
				{
					OnPropertyChanging("IdEntityWithDescriptions");
					_idEntityWithDescriptions = value;
					OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(12, 0)]
		public Nullable<Decimal> IdmediaCg99
		{
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if (!Object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(18, 0)]
		public Decimal Idprov
		{
			get
			{
				return _idprov;
			}
			set
			{
				if (!Object.Equals(value, _idprov))
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public Decimal IndFlussitesor
		{
			get
			{
				return _indFlussitesor;
			}
			set
			{
				if (!Object.Equals(value, _indFlussitesor))
				{
					OnPropertyChanging("IndFlussitesor");
					_indFlussitesor = value;
					OnPropertyChanged("IndFlussitesor");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public Decimal IndFontiusi
		{
			get
			{
				return _indFontiusi;
			}
			set
			{
				if (!Object.Equals(value, _indFontiusi))
				{
					OnPropertyChanging("IndFontiusi");
					_indFontiusi = value;
					OnPropertyChanged("IndFontiusi");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		public Byte IndPartecipazione
		{
			get
			{
				return _indPartecipazione;
			}
			set
			{
				if (!Object.Equals(value, _indPartecipazione))
				{
					OnPropertyChanging("IndPartecipazione");
					_indPartecipazione = value;
					OnPropertyChanged("IndPartecipazione");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public Decimal IndProvcosto
		{
			get
			{
				return _indProvcosto;
			}
			set
			{
				if (!Object.Equals(value, _indProvcosto))
				{
					OnPropertyChanging("IndProvcosto");
					_indProvcosto = value;
					OnPropertyChanged("IndProvcosto");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public Decimal IndSegno
		{
			get
			{
				return _indSegno;
			}
			set
			{
				if (!Object.Equals(value, _indSegno))
				{
					OnPropertyChanging("IndSegno");
					_indSegno = value;
					OnPropertyChanged("IndSegno");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		public Decimal IndVarcosto
		{
			get
			{
				return _indVarcosto;
			}
			set
			{
				if (!Object.Equals(value, _indVarcosto))
				{
					OnPropertyChanging("IndVarcosto");
					_indVarcosto = value;
					OnPropertyChanged("IndVarcosto");
				}
			}
		}
		
		/// <summary>
		/// Nullable, so three states are possible. Null is distinct from false and compares unequal
		/// to it in the setter.
		/// </summary>
		[DataMember]
		[Flag()]
		public Nullable<Boolean> Isanalitico
		{
			get
			{
				return _isanalitico;
			}
			set
			{
				if (!Object.Equals(value, _isanalitico))
				{
					OnPropertyChanging("Isanalitico");
					_isanalitico = value;
					OnPropertyChanged("Isanalitico");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String Livello1
		{
			get
			{
				return _livello1;
			}
			set
			{
				if (!Object.Equals(value, _livello1))
				{
					OnPropertyChanging("Livello1");
					_livello1 = value;
					OnPropertyChanged("Livello1");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Livello1f
		{
			get
			{
				return _livello1f;
			}
			set
			{
				if (!Object.Equals(value, _livello1f))
				{
					OnPropertyChanging("Livello1f");
					_livello1f = value;
					OnPropertyChanged("Livello1f");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String Livello2
		{
			get
			{
				return _livello2;
			}
			set
			{
				if (!Object.Equals(value, _livello2))
				{
					OnPropertyChanging("Livello2");
					_livello2 = value;
					OnPropertyChanged("Livello2");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Livello2f
		{
			get
			{
				return _livello2f;
			}
			set
			{
				if (!Object.Equals(value, _livello2f))
				{
					OnPropertyChanging("Livello2f");
					_livello2f = value;
					OnPropertyChanged("Livello2f");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String Livello3
		{
			get
			{
				return _livello3;
			}
			set
			{
				if (!Object.Equals(value, _livello3))
				{
					OnPropertyChanging("Livello3");
					_livello3 = value;
					OnPropertyChanged("Livello3");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Livello3f
		{
			get
			{
				return _livello3f;
			}
			set
			{
				if (!Object.Equals(value, _livello3f))
				{
					OnPropertyChanging("Livello3f");
					_livello3f = value;
					OnPropertyChanged("Livello3f");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String Livello4
		{
			get
			{
				return _livello4;
			}
			set
			{
				if (!Object.Equals(value, _livello4))
				{
					OnPropertyChanging("Livello4");
					_livello4 = value;
					OnPropertyChanged("Livello4");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Livello4f
		{
			get
			{
				return _livello4f;
			}
			set
			{
				if (!Object.Equals(value, _livello4f))
				{
					OnPropertyChanging("Livello4f");
					_livello4f = value;
					OnPropertyChanged("Livello4f");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String Livello5
		{
			get
			{
				return _livello5;
			}
			set
			{
				if (!Object.Equals(value, _livello5))
				{
					OnPropertyChanging("Livello5");
					_livello5 = value;
					OnPropertyChanged("Livello5");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Livello5f
		{
			get
			{
				return _livello5f;
			}
			set
			{
				if (!Object.Equals(value, _livello5f))
				{
					OnPropertyChanging("Livello5f");
					_livello5f = value;
					OnPropertyChanged("Livello5f");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(2, 0)]
		public Nullable<Decimal> NaturaPc04
		{
			get
			{
				return _naturaPc04;
			}
			set
			{
				if (!Object.Equals(value, _naturaPc04))
				{
					OnPropertyChanging("NaturaPc04");
					_naturaPc04 = value;
					OnPropertyChanged("NaturaPc04");
				}
			}
		}
		
		[DataMember]
		public Nullable<Int16> Nrlivello
		{
			get
			{
				return _nrlivello;
			}
			set
			{
				if (!Object.Equals(value, _nrlivello))
				{
					OnPropertyChanging("Nrlivello");
					_nrlivello = value;
					OnPropertyChanged("Nrlivello");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(15)]
		public String Parent
		{
			get
			{
				return _parent;
			}
			set
			{
				if (!Object.Equals(value, _parent))
				{
					OnPropertyChanging("Parent");
					_parent = value;
					OnPropertyChanged("Parent");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(19)]
		public String Parentf
		{
			get
			{
				return _parentf;
			}
			set
			{
				if (!Object.Equals(value, _parentf))
				{
					OnPropertyChanging("Parentf");
					_parentf = value;
					OnPropertyChanged("Parentf");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(3, 0)]
		public Nullable<Decimal> PdcrifPc03
		{
			get
			{
				return _pdcrifPc03;
			}
			set
			{
				if (!Object.Equals(value, _pdcrifPc03))
				{
					OnPropertyChanging("PdcrifPc03");
					_pdcrifPc03 = value;
					OnPropertyChanged("PdcrifPc03");
				}
			}
		}
		
		/// <summary>
		/// Beyond the two-digit numeric check, the value must belong to the value range named
		/// "TipologiaContoCI". Tipocontoricl below uses the range "TipologiaContoRiclCI" in the
		/// same way.
		/// </summary>
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		[RangeOfValues(RangeName = "TipologiaContoCI")]
		public Decimal Tipocontoci
		{
			get
			{
				return _tipocontoci;
			}
			set
			{
				if (!Object.Equals(value, _tipocontoci))
				{
					OnPropertyChanging("Tipocontoci");
					_tipocontoci = value;
					OnPropertyChanged("Tipocontoci");
				}
			}
		}
		
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(2, 0)]
		[RangeOfValues(RangeName = "TipologiaContoRiclCI")]
		public Decimal Tipocontoricl
		{
			get
			{
				return _tipocontoricl;
			}
			set
			{
				if (!Object.Equals(value, _tipocontoricl))
				{
					OnPropertyChanging("Tipocontoricl");
					_tipocontoricl = value;
					OnPropertyChanged("Tipocontoricl");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(3)]
		public String Um
		{
			get
			{
				return _um;
			}
			set
			{
				if (!Object.Equals(value, _um))
				{
					OnPropertyChanging("Um");
					_um = value;
					OnPropertyChanged("Um");
				}
			}
		}
		
		/// <summary>
		/// Casts the key object held through IEntityWithKey to this entity's key type. A null key
		/// passes through the cast as null.
		/// </summary>
		public ContoAnaliticoCIKey CurrentKey
		{
			get
			{
				return (ContoAnaliticoCIKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		
		#region Internal Properties
		
		/// <summary>
		/// Marked as an internal multiple relation. Each item is a language description owned by
		/// this account, kept in step with Descr by PostSet_Descr.
		/// </summary>
		[InternalMultipleRelation()]
		[DataMember]
		public DescrizioneLinguaCISet DescrizioniLingua
		{
			get
			{
				// Lazy fallback: if the field is null, a new collection bound to this entity is
				// created and registered as a child, so callers never get null from this getter.
				if (_descrizioniLingua == null)
				{
					_descrizioniLingua = new DescrizioneLinguaCISet(this);
					AddChildrenCollection(_descrizioniLingua);
				}
				
				return _descrizioniLingua;
			}
			// Replacing the collection unregisters the old one before registering the new one, so
			// only the current collection stays registered as a child.
			internal set
			{
				if (!Object.Equals(value, _descrizioniLingua))
				{
					OnPropertyChanging("DescrizioniLingua");
					
					if (_descrizioniLingua != null)
					{
						RemoveChildrenCollection(_descrizioniLingua);
					}
					_descrizioniLingua = value;
					AddChildrenCollection(_descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");
				}
			}
		}

                #endregion
		#region External Relations

		/// <summary>
		/// Required link to the group. Its setter is the normal way CodicePc01 gets its value.
		/// </summary>
		[ExternalRelation()]
		[DataMember]
		[Mandatory()]
		public GruppoContoAnaliticoCI GruppoContoAnaliticoCI
		{
			get
			{
				return _gruppoContoAnaliticoCI;
			}
			set
			{
				if (!Object.Equals(value, _gruppoContoAnaliticoCI))
				{
					OnPropertyChanging("GruppoContoAnaliticoCI");
					_gruppoContoAnaliticoCI = value;
					
					// A non-null group's "Codice" is read by name and cast to Decimal, so that
					// property must hold a boxed Decimal or the cast throws. Because CodicePc01 is
					// set through its property, its own change events fire between the changing
					// and changed events for GruppoContoAnaliticoCI.
					if (value != null)
					{
						CodicePc01 = (Decimal)this.GruppoContoAnaliticoCI.GetPropertyValue("Codice");
					}
					else
					{
						// Clearing the group resets the first key part to 0 rather than keeping
						// the old code.
						CodicePc01 = new Decimal(0);
					}
					OnPropertyChanged("GruppoContoAnaliticoCI");
				}
			}
		}
		
		/// <summary>
		/// Backing field for GruppoContoAnaliticoCI. It is null until a group is assigned or
		/// loaded, and while it is null IdEntityWithDescriptions reads as null.
		/// </summary>
		private GruppoContoAnaliticoCI _gruppoContoAnaliticoCI;
		
		#endregion

		#endregion

		#region Private PostSet, PreGet Methods

		/// <summary>
		/// Maps the group's IndTipopdc, compared by its string form, to a description entity id.
		/// For example, a value whose text is "3" gives 2, and "1" gives 900. A missing group or
		/// any other text gives null. Because the match is on text, a value that prints as "3.0"
		/// does not match "3" and falls to the default.
		/// </summary>
		private void PreGet_IdEntityWithDescriptions(ref Nullable<Int32> value)
		{
			if (this.GruppoContoAnaliticoCI == null)
			{
				value = null;
			}
			else
			{
				switch (this.GruppoContoAnaliticoCI.IndTipopdc.ToString())
				{
				case "1":
					value = 900;
					break;
				case "2":
					value = 901;
					break;
				case "3":
					value = 2;
					break;
				case "4":
					value = 3;
					break;
				default:
					value = null;
					break;
				}
			}
		}
		
		/// <summary>
		/// Passes the values of Idprov and IdEntityWithDescriptions as they are at the moment Descr
		/// is set. IdEntityWithDescriptions is recomputed from the group by its getter here, so the
		/// group should already be assigned.
		/// </summary>
		private void PostSet_Descr(String value)
		{
			DescrizioniLinguaCIHelper.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, false);
		}
		
		#endregion

		#region Public Methods

		/// <summary>
		/// Sets the group relation from its key alone, by passing the relation name and key to
		/// LoadExternal, without needing a group instance.
		/// </summary>
		public void SetExternal_GruppoContoAnaliticoCI_FromKey(GruppoContoAnaliticoCI.GruppoContoAnaliticoCIKey externalKey)
		{
			this.LoadExternal("GruppoContoAnaliticoCI", externalKey);
		}
		
		/// <summary>
		/// Entities are equal when the base check passes, both key fields match, the added-item
		/// check passes and, if this instance implements ICanExtendEntityEquals, the extension
		/// agrees. Descriptive fields such as Descr play no part.
		/// </summary>
		public override bool Equals(object obj)
		{ 
			if (!base.Equals(obj))
			{
				return false;
			}
			
			var other = (ContoAnaliticoCI)obj;
			
			// Object.Equals handles a null Conto on either side: two nulls count as equal, and
			// null against text does not.
			if (!Object.Equals(this.CodicePc01, other.CodicePc01)
			       || !Object.Equals(this.Conto, other.Conto))
			{
			    return false;
			}
			
			if (!this.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}
			
			// Optional hook: only an instance that also implements ICanExtendEntityEquals gets
			// extra comparison. Otherwise the key match decides.
			var canExtendEquals = this as ICanExtendEntityEquals<ContoAnaliticoCI>;
			
			if (canExtendEquals == null)
			{
			    return true;
			}
			
			return canExtendEquals.ExtendEquals(other);
		}
		
		/// <summary>
		/// Hashes only the key fields, XOR-ed together, with 0 used for a null Conto. This matches
		/// Equals, which requires both fields to match, so equal entities hash alike. The extension
		/// hash is mixed in only when Equals also uses the extension.
		/// </summary>
		public override int GetHashCode()
		{
			int fullHash = this.CodicePc01.GetHashCode()
			       ^ (this.Conto != null ? this.Conto.GetHashCode() : 0);
			
			var canExtendEquals = this as ICanExtendEntityEquals<ContoAnaliticoCI>;
			
			if (canExtendEquals == null)
			{
				return fullHash;
			}
			
			return (fullHash ^ canExtendEquals.ExtendGetHashCode());
		}
		
		/// <summary>
		/// Null-safe equality: two nulls are equal, a null left side against a non-null right side
		/// is not, and otherwise the left side's Equals decides. The casts to object avoid calling
		/// this operator recursively.
		/// </summary>
		public static bool operator ==(ContoAnaliticoCI obj, ContoAnaliticoCI other)
		{
			if (((object)obj) != null)
			{
				return obj.Equals(other);
			}
			else
			{
				return ((object)other == null);
			}
		}
		
		/// <summary>
		/// Defined as the negation of == so that the two operators can never disagree.
		/// </summary>
		public static bool operator !=(ContoAnaliticoCI obj, ContoAnaliticoCI other)
		{
			return !(obj == other);
		}
		 
		/// <summary>
		/// Creates an empty key that is not bound to any entity, so its parts live in the key's own
		/// fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new ContoAnaliticoCIKey();
		}
		
		/// <summary>
		/// Creates a key from the given entity, which must be a ContoAnaliticoCI or the cast
		/// throws.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new ContoAnaliticoCIKey((ContoAnaliticoCI)currentEntity);
		}
		
		/// <summary>
		/// A key that is either bound or free. With an EntityOwner, getters read the live entity
		/// values and setters write through to the entity. Without one, it keeps its own copies of
		/// CodicePc01 and Conto.
		/// </summary>
		[DataContract(IsReference = true)]
		public class ContoAnaliticoCIKey : BaseKey
		{
			#region Fields
			
			[DataMember]
			public Decimal CodicePc01
			{
				get
				{
					// For example, if the owner's CodicePc01 later changes from 5 to 7, this
					// getter returns 7 and not the value stored when the key was built.
					return (this.EntityOwner != null) ? ((ContoAnaliticoCI)this.EntityOwner).CodicePc01 : _codicePc01;
				}
				// The local copy is always written, even when the key is bound. The write to the
				// owning entity goes through the entity's setter and so raises its change events.
				set
				{
					_codicePc01 = value;
					
					if (this.EntityOwner != null)
					{
						((ContoAnaliticoCI)this.EntityOwner).CodicePc01 = value;
					}
				}
			}
			
			[DataMember]
			public String Conto
			{
				get
				{
					return (this.EntityOwner != null) ? ((ContoAnaliticoCI)this.EntityOwner).Conto : _conto;
				}
				set
				{
					_conto = value;
					
					if (this.EntityOwner != null)
					{
						((ContoAnaliticoCI)this.EntityOwner).Conto = value;
					}
				}
			}

			/// <summary>
			/// Used for reads only when the key has no owner. A bound key still writes them but
			/// never reads them.
			/// </summary>
			private Decimal _codicePc01;
			private String _conto;
			
			#endregion
			
			#region Constructors
			
			public ContoAnaliticoCIKey()
				: base()
			{
			}
			
			public ContoAnaliticoCIKey(ContoAnaliticoCI currentEntity)
				: base(currentEntity)
			{
			}
			
			#endregion
		}
		
		#endregion
		
		#region Database Informations 
		
		/// <summary>
		/// Table and column names for persistence, one column per stored property.
		/// IdEntityWithDescriptions and the relations have no entry here. The group link is stored
		/// through the CodicePc01 column.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "PC03_ANAGPDC";
			public const string Cmcostdriver = "PC03_CMCOSTDRIVER";
		
			public const string Cmindmodello = "PC03_CMINDMODELLO";
		
			public const string CodEheader = "PC03_CODEHEADER";
		
			public const string CodicePc01 = "PC03_CODICE_PC01";
		
			public const string Conto = "PC03_CONTO";
		
			public const string Contof = "PC03_CONTOF";
		
			public const string ContorifPc03 = "PC03_CONTORIF_PC03";
		
			public const string Costostd = "PC03_COSTOSTD";
		
			public const string Descr = "PC03_DESCR";
		
			public const string FlgGescosult = "PC03_FLGGESCOSULT";
		
			public const string FlgPartinfra = "PC03_FLGPARTINFRA";
		
			public const string FlgQuadratura = "PC03_FLGQUADRATURA";
		
			public const string FlgSchedaauto = "PC03_FLGSCHEDAAUTO";
		
			public const string FlgVistotmas = "PC03_FLGVISTOTMAS";
		
			public const string IdmediaCg99 = "PC03_IDMEDIA_CG99";
		
			public const string Idprov = "PC03_IDPROV";
		
			public const string IndFlussitesor = "PC03_INDFLUSSITESOR";
		
			public const string IndFontiusi = "PC03_INDFONTIUSI";
		
			public const string IndPartecipazione = "PC03_INDPARTECIPAZIONE";
		
			public const string IndProvcosto = "PC03_INDPROVCOSTO";
		
			public const string IndSegno = "PC03_INDSEGNO";
		
			public const string IndVarcosto = "PC03_INDVARCOSTO";
		
			public const string Isanalitico = "PC03_ISANALITICO";
		
			public const string Livello1 = "PC03_LIVELLO1";
		
			public const string Livello1f = "PC03_LIVELLO1F";
		
			public const string Livello2 = "PC03_LIVELLO2";
		
			public const string Livello2f = "PC03_LIVELLO2F";
		
			public const string Livello3 = "PC03_LIVELLO3";
		
			public const string Livello3f = "PC03_LIVELLO3F";
		
			public const string Livello4 = "PC03_LIVELLO4";
		
			public const string Livello4f = "PC03_LIVELLO4F";
		
			public const string Livello5 = "PC03_LIVELLO5";
		
			public const string Livello5f = "PC03_LIVELLO5F";
		
			public const string NaturaPc04 = "PC03_NATURA_PC04";
		
			public const string Nrlivello = "PC03_NRLIVELLO";
		
			public const string Parent = "PC03_PARENT";
		
			public const string Parentf = "PC03_PARENTF";
		
			public const string PdcrifPc03 = "PC03_PDCRIF_PC03";
		
			public const string Tipocontoci = "PC03_TIPOCONTOCI";
		
			public const string Tipocontoricl = "PC03_TIPOCONTORICL";
		
			public const string Um = "PC03_UM";
		}
		
		#endregion
	}
}

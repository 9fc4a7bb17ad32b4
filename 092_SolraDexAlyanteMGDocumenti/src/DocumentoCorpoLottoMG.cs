/*
 * Models one row of the DO52_DOCCORPOLOT table as an entity with change-notifying properties, a
 * five-part key, a parent DocumentoCorpoMG and links to two external entities. Three key parts,
 * DittaCg18, NumregCo99 and ProgRiga, are read live from the parent while one is attached and fall
 * back to local fields otherwise; attaching a parent also copies them into those fields. Setting
 * AnagraficaLotto or ParametroMovimentazioneLotto copies values from the linked entity into the
 * matching local members, and clearing the link resets them. The nested key class forwards reads
 * and writes to its owning entity when it has one, and Equals and GetHashCode are built on the
 * same five members as the key.
 */
using System;
using SolraDex.Common.Exceptions;
using SolraDex.Common.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel;
using SolraDex.AlyCE.DomainModel.Services;
using SolraDex.AlyCE.DomainModel.Migration;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// UM: Lotto che movimenta il magazzino, discende da righe documenti aventi articolo gestito a lotti
	/// </summary>
	[DataContract(IsReference=true), MetadataType(typeof(DocumentoCorpoLottoMG_Validations))]
	public partial class DocumentoCorpoLottoMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoLottoMG.DocumentoCorpoLottoMGKey>
	{


		/// <summary>
		/// Maps each persisted member to its column name; each constant here has a same-named
		/// counterpart in Informations.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "DO52_DOCCORPOLOT";

			public const string CausmagMg51 = "DO52_CAUSMAG_MG51";
			public const string CliforCg44 = "DO52_CLIFOR_CG44";
			public const string CodArtMg66 = "DO52_CODART_MG66";
			public const string CodArtpfMg66 = "DO52_CODARTPF_MG66";
			public const string CodBagnomat = "DO52_CODBAGNOMAT";
			public const string CodConfezMg96 = "DO52_CODCONFEZ_MG96";
			public const string CodDepMg58 = "DO52_CODDEP_MG58";
			public const string CodLottoMg4g = "DO52_CODLOTTO_MG4G";
			public const string CodLottopfMg4g = "DO52_CODLOTTOPF_MG4G";
			public const string CodPallets = "DO52_CODPALLETS";
			public const string CodProgPd14 = "DO52_CODPROG_PD14";
			public const string CodSscc = "DO52_CODSSCC";
			public const string DittaCg18 = "DO52_DITTA_CG18";
			public const string FlgNonpiuev = "DO52_FLGNONPIUEV";
			public const string IdmediaCg99 = "DO52_IDMEDIA_CG99";
			public const string Note = "DO52_NOTE";
			public const string NumregCo99 = "DO52_NUMREG_CO99";
			public const string NumregrifCo99 = "DO52_NUMREGRIF_CO99";
			public const string OpzioneMg5e = "DO52_OPZIONE_MG5E";
			public const string OpzionepfMg5e = "DO52_OPZIONEPF_MG5E";
			public const string Prog = "DO52_PROG";
			public const string ProgMg4f = "DO52_PROG_MG4F";
			public const string ProgRifDo52 = "DO52_PROGRIF_DO52";
			public const string ProgRiga = "DO52_PROGRIGA";
			public const string ProgRigarifDo30 = "DO52_PROGRIGARIF_DO30";
			public const string Qta1 = "DO52_QTA1";
			public const string Qta1cons = "DO52_QTA1CONS";
			public const string Qta2 = "DO52_QTA2";
			public const string Qta2cons = "DO52_QTA2CONS";
			public const string Scadenza = "DO52_SCADENZA";
			public const string Sernum = "DO52_SERNUM";
			public const string SotprogPd14 = "DO52_SOTPROG_PD14";
			public const string TipocfCg44 = "DO52_TIPOCF_CG44";
			public const string UbicazcollMg97 = "DO52_UBICAZCOLL_MG97";
			public const string UbicazMg97 = "DO52_UBICAZ_MG97";


		} // class DatabaseInformations

		/// <summary>
		/// Holds the member names passed to OnPropertyChanging, OnPropertyChanged and LoadExternal;
		/// each value equals the name of the property it stands for, so renaming a property without
		/// its constant would send the old name.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "DocumentoCorpoLottoMG";
			public const string EntitySetName = "DocumentoCorpoLottoMGSet";

			public const string CausmagMg51 = "CausmagMg51";
			public const string CliforCg44 = "CliforCg44";
			public const string CodArtMg66 = "CodArtMg66";
			public const string CodArtpfMg66 = "CodArtpfMg66";
			public const string CodBagnomat = "CodBagnomat";
			public const string CodConfezMg96 = "CodConfezMg96";
			public const string CodDepMg58 = "CodDepMg58";
			public const string CodLottoMg4g = "CodLottoMg4g";
			public const string CodLottopfMg4g = "CodLottopfMg4g";
			public const string CodPallets = "CodPallets";
			public const string CodProgPd14 = "CodProgPd14";
			public const string CodSscc = "CodSscc";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgNonpiuev = "FlgNonpiuev";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Note = "Note";
			public const string NumregCo99 = "NumregCo99";
			public const string NumregrifCo99 = "NumregrifCo99";
			public const string OpzioneMg5e = "OpzioneMg5e";
			public const string OpzionepfMg5e = "OpzionepfMg5e";
			public const string Prog = "Prog";
			public const string ProgMg4f = "ProgMg4f";
			public const string ProgRifDo52 = "ProgRifDo52";
			public const string ProgRiga = "ProgRiga";
			public const string ProgRigarifDo30 = "ProgRigarifDo30";
			public const string Qta1 = "Qta1";
			public const string Qta1cons = "Qta1cons";
			public const string Qta2 = "Qta2";
			public const string Qta2cons = "Qta2cons";
			public const string Scadenza = "Scadenza";
			public const string Sernum = "Sernum";
			public const string SotprogPd14 = "SotprogPd14";
			public const string TipocfCg44 = "TipocfCg44";
			public const string UbicazcollMg97 = "UbicazcollMg97";
			public const string UbicazMg97 = "UbicazMg97";

			/// <summary>
			/// These three name relations rather than columns and have no counterpart in
			/// DatabaseInformations.
			/// </summary>
			public const string Parent = "Parent";
			public const string AnagraficaLotto = "AnagraficaLotto";
			public const string ParametroMovimentazioneLotto = "ParametroMovimentazioneLotto";


		} // class Informations

		/// <summary>
		/// Registra i metadati di validazione dell'entità
		/// </summary>
		static DocumentoCorpoLottoMG()
		{
			// Registers DocumentoCorpoLottoMG_Validations as the metadata source for this type, so
			// TypeDescriptor-based readers also see the attributes declared there; as a static
			// constructor it runs once, before the type is first used.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoLottoMG), typeof(DocumentoCorpoLottoMG_Validations)), typeof(DocumentoCorpoLottoMG));
		}

		/// <summary>
		/// Costruttore nuova entità
		/// </summary>
		public DocumentoCorpoLottoMG()
		{
			// A new entity starts with Prog at 1 rather than the default 0; the other key parts
			// stay at their defaults (0 or null) until a parent, a relation or a key setter fills
			// them.
			_prog = 1;
		}

		/// <summary>
		/// Nome dell'attributo: CAUSMAG_MG51, Length = 4, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(4, 0)]
		public decimal? CausmagMg51
		{
			get { return _causmagMg51; }
			set
			{
				// The comparison goes through object.Equals on boxed values, so decimals equal in
				// value but not in scale, such as 4 and 4.0, count as unchanged: no notification
				// fires and the field keeps its old scale. Two nulls are also unchanged. Every
				// setter in this class uses this same test.
				if (!object.Equals(value, _causmagMg51))
				{
					// Changing is raised before the field is written and Changed after, so
					// handlers of the first read the old value through the getter and handlers of
					// the second the new one.
					OnPropertyChanging(Informations.CausmagMg51);
					this._causmagMg51 = value;
					OnPropertyChanged(Informations.CausmagMg51);
				}
			}
		}
		private decimal? _causmagMg51;

		/// <summary>
		/// Nome dell'attributo: CLIFOR_CG44, Length = 8, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(8, 0)]
		public decimal? CliforCg44
		{
			get { return _cliforCg44; }
			set
			{
				if (!object.Equals(value, _cliforCg44))
				{
					OnPropertyChanging(Informations.CliforCg44);
					this._cliforCg44 = value;
					OnPropertyChanged(Informations.CliforCg44);
				}
			}
		}
		private decimal? _cliforCg44;

		/// <summary>
		/// Nome dell'attributo: CODART_MG66, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		internal string CodArtMg66
		{
			get { return _codArtMg66; }
			// Private setter: in this class it is written only by the AnagraficaLotto setter,
			// together with CodLottoMg4g and OpzioneMg5e.
			private set
			{
				if (!object.Equals(value, _codArtMg66))
				{
					OnPropertyChanging(Informations.CodArtMg66);
					this._codArtMg66 = value;
					OnPropertyChanged(Informations.CodArtMg66);
				}
			}
		}
		private string _codArtMg66;

		/// <summary>
		/// Nome dell'attributo: CODARTPF_MG66, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string CodArtpfMg66
		{
			get { return _codArtpfMg66; }
			set
			{
				if (!object.Equals(value, _codArtpfMg66))
				{
					OnPropertyChanging(Informations.CodArtpfMg66);
					this._codArtpfMg66 = value;
					OnPropertyChanged(Informations.CodArtpfMg66);
				}
			}
		}
		private string _codArtpfMg66;

		/// <summary>
		/// Nome dell'attributo: CODBAGNOMAT, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string CodBagnomat
		{
			get { return _codBagnomat; }
			set
			{
				if (!object.Equals(value, _codBagnomat))
				{
					OnPropertyChanging(Informations.CodBagnomat);
					this._codBagnomat = value;
					OnPropertyChanged(Informations.CodBagnomat);
				}
			}
		}
		private string _codBagnomat;

		/// <summary>
		/// Nome dell'attributo: CODCONFEZ_MG96, Length = 12
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(12)]
		public string CodConfezMg96
		{
			get { return _codConfezMg96; }
			set
			{
				if (!object.Equals(value, _codConfezMg96))
				{
					OnPropertyChanging(Informations.CodConfezMg96);
					this._codConfezMg96 = value;
					OnPropertyChanged(Informations.CodConfezMg96);
				}
			}
		}
		private string _codConfezMg96;

		/// <summary>
		/// Nome dell'attributo: CODDEP_MG58, Length = 2
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(2)]
		public string CodDepMg58
		{
			get { return _codDepMg58; }
			set
			{
				if (!object.Equals(value, _codDepMg58))
				{
					OnPropertyChanging(Informations.CodDepMg58);
					this._codDepMg58 = value;
					OnPropertyChanged(Informations.CodDepMg58);
				}
			}
		}
		private string _codDepMg58;

		/// <summary>
		/// Nome dell'attributo: CODLOTTO_MG4G, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		internal string CodLottoMg4g
		{
			get { return _codLottoMg4g; }
			// Written only from AnagraficaLotto, from that entity's CodLotto property.
			private set
			{
				if (!object.Equals(value, _codLottoMg4g))
				{
					OnPropertyChanging(Informations.CodLottoMg4g);
					this._codLottoMg4g = value;
					OnPropertyChanged(Informations.CodLottoMg4g);
				}
			}
		}
		private string _codLottoMg4g;

		/// <summary>
		/// Nome dell'attributo: CODLOTTOPF_MG4G, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string CodLottopfMg4g
		{
			get { return _codLottopfMg4g; }
			set
			{
				if (!object.Equals(value, _codLottopfMg4g))
				{
					OnPropertyChanging(Informations.CodLottopfMg4g);
					this._codLottopfMg4g = value;
					OnPropertyChanged(Informations.CodLottopfMg4g);
				}
			}
		}
		private string _codLottopfMg4g;

		/// <summary>
		/// Nome dell'attributo: CODPALLETS, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string CodPallets
		{
			get { return _codPallets; }
			set
			{
				if (!object.Equals(value, _codPallets))
				{
					OnPropertyChanging(Informations.CodPallets);
					this._codPallets = value;
					OnPropertyChanged(Informations.CodPallets);
				}
			}
		}
		private string _codPallets;

		/// <summary>
		/// Nome dell'attributo: CODPROG_PD14, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string CodProgPd14
		{
			get { return _codProgPd14; }
			set
			{
				if (!object.Equals(value, _codProgPd14))
				{
					OnPropertyChanging(Informations.CodProgPd14);
					this._codProgPd14 = value;
					OnPropertyChanged(Informations.CodProgPd14);
				}
			}
		}
		private string _codProgPd14;

		/// <summary>
		/// Nome dell'attributo: CODSSCC, Length = 18
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(18)]
		public string CodSscc
		{
			get { return _codSscc; }
			set
			{
				if (!object.Equals(value, _codSscc))
				{
					OnPropertyChanging(Informations.CodSscc);
					this._codSscc = value;
					OnPropertyChanged(Informations.CodSscc);
				}
			}
		}
		private string _codSscc;

		/// <summary>
		/// Nome dell'attributo: DITTA_CG18, Length = 5, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(5, 0)]
		[Mandatory()]
		internal decimal DittaCg18
		{
			get
			{
				// While a parent is attached, every read comes from the parent's Ditta property
				// and the local field is ignored; the result is unboxed to decimal, so a null from
				// GetPropertyValue throws NullReferenceException and a value of another type
				// throws InvalidCastException.
				if (this.Parent != null)
				{
					object value = ((DocumentoCorpoMG)this.Parent).GetPropertyValue("Ditta");
					return ((decimal)value);
				}
				// Without a parent, the field holds either a value set directly or the copy taken
				// when a parent was attached, since detaching does not clear it.
				return _dittaCg18;
			}
			private set
			{
				// Only a detached entity raises notifications and pushes the value into
				// CurrentKey. The key setter writes back into this property, but _dittaCg18
				// already equals value by then, so the re-entrant call takes the else branch and
				// the loop ends after one step; writing the field before the key is what makes it
				// end.
				if (!object.Equals(value, _dittaCg18) && this.Parent == null)
				{
					OnPropertyChanging(Informations.DittaCg18);
					this._dittaCg18 = value;
					this.CurrentKey.DittaCg18 = value;
					OnPropertyChanged(Informations.DittaCg18);
				}
				else
				{
					// Reached for an unchanged value or whenever a parent is attached: the field
					// is updated with no notification, which is how the Parent setter stores its
					// copy quietly.
					this._dittaCg18 = value;
				}
			}
		}
		private decimal _dittaCg18;

		/// <summary>
		/// Nome dell'attributo: FLGNONPIUEV, Length = 0, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		[Flag()]
		public decimal FlgNonpiuev
		{
			get { return _flgNonpiuev; }
			set
			{
				if (!object.Equals(value, _flgNonpiuev))
				{
					OnPropertyChanging(Informations.FlgNonpiuev);
					this._flgNonpiuev = value;
					OnPropertyChanged(Informations.FlgNonpiuev);
				}
			}
		}
		private decimal _flgNonpiuev;

		/// <summary>
		/// Nome dell'attributo: IDMEDIA_CG99, Length = 12, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
			{
				if (!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging(Informations.IdmediaCg99);
					this._idmediaCg99 = value;
					OnPropertyChanged(Informations.IdmediaCg99);
				}
			}
		}
		private decimal? _idmediaCg99;

		/// <summary>
		/// Nome dell'attributo: NOTE, Length = 240
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(240)]
		public string Note
		{
			get { return _note; }
			set
			{
				if (!object.Equals(value, _note))
				{
					OnPropertyChanging(Informations.Note);
					this._note = value;
					OnPropertyChanged(Informations.Note);
				}
			}
		}
		private string _note;

		/// <summary>
		/// Nome dell'attributo: NUMREG_CO99, Length = 12
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(12)]
		[Mandatory()]
		internal string NumregCo99
		{
			get
			{
				// Same scheme as DittaCg18, reading the parent's NumReg; the string cast accepts
				// null, so a missing value reads as null instead of throwing.
				if (this.Parent != null)
				{
					object value = ((DocumentoCorpoMG)this.Parent).GetPropertyValue("NumReg");
					return ((string)value);
				}
				return _numregCo99;
			}
			private set
			{
				// Same rule as DittaCg18: notify and update the key only when detached, with the
				// re-entry from CurrentKey ending in the else branch.
				if (!object.Equals(value, _numregCo99) && this.Parent == null)
				{
					OnPropertyChanging(Informations.NumregCo99);
					this._numregCo99 = value;
					this.CurrentKey.NumregCo99 = value;
					OnPropertyChanged(Informations.NumregCo99);
				}
				else
				{
					this._numregCo99 = value;
				}
			}
		}
		private string _numregCo99;

		/// <summary>
		/// Nome dell'attributo: NUMREGRIF_CO99, Length = 12
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(12)]
		public string NumregrifCo99
		{
			get { return _numregrifCo99; }
			set
			{
				if (!object.Equals(value, _numregrifCo99))
				{
					OnPropertyChanging(Informations.NumregrifCo99);
					this._numregrifCo99 = value;
					OnPropertyChanged(Informations.NumregrifCo99);
				}
			}
		}
		private string _numregrifCo99;

		/// <summary>
		/// Nome dell'attributo: OPZIONE_MG5E, Length = 20
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(20)]
		internal string OpzioneMg5e
		{
			get { return _opzioneMg5e; }
			// Written only from AnagraficaLotto, from that entity's OpzioneMg5e property.
			private set
			{
				if (!object.Equals(value, _opzioneMg5e))
				{
					OnPropertyChanging(Informations.OpzioneMg5e);
					this._opzioneMg5e = value;
					OnPropertyChanged(Informations.OpzioneMg5e);
				}
			}
		}
		private string _opzioneMg5e;

		/// <summary>
		/// Nome dell'attributo: OPZIONEPF_MG5E, Length = 20
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(20)]
		public string OpzionepfMg5e
		{
			get { return _opzionepfMg5e; }
			set
			{
				if (!object.Equals(value, _opzionepfMg5e))
				{
					OnPropertyChanging(Informations.OpzionepfMg5e);
					this._opzionepfMg5e = value;
					OnPropertyChanged(Informations.OpzionepfMg5e);
				}
			}
		}
		private string _opzionepfMg5e;

		/// <summary>
		/// Nome dell'attributo: PROG, Length = 5, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(5, 0)]
		[Mandatory()]
		public decimal Prog
		{
			// Prog is a key part, but its setter neither looks at Parent nor touches CurrentKey;
			// the key reads it through its owner instead.
			get { return _prog; }
			set
			{
				if (!object.Equals(value, _prog))
				{
					OnPropertyChanging(Informations.Prog);
					this._prog = value;
					OnPropertyChanged(Informations.Prog);
				}
			}
		}
		private decimal _prog;

		/// <summary>
		/// Nome dell'attributo: PROG_MG4F, Length = 5, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal ProgMg4f
		{
			// Also a key part, set either directly here or by ParametroMovimentazioneLotto; a
			// direct write leaves that relation as it was.
			get { return _progMg4f; }
			set
			{
				if (!object.Equals(value, _progMg4f))
				{
					OnPropertyChanging(Informations.ProgMg4f);
					this._progMg4f = value;
					OnPropertyChanged(Informations.ProgMg4f);
				}
			}
		}
		private decimal _progMg4f;

		/// <summary>
		/// Nome dell'attributo: PROGRIF_DO52, Length = 5, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(5, 0)]
		public decimal? ProgRifDo52
		{
			get { return _progRifDo52; }
			set
			{
				if (!object.Equals(value, _progRifDo52))
				{
					OnPropertyChanging(Informations.ProgRifDo52);
					this._progRifDo52 = value;
					OnPropertyChanged(Informations.ProgRifDo52);
				}
			}
		}
		private decimal? _progRifDo52;

		/// <summary>
		/// Nome dell'attributo: PROGRIGA, Length = 6, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(6, 0)]
		[Mandatory()]
		internal decimal ProgRiga
		{
			get
			{
				// Reads the parent's property named ProgrRiga, not ProgRiga; like DittaCg18 the
				// value is unboxed, so a null there throws.
				if (this.Parent != null)
				{
					object value = ((DocumentoCorpoMG)this.Parent).GetPropertyValue("ProgrRiga");
					return ((decimal)value);
				}
				return _progRiga;
			}
			private set
			{
				// Same notify-and-key rule as DittaCg18, ending in the silent branch while a
				// parent is attached.
				if (!object.Equals(value, _progRiga) && this.Parent == null)
				{
					OnPropertyChanging(Informations.ProgRiga);
					this._progRiga = value;
					this.CurrentKey.ProgRiga = value;
					OnPropertyChanged(Informations.ProgRiga);
				}
				else
				{
					this._progRiga = value;
				}
			}
		}
		private decimal _progRiga;

		/// <summary>
		/// Nome dell'attributo: PROGRIGARIF_DO30, Length = 6, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(6, 0)]
		public decimal? ProgRigarifDo30
		{
			get { return _progRigarifDo30; }
			set
			{
				if (!object.Equals(value, _progRigarifDo30))
				{
					OnPropertyChanging(Informations.ProgRigarifDo30);
					this._progRigarifDo30 = value;
					OnPropertyChanged(Informations.ProgRigarifDo30);
				}
			}
		}
		private decimal? _progRigarifDo30;

		/// <summary>
		/// Nome dell'attributo: QTA1, Length = 14, Precision = 3
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(14, 3)]
		public decimal? Qta1
		{
			// The quantity members are nullable, so null and 0 are distinct values here and
			// switching between them counts as a change.
			get { return _qta1; }
			set
			{
				if (!object.Equals(value, _qta1))
				{
					OnPropertyChanging(Informations.Qta1);
					this._qta1 = value;
					OnPropertyChanged(Informations.Qta1);
				}
			}
		}
		private decimal? _qta1;

		/// <summary>
		/// Nome dell'attributo: QTA1CONS, Length = 14, Precision = 3
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(14, 3)]
		public decimal? Qta1cons
		{
			get { return _qta1cons; }
			set
			{
				if (!object.Equals(value, _qta1cons))
				{
					OnPropertyChanging(Informations.Qta1cons);
					this._qta1cons = value;
					OnPropertyChanged(Informations.Qta1cons);
				}
			}
		}
		private decimal? _qta1cons;

		/// <summary>
		/// Nome dell'attributo: QTA2, Length = 14, Precision = 3
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(14, 3)]
		public decimal? Qta2
		{
			get { return _qta2; }
			set
			{
				if (!object.Equals(value, _qta2))
				{
					OnPropertyChanging(Informations.Qta2);
					this._qta2 = value;
					OnPropertyChanged(Informations.Qta2);
				}
			}
		}
		private decimal? _qta2;

		/// <summary>
		/// Nome dell'attributo: QTA2CONS, Length = 14, Precision = 3
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(14, 3)]
		public decimal? Qta2cons
		{
			get { return _qta2cons; }
			set
			{
				if (!object.Equals(value, _qta2cons))
				{
					OnPropertyChanging(Informations.Qta2cons);
					this._qta2cons = value;
					OnPropertyChanged(Informations.Qta2cons);
				}
			}
		}
		private decimal? _qta2cons;

		/// <summary>
		/// Nome dell'attributo: SCADENZA, Length = 8, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		public DateTime? Scadenza
		{
			// This member carries no format attribute; DateTime equality compares ticks only, so
			// two values that differ only in Kind count as unchanged.
			get { return _scadenza; }
			set
			{
				if (!object.Equals(value, _scadenza))
				{
					OnPropertyChanging(Informations.Scadenza);
					this._scadenza = value;
					OnPropertyChanged(Informations.Scadenza);
				}
			}
		}
		private DateTime? _scadenza;

		/// <summary>
		/// Nome dell'attributo: SERNUM, Length = 25
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(25)]
		public string Sernum
		{
			get { return _sernum; }
			set
			{
				if (!object.Equals(value, _sernum))
				{
					OnPropertyChanging(Informations.Sernum);
					this._sernum = value;
					OnPropertyChanged(Informations.Sernum);
				}
			}
		}
		private string _sernum;

		/// <summary>
		/// Nome dell'attributo: SOTPROG_PD14, Length = 4, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(4, 0)]
		public decimal? SotprogPd14
		{
			get { return _sotprogPd14; }
			set
			{
				if (!object.Equals(value, _sotprogPd14))
				{
					OnPropertyChanging(Informations.SotprogPd14);
					this._sotprogPd14 = value;
					OnPropertyChanged(Informations.SotprogPd14);
				}
			}
		}
		private decimal? _sotprogPd14;

		/// <summary>
		/// Nome dell'attributo: TIPOCF_CG44, Length = 1, Precision = 0
		/// </summary>
		[DataMemberAttribute()]
		[WellFormedNumber(1, 0)]
		public decimal? TipocfCg44
		{
			get { return _tipocfCg44; }
			set
			{
				if (!object.Equals(value, _tipocfCg44))
				{
					OnPropertyChanging(Informations.TipocfCg44);
					this._tipocfCg44 = value;
					OnPropertyChanged(Informations.TipocfCg44);
				}
			}
		}
		private decimal? _tipocfCg44;

		/// <summary>
		/// Nome dell'attributo: UBICAZCOLL_MG97, Length = 14
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(14)]
		public string UbicazcollMg97
		{
			get { return _ubicazcollMg97; }
			set
			{
				if (!object.Equals(value, _ubicazcollMg97))
				{
					OnPropertyChanging(Informations.UbicazcollMg97);
					this._ubicazcollMg97 = value;
					OnPropertyChanged(Informations.UbicazcollMg97);
				}
			}
		}
		private string _ubicazcollMg97;

		/// <summary>
		/// Nome dell'attributo: UBICAZ_MG97, Length = 14
		/// </summary>
		[DataMemberAttribute()]
		[MaxTextLength(14)]
		public string UbicazMg97
		{
			get { return _ubicazMg97; }
			set
			{
				if (!object.Equals(value, _ubicazMg97))
				{
					OnPropertyChanging(Informations.UbicazMg97);
					this._ubicazMg97 = value;
					OnPropertyChanged(Informations.UbicazMg97);
				}
			}
		}
		private string _ubicazMg97;

		/// <summary>
		/// Restituisce il valore della chiave corrente dell'entita' corrente
		/// </summary>
		public new DocumentoCorpoLottoMGKey CurrentKey
		{
			get
			{
				// Hides the base CurrentKey with the typed key; the cast throws
				// InvalidCastException if the base returns a key of another type.
				return (DocumentoCorpoLottoMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}

		/// <summary>
		/// Parent relazione composizione (IsParent = True)
		/// </summary>
		[DataMemberAttribute()]
		public DocumentoCorpoMG Parent
		{
			// The parent lives in IEntity.ParentEntity; the as-cast yields null when that holds
			// another entity type, and then the three parent-derived members fall back to their
			// own fields.
			get { return ((IEntity)this).ParentEntity as DocumentoCorpoMG; }
			internal set
			{
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging(Informations.Parent);
					((IEntity)this).ParentEntity = value;
					// On attach, the parent's three values are copied into the local fields.
					// Parent is already set here, so each private setter takes its silent branch:
					// no notifications for those members and no key update, while the key still
					// sees the values through its owner. Detaching with null leaves these copies
					// in place.
					if (value != null)
					{
						// Ditta and ProgrRiga are unboxed to decimal, so a null from the parent
						// for either throws and leaves ParentEntity already changed.
						this.DittaCg18 = (decimal)((DocumentoCorpoMG)this.Parent).GetPropertyValue("Ditta");
						this.NumregCo99 = (string)((DocumentoCorpoMG)this.Parent).GetPropertyValue("NumReg");
						this.ProgRiga = (decimal)((DocumentoCorpoMG)this.Parent).GetPropertyValue("ProgrRiga");
					}

					// Raised only after the copies, so handlers already see the new key values.
					OnPropertyChanged(Informations.Parent);

				}
			}
		}

		private AnagraficaLottoMG _anagraficaLotto;
		/// <summary>
		/// External property for key member: CODART_MG66
		/// Keep consistent CODARTMG66 property on changes(risoluzione associazioni inversa mancante)
		/// MO0106: Anagrafica del lotto
		/// </summary>
		[DataMemberAttribute(), ExternalRelation()]
		public AnagraficaLottoMG AnagraficaLotto
		{
			get { return _anagraficaLotto; }
			set
			{
				if (!object.Equals(value, _anagraficaLotto))
				{
					OnPropertyChanging(Informations.AnagraficaLotto);
					// The field is written before the copies, so handlers of the nested
					// CodArtMg66, CodLottoMg4g and OpzioneMg5e notifications already see the new
					// lot.
					_anagraficaLotto = value;
					// A linked lot supplies its CodArtMg66, CodLotto and OpzioneMg5e; clearing the
					// link sets all three to null. Each value goes through a string cast, so a
					// null property on the lot is accepted.
					if (value != null)
					{
						this.CodArtMg66 = (string)value.GetPropertyValue("CodArtMg66");
						this.CodLottoMg4g = (string)value.GetPropertyValue("CodLotto");
						this.OpzioneMg5e = (string)value.GetPropertyValue("OpzioneMg5e");
					}
					else
					{
						this.CodArtMg66 = null;
						this.CodLottoMg4g = null;
						this.OpzioneMg5e = null;
					}
					OnPropertyChanged(Informations.AnagraficaLotto);
				}
			}
		}

		private ParametroMovimentazioneLottoMG _parametroMovimentazioneLotto;
		/// <summary>
		/// External property for key member: PROG_MG4F
		/// Keep consistent PROGMG4F property on changes(risoluzione associazioni inversa mancante)
		/// MO0007: Parametri movimentazione Lotto
		/// </summary>
		[DataMemberAttribute(), Mandatory(), ExternalRelation()]
		public ParametroMovimentazioneLottoMG ParametroMovimentazioneLotto
		{
			get { return _parametroMovimentazioneLotto; }
			set
			{
				if (!object.Equals(value, _parametroMovimentazioneLotto))
				{
					OnPropertyChanging(Informations.ParametroMovimentazioneLotto);
					_parametroMovimentazioneLotto = value;
					// Copies the linked parameters' Prog into ProgMg4f; the value is unboxed to
					// decimal, so a null Prog throws. Clearing the link sets ProgMg4f to 0, the
					// same value a new entity has.
					if (value != null)
					{
						this.ProgMg4f = (decimal)value.GetPropertyValue("Prog");
					}
					else
					{
						this.ProgMg4f = 0;
					}
					OnPropertyChanged(Informations.ParametroMovimentazioneLotto);
				}
			}
		}

		/// <summary>
		/// Collega l'entità AnagraficaLottoMG all'entità DocumentoCorpoLottoMG tramite la relazione in base alla chiave indicata.
		/// </summary>
		public void SetExternal_AnagraficaLotto_FromKey(AnagraficaLottoMG.AnagraficaLottoMGKey externalKey)
		{
			// Hands the work to LoadExternal with the AnagraficaLotto relation name and the given
			// key; this method neither checks the key nor assigns the property itself.
			this.LoadExternal(Informations.AnagraficaLotto, externalKey);
		}

		/// <summary>
		/// Collega l'entità ParametroMovimentazioneLottoMG all'entità DocumentoCorpoLottoMG tramite la relazione in base alla chiave indicata.
		/// </summary>
		public void SetExternal_ParametroMovimentazioneLotto_FromKey(ParametroMovimentazioneLottoMG.ParametroMovimentazioneLottoMGKey externalKey)
		{
			// Same as above for the ParametroMovimentazioneLotto relation.
			this.LoadExternal(Informations.ParametroMovimentazioneLotto, externalKey);
		}

		/// <summary>
		/// Metodo abilitato per ProductCustomizationBuilder per definire come testare l'uguaglianza.
		/// </summary>
		/// <param name="obj">Entità da verificare</param>
		/// <returns>True se sono uguali</returns>
		public override bool Equals(object obj)
		{
			// base.Equals decides first; obj is cast only when it returns true, and the cast
			// throws InvalidCastException if obj is not a DocumentoCorpoLottoMG.
			if (!base.Equals(obj))
			{
				return false;
			}

			DocumentoCorpoLottoMG other = (DocumentoCorpoLottoMG)obj;

			// Compares the five members that make up DocumentoCorpoLottoMGKey. Three come from the
			// parent when one is attached, so two rows under parents with equal Ditta, NumReg and
			// ProgrRiga, and with equal Prog and ProgMg4f, pass this step even if all their other
			// fields differ.
			if (!object.Equals(this.DittaCg18, other.DittaCg18) ||
				!object.Equals(this.NumregCo99, other.NumregCo99) ||
				!object.Equals(this.Prog, other.Prog) ||
				!object.Equals(this.ProgMg4f, other.ProgMg4f) ||
				!object.Equals(this.ProgRiga, other.ProgRiga))
			{
				return false;
			}
			// Next comes the base class's check for added items, then an optional
			// ICanExtendEntityEquals implementation; without one, passing the checks above means
			// equal.
			if (!this.CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}

			ICanExtendEntityEquals<DocumentoCorpoLottoMG> equalsExtension = this as ICanExtendEntityEquals<DocumentoCorpoLottoMG>;
			return equalsExtension == null ? true : equalsExtension.ExtendEquals(other);
		}

		/// <summary>
		/// Metodo abilitato per ProductCustomizationBuilder per definire come testare l'uguaglianza.
		/// </summary>
		public override int GetHashCode()
		{
			int result;
			unchecked
			{
				// XOR of the five key hashes, with a null NumregCo99 counting as 0. Equal terms
				// cancel: with Prog = 3 and ProgMg4f = 3 their hashes XOR to 0, leaving only the
				// other three. The result follows the key members, so it changes when they or the
				// parent's values change.
				result = (
				DittaCg18.GetHashCode() ^
				(NumregCo99 != null ? NumregCo99.GetHashCode() : 0) ^
				Prog.GetHashCode() ^
				ProgMg4f.GetHashCode() ^
				ProgRiga.GetHashCode());
				ICanExtendEntityEquals<DocumentoCorpoLottoMG> equalsExtension = this as ICanExtendEntityEquals<DocumentoCorpoLottoMG>;
				// An extension's hash is folded in with the same XOR, matching its part in Equals.
				return equalsExtension == null ? result : result ^ equalsExtension.ExtendGetHashCode();
			}
		}

		/// <summary>
		/// Override operatore == per test di uguaglianza
		/// </summary>
		/// <param name="obj">Entita' da verificare</param>
		/// <param name="other">Entita' di confronto</param>
		/// <returns>True se sono uguali</returns> 
		public static bool operator ==(DocumentoCorpoLottoMG obj, DocumentoCorpoLottoMG other)
		{
			// A null left operand equals only a null right one; otherwise the result is whatever
			// Equals returns, including for a null right operand.
			return object.ReferenceEquals(obj, null) ? object.ReferenceEquals(other, null) : obj.Equals(other);
		}

		public static bool operator !=(DocumentoCorpoLottoMG obj, DocumentoCorpoLottoMG other)
		{
			// Defined as the negation of ==, so the two operators always agree.
			return !(obj == other);
		}

		/// <summary>
		/// Metodo per la creazione manuale della chiave dell'entità DocumentoCorpoLottoMG
		/// </summary>
		public override IEntityKey CreateKey()
		{
			// A key built without an entity; its properties use their own fields whenever
			// EntityOwner is null.
			return new DocumentoCorpoLottoMGKey();
		}

		/// <summary>
		/// Metodo per la creazione manuale della chiave dell'entità DocumentoCorpoLottoMG
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The cast throws InvalidCastException when currentEntity is another entity type; null
			// passes the cast and reaches the key constructor as null.
			return new DocumentoCorpoLottoMGKey((DocumentoCorpoLottoMG)currentEntity);
		}

		/// <summary>
		/// Chiave primaria dell'entità 
		/// </summary>
		[DataContract(IsReference=true)]
		public class DocumentoCorpoLottoMGKey : BaseKey
		{
			/// <summary>
			/// Costruttore nuova chiave
			/// </summary>
			public DocumentoCorpoLottoMGKey()
			{
			}

			/// <summary>
			/// Costruttore nuova chiave collegata ad una entità
			/// </summary>
			/// <param name="currentEntity">L'entità alla quale la chiave è riferita</param>
			public DocumentoCorpoLottoMGKey(DocumentoCorpoLottoMG currentEntity)
				: base(currentEntity)
			{
			}

			/// <summary>
			/// Every key member follows one rule: with an EntityOwner the getter reads the entity
			/// and the setter writes both its own field and the entity; without one only the field
			/// is used. The entity setters it calls may be private, which a nested class is allowed
			/// to reach.
			/// </summary>
			[DataMemberAttribute()]
			public decimal DittaCg18
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoLottoMG)EntityOwner).DittaCg18;
					// The local field is read only while EntityOwner is null; when owned it is
					// written but ignored.
					return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					// Called from the entity's setter, this write finds the field already equal
					// and goes silent. Called from outside while the entity has a parent, it lands
					// silently in the entity's field and the getter keeps returning the parent's
					// Ditta, so the change stays invisible until the parent is removed.
					if (this.EntityOwner != null)
						((DocumentoCorpoLottoMG)EntityOwner).DittaCg18 = value;
				}
			}
			private decimal _dittaCg18;

			[DataMemberAttribute()]
			public string NumregCo99
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoLottoMG)EntityOwner).NumregCo99;
					return _numregCo99;
				}
				set
				{
					_numregCo99 = value;
					// Same loop as DittaCg18: the entity's NumregCo99 setter ends in its silent
					// branch on re-entry or while a parent is attached.
					if (this.EntityOwner != null)
						((DocumentoCorpoLottoMG)EntityOwner).NumregCo99 = value;
				}
			}
			private string _numregCo99;

			[DataMemberAttribute()]
			public decimal Prog
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoLottoMG)EntityOwner).Prog;
					return _prog;
				}
				set
				{
					_prog = value;
					// The entity's Prog setter notifies regardless of Parent, so a key edit on an
					// owned key raises Changing and Changed on the entity.
					if (this.EntityOwner != null)
						((DocumentoCorpoLottoMG)EntityOwner).Prog = value;
				}
			}
			private decimal _prog;

			[DataMemberAttribute()]
			public decimal ProgMg4f
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoLottoMG)EntityOwner).ProgMg4f;
					return _progMg4f;
				}
				set
				{
					_progMg4f = value;
					// Updates the entity's ProgMg4f with notifications but does not change its
					// ParametroMovimentazioneLotto link.
					if (this.EntityOwner != null)
						((DocumentoCorpoLottoMG)EntityOwner).ProgMg4f = value;
				}
			}
			private decimal _progMg4f;

			[DataMemberAttribute()]
			public decimal ProgRiga
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoCorpoLottoMG)EntityOwner).ProgRiga;
					return _progRiga;
				}
				set
				{
					_progRiga = value;
					// Same behaviour as DittaCg18: while a parent is attached the write is silent
					// and reads still return the parent's ProgrRiga.
					if (this.EntityOwner != null)
						((DocumentoCorpoLottoMG)EntityOwner).ProgRiga = value;
				}
			}
			private decimal _progRiga;
		}
	}
}

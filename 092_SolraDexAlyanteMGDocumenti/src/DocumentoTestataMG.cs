// The header of a warehouse, sales or purchase document (DO11_DOCTESTATA), root of the document
// aggregate: its lines, totals, accompanying data, order, accruals and project data, agents,
// commissions, extended and custom data and referenced documents are its children; the document
// type of the company, the customer or supplier, the bank, VAT code, payment terms, warehouse,
// branch and currency are its external relations. Written in the generated pattern of the other
// MG_Documenti entities from the columns its biz (076) and web module (104) use.
#pragma warning disable 1591
namespace SolraDex.Alyante.MG_Documenti
{
	using System;
	using System.Collections.Generic;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;
	using SolraDex.Alyante.CO_Extendibility;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.MG_TabelleModulo;

	[MetadataType(typeof(DocumentoTestataMG_Validations))]
	[DataContract(IsReference = true)]
	public class DocumentoTestataMG : BaseEntity, IEntityWithTypedKey<DocumentoTestataMG.DocumentoTestataMGKey>, IWithStatoAttuale, IWithPubblicazioneAttuale
	{
		static DocumentoTestataMG()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoTestataMG), typeof(DocumentoTestataMG_Validations)), typeof(DocumentoTestataMG));
		}

		public DocumentoTestataMG()
		{
			// A new document gets its own guid, which its status and publication share.
			_do11Guid = System.Guid.NewGuid();
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public decimal Ditta
		{
			get { return _ditta; }
			set
			{
				if (!Object.Equals(value, _ditta))
				{
					OnPropertyChanging("Ditta");
					_ditta = value;
					OnPropertyChanged("Ditta");
				}
			}
		}
		private decimal _ditta;

		[DataMember]
		public string NumReg
		{
			get { return _numReg; }
			set
			{
				if (!Object.Equals(value, _numReg))
				{
					OnPropertyChanging("NumReg");
					_numReg = value;
					OnPropertyChanged("NumReg");
				}
			}
		}
		private string _numReg;

		[DataMember]
		public System.Guid Do11Guid
		{
			get { return _do11Guid; }
			set
			{
				if (!Object.Equals(value, _do11Guid))
				{
					OnPropertyChanging("Do11Guid");
					_do11Guid = value;
					OnPropertyChanged("Do11Guid");
				}
			}
		}
		private System.Guid _do11Guid;

		[DataMember]
		public string DocumMg36
		{
			get { return _documMg36; }
			set
			{
				if (!Object.Equals(value, _documMg36))
				{
					OnPropertyChanging("DocumMg36");
					_documMg36 = value;
					OnPropertyChanged("DocumMg36");
				}
			}
		}
		private string _documMg36;

		[DataMember]
		public System.DateTime Datareg
		{
			get { return _datareg; }
			set
			{
				if (!Object.Equals(value, _datareg))
				{
					OnPropertyChanging("Datareg");
					_datareg = value;
					OnPropertyChanged("Datareg");
				}
			}
		}
		private System.DateTime _datareg;

		[DataMember]
		public System.DateTime Datadoc
		{
			get { return _datadoc; }
			set
			{
				if (!Object.Equals(value, _datadoc))
				{
					OnPropertyChanging("Datadoc");
					_datadoc = value;
					OnPropertyChanged("Datadoc");
				}
			}
		}
		private System.DateTime _datadoc;

		[DataMember]
		public string Sezdoc
		{
			get { return _sezdoc; }
			set
			{
				if (!Object.Equals(value, _sezdoc))
				{
					OnPropertyChanging("Sezdoc");
					_sezdoc = value;
					OnPropertyChanged("Sezdoc");
				}
			}
		}
		private string _sezdoc;

		[DataMember]
		public decimal Numdoc
		{
			get { return _numdoc; }
			set
			{
				if (!Object.Equals(value, _numdoc))
				{
					OnPropertyChanging("Numdoc");
					_numdoc = value;
					OnPropertyChanged("Numdoc");
				}
			}
		}
		private decimal _numdoc;

		[DataMember]
		public decimal Annodoc
		{
			get { return _annodoc; }
			set
			{
				if (!Object.Equals(value, _annodoc))
				{
					OnPropertyChanging("Annodoc");
					_annodoc = value;
					OnPropertyChanged("Annodoc");
				}
			}
		}
		private decimal _annodoc;

		[DataMember]
		public decimal? Tipodoc
		{
			get { return _tipodoc; }
			set
			{
				if (!Object.Equals(value, _tipodoc))
				{
					OnPropertyChanging("Tipodoc");
					_tipodoc = value;
					OnPropertyChanged("Tipodoc");
				}
			}
		}
		private decimal? _tipodoc;

		[DataMember]
		public decimal? Stipodoc
		{
			get { return _stipodoc; }
			set
			{
				if (!Object.Equals(value, _stipodoc))
				{
					OnPropertyChanging("Stipodoc");
					_stipodoc = value;
					OnPropertyChanged("Stipodoc");
				}
			}
		}
		private decimal? _stipodoc;

		[DataMember]
		public decimal? Tipodocnumeraz
		{
			get { return _tipodocnumeraz; }
			set
			{
				if (!Object.Equals(value, _tipodocnumeraz))
				{
					OnPropertyChanging("Tipodocnumeraz");
					_tipodocnumeraz = value;
					OnPropertyChanged("Tipodocnumeraz");
				}
			}
		}
		private decimal? _tipodocnumeraz;

		[DataMember]
		public decimal? DittacfCg44
		{
			get { return _dittacfCg44; }
			set
			{
				if (!Object.Equals(value, _dittacfCg44))
				{
					OnPropertyChanging("DittacfCg44");
					_dittacfCg44 = value;
					OnPropertyChanged("DittacfCg44");
				}
			}
		}
		private decimal? _dittacfCg44;

		[DataMember]
		public decimal? TipocfCg44
		{
			get { return _tipocfCg44; }
			set
			{
				if (!Object.Equals(value, _tipocfCg44))
				{
					OnPropertyChanging("TipocfCg44");
					_tipocfCg44 = value;
					OnPropertyChanged("TipocfCg44");
				}
			}
		}
		private decimal? _tipocfCg44;

		[DataMember]
		public decimal? CliforCg44
		{
			get { return _cliforCg44; }
			set
			{
				if (!Object.Equals(value, _cliforCg44))
				{
					OnPropertyChanging("CliforCg44");
					_cliforCg44 = value;
					OnPropertyChanged("CliforCg44");
				}
			}
		}
		private decimal? _cliforCg44;

		[DataMember]
		public decimal? Cliforfatt
		{
			get { return _cliforfatt; }
			set
			{
				if (!Object.Equals(value, _cliforfatt))
				{
					OnPropertyChanging("Cliforfatt");
					_cliforfatt = value;
					OnPropertyChanged("Cliforfatt");
				}
			}
		}
		private decimal? _cliforfatt;

		[DataMember]
		public string Clifordest
		{
			get { return _clifordest; }
			set
			{
				if (!Object.Equals(value, _clifordest))
				{
					OnPropertyChanging("Clifordest");
					_clifordest = value;
					OnPropertyChanged("Clifordest");
				}
			}
		}
		private string _clifordest;

		[DataMember]
		public int? AnagblCg16
		{
			get { return _anagblCg16; }
			set
			{
				if (!Object.Equals(value, _anagblCg16))
				{
					OnPropertyChanging("AnagblCg16");
					_anagblCg16 = value;
					OnPropertyChanged("AnagblCg16");
				}
			}
		}
		private int? _anagblCg16;

		[DataMember]
		public decimal? Annopart
		{
			get { return _annopart; }
			set
			{
				if (!Object.Equals(value, _annopart))
				{
					OnPropertyChanging("Annopart");
					_annopart = value;
					OnPropertyChanged("Annopart");
				}
			}
		}
		private decimal? _annopart;

		[DataMember]
		public string Sezpart
		{
			get { return _sezpart; }
			set
			{
				if (!Object.Equals(value, _sezpart))
				{
					OnPropertyChanging("Sezpart");
					_sezpart = value;
					OnPropertyChanged("Sezpart");
				}
			}
		}
		private string _sezpart;

		[DataMember]
		public decimal? Numpart
		{
			get { return _numpart; }
			set
			{
				if (!Object.Equals(value, _numpart))
				{
					OnPropertyChanging("Numpart");
					_numpart = value;
					OnPropertyChanged("Numpart");
				}
			}
		}
		private decimal? _numpart;

		[DataMember]
		public decimal? BancaCg12
		{
			get { return _bancaCg12; }
			set
			{
				if (!Object.Equals(value, _bancaCg12))
				{
					OnPropertyChanging("BancaCg12");
					_bancaCg12 = value;
					OnPropertyChanged("BancaCg12");
				}
			}
		}
		private decimal? _bancaCg12;

		[DataMember]
		public decimal? CodcabCg13
		{
			get { return _codcabCg13; }
			set
			{
				if (!Object.Equals(value, _codcabCg13))
				{
					OnPropertyChanging("CodcabCg13");
					_codcabCg13 = value;
					OnPropertyChanged("CodcabCg13");
				}
			}
		}
		private decimal? _codcabCg13;

		[DataMember]
		public decimal? ProgrEf08
		{
			get { return _progrEf08; }
			set
			{
				if (!Object.Equals(value, _progrEf08))
				{
					OnPropertyChanging("ProgrEf08");
					_progrEf08 = value;
					OnPropertyChanged("ProgrEf08");
				}
			}
		}
		private decimal? _progrEf08;

		[DataMember]
		public string CodpagCg62
		{
			get { return _codpagCg62; }
			set
			{
				if (!Object.Equals(value, _codpagCg62))
				{
					OnPropertyChanging("CodpagCg62");
					_codpagCg62 = value;
					OnPropertyChanged("CodpagCg62");
				}
			}
		}
		private string _codpagCg62;

		[DataMember]
		public string CodivaCg28
		{
			get { return _codivaCg28; }
			set
			{
				if (!Object.Equals(value, _codivaCg28))
				{
					OnPropertyChanging("CodivaCg28");
					_codivaCg28 = value;
					OnPropertyChanged("CodivaCg28");
				}
			}
		}
		private string _codivaCg28;

		[DataMember]
		public string ValutaCg08
		{
			get { return _valutaCg08; }
			set
			{
				if (!Object.Equals(value, _valutaCg08))
				{
					OnPropertyChanging("ValutaCg08");
					_valutaCg08 = value;
					OnPropertyChanged("ValutaCg08");
				}
			}
		}
		private string _valutaCg08;

		[DataMember]
		public decimal? Cambio
		{
			get { return _cambio; }
			set
			{
				if (!Object.Equals(value, _cambio))
				{
					OnPropertyChanging("Cambio");
					_cambio = value;
					OnPropertyChanged("Cambio");
				}
			}
		}
		private decimal? _cambio;

		[DataMember]
		public System.DateTime? Datacambio
		{
			get { return _datacambio; }
			set
			{
				if (!Object.Equals(value, _datacambio))
				{
					OnPropertyChanging("Datacambio");
					_datacambio = value;
					OnPropertyChanged("Datacambio");
				}
			}
		}
		private System.DateTime? _datacambio;

		[DataMember]
		public decimal? CausmagMg51
		{
			get { return _causmagMg51; }
			set
			{
				if (!Object.Equals(value, _causmagMg51))
				{
					OnPropertyChanging("CausmagMg51");
					_causmagMg51 = value;
					OnPropertyChanged("CausmagMg51");
				}
			}
		}
		private decimal? _causmagMg51;

		[DataMember]
		public decimal? CauprestCg15
		{
			get { return _cauprestCg15; }
			set
			{
				if (!Object.Equals(value, _cauprestCg15))
				{
					OnPropertyChanging("CauprestCg15");
					_cauprestCg15 = value;
					OnPropertyChanged("CauprestCg15");
				}
			}
		}
		private decimal? _cauprestCg15;

		[DataMember]
		public string Coddep
		{
			get { return _coddep; }
			set
			{
				if (!Object.Equals(value, _coddep))
				{
					OnPropertyChanging("Coddep");
					_coddep = value;
					OnPropertyChanged("Coddep");
				}
			}
		}
		private string _coddep;

		[DataMember]
		public string Coddepcol
		{
			get { return _coddepcol; }
			set
			{
				if (!Object.Equals(value, _coddepcol))
				{
					OnPropertyChanging("Coddepcol");
					_coddepcol = value;
					OnPropertyChanged("Coddepcol");
				}
			}
		}
		private string _coddepcol;

		[DataMember]
		public decimal CodsedeCg31
		{
			get { return _codsedeCg31; }
			set
			{
				if (!Object.Equals(value, _codsedeCg31))
				{
					OnPropertyChanging("CodsedeCg31");
					_codsedeCg31 = value;
					OnPropertyChanged("CodsedeCg31");
				}
			}
		}
		private decimal _codsedeCg31;

		[DataMember]
		public string Cig
		{
			get { return _cig; }
			set
			{
				if (!Object.Equals(value, _cig))
				{
					OnPropertyChanging("Cig");
					_cig = value;
					OnPropertyChanged("Cig");
				}
			}
		}
		private string _cig;

		[DataMember]
		public string Cup
		{
			get { return _cup; }
			set
			{
				if (!Object.Equals(value, _cup))
				{
					OnPropertyChanging("Cup");
					_cup = value;
					OnPropertyChanged("Cup");
				}
			}
		}
		private string _cup;

		[DataMember]
		public decimal? CodanagcontatCo11
		{
			get { return _codanagcontatCo11; }
			set
			{
				if (!Object.Equals(value, _codanagcontatCo11))
				{
					OnPropertyChanging("CodanagcontatCo11");
					_codanagcontatCo11 = value;
					OnPropertyChanged("CodanagcontatCo11");
				}
			}
		}
		private decimal? _codanagcontatCo11;

		[DataMember]
		public string CodbloccoMg25
		{
			get { return _codbloccoMg25; }
			set
			{
				if (!Object.Equals(value, _codbloccoMg25))
				{
					OnPropertyChanging("CodbloccoMg25");
					_codbloccoMg25 = value;
					OnPropertyChanged("CodbloccoMg25");
				}
			}
		}
		private string _codbloccoMg25;

		[DataMember]
		public decimal? CoddestcontatCo12
		{
			get { return _coddestcontatCo12; }
			set
			{
				if (!Object.Equals(value, _coddestcontatCo12))
				{
					OnPropertyChanging("CoddestcontatCo12");
					_coddestcontatCo12 = value;
					OnPropertyChanged("CoddestcontatCo12");
				}
			}
		}
		private decimal? _coddestcontatCo12;

		[DataMember]
		public string CodlineaPd01
		{
			get { return _codlineaPd01; }
			set
			{
				if (!Object.Equals(value, _codlineaPd01))
				{
					OnPropertyChanging("CodlineaPd01");
					_codlineaPd01 = value;
					OnPropertyChanged("CodlineaPd01");
				}
			}
		}
		private string _codlineaPd01;

		[DataMember]
		public string CodnotrasfDo28
		{
			get { return _codnotrasfDo28; }
			set
			{
				if (!Object.Equals(value, _codnotrasfDo28))
				{
					OnPropertyChanging("CodnotrasfDo28");
					_codnotrasfDo28 = value;
					OnPropertyChanged("CodnotrasfDo28");
				}
			}
		}
		private string _codnotrasfDo28;

		[DataMember]
		public string CodragMg24
		{
			get { return _codragMg24; }
			set
			{
				if (!Object.Equals(value, _codragMg24))
				{
					OnPropertyChanging("CodragMg24");
					_codragMg24 = value;
					OnPropertyChanged("CodragMg24");
				}
			}
		}
		private string _codragMg24;

		[DataMember]
		public string CodrepPd07
		{
			get { return _codrepPd07; }
			set
			{
				if (!Object.Equals(value, _codrepPd07))
				{
					OnPropertyChanging("CodrepPd07");
					_codrepPd07 = value;
					OnPropertyChanged("CodrepPd07");
				}
			}
		}
		private string _codrepPd07;

		[DataMember]
		public System.DateTime? Datafinevalid
		{
			get { return _datafinevalid; }
			set
			{
				if (!Object.Equals(value, _datafinevalid))
				{
					OnPropertyChanging("Datafinevalid");
					_datafinevalid = value;
					OnPropertyChanged("Datafinevalid");
				}
			}
		}
		private System.DateTime? _datafinevalid;

		[DataMember]
		public System.DateTime? Datainiziopag
		{
			get { return _datainiziopag; }
			set
			{
				if (!Object.Equals(value, _datainiziopag))
				{
					OnPropertyChanging("Datainiziopag");
					_datainiziopag = value;
					OnPropertyChanged("Datainiziopag");
				}
			}
		}
		private System.DateTime? _datainiziopag;

		[DataMember]
		public System.DateTime? Dataplafond
		{
			get { return _dataplafond; }
			set
			{
				if (!Object.Equals(value, _dataplafond))
				{
					OnPropertyChanging("Dataplafond");
					_dataplafond = value;
					OnPropertyChanged("Dataplafond");
				}
			}
		}
		private System.DateTime? _dataplafond;

		[DataMember]
		public System.DateTime? Datatrasfcv
		{
			get { return _datatrasfcv; }
			set
			{
				if (!Object.Equals(value, _datatrasfcv))
				{
					OnPropertyChanging("Datatrasfcv");
					_datatrasfcv = value;
					OnPropertyChanged("Datatrasfcv");
				}
			}
		}
		private System.DateTime? _datatrasfcv;

		[DataMember]
		public string Descraggcont
		{
			get { return _descraggcont; }
			set
			{
				if (!Object.Equals(value, _descraggcont))
				{
					OnPropertyChanging("Descraggcont");
					_descraggcont = value;
					OnPropertyChanged("Descraggcont");
				}
			}
		}
		private string _descraggcont;

		[DataMember]
		public int FlgArrl96
		{
			get { return _flgArrl96; }
			set
			{
				if (!Object.Equals(value, _flgArrl96))
				{
					OnPropertyChanging("FlgArrl96");
					_flgArrl96 = value;
					OnPropertyChanged("FlgArrl96");
				}
			}
		}
		private int _flgArrl96;

		[DataMember]
		public int FlgClifat
		{
			get { return _flgClifat; }
			set
			{
				if (!Object.Equals(value, _flgClifat))
				{
					OnPropertyChanging("FlgClifat");
					_flgClifat = value;
					OnPropertyChanged("FlgClifat");
				}
			}
		}
		private int _flgClifat;

		[DataMember]
		public int FlgContivar
		{
			get { return _flgContivar; }
			set
			{
				if (!Object.Equals(value, _flgContivar))
				{
					OnPropertyChanging("FlgContivar");
					_flgContivar = value;
					OnPropertyChanged("FlgContivar");
				}
			}
		}
		private int _flgContivar;

		[DataMember]
		public int FlgDaconsolid
		{
			get { return _flgDaconsolid; }
			set
			{
				if (!Object.Equals(value, _flgDaconsolid))
				{
					OnPropertyChanging("FlgDaconsolid");
					_flgDaconsolid = value;
					OnPropertyChanged("FlgDaconsolid");
				}
			}
		}
		private int _flgDaconsolid;

		[DataMember]
		public int FlgDaticlfat
		{
			get { return _flgDaticlfat; }
			set
			{
				if (!Object.Equals(value, _flgDaticlfat))
				{
					OnPropertyChanging("FlgDaticlfat");
					_flgDaticlfat = value;
					OnPropertyChanged("FlgDaticlfat");
				}
			}
		}
		private int _flgDaticlfat;

		[DataMember]
		public int FlgDavistare
		{
			get { return _flgDavistare; }
			set
			{
				if (!Object.Equals(value, _flgDavistare))
				{
					OnPropertyChanging("FlgDavistare");
					_flgDavistare = value;
					OnPropertyChanged("FlgDavistare");
				}
			}
		}
		private int _flgDavistare;

		[DataMember]
		public int FlgDefpiede
		{
			get { return _flgDefpiede; }
			set
			{
				if (!Object.Equals(value, _flgDefpiede))
				{
					OnPropertyChanging("FlgDefpiede");
					_flgDefpiede = value;
					OnPropertyChanged("FlgDefpiede");
				}
			}
		}
		private int _flgDefpiede;

		[DataMember]
		public int FlgDocbis
		{
			get { return _flgDocbis; }
			set
			{
				if (!Object.Equals(value, _flgDocbis))
				{
					OnPropertyChanging("FlgDocbis");
					_flgDocbis = value;
					OnPropertyChanged("FlgDocbis");
				}
			}
		}
		private int _flgDocbis;

		[DataMember]
		public int FlgDocsospeso
		{
			get { return _flgDocsospeso; }
			set
			{
				if (!Object.Equals(value, _flgDocsospeso))
				{
					OnPropertyChanging("FlgDocsospeso");
					_flgDocsospeso = value;
					OnPropertyChanged("FlgDocsospeso");
				}
			}
		}
		private int _flgDocsospeso;

		[DataMember]
		public int FlgDocstamp
		{
			get { return _flgDocstamp; }
			set
			{
				if (!Object.Equals(value, _flgDocstamp))
				{
					OnPropertyChanging("FlgDocstamp");
					_flgDocstamp = value;
					OnPropertyChanged("FlgDocstamp");
				}
			}
		}
		private int _flgDocstamp;

		[DataMember]
		public int FlgEsclbollies
		{
			get { return _flgEsclbollies; }
			set
			{
				if (!Object.Equals(value, _flgEsclbollies))
				{
					OnPropertyChanging("FlgEsclbollies");
					_flgEsclbollies = value;
					OnPropertyChanged("FlgEsclbollies");
				}
			}
		}
		private int _flgEsclbollies;

		[DataMember]
		public int FlgEst
		{
			get { return _flgEst; }
			set
			{
				if (!Object.Equals(value, _flgEst))
				{
					OnPropertyChanging("FlgEst");
					_flgEst = value;
					OnPropertyChanged("FlgEst");
				}
			}
		}
		private int _flgEst;

		[DataMember]
		public int FlgEstratto
		{
			get { return _flgEstratto; }
			set
			{
				if (!Object.Equals(value, _flgEstratto))
				{
					OnPropertyChanging("FlgEstratto");
					_flgEstratto = value;
					OnPropertyChanged("FlgEstratto");
				}
			}
		}
		private int _flgEstratto;

		[DataMember]
		public int FlgEvasval
		{
			get { return _flgEvasval; }
			set
			{
				if (!Object.Equals(value, _flgEvasval))
				{
					OnPropertyChanging("FlgEvasval");
					_flgEvasval = value;
					OnPropertyChanged("FlgEvasval");
				}
			}
		}
		private int _flgEvasval;

		[DataMember]
		public int FlgMonetacon
		{
			get { return _flgMonetacon; }
			set
			{
				if (!Object.Equals(value, _flgMonetacon))
				{
					OnPropertyChanging("FlgMonetacon");
					_flgMonetacon = value;
					OnPropertyChanged("FlgMonetacon");
				}
			}
		}
		private int _flgMonetacon;

		[DataMember]
		public int FlgNocamb
		{
			get { return _flgNocamb; }
			set
			{
				if (!Object.Equals(value, _flgNocamb))
				{
					OnPropertyChanging("FlgNocamb");
					_flgNocamb = value;
					OnPropertyChanged("FlgNocamb");
				}
			}
		}
		private int _flgNocamb;

		[DataMember]
		public int FlgPackingst
		{
			get { return _flgPackingst; }
			set
			{
				if (!Object.Equals(value, _flgPackingst))
				{
					OnPropertyChanging("FlgPackingst");
					_flgPackingst = value;
					OnPropertyChanged("FlgPackingst");
				}
			}
		}
		private int _flgPackingst;

		[DataMember]
		public int FlgPagnoscag
		{
			get { return _flgPagnoscag; }
			set
			{
				if (!Object.Equals(value, _flgPagnoscag))
				{
					OnPropertyChanging("FlgPagnoscag");
					_flgPagnoscag = value;
					OnPropertyChanged("FlgPagnoscag");
				}
			}
		}
		private int _flgPagnoscag;

		[DataMember]
		public int FlgPartbis
		{
			get { return _flgPartbis; }
			set
			{
				if (!Object.Equals(value, _flgPartbis))
				{
					OnPropertyChanging("FlgPartbis");
					_flgPartbis = value;
					OnPropertyChanged("FlgPartbis");
				}
			}
		}
		private int _flgPartbis;

		[DataMember]
		public int FlgPers
		{
			get { return _flgPers; }
			set
			{
				if (!Object.Equals(value, _flgPers))
				{
					OnPropertyChanging("FlgPers");
					_flgPers = value;
					OnPropertyChanged("FlgPers");
				}
			}
		}
		private int _flgPers;

		[DataMember]
		public int FlgRiccontab
		{
			get { return _flgRiccontab; }
			set
			{
				if (!Object.Equals(value, _flgRiccontab))
				{
					OnPropertyChanging("FlgRiccontab");
					_flgRiccontab = value;
					OnPropertyChanged("FlgRiccontab");
				}
			}
		}
		private int _flgRiccontab;

		[DataMember]
		public int FlgRicincas
		{
			get { return _flgRicincas; }
			set
			{
				if (!Object.Equals(value, _flgRicincas))
				{
					OnPropertyChanging("FlgRicincas");
					_flgRicincas = value;
					OnPropertyChanged("FlgRicincas");
				}
			}
		}
		private int _flgRicincas;

		[DataMember]
		public int FlgScadvar
		{
			get { return _flgScadvar; }
			set
			{
				if (!Object.Equals(value, _flgScadvar))
				{
					OnPropertyChanging("FlgScadvar");
					_flgScadvar = value;
					OnPropertyChanged("FlgScadvar");
				}
			}
		}
		private int _flgScadvar;

		[DataMember]
		public int FlgSospintento
		{
			get { return _flgSospintento; }
			set
			{
				if (!Object.Equals(value, _flgSospintento))
				{
					OnPropertyChanging("FlgSospintento");
					_flgSospintento = value;
					OnPropertyChanged("FlgSospintento");
				}
			}
		}
		private int _flgSospintento;

		[DataMember]
		public int FlgSpbolli
		{
			get { return _flgSpbolli; }
			set
			{
				if (!Object.Equals(value, _flgSpbolli))
				{
					OnPropertyChanging("FlgSpbolli");
					_flgSpbolli = value;
					OnPropertyChanged("FlgSpbolli");
				}
			}
		}
		private int _flgSpbolli;

		[DataMember]
		public int FlgSpincas
		{
			get { return _flgSpincas; }
			set
			{
				if (!Object.Equals(value, _flgSpincas))
				{
					OnPropertyChanging("FlgSpincas");
					_flgSpincas = value;
					OnPropertyChanged("FlgSpincas");
				}
			}
		}
		private int _flgSpincas;

		[DataMember]
		public int FlgStampabloc
		{
			get { return _flgStampabloc; }
			set
			{
				if (!Object.Equals(value, _flgStampabloc))
				{
					OnPropertyChanging("FlgStampabloc");
					_flgStampabloc = value;
					OnPropertyChanged("FlgStampabloc");
				}
			}
		}
		private int _flgStampabloc;

		[DataMember]
		public int FlgStorico
		{
			get { return _flgStorico; }
			set
			{
				if (!Object.Equals(value, _flgStorico))
				{
					OnPropertyChanging("FlgStorico");
					_flgStorico = value;
					OnPropertyChanged("FlgStorico");
				}
			}
		}
		private int _flgStorico;

		[DataMember]
		public int FlgTaxliable
		{
			get { return _flgTaxliable; }
			set
			{
				if (!Object.Equals(value, _flgTaxliable))
				{
					OnPropertyChanging("FlgTaxliable");
					_flgTaxliable = value;
					OnPropertyChanged("FlgTaxliable");
				}
			}
		}
		private int _flgTaxliable;

		[DataMember]
		public int FlgTradacv
		{
			get { return _flgTradacv; }
			set
			{
				if (!Object.Equals(value, _flgTradacv))
				{
					OnPropertyChanging("FlgTradacv");
					_flgTradacv = value;
					OnPropertyChanged("FlgTradacv");
				}
			}
		}
		private int _flgTradacv;

		[DataMember]
		public int FlgUsetax
		{
			get { return _flgUsetax; }
			set
			{
				if (!Object.Equals(value, _flgUsetax))
				{
					OnPropertyChanging("FlgUsetax");
					_flgUsetax = value;
					OnPropertyChanged("FlgUsetax");
				}
			}
		}
		private int _flgUsetax;

		[DataMember]
		public int FlgValfasi
		{
			get { return _flgValfasi; }
			set
			{
				if (!Object.Equals(value, _flgValfasi))
				{
					OnPropertyChanging("FlgValfasi");
					_flgValfasi = value;
					OnPropertyChanged("FlgValfasi");
				}
			}
		}
		private int _flgValfasi;

		[DataMember]
		public int? IdCo1a
		{
			get { return _idCo1a; }
			set
			{
				if (!Object.Equals(value, _idCo1a))
				{
					OnPropertyChanging("IdCo1a");
					_idCo1a = value;
					OnPropertyChanged("IdCo1a");
				}
			}
		}
		private int? _idCo1a;

		[DataMember]
		public decimal? IdcontCo02
		{
			get { return _idcontCo02; }
			set
			{
				if (!Object.Equals(value, _idcontCo02))
				{
					OnPropertyChanging("IdcontCo02");
					_idcontCo02 = value;
					OnPropertyChanged("IdcontCo02");
				}
			}
		}
		private decimal? _idcontCo02;

		[DataMember]
		public decimal? IdmediaCg99
		{
			get { return _idmediaCg99; }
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
		private decimal? _idmediaCg99;

		[DataMember]
		public int? IdMg28
		{
			get { return _idMg28; }
			set
			{
				if (!Object.Equals(value, _idMg28))
				{
					OnPropertyChanging("IdMg28");
					_idMg28 = value;
					OnPropertyChanged("IdMg28");
				}
			}
		}
		private int? _idMg28;

		[DataMember]
		public int? IdMg35
		{
			get { return _idMg35; }
			set
			{
				if (!Object.Equals(value, _idMg35))
				{
					OnPropertyChanging("IdMg35");
					_idMg35 = value;
					OnPropertyChanged("IdMg35");
				}
			}
		}
		private int? _idMg35;

		[DataMember]
		public decimal? Imporpagfix
		{
			get { return _imporpagfix; }
			set
			{
				if (!Object.Equals(value, _imporpagfix))
				{
					OnPropertyChanging("Imporpagfix");
					_imporpagfix = value;
					OnPropertyChanged("Imporpagfix");
				}
			}
		}
		private decimal? _imporpagfix;

		[DataMember]
		public byte Indconvclifat
		{
			get { return _indconvclifat; }
			set
			{
				if (!Object.Equals(value, _indconvclifat))
				{
					OnPropertyChanging("Indconvclifat");
					_indconvclifat = value;
					OnPropertyChanged("Indconvclifat");
				}
			}
		}
		private byte _indconvclifat;

		[DataMember]
		public byte Indcosvend
		{
			get { return _indcosvend; }
			set
			{
				if (!Object.Equals(value, _indcosvend))
				{
					OnPropertyChanging("Indcosvend");
					_indcosvend = value;
					OnPropertyChanged("Indcosvend");
				}
			}
		}
		private byte _indcosvend;

		[DataMember]
		public byte Indfattpa
		{
			get { return _indfattpa; }
			set
			{
				if (!Object.Equals(value, _indfattpa))
				{
					OnPropertyChanging("Indfattpa");
					_indfattpa = value;
					OnPropertyChanged("Indfattpa");
				}
			}
		}
		private byte _indfattpa;

		[DataMember]
		public byte Indgenerdoc
		{
			get { return _indgenerdoc; }
			set
			{
				if (!Object.Equals(value, _indgenerdoc))
				{
					OnPropertyChanging("Indgenerdoc");
					_indgenerdoc = value;
					OnPropertyChanged("Indgenerdoc");
				}
			}
		}
		private byte _indgenerdoc;

		[DataMember]
		public byte Indimporfix
		{
			get { return _indimporfix; }
			set
			{
				if (!Object.Equals(value, _indimporfix))
				{
					OnPropertyChanging("Indimporfix");
					_indimporfix = value;
					OnPropertyChanged("Indimporfix");
				}
			}
		}
		private byte _indimporfix;

		[DataMember]
		public byte Indincl3k
		{
			get { return _indincl3k; }
			set
			{
				if (!Object.Equals(value, _indincl3k))
				{
					OnPropertyChanging("Indincl3k");
					_indincl3k = value;
					OnPropertyChanged("Indincl3k");
				}
			}
		}
		private byte _indincl3k;

		[DataMember]
		public byte Indlisacqven
		{
			get { return _indlisacqven; }
			set
			{
				if (!Object.Equals(value, _indlisacqven))
				{
					OnPropertyChanging("Indlisacqven");
					_indlisacqven = value;
					OnPropertyChanged("Indlisacqven");
				}
			}
		}
		private byte _indlisacqven;

		[DataMember]
		public byte? Indlisfisso
		{
			get { return _indlisfisso; }
			set
			{
				if (!Object.Equals(value, _indlisfisso))
				{
					OnPropertyChanging("Indlisfisso");
					_indlisfisso = value;
					OnPropertyChanged("Indlisfisso");
				}
			}
		}
		private byte? _indlisfisso;

		[DataMember]
		public byte Indmonetadoc
		{
			get { return _indmonetadoc; }
			set
			{
				if (!Object.Equals(value, _indmonetadoc))
				{
					OnPropertyChanging("Indmonetadoc");
					_indmonetadoc = value;
					OnPropertyChanged("Indmonetadoc");
				}
			}
		}
		private byte _indmonetadoc;

		[DataMember]
		public byte Indmonetasta
		{
			get { return _indmonetasta; }
			set
			{
				if (!Object.Equals(value, _indmonetasta))
				{
					OnPropertyChanging("Indmonetasta");
					_indmonetasta = value;
					OnPropertyChanged("Indmonetasta");
				}
			}
		}
		private byte _indmonetasta;

		[DataMember]
		public byte Indprovprez
		{
			get { return _indprovprez; }
			set
			{
				if (!Object.Equals(value, _indprovprez))
				{
					OnPropertyChanging("Indprovprez");
					_indprovprez = value;
					OnPropertyChanged("Indprovprez");
				}
			}
		}
		private byte _indprovprez;

		[DataMember]
		public byte Indspesecum
		{
			get { return _indspesecum; }
			set
			{
				if (!Object.Equals(value, _indspesecum))
				{
					OnPropertyChanging("Indspesecum");
					_indspesecum = value;
					OnPropertyChanged("Indspesecum");
				}
			}
		}
		private byte _indspesecum;

		[DataMember]
		public byte Indspesef1
		{
			get { return _indspesef1; }
			set
			{
				if (!Object.Equals(value, _indspesef1))
				{
					OnPropertyChanging("Indspesef1");
					_indspesef1 = value;
					OnPropertyChanged("Indspesef1");
				}
			}
		}
		private byte _indspesef1;

		[DataMember]
		public byte Indspesef2
		{
			get { return _indspesef2; }
			set
			{
				if (!Object.Equals(value, _indspesef2))
				{
					OnPropertyChanging("Indspesef2");
					_indspesef2 = value;
					OnPropertyChanged("Indspesef2");
				}
			}
		}
		private byte _indspesef2;

		[DataMember]
		public byte Indtipocodcf
		{
			get { return _indtipocodcf; }
			set
			{
				if (!Object.Equals(value, _indtipocodcf))
				{
					OnPropertyChanging("Indtipocodcf");
					_indtipocodcf = value;
					OnPropertyChanged("Indtipocodcf");
				}
			}
		}
		private byte _indtipocodcf;

		[DataMember]
		public byte Indtiporegiva
		{
			get { return _indtiporegiva; }
			set
			{
				if (!Object.Equals(value, _indtiporegiva))
				{
					OnPropertyChanging("Indtiporegiva");
					_indtiporegiva = value;
					OnPropertyChanged("Indtiporegiva");
				}
			}
		}
		private byte _indtiporegiva;

		[DataMember]
		public byte Indtrasfprev
		{
			get { return _indtrasfprev; }
			set
			{
				if (!Object.Equals(value, _indtrasfprev))
				{
					OnPropertyChanging("Indtrasfprev");
					_indtrasfprev = value;
					OnPropertyChanged("Indtrasfprev");
				}
			}
		}
		private byte _indtrasfprev;

		[DataMember]
		public byte Indvalorizdiba
		{
			get { return _indvalorizdiba; }
			set
			{
				if (!Object.Equals(value, _indvalorizdiba))
				{
					OnPropertyChanging("Indvalorizdiba");
					_indvalorizdiba = value;
					OnPropertyChanged("Indvalorizdiba");
				}
			}
		}
		private byte _indvalorizdiba;

		[DataMember]
		public byte Irs1099
		{
			get { return _irs1099; }
			set
			{
				if (!Object.Equals(value, _irs1099))
				{
					OnPropertyChanging("Irs1099");
					_irs1099 = value;
					OnPropertyChanged("Irs1099");
				}
			}
		}
		private byte _irs1099;

		[DataMember]
		public string LineaFa05
		{
			get { return _lineaFa05; }
			set
			{
				if (!Object.Equals(value, _lineaFa05))
				{
					OnPropertyChanging("LineaFa05");
					_lineaFa05 = value;
					OnPropertyChanged("LineaFa05");
				}
			}
		}
		private string _lineaFa05;

		[DataMember]
		public decimal? Listmag
		{
			get { return _listmag; }
			set
			{
				if (!Object.Equals(value, _listmag))
				{
					OnPropertyChanging("Listmag");
					_listmag = value;
					OnPropertyChanged("Listmag");
				}
			}
		}
		private decimal? _listmag;

		[DataMember]
		public string Notedocum
		{
			get { return _notedocum; }
			set
			{
				if (!Object.Equals(value, _notedocum))
				{
					OnPropertyChanging("Notedocum");
					_notedocum = value;
					OnPropertyChanged("Notedocum");
				}
			}
		}
		private string _notedocum;

		[DataMember]
		public decimal? Numautof
		{
			get { return _numautof; }
			set
			{
				if (!Object.Equals(value, _numautof))
				{
					OnPropertyChanging("Numautof");
					_numautof = value;
					OnPropertyChanged("Numautof");
				}
			}
		}
		private decimal? _numautof;

		[DataMember]
		public string Numdocorig
		{
			get { return _numdocorig; }
			set
			{
				if (!Object.Equals(value, _numdocorig))
				{
					OnPropertyChanging("Numdocorig");
					_numdocorig = value;
					OnPropertyChanged("Numdocorig");
				}
			}
		}
		private string _numdocorig;

		[DataMember]
		public decimal? Numlisfisso
		{
			get { return _numlisfisso; }
			set
			{
				if (!Object.Equals(value, _numlisfisso))
				{
					OnPropertyChanging("Numlisfisso");
					_numlisfisso = value;
					OnPropertyChanged("Numlisfisso");
				}
			}
		}
		private decimal? _numlisfisso;

		[DataMember]
		public decimal? Numlistcosvend
		{
			get { return _numlistcosvend; }
			set
			{
				if (!Object.Equals(value, _numlistcosvend))
				{
					OnPropertyChanging("Numlistcosvend");
					_numlistcosvend = value;
					OnPropertyChanged("Numlistcosvend");
				}
			}
		}
		private decimal? _numlistcosvend;

		[DataMember]
		public decimal? Numlistdiba
		{
			get { return _numlistdiba; }
			set
			{
				if (!Object.Equals(value, _numlistdiba))
				{
					OnPropertyChanging("Numlistdiba");
					_numlistdiba = value;
					OnPropertyChanged("Numlistdiba");
				}
			}
		}
		private decimal? _numlistdiba;

		[DataMember]
		public string NumregcolCo99
		{
			get { return _numregcolCo99; }
			set
			{
				if (!Object.Equals(value, _numregcolCo99))
				{
					OnPropertyChanging("NumregcolCo99");
					_numregcolCo99 = value;
					OnPropertyChanged("NumregcolCo99");
				}
			}
		}
		private string _numregcolCo99;

		[DataMember]
		public string OperatoreMg01
		{
			get { return _operatoreMg01; }
			set
			{
				if (!Object.Equals(value, _operatoreMg01))
				{
					OnPropertyChanging("OperatoreMg01");
					_operatoreMg01 = value;
					OnPropertyChanged("OperatoreMg01");
				}
			}
		}
		private string _operatoreMg01;

		[DataMember]
		public string Prefsscc
		{
			get { return _prefsscc; }
			set
			{
				if (!Object.Equals(value, _prefsscc))
				{
					OnPropertyChanging("Prefsscc");
					_prefsscc = value;
					OnPropertyChanged("Prefsscc");
				}
			}
		}
		private string _prefsscc;

		[DataMember]
		public string RiferammpaCg1n
		{
			get { return _riferammpaCg1n; }
			set
			{
				if (!Object.Equals(value, _riferammpaCg1n))
				{
					OnPropertyChanging("RiferammpaCg1n");
					_riferammpaCg1n = value;
					OnPropertyChanged("RiferammpaCg1n");
				}
			}
		}
		private string _riferammpaCg1n;

		[DataMember]
		public string Sezautof
		{
			get { return _sezautof; }
			set
			{
				if (!Object.Equals(value, _sezautof))
				{
					OnPropertyChanging("Sezautof");
					_sezautof = value;
					OnPropertyChanged("Sezautof");
				}
			}
		}
		private string _sezautof;

		[DataMember]
		public string Spesef1Mg04
		{
			get { return _spesef1Mg04; }
			set
			{
				if (!Object.Equals(value, _spesef1Mg04))
				{
					OnPropertyChanging("Spesef1Mg04");
					_spesef1Mg04 = value;
					OnPropertyChanged("Spesef1Mg04");
				}
			}
		}
		private string _spesef1Mg04;

		[DataMember]
		public string Spesef2Mg04
		{
			get { return _spesef2Mg04; }
			set
			{
				if (!Object.Equals(value, _spesef2Mg04))
				{
					OnPropertyChanging("Spesef2Mg04");
					_spesef2Mg04 = value;
					OnPropertyChanged("Spesef2Mg04");
				}
			}
		}
		private string _spesef2Mg04;

		[DataMember]
		public int? StagioneMg5t
		{
			get { return _stagioneMg5t; }
			set
			{
				if (!Object.Equals(value, _stagioneMg5t))
				{
					OnPropertyChanging("StagioneMg5t");
					_stagioneMg5t = value;
					OnPropertyChanged("StagioneMg5t");
				}
			}
		}
		private int? _stagioneMg5t;

		[DataMember]
		public string TaxareaNv01
		{
			get { return _taxareaNv01; }
			set
			{
				if (!Object.Equals(value, _taxareaNv01))
				{
					OnPropertyChanging("TaxareaNv01");
					_taxareaNv01 = value;
					OnPropertyChanged("TaxareaNv01");
				}
			}
		}
		private string _taxareaNv01;

		[DataMember]
		public string Taxexemptionno
		{
			get { return _taxexemptionno; }
			set
			{
				if (!Object.Equals(value, _taxexemptionno))
				{
					OnPropertyChanging("Taxexemptionno");
					_taxexemptionno = value;
					OnPropertyChanged("Taxexemptionno");
				}
			}
		}
		private string _taxexemptionno;

		[DataMember]
		public string Testofix1Mg62
		{
			get { return _testofix1Mg62; }
			set
			{
				if (!Object.Equals(value, _testofix1Mg62))
				{
					OnPropertyChanging("Testofix1Mg62");
					_testofix1Mg62 = value;
					OnPropertyChanged("Testofix1Mg62");
				}
			}
		}
		private string _testofix1Mg62;

		[DataMember]
		public string Testofix2Mg62
		{
			get { return _testofix2Mg62; }
			set
			{
				if (!Object.Equals(value, _testofix2Mg62))
				{
					OnPropertyChanging("Testofix2Mg62");
					_testofix2Mg62 = value;
					OnPropertyChanged("Testofix2Mg62");
				}
			}
		}
		private string _testofix2Mg62;

		[DataMember]
		public string Testoletint
		{
			get { return _testoletint; }
			set
			{
				if (!Object.Equals(value, _testoletint))
				{
					OnPropertyChanging("Testoletint");
					_testoletint = value;
					OnPropertyChanged("Testoletint");
				}
			}
		}
		private string _testoletint;

		[DataMember]
		public decimal? Tiponumautof
		{
			get { return _tiponumautof; }
			set
			{
				if (!Object.Equals(value, _tiponumautof))
				{
					OnPropertyChanging("Tiponumautof");
					_tiponumautof = value;
					OnPropertyChanged("Tiponumautof");
				}
			}
		}
		private decimal? _tiponumautof;

		[DataMember]
		public string UfficiopaCg1m
		{
			get { return _ufficiopaCg1m; }
			set
			{
				if (!Object.Equals(value, _ufficiopaCg1m))
				{
					OnPropertyChanging("UfficiopaCg1m");
					_ufficiopaCg1m = value;
					OnPropertyChanged("UfficiopaCg1m");
				}
			}
		}
		private string _ufficiopaCg1m;

		[DataMember]
		public System.DateTime? Lastchange
		{
			get { return _lastchange; }
			set
			{
				if (!Object.Equals(value, _lastchange))
				{
					OnPropertyChanging("Lastchange");
					_lastchange = value;
					OnPropertyChanged("Lastchange");
				}
			}
		}
		private System.DateTime? _lastchange;

		[DataMember]
		public short? StatoRDA
		{
			get { return _statoRDA; }
			set
			{
				if (!Object.Equals(value, _statoRDA))
				{
					OnPropertyChanging("StatoRDA");
					_statoRDA = value;
					OnPropertyChanged("StatoRDA");
				}
			}
		}
		private short? _statoRDA;

		[DataMember]
		public byte? EsclusioneIvaTestata
		{
			get { return _esclusioneIvaTestata; }
			set
			{
				if (!Object.Equals(value, _esclusioneIvaTestata))
				{
					OnPropertyChanging("EsclusioneIvaTestata");
					_esclusioneIvaTestata = value;
					OnPropertyChanged("EsclusioneIvaTestata");
				}
			}
		}
		private byte? _esclusioneIvaTestata;

		[DataMember]
		public byte? EsclusioneAgentiMultipli
		{
			get { return _esclusioneAgentiMultipli; }
			set
			{
				if (!Object.Equals(value, _esclusioneAgentiMultipli))
				{
					OnPropertyChanging("EsclusioneAgentiMultipli");
					_esclusioneAgentiMultipli = value;
					OnPropertyChanged("EsclusioneAgentiMultipli");
				}
			}
		}
		private byte? _esclusioneAgentiMultipli;

		[DataMember]
		public bool? FlgLockOnDocExist
		{
			get { return _flgLockOnDocExist; }
			set
			{
				if (!Object.Equals(value, _flgLockOnDocExist))
				{
					OnPropertyChanging("FlgLockOnDocExist");
					_flgLockOnDocExist = value;
					OnPropertyChanged("FlgLockOnDocExist");
				}
			}
		}
		private bool? _flgLockOnDocExist;

		public DocumentoTestataMGKey CurrentKey
		{
			get { return (DocumentoTestataMGKey)((IEntityWithKey)this).CurrentKey; }
		}
		#endregion

		#region External relations
		[DataMember]
		[ExternalRelation]
		public AnagraficaDocumentoDittaMG AnagraficaDocumentoDittaMG
		{
			get { return _anagraficaDocumentoDittaMG; }
			set
			{
				if (!Object.Equals(value, _anagraficaDocumentoDittaMG))
				{
					OnPropertyChanging("AnagraficaDocumentoDittaMG");
					_anagraficaDocumentoDittaMG = value;
					if (value != null)
					{
						DocumMg36 = (string)((BaseEntity)value).GetPropertyValue("CodDocumMg36");
					}
					else
					{
						DocumMg36 = null;
					}
					OnPropertyChanged("AnagraficaDocumentoDittaMG");
				}
			}
		}
		private AnagraficaDocumentoDittaMG _anagraficaDocumentoDittaMG;

		[DataMember]
		[ExternalRelation]
		public ClienteFornitoreMG ClienteFornitoreMG
		{
			get { return _clienteFornitoreMG; }
			set
			{
				if (!Object.Equals(value, _clienteFornitoreMG))
				{
					OnPropertyChanging("ClienteFornitoreMG");
					_clienteFornitoreMG = value;
					if (value != null)
					{
						DittacfCg44 = (decimal)((BaseEntity)value).GetPropertyValue("DittaCg18");
						TipocfCg44 = (decimal)((BaseEntity)value).GetPropertyValue("TipoCf");
						CliforCg44 = (decimal)((BaseEntity)value).GetPropertyValue("CliFor");
					}
					else
					{
						DittacfCg44 = null;
						TipocfCg44 = null;
						CliforCg44 = null;
					}
					OnPropertyChanged("ClienteFornitoreMG");
				}
			}
		}
		private ClienteFornitoreMG _clienteFornitoreMG;

		[DataMember]
		[ExternalRelation]
		public ClienteFornitoreMG ClienteFornitoreMGFatturazione
		{
			get { return _clienteFornitoreMGFatturazione; }
			set
			{
				if (!Object.Equals(value, _clienteFornitoreMGFatturazione))
				{
					OnPropertyChanging("ClienteFornitoreMGFatturazione");
					_clienteFornitoreMGFatturazione = value;
					if (value != null)
					{
						Cliforfatt = (decimal)((BaseEntity)value).GetPropertyValue("CliFor");
					}
					else
					{
						Cliforfatt = null;
					}
					OnPropertyChanged("ClienteFornitoreMGFatturazione");
				}
			}
		}
		private ClienteFornitoreMG _clienteFornitoreMGFatturazione;

		[DataMember]
		[ExternalRelation]
		public AgenziaCO AgenziaCO
		{
			get { return _agenziaCO; }
			set
			{
				if (!Object.Equals(value, _agenziaCO))
				{
					OnPropertyChanging("AgenziaCO");
					_agenziaCO = value;
					if (value != null)
					{
						BancaCg12 = (decimal)((BaseEntity)value).GetPropertyValue("CodiceBanca");
						CodcabCg13 = (decimal)((BaseEntity)value).GetPropertyValue("CodiceAgenziaCO");
					}
					else
					{
						BancaCg12 = null;
						CodcabCg13 = null;
					}
					OnPropertyChanged("AgenziaCO");
				}
			}
		}
		private AgenziaCO _agenziaCO;

		[DataMember]
		[ExternalRelation]
		public AziendaBancaCO BancaAziendale
		{
			get { return _bancaAziendale; }
			set
			{
				if (!Object.Equals(value, _bancaAziendale))
				{
					OnPropertyChanging("BancaAziendale");
					_bancaAziendale = value;
					if (value != null)
					{
						ProgrEf08 = (decimal)((BaseEntity)value).GetPropertyValue("ProgR");
					}
					else
					{
						ProgrEf08 = null;
					}
					OnPropertyChanged("BancaAziendale");
				}
			}
		}
		private AziendaBancaCO _bancaAziendale;

		[DataMember]
		[ExternalRelation]
		public CodIvaCO CodIvaCO
		{
			get { return _codIvaCO; }
			set
			{
				if (!Object.Equals(value, _codIvaCO))
				{
					OnPropertyChanging("CodIvaCO");
					_codIvaCO = value;
					if (value != null)
					{
						CodivaCg28 = (string)((BaseEntity)value).GetPropertyValue("CodiceIva");
					}
					else
					{
						CodivaCg28 = null;
					}
					OnPropertyChanged("CodIvaCO");
				}
			}
		}
		private CodIvaCO _codIvaCO;

		[DataMember]
		[ExternalRelation]
		public CondizionePagamentoCO CondizionePagamentoCO
		{
			get { return _condizionePagamentoCO; }
			set
			{
				if (!Object.Equals(value, _condizionePagamentoCO))
				{
					OnPropertyChanging("CondizionePagamentoCO");
					_condizionePagamentoCO = value;
					if (value != null)
					{
						CodpagCg62 = (string)((BaseEntity)value).GetPropertyValue("CodPag");
					}
					else
					{
						CodpagCg62 = null;
					}
					OnPropertyChanged("CondizionePagamentoCO");
				}
			}
		}
		private CondizionePagamentoCO _condizionePagamentoCO;

		[DataMember]
		[ExternalRelation]
		public DepositoMG DepositoMG
		{
			get { return _depositoMG; }
			set
			{
				if (!Object.Equals(value, _depositoMG))
				{
					OnPropertyChanging("DepositoMG");
					_depositoMG = value;
					if (value != null)
					{
						Coddep = (string)((BaseEntity)value).GetPropertyValue("CodDep");
					}
					else
					{
						Coddep = null;
					}
					OnPropertyChanged("DepositoMG");
				}
			}
		}
		private DepositoMG _depositoMG;

		[DataMember]
		[ExternalRelation]
		public DepositoMG DepositoMGCollegato
		{
			get { return _depositoMGCollegato; }
			set
			{
				if (!Object.Equals(value, _depositoMGCollegato))
				{
					OnPropertyChanging("DepositoMGCollegato");
					_depositoMGCollegato = value;
					if (value != null)
					{
						Coddepcol = (string)((BaseEntity)value).GetPropertyValue("CodDep");
					}
					else
					{
						Coddepcol = null;
					}
					OnPropertyChanged("DepositoMGCollegato");
				}
			}
		}
		private DepositoMG _depositoMGCollegato;

		[DataMember]
		[ExternalRelation]
		public SedeCO SedeCO
		{
			get { return _sedeCO; }
			set
			{
				if (!Object.Equals(value, _sedeCO))
				{
					OnPropertyChanging("SedeCO");
					_sedeCO = value;
					if (value != null)
					{
						CodsedeCg31 = (decimal)((BaseEntity)value).GetPropertyValue("Codice");
					}
					else
					{
						CodsedeCg31 = 0;
					}
					OnPropertyChanged("SedeCO");
				}
			}
		}
		private SedeCO _sedeCO;

		[DataMember]
		[ExternalRelation]
		public ValutaCO ValutaCO
		{
			get { return _valutaCO; }
			set
			{
				if (!Object.Equals(value, _valutaCO))
				{
					OnPropertyChanging("ValutaCO");
					_valutaCO = value;
					if (value != null)
					{
						ValutaCg08 = (string)((BaseEntity)value).GetPropertyValue("Codice");
					}
					else
					{
						ValutaCg08 = null;
					}
					OnPropertyChanged("ValutaCO");
				}
			}
		}
		private ValutaCO _valutaCO;

		[DataMember]
		[ExternalRelation]
		public MasterRegistrazioneCO MasterRegistrazione
		{
			get { return _masterRegistrazione; }
			set
			{
				if (!Object.Equals(value, _masterRegistrazione))
				{
					OnPropertyChanging("MasterRegistrazione");
					_masterRegistrazione = value;
					OnPropertyChanged("MasterRegistrazione");
				}
			}
		}
		private MasterRegistrazioneCO _masterRegistrazione;

		#endregion

		#region Child entities
		[DataMember]
		[InternalSingleRelation]
		public DocumentoTestataOrdiniMG TestataOrdine
		{
			get { return _testataOrdine; }
			set
			{
				if (!Object.Equals(value, _testataOrdine))
				{
					ValidateInternalRelationCondition<DocumentoTestataOrdiniMG>("TestataOrdine", "RemovedTestataOrdine", value);
					OnPropertyChanging("TestataOrdine");
					if (value == null)
						RemovedTestataOrdine = _testataOrdine;
					else
						((IEntity)value).ParentEntity = this;
					_testataOrdine = value;
					OnPropertyChanged("TestataOrdine");
				}
			}
		}
		private DocumentoTestataOrdiniMG _testataOrdine;
		[DataMember]
		internal DocumentoTestataOrdiniMG RemovedTestataOrdine { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public DocumentoDatiAccompagnamentoMG DocumentoDatiAccompagnamentoMG
		{
			get { return _documentoDatiAccompagnamentoMG; }
			set
			{
				if (!Object.Equals(value, _documentoDatiAccompagnamentoMG))
				{
					ValidateInternalRelationCondition<DocumentoDatiAccompagnamentoMG>("DocumentoDatiAccompagnamentoMG", "RemovedDocumentoDatiAccompagnamentoMG", value);
					OnPropertyChanging("DocumentoDatiAccompagnamentoMG");
					if (value == null)
						RemovedDocumentoDatiAccompagnamentoMG = _documentoDatiAccompagnamentoMG;
					else
						((IEntity)value).ParentEntity = this;
					_documentoDatiAccompagnamentoMG = value;
					OnPropertyChanged("DocumentoDatiAccompagnamentoMG");
				}
			}
		}
		private DocumentoDatiAccompagnamentoMG _documentoDatiAccompagnamentoMG;
		[DataMember]
		internal DocumentoDatiAccompagnamentoMG RemovedDocumentoDatiAccompagnamentoMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public TotaleDocumentoMG TotaliDocumento
		{
			get { return _totaliDocumento; }
			set
			{
				if (!Object.Equals(value, _totaliDocumento))
				{
					ValidateInternalRelationCondition<TotaleDocumentoMG>("TotaliDocumento", "RemovedTotaliDocumento", value);
					OnPropertyChanging("TotaliDocumento");
					if (value == null)
						RemovedTotaliDocumento = _totaliDocumento;
					else
						((IEntity)value).ParentEntity = this;
					_totaliDocumento = value;
					OnPropertyChanged("TotaliDocumento");
				}
			}
		}
		private TotaleDocumentoMG _totaliDocumento;
		[DataMember]
		internal TotaleDocumentoMG RemovedTotaliDocumento { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public DocumentoTestataRateiMG DocumentoTestataRateiMG
		{
			get { return _documentoTestataRateiMG; }
			set
			{
				if (!Object.Equals(value, _documentoTestataRateiMG))
				{
					ValidateInternalRelationCondition<DocumentoTestataRateiMG>("DocumentoTestataRateiMG", "RemovedDocumentoTestataRateiMG", value);
					OnPropertyChanging("DocumentoTestataRateiMG");
					if (value == null)
						RemovedDocumentoTestataRateiMG = _documentoTestataRateiMG;
					else
						((IEntity)value).ParentEntity = this;
					_documentoTestataRateiMG = value;
					OnPropertyChanged("DocumentoTestataRateiMG");
				}
			}
		}
		private DocumentoTestataRateiMG _documentoTestataRateiMG;
		[DataMember]
		internal DocumentoTestataRateiMG RemovedDocumentoTestataRateiMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public DocumentoTestataProgettiMG DocumentoTestataProgettiMG
		{
			get { return _documentoTestataProgettiMG; }
			set
			{
				if (!Object.Equals(value, _documentoTestataProgettiMG))
				{
					ValidateInternalRelationCondition<DocumentoTestataProgettiMG>("DocumentoTestataProgettiMG", "RemovedDocumentoTestataProgettiMG", value);
					OnPropertyChanging("DocumentoTestataProgettiMG");
					if (value == null)
						RemovedDocumentoTestataProgettiMG = _documentoTestataProgettiMG;
					else
						((IEntity)value).ParentEntity = this;
					_documentoTestataProgettiMG = value;
					OnPropertyChanged("DocumentoTestataProgettiMG");
				}
			}
		}
		private DocumentoTestataProgettiMG _documentoTestataProgettiMG;
		[DataMember]
		internal DocumentoTestataProgettiMG RemovedDocumentoTestataProgettiMG { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public StatoAttualeCO StatoAttualeCO
		{
			get { return _statoAttualeCO; }
			set
			{
				if (!Object.Equals(value, _statoAttualeCO))
				{
					ValidateInternalRelationCondition<StatoAttualeCO>("StatoAttualeCO", "RemovedStatoAttualeCO", value);
					OnPropertyChanging("StatoAttualeCO");
					if (value == null)
						RemovedStatoAttualeCO = _statoAttualeCO;
					else
						((IEntity)value).ParentEntity = this;
					_statoAttualeCO = value;
					// The record shares the document's guid.
					if (value != null) Do11Guid = (System.Guid)value.GetPropertyValue("Guid");
					if (OnStatoAttualePropertyChanged != null) OnStatoAttualePropertyChanged(this, new StatoAttualeEventArgs(value));
					OnPropertyChanged("StatoAttualeCO");
				}
			}
		}
		private StatoAttualeCO _statoAttualeCO;
		[DataMember]
		internal StatoAttualeCO RemovedStatoAttualeCO { get; set; }

		[DataMember]
		[InternalSingleRelation]
		public PubblicazioneAttualeCO PubblicazioneAttualeCO
		{
			get { return _pubblicazioneAttualeCO; }
			set
			{
				if (!Object.Equals(value, _pubblicazioneAttualeCO))
				{
					ValidateInternalRelationCondition<PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);
					OnPropertyChanging("PubblicazioneAttualeCO");
					if (value == null)
						RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
					else
						((IEntity)value).ParentEntity = this;
					_pubblicazioneAttualeCO = value;
					// The record shares the document's guid.
					if (value != null) Do11Guid = (System.Guid)value.GetPropertyValue("Guid");
					if (OnPubblicazioneAttualePropertyChanged != null) OnPubblicazioneAttualePropertyChanged(this, new PubblicazioneEventArgs(value));
					OnPropertyChanged("PubblicazioneAttualeCO");
				}
			}
		}
		private PubblicazioneAttualeCO _pubblicazioneAttualeCO;
		[DataMember]
		internal PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO { get; set; }

		[DataMember]
		[InternalMultipleRelation]
		public DocumentoCorpoMGSet RigheDocumento
		{
			get
			{
				// Created on first read, also for instances that the serializer built without the constructor.
				if (_righeDocumento == null)
				{
					_righeDocumento = new DocumentoCorpoMGSet(this);
					AddChildrenCollection(_righeDocumento);
				}
				return _righeDocumento;
			}
			set
			{
				if (!Object.Equals(value, _righeDocumento))
				{
					OnPropertyChanging("RigheDocumento");
					if (_righeDocumento != null) RemoveChildrenCollection(_righeDocumento);
					_righeDocumento = value;
					AddChildrenCollection(_righeDocumento);
					OnPropertyChanged("RigheDocumento");
				}
			}
		}
		private DocumentoCorpoMGSet _righeDocumento;

		[DataMember]
		[InternalMultipleRelation]
		public DocumentoTestataEstesaMGSet TestataEstesa
		{
			get
			{
				// Created on first read, also for instances that the serializer built without the constructor.
				if (_testataEstesa == null)
				{
					_testataEstesa = new DocumentoTestataEstesaMGSet(this);
					AddChildrenCollection(_testataEstesa);
				}
				return _testataEstesa;
			}
			set
			{
				if (!Object.Equals(value, _testataEstesa))
				{
					OnPropertyChanging("TestataEstesa");
					if (_testataEstesa != null) RemoveChildrenCollection(_testataEstesa);
					_testataEstesa = value;
					AddChildrenCollection(_testataEstesa);
					OnPropertyChanged("TestataEstesa");
				}
			}
		}
		private DocumentoTestataEstesaMGSet _testataEstesa;

		[DataMember]
		[InternalMultipleRelation]
		public DocumentoTestataPersonalizzataMGSet TestataPersonalizzata
		{
			get
			{
				// Created on first read, also for instances that the serializer built without the constructor.
				if (_testataPersonalizzata == null)
				{
					_testataPersonalizzata = new DocumentoTestataPersonalizzataMGSet(this);
					AddChildrenCollection(_testataPersonalizzata);
				}
				return _testataPersonalizzata;
			}
			set
			{
				if (!Object.Equals(value, _testataPersonalizzata))
				{
					OnPropertyChanging("TestataPersonalizzata");
					if (_testataPersonalizzata != null) RemoveChildrenCollection(_testataPersonalizzata);
					_testataPersonalizzata = value;
					AddChildrenCollection(_testataPersonalizzata);
					OnPropertyChanged("TestataPersonalizzata");
				}
			}
		}
		private DocumentoTestataPersonalizzataMGSet _testataPersonalizzata;

		[DataMember]
		[InternalMultipleRelation]
		public HeadingReferenceDocumentMGSet HeadingReferenceDocumentMG
		{
			get
			{
				// Created on first read, also for instances that the serializer built without the constructor.
				if (_headingReferenceDocumentMG == null)
				{
					_headingReferenceDocumentMG = new HeadingReferenceDocumentMGSet(this);
					AddChildrenCollection(_headingReferenceDocumentMG);
				}
				return _headingReferenceDocumentMG;
			}
			set
			{
				if (!Object.Equals(value, _headingReferenceDocumentMG))
				{
					OnPropertyChanging("HeadingReferenceDocumentMG");
					if (_headingReferenceDocumentMG != null) RemoveChildrenCollection(_headingReferenceDocumentMG);
					_headingReferenceDocumentMG = value;
					AddChildrenCollection(_headingReferenceDocumentMG);
					OnPropertyChanged("HeadingReferenceDocumentMG");
				}
			}
		}
		private HeadingReferenceDocumentMGSet _headingReferenceDocumentMG;

		[DataMember]
		[InternalMultipleRelation]
		public DocumentoTestataAgentiMGSet DocumentoTestataAgentiMG
		{
			get
			{
				// Created on first read, also for instances that the serializer built without the constructor.
				if (_documentoTestataAgentiMG == null)
				{
					_documentoTestataAgentiMG = new DocumentoTestataAgentiMGSet(this);
					AddChildrenCollection(_documentoTestataAgentiMG);
				}
				return _documentoTestataAgentiMG;
			}
			set
			{
				if (!Object.Equals(value, _documentoTestataAgentiMG))
				{
					OnPropertyChanging("DocumentoTestataAgentiMG");
					if (_documentoTestataAgentiMG != null) RemoveChildrenCollection(_documentoTestataAgentiMG);
					_documentoTestataAgentiMG = value;
					AddChildrenCollection(_documentoTestataAgentiMG);
					OnPropertyChanged("DocumentoTestataAgentiMG");
				}
			}
		}
		private DocumentoTestataAgentiMGSet _documentoTestataAgentiMG;

		[DataMember]
		[InternalMultipleRelation]
		public DocumentoTestataProvvigioniMGSet DocumentoTestataProvvigioniMG
		{
			get
			{
				// Created on first read, also for instances that the serializer built without the constructor.
				if (_documentoTestataProvvigioniMG == null)
				{
					_documentoTestataProvvigioniMG = new DocumentoTestataProvvigioniMGSet(this);
					AddChildrenCollection(_documentoTestataProvvigioniMG);
				}
				return _documentoTestataProvvigioniMG;
			}
			set
			{
				if (!Object.Equals(value, _documentoTestataProvvigioniMG))
				{
					OnPropertyChanging("DocumentoTestataProvvigioniMG");
					if (_documentoTestataProvvigioniMG != null) RemoveChildrenCollection(_documentoTestataProvvigioniMG);
					_documentoTestataProvvigioniMG = value;
					AddChildrenCollection(_documentoTestataProvvigioniMG);
					OnPropertyChanged("DocumentoTestataProvvigioniMG");
				}
			}
		}
		private DocumentoTestataProvvigioniMGSet _documentoTestataProvvigioniMG;

		protected override IEnumerable<IEntity> GetRemovableEntities()
		{
			if (RemovedTestataOrdine != null) yield return RemovedTestataOrdine;
			if (RemovedDocumentoDatiAccompagnamentoMG != null) yield return RemovedDocumentoDatiAccompagnamentoMG;
			if (RemovedTotaliDocumento != null) yield return RemovedTotaliDocumento;
			if (RemovedDocumentoTestataRateiMG != null) yield return RemovedDocumentoTestataRateiMG;
			if (RemovedDocumentoTestataProgettiMG != null) yield return RemovedDocumentoTestataProgettiMG;
			if (RemovedStatoAttualeCO != null) yield return RemovedStatoAttualeCO;
			if (RemovedPubblicazioneAttualeCO != null) yield return RemovedPubblicazioneAttualeCO;
		}
		#endregion

		#region IWithStatoAttuale & IWithPubblicazioneAttuale Members
		public event EventHandler<StatoAttualeEventArgs> OnStatoAttualePropertyChanged;
		IStatoAttualeInfo IWithStatoAttuale.Stato { get { return this.StatoAttualeCO; } }
		Guid IWithStatoAttuale.Guid { get { return this.Do11Guid; } }

		public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;
		string IWithPubblicazioneAttuale.EntityName { get { return Informations.EntityName; } }
		IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale { get { return this.PubblicazioneAttualeCO; } }
		Guid IWithPubblicazioneAttuale.Guid { get { return this.Do11Guid; } }
		/// <summary>
		/// The document archive keeps documents as entity 1, with the document type as their code.
		/// </summary>
		int IWithPubblicazioneAttuale.EntityCode { get { return 1; } }
		object[] IWithPubblicazioneAttuale.AdditionalParams { get { return new object[] { DocumMg36 }; } }
		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj)) return false;
			var other = (DocumentoTestataMG)obj;
			if (!Object.Equals(this.Ditta, other.Ditta)) return false;
			if (!Object.Equals(this.NumReg, other.NumReg)) return false;
			if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<DocumentoTestataMG>;
			return comparable == null || comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Ditta.GetHashCode() ^ (this.NumReg != null ? this.NumReg.GetHashCode() : 0);
			var comparable = this as ICanExtendEntityEquals<DocumentoTestataMG>;
			return comparable == null ? partial : partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(DocumentoTestataMG obj, DocumentoTestataMG other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(DocumentoTestataMG obj, DocumentoTestataMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new DocumentoTestataMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new DocumentoTestataMGKey((DocumentoTestataMG)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "DocumentoTestataMG";
			public const string EntitySetName = "DocumentoTestataMGSet";
			public const string Ditta = "Ditta";
			public const string NumReg = "NumReg";
			public const string Do11Guid = "Do11Guid";
			public const string DocumMg36 = "DocumMg36";
			public const string Datareg = "Datareg";
			public const string Datadoc = "Datadoc";
			public const string Sezdoc = "Sezdoc";
			public const string Numdoc = "Numdoc";
			public const string Annodoc = "Annodoc";
			public const string Tipodoc = "Tipodoc";
			public const string Stipodoc = "Stipodoc";
			public const string Tipodocnumeraz = "Tipodocnumeraz";
			public const string DittacfCg44 = "DittacfCg44";
			public const string TipocfCg44 = "TipocfCg44";
			public const string CliforCg44 = "CliforCg44";
			public const string Cliforfatt = "Cliforfatt";
			public const string Clifordest = "Clifordest";
			public const string AnagblCg16 = "AnagblCg16";
			public const string Annopart = "Annopart";
			public const string Sezpart = "Sezpart";
			public const string Numpart = "Numpart";
			public const string BancaCg12 = "BancaCg12";
			public const string CodcabCg13 = "CodcabCg13";
			public const string ProgrEf08 = "ProgrEf08";
			public const string CodpagCg62 = "CodpagCg62";
			public const string CodivaCg28 = "CodivaCg28";
			public const string ValutaCg08 = "ValutaCg08";
			public const string Cambio = "Cambio";
			public const string Datacambio = "Datacambio";
			public const string CausmagMg51 = "CausmagMg51";
			public const string CauprestCg15 = "CauprestCg15";
			public const string Coddep = "Coddep";
			public const string Coddepcol = "Coddepcol";
			public const string CodsedeCg31 = "CodsedeCg31";
			public const string Cig = "Cig";
			public const string Cup = "Cup";
			public const string CodanagcontatCo11 = "CodanagcontatCo11";
			public const string CodbloccoMg25 = "CodbloccoMg25";
			public const string CoddestcontatCo12 = "CoddestcontatCo12";
			public const string CodlineaPd01 = "CodlineaPd01";
			public const string CodnotrasfDo28 = "CodnotrasfDo28";
			public const string CodragMg24 = "CodragMg24";
			public const string CodrepPd07 = "CodrepPd07";
			public const string Datafinevalid = "Datafinevalid";
			public const string Datainiziopag = "Datainiziopag";
			public const string Dataplafond = "Dataplafond";
			public const string Datatrasfcv = "Datatrasfcv";
			public const string Descraggcont = "Descraggcont";
			public const string FlgArrl96 = "FlgArrl96";
			public const string FlgClifat = "FlgClifat";
			public const string FlgContivar = "FlgContivar";
			public const string FlgDaconsolid = "FlgDaconsolid";
			public const string FlgDaticlfat = "FlgDaticlfat";
			public const string FlgDavistare = "FlgDavistare";
			public const string FlgDefpiede = "FlgDefpiede";
			public const string FlgDocbis = "FlgDocbis";
			public const string FlgDocsospeso = "FlgDocsospeso";
			public const string FlgDocstamp = "FlgDocstamp";
			public const string FlgEsclbollies = "FlgEsclbollies";
			public const string FlgEst = "FlgEst";
			public const string FlgEstratto = "FlgEstratto";
			public const string FlgEvasval = "FlgEvasval";
			public const string FlgMonetacon = "FlgMonetacon";
			public const string FlgNocamb = "FlgNocamb";
			public const string FlgPackingst = "FlgPackingst";
			public const string FlgPagnoscag = "FlgPagnoscag";
			public const string FlgPartbis = "FlgPartbis";
			public const string FlgPers = "FlgPers";
			public const string FlgRiccontab = "FlgRiccontab";
			public const string FlgRicincas = "FlgRicincas";
			public const string FlgScadvar = "FlgScadvar";
			public const string FlgSospintento = "FlgSospintento";
			public const string FlgSpbolli = "FlgSpbolli";
			public const string FlgSpincas = "FlgSpincas";
			public const string FlgStampabloc = "FlgStampabloc";
			public const string FlgStorico = "FlgStorico";
			public const string FlgTaxliable = "FlgTaxliable";
			public const string FlgTradacv = "FlgTradacv";
			public const string FlgUsetax = "FlgUsetax";
			public const string FlgValfasi = "FlgValfasi";
			public const string IdCo1a = "IdCo1a";
			public const string IdcontCo02 = "IdcontCo02";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IdMg28 = "IdMg28";
			public const string IdMg35 = "IdMg35";
			public const string Imporpagfix = "Imporpagfix";
			public const string Indconvclifat = "Indconvclifat";
			public const string Indcosvend = "Indcosvend";
			public const string Indfattpa = "Indfattpa";
			public const string Indgenerdoc = "Indgenerdoc";
			public const string Indimporfix = "Indimporfix";
			public const string Indincl3k = "Indincl3k";
			public const string Indlisacqven = "Indlisacqven";
			public const string Indlisfisso = "Indlisfisso";
			public const string Indmonetadoc = "Indmonetadoc";
			public const string Indmonetasta = "Indmonetasta";
			public const string Indprovprez = "Indprovprez";
			public const string Indspesecum = "Indspesecum";
			public const string Indspesef1 = "Indspesef1";
			public const string Indspesef2 = "Indspesef2";
			public const string Indtipocodcf = "Indtipocodcf";
			public const string Indtiporegiva = "Indtiporegiva";
			public const string Indtrasfprev = "Indtrasfprev";
			public const string Indvalorizdiba = "Indvalorizdiba";
			public const string Irs1099 = "Irs1099";
			public const string LineaFa05 = "LineaFa05";
			public const string Listmag = "Listmag";
			public const string Notedocum = "Notedocum";
			public const string Numautof = "Numautof";
			public const string Numdocorig = "Numdocorig";
			public const string Numlisfisso = "Numlisfisso";
			public const string Numlistcosvend = "Numlistcosvend";
			public const string Numlistdiba = "Numlistdiba";
			public const string NumregcolCo99 = "NumregcolCo99";
			public const string OperatoreMg01 = "OperatoreMg01";
			public const string Prefsscc = "Prefsscc";
			public const string RiferammpaCg1n = "RiferammpaCg1n";
			public const string Sezautof = "Sezautof";
			public const string Spesef1Mg04 = "Spesef1Mg04";
			public const string Spesef2Mg04 = "Spesef2Mg04";
			public const string StagioneMg5t = "StagioneMg5t";
			public const string TaxareaNv01 = "TaxareaNv01";
			public const string Taxexemptionno = "Taxexemptionno";
			public const string Testofix1Mg62 = "Testofix1Mg62";
			public const string Testofix2Mg62 = "Testofix2Mg62";
			public const string Testoletint = "Testoletint";
			public const string Tiponumautof = "Tiponumautof";
			public const string UfficiopaCg1m = "UfficiopaCg1m";
			public const string Lastchange = "Lastchange";
			public const string StatoRDA = "StatoRDA";
			public const string EsclusioneIvaTestata = "EsclusioneIvaTestata";
			public const string EsclusioneAgentiMultipli = "EsclusioneAgentiMultipli";
			public const string FlgLockOnDocExist = "FlgLockOnDocExist";
			public const string AnagraficaDocumentoDittaMG = "AnagraficaDocumentoDittaMG";
			public const string ClienteFornitoreMG = "ClienteFornitoreMG";
			public const string ClienteFornitoreMGFatturazione = "ClienteFornitoreMGFatturazione";
			public const string AgenziaCO = "AgenziaCO";
			public const string BancaAziendale = "BancaAziendale";
			public const string CodIvaCO = "CodIvaCO";
			public const string CondizionePagamentoCO = "CondizionePagamentoCO";
			public const string DepositoMG = "DepositoMG";
			public const string DepositoMGCollegato = "DepositoMGCollegato";
			public const string SedeCO = "SedeCO";
			public const string ValutaCO = "ValutaCO";
			public const string MasterRegistrazione = "MasterRegistrazione";
			public const string TestataOrdine = "TestataOrdine";
			public const string DocumentoDatiAccompagnamentoMG = "DocumentoDatiAccompagnamentoMG";
			public const string TotaliDocumento = "TotaliDocumento";
			public const string DocumentoTestataRateiMG = "DocumentoTestataRateiMG";
			public const string DocumentoTestataProgettiMG = "DocumentoTestataProgettiMG";
			public const string StatoAttualeCO = "StatoAttualeCO";
			public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";
			public const string RigheDocumento = "RigheDocumento";
			public const string TestataEstesa = "TestataEstesa";
			public const string TestataPersonalizzata = "TestataPersonalizzata";
			public const string HeadingReferenceDocumentMG = "HeadingReferenceDocumentMG";
			public const string DocumentoTestataAgentiMG = "DocumentoTestataAgentiMG";
			public const string DocumentoTestataProvvigioniMG = "DocumentoTestataProvvigioniMG";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "DO11_DOCTESTATA";
			public const string Ditta = "DO11_DITTA_CG18";
			public const string NumReg = "DO11_NUMREG_CO99";
			public const string Do11Guid = "DO11_GUID";
			public const string DocumMg36 = "DO11_DOCUM_MG36";
			public const string Datareg = "DO11_DATAREG";
			public const string Datadoc = "DO11_DATADOC";
			public const string Sezdoc = "DO11_SEZDOC";
			public const string Numdoc = "DO11_NUMDOC";
			public const string Annodoc = "DO11_ANNODOC";
			public const string Tipodoc = "DO11_TIPODOC";
			public const string Stipodoc = "DO11_STIPODOC";
			public const string Tipodocnumeraz = "DO11_TIPODOCNUMERAZ";
			public const string DittacfCg44 = "DO11_DITTACF_CG44";
			public const string TipocfCg44 = "DO11_TIPOCF_CG44";
			public const string CliforCg44 = "DO11_CLIFOR_CG44";
			public const string Cliforfatt = "DO11_CLIFORFATT";
			public const string Clifordest = "DO11_CLIFORDEST";
			public const string AnagblCg16 = "DO11_ANAGBL_CG16";
			public const string Annopart = "DO11_ANNOPART";
			public const string Sezpart = "DO11_SEZPART";
			public const string Numpart = "DO11_NUMPART";
			public const string BancaCg12 = "DO11_BANCA_CG12";
			public const string CodcabCg13 = "DO11_CODCAB_CG13";
			public const string ProgrEf08 = "DO11_PROGR_EF08";
			public const string CodpagCg62 = "DO11_CODPAG_CG62";
			public const string CodivaCg28 = "DO11_CODIVA_CG28";
			public const string ValutaCg08 = "DO11_VALUTA_CG08";
			public const string Cambio = "DO11_CAMBIO";
			public const string Datacambio = "DO11_DATACAMBIO";
			public const string CausmagMg51 = "DO11_CAUSMAG_MG51";
			public const string CauprestCg15 = "DO11_CAUPREST_CG15";
			public const string Coddep = "DO11_CODDEP";
			public const string Coddepcol = "DO11_CODDEPCOL";
			public const string CodsedeCg31 = "DO11_CODSEDE_CG31";
			public const string Cig = "DO11_CIG";
			public const string Cup = "DO11_CUP";
			public const string CodanagcontatCo11 = "DO11_CODANAGCONTAT_CO11";
			public const string CodbloccoMg25 = "DO11_CODBLOCCO_MG25";
			public const string CoddestcontatCo12 = "DO11_CODDESTCONTAT_CO12";
			public const string CodlineaPd01 = "DO11_CODLINEA_PD01";
			public const string CodnotrasfDo28 = "DO11_CODNOTRASF_DO28";
			public const string CodragMg24 = "DO11_CODRAG_MG24";
			public const string CodrepPd07 = "DO11_CODREP_PD07";
			public const string Datafinevalid = "DO11_DATAFINEVALID";
			public const string Datainiziopag = "DO11_DATAINIZIOPAG";
			public const string Dataplafond = "DO11_DATAPLAFOND";
			public const string Datatrasfcv = "DO11_DATATRASFCV";
			public const string Descraggcont = "DO11_DESCRAGGCONT";
			public const string FlgArrl96 = "DO11_FLGARRL96";
			public const string FlgClifat = "DO11_FLGCLIFAT";
			public const string FlgContivar = "DO11_FLGCONTIVAR";
			public const string FlgDaconsolid = "DO11_FLGDACONSOLID";
			public const string FlgDaticlfat = "DO11_FLGDATICLFAT";
			public const string FlgDavistare = "DO11_FLGDAVISTARE";
			public const string FlgDefpiede = "DO11_FLGDEFPIEDE";
			public const string FlgDocbis = "DO11_FLGDOCBIS";
			public const string FlgDocsospeso = "DO11_FLGDOCSOSPESO";
			public const string FlgDocstamp = "DO11_FLGDOCSTAMP";
			public const string FlgEsclbollies = "DO11_FLGESCLBOLLIES";
			public const string FlgEst = "DO11_FLGEST";
			public const string FlgEstratto = "DO11_FLGESTRATTO";
			public const string FlgEvasval = "DO11_FLGEVASVAL";
			public const string FlgMonetacon = "DO11_FLGMONETACON";
			public const string FlgNocamb = "DO11_FLGNOCAMB";
			public const string FlgPackingst = "DO11_FLGPACKINGST";
			public const string FlgPagnoscag = "DO11_FLGPAGNOSCAG";
			public const string FlgPartbis = "DO11_FLGPARTBIS";
			public const string FlgPers = "DO11_FLGPERS";
			public const string FlgRiccontab = "DO11_FLGRICCONTAB";
			public const string FlgRicincas = "DO11_FLGRICINCAS";
			public const string FlgScadvar = "DO11_FLGSCADVAR";
			public const string FlgSospintento = "DO11_FLGSOSPINTENTO";
			public const string FlgSpbolli = "DO11_FLGSPBOLLI";
			public const string FlgSpincas = "DO11_FLGSPINCAS";
			public const string FlgStampabloc = "DO11_FLGSTAMPABLOC";
			public const string FlgStorico = "DO11_FLGSTORICO";
			public const string FlgTaxliable = "DO11_FLGTAXLIABLE";
			public const string FlgTradacv = "DO11_FLGTRADACV";
			public const string FlgUsetax = "DO11_FLGUSETAX";
			public const string FlgValfasi = "DO11_FLGVALFASI";
			public const string IdCo1a = "DO11_ID_CO1A";
			public const string IdcontCo02 = "DO11_IDCONT_CO02";
			public const string IdmediaCg99 = "DO11_IDMEDIA_CG99";
			public const string IdMg28 = "DO11_ID_MG28";
			public const string IdMg35 = "DO11_ID_MG35";
			public const string Imporpagfix = "DO11_IMPORPAGFIX";
			public const string Indconvclifat = "DO11_INDCONVCLIFAT";
			public const string Indcosvend = "DO11_INDCOSVEND";
			public const string Indfattpa = "DO11_INDFATTPA";
			public const string Indgenerdoc = "DO11_INDGENERDOC";
			public const string Indimporfix = "DO11_INDIMPORFIX";
			public const string Indincl3k = "DO11_INDINCL3K";
			public const string Indlisacqven = "DO11_INDLISACQVEN";
			public const string Indlisfisso = "DO11_INDLISFISSO";
			public const string Indmonetadoc = "DO11_INDMONETADOC";
			public const string Indmonetasta = "DO11_INDMONETASTA";
			public const string Indprovprez = "DO11_INDPROVPREZ";
			public const string Indspesecum = "DO11_INDSPESECUM";
			public const string Indspesef1 = "DO11_INDSPESEF1";
			public const string Indspesef2 = "DO11_INDSPESEF2";
			public const string Indtipocodcf = "DO11_INDTIPOCODCF";
			public const string Indtiporegiva = "DO11_INDTIPOREGIVA";
			public const string Indtrasfprev = "DO11_INDTRASFPREV";
			public const string Indvalorizdiba = "DO11_INDVALORIZDIBA";
			public const string Irs1099 = "DO11_IRS1099";
			public const string LineaFa05 = "DO11_LINEA_FA05";
			public const string Listmag = "DO11_LISTMAG";
			public const string Notedocum = "DO11_NOTEDOCUM";
			public const string Numautof = "DO11_NUMAUTOF";
			public const string Numdocorig = "DO11_NUMDOCORIG";
			public const string Numlisfisso = "DO11_NUMLISFISSO";
			public const string Numlistcosvend = "DO11_NUMLISTCOSVEND";
			public const string Numlistdiba = "DO11_NUMLISTDIBA";
			public const string NumregcolCo99 = "DO11_NUMREGCOL_CO99";
			public const string OperatoreMg01 = "DO11_OPERATORE_MG01";
			public const string Prefsscc = "DO11_PREFSSCC";
			public const string RiferammpaCg1n = "DO11_RIFERAMMPA_CG1N";
			public const string Sezautof = "DO11_SEZAUTOF";
			public const string Spesef1Mg04 = "DO11_SPESEF1_MG04";
			public const string Spesef2Mg04 = "DO11_SPESEF2_MG04";
			public const string StagioneMg5t = "DO11_STAGIONE_MG5T";
			public const string TaxareaNv01 = "DO11_TAXAREA_NV01";
			public const string Taxexemptionno = "DO11_TAXEXEMPTIONNO";
			public const string Testofix1Mg62 = "DO11_TESTOFIX1_MG62";
			public const string Testofix2Mg62 = "DO11_TESTOFIX2_MG62";
			public const string Testoletint = "DO11_TESTOLETINT";
			public const string Tiponumautof = "DO11_TIPONUMAUTOF";
			public const string UfficiopaCg1m = "DO11_UFFICIOPA_CG1M";
			public const string Lastchange = "DO11_LASTCHANGE";
		}
		#endregion

		[DataContract(IsReference = true)]
		public class DocumentoTestataMGKey : BaseKey
		{
			public DocumentoTestataMGKey() : base()
			{
			}

			public DocumentoTestataMGKey(DocumentoTestataMG currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public decimal Ditta
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoTestataMG)this.EntityOwner).Ditta;
					return _ditta;
				}
				set
				{
					_ditta = value;
					if (this.EntityOwner != null)
						((DocumentoTestataMG)this.EntityOwner).Ditta = value;
				}
			}
			private decimal _ditta;

			[DataMember]
			public string NumReg
			{
				get
				{
					if (this.EntityOwner != null)
						return ((DocumentoTestataMG)this.EntityOwner).NumReg;
					return _numReg;
				}
				set
				{
					_numReg = value;
					if (this.EntityOwner != null)
						((DocumentoTestataMG)this.EntityOwner).NumReg = value;
				}
			}
			private string _numReg;

		}
	}
}
#pragma warning restore 1591

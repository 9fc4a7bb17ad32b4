// The property names that the document biz (076) compares changed properties with, as constants
// under the names it uses; each is the Informations name of the property.
namespace SolraDex.Alyante.MG_Documenti
{
	public partial class DocumentoCorpoRiferimentoMG
	{
		public const string CollimovPropertyName = Informations.Collimov;
		public const string DatansconfPropertyName = Informations.Datansconf;
		public const string DatansdocPropertyName = Informations.Datansdoc;
		public const string DatavsconfPropertyName = Informations.Datavsconf;
		public const string DatavsdocPropertyName = Informations.Datavsdoc;
		public const string FasePd12PropertyName = Informations.FasePd12;
		public const string FlgAggprescvarPropertyName = Informations.FlgAggprescvar;
		public const string FlgAggqtatrasfPropertyName = Informations.FlgAggqtatrasf;
		public const string FlgNonpiuevpdcPropertyName = Informations.FlgNonpiuevpdc;
		public const string FlgNsdocbisPropertyName = Informations.FlgNsdocbis;
		public const string FlgStornoqtavalPropertyName = Informations.FlgStornoqtaval;
		public const string IndAggdocoriginePropertyName = Informations.IndAggdocorigine;
		public const string IndQtaordresPropertyName = Informations.IndQtaordres;
		public const string IndStipodocPropertyName = Informations.IndStipodoc;
		public const string IndTipodocPropertyName = Informations.IndTipodoc;
		public const string NotensdocPropertyName = Informations.Notensdoc;
		public const string NotevsdocPropertyName = Informations.Notevsdoc;
		public const string NumnsdocPropertyName = Informations.Numnsdoc;
		public const string NumregpadreCo99PropertyName = Informations.NumregpadreCo99;
		public const string NumregrifCo99PropertyName = Informations.NumregrifCo99;
		public const string NumvsdocPropertyName = Informations.Numvsdoc;
		public const string ProgPdcDo65PropertyName = Informations.ProgPdcDo65;
		public const string ProgPdcrifDo65PropertyName = Informations.ProgPdcrifDo65;
		public const string ProgRifPropertyName = Informations.ProgRif;
		public const string ProgRigaPropertyName = Informations.ProgRiga;
		public const string ProgRigapadreDo30PropertyName = Informations.ProgRigapadreDo30;
		public const string ProgRigarifDo30PropertyName = Informations.ProgRigarifDo30;
		public const string Qta1movPropertyName = Informations.Qta1mov;
		public const string Qta2movPropertyName = Informations.Qta2mov;
		public const string RifnsdocPropertyName = Informations.Rifnsdoc;
		public const string RifvsdocPropertyName = Informations.Rifvsdoc;
		public const string SeqfasePropertyName = Informations.Seqfase;
		public const string SeznsdocPropertyName = Informations.Seznsdoc;
		public const string ValoremovPropertyName = Informations.Valoremov;
	}

	public partial class DocumentoCorpoLottoMG
	{
		public const string CausmagMg51PropertyName = Informations.CausmagMg51;
		public const string CliforCg44PropertyName = Informations.CliforCg44;
		public const string CodArtMg66PropertyName = Informations.CodArtMg66;
		public const string CodArtpfMg66PropertyName = Informations.CodArtpfMg66;
		public const string CodBagnomatPropertyName = Informations.CodBagnomat;
		public const string CodConfezMg96PropertyName = Informations.CodConfezMg96;
		public const string CodDepMg58PropertyName = Informations.CodDepMg58;
		public const string CodLottoMg4gPropertyName = Informations.CodLottoMg4g;
		public const string CodLottopfMg4gPropertyName = Informations.CodLottopfMg4g;
		public const string CodPalletsPropertyName = Informations.CodPallets;
		public const string CodProgPd14PropertyName = Informations.CodProgPd14;
		public const string CodSsccPropertyName = Informations.CodSscc;
		public const string FlgNonpiuevPropertyName = Informations.FlgNonpiuev;
		public const string NotePropertyName = Informations.Note;
		public const string NumregrifCo99PropertyName = Informations.NumregrifCo99;
		public const string OpzioneMg5ePropertyName = Informations.OpzioneMg5e;
		public const string OpzionepfMg5ePropertyName = Informations.OpzionepfMg5e;
		public const string ProgMg4fPropertyName = Informations.ProgMg4f;
		public const string ProgRifDo52PropertyName = Informations.ProgRifDo52;
		public const string ProgRigaPropertyName = Informations.ProgRiga;
		public const string ProgRigarifDo30PropertyName = Informations.ProgRigarifDo30;
		public const string Qta1PropertyName = Informations.Qta1;
		public const string Qta1consPropertyName = Informations.Qta1cons;
		public const string Qta2PropertyName = Informations.Qta2;
		public const string Qta2consPropertyName = Informations.Qta2cons;
		public const string ScadenzaPropertyName = Informations.Scadenza;
		public const string SernumPropertyName = Informations.Sernum;
		public const string SotprogPd14PropertyName = Informations.SotprogPd14;
		public const string TipocfCg44PropertyName = Informations.TipocfCg44;
		public const string UbicazMg97PropertyName = Informations.UbicazMg97;
		public const string UbicazcollMg97PropertyName = Informations.UbicazcollMg97;
	}

	public partial class DocumentoCorpoProvvigioniMG
	{
		public const string FlgVarprovPropertyName = Informations.FlgVarprov;
		public const string IdagenteMg17PropertyName = Informations.IdagenteMg17;
		public const string ImponprovPropertyName = Informations.Imponprov;
		public const string ImponprovValPropertyName = Informations.ImponprovVal;
		public const string ImporprovPropertyName = Informations.Imporprov;
		public const string ImporprovValPropertyName = Informations.ImporprovVal;
		public const string IndRegprovPropertyName = Informations.IndRegprov;
		public const string PercprovPropertyName = Informations.Percprov;
	}
}

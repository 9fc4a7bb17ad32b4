/*
 * Defines the values that name each recordset for the generic accessors of IDocumentoService.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    /// <summary>
    /// Values 0 to 58 run without gaps. The named aliases after them reuse those values rather than
    /// adding new ones.
    /// </summary>
    public enum RecordsetType
    {
        RstDocTestata = 0,
        RstDocTestaRif = 1,
        RstDocTotali = 2,
        RstDocDatiAcc = 3,
        RstDocTestaRifFN = 4,
        RstDocTestaPers = 5,
        RstDocTesOrd = 6,
        RstDocTesOrdAp = 7,
        RstDocTestaEst = 8,
        RstDocTestaProv = 9,
        RstDocTestaRatei = 10,
        RstDocTestaProge = 11,
        RstDocTesAgenti = 12,
        RstDocCorpo = 13,
        RstDocCorpoOrd = 14,
        RstDocCorpoProv = 15,
        RstDocCorpoRif = 16,
        RstDocCorpoRifSave = 17,
        RstDocCorpoPers = 18,
        RstDocCorpoEst = 19,
        RstDocCorpoUbic = 20,
        RstDocCorpoConf = 21,
        RstDocCorpoBVM = 22,
        RstDocCorpoProge = 23,
        RstDocCorpoRatei = 24,
        RstDocCorClRif = 25,
        RstDocCorOrdDet = 26,
        RstDocCorpoScMag = 27,
        RstDocCorPrel = 28,
        RstDocCorpoLot = 29,
        RstDocCorpoLotSave = 30,
        RstDocCorpoCoin = 31,
        RstDocAcconti = 32,
        RstDocCorpoGrid = 33,
        RstDocCorpoConai = 34,
        RstDocTestaCoin = 35,
        /// <summary>
        /// RecordsetAcconti (36) and RstDocAcconti (32) are different values, so they select
        /// different recordsets.
        /// </summary>
        RecordsetAcconti = 36,
        RstDocTestaIntra = 37,
        RstDocCorpoINTRA = 38,
        RstDocCorpoPDC = 39,
        RstDocTesSWH = 40,
        RstDocCorSWH = 41,
        RstDocCorpoRaggr = 42,
        RstScadenze = 43,
        RstControPartite = 44,
        RstControPartiteLoc = 45,
        RstControPartiteCorpo = 46,
        RstCastIva = 47,
        RstCastIvaLoc = 48,
        RstDettCogeProge = 49,
        RstDatiIntraPrimaNota = 50,
        RstDatiIntraTestata = 51,
        RstDatiIntraCorpo = 52,
        RstDocTestaVert = 53,
        RstDocCorpoVert = 54,
        RstDocTotaliVert = 55,
        RstArticoliConGiacenzaNegativa = 56,
        RstArticoliConBloccoStatiArt = 57,
        RstImpDocOrigine = 58,

        // The names the document biz (076) and web module (104) use for the same recordsets: each
        // stands for the recordset of the table whose fields it is used with.
        Testata = RstDocTestata,
        /// <summary>
        /// Because two names share one value, Enum.ToString and Enum.GetName may return either name
        /// for that value.
        /// </summary>
        DocDO11 = RstDocTestata,
        DO12_DOCTESTARIF = RstDocTestaRif,
        Totali = RstDocTotali,
        DatiAccomp = RstDocDatiAcc,
        DO17_DOCTESTA_AGG036 = RstDocTestaPers,
        TestataOrdini = RstDocTesOrd,
        DO20_DOCTESTAEST = RstDocTestaEst,
        TestataProvvigioni = RstDocTestaProv,
        DatiRateiRiscontiVariazioni = RstDocTestaRatei,
        DatiProgetto = RstDocTestaProge,
        DocAgenti = RstDocTesAgenti,
        /// <summary>
        /// Three names share value 13: DocumentoCorpo, CorpoDocumento and RigaRivalsaInailCasPre.
        /// </summary>
        DocumentoCorpo = RstDocCorpo,
        CorpoDocumento = RstDocCorpo,
        RigaRivalsaInailCasPre = RstDocCorpo,
        /// <summary>
        /// DocCorpo is value 14, RstDocCorpoOrd, not RstDocCorpo.
        /// </summary>
        DocCorpo = RstDocCorpoOrd,
        RecordsetkeyDocumentoCorpoProv = RstDocCorpoProv,
        DocumentoCorpoRif = RstDocCorpoRif,
        RigaPersonalizzata = RstDocCorpoPers,
        RigaEstesa = RstDocCorpoEst,
        DocCorpoProge = RstDocCorpoProge,
        DocCorpoRatei = RstDocCorpoRatei,
        DocumentoCorpoLot = RstDocCorpoLot,
        /// <summary>
        /// A member appended after this one without an explicit value would get 31 + 1 = 32 and
        /// collide with RstDocAcconti.
        /// </summary>
        DocCorpoCoin = RstDocCorpoCoin
    }
}

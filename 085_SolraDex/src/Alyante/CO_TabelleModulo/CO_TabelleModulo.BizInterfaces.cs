// The biz interfaces of CO_TabelleModulo, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.CO_TabelleModulo.
namespace SolraDex.Alyante.CO_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the bank branches (CG13_AGENZIE).
    /// </summary>
    public interface IAgenziaCOBiz : ITypedBiz<AgenziaCO, AgenziaCO.AgenziaCOKey, AgenziaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the activity registry (CG96_ANAGATTIVITA).
    /// </summary>
    public interface IAnagraficaAttivitaCOBiz : ITypedBiz<AnagraficaAttivitaCO, AnagraficaAttivitaCO.AnagraficaAttivitaCOKey, AnagraficaAttivitaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the CIG/CUP codes (CO1H_CIGCUP).
    /// </summary>
    public interface IAnagraficaCIGCUPCOBiz : ITypedBiz<AnagraficaCIGCUPCO, AnagraficaCIGCUPCO.AnagraficaCIGCUPCOKey, AnagraficaCIGCUPCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the intermediaries (CG40_ANADITTAINTER).
    /// </summary>
    public interface IAnagraficaIntermedioCOBiz : ITypedBiz<AnagraficaIntermedioCO, AnagraficaIntermedioCO.AnagraficaIntermedioCOKey, AnagraficaIntermedioCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the VAT registers (sezionali).
    /// </summary>
    public interface IAnagraficaSezionaleCOBiz : ITypedBiz<AnagraficaSezionaleCO, AnagraficaSezionaleCO.AnagraficaSezionaleCOKey, AnagraficaSezionaleCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the ISTAT activity codes (CG06_TABATTISTAT).
    /// </summary>
    public interface IAttivitaISTATCOBiz : ITypedBiz<AttivitaISTATCO, AttivitaISTATCO.AttivitaISTATCOKey, AttivitaISTATCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the company banks (EF08_BANCHE), read only.
    /// </summary>
    public interface IAziendaBancaCOBiz : ITypedBiz<AziendaBancaCO, AziendaBancaCO.AziendaBancaCOKey, AziendaBancaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the companies (CG18_ANADITTABASE).
    /// </summary>
    public interface IAziendaCOBiz : ITypedBiz<AziendaCO, AziendaCO.AziendaCOKey, AziendaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the banks (CG12_BANCHE).
    /// </summary>
    public interface IBancaCOBiz : ITypedBiz<BancaCO, BancaCO.BancaCOKey, BancaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the ATECO activity codes.
    /// </summary>
    public interface ICodiceAtecoCOBiz : ITypedBiz<CodiceAtecoCO, CodiceAtecoCO.CodiceAtecoCOKey, CodiceAtecoCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the municipalities.
    /// </summary>
    public interface IComuneCOBiz : ITypedBiz<ComuneCO, ComuneCO.ComuneCOKey, ComuneCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the tax-collection offices.
    /// </summary>
    public interface IConcessioneCOBiz : ITypedBiz<ConcessioneCO, ConcessioneCO.ConcessioneCOKey, ConcessioneCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the payment conditions.
    /// </summary>
    public interface ICondizionePagamentoCOBiz : ITypedBiz<CondizionePagamentoCO, CondizionePagamentoCO.CondizionePagamentoCOKey, CondizionePagamentoCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the descriptions per language (CG0L_DESLINGUA).
    /// </summary>
    public interface IDescrizioneLinguaCOBiz : ITypedBiz<DescrizioneLinguaCO, DescrizioneLinguaCO.DescrizioneLinguaCOKey, DescrizioneLinguaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the registration headers (CO99_MASTERDOC).
    /// </summary>
    public interface IMasterRegistrazioneCOBiz : ITypedBiz<MasterRegistrazioneCO, MasterRegistrazioneCO.MasterRegistrazioneCOKey, MasterRegistrazioneCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the legal forms.
    /// </summary>
    public interface INaturaGiuridicaCOBiz : ITypedBiz<NaturaGiuridicaCO, NaturaGiuridicaCO.NaturaGiuridicaCOKey, NaturaGiuridicaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the points of sale.
    /// </summary>
    public interface IPuntoVenditaCOBiz : ITypedBiz<PuntoVenditaCO, PuntoVenditaCO.PuntoVenditaCOKey, PuntoVenditaCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the company sites.
    /// </summary>
    public interface ISedeCOBiz : ITypedBiz<SedeCO, SedeCO.SedeCOKey, SedeCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the unit-of-measure symbols.
    /// </summary>
    public interface ISiglaUnitaMisuraCOBiz : ITypedBiz<SiglaUnitaMisuraCO, SiglaUnitaMisuraCO.SiglaUnitaMisuraCOKey, SiglaUnitaMisuraCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the countries (CG07_TABSTATIEST).
    /// </summary>
    public interface IStatoEsteroCOBiz : ITypedBiz<StatoEsteroCO, StatoEsteroCO.StatoEsteroCOKey, StatoEsteroCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the units of measure (CG0C_UNITAMISURA).
    /// </summary>
    public interface IUnitaMisuraCOBiz : ITypedBiz<UnitaMisuraCO, UnitaMisuraCO.UnitaMisuraCOKey, UnitaMisuraCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the currencies.
    /// </summary>
    public interface IValutaCOBiz : ITypedBiz<ValutaCO, ValutaCO.ValutaCOKey, ValutaCOSet>, IBizReaderWithCache
    {
    }
}

// The biz interfaces of CI_TabelleModulo, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.CI_TabelleModulo.
namespace SolraDex.Alyante.CI_TabelleModulo
{
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;

    /// <summary>
    /// The biz of the analytic posting reasons, with the account checks of each sign.
    /// </summary>
    public interface ICausaleCIBiz : ITypedBiz<CausaleCI, CausaleCI.CausaleCIKey, CausaleCISet>
    {
        /// <inheritdoc />
        IControlloContoContract ReadControlloConto(string codCausale, decimal segno);
    }

    /// <summary>
    /// The biz of the analytic accounts.
    /// </summary>
    public interface IContoAnaliticoCIBiz : ITypedBiz<ContoAnaliticoCI, ContoAnaliticoCI.ContoAnaliticoCIKey, ContoAnaliticoCISet>
    {
        /// <inheritdoc />
        IContoAnaliticoContract Decode(decimal codicePc01, string conto, SearchNode filter);
    }

    /// <summary>
    /// The biz of the language descriptions of the analytic tables.
    /// </summary>
    public interface IDescrizioneLinguaCIBiz : ITypedBiz<DescrizioneLinguaCI, DescrizioneLinguaCI.DescrizioneLinguaCIKey, DescrizioneLinguaCISet>
    {
    }

    /// <summary>
    /// The biz of the groups of analytic accounts with their level configurations.
    /// </summary>
    public interface IGruppoContoAnaliticoCIBiz : ITypedBiz<GruppoContoAnaliticoCI, GruppoContoAnaliticoCI.GruppoContoAnaliticoCIKey, GruppoContoAnaliticoCISet>
    {
        /// <inheritdoc />
        IGruppoContoAnaliticoContract Read(decimal codiceConto);
    }
}

/*
 * Business contract for RicalcoloPrezziMG records, adding a method that returns one
 * RicalcoloPrezziMG entity from RicalcoloPrezziParams.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    public interface IRicalcoloPrezziMGBiz : ITypedBiz<RicalcoloPrezziMG, RicalcoloPrezziMG.RicalcoloPrezziMGKey, RicalcoloPrezziMGSet>
    {
        RicalcoloPrezziMG RicalcoloPrezzi(RicalcoloPrezziParams @params);
    }
}

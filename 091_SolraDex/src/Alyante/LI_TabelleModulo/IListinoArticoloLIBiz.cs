namespace SolraDex.Alyante.LI_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the article price lists, which BizFactory resolves to the class of
    /// SolraDex.Alyante.Biz.LI_TabelleModulo.
    /// </summary>
    public interface IListinoArticoloLIBiz : ITypedBiz<ListinoArticoloLI, ListinoArticoloLI.ListinoArticoloLIKey, ListinoArticoloLISet>
    {
    }
}

/*
 * Business contract for ConfigVarianteMG records that extends the typed base with a method
 * returning variant configuration contracts as a list.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;

    public interface IConfigVarianteMGBiz : ITypedBiz<ConfigVarianteMG, ConfigVarianteMG.ConfigVarianteMGKey, ConfigVarianteMGSet>
    {
        IList<IConfigVarianteContract> GetConfigurazione();
    }
}

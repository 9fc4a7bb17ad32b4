/*
 * Narrows ClienteFornitoreMGManager to one TipoCf chosen by the subclass. Reads get it written
 * into the key, and searches get it added as a condition.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using static SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;

    //SolraDex.Alyante.ClienteFornitoreMGManager
    public abstract class BaseCliForManager : ClienteFornitoreMGManager
    {
        protected abstract int TipoCf { get; }

        protected override string RootEntityIdKey
        {
            get { return "CliFor"; }
        }

        /// <summary>
        /// Lists TipoCf as a key property for the base to ignore; GetByKey sets it from the
        /// subclass instead.
        /// </summary>
        protected override IEnumerable<string> IgnoredKeyProperties()
        {
            yield return "TipoCf";
        }

        protected override BaseEntity GetByKey(IBiz biz, BaseKey key)
        {
            // The key is changed in place before the base read, so the caller's key object ends up
            // holding this TipoCf.
            var clientFornitoreKey = (ClienteFornitoreMGKey)key;
            clientFornitoreKey.TipoCf = this.TipoCf;
            return base.GetByKey(biz, key);
        }

        protected override EntityCollection<BaseEntity> Search(IBiz biz, SimpleSearchRequestInfo info)
        {
            info.AddSearch("TipoCf", this.TipoCf);
            return base.Search(biz, info);
        }
    }
}

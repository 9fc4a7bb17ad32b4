/*
 * Base for ClienteFornitoreMG lookups that filter by a TipoCf each subclass supplies.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;

    //SolraDex.Alyante.ClienteFornitoreMG
    public abstract class BaseCliForLookupManager : BaseLookupManager
    {
        /// <summary>
        /// Sent unchanged as the TipoCf query parameter; ClienteLookupManager gives 0 and
        /// FornitoreLookupManager gives 1.
        /// </summary>
        protected abstract int TipoCf { get; }

        public override string EntityName
        {
            get
            {
                return "ClienteFornitoreMG";
            }
        }

        protected override QueryDescriptor GetQueryDescriptor()
        {
            var query = base.GetQueryDescriptor();
            // A null query from the base is passed on without adding parameters.
            if (query == null)
            {
                return null;
            }

            // Both parameters are added to the base query, tying the lookup to the current
            // IdAziendaCorrente and the subclass's TipoCf.
            query.Parameters.Add("IdAziendaCorrente", IdAziendaCorrente);
            query.Parameters.Add("TipoCf", this.TipoCf);

            return query;
        }
    }
}

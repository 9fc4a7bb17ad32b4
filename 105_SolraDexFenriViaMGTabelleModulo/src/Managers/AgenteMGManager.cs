/*
 * Serves the AgenteMG root entity through BaseManager with AgenteMGDTO, and asks for COM support
 * only on Insert, Inferiti and Update requests.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.AgenteMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;
    using System.Collections.Generic;
    using SolraDex.AlyCE.Services.Common;

    //SolraDex.Alyante.AgenteMG
    public class AgenteMGManager : BaseManager<AgenteMGDTO>
    {
        /// <summary>
        /// Also returned by RootEntityName, so the manager and internal callers share one entity
        /// name.
        /// </summary>
        internal const string ManagerRootEntityName = "AgenteMG";

        public override bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            // Insert, Inferiti and Update fall through to true; every other context, reads
            // included, returns false.
            switch (context)
            {
                case RequestContext.Insert:
                    case RequestContext.Inferiti:
                    case RequestContext.Update:
                    return true;
                default:
                    return false;
            }
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
    }
}

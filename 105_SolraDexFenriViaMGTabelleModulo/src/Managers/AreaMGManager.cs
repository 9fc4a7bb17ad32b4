/*
 * Binds a manager for AreaMGDTO to the entity name "AreaMG" by overriding RootEntityName.
 * Everything else comes unchanged from BaseManager<AreaMGDTO>.
 */
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.DomainModel.Querying;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.FenriVia.MG_TabelleModulo.Managers;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Shared;

namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class AreaMGManager : BaseManager<AreaMGDTO>
    {
        /// <summary>
        /// Internal, so code in the same assembly can use the name without an instance. The
        /// property below returns this same value.
        /// </summary>
        internal const string ManagerRootEntityName = "AreaMG";

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
    }
}

using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.PD_LorreLor.Managers
{
    /// <summary>
    /// Manager of the entity McOperatorPD: searches it through its read-only biz and maps it to its DTO.
    /// </summary>
    public class McOperatorPDManager : BaseManager<McOperatorPDDTO>
    {
        /// <summary>
        /// Entità radice
        /// </summary>
        internal const string ManagerRootEntityName = nameof(McOperatorPD);

        public override string RootEntityName => ManagerRootEntityName;
    }
}

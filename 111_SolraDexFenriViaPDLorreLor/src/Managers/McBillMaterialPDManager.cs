using SolraDex.Alyante.PD_LorreLor;
using SolraDex.FenriVia.PD_LorreLor.DTO;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.PD_LorreLor.Managers
{
    /// <summary>
    /// Manager of the entity McBillMaterialPD: searches it through its read-only biz and maps it to its DTO.
    /// </summary>
    public class McBillMaterialPDManager : BaseManager<McBillMaterialPDDTO>
    {
        /// <summary>
        /// Entità radice
        /// </summary>
        internal const string ManagerRootEntityName = nameof(McBillMaterialPD);

        public override string RootEntityName => ManagerRootEntityName;
    }
}

using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    /// <summary>
    /// Manager di gestione per l'entità BancaCO
    /// </summary>
    public class BancaCOManager : BaseManager<BancaCODTO>
    {
        /// <summary>
        /// Entità radice
        /// </summary>
        internal const string ManagerRootEntityName = nameof(BancaCO);

        /// <summary>
        /// Resource name under which the bank table is exposed.
        /// </summary>
        public override string ResourceName => "Banca";

        /// <summary>
        /// Links the manager to the BancaCO domain entity.
        /// </summary>
        public override string RootEntityName => ManagerRootEntityName;
    }
}

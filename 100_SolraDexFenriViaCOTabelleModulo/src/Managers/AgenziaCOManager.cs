using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    /// <summary>
    /// Manager di gestione per l'entità AgenziaCO
    /// </summary>
    public class AgenziaCOManager : BaseManager<AgenziaCODTO>
    {
        /// <summary>
        /// Entità radice
        /// </summary>
        internal const string ManagerRootEntityName = nameof(AgenziaCO);

        /// <summary>
        /// Agencies are keyed by CodiceAgenziaCO rather than the default id key.
        /// </summary>
        protected override string RootEntityIdKey => nameof(AgenziaCODTO.CodiceAgenziaCO);

        /// <summary>
        /// Resource name under which the agency table is exposed.
        /// </summary>
        public override string ResourceName => "Agenzia";

        /// <summary>
        /// Ritorna il nome dell'entità radice.
        /// </summary>
        public override string RootEntityName => ManagerRootEntityName;
    }
}

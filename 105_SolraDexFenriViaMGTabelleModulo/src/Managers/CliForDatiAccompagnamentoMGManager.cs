/*
 * Specialises BaseManager for CliForDatiAccompagnamentoMGDTO and adds nothing except the root
 * entity name.
 */
using Nancy;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class CliForDatiAccompagnamentoMGManager : BaseManager<CliForDatiAccompagnamentoMGDTO>
    {
        /// <summary>
        /// Because it is an internal const, other code in the assembly can read this name without
        /// creating a manager.
        /// </summary>
        internal const string ManagerRootEntityName = "CliForDatiAccompagnamentoMG";
        public override string RootEntityName => ManagerRootEntityName;

        public CliForDatiAccompagnamentoMGManager() { }
    }
}

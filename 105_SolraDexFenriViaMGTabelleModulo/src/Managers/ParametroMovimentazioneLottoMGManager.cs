/*
 * Specializes BaseManager for ParametroMovimentazioneLottoMGDTO and adds nothing except a constant
 * RootEntityName.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.Services.Managers;

    public class ParametroMovimentazioneLottoMGManager : BaseManager<ParametroMovimentazioneLottoMGDTO>
    {
        /// <summary>
        /// Being a compile-time constant, it can be read without a manager instance, and
        /// RootEntityName returns it unchanged.
        /// </summary>
        internal const string ManagerRootEntityName = "ParametroMovimentazioneLottoMG";
        public override string RootEntityName
        {
            get { return ParametroMovimentazioneLottoMGManager.ManagerRootEntityName; }
        }
    }
}

/*
 * Specializes BaseManager for StatoArticoloMGDTO and adds only a fixed RootEntityName.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.Services.Managers;

    public class StatoArticoloMGManager : BaseManager<StatoArticoloMGDTO>
    {
        /// <summary>
        /// Matches the StatoArticoloMG entity type name used in StatoArticoloMGDTOProfile.
        /// </summary>
        internal const string ManagerRootEntityName = "StatoArticoloMG";
        public override string RootEntityName
        {
            get { return StatoArticoloMGManager.ManagerRootEntityName; }
        }
    }
}

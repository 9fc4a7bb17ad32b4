/*
 * Maps ClienteFornitoreArticoloMG entities to their DTO through BaseManager, identified by the
 * Artclifor key.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.ClienteFornitoreArticoloMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;

    //SolraDex.Alyante.ClienteFornitoreArticoloMG
    public class ClienteFornitoreArticoloMGManager : BaseManager<ClienteFornitoreArticoloMGDTO>
    {
        /// <summary>
        /// Shared by RootEntityName and any internal code that needs this manager's entity name.
        /// </summary>
        internal const string ManagerRootEntityName = "ClienteFornitoreArticoloMG";

        /// <summary>
        /// Names Artclifor as the property the base manager treats as the root entity id.
        /// </summary>
        protected override string RootEntityIdKey
        {
            get
            {
                return "Artclifor";
            }
        }

        /// <summary>
        /// Returns the internal constant, keeping this name in one place.
        /// </summary>
        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }

        public ClienteFornitoreArticoloMGManager()
        {
        }
    }
}

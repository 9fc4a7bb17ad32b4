    /*
     * Binds CommessaPDDTO to BaseManager under the root entity name CommessaPD, with CodCommessa
     * as the id key. Everything else is inherited.
     */
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.AlyCE.Services.Managers.Loaders;
    using SolraDex.Alyante.PD_TabelleModulo;
    using SolraDex.FenriVia.PD_TabelleModulo.DTO;
    
namespace SolraDex.FenriVia.PD_TabelleModulo.Managers {
    #region COMMESSAPD

    public class CommessaPDManager: BaseManager<CommessaPDDTO> {
        /// <summary>
        /// Internal, so other types in this assembly can read the same name.
        /// </summary>
        internal const string ManagerRootEntityName = "CommessaPD";

        protected override string RootEntityIdKey {
            get {
                return "CodCommessa";
            }
        }
        
        public override string RootEntityName {
            get {
                return ManagerRootEntityName;
            }
        }  
    }
    #endregion
}

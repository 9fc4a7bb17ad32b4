    /*
     * Binds TipoProgettoPDDTO to BaseManager under the root entity name TipoProgettoPD. It
     * overrides neither RootEntityIdKey nor ResourceName, so both come from the base class.
     */
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.AlyCE.Services.Managers.Loaders;
    using SolraDex.Alyante.PD_TabelleModulo;
    using SolraDex.FenriVia.PD_TabelleModulo.DTO;
    
namespace SolraDex.FenriVia.PD_TabelleModulo.Managers {
    #region TIPOPROGETTOPD

    public class TipoProgettoPDManager: BaseManager<TipoProgettoPDDTO> {
        internal const string ManagerRootEntityName = "TipoProgettoPD";
	
        public override string RootEntityName {
            get {
                return ManagerRootEntityName;
            }
        }  
    }
    #endregion
}

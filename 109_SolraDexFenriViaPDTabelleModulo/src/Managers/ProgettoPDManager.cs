/*
 * Binds ProgettoPDDTO to BaseManager with root entity ProgettoPD and resource name Progetto,
 * matching ProgettoPDController. RootEntityIdKey is not overridden, so the base class's key
 * applies.
 */
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Managers.Loaders;
using SolraDex.Alyante.PD_TabelleModulo;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;

namespace SolraDex.FenriVia.PD_TabelleModulo.Managers {
    #region PROGETTOPD

    public class ProgettoPDManager : BaseManager<ProgettoPDDTO> 
    {
        internal const string ManagerRootEntityName = "ProgettoPD";
        
        public override string ResourceName {
            get {
                return "Progetto";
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

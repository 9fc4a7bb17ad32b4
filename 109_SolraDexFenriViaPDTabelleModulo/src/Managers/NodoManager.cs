/*
 * Binds NodoPDDTO to BaseManager with root entity NodoPD and id key CodNodo. Its constant is
 * private, so no other type can read the name, unlike the internal constants of the other
 * managers.
 */
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Managers.Loaders;
using SolraDex.Alyante.PD_TabelleModulo;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;

namespace SolraDex.FenriVia.PD_TabelleModulo.Managers
{
    
    #region NODOPD
    public class NodoManager: BaseManager<NodoPDDTO>
    {
        private const string ManagerRootEntityName = "NodoPD";

        public override string RootEntityName {
            get {
                return ManagerRootEntityName;
            }
        }
        
        protected override string RootEntityIdKey {
            get {
                return "CodNodo";
            }
        }
    }

    #endregion
}

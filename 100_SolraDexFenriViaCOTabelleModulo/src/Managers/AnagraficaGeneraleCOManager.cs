/*
 * Binds AnagraficaGeneraleCODTO to the generic BaseManager and supplies the resource and root
 * entity names it reports.
 */
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    public class AnagraficaGeneraleCOManager : BaseManager<AnagraficaGeneraleCODTO>
    {
        #region Fields
        internal const string ManagerRootEntityName = "AnagraficaGeneraleCO";
        #endregion

        #region Constructors
        public AnagraficaGeneraleCOManager()
        {
        }
        #endregion

        #region Vars
        /// <summary>
        /// The resource name is shorter than the root entity name, AnagraficaGeneraleCO.
        /// </summary>
        public override string ResourceName => "Anagrafica";

        public override string RootEntityName => ManagerRootEntityName;
        #endregion

        #region Methods
        #endregion
    }
}

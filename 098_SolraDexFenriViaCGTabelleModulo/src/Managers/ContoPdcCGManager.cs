/*
 * Binds ContoPdcCGDTO to the ContoPdcCG root entity through BaseManager, supplying only the entity
 * name and the id key name "Conto"; everything else comes from the base class.
 */
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.CG_TabelleModulo.Managers
{
    public class ContoPdcCGManager : BaseManager<ContoPdcCGDTO>
    {
        #region Public Properties
        /// <summary>
        /// Internal constant so code elsewhere in the assembly can use the same entity name that
        /// RootEntityName returns.
        /// </summary>
        internal const string ManagerRootEntityName = "ContoPdcCG";
        protected override string RootEntityIdKey
        {
            get
            {
                return "Conto";
            }
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }

        #endregion Public Properties

        #region Ctors

        /// <summary>
        /// Ctor di default
        /// </summary>
        public ContoPdcCGManager() 
            : base() 
        {
        }
        #endregion Ctors
    }
}

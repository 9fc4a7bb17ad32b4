/*
 * Binds GruppoPdcCGDTO to the GruppoPdcCG root entity through BaseManager by naming the entity.
 * Unlike ContoPdcCGManager it does not override RootEntityIdKey, so the base's id key applies.
 */
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.CG_TabelleModulo.Managers
{
    public class GruppoPdcCGManager : BaseManager<GruppoPdcCGDTO>
    {
        #region Properties
        /// <summary>
        /// Shared with RootEntityName below so the two cannot drift apart.
        /// </summary>
        internal const string ManagerRootEntityName = "GruppoPdcCG";
        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
        #endregion

        #region Ctors

        /// <summary>
        /// Ctor di default
        /// </summary>
        public GruppoPdcCGManager()
            : base()
        {
        }

        #endregion Ctors
    }
}

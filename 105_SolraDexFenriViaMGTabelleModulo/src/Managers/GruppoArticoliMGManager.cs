/*
 * Maps GruppoArticoliMG entities to GruppoArticoliMGDTO through BaseManager, with CodGruppo as the
 * root entity id key.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.GruppoArticoliMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;

    //SolraDex.Alyante.GruppoArticoliMG
    public class GruppoArticoliMGManager : BaseManager<GruppoArticoliMGDTO>
    {
        internal const string ManagerRootEntityName = "GruppoArticoliMG";

        /// <summary>
        /// Names CodGruppo as the property the base manager treats as the root entity id.
        /// </summary>
        protected override string RootEntityIdKey
        {
            get
            {
                return "CodGruppo";
            }
        }

        /// <summary>
        /// Returns the internal constant, so the name lives in one place.
        /// </summary>
        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }
    }
}

/*
 * Maps AnagraficaLottoMG entities to AnagraficaLottoMGDTO through BaseManager, with CodLotto as
 * the root entity id key.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Managers;
    using SolraDex.Alyante.MG_TabelleModulo;
    using static SolraDex.Alyante.MG_TabelleModulo.AnagraficaLottoMG;
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Query;
    using SolraDex.AlyCE.Utilities;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.MetaData;

    //SolraDex.Alyante.AnagraficaLottoMG
    public class AnagraficaLottoMGManager : BaseManager<AnagraficaLottoMGDTO>
    {
        internal const string ManagerRootEntityName = "AnagraficaLottoMG";

        /// <summary>
        /// Names CodLotto as the property the base manager treats as the root entity id.
        /// </summary>
        protected override string RootEntityIdKey
        {
            get
            {
                return "CodLotto";
            }
        }

        /// <summary>
        /// Reads the internal constant, so callers inside and outside the manager use the same
        /// name.
        /// </summary>
        public override string RootEntityName
        {
            get
            {
                return AnagraficaLottoMGManager.ManagerRootEntityName;
            }
        }

        public AnagraficaLottoMGManager()
        {
        }
    }
}
